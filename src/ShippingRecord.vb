''' <summary>Status and users of one Shipping record, read by frmOutboundSub before it loads the order.</summary>
Public Structure ShippingRecord
    Public Status As String
    Public EnterBy As String
    Public LastModBy As String
End Structure
