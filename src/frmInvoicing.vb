' Builds a per-customer settlement for invoicing. A search rebuilds three working tables in the
' database, Settle_IN, Settle_OUT and Settle_Inven, from inbound, shipping and inventory records
' for the picked date range. Printing then opens a report form and loads the selected customer's
' rows from those tables into two grids. The customer combo writes the customer code into
' lblCustomer, and every per-customer query and the report parameter read it from there.
' btnSearch_Click has to run before LOAD_INOUT or printing, since only the search creates the
' working tables they read.
Imports System.ComponentModel
Imports System.Threading
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Public Class frmInvoicing
    Dim RowNumber As Integer

    Dim sqladapter, sqladapter2 As SqlClient.SqlDataAdapter
    Dim reader As SqlClient.SqlDataReader
    Dim cmd As SqlClient.SqlCommand

    ''' <summary>
    ''' These are form-level so LOAD_INOUT and LoadGrid can clear and refill them between runs; the
    ''' grids bind to their first table.
    ''' </summary>
    Dim ds As New DataSet
    Dim ds2 As New DataSet

    Dim strSQL As String
    Dim strSearch As String

#Region "Form"
    Private Sub frmInventory_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ApplyCustomFormatToAllDatePickers(Me, "yyyy-MM-dd")

        DBopen(False)
        Dim da As New SqlClient.SqlDataAdapter("SELECT CCode,CName from TSCustomer WHERE CType LIKE '%O%' ORDER BY CName", CONN)

        ' This local DataSet hides the form-level ds, so later ds.Clear calls never empty the
        ' combo's data source.
        Dim ds As New DataSet()
        da.Fill(ds, "Customer")

        cmbCustomer.DisplayMember = "CName"
        cmbCustomer.ValueMember = "CCode"
        cmbCustomer.DataSource = ds.Tables(0)
        cmbCustomer.Text = ""
        DBClose()
        ClearTextBoxes(Me)
    End Sub

    ''' <summary>
    ''' frm.Controls holds only the form's direct children, so text boxes inside panels or group
    ''' boxes keep their text.
    ''' </summary>
    Public Sub ClearTextBoxes(frm As Form)
        Dim ctrl

        For Each ctrl In frm.Controls
            If TypeOf ctrl Is TextBox Then
                ctrl.Text = String.Empty
            End If
        Next
    End Sub


#End Region

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        strSearch = "Search"

        ProgressBar1.Maximum = 10
        ProgressBar1.Value = 0

        DBopen(False)

        '--------------Temporary tables-------
        Try
            ' SELECT INTO below fails if its target table already exists, so the previous run's
            ' tables are dropped first. The empty Catch lets the search go on when the tables are
            ' missing, as on a first run.
            strSQL = "DROP TABLE Settle_IN ; DROP TABLE Settle_OUT ; DROP TABLE Settle_Inven"
            cmd = New SqlClient.SqlCommand(strSQL, CONN)
            cmd.ExecuteNonQuery()
        Catch ex As Exception

        End Try

        ProgressBar1.Value = 1
        ' Each Sleep blocks the UI thread for one second, and this method sleeps eight times, so a
        ' search takes at least eight seconds beyond its queries.
        Threading.Thread.Sleep(1000)

        strSQL = "SELECT A.Owner, A.Pronumber, A.Shipper, A.Carrier, A.Carrier_No, A.Recv_Date, A.COMMENTS, A.Ponumber, A.UnloadingHR, NofRPallet, NofCPallet, NofPicture,ConSize,Temperature INTO Settle_IN From Inbound A "
        strSQL &= "WHERE A.RECV_DATE BETWEEN @FromDate AND @ToDate "

        cmd = New SqlClient.SqlCommand(strSQL, CONN)
        cmd.Parameters.AddWithValue("@FromDate", DTPicker1.Value.Date)
        ' The upper bound is the end date plus one day because BETWEEN is inclusive and the stored
        ' dates may carry a time. With the 31st picked, the bound is midnight of the 1st, so any
        ' time on the 31st matches, and so does a row stamped exactly at that midnight.
        cmd.Parameters.AddWithValue("@ToDate", DTPicker2.Value.Date.AddDays(1))
        cmd.ExecuteNonQuery()

        strSQL = "SELECT A.Owner, A.Pronumber, A.Carrier, A.Ship_Date, COMMENTS, A.PoNumber, A.Temperature, A.NofRPallet, A.NofCPallet, A.LabourHr, A.NofCase, A.IsUrgent INTO Settle_OUT From Shipping A "
        strSQL &= "WHERE A.Ship_Date BETWEEN @FromDate AND @ToDate "

        cmd = New SqlClient.SqlCommand(strSQL, CONN)
        cmd.Parameters.AddWithValue("@FromDate", DTPicker1.Value.Date)
        cmd.Parameters.AddWithValue("@ToDate", DTPicker2.Value.Date.AddDays(1))
        cmd.ExecuteNonQuery()

        ProgressBar1.Value = 2
        lblProgress.Text = "SELECT INTO DONE"
        Threading.Thread.Sleep(1000)

        '----------------------ADD QTY FIELD---------------------------------
        strSQL = "ALTER TABLE Settle_IN ADD Qty Float ; ALTER TABLE Settle_OUT ADD Qty Float"
        cmd = New SqlClient.SqlCommand(strSQL, CONN)
        cmd.ExecuteNonQuery()

        ' Qty for each receipt is the pallet total of Inventory rows received under its pronumber;
        ' ISNULL gives 0 when there are none.
        strSQL = "UPDATE Settle_IN SET Qty = ISNULL((SELECT SUM(PALLETS) FROM Inventory WHERE RECEIVE_ID = Settle_IN.Pronumber),0)"
        cmd = New SqlClient.SqlCommand(strSQL, CONN)
        cmd.ExecuteNonQuery()

        ' Prefixes Carrier_No with the shipper's customer name, or with nothing when no name is
        ' found, and no separator is added: name X and number 123 become X123. LOAD_INOUT shows
        ' this column as Supplier.
        strSQL = "UPDATE Settle_IN SET Carrier_NO = ISNULL((SELECT CName FROM TSCustomer WHERE CCode = Settle_IN.Shipper),'') + Carrier_No"
        cmd = New SqlClient.SqlCommand(strSQL, CONN)
        cmd.ExecuteNonQuery()

        strSQL = "UPDATE Settle_OUT SET Qty = ISNULL((SELECT SUM(PALLETS) FROM SHIP_ITEM WHERE Pronumber = Settle_OUT.Pronumber),0)"
        cmd = New SqlClient.SqlCommand(strSQL, CONN)
        cmd.ExecuteNonQuery()

        ProgressBar1.Value = 3
        lblProgress.Text = "Settle_IN QTY UPDATE DONE"
        Threading.Thread.Sleep(1000)

        '----------------------INVENTORY ON HAND---------------------------------
        'Retrieve data from INVENTORY to get DISTINCT customer ID and latest Current Inventory QTY. 7/16/2019
        strSQL = "SELECT Customer_ID AS OWNER, SUM(PALLETS) AS Current_Qty INTO Settle_Inven FROM Inventory A WHERE A.Current_Qty > 0 OR (A.Reserve_Qty > 0 AND A.Current_Qty = 0) GROUP BY A.Customer_ID"
        cmd = New SqlClient.SqlCommand(strSQL, CONN)
        cmd.ExecuteNonQuery()

        ProgressBar1.Value = 4
        Threading.Thread.Sleep(1000)

        '------------------------------ADD FIELD-----------------------------------------
        'Add columns(past, inbound, outbound, events) to the extracting inventory database. 7/16/2019
        strSQL = "ALTER TABLE Settle_Inven ADD RECV_QTY INT, SHIP_QTY INT, PAST_QTY INT, ShipOut_QTY INT"
        cmd = New SqlClient.SqlCommand(strSQL, CONN)
        cmd.ExecuteNonQuery()

        ProgressBar1.Value = 5
        lblProgress.Text = "Settle Inven DONE"
        Threading.Thread.Sleep(1000)

        '------------------------------INBOUND-----------------------------------------
        'Update inbound quantity into extracting inventory. 7/16/2019
        ' RECV_QTY is pallets received after the period end. The bound is end date plus one day,
        ' and the test is a strict greater-than.
        strSQL = "UPDATE Settle_Inven SET RECV_QTY = ISNULL((SELECT SUM(B.Pallets) FROM Inbound A "
        strSQL &= " LEFT JOIN Inventory B ON B.Receive_ID = A.Pronumber WHERE A.OWNER = Settle_Inven.OWNER and A.Recv_date > @AfterDate),0)"
        cmd = New SqlClient.SqlCommand(strSQL, CONN)
        ' Allows 60 seconds for this correlated update instead of the default 30.
        cmd.CommandTimeout = 60
        cmd.Parameters.AddWithValue("@AfterDate", DTPicker2.Value.Date.AddDays(1))
        cmd.ExecuteNonQuery()

        ProgressBar1.Value = 6
        lblProgress.Text = "Settle Inven RECV_QTY UPDATE DONE"
        Threading.Thread.Sleep(1000)

        '------------------------------OUTBOUND-----------------------------------------
        'Update outbound quantity into extracting inventory. 7/16/2019
        strSQL = "UPDATE Settle_Inven SET Ship_QTY = ISNULL((SELECT SUM(B.Pallets) FROM Shipping A "
        strSQL &= " LEFT JOIN Inventory B ON B.SShip_ID = A.Pronumber WHERE B.Current_Qty = 0 AND B.Reserve_QTY = 0 and A.OWNER = Settle_Inven.OWNER and A.Ship_date > @AfterDate),0)"
        cmd = New SqlClient.SqlCommand(strSQL, CONN)
        cmd.Parameters.AddWithValue("@AfterDate", DTPicker2.Value.Date.AddDays(1))
        cmd.CommandTimeout = 60
        cmd.ExecuteNonQuery()

        ProgressBar1.Value = 8
        lblProgress.Text = "Settle Inven Ship_QTY UPDATE DONE"
        Threading.Thread.Sleep(1000)
        '------------------extracting function-----''''
        strSQL = "UPDATE Settle_Inven SET PAST_QTY = (CURRENT_QTY - RECV_QTY + SHIP_QTY), ShipOUT_Qty = ISNULL((SELECT SUM(QTY) FROM SETTLE_OUT B WHERE B.OWNER = Settle_Inven.OWNER),0) "
        cmd = New SqlClient.SqlCommand(strSQL, CONN)
        cmd.CommandTimeout = 60
        cmd.ExecuteNonQuery()

        ProgressBar1.Value = 10
        lblProgress.Text = "Settle Inven PAST_QTY UPDATE DONE"
        Threading.Thread.Sleep(1000)

        MsgBox("DONE")

    End Sub

    ''' <summary>
    ''' Fills both grids for the owner in lblCustomer from the working tables, so they reflect the
    ''' date range of the last search. Clear empties the rows before each Fill. The first column of
    ''' each query is the date, which the grid shows as month/day.
    ''' </summary>
    Private Sub LOAD_INOUT()

        ds.Clear()
        ds2.Clear()

        DBopen(False)

        'LOAD INBOUND DATA
        strSQL = "SELECT Recv_Date, Carrier_No AS Supplier, PoNumber, ConSize, Qty, UnloadingHR, NofRPallet, NofCPallet, NofPicture,Comments, Pronumber, Carrier "
        strSQL = strSQL & "FROM Settle_IN WHERE OWNER = @Owner ORDER BY Recv_Date,Pronumber"

        sqladapter = New SqlClient.SqlDataAdapter(strSQL, CONN)
        sqladapter.SelectCommand.Parameters.AddWithValue("@Owner", lblCustomer.Text)
        sqladapter.Fill(ds)
        DataGridView1.DataSource = ds.Tables(0)
        DataGridView1.Columns(0).DefaultCellStyle.Format = "MM/dd"

        'LOAD OUTBOUND DATA
        strSQL = "SELECT Ship_Date, B.CName, Qty, Comments, Pronumber, PoNumber, Temperature, NofRPallet, NofCPallet, A.LabourHr AS LabourHR, A.NofCase AS [Case Count], A.IsUrgent AS Urgent "
        ' The LEFT JOIN turns the carrier code into a customer name and leaves CName NULL when no
        ' customer matches.
        strSQL = strSQL & "FROM Settle_OUT A Left JOIN TSCustomer B ON A.Carrier = B.CCode WHERE OWNER = @Owner ORDER BY Ship_Date"

        sqladapter = New SqlClient.SqlDataAdapter(strSQL, CONN)
        sqladapter.SelectCommand.Parameters.AddWithValue("@Owner", lblCustomer.Text)
        sqladapter.Fill(ds2)
        DataGridView2.DataSource = ds2.Tables(0)
        DataGridView2.Columns(0).DefaultCellStyle.Format = "MM/dd"

    End Sub

    Private Sub backgroundWorker1_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' Returns its argument unchanged as the result; the completion handler below does nothing
        ' with it.
        e.Result = e.Argument
    End Sub

    Private Sub backgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
    End Sub

    Private Sub LoadGrid()
        ' Spans the calendar month of DTPicker1. For 15 February in a non-leap year, AddMonths(1)
        ' gives 1 March and AddDays(-1) gives 28 February. That last day is at midnight, so
        ' BETWEEN leaves out rows stamped later on the 28th.
        Dim firstDayOfMonth As DateTime = New DateTime(DTPicker1.Value.Year, DTPicker1.Value.Month, 1)

        'convert the first day to the last day of that month
        Dim lastDayOfMonth As DateTime = firstDayOfMonth.AddMonths(1).AddDays(-1)

        DBopen(False)

        ds.Clear()
        strSQL = "SELECT Recv_Date, Pronumber, Carrier FROM INBOUND "
        strSQL &= "WHERE OWNER = @Owner AND Recv_Date BETWEEN @FirstDay AND @LastDay"

        sqladapter = New SqlClient.SqlDataAdapter(strSQL, CONN)
        sqladapter.SelectCommand.Parameters.AddWithValue("@Owner", lblCustomer.Text)
        sqladapter.SelectCommand.Parameters.AddWithValue("@FirstDay", firstDayOfMonth)
        sqladapter.SelectCommand.Parameters.AddWithValue("@LastDay", lastDayOfMonth)
        sqladapter.Fill(ds)
        DataGridView1.DataSource = ds.Tables(0)

        lblSummery.Text = DataGridView1.Rows.Count & " - TOTAL "

        DBClose()
    End Sub

    Private Sub cmbCustomer_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCustomer.SelectedIndexChanged
        Dim combo As ComboBox
        combo = sender
        Dim itemSelect As Object = combo.SelectedValue
        ' ValueMember is CCode, so the label holds the customer code rather than the name;
        ' Convert.ToString turns Nothing into an empty string.
        lblCustomer.Text = Convert.ToString(itemSelect) ' (You will get the predefined Value)

    End Sub

    Private Sub btnPrint_MouseDown(sender As Object, e As MouseEventArgs) Handles btnPrint.MouseDown
        If e.Button = MouseButtons.Left Then

        End If
    End Sub

    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click

        ' These shared values are set before frmPrint is created. The PDF name joins the customer
        ' code and today's date, for example Invoice_C001_ followed by yyyyMMdd.
        CR_Param = lblCustomer.Text
        CR_Name = "\Report\Invoice.rpt"

        pdfFile = "Invoice_" & lblCustomer.Text & "_" & Format(Now, "yyyyMMdd")

        PDFExport = True
        SQLLOGIN = True
        Dim frm As Form

        frm = New frmPrint()
        ' Show is modeless, so LOAD_INOUT runs as soon as the print form opens, not after it
        ' closes.
        frm.Show()

        LOAD_INOUT()

    End Sub

    ''' <summary>
    ''' Points every table of the report at the same server, database and credentials. Each table's
    ''' own LogOnInfo is taken, its ConnectionInfo is overwritten, and the result is applied back to
    ''' that table.
    ''' </summary>
    Private Sub LogOnToReport(ByVal server As String,
                                 ByVal db As String,
                                 ByVal id As String,
                                 ByVal pw As String,
                                 ByVal redoc As ReportDocument)

        Dim tblLogonInfo As TableLogOnInfo = New TableLogOnInfo
        Dim tbl As Table
        For Each tbl In redoc.Database.Tables
            tblLogonInfo = tbl.LogOnInfo
            tblLogonInfo.ConnectionInfo.ServerName = server
            tblLogonInfo.ConnectionInfo.DatabaseName = db
            tblLogonInfo.ConnectionInfo.UserID = id
            tblLogonInfo.ConnectionInfo.Password = pw
            tbl.ApplyLogOnInfo(tblLogonInfo)

        Next

    End Sub

End Class
