Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>
    ''' One entry of an admission's package list; SavePatientPackageDetails writes PknAmount to
    ''' pkn_amount and ActPknAmount to pkn_actamount, numbering entries by list position.
    ''' </summary>
    Public Class PatientPackageDto
        Public Property Pkcode As String
        Public Property Ptno As String
        Public Property Ipno As String
        Public Property StartDate As Date
        Public Property Duration As Integer
        Public Property EndDate As Date
        Public Property PknAmount As Decimal
        Public Property ActPknAmount As Decimal
        Public Property DiscountPer As Decimal
    End Class
End Namespace
