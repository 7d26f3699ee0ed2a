''' <summary>
''' One fee line of a customer's billing period, as stored in CalculatedFees. Quantity, Rate and
''' TransactionDate are nullable because the table allows NULL there.
''' </summary>
Public Class CalculatedFeeDetail
    Public Property CustomerID As String
    Public Property BillingPeriodStart As DateTime
    Public Property BillingPeriodEnd As DateTime
    Public Property FeeCategory As String
    Public Property FeeType As String
    Public Property TransactionDate As DateTime?
    Public Property ReferenceNumber As String
    Public Property Description As String
    Public Property PoNumber As String
    Public Property Quantity As Decimal?
    Public Property Unit As String
    Public Property Rate As Decimal?
    Public Property Amount As Decimal
End Class
