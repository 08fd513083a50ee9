Namespace Cylaza.Sysatro.CAS.Domain
    Public Class PortalUserBLL

        ' The portal settings of the hospital; every hospital's when the code is empty.
        Public Function GetPortalSettings(ByVal hospitalCode As String) As DataTable
            Return DbHelper.GetTable("SELECT * FROM PORTAL_SETTINGS WHERE @p0 = '' OR MH_CODE = @p0 ORDER BY MH_CODE", hospitalCode & "")
        End Function

        ' "Y" when patients with no patient ID may sign up at the hospital.
        Public Function GetNewUserAuthParameter(ByVal hospitalCode As String) As String
            Dim flag As Object = DbHelper.GetValue("SELECT PSC_NEWUSERAUTH FROM PORTAL_SETTINGS WHERE MH_CODE = @p0", hospitalCode & "")
            Return If(flag IsNot Nothing AndAlso flag.ToString() = "Y", "Y", "N")
        End Function

        ' The patient whose number matches, and whose mobile matches or, without a mobile, whose date of birth matches.
        Public Function ValidatePatient(ByVal patientNo As String, ByVal mobile As String, ByVal dob As DateTime) As DataTable
            Dim patient As DataTable = DbHelper.GetTable("SELECT PT_NO, PTC_TITLE, PTC_PTNAME, PTC_SEX, PTD_DOB, PTC_MOBILE, PTC_EMAIL, PTC_CIVILCARDNO, " &
                "PTC_LOADD1, PTC_LOADD2, PTC_LOADD3, PTC_LOADD4, PTC_LOPIN, DATE_PART('year', AGE(PTD_DOB))::INT AS PtAge FROM PATIENT " &
                "WHERE PT_NO = @p0 AND CASE WHEN @p1 <> '' THEN PTC_MOBILE = @p1 ELSE PTD_DOB = @p2 END",
                patientNo.Trim(), mobile.Trim(), dob.Date)
            If patient.Rows.Count = 0 Then
                Throw New ApplicationException("No patient matches the given details. ")
            End If
            Return patient
        End Function

        ' UserCount, and the display name of the patient's account when there is one.
        Public Function GetPortalUserCount(ByVal patientNo As String) As DataTable
            Return DbHelper.GetTable("SELECT COUNT(*) AS UserCount, MAX(PUC_DISPLAYNAME) AS PUC_DISPLAYNAME FROM PORTAL_USER WHERE PT_NO = @p0", patientNo)
        End Function

        ' True when no account has the user name, whatever its case.
        Public Function CheckAvailability(ByVal userName As String) As Boolean
            Return DbHelper.GetValue("SELECT COUNT(*) FROM PORTAL_USER WHERE LOWER(PUC_USERNAME) = LOWER(@p0)", userName.Trim()) = 0
        End Function

        ' Stores the account; returns the dto with PunCode and ActivationId, or a message when the patient has an account already.
        Public Function RegisterUser(ByVal dto As PortalUserDto) As Object
            If dto.IsNewPatient Then
                dto.PatientNo = ""
            ElseIf GetPortalUserCount(dto.PatientNo).Rows(0).Item("UserCount") > 0 Then
                Return "Patient ID " & HttpUtility.HtmlEncode(dto.PatientNo) & " already has a portal account."
            End If
            dto.ActivationId = Guid.NewGuid().ToString("N")
            dto.PunCode = DbHelper.GetValue("INSERT INTO PORTAL_USER (PUC_USERNAME, PUC_PASSWORD, PUC_DISPLAYNAME, PUC_EMAIL, PUC_MOBILE, PUC_CIVILCARDNO, " &
                "PT_NO, PUC_NEWPATIENT, PUC_ACTIVATIONID) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8) RETURNING PUN_SLNO",
                dto.UserName.Trim(), dto.Password, dto.DisplayName.Trim(), dto.EMail.Trim(), dto.Mobile & "", dto.civilcardno & "",
                dto.PatientNo, If(dto.IsNewPatient, "Y", "N"), dto.ActivationId)
            Return dto
        End Function

        Public Sub MarkAsSendActivation(ByVal punCode As Long)
            DbHelper.Execute("UPDATE PORTAL_USER SET PUC_ACTIVATIONSENT = 'Y' WHERE PUN_SLNO = @p0", punCode)
        End Sub

        Public Function UpdateMobileVerfication(ByVal punCode As Long) As Boolean
            Return DbHelper.Execute("UPDATE PORTAL_USER SET PUC_MOBILEVERIFIED = 'Y' WHERE PUN_SLNO = @p0", punCode) > 0
        End Function

        ' The SMS template of a service and module.
        Public Function GetServiceParamMessage(ByVal service As String, ByVal moduleCode As String) As DataTable
            Return DbHelper.GetTable("SELECT SPM_SMSTEMPLATE AS SMSTemplate FROM SERVICE_PARAM WHERE SPM_SERVICE = @p0 AND SPM_MODULE = @p1", service, moduleCode)
        End Function

        ' A parameter of the hospital's SMS gateway; an empty name asks for its URL.
        Public Function GetSMSGRL(ByVal hospitalCode As String, ByVal name As String) As DataTable
            If name = "" Then name = "SMSGATEWAYURL"
            Return DbHelper.GetTable("SELECT HP_VALUE AS paramvalue FROM HOSPITAL_PARAM WHERE MH_CODE = @p0 AND HP_NAME = @p1", hospitalCode & "", name)
        End Function

        ' Every patient with the mobile and date of birth.
        Public Function SearchPatient(ByVal mobile As String, ByVal dob As DateTime) As DataTable
            Return DbHelper.GetTable("SELECT PT_NO, PTC_PTNAME FROM PATIENT WHERE PTC_MOBILE = @p0 AND PTD_DOB = @p1 ORDER BY PT_NO", mobile.Trim(), dob.Date)
        End Function
    End Class
End Namespace
