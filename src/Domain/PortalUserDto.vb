Namespace Cylaza.Sysatro.CAS.Domain
    ''' <summary>
    ''' The sign-up form's values. RegisterUser clears PatientNo when IsNewPatient is set, then
    ''' fills ActivationId and the PunCode returned by the insert.
    ''' </summary>
    Public Class PortalUserDto
        Public Property PunCode As Long
        Public Property UserName As String
        Public Property Password As String
        Public Property DisplayName As String
        Public Property EMail As String
        Public Property Mobile As String
        Public Property civilcardno As String
        Public Property PatientNo As String
        Public Property IsNewPatient As Boolean
        Public Property ActivationId As String
    End Class
End Namespace
