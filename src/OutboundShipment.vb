''' <summary>
''' Holds the data for one outbound shipment as plain settable properties with no logic or checks.
''' It covers identifying text (owner, pro number, carrier, PO number, comments, temperature), the
''' ship date, decimal pallet, case and quantity counts, urgent and cancel flags with a cancel
''' charge and labour hours, quantities split by the FZ, CL and Dry suffixes, and crossdock
''' quantities in full and _Half forms.
''' </summary>
Public Class OutboundShipment
    Public Property Owner As String

    Public Property Pronumber As String

    Public Property Carrier As String

    Public Property ShipDate As Date

    Public Property COMMENTS As String

    Public Property PoNumber As String

    Public Property Temperature As String

    Public Property NofRPallet As Decimal

    Public Property NofCPallet As Decimal

    Public Property Quantity As Decimal

    Public Property CaseQuantity As Decimal

    Public Property NofCase As Decimal

    Public Property IsUrgent As Boolean

    Public Property LabourHours As Decimal

    Public Property IsCancel As Boolean

    Public Property CancelCharge As Decimal
    Public Property PalletQtyFZ As Decimal
    Public Property PalletQtyCL As Decimal
    Public Property PalletQtyDry As Decimal
    Public Property CaseQtyFZ As Decimal
    Public Property CaseQtyCL As Decimal
    Public Property CaseQtyDry As Decimal

    ' Crossdock fields
    Public Property QtyCrossDockFZ As Decimal
    Public Property QtyCrossDockCL As Decimal
    Public Property QtyCrossDockDry As Decimal

    Public Property QtyCrossDockFZ_Half As Decimal
    Public Property QtyCrossDockCL_Half As Decimal
    Public Property QtyCrossDockDry_Half As Decimal

End Class
