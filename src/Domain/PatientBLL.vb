Namespace Cylaza.Sysatro.CAS.Domain
    Public Class PatientBLL

        ' The number in the form of the hospital in Session("HoCode"): digits alone get the
        ' hospital's prefix and are padded with zeros to its digit count.
        Public Function PatientNumberConvert(ByVal patientNo As String) As String
            Dim number As String = patientNo.Trim().ToUpperInvariant()
            If number = "" OrElse number Like "*[!0-9]*" Then
                Return number
            End If
            Dim settings As DataTable = DbHelper.GetTable("SELECT PSC_PTNOPREFIX, PSN_PTNODIGITS FROM PORTAL_SETTINGS WHERE MH_CODE = @p0", HttpContext.Current.Session("HoCode").ToString())
            If settings.Rows.Count = 0 Then
                Return number
            End If
            Return settings.Rows(0).Item("PSC_PTNOPREFIX") & number.PadLeft(settings.Rows(0).Item("PSN_PTNODIGITS"), "0"c)
        End Function
    End Class
End Namespace
