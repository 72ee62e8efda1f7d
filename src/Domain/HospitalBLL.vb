Namespace Cylaza.Mediware.CAS.Domain
    Public Class HospitalBLL
        ''' <summary>
        ''' Ignores objCriteria and returns one HospitalDto per hospital row, ordered by ho_code; an
        ''' empty table gives an empty list.
        ''' </summary>
        Public Function Retrieve(ByVal objCriteria As Cylaza.Mediware.CAS.Core.Criteria) As List(Of Cylaza.Mediware.CAS.Core.HospitalDto)
            Dim hospitals As New List(Of Cylaza.Mediware.CAS.Core.HospitalDto)
            For Each row As DataRow In SqlHelper.GetDataTable("SELECT hon_decimal FROM hospital ORDER BY ho_code").Rows
                ' The untyped row value is converted implicitly to Decimal when assigned to the
                ' property.
                hospitals.Add(New Cylaza.Mediware.CAS.Core.HospitalDto With {.HospitalDecimal = row("hon_decimal")})
            Next
            Return hospitals
        End Function
    End Class
End Namespace
