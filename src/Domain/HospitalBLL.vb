Namespace Cylaza.Sysatro.CAS.Domain
    ''' <summary>
    ''' Reads every HOSPITAL row with one DbHelper query and builds a new list on each call.
    ''' </summary>
    Public Class HospitalBLL

        ' Every hospital, in code order.
        Public Function Retrieve(ByVal cri As Criteria) As List(Of HospitalDto)
            Dim hospitals As New List(Of HospitalDto)
            For Each row As DataRow In DbHelper.GetTable("SELECT MH_CODE, MH_NAME FROM HOSPITAL ORDER BY MH_CODE").Rows
                ' The Object column values are converted to String as they are assigned to the dto
                ' properties.
                hospitals.Add(New HospitalDto With {.HospitalCode = row.Item("MH_CODE"), .HospitalName = row.Item("MH_NAME")})
            Next
            Return hospitals
        End Function
    End Class
End Namespace
