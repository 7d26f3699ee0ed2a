''' <summary>
''' The end-of-month dashboard's row type (the dashboard form itself is not in the files): one
''' customer's billed amounts for the period, as EOMHtmlGenerator prints them.
''' </summary>
Partial Public Class frmEOMDashboard
    Public Class DashboardRow
        Public Property CCode As String
        Public Property CustomerName As String
        Public Property Receiving As Decimal
        Public Property Unloading As Decimal
        Public Property Storage As Decimal
        Public Property Shipping As Decimal
        Public Property Other As Decimal
        Public Property SubTotal As Decimal
        Public Property GST As Decimal
        Public Property GrandTotal As Decimal
    End Class
End Class
