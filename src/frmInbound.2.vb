Partial Public Class frmInbound

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub frmInbound_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        RefreshList()
    End Sub

    ''' <summary>
    ''' Lists the receipts, newest first. Column 8 is the receiving date, read as the process date
    ''' of a resend; a receipt with the Posted flag shows as Posted.
    ''' </summary>
    Public Sub RefreshList()
        Dim dt As New DataTable()
        Try
            Using da As New SqlClient.SqlDataAdapter("SELECT Pronumber, Owner, Shipper, Carrier, Ponumber, Carrier_no, Pallets, " &
                "CASE WHEN Posted = 1 THEN 'Posted' ELSE Status END AS Status, Recv_Date, Temperature, Last_Modby FROM Inbound ORDER BY Pronumber DESC",
                My.Settings.TORTEVANConnectionString)
                da.Fill(dt)
            End Using
            DataGridView1.DataSource = dt
        Catch ex As Exception
            MsgBox("Error loading receipts: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Opens receipt pro (0 = a new one) in frmInboundSub beside this list. The screen keeps its receipt
    ''' in the global ProNumber, so a receipt window already open is closed first (its close saves it).
    ''' </summary>
    Private Sub OpenReceipt(pro As Integer)
        For Each open In Application.OpenForms.OfType(Of frmInboundSub)().ToList()
            open.Close()
        Next
        ProNumber = pro
        Dim f As New frmInboundSub()
        f.MdiParent = Me.MdiParent
        f.Show()
    End Sub

    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        If e.RowIndex >= 0 Then OpenReceipt(CInt(DataGridView1.Rows(e.RowIndex).Cells("Pronumber").Value))
    End Sub

    Private Sub btnNew_Click(sender As Object, e As EventArgs) Handles btnNew.Click
        OpenReceipt(0)
    End Sub

    Private Sub btnRefresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click
        RefreshList()
    End Sub
End Class
