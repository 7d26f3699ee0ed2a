''' <summary>
''' Holds pallet count, receive date, temperature and pro number for one item.
''' </summary>
Public Class InventoryItem
    Public Property Pallets As Decimal
    Public Property RecvDate As DateTime
    Public Property Temperature As String
    Public Property Pronumber As String
End Class
