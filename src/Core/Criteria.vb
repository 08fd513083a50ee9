Namespace Cylaza.Sysatro.CAS.Core
    ' The search argument of HospitalBLL.Retrieve; the page sets nothing on it.
    Public Class Criteria
    End Class
End Namespace
