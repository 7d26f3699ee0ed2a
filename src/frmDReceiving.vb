' Shows recent receiving totals in a grid and can open a print form for the daily receiving
' report. When the form is shown, a background worker fills the shared DataSet with up to 100
' receipts for one owner, newest first, with quantities summed per date, PO and pallet count. It
' then binds the first table to the grid once the worker completes.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Public Class frmDReceiving
    Private adapter As OleDbDataAdapter
    Private reader As OleDbDataReader
    Private cmd As SqlCommand
    Private ds As New DataSet
    Private strSQL As String
    Private Olecmd As OleDbCommand
    Private sqladapter As SqlClient.SqlDataAdapter
    Private Sub frmDReceiving_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call Module1.ApplyCustomFormatToAllDatePickers(Me, "yyyy-MM-dd")
    End Sub
    Private Sub REFRESHToolStripMenuItem_Click(sender As Object, e As EventArgs)
        ' RunWorkerAsync throws if the worker is already running, so a refresh during a load is
        ' ignored.
        If BGW1.IsBusy <> True Then
            ' Start the asynchronous operation.
            BGW1.RunWorkerAsync()
        End If

    End Sub

    Private Sub EXITToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EXITToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub BGW1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BGW1.DoWork
        ' Clearing the reused DataSet stops a second fill from appending duplicate rows.
        ds.Clear()
        Call DBopen(False)
        Try
        strSQL = "SELECT TOP 100 A.Recv_Date, A.PONumber, SUM(B.QTY) AS QTY, A.Pallets "
        strSQL += "FROM Inbound AS A INNER JOIN Inventory AS B ON A.Pronumber = B.Receive_ID WHERE A.OWNER = 'TNT' "
        strSQL += "GROUP BY A.Recv_Date, A.PONumber, A.Pallets ORDER BY A.Recv_Date DESC "

        sqladapter = New SqlClient.SqlDataAdapter(strSQL, CONN)
        sqladapter.Fill(ds)
        Finally
            ' Closing in Finally releases the connection even when Fill fails; that exception then
            ' reaches RunWorkerCompleted as e.Error.
            Call DBClose()
        End Try
    End Sub

    Private Sub BGW1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BGW1.RunWorkerCompleted

        ' On error the grid keeps its previous data.
        If e.Error IsNot Nothing Then
            MessageBox.Show(e.Error.Message)
            Exit Sub
        End If
        ' This handler runs on the UI thread, so the grid is bound here rather than in DoWork.
        DataGridView1.DataSource = ds.Tables(0)
    End Sub

    Private Sub frmInbList_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Call REFRESHToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub REPORTToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles REPORTToolStripMenuItem.Click
        ' The PDF name ends with today's date as yyyyMMdd, and ".pdf" is added below.
        pdfFile = "Client-DailyReceiving-" & Format(Now.Date, "yyyyMMdd")
        SQLLOGIN = True
        CR_Name = "\Report\TSDaily_Receiving.rpt"
        pdfFile = pdfFile & ".pdf"
        PDFExport = True
        SQLLOGIN = True
        ' The shared print settings above are all assigned before the print form is created.
        Dim frmPrint As New frmPrint
        frmPrint.Show()
    End Sub
End Class
