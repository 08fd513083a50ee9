Imports System.Data
Imports Cylaza.Sysatro.CAS.Core
Imports Cylaza.Sysatro.CAS.Domain
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports System.Globalization
Imports System.Reflection

''' <summary>
''' Patient-portal sign-up page. The visitor first proves they are a known patient, then creates a
''' portal user. If the portal settings require it, they then confirm a one-time code sent by email
''' and SMS; otherwise they get an emailed activation link. A side panel lets them look up a
''' forgotten patient number by mobile number and date of birth.
''' </summary>
Public Class PP_SignUp
    Inherits System.Web.UI.Page

    Protected WithEvents ScriptManager1 As ScriptManager
    Protected WithEvents hidpttype As HtmlInputHidden
    Protected WithEvents hidOTPgeneration As HtmlInputHidden
    Protected WithEvents hidpunslno As HtmlInputHidden
    Protected WithEvents txtPatientId As HtmlInputText
    Protected WithEvents txtMobile As HtmlInputText
    Protected WithEvents lblmobileInfo As HtmlGenericControl
    Protected WithEvents txtDob As HtmlInputText
    Protected WithEvents btnValidate As HtmlButton
    Protected WithEvents Btnforgotid As HtmlInputButton
    Protected WithEvents divMessage As HtmlGenericControl
    Protected WithEvents spnportaluser As HtmlGenericControl
    Protected WithEvents SingUpTopDiv As HtmlGenericControl
    Protected WithEvents hiddispname As HtmlInputHidden
    Protected WithEvents tdPatientId As HtmlTableCell
    Protected WithEvents tdPatientName As HtmlTableCell
    Protected WithEvents tdAge As HtmlTableCell
    Protected WithEvents tddob As HtmlTableCell
    Protected WithEvents tdMobile As HtmlTableCell
    Protected WithEvents tdEmail As HtmlTableCell
    Protected WithEvents tdaddress As HtmlTableCell
    Protected WithEvents SingUpBottomDiv As HtmlGenericControl
    Protected WithEvents txtUserName As HtmlInputText
    Protected WithEvents txtPassword As HtmlInputPassword
    Protected WithEvents txtConPassword As HtmlInputPassword
    Protected WithEvents txtEmail As HtmlInputText
    Protected WithEvents txtmobileNo As HtmlInputText
    Protected WithEvents txtEmiratesID As HtmlInputText
    Protected WithEvents chkAgree As HtmlInputCheckBox
    Protected WithEvents btnRegister As HtmlInputButton
    Protected WithEvents divLoadMessage As UpdateProgress
    Protected WithEvents divMessageRegister As HtmlGenericControl
    Protected WithEvents UserAccountDiv As HtmlGenericControl
    Protected WithEvents BtnResend As HtmlInputButton
    Protected WithEvents txtCode As HtmlInputText
    Protected WithEvents btSave As HtmlInputButton
    Protected WithEvents divmsg As HtmlGenericControl
    Protected WithEvents divOTP As HtmlGenericControl
    Protected WithEvents btnpatclose As HtmlInputButton
    Protected WithEvents DivPatInfo As HtmlGenericControl
    Protected WithEvents txtmoblenumber As HtmlInputText
    Protected WithEvents txtptdob As HtmlInputText
    Protected WithEvents btnSearch As HtmlInputButton
    Protected WithEvents btnClear As HtmlInputButton
    Protected WithEvents RptPtList As Repeater
    Protected WithEvents btnselectpt As HtmlInputButton
    Protected WithEvents btnptsearchclose As HtmlInputButton
    Protected WithEvents divPatientSearchmsg As HtmlGenericControl
    Protected WithEvents DivPatientList As HtmlGenericControl
    Protected WithEvents UpdatePanel1 As UpdatePanel
    Protected WithEvents frmLogin As HtmlForm

    ''' <summary>
    ''' Page-level helper for date parsing, client script injection, mail, HTTP requests and
    ''' logging. A fresh instance exists for each request, because ASP.NET creates a new page object
    ''' per request.
    ''' </summary>
    Dim _genFun As New GenFunction
    ''' <summary>
    ''' Shared by ValidatePatient, btnSearch and BtnResend. Other handlers create their own
    ''' PortalUserBLL instead.
    ''' </summary>
    Dim _portalUsrBll As New PortalUserBLL
    ''' <summary>
    ''' Filled on every load from the hospital's new-user authorisation parameter. It is public, but
    ''' nothing in this class reads it after it is set.
    ''' </summary>
    Public NewUserAuth As String

    ''' <summary>
    ''' Runs before any ServerClick handler on a postback. The session hospital code, the ViewState
    ''' mobile settings and hidOTPgeneration are therefore refreshed from portal settings before the
    ''' handlers read them.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim hoCri As New Criteria
        Dim Hodtl As HospitalDto
        ' Uses the first hospital returned by an empty Criteria. If none comes back, Hodtl is
        ' Nothing and the next line throws, because the load has no error handling.
        Hodtl = (New HospitalBLL).Retrieve(hoCri).ElementAtOrDefault(0)
        Session("HoCode") = Hodtl.HospitalCode
        NewUserAuth = (New PortalUserBLL).GetNewUserAuthParameter(Hodtl.HospitalCode)
        Dim portalset As DataTable = (New PortalUserBLL).GetPortalSettings(Hodtl.HospitalCode)
        ' Narrows the settings table to the current hospital's rows. Only the first matching row
        ' is used below, so duplicate rows for one hospital are ignored.
        Dim tmprows() As DataRow = portalset.Select("[MH_CODE]='" & Hodtl.HospitalCode & "'")
        If Not IsNothing(tmprows) Then
            If tmprows.Count > 0 Then
                Me.ViewState("MobileNumberValidation") = tmprows(0).Item("PSC_ENABLEMOBILEVALIDATION")
                Me.ViewState("ValiMobileDigits") = tmprows(0).Item("PSN_VALIDMOBILEDIGITS")
                Me.ViewState("DefCountrycode") = tmprows(0).Item("PSC_DEFCOUNTRYCODE")
                ' Hidden field that btnRegister checks for "Y". It decides both whether a mobile
                ' number is mandatory and whether registration sends an OTP or an activation link.
                hidOTPgeneration.Value = tmprows(0).Item("PSC_OTPGENERATIONREQ")
            End If
        End If
        ' Read back from ViewState rather than from tmprows. On a postback where no settings row
        ' matched, values saved by an earlier request in this page's ViewState still drive the
        ' hint text.
        Dim MobileNumberValidation As Object = Me.ViewState("MobileNumberValidation")
        Dim ValiMobileDigits As Object = Me.ViewState("ValiMobileDigits")
        Dim CountryCode As Object = Me.ViewState("DefCountrycode")
        If Not IsNothing(MobileNumberValidation) Then
            If MobileNumberValidation = "Y" Then
                Dim info As String = lblmobileInfo.InnerText
                ' Builds the sample mobile format shown to the user. For example, country code
                ' "44" (length 2) with 10 valid digits gives TotalNum 12, and PadRight yields
                ' "44XXXXXXXXXX". That string replaces the placeholder in the label, and the label
                ' is un-hidden by removing its display style.
                Dim CCode As Integer = CountryCode.ToString().Length
                Dim TotalNum As Object = ValiMobileDigits + CCode
                CountryCode = CountryCode.ToString().PadRight(TotalNum, "X"c)
                info = info.Replace("[971XXXXXXXXX]", CountryCode)
                lblmobileInfo.InnerText = info
                lblmobileInfo.Style.Remove("display")
            End If
        End If
        ' Shows the validation panel only on the first request. On postbacks the client
        ' date-picker set-up functions are re-run instead, and the panel keeps its ViewState
        ' visibility.
        If Not IsPostBack Then
            SingUpTopDiv.Visible = True
        Else
            _genFun.RunScript(Me, "DPick(); DrawPicker();", False)
        End If
    End Sub

    Protected Sub btnValidate_ServerClick(sender As Object, e As EventArgs) Handles btnValidate.ServerClick
        ValidatePatient()
    End Sub

    ''' <summary>
    ''' Looks up the patient by ID plus mobile and/or date of birth and fills the confirmation table
    ''' from the first returned row. It pre-fills mobile, email and civil card fields for
    ''' registration. It then checks whether a portal user already exists for that patient to decide
    ''' which client section to show.
    ''' </summary>
    Private Sub ValidatePatient()
        Dim dt As DataTable
        Dim dob As DateTime

        Try
            Dim ptAddress As String = ""
            If ValidatePage() Then
                ' ValidatePage has already required either a mobile number or a date of birth that
                ' parses as dd/MM/yyyy, so dob may be unset here when only the mobile was given.
                _genFun.ConvertToDate(txtDob.Value, dob, "dd/MM/yyyy")
                dt = _portalUsrBll.ValidatePatient(txtPatientId.Value, txtMobile.Value, dob)
                ' An empty result leaves the page unchanged with no message. Only the first row is
                ' used if several patients match.
                If dt.Rows.Count > 0 Then
                    ' Dots are stripped from the title before ". " is added, so "Mr." and "Mr"
                    ' both show as "Mr. ". The whole string is then proper-cased, e.g. "MR JOHN
                    ' SMITH" becomes "Mr. John Smith".
                    tdPatientName.InnerText = StrConv((dt.Rows(0).Item("PTC_TITLE").ToString().Replace(".", "") & ". " & dt.Rows(0).Item("PTC_PTNAME")), VbStrConv.ProperCase)
                    ptAddress = ""
                    ' Each non-null address part and the PIN are appended, each followed by ", ",
                    ' including the last one. Null parts are skipped without leaving an empty gap.
                    If Not IsDBNull(dt.Rows(0).Item("PTC_LOADD1")) Then
                        ptAddress = dt.Rows(0).Item("PTC_LOADD1") & ", "
                    End If
                    If Not IsDBNull(dt.Rows(0).Item("PTC_LOADD2")) Then
                        ptAddress = ptAddress & dt.Rows(0).Item("PTC_LOADD2") & ", "
                    End If
                    If Not IsDBNull(dt.Rows(0).Item("PTC_LOADD3")) Then
                        ptAddress = ptAddress & dt.Rows(0).Item("PTC_LOADD3") & ", "
                    End If
                    If Not IsDBNull(dt.Rows(0).Item("PTC_LOADD4")) Then
                        ptAddress = ptAddress & dt.Rows(0).Item("PTC_LOADD4") & ", "
                    End If
                    If Not IsDBNull(dt.Rows(0).Item("PTC_LOPIN")) Then
                        ptAddress = ptAddress & dt.Rows(0).Item("PTC_LOPIN") & ", "
                    End If
                    tdaddress.InnerText = ptAddress
                    ' Concatenating with "" turns a DBNull mobile into an empty string instead of
                    ' throwing. The same value seeds txtmobileNo for the registration form.
                    tdMobile.InnerText = dt.Rows(0).Item("PTC_MOBILE") & ""
                    txtmobileNo.Value = dt.Rows(0).Item("PTC_MOBILE") & ""
                    If Not IsDBNull(dt.Rows(0).Item("PTC_CIVILCARDNO")) Then
                        txtEmiratesID.Value = dt.Rows(0).Item("PTC_CIVILCARDNO").ToString()
                    Else
                        txtEmiratesID.Value = ""
                    End If
                    If Not IsDBNull(dt.Rows(0).Item("PTC_EMAIL")) Then
                        ' Emails are shown in lower case and copied into the registration email
                        ' box. When none is stored, a grey placeholder is shown and txtEmail keeps
                        ' whatever it already held.
                        tdEmail.InnerText = StrConv((dt.Rows(0).Item("PTC_EMAIL") & ""), VbStrConv.Lowercase)
                        txtEmail.Value = tdEmail.InnerText
                    Else
                        tdEmail.InnerHtml = "<span style='color:gray;font-weight:normal'>--Email Not Registered--</span>"
                    End If
                    Dim strAge As String = ""
                    ' Builds text like "Male/ 34" from sex and age. If PtAge is null, the whole
                    ' string is cleared, so the sex is never shown without an age.
                    If Not IsDBNull(dt.Rows(0).Item("PTC_SEX")) Then
                        strAge = StrConv((dt.Rows(0).Item("PTC_SEX") & "/"), VbStrConv.ProperCase)
                    Else
                        strAge = ""
                    End If
                    If Not IsDBNull(dt.Rows(0).Item("PtAge")) Then
                        strAge = strAge & " " & dt.Rows(0).Item("PtAge") & ""
                    Else
                        strAge = ""
                    End If
                    tdAge.InnerText = strAge
                    If Not IsDBNull(dt.Rows(0).Item("PTD_DOB")) Then
                        tddob.InnerText = _genFun.GetDateString(CDate(dt.Rows(0).Item("PTD_DOB")), "dd/MM/yyyy")
                    Else
                        tddob.InnerText = ""
                    End If
                    If Not IsDBNull(dt.Rows(0).Item("PT_NO")) Then
                        tdPatientId.InnerText = dt.Rows(0).Item("PT_NO")
                    Else
                        tdPatientId.InnerText = ""
                    End If
                    ' The success message is set before the portal-user check, so it stays visible
                    ' only when no existing portal user is found.
                    divMessage.InnerText = "Patient Validation Success"
                    _genFun.RunScript(Me, "ShowMessage();", False)
                    ' Counts portal users linked to the typed patient ID (trimmed), not to the
                    ' PT_NO returned by the lookup.
                    Dim dtPortalCount As DataTable = (New PortalUserBLL).GetPortalUserCount(txtPatientId.Value.Trim())
                    If Not IsNothing(dtPortalCount) Then
                        If dtPortalCount.Rows.Count > 0 Then

                            ' An existing account shows its display name and hides the message.
                            ' Zero users or an empty result calls ShowDiv, which opens the
                            ' registration section. A Nothing table does neither.
                            If dtPortalCount.Rows(0).Item("UserCount") > 0 Then
                                spnportaluser.InnerText = dtPortalCount.Rows(0).Item("PUC_DISPLAYNAME")
                                hiddispname.Value = dtPortalCount.Rows(0).Item("PUC_DISPLAYNAME")
                                _genFun.RunScript(Me, "HideMessage();", False)
                            Else
                                _genFun.RunScript(Me, "ShowDiv();", False)
                            End If
                        Else

                            _genFun.RunScript(Me, "ShowDiv();", False)

                        End If

                    End If
                End If
            End If

        Catch ex As Exception
            divMessage.InnerText = ""
            ' The exception text is shown with the forgot-ID hint appended directly, with no space
            ' between them. The full exception is also logged with the method name and request
            ' URL.
            divMessage.InnerText = ex.Message + "Use Forgot Patient Id Option"
            _genFun.RunScript(Me, "ShowMessage();", False)
            _genFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , " + "Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Returns False after showing a message when the patient ID is blank, or when the mobile is
    ''' blank and the date of birth does not parse as dd/MM/yyyy. A mobile number alone is enough to
    ''' pass.
    ''' </summary>
    Private Function ValidatePage() As Boolean
        Dim dob As DateTime
        If txtPatientId.Value.Trim() = "" Then
            divMessage.InnerText = "Invalid Patient Id"
            _genFun.RunScript(Me, "ShowMessage();", False)
            txtPatientId.Focus()
            Return False
        End If
        If txtMobile.Value.Trim() = "" Then
            If Not _genFun.ConvertToDate(txtDob.Value, dob, "dd/MM/yyyy") Then
                divMessage.InnerText = "Either Mobile No Or Date of Birth is Mandatory"
                _genFun.RunScript(Me, "ShowMessage();", False)
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Validates the registration form in a fixed order and stops at the first failure with a
    ''' message. It then creates the portal user. Depending on hidOTPgeneration, it either sends a
    ''' six-digit code by email and SMS (storing the session state btSave and BtnResend depend on)
    ''' or emails an activation link.
    ''' </summary>
    Protected Sub btnRegister_ServerClick(sender As Object, e As EventArgs) Handles btnRegister.ServerClick
        ' Runs before validation so the client section is made visible even when a check below
        ' returns early.
        _genFun.RunScript(Me, "VisibleDiv();", False)
        Try
            Dim RegisterNewUserDto As New PortalUserDto
            Dim portalUsrBll As New PortalUserBLL
            If txtUserName.Value.Trim() = "" Then
                divMessageRegister.InnerText = "Enter User Name"
                _genFun.RunScript(Me, "ShowConfirmation();", False)
                txtUserName.Focus()
                Return
            End If
            If txtPassword.Value.Trim() = "" Then
                divMessageRegister.InnerText = "Enter Password"
                _genFun.RunScript(Me, "ShowConfirmation();", False)
                txtPassword.Focus()
                Return
            End If
            If txtConPassword.Value.Trim() = "" Then
                divMessageRegister.InnerText = "Enter Confirm Password"
                _genFun.RunScript(Me, "ShowConfirmation();", False)
                txtConPassword.Focus()
                Return
            End If
            ' The comparison uses the untrimmed values, while the emptiness checks above use
            ' trimmed ones, so "abc " and "abc" count as different passwords.
            If txtPassword.Value <> txtConPassword.Value Then
                divMessageRegister.InnerText = "Confirm Password is not matching."
                _genFun.RunScript(Me, "ShowConfirmation();", False)
                txtConPassword.Focus()
                Return
            End If
            If txtEmail.Value.Trim() = "" Then
                divMessageRegister.InnerText = "Enter Email Address"
                _genFun.RunScript(Me, "ShowConfirmation();", False)
                txtEmail.Focus()
                Return
            End If
            ' A mobile number is mandatory only when OTP generation is on, since the code is sent
            ' by SMS.
            If hidOTPgeneration.Value = "Y" Then
                If txtmobileNo.Value.Trim() = "" Then
                    divMessageRegister.InnerText = "Enter Mobile Number"
                    _genFun.RunScript(Me, "ShowConfirmation();", False)
                    txtmobileNo.Focus()
                    Return
                End If
            End If

            RegisterNewUserDto.UserName = txtUserName.Value
            RegisterNewUserDto.Password = txtPassword.Value
            RegisterNewUserDto.PatientNo = txtPatientId.Value
            RegisterNewUserDto.DisplayName = txtUserName.Value
            RegisterNewUserDto.EMail = txtEmail.Value
            RegisterNewUserDto.civilcardno = txtEmiratesID.Value
            ' hidpttype "N" takes the mobile from the registration box. Any other value uses the
            ' mobile typed during patient validation.
            If hidpttype.Value = "N" Then
                RegisterNewUserDto.IsNewPatient = True
                RegisterNewUserDto.Mobile = txtmobileNo.Value
            Else
                RegisterNewUserDto.IsNewPatient = False
                RegisterNewUserDto.Mobile = txtMobile.Value
            End If

            ' Terms must be accepted before availability is checked. The name check happens before
            ' RegisterUser, so a taken name never reaches registration.
            If chkAgree.Checked Then
                If portalUsrBll.CheckAvailability(txtUserName.Value) Then
                    ' RegisterUser returns either a PortalUserDto on success or some other object.
                    ' In the second case its ToString text is shown as HTML in the outer Else
                    ' branch.
                    Dim result As Object = portalUsrBll.RegisterUser(RegisterNewUserDto)
                    If TypeOf (result) Is PortalUserDto Then
                        ' A PunCode of zero or less is treated as a failed registration, even
                        ' though a DTO came back.
                        If result.PunCode > 0 Then
                            hidpunslno.Value = result.PunCode
                            Dim Hodto As HospitalDto
                            Dim HoBll As New HospitalBLL
                            Dim HoCri As New Criteria
                            Dim activationLink As String = ""
                            Hodto = HoBll.Retrieve(HoCri).ElementAtOrDefault(0)
                            If hidOTPgeneration.Value = "Y" Then
                                ' Session keys written here are the only state btSave and
                                ' BtnResend use: the code, the user key, the email, the display
                                ' name and a try counter reset to 0.
                                Dim activationOTP As Integer = GenerateOtp()
                                Session("OTPCode") = activationOTP
                                Session("OTPPunCode") = result.PunCode
                                Session("OTPEMail") = RegisterNewUserDto.EMail
                                Session("OTPUserName") = result.DisplayName
                                Session("OTPTries") = 0
                                Dim mailBody As String = ""
                                ' Template is read from html\ActivationOTP.html beside the current
                                ' page. Only the user name is HTML-encoded; the hospital name and
                                ' OTP are inserted as they are.
                                mailBody = _genFun.ReadFile(Server.MapPath(".") + "\html\ActivationOTP.html")
                                mailBody = mailBody.Replace("[@UserName]", HttpUtility.HtmlEncode(result.DisplayName))
                                mailBody = mailBody.Replace("[@Hospital]", Hodto.HospitalName)
                                mailBody = mailBody.Replace("[@otp]", activationOTP)
                                ' The account is marked as having had its activation sent only
                                ' when the mail call reports success. A mail failure does not stop
                                ' the SMS step.
                                If (_genFun.SendMail(RegisterNewUserDto.EMail, "Mobile Number Verification Code", mailBody, "", "")) Then
                                    portalUsrBll.MarkAsSendActivation(result.PunCode)
                                End If
                                Dim SMSMsg As String = ""
                                Dim AuthId As String = "YOUR_SMS_AUTH_ID"
                                Dim retparam As DataTable
                                ' SMS text comes from the PORTALOTP template if a row exists and
                                ' its SMSTemplate is not blank. Otherwise the built-in sentence is
                                ' used.
                                retparam = New PortalUserBLL().GetServiceParamMessage("PORTALOTP", "PP")
                                If retparam.Rows.Count > 0 Then
                                    If retparam.Rows(0).Item("SMSTemplate").ToString() <> "" Then
                                        SMSMsg = retparam.Rows(0).Item("SMSTemplate").ToString()
                                        ' Binary comparison makes each Replace case-sensitive, so
                                        ' only the all-upper and all-lower forms of each tag are
                                        ' filled. A tag like "<Otp>" would stay in the message.
                                        SMSMsg = Replace(SMSMsg, "<OTP>", activationOTP, , , CompareMethod.Binary)
                                        SMSMsg = Replace(SMSMsg, "<otp>", activationOTP, , , CompareMethod.Binary)
                                        SMSMsg = Replace(SMSMsg, "<HOSPITAL>", Hodto.HospitalName.Trim(), , , CompareMethod.Binary)
                                        SMSMsg = Replace(SMSMsg, "<hospital>", Hodto.HospitalName.Trim(), , , CompareMethod.Binary)
                                        SMSMsg = Replace(SMSMsg, "<DATE>", Date.Today.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture), , , CompareMethod.Binary)
                                        SMSMsg = Replace(SMSMsg, "<date>", Date.Today.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture), , , CompareMethod.Binary)
                                        ' <TIME> is filled with both date and 12-hour time, e.g.
                                        ' "05/03/2024 02:07:09 PM", while <DATE> gets the date
                                        ' only.
                                        SMSMsg = Replace(SMSMsg, "<TIME>", Date.Now.ToString("dd/MM/yyyy hh:mm:ss tt", CultureInfo.InvariantCulture), , , CompareMethod.Binary)
                                        SMSMsg = Replace(SMSMsg, "<time>", Date.Now.ToString("dd/MM/yyyy hh:mm:ss tt", CultureInfo.InvariantCulture), , , CompareMethod.Binary)
                                    Else
                                        SMSMsg = "Thank you for registering with " & Hodto.HospitalName.Trim() & ". In order to activate your Portal User Account Please verify your mobile number. " & activationOTP & " is your verification code to verify your mobile number on patient portal"
                                    End If
                                Else
                                    SMSMsg = "Thank you for registering with " & Hodto.HospitalName.Trim() & ". In order to activate your Portal User Account Please verify your mobile number. " & activationOTP & " is your verification code to verify your mobile number on patient portal"
                                End If
                                ' The SMS gateway base address is the paramvalue of the first row
                                ' for the session hospital code set in Page_Load.
                                Dim dt1 As DataTable = (New PortalUserBLL).GetSMSGRL(Session("HoCode"), "")
                                Dim ReqUrl1 As String = ""
                                If dt1.Rows.Count > 0 Then
                                    ' Mobile and message are URL-encoded, the auth id is appended
                                    ' as it is. With no gateway row, ReqUrl1 stays empty and is
                                    ' still passed to SendRequest.
                                    ReqUrl1 = dt1.Rows(0).Item("paramvalue").ToString().Trim() + "?AuthId=" + AuthId + "&Mobileno=" + Server.UrlEncode(txtmobileNo.Value) + "&Message=" + Server.UrlEncode(SMSMsg)
                                End If
                                Dim gatewayResponse As String = ""
                                ' The account exists either way at this point. Only the message
                                ' differs, and the sign-up form is hidden only when the gateway
                                ' request reports success.
                                If _genFun.SendRequest(ReqUrl1, "", "GET", gatewayResponse, Nothing) Then

                                    divMessageRegister.InnerHtml = "Registration Completed Successfully <br /><span class='cssMessage'> Thank you for registering with us. Your account has been created. You will get an activation code on your registered email address and your mobile number.</span>"
                                    _genFun.RunScript(Me, "ShowSuccessmsg();", False)
                                    _genFun.RunScript(Me, "  $('#SingUpBottomDiv').hide();", False)
                                Else
                                    divMessageRegister.InnerHtml = "Registration Completed Successfully <br /><span class='cssMessage'> OTP sent failed.. </span>"
                                    _genFun.RunScript(Me, "ShowConfirmation();", False)
                                End If
                            Else
                                ' Link-activation path, used when OTP generation is off. The mail
                                ' is built from html\ActivationMail.html.
                                Dim mailBody As String = ""
                                mailBody = _genFun.ReadFile(Server.MapPath(".") + "\html\ActivationMail.html")
                                mailBody = mailBody.Replace("[@UserName]", HttpUtility.HtmlEncode(result.DisplayName))
                                mailBody = mailBody.Replace("[@Hospital]", Hodto.HospitalName)
                                ' Derives the activation URL from the current one. Lower-casing
                                ' first makes the "/signup.aspx" match case-insensitive. For
                                ' example, ".../Portal/SignUp.aspx?a=1" becomes
                                ' ".../portal/ActivateAccount.aspx?a=1", and the next step removes
                                ' "?a=1".
                                activationLink = HttpContext.Current.Request.Url.AbsoluteUri.ToLower().Replace("/signup.aspx", "/ActivateAccount.aspx")
                                ' Removes the lower-cased query string. The URL was lower-cased
                                ' above, so this matches the query whatever its original case.
                                If HttpContext.Current.Request.Url.Query.Length > 0 Then
                                    activationLink = activationLink.Replace(HttpContext.Current.Request.Url.Query.ToLower(), "")
                                End If
                                ' The activation ID returned by RegisterUser becomes the only
                                ' query parameter.
                                activationLink = activationLink & "?ActivationId=" & result.ActivationId
                                mailBody = mailBody.Replace("[@ActivationLink]", activationLink)
                                If (_genFun.SendMail(RegisterNewUserDto.EMail, "Activation Link", mailBody, "", "")) Then
                                    portalUsrBll.MarkAsSendActivation(result.PunCode)
                                End If
                                divMessageRegister.InnerHtml = "Registration Completed Successfully <br /><span class='cssMessage'> Thank you for registering with us. Your account has been created. You will get an activation link on your registered email address. Follow the link to activate your account.</span>"
                                _genFun.RunScript(Me, "ShowConfirmation();", False)

                            End If
                        Else
                            divMessageRegister.InnerText = "Unable to Register New User."
                            _genFun.RunScript(Me, "ShowConfirmation();", False)
                        End If
                    Else
                        ' Non-DTO results are written as HTML, so any markup in the returned text
                        ' is rendered.
                        divMessageRegister.InnerHtml = result.ToString()
                        _genFun.RunScript(Me, "ShowConfirmation();", False)
                    End If
                Else
                    ' The typed user name is HTML-encoded before being placed inside the bold
                    ' span.
                    divMessageRegister.InnerHtml = "UserName [<span style='font-weight:bold'>" + HttpUtility.HtmlEncode(txtUserName.Value) + "</span>] is already registered. Try with another username."
                    _genFun.RunScript(Me, "ShowConfirmation();", False)
                End If
            Else
                divMessageRegister.InnerHtml = "Please Accept Our Terms and Conditions"

                _genFun.RunScript(Me, "ShowConfirmation();", False)
            End If

        Catch ex As Exception
            divMessageRegister.InnerText = "Unable to Register New User."
            _genFun.RunScript(Me, "ShowConfirmation();", False)
            _genFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , " + "Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try

    End Sub


    ''' <summary>
    ''' Page method callable from client script. It makes sure the session has a hospital code, then
    ''' converts the typed patient number through PatientBLL. A hospital code already in the session
    ''' is left unchanged.
    ''' </summary>
    <System.Web.Services.WebMethod()>
    Public Shared Function PatientNoConvert(ByVal Ptno As String) As String
        Dim HoCri As New Criteria
        Dim Hodto As HospitalDto
        Hodto = (New HospitalBLL).Retrieve(HoCri).ElementAtOrDefault(0)
        ' With exactly one portal settings row, that row's hospital code is used. With several
        ' rows, or a Nothing table, the first hospital from HospitalBLL is used. With zero rows
        ' the session code stays unset.
        If IsNothing(HttpContext.Current.Session.Item("HoCode")) Then
            Dim tmpdt As DataTable = (New PortalUserBLL).GetPortalSettings("")
            If Not IsNothing(tmpdt) Then
                If tmpdt.Rows.Count > 0 Then
                    If tmpdt.Rows.Count = 1 Then
                        HttpContext.Current.Session.Item("HoCode") = tmpdt.Rows(0).Item("MH_CODE")
                    Else
                        HttpContext.Current.Session.Item("HoCode") = Hodto.HospitalCode
                    End If
                End If
            Else
                HttpContext.Current.Session.Item("HoCode") = Hodto.HospitalCode
            End If
        End If
        ' Leading and trailing spaces are removed before conversion. A Nothing Ptno would throw
        ' here.
        Dim NewPtNo As String = (New PatientBLL).PatientNumberConvert(Ptno.Trim())
        Return NewPtNo
    End Function

    ''' <summary>
    ''' Checks the entered code against the OTP held in session. On a match it marks the mobile as
    ''' verified for the user stored at registration and redirects after five seconds. On a mismatch
    ''' it counts the try.
    ''' </summary>
    Protected Sub btSave_ServerClick(sender As Object, e As EventArgs) Handles btSave.ServerClick
        Try
            Dim portalUsrBll As New PortalUserBLL
            ' Concatenating with "" turns a missing session code into "". The empty-input check
            ' below means an empty stored code can never match.
            Dim VerifyMobileOTP As String = (Session.Item("OTPCode") & "").Trim()
            Dim Result As Boolean
            If txtCode.Value.Trim() = "" Then
                divmsg.InnerText = "Please enter OTP"
                _genFun.RunScript(Me, "ShowOTPConfirmation();", False)
                txtCode.Focus()
                Return
            End If
            If VerifyMobileOTP = txtCode.Value.Trim() Then
                ' Relies on btnRegister or an earlier session having set OTPPunCode. If it is
                ' missing, the conversion to Long fails and the catch only logs.
                Dim punslnoval As Long = Session.Item("OTPPunCode")
                Result = portalUsrBll.UpdateMobileVerfication(punslnoval)
                If Result = True Then
                    ' The code is cleared only when the update succeeds, so it cannot be reused
                    ' afterwards. A False result shows no message.
                    Session.Remove("OTPCode")
                    divmsg.InnerText = "Mobile Number Verified Successfully"
                    _genFun.RunScript(Me, "ShowOTPConfirmation();", False)
                    ' The final True differs from the other RunScript calls here. The redirect
                    ' runs five seconds after the success message appears.
                    _genFun.RunScript(Me, "setTimeout('Redirect()', 5000);", True)
                End If
            Else
                ' The fifth wrong entry removes the code. After that, every non-empty entry fails
                ' until BtnResend issues a new code and resets the count to 0.
                Session("OTPTries") = CInt(Session("OTPTries")) + 1
                If Session("OTPTries") >= 5 Then Session.Remove("OTPCode")
                divmsg.InnerText = "Please enter valid OTP"
                _genFun.RunScript(Me, "ShowOTPConfirmation();", False)
                txtCode.Focus()
                Return
            End If
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , " + "Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try

    End Sub

    ''' <summary>
    ''' Issues a fresh OTP for the registration held in session, replacing the old code and
    ''' resetting the try count. It re-sends the same email and SMS as btnRegister, using the
    ''' session email and display name.
    ''' </summary>
    Protected Sub BtnResend_ServerClick(sender As Object, e As EventArgs) Handles BtnResend.ServerClick
        Try
            ' OTPPunCode is only set by the OTP branch of btnRegister, so resending is refused
            ' without a prior registration in this session.
            If IsNothing(Session("OTPPunCode")) Then
                divmsg.InnerText = "OTP Sent failed"
                _genFun.RunScript(Me, "ShowOTPConfirmation();", False)
                Return
            End If
            Dim hcri As Criteria
            Dim hdto As HospitalDto
            Dim HospitalBll As HospitalBLL
            HospitalBll = New HospitalBLL()
            hcri = New Criteria()
            hdto = HospitalBll.Retrieve(hcri).ElementAtOrDefault(0)
            ' The previous code is overwritten, so only the most recently sent code is accepted by
            ' btSave.
            Dim activationOTP As Integer = GenerateOtp()
            Session("OTPCode") = activationOTP
            Session("OTPTries") = 0
            Dim mailBody As String = ""
            mailBody = _genFun.ReadFile(Server.MapPath(".") + "\html\ActivationOTP.html")
            mailBody = mailBody.Replace("[@UserName]", HttpUtility.HtmlEncode(Session("OTPUserName")))
            mailBody = mailBody.Replace("[@Hospital]", hdto.HospitalName)
            mailBody = mailBody.Replace("[@otp]", activationOTP)
            If (_genFun.SendMail(Session("OTPEMail"), "Mobile Number Verification Code", mailBody, "", "")) Then
                _portalUsrBll.MarkAsSendActivation(Session("OTPPunCode"))
            End If
            Dim AuthId As String = "YOUR_SMS_AUTH_ID"
            ' Default text uses the untrimmed hospital name. The fallback branches below use the
            ' trimmed name, and the template branch fills the same tags as in btnRegister.
            Dim msg As String = "Thank you for registering with " & hdto.HospitalName & ". In order to activate your Portal User Account Please verify your mobile number. " & activationOTP & " is your verification code to verify your mobile number on patient portal"
            Dim dt As DataTable
            dt = New PortalUserBLL().GetServiceParamMessage("PORTALOTP", "PP")
            If dt.Rows.Count > 0 Then
                If dt.Rows(0).Item("SMSTemplate").ToString() <> "" Then
                    msg = dt.Rows(0).Item("SMSTemplate").ToString()
                    msg = Replace(msg, "<OTP>", activationOTP, , , CompareMethod.Binary)
                    msg = Replace(msg, "<otp>", activationOTP, , , CompareMethod.Binary)
                    msg = Replace(msg, "<HOSPITAL>", hdto.HospitalName.Trim(), , , CompareMethod.Binary)
                    msg = Replace(msg, "<hospital>", hdto.HospitalName.Trim(), , , CompareMethod.Binary)
                    msg = Replace(msg, "<DATE>", Date.Today.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture), , , CompareMethod.Binary)
                    msg = Replace(msg, "<date>", Date.Today.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture), , , CompareMethod.Binary)
                    msg = Replace(msg, "<TIME>", Date.Now.ToString("dd/MM/yyyy hh:mm:ss tt", CultureInfo.InvariantCulture), , , CompareMethod.Binary)
                    msg = Replace(msg, "<time>", Date.Now.ToString("dd/MM/yyyy hh:mm:ss tt", CultureInfo.InvariantCulture), , , CompareMethod.Binary)
                Else
                    msg = "Thank you for registering with " & hdto.HospitalName.Trim() & ". In order to activate your Portal User Account Please verify your mobile number. " & activationOTP & " is your verification code to verify your mobile number on patient portal"
                End If
            Else
                msg = "Thank you for registering with " & hdto.HospitalName.Trim() & ". In order to activate your Portal User Account Please verify your mobile number. " & activationOTP & " is your verification code to verify your mobile number on patient portal"
            End If
            Dim dt1 As DataTable = (New PortalUserBLL).GetSMSGRL(Session("HoCode"), "")
            Dim ReqUrl1 As String = ""
            If dt1.Rows.Count > 0 Then
                ' The number comes from the txtmobileNo value posted with this request, not from
                ' session. It is always used, whichever mobile btnRegister stored.
                ReqUrl1 = dt1.Rows(0).Item("paramvalue").ToString().Trim() + "?AuthId=" + AuthId + "&Mobileno=" + Server.UrlEncode(txtmobileNo.Value) + "&Message=" + Server.UrlEncode(msg)
            End If
            Dim gatewayResponse As String = ""
            If _genFun.SendRequest(ReqUrl1, "", "GET", gatewayResponse, Nothing) Then
                txtCode.Value = ""
                divmsg.InnerText = "OTP Sent Successfully"
                _genFun.RunScript(Me, "ShowOTPConfirmation();", False)
            Else
                txtCode.Value = ""
                divmsg.InnerText = "OTP Sent failed"
                _genFun.RunScript(Me, "ShowOTPConfirmation();", False)
            End If
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , " + "Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Switches from the validation panel to the patient search panel and starts with an empty
    ''' search.
    ''' </summary>
    Protected Sub Btnforgotid_ServerClick(sender As Object, e As EventArgs) Handles Btnforgotid.ServerClick
        Try
            DivPatientList.Visible = True
            SingUpTopDiv.Visible = False
            ClearSearch()
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , " + "Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Closes the search panel without changing the patient ID, returning to the validation panel
    ''' with the search cleared.
    ''' </summary>
    Protected Sub btnptsearchclose_ServerClick(sender As Object, e As EventArgs) Handles btnptsearchclose.ServerClick
        Try
            DivPatientList.Visible = False
            SingUpTopDiv.Visible = True
            ClearSearch()
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , " + "Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Requires both a mobile number and a date of birth. It lists matching patients in RptPtList,
    ''' or shows a message when none match.
    ''' </summary>
    Protected Sub btnSearch_ServerClick(sender As Object, e As EventArgs) Handles btnSearch.ServerClick
        Dim tmpdt As DataTable
        Dim dob As DateTime
        Try
            If txtmoblenumber.Value.Trim().Length <= 0 Then
                divPatientSearchmsg.InnerHtml = "Enter Mobile Number"
                _genFun.RunScript(Me, " $('#divPatientSearchmsg').fadeIn('slow').show();", True)
                Return
            End If
            If txtptdob.Value.Trim().Length <= 0 Then
                divPatientSearchmsg.InnerHtml = "Enter Date Of Birth"
                _genFun.RunScript(Me, " $('#divPatientSearchmsg').fadeIn('slow').show();", True)
                Return
            End If
            ' Any non-blank date passes the check above, and the value is then parsed as
            ' dd/MM/yyyy.
            _genFun.ConvertToDate(txtptdob.Value, dob, "dd/MM/yyyy")
            tmpdt = _portalUsrBll.SearchPatient(txtmoblenumber.Value, dob)
            ' When nothing matches, the repeater keeps whatever rows it showed from an earlier
            ' search.
            If tmpdt.Rows.Count > 0 Then
                RptPtList.DataSource = tmpdt
                RptPtList.DataBind()
            Else
                divPatientSearchmsg.InnerHtml = "No Patient Registered with this Mobile Number and Date Of Birth "
                _genFun.RunScript(Me, " $('#divPatientSearchmsg').fadeIn('slow').show();", True)
                Return
            End If
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , " + "Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Reads the patient number from the checked row of the search results and copies it, with the
    ''' searched mobile, into the validation fields. The user still has to click Validate.
    ''' </summary>
    Protected Sub btnselectpt_ServerClick(sender As Object, e As EventArgs) Handles btnselectpt.ServerClick
        Dim strSelPtno As String
        Dim i As Integer
        Try
            strSelPtno = ""
            With RptPtList
                ' Every row is scanned, so if several boxes are checked the last checked row wins.
                For i = 0 To .Items.Count - 1
                    If CType(.Items(i).FindControl("chkRoWSelect"), CheckBox).Checked Then
                        strSelPtno = CType(.Items(i).FindControl("ptno"), HtmlInputHidden).Value
                    End If
                Next i
            End With
            If strSelPtno.Trim().Length <= 0 Then
                divPatientSearchmsg.InnerHtml = "Select Patient ID"
                _genFun.RunScript(Me, " $('#divPatientSearchmsg').fadeIn('slow').show();", True)
                Return
            End If
            DivPatientList.Visible = False
            SingUpTopDiv.Visible = True
            txtPatientId.Value = strSelPtno
            ' Copies the searched mobile so ValidatePatient's mobile-or-date-of-birth rule is met
            ' without retyping.
            txtMobile.Value = txtmoblenumber.Value

        Catch ex As Exception
            _genFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , " + "Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    Protected Sub btnClear_ServerClick(sender As Object, e As EventArgs) Handles btnClear.ServerClick
        ClearSearch()
    End Sub

    ''' <summary>
    ''' Used when opening, closing or clearing the search panel. It empties both search inputs and
    ''' the result list.
    ''' </summary>
    Private Sub ClearSearch()
        Try
            txtmoblenumber.Value = ""
            txtptdob.Value = ""
            ' Binding a Nothing data source leaves the repeater with no items, so btnselectpt then
            ' finds nothing checked.
            RptPtList.DataSource = Nothing
            RptPtList.DataBind()
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , " + "Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Returns a six-digit code from a cryptographic random source. It is shared so it depends on
    ''' no page state.
    ''' </summary>
    Private Shared Function GenerateOtp() As Integer
        ' A VB array bound of 3 gives four bytes, exactly the size ToUInt32 reads.
        Dim bytes(3) As Byte
        Using rng As New System.Security.Cryptography.RNGCryptoServiceProvider()
            rng.GetBytes(bytes)
        End Using
        ' The 32-bit value mod 899999 lies in 0 to 899998, so the result is between 100000 and
        ' 999998. For example, 900000 mod 899999 is 1, giving 100001.
        Return 100000 + CInt(BitConverter.ToUInt32(bytes, 0) Mod 899999UI)
    End Function
End Class
