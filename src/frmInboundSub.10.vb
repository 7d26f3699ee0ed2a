' Handles the inbound-receipt form's actions against SQL Server, Crystal Reports and Azure Blob
' Storage: Excel import, posting, comment entry, report printing, attachments and resending email.
' Excel rows are read through OleDb into a DataTable and then written into the checklist, lot and
' product tables. Posting flags the Inbound row, then renders the PDF and uploads it on
' thread-pool threads. Most database work goes through the shared CONN, cmd and strSQL fields,
' opened with DBopen and closed with DBClose, so each statement reassigns cmd before it runs. Grid
' actions read the shared rownumber index and CMSckRightClick.Text, which the comment handler
' advances and uses as the checklist row ID.
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports CrystalDecisions.Shared
Imports System.Text
Imports Microsoft.VisualBasic.ApplicationServices
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports System.Diagnostics
Imports System.IO
Imports System.Data.OleDb
Imports System.Net.Http
Imports Newtonsoft.Json
Imports System.Threading.Tasks
Partial Public Class frmInboundSub
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Imports inbound data from Excel file into the system.
    ''' </summary>
    ''' <remarks>This method opens a file dialog for the user to select an Excel file, processes the data, and
    ''' inserts it into the database. It ensures that the inbound record is valid before proceeding, and handles errors
    ''' gracefully. Upon completion, it refreshes the inbound checklist and displays a success message.</remarks>
    Private Sub btnImportExcel_Click(sender As Object, e As EventArgs)
        ' Every imported row is attached to the saved inbound's number, so an unsaved form (number
        ' 0 or blank) is rejected before any file is opened.
        If txtInboudNo.Text = "0" Or txtInboudNo.Text = "" Then
            MsgBox("PLEASE SAVE YOUR INBOUND FIRST.")
            Return
        End If
        Dim openFileDialog As New OpenFileDialog()
        openFileDialog.Filter = "Excel Files|*.xlsm;*.xlsx"
        openFileDialog.Title = "Select Excel File to Import"

        If openFileDialog.ShowDialog() = DialogResult.OK Then
            Try
                importedExcelPath = openFileDialog.FileName
                Dim filePath As String = openFileDialog.FileName
                ' The ACE OLEDB provider reads .xlsx and .xlsm workbooks. HDR=NO makes the first
                ' sheet row data, so DataTable row index n is sheet row n+1 and columns are
                ' addressed only by position.
                Dim connectionString As String = $"Provider=Microsoft.ACE.OLEDB.12.0;Data Source={filePath};" &
                                                  "Extended Properties='Excel 12.0 Macro;HDR=NO';"
                Dim dt As New DataTable()

                Using conn As New OleDbConnection(connectionString)
                    conn.Open()

                    ' --- detect first real worksheet name ---
                    Dim schema = conn.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, Nothing)
                    ' The schema lists sheets and named ranges. The first name without
                    ' FilterDatabase (the range Excel creates for AutoFilter) is taken as the
                    ' sheet to read.
                    Dim sheetName As String = ""
                    For Each row As DataRow In schema.Rows
                        Dim tName As String = row("TABLE_NAME").ToString()
                        ' skip hidden/system sheets
                        If tName.Contains("FilterDatabase") = False Then
                            sheetName = tName
                            Exit For
                        End If
                    Next
                    If String.IsNullOrEmpty(sheetName) Then sheetName = "[Sheet1$]"

                    Dim cmd As New OleDbCommand("SELECT * FROM [" & sheetName & "]", conn)
                    Dim adapter As New OleDbDataAdapter(cmd)
                    ' The whole sheet is loaded before the OleDb connection closes, so the
                    ' workbook is released before any database write starts.
                    adapter.Fill(dt)
                End Using

                DBopen(False)
                Dim tsID As String = ""
                ' The owner's Lot_Code from TSCustomer becomes the prefix for generated lot
                ' numbers. If the owner has no row, tsID stays empty and generated lots are plain
                ' four-digit numbers.
                cmd = New SqlClient.SqlCommand("SELECT Lot_Code FROM TSCustomer WHERE CCode = @CCode", CONN)
                cmd.Parameters.AddWithValue("@CCode", cmbOwner.Text)
                Dim lotCode As Object = cmd.ExecuteScalar()
                If lotCode IsNot Nothing Then
                    tsID = lotCode.ToString()
                End If

                Dim itemCount As Integer = 0

                ' Indexes 0 to 2 (sheet rows 1 to 3) are treated as headers, so data starts at
                ' sheet row 4. Column 0 must hold a numeric item code, so blank rows, titles and
                ' footers between items are passed over instead of failing.
                For i As Integer = 3 To dt.Rows.Count - 1
                    Dim itemCode As String = dt.Rows(i)(0).ToString().Trim()
                    If String.IsNullOrEmpty(itemCode) Then
                        Continue For ' skip empty rows
                    End If

                    If Not IsNumeric(itemCode) Then
                        Continue For ' skip header or text rows
                    End If

                    ' Column 1, when filled, is taken as the lot number as it stands (see LOT_NO
                    ' below). Column 2 is the item name.
                    Dim qty As String = dt.Rows(i)(1).ToString().Trim()
                    Dim itemName As String = dt.Rows(i)(2).ToString().Trim()

                    Dim expectedQty As String = ""
                    ' --- scan for "EXPECTED" header in Row 3 ---
                    For col As Integer = 0 To dt.Columns.Count - 1
                        If dt.Rows(2)(col).ToString().Trim().ToUpper().Contains("EXPECTED") Then
                            expectedQty = dt.Rows(i)(col).ToString().Trim()
                            Exit For
                        End If
                    Next

                    ' --- fallback if "EXPECTED" header not found ---
                    If expectedQty = "" And dt.Columns.Count > 10 Then
                        expectedQty = dt.Rows(i)(10).ToString().Trim()
                    End If

                    Dim LOT_NO As String = ""
                    ' An empty column 1 means a lot number is generated: the highest Lot_No
                    ' starting with the owner prefix, its number plus one, padded to four digits.
                    ' If GetNumberFromString yields 41, the new lot is tsID & "0042". With no
                    ' match, MAX returns NULL, whose string form is empty, so numbering starts at
                    ' 0001. Each checklist insert comes before the next MAX query, so consecutive
                    ' blank rows get consecutive numbers.
                    If qty = "" Then
                        cmd = New SqlClient.SqlCommand("SELECT MAX(Lot_No) FROM Inbound_ChkList WHERE Lot_No Like @Prefix ", CONN)
                        cmd.Parameters.AddWithValue("@Prefix", tsID & "%")
                        Dim max As String = If(cmd.ExecuteScalar() IsNot Nothing, cmd.ExecuteScalar().ToString(), "")
                        Dim maxno As Integer = 0
                        If Not String.IsNullOrEmpty(max) Then
                            maxno = CInt(GetNumberFromString(max))
                        End If
                        LOT_NO = tsID & ((maxno + 1).ToString("0000"))
                    Else
                        LOT_NO = qty
                    End If

                    Dim expectedQtyDb As Double = 0
                    ' A blank or non-numeric expected quantity leaves expectedQtyDb at 0 instead
                    ' of throwing.
                    Double.TryParse(expectedQty, expectedQtyDb)

                    '' --- insert into Inbound_ChkList with extra fields ---
                    strSQL = "INSERT INTO Inbound_ChkList (Pronumber,Lot_No,Item_Code,Item_Name,Qty,TiHi,Note,CUser,Comment) "
                    strSQL &= " VALUES (@Pronumber,@Lot_No,@Item_Code,@Item_Name,@Qty,@TiHi,@Note,@CUser,@Comment)"
                    ' Each accepted row adds one checklist line under this inbound number, storing
                    ' the expected quantity as Qty.
                    cmd = New SqlClient.SqlCommand(strSQL, CONN)
                    cmd.Parameters.AddWithValue("@Pronumber", txtInboudNo.Text)
                    cmd.Parameters.AddWithValue("@Lot_No", LOT_NO)
                    cmd.Parameters.AddWithValue("@Item_Code", itemCode)
                    cmd.Parameters.AddWithValue("@Item_Name", itemName)
                    cmd.Parameters.AddWithValue("@Qty", expectedQtyDb)
                    cmd.Parameters.AddWithValue("@TiHi", "")
                    cmd.Parameters.AddWithValue("@Note", "")
                    cmd.Parameters.AddWithValue("@CUser", Username)
                    cmd.Parameters.AddWithValue("@Comment", "")
                    cmd.ExecuteNonQuery()

                    ' --- insert into LOT if not exists ---
                    cmd = New SqlClient.SqlCommand("SELECT COUNT(Lot_Code) FROM LOT WHERE Lot_Code = @Code", CONN)
                    cmd.Parameters.AddWithValue("@Code", LOT_NO)
                    ' A LOT row is created only when none has this code. A supplied lot number
                    ' already in LOT is reused, and its stored item and quantity stay as they
                    ' were.
                    If CInt(cmd.ExecuteScalar()) = 0 Then
                        strSQL = "INSERT INTO LOT (LOT_Code, Last_LotExt, LOT_PCode, Lot_PName, Lot_Qty, Lot_CustomerID, Lot_User, Lot_Page, Lot_CDate, JobID, Active, Print_Location) "
                        strSQL &= "Values (@Code, @LotExt, @PCode, @PName, @Qty, @Cust, @User, @Page, @CDate, @JobID, @Active, @Print_Loc) "
                        cmd = New SqlClient.SqlCommand(strSQL, CONN)
                        cmd.Parameters.AddWithValue("@Code", LOT_NO)
                        cmd.Parameters.AddWithValue("@LotExt", 0)
                        cmd.Parameters.AddWithValue("@PCode", itemCode)
                        cmd.Parameters.AddWithValue("@PName", itemName)
                        cmd.Parameters.AddWithValue("@Qty", expectedQtyDb)
                        cmd.Parameters.AddWithValue("@Cust", cmbOwner.Text)
                        cmd.Parameters.AddWithValue("@User", User_ID)
                        cmd.Parameters.AddWithValue("@Page", 0)
                        cmd.Parameters.AddWithValue("@CDate", DateTime.Now)
                        cmd.Parameters.AddWithValue("@JobID", txtInboudNo.Text)
                        cmd.Parameters.AddWithValue("@Active", 1)
                        cmd.Parameters.AddWithValue("@Print_Loc", "FLOOR")
                        cmd.ExecuteNonQuery()
                    End If

                    ' --- insert into TSProduct if not exists ---
                    cmd = New SqlClient.SqlCommand("SELECT COUNT(Item_Num) FROM TSProduct WHERE Item_Num = @ItemNo AND OWNER = @Owner", CONN)
                    cmd.Parameters.AddWithValue("@ItemNo", itemCode)
                    cmd.Parameters.AddWithValue("@Owner", cmbOwner.Text)
                    ' The product master is keyed by item number and owner. A new item is added
                    ' with its name as the description and empty location fields; an existing item
                    ' is left unchanged.
                    If CInt(cmd.ExecuteScalar()) = 0 Then
                        strSQL = "INSERT INTO TSProduct (Owner, Item_Num, Description, Location, Building, Aisle, Bay, Rack, TIHI) "
                        strSQL &= " VALUES (@Owner, @ItemNo, @Description, '', '', '', '', '', '')"
                        cmd = New SqlClient.SqlCommand(strSQL, CONN)
                        cmd.Parameters.AddWithValue("@Owner", cmbOwner.Text)
                        cmd.Parameters.AddWithValue("@ItemNo", itemCode)
                        cmd.Parameters.AddWithValue("@Description", itemName)
                        cmd.ExecuteNonQuery()
                    End If

                    ' Counts only rows that reached the inserts, so skipped rows are not in the
                    ' success total.
                    itemCount += 1
                Next

                ' ' --- refresh checklist after import ---
                LoadChklist()

                MessageBox.Show($"{itemCount.ToString()} items imported successfully!", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Catch ex As Exception
                ' An exception stops the loop at the failing row. Rows processed before it were
                ' written by their own commands, and the checklist is not reloaded on this path.
                MessageBox.Show("Error importing Excel: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                DBClose()
            End Try
        End If
    End Sub

    Private Sub EDITToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EDITToolStripMenuItem.Click
        ' CMSckRightClick.Text carries the checklist row's ID, which TSTBComment_KeyDown uses as
        ' the ID in its update. The grid row at rownumber supplies the other fields by column
        ' position: 1 lot, 2 item code, 3 name, 4 quantity, 5 TiHi, 6 note.
        lblckID.Text = CMSckRightClick.Text
        txtckLot_No.Text = DGVChkList.Rows(rownumber).Cells(1).Value
        txtckItemCode.Text = DGVChkList.Rows(rownumber).Cells(2).Value
        txtckItemName.Text = DGVChkList.Rows(rownumber).Cells(3).Value
        txtckQty.Text = DGVChkList.Rows(rownumber).Cells(4).Value
        txtTIHI.Text = DGVChkList.Rows(rownumber).Cells(5).Value
        RtxtckNote.Text = DGVChkList.Rows(rownumber).Cells(6).Value
        txtckQty.Focus()
    End Sub

    Private Sub SYNCToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SYNCToolStripMenuItem.Click
        DBopen()
        ' Each checklist line of this inbound gets the largest Comment among Inventory rows with
        ' the same lot. Lines whose lot has no inventory get NULL, because the subquery then
        ' returns no value.
        strSQL = "UPDATE Inbound_ChkList SET comment = (SELECT Max(Comment)From Inventory WHERE inventory.Lot_no = Inbound_ChkList.Lot_No) "
        strSQL &= " WHERE Inbound_ChkList.Pronumber = @Pronumber "
        cmd = New SqlClient.SqlCommand(strSQL, CONN)
        cmd.Parameters.AddWithValue("@Pronumber", txtInboudNo.Text)
        cmd.ExecuteNonQuery()
        LoadChklist()
    End Sub

    Private Async Sub btnRPOST_Click(sender As Object, e As EventArgs) Handles btnRPOST.Click
        Dim result = MessageBox.Show("Are you sure you want to POST?", "ZENMEZO", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If result = DialogResult.No Then
            Return
        End If

        Try
            ' --- 1. Kickoff Background Process ---
            ' We run this in the background and await it to ensure it finishes 
            Dim backgroundProcess = Task.Run(Function() PostInboundProcessAsync())

            Await backgroundProcess

        Catch ex As Exception
            MessageBox.Show("Save Failed: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            LogManager.SendLogAsync("InventorySystem", "Save_Receive", ex.Message, Module1.Username)
        Finally
            ' Clean up UI state
            btnSubmit.Visible = False
            DBClose()
        End Try
    End Sub

    Private Async Function PostInboundProcessAsync() As Task
        ' Posting is the committed step. The Inbound row is flagged and the connection closed
        ' before the PDF work starts, so a later PDF failure does not undo it.
        DBopen()

        ' --- Standard Post Logic ---
        strSQL = "UPDATE Inbound SET Posted = 1, Last_Updatedby = @User, Last_UpdatedDate = CURRENT_TIMESTAMP "
        strSQL &= "WHERE ID = @ID"
        cmd = New SqlClient.SqlCommand(strSQL, CONN)
        cmd.Parameters.AddWithValue("@User", Username)
        cmd.Parameters.AddWithValue("@ID", txtInboudNo.Text)
        cmd.ExecuteNonQuery()

        DBClose()

        LogManager.SendLogAsync("InventorySystem", "Save_Receive", "Inbound Saved (ID): " & txtInboudNo.Text, Module1.Username)

        ' --- Background PDF Generation ---
        Try
            ' Control values are copied into locals here, and only those are passed to the PDF
            ' task, so GenerateAndUploadPDF works on plain values.
            Dim proID As Integer = ProNumber, owner As String = cmbOwner.Text, rDate As Date = DTPickerRDate.Value, poNo As String = txtPoNo.Text
            Await Task.Run(Sub() GenerateAndUploadPDF(proID, owner, rDate, poNo))
        Catch bgEx As Exception
            ' PDF or upload failures are logged, not rethrown, so the post is not reported as
            ' failed. return_error holds the message that GenerateAndUploadPDF stored before
            ' rethrowing.
            LogManager.SendLogAsync("InventorySystem", "PrintAfterPost", return_error, Module1.Username)
        End Try

    End Function

    Private Sub btnInstruction_Click(sender As Object, e As EventArgs) Handles btnInstruction.Click
        ' Showing the box moves the caret to the end of the existing text, so typing appends to
        ' it.
        If RTBInstruction.Visible() = False Then
            RTBInstruction.Visible = True
            RTBInstruction.Focus()
            RTBInstruction.SelectionStart = RTBInstruction.TextLength
        Else
            RTBInstruction.Visible = False
        End If
    End Sub

    Private Sub txtTIHI_KeyDown(sender As Object, e As KeyEventArgs) Handles txtTIHI.KeyDown
        ' Enter in the TiHi box submits the edit as if the add button were clicked, passing the
        ' key event as its arguments.
        If e.KeyCode = Keys.Return Then
            BtnAddList_Click(sender, e)
        End If
    End Sub

    Private Sub TSTBComment_KeyDown(sender As Object, e As KeyEventArgs) Handles TSTBComment.KeyDown
        ' Enter saves the comment for the row whose ID is in CMSckRightClick.Text and mirrors it
        ' to grid column 8. It also copies the comment to Inventory rows that share the lot and
        ' item code and belong to this inbound.
        If e.KeyCode = Keys.Enter Then
            DBopen()
            strSQL = "UPDATE Inbound_ChkList SET Comment = @Comment "
            strSQL &= "WHERE ID = @ID "
            cmd = New SqlClient.SqlCommand(strSQL, CONN)
            cmd.Parameters.AddWithValue("@Comment", TSTBComment.Text)
            cmd.Parameters.AddWithValue("@ID", CMSckRightClick.Text)
            cmd.ExecuteNonQuery()

            DGVChkList.Rows(rownumber).Cells(8).Value = TSTBComment.Text


            strSQL = "UPDATE Inventory SET Comment = @Comment "
            strSQL &= "WHERE Lot_no = @Lot_No AND Item_code = @Item_Code AND Receive_ID = @Receive_ID "
            cmd = New SqlClient.SqlCommand(strSQL, CONN)
            cmd.Parameters.AddWithValue("@Comment", TSTBComment.Text)
            cmd.Parameters.AddWithValue("@Lot_No", Convert.ToString(DGVChkList.Rows(rownumber).Cells(1).Value))
            cmd.Parameters.AddWithValue("@Item_Code", Convert.ToString(DGVChkList.Rows(rownumber).Cells(2).Value))
            cmd.Parameters.AddWithValue("@Receive_ID", txtInboudNo.Text)
            cmd.ExecuteNonQuery()

            Call User_History(0, "INBOUND", "ITEM EDIT - " & txtLotno.Text & " - COMMENT BULK", txtInboudNo.Text, 0)

            TSTBComment.Text = ""

            DGVChkList.Rows(rownumber).Selected = False
            ' Moves to the next grid row and reopens the menu at the mouse with that row's ID and
            ' current comment loaded, so comments can be keyed down the list one Enter at a time.
            ' After the last row the menu is hidden.
            rownumber += 1
            If rownumber <= DGVChkList.Rows.Count - 1 Then
                DGVChkList.Rows(rownumber).Selected = True
                CMSckRightClick.Show(Me, Me.PointToClient(MousePosition))
                CMSckRightClick.Text = DGVChkList.Rows(rownumber).Cells(0).Value
                ' A NULL comment in the grid shows as an empty box.
                TSTBComment.Text = If(DGVChkList.Rows(rownumber).Cells(8).Value IsNot DBNull.Value, DGVChkList.Rows(rownumber).Cells(8).Value, "")
                lblckID.Text = ""
                TSTBComment.SelectAll()
                TSTBComment.Focus()
            Else
                CMSckRightClick.Visible = False
            End If
        End If
    End Sub

    Private Sub INBOUNDWEIGHTToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles INBOUNDWEIGHTToolStripMenuItem.Click
        Dim owner As String = cmbOwner.Text
        ' The inbound number is converted implicitly to Integer, so non-numeric text throws here.
        Dim ProID As Integer = txtInboudNo.Text
        ' Runs only when rownumber is 0 or more.
        If rownumber > -1 Then
            Dim hasInventory As Boolean = False
            ' The new-row placeholder does not count, so an empty DataGridView1 stops here with a
            ' message.
            For Each r As DataGridViewRow In DataGridView1.Rows
                If Not r.IsNewRow Then
                    hasInventory = True
                    Exit For
                End If
            Next
            If Not hasInventory Then
                MsgBox("No inventory details found. PDF generation and print will be skipped.", MsgBoxStyle.Exclamation, "No Data")
                Return
            End If

            ' The report parameter, report name and export file name are set as shared values
            ' before frmPrint is shown.
            CR_Param = ProID
            pdfFile = "C:\TelroTro\PDF\" & owner & "-#" & ProID & "-"

            SQLLOGIN = True
            CR_Name = "\Report\TSInboundWeight.rpt"


            ' Each run of characters not allowed in Windows file names becomes one hyphen: owner
            ' "A//B" gives "A-B". An empty PO or carrier part is left out, so with carrier C7 and
            ' no PO the name ends in _yyyyMMdd_(C7).
            Dim safeOwner As String = System.Text.RegularExpressions.Regex.Replace(owner.Trim(), "[\\/:*?""<>|]+", "-")
            Dim safePoNo As String = System.Text.RegularExpressions.Regex.Replace(txtPoNo.Text.Trim(), "[\\/:*?""<>|]+", "-")
            Dim safeCarrierNo As String = System.Text.RegularExpressions.Regex.Replace(txtCarrierNo.Text.Trim(), "[\\/:*?""<>|]+", "-")
            pdfFile = "ReceivingDetail_" & safeOwner &
                              "_" & Format(DTPickerRDate.Value, "yyyyMMdd") &
                              If(safePoNo = "", "", "_" & safePoNo) &
                              If(safeCarrierNo = "", "", "_(" & safeCarrierNo & ")")
            PDFExport = True

            SQLLOGIN = True
            EmailCustomer = cmbOwner.Text
            Dim frm As New frmPrint
            frm.Show()
        End If
    End Sub

    ''' <summary>
    ''' Builds the inbound PDF with Crystal Reports and uploads it, taking only plain values. On
    ''' failure it stores the message in return_error, logs it and rethrows it wrapped; the report
    ''' is closed and disposed whether or not the export succeeds.
    ''' </summary>
    Private Sub GenerateAndUploadPDF(proID As Integer, owner As String, rDate As Date, poNo As String)
        ' This function runs on a background thread (via Task.Run)
        ' It generates the PDF silently without showing the viewer form

        Dim rpt As New ReportDocument()
        Try
            ' 1. Load Report
            Dim pathRpt As String = My.Application.Info.DirectoryPath & "\Report\TSInboundN.rpt"
            rpt.Load(pathRpt)

            ' Each report table carries its own connection details, so every table is given the
            ' logon, not just the first: the server, user and password of the connection string.
            Dim logon As New SqlClient.SqlConnectionStringBuilder(My.Settings.TORTEVANConnectionString)
            For Each tbl As CrystalDecisions.CrystalReports.Engine.Table In rpt.Database.Tables
                Dim logonInfo As TableLogOnInfo = tbl.LogOnInfo
                logonInfo.ConnectionInfo.ServerName = logon.DataSource
                ' The database name is fixed here, while the server and credentials come from the
                ' application's connection string.
                logonInfo.ConnectionInfo.DatabaseName = "TORTEVAN"
                logonInfo.ConnectionInfo.UserID = logon.UserID
                logonInfo.ConnectionInfo.Password = logon.Password
                tbl.ApplyLogOnInfo(logonInfo)
            Next

            ' 2. Set Parameters
            rpt.SetParameterValue("ShippingID", proID)

            ' 3. Define File Path (Temp)
            Dim cleanRDate As String = rDate.ToString("yyyyMMdd")

            Dim safeOwner As String = System.Text.RegularExpressions.Regex.Replace(owner.Trim(), "[\\/:*?""<>|]+", "-")
            Dim safePoNo As String = System.Text.RegularExpressions.Regex.Replace(poNo.Trim(), "[\\/:*?""<>|]+", "-")
            Dim poSuffix As String = If(safePoNo = "", "", "_" & safePoNo)
            ' The file name ends with the inbound number, so two inbounds with the same owner,
            ' date and PO do not overwrite each other's temp file. For example, owner A-B, PO X9
            ' and inbound 512 give ReceivingDetail_A-B_yyyyMMdd_X9_512.pdf.
            Dim fileName As String = "ReceivingDetail_" & safeOwner & "_" & cleanRDate & poSuffix & "_" & proID & ".pdf"
            Dim fullPath As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), fileName)

            ' 4. Export
            Dim exportOp As New DiskFileDestinationOptions()
            exportOp.DiskFileName = fullPath
            Dim opt As ExportOptions = rpt.ExportOptions
            With opt
                .ExportDestinationType = ExportDestinationType.DiskFile
                .ExportFormatType = ExportFormatType.PortableDocFormat
                .DestinationOptions = exportOp
            End With
            rpt.Export()

            ' 5. Upload to Azure
            Dim cleanYear As String = rDate.ToString("yyyy")

            ' Run synchronously on this background thread
            Dim directory = $"{owner.Trim()}/{cleanYear}/Inbound/{proID.ToString()}/{fileName}"
            Dim localPath As String = fullPath
            Dim proIdText As String = proID.ToString()
            ' The blob path is owner/year/Inbound/number/file name, built from the trimmed owner
            ' rather than safeOwner. Wait blocks this background thread until the upload ends, so
            ' upload errors reach the Catch, wrapped in an AggregateException.
            Dim uploadTask As Task = Task.Run(Function() UpdownAzureBlob.UploadFileSync(directory, localPath, proIdText))
            uploadTask.Wait()

            ' No UI updates unless via Dispatcher
        Catch ex As Exception
            return_error = ex.Message
            LogManager.SendLogAsync("InventorySystem", "Inbound_GeneratePDF_Main_Pro#" & proID, ex.Message, Module1.Username)
            Console.WriteLine("BG PDF Gen Error: " & ex.Message)
            Throw New Exception("Crystal Reports Error: " & ex.Message, ex)
        Finally
            rpt.Close()
            rpt.Dispose()
        End Try

    End Sub

    Private Sub DeleteAzureDataForInbound(proID As Integer, owner As String, rDate As Date)
        Dim cleanYear As String = rDate.ToString("yyyy")
        ' Construct Path
        Dim targetPath As String = $"{owner.Trim()}/{cleanYear}/Inbound/{proID.ToString()}/"
        ' The task is neither awaited nor returned, so the method returns at once and the caller
        ' never sees a delete failure. Me.Invoke runs the log line on the UI thread.
        Dim Task1 = Task.Run(
            Async Function()
                ' Call Bulk Delete (This waits for completion internally)
                Await UpdownAzureBlob.DeleteAzureBlobsByPathAsync(targetPath)
                ' Send Log/UI Update back to Main Thread if needed
                Me.Invoke(Sub()
                              ' Usually silent is better for delete.
                              Console.WriteLine("Azure PDF Deleted for Inbound #" & proID)
                          End Sub)
            End Function)
    End Sub

    Private Sub DTPickerInven_KeyDown(sender As Object, e As KeyEventArgs) Handles DTPickerInven.KeyDown
        If e.KeyCode = Keys.Enter Then
            DBopen()

            ' Clearing first keeps repeated Enter presses from appending duplicate rows.
            ds2.Clear()
            ' Lists inventory not yet tied to a receipt (Receive_ID 0) that was received on the
            ' picked calendar day. DATEDIFF in days is 0 for any time on that date.
            sqladapter2 = New SqlClient.SqlDataAdapter("SELECT ID, Lot_No, Item_Code, Item_Name, Qty, Create_Date FROM Inventory WHERE Receive_ID = 0 AND DATEDIFF(dd, Received_Date, @RDate) = 0 ", Module1.CONN)
            sqladapter2.SelectCommand.Parameters.AddWithValue("@RDate", DTPickerInven.Value.Date)
            sqladapter2.Fill(ds2)
            DataGridView2.DataSource = ds2.Tables(0)

            DBClose()
        End If
    End Sub

    Private Async Sub btnAttfile_Click(sender As Object, e As EventArgs) Handles btnAttfile.Click
        Dim proId As String = ProNumber

        ' ProNumber is read as text, and an unsaved inbound (empty or 0) does nothing.
        If proId = "" Or proId = "0" Then Return

        ' Capture UI elements and validation
        Dim record = GetAzureSearchRecord($"{proId}.zip").Content?.DirectoryPath
        Dim customer = RemoveUnsafePathChars(cmbOwner.Text)

        ' 1. Open the Browse Form
        frmAzureBrowse.RelativeSearchPath = $"Inbound\{proId}"

        If frmAzureBrowse.ShowDialog() = DialogResult.OK Then
            Dim blobPath As String = frmAzureBrowse.SelectedPath

            ' 2. Update UI to show "Downloading..."
            lblzipName.Text = Path.GetFileName(blobPath)
            lblzipInfo.Text = "Downloading from Azure..."
            lblzipInfo.BackColor = Color.LightYellow
            ' 3. Define Temp Path
            Dim tempPath = Await UpdownAzureBlob.DownloadFileAndGetTempPathAsync(blobPath)

            ' The chosen blob is downloaded to a temp file first, and its local path is handed to
            ' SA_AttFile.
            SA_AttFile(tempPath)

            ' 4. Finalize
            ' Set Link Label (Show full relative path without filename)
            Dim relativeDir As String = "Inbound\" & proId
            ' The link label shows the inbound's folder, not the file.
            lblzipLink.Text = relativeDir
            grpAttachments.Visible = False
        End If

    End Sub

    Private Sub btnAttHide_Click(sender As Object, e As EventArgs) Handles btnAttHide.Click
        grpAttachments.Visible = False
    End Sub

    Private Async Sub btnZipLink_Click(sender As Object, e As EventArgs) Handles btnZipLink.Click
        ' The search record for the shown zip name supplies its shared-folder link. A missing
        ' record or link gives Nothing through the ?. operator and ends with a message.
        Dim record = GetAzureSearchRecord(lblzipName.Text).Content?.CurrentSharedFolder
        If record Is Nothing Then
            MsgBox("No shared link found for " & lblzipName.Text, MsgBoxStyle.Exclamation)
            Return
        End If
        ' Process.Start hands the link to the shell, which opens it with the default handler.
        Process.Start(record)
    End Sub

    Private Async Sub ResendEmailToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResendEmailToolStripMenuItem.Click
        Dim currentProNumber = ProNumber

        ' The resend goes ahead only when CheckReportLink accepts this inbound number.
        If Not CheckReportLink("Inbound", currentProNumber) Then Return

        ' 2. Prepare UI
        Dim emailForm As New frmEmail()
        PrepareEmailForm(emailForm)

        ' 3. Define Temp Path for Local Download
        Dim blobPath As String = $"Inbound\{currentProNumber}\ReceivingDetail_{RemoveUnsafePathChars(cmbOwner.Text)}.pdf"
        Dim tempPath = Await UpdownAzureBlob.DownloadFileAndGetTempPathAsync(blobPath)
        emailForm.AddAttachment(tempPath)

        ' 4. Open Email Form
        If emailForm.ShowDialog() = DialogResult.OK Then

        End If

    End Sub

    ''' <summary>
    ''' Fills the email form from the owner's TSCustomer row, falling back to a built-in greeting
    ''' and a subject dated with the receive date.
    ''' </summary>
    Private Sub PrepareEmailForm(ByRef emailForm As frmEmail)
        ' Get Customer Email
        Dim custEmail As String = ""
        Dim custName = cmbOwner.Text
        Dim emailBody As String = "Hello," & vbCrLf & vbCrLf & "Please find attached the Receiving Detail on " & DTPickerRDate.Value.ToString("yyyy-MM-dd") & "." & vbCrLf & vbCrLf & "Thank you," & vbCrLf & vbCrLf & "BrariLin Storage"
        Dim emailSubject As String = "Receiving Detail " & DTPickerRDate.Value.ToString("yyyy-MM-dd")

        ' Opens the shared connection only when it is not already open, and leaves it open
        ' afterwards.
        If CONN.State <> ConnectionState.Open Then CONN.Open()
        Using cmdMail As New SqlCommand("SELECT Email, EmailTemplate_In, EmailSubject_In, Email_In FROM TSCustomer WHERE CCode = @CCode", CONN)
            cmdMail.Parameters.AddWithValue("@CCode", custName)
            Using reader As SqlDataReader = cmdMail.ExecuteReader()
                If reader.Read() Then
                    If Not IsDBNull(reader("Email")) Then custEmail = reader("Email").ToString()
                    ' A non-blank Email_In overrides the general Email. If no customer row
                    ' matches, the address stays empty and the defaults remain.
                    If Not IsDBNull(reader("Email_In")) AndAlso Not String.IsNullOrWhiteSpace(reader("Email_In").ToString()) Then
                        custEmail = reader("Email_In").ToString()
                    End If
                    If Not IsDBNull(reader("EmailTemplate_In")) AndAlso Not String.IsNullOrWhiteSpace(reader("EmailTemplate_In").ToString()) Then
                        emailBody = reader("EmailTemplate_In").ToString()
                        ' Templates may use {ProNumber}, {PONumber} and {Date}. With ProNumber 512
                        ' and PO X9, "Pro {ProNumber} / {PONumber}" becomes "Pro 512 / X9".
                        emailBody = emailBody.Replace("{ProNumber}", ProNumber)
                        emailBody = emailBody.Replace("{PONumber}", txtPoNo.Text)
                        emailBody = emailBody.Replace("{Date}", DTPickerRDate.Value.ToString("yyyy-MM-dd"))
                    End If
                    If Not IsDBNull(reader("EmailSubject_In")) AndAlso Not String.IsNullOrWhiteSpace(reader("EmailSubject_In").ToString()) Then
                        emailSubject = reader("EmailSubject_In").ToString()
                        ' The subject template takes the same three placeholders as the body.
                        emailSubject = emailSubject.Replace("{ProNumber}", ProNumber)
                        emailSubject = emailSubject.Replace("{PONumber}", txtPoNo.Text)
                        emailSubject = emailSubject.Replace("{Date}", DTPickerRDate.Value.ToString("yyyy-MM-dd"))
                    End If
                End If
            End Using
        End Using

        ' Populate Form
        emailForm.SetEmailData(custEmail, emailSubject, emailBody, Nothing, "inbound@brarilin.example")
    End Sub
End Class
