Partial Public Class frmOutbound

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Async Sub frmOutbound_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        RefreshList()
        tmrOrders.Start()
        Await UpdateOrderButtonAsync()
    End Sub

    ''' <summary>Keeps the e-order button's pending count fresh while the list is open.</summary>
    Private Async Sub tmrOrders_Tick(sender As Object, e As EventArgs) Handles tmrOrders.Tick
        Await UpdateOrderButtonAsync()
    End Sub

    ''' <summary>
    ''' Lists the shipments, newest first. frmOutboundSub reads cell 0 as the pro number and writes
    ''' cell 8, the status, when it posts or un-posts.
    ''' </summary>
    Public Sub RefreshList()
        Dim dt As New DataTable()
        Try
            Using da As New SqlClient.SqlDataAdapter("SELECT Pronumber, Owner, Consignee, Ship_Date, PONumber, Carrier, Carrier_No, Release_Num, Status, Last_Modby FROM Shipping ORDER BY Pronumber DESC",
                My.Settings.TORTEVANConnectionString)
                da.Fill(dt)
            End Using
            DataGridView1.DataSource = dt
        Catch ex As Exception
            MsgBox("Error loading shipments: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Opens shipment pro (0 = a new one) in frmOutboundSub, a window of its own: the form sizes itself
    ''' to its controls (AutoSize) and maximizes when activated, which as an MDI child under Mono
    ''' resizes it without end. The screen keeps its order in the global ProNumber, so an order window
    ''' already open is closed first (its close saves it).
    ''' </summary>
    Private Sub OpenShipment(pro As Integer)
        For Each open In Application.OpenForms.OfType(Of frmOutboundSub)().ToList()
            open.Close()
        Next
        ProNumber = pro
        Dim f As New frmOutboundSub()
        f.Show()
    End Sub

    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        If e.RowIndex >= 0 Then OpenShipment(CInt(DataGridView1.Rows(e.RowIndex).Cells(0).Value))
    End Sub

    Private Sub btnNew_Click(sender As Object, e As EventArgs) Handles btnNew.Click
        OpenShipment(0)
    End Sub

    Private Sub btnRefresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click
        RefreshList()
    End Sub

    Private Sub btnEorder_Click(sender As Object, e As EventArgs) Handles btnEorder.Click
        Dim f As New frmEOrder()
        f.MdiParent = Me.MdiParent
        f.Show()
    End Sub
End Class
