Namespace Cylaza.Sysatro.CAS.Domain
    ''' <summary>
    ''' One hospital's code and name, filled by HospitalBLL.Retrieve.
    ''' </summary>
    Public Class HospitalDto
        Public Property HospitalCode As String
        Public Property HospitalName As String
    End Class
End Namespace
