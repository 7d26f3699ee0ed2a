''' <summary>
''' Plain data holder for one inbound receipt with its pallet counts per building.
''' </summary>
Public Class InboundReceipt
    Public Property Owner As String
    Public Property Pronumber As String
    Public Property Shipper As String
    Public Property Carrier As String
    Public Property Carrier_No As String
    Public Property RecvDate As Date
    Public Property PoNumber As String
    Public Property UnloadingHours As Decimal
    Public Property NofRPallet As Decimal
    Public Property NofCPallet As Decimal
    Public Property NofPicture As Decimal
    Public Property ContainerSize As String
    Public Property Temperature As String
    Public Property COMMENTS As String
    Public Property QtyDry As Decimal
    Public Property QtyCL As Decimal
    Public Property QtyFZ As Decimal
    Public Property QtyCrossDockDry As Decimal
    Public Property QtyCrossDockCL As Decimal
    Public Property QtyCrossDockFZ As Decimal
    Public Property QtyTotal As Decimal
    Public Property Quantity As Decimal
End Class
