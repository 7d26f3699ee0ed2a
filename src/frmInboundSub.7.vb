' Handles the inbound form's keyboard and mouse shortcuts, a customer search grid, the
' receiving-report print request and the inbound checklist panel. Most methods share form-level
' state: strSQL, cmd and CONN for database work (DBopen is called first in several handlers), and
' rownumber for the row picked in a grid. The print handler does not print itself; it fills shared
' globals such as pdfFile, CR_Name and CR_Param and then opens frmPrint, which reads them.
' Checklist work flows from btnPaste_Click, which inserts checklist and LOT rows, to LoadChklist,
' which recomputes received quantities and rebuilds ds3 and sqladapterChkList. DGVChkList_Leave
' then saves grid edits through that same adapter, so LoadChklist must have run before any edit
' can be saved.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.ComponentModel
Partial Public Class frmInboundSub
    Inherits System.Windows.Forms.Form

#Region "KEYS"
    ''' <summary>
    ''' Returns up to 200 TSCustomer rows whose CName contains the search text, optionally narrowed
    ''' by customer type and sorted by name; TextBox_Changed uses the new table as the grid's
    ''' DataSource.
    ''' </summary>
    Private Function PopulateDataGridView() As DataTable
        strSQL = "SELECT TOP (200) CCode,CName from TSCustomer  "
        ' The "OR @CName IS NULL" clause makes a DBNull parameter match every row, so one
        ' statement serves both a filtered and an unfiltered search.
        strSQL += "WHERE (CName LIKE '%' + @CName + '%' OR @CName IS NULL)"
        ' Any Customer_Search value other than the three listed adds no type filter, so all types
        ' come back; for example "Shipper" adds CType LIKE '%S%', which matches a CType such as
        ' "OS".
        Select Case Customer_Search
            Case "Owner"
                strSQL += " AND CType LIKE '%O%'"
            Case "Shipper"
                strSQL += " AND CType LIKE '%S%'"
            Case "Carrier"
                strSQL += " AND CType LIKE '%C%'"

        End Select

        strSQL += " ORDER BY CName "

        ' The Using blocks dispose the command and adapter but not CONN, which belongs to the
        ' form; Fill opens a closed connection itself and returns it to its prior state.
        Using cmd As New SqlCommand(strSQL, CONN)
            cmd.Parameters.AddWithValue("@CName", If(String.IsNullOrEmpty(Me.Name), DBNull.Value, CName))
            Using sdp As New SqlDataAdapter(cmd)
                Dim dtCustomers As New DataTable()
                sdp.Fill(dtCustomers)
                Return dtCustomers
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Runs on every repaint, but the ContainsKey check on the box's name means the header search
    ''' box is created and wired only on the first paint.
    ''' </summary>
    Private Sub dataGridView4_Paint(sender As Object, e As PaintEventArgs) Handles DataGridView4.Paint
        Dim columnIndex As Integer = 0
        If Not DataGridView4.Controls.ContainsKey("txtHeaderSearch") Then
            ' Get the column header cell bounds
            Dim rect As Rectangle = DataGridView4.GetCellDisplayRectangle(columnIndex, -1, True)
            Dim txtSearch As New TextBox()
            txtSearch.Name = "txtHeaderSearch"
            ' Row index -1 gives the header cell's rectangle, so the box sits in the first
            ' column's header row, 150 pixels in from its left edge.
            txtSearch.Location = New Point(rect.X + 150, rect.Y)
            txtSearch.Width = 100
            txtSearch.BackColor = Color.LightGreen
            AddHandler txtSearch.TextChanged, AddressOf TextBox_Changed
            DataGridView4.Controls.Add(txtSearch)
        End If

        ' The width is reset on every paint, so a user's resize of the first column does not
        ' outlast the next repaint.
        DataGridView4.Columns(0).Width = 400

    End Sub
    ''' <summary>
    ''' Each keystroke stores the text in CName and runs a new query; typing five characters runs
    ''' five queries.
    ''' </summary>
    Private Sub TextBox_Changed(sender As Object, e As EventArgs)
        CName = TryCast(sender, TextBox).Text
        DataGridView4.DataSource = PopulateDataGridView()
        DataGridView4.ReadOnly = True
    End Sub
    ''' <summary>
    ''' Return here moves to the copies box, and Return there runs the add-without-label button,
    ''' giving a keyboard-only path for entering a quantity and adding it.
    ''' </summary>
    Private Sub txt_UQTY_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_UQTY.KeyDown
        If e.KeyCode = Keys.Return Then nudCopiesU.Focus()
    End Sub
    Private Sub nudCopiesU_KeyDown(sender As Object, e As KeyEventArgs) Handles nudCopiesU.KeyDown
        If e.KeyCode = Keys.Return Then btnAddNoLabel_Click(sender, e)
    End Sub
    Private Sub Stime_MouseHover(sender As Object, e As EventArgs) Handles Stime.MouseHover
        ToolTip1.Show("24 HR FORMAT ONLY!", Stime)

    End Sub
    ''' <summary>
    ''' ValueChanged also fires when the time itself changes; comparing with OldSTimeChecked limits
    ''' the reset to a flip of the checkbox. OldSTimeChecked is updated last, so any ValueChanged
    ''' raised by the Text assignments sees no flip and does nothing.
    ''' </summary>
    Private Sub Stime_ValueChanged(sender As Object, e As EventArgs) Handles Stime.ValueChanged
        If Stime.Checked <> OldSTimeChecked Then
            Stime.Text = "12:00"
            ETime.Enabled = Stime.Checked
            ETime.Text = "16:00"
            OldSTimeChecked = Stime.Checked
        End If
    End Sub
    Private Sub cmbConSize_MouseHover(sender As Object, e As EventArgs) Handles cmbConSize.MouseHover
        ToolTip1.Show("CHOOSE CONTAINER SIZE.", cmbConSize)

    End Sub
    ''' <summary>
    ''' The menu opens on left mouse-down at the click point, given relative to the button, instead
    ''' of on a normal Click.
    ''' </summary>
    Private Sub btnPrint_MouseDown(sender As Object, e As MouseEventArgs) Handles btnPrint.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ContextMenuStrip1.Show(btnPrint, e.Location)
        End If
    End Sub
    ''' <summary>
    ''' Sets the shared report globals that frmPrint reads and then shows it, so every value must be
    ''' assigned before Show. Nothing happens unless a row has been picked (rownumber &gt; -1) and
    ''' the grid holds at least one real row.
    ''' </summary>
    Private Sub NEWINBOUNDToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NEWINBOUNDToolStripMenuItem.Click
        Dim SOwner As String = cmbOwner.Text
        ' CInt raises an exception when the inbound number box holds non-numeric text, before any
        ' of the checks below run.
        Dim InboundNo As Integer = CInt(txtInboudNo.Text)
        Dim frm As frmPrint
        Dim hasRows As Boolean
        Dim SName, PONum, CarrierNo As String

        If rownumber > -1 Then
            hasRows = False
            ' The new-row placeholder is counted in Rows, so the loop looks for any real row
            ' instead of relying on Rows.Count.
            For Each row As DataGridViewRow In DataGridView1.Rows
                If Not row.IsNewRow Then
                    hasRows = True
                    Exit For
                End If
            Next

            If Not hasRows Then
                MsgBox("No inventory details found. PDF generation and print will be skipped.", MsgBoxStyle.Exclamation, "No Data")
                Exit Sub
            End If

            CR_Param = CStr(InboundNo)

            pdfFile = "C:\TelroTro\PDF\" & SOwner & "-#" & InboundNo & "-"
            SQLLOGIN = True 'INDICATES A SPECIAL SQL SCRIPT IS USED FOR THIS REPORT
            CR_Name = "\Report\TSInboundN.rpt"
            'PDFFileName
            SName = Regex.Replace(SOwner.Trim(), "[\\/:*?""<>|]+", "-")
            PONum = Regex.Replace(txtPoNo.Text.Trim(), "[\\/:*?""<>|]+", "-")
            CarrierNo = Regex.Replace(txtCarrierNo.Text.Trim(), "[\\/:*?""<>|]+", "-")

            ' For owner X, PO P1 and carrier C7 the name is ReceivingDetail_X_<yyyyMMdd>_P1_(C7);
            ' an empty PO or carrier drops that part along with its separator.
            pdfFile = "ReceivingDetail_" & SName & "_" & Format(DTPickerRDate.Value, "yyyyMMdd") & If(PONum = "", "", "_" & PONum) & If(CarrierNo = "", "", "_(" & CarrierNo & ")")
            'IF CARRIER ORDER, DO NOT CHANGE FROM OWNER UNLESS WE HAVE A SEPARATE EMAIL (CHANGED IN FRMPRINT)

            PDFExport = True
            SQLLOGIN = True
            EmailCustomer = cmbOwner.Text

            frm = New frmPrint
            frm.Show()
        End If
    End Sub
    ''' <summary>
    ''' On Enter (key code 13) the comment is written to the Inventory row matching lot, item code
    ''' and receive ID. History is logged, the menu and panel are closed and the inbound grid is
    ''' reloaded.
    ''' </summary>
    Private Sub TSTComment_KeyDown(sender As Object, e As KeyEventArgs) Handles TSTComment.KeyDown
        If e.KeyCode = 13 Then
            'INSERT COMMENT TO INVENTORY FILE
            DBopen(False)
            strSQL = "UPDATE Inventory SET "
            strSQL += "Comment = @Comment WHERE Lot_no = @Lot_no AND "
            strSQL += "Item_code = @Item_code AND Receive_ID = @Receive_ID "
            cmd = New SqlCommand(strSQL, CONN)
            cmd.Parameters.AddWithValue("@Comment", TSTComment.Text)
            cmd.Parameters.AddWithValue("@Lot_no", txtLotno.Text)
            cmd.Parameters.AddWithValue("@Item_code", txtItemcode.Text)
            cmd.Parameters.AddWithValue("@Receive_ID", txtInboudNo.Text)
            ' ExecuteScalar here only runs the UPDATE; its return value is not used.
            cmd.ExecuteScalar()

            User_History(lblID.Text, "INBOUND", "ITEM EDIT - " & txtLotno.Text & " - COMMENT", txtInboudNo.Text, 0)

            TSTComment.Text = ""
            CMSRightClick.Hide()
            Panel1.Visible = False
            ' The row is reselected after RefreshInbound because the refresh reloads the grid;
            ' rownumber must still fall within the reloaded rows.
            RefreshInbound()
            DataGridView1.ClearSelection()
            DataGridView1.CurrentCell = DataGridView1.Rows(rownumber).Cells(0)
            DataGridView1.Rows(rownumber).Selected = True
        End If
    End Sub
    ''' <summary>
    ''' Toggles the checklist panel. An unsaved inbound (number "0") is saved first, so the
    ''' checklist has a Pronumber to key its rows on.
    ''' </summary>
    Private Sub btnChkList_Click(sender As System.Object, e As System.EventArgs) Handles btnChkList.Click
        If PanelChklist.Visible = True Then
            PanelChklist.Visible = False
        Else
            If txtInboudNo.Text = "0" Then btnSave_Click(sender, e)
            PanelChklist.Visible = True
            LoadChklist()
        End If
    End Sub
    ''' <summary>
    ''' Finds the attachment for the PID in column 17 of the picked row (PType 'IN'), downloads it
    ''' to the temp folder and opens it.
    ''' </summary>
    Private Async Sub btnTestExcelView_Click(sender As Object, e As EventArgs) Handles btnTestExcelView.Click
        Dim strSQL As String
        Dim ErrMessage As String
        Dim attachName As String

        If rownumber > -1 Then
            attachName = ""
            strSQL = "SELECT Attach FROM Attachments WHERE PID = '" & EscapeQuote(Convert.ToString(DataGridView1.Rows(rownumber).Cells(17).Value)) & "' AND PType = 'IN'"
            Dim operation As New AzureCall()
            Dim res As String = Await operation.GetSasUriAsync(0, 1, 0, "", ErrMessage, attachName, strSQL)
            cmd = New SqlCommand(strSQL, CONN_A)
            attachName = cmd.ExecuteScalar()

            ' ExecuteScalar returns Nothing when no attachment row matches, and then nothing is
            ' downloaded.
            If attachName IsNot Nothing Then

                If Not Directory.Exists("c:\TelroTro\Temp") Then Directory.CreateDirectory("c:\TelroTro\Temp")
                attachName = attachName.Replace(".jpg", "")
                attachName = attachName.Replace(".xlsx", "")

                If Not Directory.Exists("c:\TelroTro\Temp") Then Directory.CreateDirectory("c:\TelroTro\Temp")
                attachName = attachName.Replace(".jpg", "")
                attachName = attachName.Replace(".pdf", "")

                Dim ErrorMessage As String = ""
                ' The .jpg, .xlsx and .pdf endings are stripped above, so FileName is the bare
                ' name; the file opened below has ".pdf" appended.
                Dim FileName As String = "c:\TelroTro\Temp\" & attachName
                strSQL = "SELECT Data FROM Attachments WHERE PID = '" & EscapeQuote(Convert.ToString(DataGridView1.Rows(rownumber).Cells(17).Value)) & "' AND PType = 'IN'"
                Dim operation1 As New AzureCall()
                Await operation1.DownloadBlobAsync(strSQL, FileName, ErrorMessage, 1, 0)
                ' The file is opened only when the download leaves ErrorMessage empty.
                If ErrorMessage = "" Then Process.Start(FileName & ".pdf")

            End If
        End If
    End Sub

#End Region
#Region "Functions / Sub"
    ''' <summary>
    ''' Closing the panel reloads the inbound data so that changes made through the checklist show
    ''' on the main grid.
    ''' </summary>
    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        PanelChklist.Visible = False
        RefreshInbound()
    End Sub
    ''' <summary>
    ''' First sets each checklist row's AQty to the summed Inventory QTY for the same inbound and
    ''' lot, or 0 when there is none (ISNULL). It then rebuilds ds3 and sqladapterChkList, which
    ''' DGVChkList_Leave later uses to save edits.
    ''' </summary>
    Private Sub LoadChklist()
        'REFRESH DGV
        DBopen(False)
        strSQL = "UPDATE Inbound_ChkList SET AQty = ISNULL ((SELECT SUM(QTY) FROM Inventory WHERE Receive_ID = @Pronumber AND Lot_No = Inbound_chkList.Lot_No  ),0) "
        strSQL += " WHERE Pronumber = @Pronumber "
        cmd = New SqlCommand(strSQL, CONN)
        cmd.Parameters.AddWithValue("@Pronumber", txtInboudNo.Text)
        cmd.ExecuteNonQuery()

        ' ds3 is cleared before Fill so rows do not pile up across reloads.
        ds3.Clear()

        strSQL = "SELECT ID, Lot_No, Item_Code, Item_Name, Qty, TiHi, Note, AQty, Comment, CUser "
        strSQL += "FROM Inbound_ChkList WHERE Pronumber = @Pronumber Order by Lot_No"
        sqladapterChkList = New SqlDataAdapter(strSQL, CONN)
        sqladapterChkList.SelectCommand.Parameters.AddWithValue("@Pronumber", txtInboudNo.Text)
        sqladapterChkList.Fill(ds3)
        DGVChkList.DataSource = ds3.Tables(0)
        ' Column indexes follow the SELECT order: 0 ID, 1 Lot_No, 2 Item_Code, 4 Qty, 7 AQty, 8
        ' Comment.
        DGVChkList.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DGVChkList.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DGVChkList.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        For row As Integer = 0 To DGVChkList.Rows.Count - 1
            For col As Integer = 4 To 7
                ' A row turns pink when the expected Qty differs from the received AQty: Qty 10
                ' with AQty 8 is pink, and 10 with 10 is white.
                If DGVChkList.Rows(row).Cells(4).Value <> DGVChkList.Rows(row).Cells(7).Value Then
                    DGVChkList.Rows(row).DefaultCellStyle.BackColor = Color.Pink
                Else
                    DGVChkList.Rows(row).DefaultCellStyle.BackColor = Color.White
                End If
            Next
        Next


        ' A value in lblckID means a checklist row is being edited, so focus goes to its quantity
        ' box; otherwise it goes to item code entry.
        If lblckID.Text <> "" Then
            txtckQty.Focus()
        Else
            txtckItemCode.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Treats each non-blank clipboard line as tab-separated columns: index 0 is the item code,
    ''' index 2 an optional name and index 10 an optional quantity. Each line gets a new lot number,
    ''' a checklist row and a LOT history row. An exception stops the remaining lines, but
    ''' LoadChklist still runs, so lines already processed appear in the grid.
    ''' </summary>
    Private Sub btnPaste_Click(sender As Object, e As EventArgs) Handles btnPaste.Click
        Try
            Dim Lot As String
            Dim LotNum As String
            Dim TiHi As String = ""
            Dim token As String
            Dim myData, myString() As String
            Dim myStudentArray() As String

            DBopen(False)

            ' vbCrLf is converted to its first character here, so the split is on carriage
            ' returns; the line feed left at the start of each later piece is removed by the Trim
            ' calls below.
            myString = Clipboard.GetText.Split(vbCrLf)

            For Each myData In myString
                If myData.Trim.ToString <> "" Then

                    'SEE IF ITEM CODE IS IN TSPRODUCT FILE
                    myStudentArray = myData.Trim.Split(vbTab)
                    cmd = New SqlCommand("SELECT Description FROM TSProduct WHERE Owner = @Owner AND Item_Num = @Item_Num ", CONN)
                    cmd.Parameters.AddWithValue("@Owner", cmbOwner.Text)
                    cmd.Parameters.AddWithValue("@Item_Num", myStudentArray(0))
                    ' An item code unknown for this owner is added to TSProduct with blank
                    ' location fields. The user is asked for its name, with the third column as
                    ' the default when present.
                    If cmd.ExecuteScalar Is Nothing Or cmd.ExecuteScalar = "" Then
                        'INSERT IN TSPRODUCT FILE

                        'CHECK SPREADSHEET IF PRODUCT NAME EXIST
                        If myStudentArray.Length > 2 Then
                            token = InputBox("NEW ITEM CODE.  PLEASE ENTER ITEM NAME " & myStudentArray(0), "ENTER NEW ITEM NAME " & myStudentArray(0), myStudentArray(2))
                        Else
                            token = InputBox("NEW ITEM CODE.  PLEASE ENTER ITEM NAME " & myStudentArray(0), "ENTER NEW ITEM NAME " & myStudentArray(0), " ")
                        End If
                        strSQL = "INSERT INTO TSProduct (Owner, Item_Num, Description, Location, Building, Aisle, Bay, Rack, TIHI) "
                        strSQL += " VALUES (@Owner,@Item_Num,@Description,'', '','','','','') "
                        cmd = New SqlCommand(strSQL, CONN)
                        cmd.Parameters.AddWithValue("@Owner", cmbOwner.Text)
                        cmd.Parameters.AddWithValue("@Item_Num", myStudentArray(0))
                        cmd.Parameters.AddWithValue("@Description", token)
                        cmd.ExecuteNonQuery()
                    Else
                        'IF EXIST GET DESCRIPTION
                        token = cmd.ExecuteScalar
                    End If

                    'GET LOTNUM
                    cmd = New SqlCommand("SELECT Lot_Code FROM TSCustomer WHERE CCode = @CCode", CONN)
                    cmd.Parameters.AddWithValue("@CCode", cmbOwner.Text)
                    Lot = cmd.ExecuteScalar
                    'FIND MAX NUM
                    cmd = New SqlCommand("SELECT MAX(Lot_No) FROM Inbound_ChkList WHERE Lot_No Like @Lot ", CONN)
                    cmd.Parameters.AddWithValue("@Lot", Lot & "%")
                    ' When no checklist lot matches yet, MAX gives DBNull, read as "0" so numbering
                    ' starts at 1.
                    LotNum = GetNumberFromString(If(IsDBNull(cmd.ExecuteScalar), "0", cmd.ExecuteScalar))

                    ' The "0000" format pads to at least four digits; past 9999 the number simply
                    ' grows to five digits.
                    LotNum = Lot & (CDbl(LotNum) + 1).ToString("0000")
                    cmd = New SqlCommand("SELECT TiHi FROM TSProduct WHERE Item_Num = @Item_Num AND Owner = @Owner ", CONN)
                    cmd.Parameters.AddWithValue("@Item_Num", myStudentArray(0))
                    cmd.Parameters.AddWithValue("@Owner", cmbOwner.Text)
                    If cmd.ExecuteScalar IsNot Nothing Or cmd.ExecuteScalar <> "" Then
                        TiHi = cmd.ExecuteScalar
                    End If

                    'INSERT INTO CHKLIST
                    strSQL = "INSERT INTO Inbound_ChkList (Pronumber,Lot_No,Item_Code,Item_Name,Qty,TiHi,Note,CUser) "
                    strSQL += " VALUES (@Pronumber,@Lot_No,@Item_Code,@Item_Name,@Qty,@TiHi,@Note,@CUser)"
                    cmd = New SqlCommand(strSQL, CONN)
                    cmd.CommandType = CommandType.Text
                    cmd.Parameters.Add("@Pronumber", SqlDbType.Int).Value = txtInboudNo.Text
                    cmd.Parameters.Add("@Lot_No", SqlDbType.NVarChar, 50).Value = LotNum
                    cmd.Parameters.Add("@Item_Code", SqlDbType.NVarChar, 50).Value = myStudentArray(0)
                    cmd.Parameters.Add("@Item_Name", SqlDbType.NVarChar, 50).Value = token
                    ' The quantity is taken from the eleventh column only when the line has more
                    ' than ten columns; otherwise it is 0.
                    If myStudentArray.Length > 10 Then
                        cmd.Parameters.Add("@Qty", SqlDbType.Float).Value = myStudentArray(10)
                    Else
                        cmd.Parameters.Add("@Qty", SqlDbType.Float).Value = 0
                    End If

                    cmd.Parameters.Add("@TiHi", SqlDbType.NVarChar, 50).Value = TiHi
                    cmd.Parameters.Add("@Note", SqlDbType.NVarChar, 200).Value = ""
                    cmd.Parameters.Add("@CUser", SqlDbType.NVarChar, 50).Value = Username
                    cmd.ExecuteNonQuery()

                    'ALSO INSERT INTO LOT HISTORY
                    strSQL = "INSERT INTO LOT (LOT_Code, Last_LotExt, LOT_PCode, Lot_PName, Lot_Qty, Lot_CustomerID, Lot_User, Lot_Page, Lot_CDate, JobID, Active, Print_Location) "
                    strSQL += "Values (@Code, @LotExt, @PCode, @PName, @Qty, @Cust, @User, @Page, @CDate, @JobID, @Active, @Print_Loc) "
                    cmd = New SqlCommand(strSQL, CONN)
                    cmd.CommandType = CommandType.Text
                    cmd.Parameters.Add("@Code", SqlDbType.NVarChar, 50).Value = LotNum
                    cmd.Parameters.Add("@LotExt", SqlDbType.Int).Value = 0
                    cmd.Parameters.Add("@PCode", SqlDbType.NVarChar, 50).Value = myStudentArray(0)
                    cmd.Parameters.Add("@PName", SqlDbType.NVarChar, 50).Value = token
                    If myStudentArray.Length > 10 Then
                        cmd.Parameters.Add("@Qty", SqlDbType.Float).Value = myStudentArray(10)
                    Else
                        cmd.Parameters.Add("@Qty", SqlDbType.Float).Value = 0
                    End If

                    cmd.Parameters.Add("@Cust", SqlDbType.NVarChar, 50).Value = cmbOwner.Text
                    cmd.Parameters.Add("@User", SqlDbType.Int).Value = User_ID
                    cmd.Parameters.Add("@Page", SqlDbType.Int).Value = 0
                    cmd.Parameters.Add("@CDate", SqlDbType.SmallDateTime).Value = Now()
                    cmd.Parameters.Add("@JobID", SqlDbType.Int).Value = 0
                    cmd.Parameters.Add("@Active", SqlDbType.Bit).Value = 0
                    cmd.Parameters.Add("@Print_Loc", SqlDbType.NVarChar, 50).Value = Environment.MachineName.ToString
                    cmd.ExecuteNonQuery()
                End If
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        LoadChklist()

    End Sub
    ''' <summary>
    ''' Keeps only the digit characters and parses them as a Long, so "AB0041" gives 41. Input with
    ''' no digits leaves an empty string, which makes Long.Parse throw, and more than 19 digits
    ''' overflows.
    ''' </summary>
    Function GetNumberFromString(theString As String) As Long
        ' Dim init
        Dim b As New StringBuilder(theString.Length)
        Dim ch As Char
        ' Return the long number.
        For Each ch In theString
            If Char.IsDigit(ch) Then
                b.Append(ch)
            End If
        Next
        Return Long.Parse(b.ToString)

    End Function
    ''' <summary>
    ''' A double-click reuses the context menu's edit handler, so both paths edit the row in the
    ''' same way.
    ''' </summary>
    Private Sub DGVChkList_CellContentDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGVChkList.CellContentDoubleClick
        EDITToolStripMenuItem_Click(sender, e)
        'OPEN TEXT BOX TO TYPE IN
    End Sub
    ''' <summary>
    ''' Header clicks (row -1) are ignored. Any other click stores rownumber, puts the row's ID into
    ''' the menu's Text, loads its comment (DBNull shown as empty) and clears lblckID. A right click
    ''' also opens the menu at the mouse and selects the comment so typing replaces it.
    ''' </summary>
    Private Sub DGVChkList_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DGVChkList.CellMouseDown
        If e.Button = Windows.Forms.MouseButtons.Right AndAlso e.RowIndex > -1 Then
            'retreive row number for postion in gridview
            CMSckRightClick.Show(Me, Me.PointToClient(MousePosition))
            'IF COMMENT ADD TEXT
            rownumber = e.RowIndex
            'RETRIEVE DATA FROM SELECTED ROW FOR DATA PURPOSES
            CMSckRightClick.Text = DGVChkList.Rows(rownumber).Cells(0).Value
            TSTBComment.Text = If(DGVChkList.Rows(rownumber).Cells(8).Value IsNot DBNull.Value, DGVChkList.Rows(rownumber).Cells(8).Value, "")
            lblckID.Text = ""
            TSTBComment.SelectAll()
            TSTBComment.Focus()
        ElseIf e.RowIndex > -1 Then
            'RETRIEVE DATA FROM SELECTED ROW FOR DATA PURPOSES
            rownumber = e.RowIndex
            CMSckRightClick.Text = DGVChkList.Rows(rownumber).Cells(0).Value
            TSTBComment.Text = If(DGVChkList.Rows(rownumber).Cells(8).Value IsNot DBNull.Value, DGVChkList.Rows(rownumber).Cells(8).Value, "")
            lblckID.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' When focus leaves the grid, edits in ds3 are sent through sqladapterChkList, with
    ''' SqlCommandBuilder generating the write commands from the SELECT built in LoadChklist. The
    ''' reload then recomputes AQty and the row colours. Nothing is saved while reports are
    ''' previewing.
    ''' </summary>
    Private Sub DGVChkList_Leave(sender As Object, e As EventArgs) Handles DGVChkList.Leave
        ' *** THIS CODE IS TO KEEP TRACK OF CHANGES ***
        Try
            'Exit sub if program is previewing reports
            If isPreviewing Then Exit Sub
            DBopen(False)
            cmdBuilder = New SqlCommandBuilder(sqladapterChkList)
            ' GetChanges returns Nothing when there are no edits, so Update runs only when there
            ' are real changes.
            changes = ds3.GetChanges()
            If Not changes Is Nothing Then
                sqladapterChkList.Update(changes)
            End If
            ds3.Clear()
            LoadChklist()
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        '  *** END ***
    End Sub
    ''' <summary>
    ''' Uppercases the code and looks up its description for the current owner; chk_NewItem is set
    ''' True when nothing is found.
    ''' </summary>
    Private Sub txtckItemCode_Leave(sender As Object, e As EventArgs) Handles txtckItemCode.Leave
        DBopen(False)
        chk_NewItem = False
        txtckItemCode.Text = UCase(txtckItemCode.Text)
        'CHECK ITEM CODE id It FOUND, COPY DESC TO BELOW FIELD
        cmd = New SqlCommand("SELECT Description FROM TSProduct WHERE Item_Num = @Item_Num and OWNER = @Owner ", CONN)
        cmd.Parameters.AddWithValue("@Item_Num", txtckItemCode.Text)
        cmd.Parameters.AddWithValue("@Owner", cmbOwner.Text)
        ' ExecuteScalar returns Nothing when no product row matches, and that assignment leaves
        ' Text empty, so the check below treats it as a new item.
        txtckItemName.Text = cmd.ExecuteScalar
        If txtckItemName.Text = "" Then
            chk_NewItem = True
        Else
            cmd = New SqlCommand("SELECT TiHi FROM TSProduct WHERE Item_Num = @Item_Num and OWNER = @Owner ", CONN)
            cmd.Parameters.AddWithValue("@Item_Num", txtckItemCode.Text)
            cmd.Parameters.AddWithValue("@Owner", cmbOwner.Text)
            ' TiHi is filled only for known products (a NULL TiHi reads as empty); for new items
            ' the box keeps its previous text.
            txtTIHI.Text = cmd.ExecuteScalar.ToString()
        End If

    End Sub

    ''' <summary>
    ''' Enter (key code 13) in the checklist quantity box runs the add-to-list button, so a row can
    ''' be entered without the mouse.
    ''' </summary>
    Private Sub txtckQty_KeyDown(sender As Object, e As KeyEventArgs) Handles txtckQty.KeyDown
        If e.KeyCode = 13 Then
            BtnAddList_Click(sender, e)
        End If

    End Sub
#End Region
End Class
