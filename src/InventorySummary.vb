''' <summary>
''' One owner's pallet figures per building: current stock, movements after the period end, the
''' stock rolled back to the period end (Past), and what shipped (SThis) and arrived (RThis) in it.
''' </summary>
Public Class InventorySummary
    Public Property Owner As String
    Public Property CurrentDry As Decimal
    Public Property CurrentCL As Decimal
    Public Property CurrentFZ As Decimal
    Public Property RecvQtyDry As Decimal
    Public Property RecvQtyCL As Decimal
    Public Property RecvQtyFZ As Decimal
    Public Property ShipQtyDry As Decimal
    Public Property ShipQtyCL As Decimal
    Public Property ShipQtyFZ As Decimal
    Public Property PastQtyDry As Decimal
    Public Property PastQtyCL As Decimal
    Public Property PastQtyFZ As Decimal
    Public Property SThisQtyDry As Decimal
    Public Property SThisQtyCL As Decimal
    Public Property SThisQtyFZ As Decimal
    Public Property RThisQtyDry As Decimal
    Public Property RThisQtyCL As Decimal
    Public Property RThisQtyFZ As Decimal
End Class
