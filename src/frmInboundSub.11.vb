Imports System.Data.SqlClient
Imports System.IO
Imports System.Drawing.Imaging
Imports System.Text.RegularExpressions

Partial Public Class frmInboundSub
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnSubmit As New Button With {.Visible = False}
    Friend WithEvents lblzipName As New Label With {.Location = New Point(900, 215), .AutoSize = True}
    Friend WithEvents lblzipInfo As New Label With {.Location = New Point(900, 235), .AutoSize = True}
    Friend WithEvents lblzipLink As New Label With {.Location = New Point(900, 256), .AutoSize = True}
    ''' <summary>Error text of the last failed Receiving Detail upload, for the post log.</summary>
    Private return_error As String = ""

    ''' <summary>
    ''' Loads the receipt of ProNumber (0 starts a new one), after binding the lookups once.
    ''' </summary>
    Private Async Sub frmInboundSub_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            If Not InboundDataCache.IsCacheLoaded Then Await InboundDataCache.LoadInboundDataAsync()
            If cmbOwner.DataSource Is Nothing Then PrebindData()
            If Not Controls.Contains(lblzipName) Then
                Me.Controls.AddRange(New Control() {btnSubmit, lblzipName, lblzipInfo, lblzipLink})
                cmsAttachments.Items.AddRange(New ToolStripItem() {tsmiDownloadFile, tsmiRenameFile, tsmiDeleteFile})
                lvAttachments.ContextMenuStrip = cmsAttachments
                lstAttachments.ContextMenuStrip = cmsAttachments
                Me.AllowDrop = True
                lstAttachments.AllowDrop = True
            End If
            DBopen(False)
            If CheckedListBox1.Items.Count = 0 Then
                Using c As New SqlCommand("SELECT Temperature FROM LSTemperature", CONN), r = c.ExecuteReader()
                    While r.Read()
                        CheckedListBox1.Items.Add(r(0).ToString())
                    End While
                End Using
            End If

            If ProNumber = 0 Then
                ClearTextBoxes(Me)
                txtInboudNo.Text = "0"
                lblStatus.Text = "NEW"
                lblUser.Text = Username
                RtxtInComment.Text = ""
                RTBInstruction.Text = ""
                DTPickerRecv.Value = Now
                DTPickerRDate.Value = Now
                Stime.Checked = False
                chkTempTale.Checked = False
                chkCancel.Checked = False
            Else
                strSQL = "SELECT Pronumber, Owner, Shipper, Carrier, Ponumber, Ship_no, Carrier_no, Memo, Recv_Date, Temperature, Status, Posted, "
                strSQL += "Comments, Instruction, Last_Modby, ConSize, Stime, ETime, NofRPallet, NofCPallet, NofPicture, SealNo, NofSample, "
                strSQL += "ISTempTale, Location, IsCancel FROM Inbound WHERE Pronumber = @Pronumber"
                Using c As New SqlCommand(strSQL, CONN)
                    c.Parameters.AddWithValue("@Pronumber", ProNumber)
                    Using r = c.ExecuteReader()
                        If r.Read() Then
                            Dim v = Function(col As String) Convert.ToString(r(col))
                            txtInboudNo.Text = v("Pronumber")
                            cmbOwner.Text = v("Owner")
                            cmbShipper.Text = v("Shipper")
                            cmbCarrier.Text = v("Carrier")
                            txtPoNo.Text = v("Ponumber")
                            txtShipperNo.Text = v("Ship_no")
                            txtCarrierNo.Text = v("Carrier_no")
                            txtMemo.Text = v("Memo")
                            If IsDate(r("Recv_Date")) Then DTPickerRecv.Value = CDate(r("Recv_Date")) : DTPickerRDate.Value = DTPickerRecv.Value
                            cmbTemp.Text = v("Temperature")
                            ' Posting sets the Posted flag; the receipt then shows as Posted.
                            lblStatus.Text = If(Not IsDBNull(r("Posted")) AndAlso CBool(r("Posted")), "Posted", v("Status"))
                            RtxtInComment.Text = v("Comments")
                            RTBInstruction.Text = v("Instruction")
                            lblUser.Text = v("Last_Modby")
                            cmbConSize.Text = v("ConSize")
                            Stime.Checked = Not IsDBNull(r("Stime"))
                            OldSTimeChecked = Stime.Checked
                            ETime.Enabled = Stime.Checked
                            If Stime.Checked Then Stime.Value = CDate(r("Stime"))
                            If IsDate(r("ETime")) Then ETime.Value = CDate(r("ETime"))
                            txtNofRPallet.Text = v("NofRPallet")
                            txtNofCPallet.Text = v("NofCPallet")
                            txtNofPicture.Text = v("NofPicture")
                            txtSeal.Text = v("SealNo")
                            txtNofSample.Text = v("NofSample")
                            chkTempTale.Checked = Not IsDBNull(r("ISTempTale")) AndAlso CBool(r("ISTempTale"))
                            cmbILocation.Text = v("Location")
                            chkCancel.Checked = Not IsDBNull(r("IsCancel")) AndAlso CBool(r("IsCancel"))
                        End If
                    End Using
                End Using
                cmbOwner_Leave(sender, e)
                cmbShipper_Leave(sender, e)
                cmbCarrier_Leave(sender, e)
            End If
            Dim temps As String() = cmbTemp.Text.Split(","c)
            For i As Integer = 0 To CheckedListBox1.Items.Count - 1
                CheckedListBox1.SetItemChecked(i, temps.Contains(CheckedListBox1.Items(i).ToString()))
            Next
            RefreshInbound()
            CheckStatus()
            Await RefreshAttachments()
        Catch ex As Exception
            MsgBox("Error loading data: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the receipt's pallets into DataGridView1 (column 1 lot, 3 item, 17 the pallet ID)
    ''' and refreshes an open receipt list. An unsaved receipt (0) has none: Receive_ID 0 is
    ''' unassigned stock.
    ''' </summary>
    Private Sub RefreshInbound()
        DBopen(False)
        ds.Clear()
        strSQL = "SELECT Lot_Ext, Lot_No, Item_Name, Item_Code, Qty, Current_Qty, Pallets, Location, Building, Aisle, Bay, Rack, "
        strSQL += "Received_Date, Expire_Date, Comment, IsCrossD, Customer_ID, ID FROM Inventory WHERE Receive_ID = @Pronumber AND Receive_ID <> 0 ORDER BY Lot_No, Lot_Ext"
        sqladapter = New SqlDataAdapter(strSQL, CONN)
        sqladapter.SelectCommand.Parameters.AddWithValue("@Pronumber", CInt(Val(txtInboudNo.Text)))
        sqladapter.Fill(ds)
        DataGridView1.DataSource = ds.Tables(0)
        lblTotalP.Text = "Total Pallets: " & GetPalletCount()
        DBClose()
        For Each f In Application.OpenForms.OfType(Of frmInbound)().ToList()
            f.RefreshList()
        Next
    End Sub

    Private Function GetPalletCount() As Integer
        Using c As New SqlCommand("SELECT ISNULL(SUM(Pallets), 0) FROM Inventory WHERE Receive_ID = @Pronumber AND Receive_ID <> 0", CONN)
            c.Parameters.AddWithValue("@Pronumber", CInt(Val(txtInboudNo.Text)))
            Return CInt(c.ExecuteScalar())
        End Using
    End Function

    ''' <summary>Building for the receipt's temperature: FZ for frozen, CL for cooler, else DRY.</summary>
    Private Function Building() As String
        Dim t As String = cmbTemp.Text.ToUpper()
        If t.Contains("FZ") OrElse t.Contains("FRO") Then Return "FZ"
        If t.Contains("CL") OrElse t.Contains("COOL") OrElse t.Contains("CHILL") Then Return "CL"
        Return "DRY"
    End Function

    ''' <summary>Doubles single quotes for a quoted literal in SQL text.</summary>
    Private Function EscapeQuote(text As String) As String
        Return If(text, "").Replace("'", "''")
    End Function

    Private Function RemoveUnsafePathChars(text As String) As String
        Return Regex.Replace(If(text, "").Trim(), "[\\/:*?""<>|]", "")
    End Function

    ''' <summary>
    ''' ISO 6346 (BIC) container number: owner code, category U/J/Z, six digits and the check
    ''' digit, e.g. "CSQU3054383".
    ''' </summary>
    Private Function IsBICContainer(carrierNo As String) As Boolean
        Dim c As String = RemoveWhitespace(If(carrierNo, "")).Replace("-", "").ToUpper()
        If Not Regex.IsMatch(c, "^[A-Z]{3}[UJZ][0-9]{7}$") Then Return False
        Const values As String = "0123456789A BCDEFGHIJK LMNOPQRSTU VWXYZ"
        Dim sum As Integer = 0
        For i As Integer = 0 To 9
            sum += values.IndexOf(c(i)) << i
        Next
        Return sum Mod 11 Mod 10 = values.IndexOf(c(10))
    End Function

#Region "Pallet grid"
    Private Sub DataGridView1_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DataGridView1.CellFormatting
        ' Cross-docked pallets are shaded.
        If e.RowIndex < 0 OrElse Not DataGridView1.Columns.Contains("IsCrossD") Then Return
        Dim v As Object = DataGridView1.Rows(e.RowIndex).Cells("IsCrossD").Value
        e.CellStyle.BackColor = If(Not IsDBNull(v) AndAlso CBool(v), Color.LightBlue, Color.White)
    End Sub

    Private Sub DataGridView1_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseDown
        If e.RowIndex < 0 Then Return
        rownumber = e.RowIndex
        Dim row As DataGridViewRow = DataGridView1.Rows(rownumber)
        lblID.Text = Convert.ToString(row.Cells("ID").Value)
        txtLotno.Text = Convert.ToString(row.Cells("Lot_No").Value)
        txtItemcode.Text = Convert.ToString(row.Cells("Item_Code").Value)
        If e.Button = MouseButtons.Right Then
            If Not row.Selected Then
                DataGridView1.ClearSelection()
                row.Selected = True
            End If
            TSTComment.Text = Convert.ToString(row.Cells("Comment").Value)
            CMSRightClick.Show(Me, Me.PointToClient(MousePosition))
        End If
    End Sub

    Private Sub CMEdit_Click(sender As Object, e As EventArgs) Handles CMEdit.Click
        If rownumber < 0 OrElse rownumber >= DataGridView1.Rows.Count Then Return
        Dim row As DataGridViewRow = DataGridView1.Rows(rownumber)
        Dim v = Function(col As String) Convert.ToString(row.Cells(col).Value)
        lblID.Text = v("ID")
        txtLotno.Text = v("Lot_No")
        txtItemcode.Text = v("Item_Code")
        txtItemName.Text = v("Item_Name")
        txtQty.Text = v("Qty")
        txtCQty.Text = v("Current_Qty")
        cmbDLocation.Text = v("Location")
        cmbBuilding.Text = v("Building")
        txtAisle.Text = v("Aisle")
        txtBay.Text = v("Bay")
        txtRack.Text = v("Rack")
        txtComment.Text = v("Comment")
        If IsDate(row.Cells("Expire_Date").Value) Then DTPickerEDate.Value = CDate(row.Cells("Expire_Date").Value)
        CheckBox1.Checked = False
        Panel1.Visible = True
    End Sub

    ''' <summary>
    ''' Saves the edit panel to the pallet, or with "apply to all" (CheckBox1) to every pallet of
    ''' the same lot in this receipt, quantities excepted.
    ''' </summary>
    Private Sub btnUpdate_Click(sender As Object, e As EventArgs) Handles btnUpdate.Click
        DBopen(False)
        strSQL = "UPDATE Inventory SET Item_Code = @Item_Code, Item_Name = @Item_Name, Location = @Location, Building = @Building, "
        strSQL += "Aisle = @Aisle, Bay = @Bay, Rack = @Rack, Expire_Date = @Expire_Date, Comment = @Comment"
        If CheckBox1.Checked Then
            strSQL += " WHERE Lot_No = @Lot_No AND Receive_ID = @Receive_ID"
        Else
            strSQL += ", Qty = @Qty, Current_Qty = @Current_Qty WHERE ID = @ID"
        End If
        cmd = New SqlCommand(strSQL, CONN)
        cmd.Parameters.AddWithValue("@Item_Code", txtItemcode.Text)
        cmd.Parameters.AddWithValue("@Item_Name", txtItemName.Text)
        cmd.Parameters.AddWithValue("@Location", cmbDLocation.Text)
        cmd.Parameters.AddWithValue("@Building", cmbBuilding.Text)
        cmd.Parameters.AddWithValue("@Aisle", txtAisle.Text)
        cmd.Parameters.AddWithValue("@Bay", txtBay.Text)
        cmd.Parameters.AddWithValue("@Rack", txtRack.Text)
        cmd.Parameters.AddWithValue("@Expire_Date", DTPickerEDate.Value.ToString("yyyy-MM-dd HH:mm:ss"))
        cmd.Parameters.AddWithValue("@Comment", txtComment.Text)
        cmd.Parameters.AddWithValue("@Lot_No", txtLotno.Text)
        cmd.Parameters.AddWithValue("@Receive_ID", CInt(Val(txtInboudNo.Text)))
        cmd.Parameters.AddWithValue("@Qty", Val(txtQty.Text))
        cmd.Parameters.AddWithValue("@Current_Qty", Val(txtCQty.Text))
        cmd.Parameters.AddWithValue("@ID", CInt(Val(lblID.Text)))
        cmd.ExecuteNonQuery()
        User_History(lblID.Text, "INBOUND", "ITEM EDIT - " & txtLotno.Text, txtInboudNo.Text, 0)
        Panel1.Visible = False
        RefreshInbound()
    End Sub

    Private Sub btnCancel1_Click(sender As Object, e As EventArgs) Handles btnCancel1.Click
        Panel1.Visible = False
    End Sub

    Private Sub CMDelete_Click(sender As Object, e As EventArgs) Handles CMDelete.Click
        If DataGridView1.SelectedRows.Count = 0 Then Return
        If MsgBox("ARE YOU SURE YOU WANT TO REMOVE " & DataGridView1.SelectedRows.Count & " PALLET(S)?", MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation, "DELETE") <> MsgBoxResult.Yes Then Return
        DBopen(False)
        For Each row As DataGridViewRow In DataGridView1.SelectedRows
            cmd = New SqlCommand("DELETE FROM Inventory WHERE ID = @ID AND Receive_ID = @Receive_ID", CONN)
            cmd.Parameters.AddWithValue("@ID", CInt(row.Cells("ID").Value))
            cmd.Parameters.AddWithValue("@Receive_ID", CInt(Val(txtInboudNo.Text)))
            cmd.ExecuteNonQuery()
            User_History(row.Cells("ID").Value, "INBOUND", "DELETE - " & Convert.ToString(row.Cells("Lot_No").Value), txtInboudNo.Text, 0)
        Next
        RefreshInbound()
    End Sub

    ''' <summary>Cross-docks every pallet of the receipt, or un-cross-docks them when all already are.</summary>
    Private Sub btnCrossD_Click(sender As Object, e As EventArgs) Handles btnCrossD.Click
        Dim allSet As Boolean = DataGridView1.Rows.Count > 0 AndAlso DataGridView1.Rows.Cast(Of DataGridViewRow)().All(
            Function(r) Not IsDBNull(r.Cells("IsCrossD").Value) AndAlso CBool(r.Cells("IsCrossD").Value))
        DBopen(False)
        cmd = New SqlCommand("UPDATE Inventory SET IsCrossD = @Val WHERE Receive_ID = @Receive_ID", CONN)
        cmd.Parameters.AddWithValue("@Val", If(allSet, 0, 1))
        cmd.Parameters.AddWithValue("@Receive_ID", CInt(Val(txtInboudNo.Text)))
        cmd.ExecuteNonQuery()
        RefreshInbound()
    End Sub

    ''' <summary>Adds the labelled pallets selected in DataGridView2 (unassigned stock) to this receipt.</summary>
    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        If Val(txtInboudNo.Text) = 0 Then
            MsgBox("PLEASE SAVE YOUR INBOUND FIRST.")
            Return
        End If
        DBopen(False)
        For Each row As DataGridViewRow In DataGridView2.SelectedRows
            strSQL = "UPDATE Inventory SET Receive_ID = @Receive_ID, Customer_ID = @Owner, Building = @Building, Last_Trans = @Trans, "
            strSQL += "Last_Trans_Date = @TransDate WHERE ID = @ID AND Receive_ID = 0"
            cmd = New SqlCommand(strSQL, CONN)
            cmd.Parameters.AddWithValue("@Receive_ID", CInt(Val(txtInboudNo.Text)))
            cmd.Parameters.AddWithValue("@Owner", cmbOwner.Text)
            cmd.Parameters.AddWithValue("@Building", Building())
            cmd.Parameters.AddWithValue("@Trans", "Received")
            cmd.Parameters.AddWithValue("@TransDate", Now.ToString("yyyy-MM-dd HH:mm:ss"))
            cmd.Parameters.AddWithValue("@ID", CInt(row.Cells("ID").Value))
            cmd.ExecuteNonQuery()
            User_History(row.Cells("ID").Value, "INBOUND", "ADD", txtInboudNo.Text, 0)
        Next
        ds2.Clear()
        RefreshInbound()
    End Sub

    ''' <summary>Lists unassigned stock (Receive_ID 0) whose lot starts with the search text.</summary>
    Private Sub btnRefresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click
        DBopen(False)
        ds2.Clear()
        sqladapter2 = New SqlDataAdapter("SELECT ID, Lot_No, Item_Code, Item_Name, Qty, Create_Date FROM Inventory WHERE Receive_ID = 0 AND Lot_No LIKE @Lot", CONN)
        sqladapter2.SelectCommand.Parameters.AddWithValue("@Lot", txtLotSearch.Text & "%")
        sqladapter2.Fill(ds2)
        DataGridView2.DataSource = ds2.Tables(0)
        DBClose()
    End Sub

    Private Sub txtLotSearch_KeyDown(sender As Object, e As KeyEventArgs) Handles txtLotSearch.KeyDown
        If e.KeyCode = Keys.Enter Then btnRefresh_Click(sender, e)
    End Sub

    Private Sub txtLotSearch_GotFocus(sender As Object, e As EventArgs) Handles txtLotSearch.GotFocus
        txtLotSearch.SelectAll()
    End Sub

    Private Sub Label10_Click(sender As Object, e As EventArgs) Handles Label10.Click
        txtCarrierNo.Focus()
        txtCarrierNo.SelectAll()
    End Sub

    ''' <summary>A carrier number that is a container number (saved as ISContainer) shows green.</summary>
    Private Sub txtCarrierNo_TextChanged(sender As Object, e As EventArgs) Handles txtCarrierNo.TextChanged
        txtCarrierNo.BackColor = If(IsBICContainer(txtCarrierNo.Text), Color.LightGreen, SystemColors.Window)
    End Sub

    Private Sub PanelChklist_MouseDown(sender As Object, e As MouseEventArgs) Handles PanelChklist.MouseDown
        If e.Button <> MouseButtons.Left Then Return
        ' Pressing within 10 px of the right or bottom edge resizes; elsewhere it drags.
        Dim nearRight As Boolean = e.X >= PanelChklist.Width - 10
        Dim nearBottom As Boolean = e.Y >= PanelChklist.Height - 10
        If nearRight OrElse nearBottom Then
            isResizingPanel = True
            resizeDir = If(nearRight AndAlso nearBottom, "NWSE", If(nearRight, "WE", "NS"))
        Else
            isDraggingPanel = True
            dragOffset = e.Location
        End If
    End Sub
#End Region

#Region "Attachments"
    ''' <summary>Cloud folder of the receipt's files: owner/receiving year/Inbound/pro/.</summary>
    Private Function AttachmentPrefix() As String
        Return $"{cmbOwner.Text.Trim()}/{DTPickerRDate.Value:yyyy}/Inbound/{txtInboudNo.Text}/"
    End Function

    Private Shared Function IsImageFile(fileName As String) As Boolean
        Return {".jpg", ".jpeg", ".png", ".bmp", ".gif"}.Contains(Path.GetExtension(fileName).ToLower())
    End Function

    ''' <summary>
    ''' Local copy of a blob: one temp folder per blob folder, named by the blob's own file name.
    ''' </summary>
    Private Function GetSafeTempPath(blobPath As String, fileName As String) As String
        blobPath = If(blobPath, "")
        Dim name As String = If(blobPath = "", fileName, Path.GetFileName(blobPath))
        Dim folder As String = Path.Combine(Path.GetTempPath(), "ZENMEZO_Inbound",
                                            RemoveUnsafePathChars(blobPath.Substring(0, blobPath.LastIndexOf("/") + 1).Replace("/", "_")))
        Directory.CreateDirectory(folder)
        Return Path.Combine(folder, RemoveUnsafePathChars(name))
    End Function

    ''' <summary>
    ''' Lists the receipt's cloud files; photos are fetched to their temp copies for the
    ''' thumbnails and the check-list preview.
    ''' </summary>
    Private Async Function RefreshAttachments() As Task
        lstAttachments.Items.Clear()
        lvAttachments.Items.Clear()
        ilThumbnails.Images.Clear()
        lblFileCount.Text = "0 Files"
        If Val(txtInboudNo.Text) = 0 Then Return
        Try
            Dim blobs As List(Of String) = Await AzureBlobHelper.ListFilesAsync(AttachmentPrefix())
            For Each blobName In blobs
                Dim fileName As String = Path.GetFileName(blobName)
                lstAttachments.Items.Add(New AttachmentItem(fileName, blobName))
                Dim lvi As ListViewItem = lvAttachments.Items.Add(fileName)
                lvi.Tag = blobName
                If IsImageFile(fileName) Then
                    Dim localPath As String = GetSafeTempPath(blobName, fileName)
                    Await AzureBlobHelper.DownloadFileAsync(blobName, localPath)
                    Using bmp As New Bitmap(localPath)
                        ilThumbnails.Images.Add(blobName, New Bitmap(bmp, ilThumbnails.ImageSize))
                    End Using
                    lvi.ImageKey = blobName
                End If
            Next
            lblFileCount.Text = blobs.Count & " Files"
            grpAttachments.Visible = True
        Catch ex As Exception
            lblFileCount.Text = "Cloud error: " & ex.Message
        End Try
    End Function

    Private Function SelectedAttachmentBlob() As String
        If lvAttachments.SelectedItems.Count > 0 Then Return Convert.ToString(lvAttachments.SelectedItems(0).Tag)
        Dim item As AttachmentItem = TryCast(lstAttachments.SelectedItem, AttachmentItem)
        Return If(item Is Nothing, "", item.FullBlobPath)
    End Function

    Private Async Function UploadAttachments(files As String()) As Task
        If Val(txtInboudNo.Text) = 0 Then
            MsgBox("Please save the Inbound record first.")
            Return
        End If
        Me.Cursor = Cursors.WaitCursor
        For Each filePath As String In files
            Try
                Await AzureBlobHelper.UploadFileAsync(filePath, AttachmentPrefix() & Path.GetFileName(filePath))
            Catch ex As Exception
                LogManager.SendLogAsync("InventorySystem", "Inbound_UploadDoc_Pro#" & txtInboudNo.Text, ex.Message, Username)
                MsgBox("Error uploading file '" & Path.GetFileName(filePath) & "': " & ex.Message)
            End Try
        Next
        Me.Cursor = Cursors.Default
        Await RefreshAttachments()
    End Function

    Private Async Sub Attachments_DragDrop(sender As Object, e As DragEventArgs) Handles lvAttachments.DragDrop, lstAttachments.DragDrop, Me.DragDrop
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then Await UploadAttachments(CType(e.Data.GetData(DataFormats.FileDrop), String()))
    End Sub

    Private Async Sub btnAttachFile_Click(sender As Object, e As EventArgs) Handles btnAttachFile.Click
        Using ofd As New OpenFileDialog With {.Multiselect = True, .Title = "Select files to attach"}
            If ofd.ShowDialog() = DialogResult.OK Then Await UploadAttachments(ofd.FileNames)
        End Using
    End Sub

    Private Async Sub btnRefreshAttachments_Click(sender As Object, e As EventArgs) Handles btnRefreshAttachments.Click
        Await RefreshAttachments()
    End Sub

    ''' <summary>Opens the selected attachment: photos in frmImagePreview, other files with their program.</summary>
    Private Async Sub btnOpenFile_Click(sender As Object, e As EventArgs) Handles btnOpenFile.Click, lvAttachments.DoubleClick, lstAttachments.DoubleClick
        Dim blobName As String = SelectedAttachmentBlob()
        If blobName = "" Then Return
        Dim localPath As String = GetSafeTempPath(blobName, Path.GetFileName(blobName))
        Try
            Me.Cursor = Cursors.WaitCursor
            Await AzureBlobHelper.DownloadFileAsync(blobName, localPath)
            Me.Cursor = Cursors.Default
            If IsImageFile(localPath) Then
                Using previewForm As New frmImagePreview(localPath)
                    previewForm.ShowDialog()
                End Using
            Else
                Process.Start(localPath)
            End If
        Catch ex As Exception
            MsgBox("Error opening file: " & ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Async Sub btnDownload_Click(sender As Object, e As EventArgs) Handles btnDownload.Click
        Dim blobName As String = SelectedAttachmentBlob()
        If blobName = "" Then
            MsgBox("Please select a file to download.")
            Return
        End If
        Using sfd As New SaveFileDialog With {.FileName = Path.GetFileName(blobName)}
            If sfd.ShowDialog() <> DialogResult.OK Then Return
            Try
                Await AzureBlobHelper.DownloadFileAsync(blobName, sfd.FileName)
            Catch ex As Exception
                MsgBox("Error downloading file: " & ex.Message)
            End Try
        End Using
    End Sub

    Private Async Sub btnDownloadAll_Click(sender As Object, e As EventArgs) Handles btnDownloadAll.Click
        Using fbd As New FolderBrowserDialog()
            If fbd.ShowDialog() <> DialogResult.OK Then Return
            Try
                Me.Cursor = Cursors.WaitCursor
                For Each item As AttachmentItem In lstAttachments.Items.OfType(Of AttachmentItem)().ToList()
                    Await AzureBlobHelper.DownloadFileAsync(item.FullBlobPath, Path.Combine(fbd.SelectedPath, item.FileName))
                Next
                MsgBox(lstAttachments.Items.Count & " file(s) downloaded to " & fbd.SelectedPath)
            Catch ex As Exception
                MsgBox("Error downloading files: " & ex.Message)
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End Using
    End Sub

    Private Async Sub tsmiDeleteFile_Click(sender As Object, e As EventArgs) Handles tsmiDeleteFile.Click
        Dim blobName As String = SelectedAttachmentBlob()
        If blobName = "" Then
            MsgBox("Please select a file to delete.")
            Return
        End If
        If MsgBox("Are you sure you want to delete '" & Path.GetFileName(blobName) & "' from Azure?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Return
        Try
            Await AzureBlobHelper.DeleteBlobAsync(blobName)
            Await RefreshAttachments()
        Catch ex As Exception
            MsgBox("Error deleting file: " & ex.Message)
        End Try
    End Sub

    Private Async Sub tsmiRenameFile_Click(sender As Object, e As EventArgs) Handles tsmiRenameFile.Click
        Dim oldBlob As String = SelectedAttachmentBlob()
        If oldBlob = "" Then Return
        Dim oldName As String = Path.GetFileName(oldBlob)
        Dim newName As String = InputBox("Enter new filename:", "Rename", oldName)
        ' Cancel gives "", which, like an unchanged name, does nothing.
        If String.IsNullOrWhiteSpace(newName) OrElse newName = oldName Then Return
        Try
            Await AzureBlobHelper.MoveFileAsync(oldBlob, oldBlob.Substring(0, oldBlob.LastIndexOf("/") + 1) & newName)
            Await RefreshAttachments()
        Catch ex As Exception
            MsgBox("Rename Failed: " & ex.Message)
        End Try
    End Sub

    Private Sub lvAttachments_KeyDown(sender As Object, e As KeyEventArgs) Handles lvAttachments.KeyDown
        If e.KeyCode = Keys.Delete Then tsmiDeleteFile_Click(sender, e)
        If e.KeyCode = Keys.F2 Then tsmiRenameFile_Click(sender, e)
    End Sub

    Private Sub pbPanelPreview_MouseDown(sender As Object, e As MouseEventArgs) Handles pbPanelPreview.MouseDown
        If e.Button <> MouseButtons.Left OrElse pbPanelPreview.Image Is Nothing Then Return
        isPreviewDragging = True
        previewDragStartScreen = MousePosition
        initialScrollPos = New Point(-pnlPreviewScroll.AutoScrollPosition.X, -pnlPreviewScroll.AutoScrollPosition.Y)
        pbPanelPreview.Cursor = Cursors.Hand
    End Sub

    ''' <summary>
    ''' Rotates the photo captured at MouseDown, saves it over its temp copy and uploads it over
    ''' its blob, then shows it again.
    ''' </summary>
    Private Async Sub RotateAndSaveImage(flipType As RotateFlipType, btn As Button)
        If rotateTargetImage Is Nothing OrElse rotateTargetLocalPath = "" Then Return
        isCurrentlyRotating = True
        btn.Enabled = False
        Try
            Using rotated As New Bitmap(rotateTargetImage)
                rotated.RotateFlip(flipType)
                Dim fmt As ImageFormat = ImageFormat.Jpeg
                Select Case Path.GetExtension(rotateTargetLocalPath).ToLower()
                    Case ".png" : fmt = ImageFormat.Png
                    Case ".bmp" : fmt = ImageFormat.Bmp
                    Case ".gif" : fmt = ImageFormat.Gif
                End Select
                rotated.Save(rotateTargetLocalPath, fmt)
            End Using
            If rotateTargetBlobPath <> "" Then Await AzureBlobHelper.UploadFileAsync(rotateTargetLocalPath, rotateTargetBlobPath)
            ShowCurrentPreviewPhoto()
        Catch ex As Exception
            MsgBox("Rotate failed: " & ex.Message)
        Finally
            isCurrentlyRotating = False
            btn.Enabled = True
        End Try
    End Sub

    ''' <summary>Finds a blob by file name: its folder and a read link valid for a week.</summary>
    Private Function GetAzureSearchRecord(fileName As String) As AzureSearchResponse
        Dim result As New AzureSearchResponse()
        Try
            Dim blobName As String = Task.Run(Function() AzureBlobHelper.ListFilesAsync()).Result.FirstOrDefault(
                Function(b) Path.GetFileName(b).Equals(fileName, StringComparison.OrdinalIgnoreCase))
            If blobName IsNot Nothing Then
                result.Content = New AzureSearchRecord With {
                    .BlobName = blobName,
                    .DirectoryPath = blobName.Substring(0, blobName.LastIndexOf("/") + 1),
                    .CurrentSharedFolder = Task.Run(Function() AzureBlobHelper.GetSasUrlAsync(blobName, 168)).Result}
            End If
        Catch ex As Exception
            LogManager.SendLogAsync("InventorySystem", "Inbound_AzureSearch", ex.Message, Username)
        End Try
        Return result
    End Function

    ''' <summary>True when the receipt's Receiving Detail is in cloud storage; otherwise says so.</summary>
    Private Function CheckReportLink(folder As String, proNo As Integer) As Boolean
        Dim prefix As String = $"{cmbOwner.Text.Trim()}/{DTPickerRDate.Value:yyyy}/{folder}/{proNo}/"
        Dim found As Boolean = False
        Try
            found = Task.Run(Function() AzureBlobHelper.ListFilesAsync(prefix)).Result.Any(
                Function(b) Path.GetFileName(b).StartsWith("ReceivingDetail", StringComparison.OrdinalIgnoreCase))
        Catch ex As Exception
        End Try
        If Not found Then MsgBox("No Receiving Detail found in Cloud Storage under " & prefix, MsgBoxStyle.Exclamation)
        Return found
    End Function

    ''' <summary>Offers the downloaded file for saving and shows where it went.</summary>
    Private Sub SA_AttFile(tempPath As String)
        Using sfd As New SaveFileDialog With {.FileName = Path.GetFileName(tempPath)}
            If sfd.ShowDialog() = DialogResult.OK Then
                File.Copy(tempPath, sfd.FileName, True)
                lblzipInfo.Text = "Saved: " & sfd.FileName
            Else
                lblzipInfo.Text = "Downloaded: " & tempPath
            End If
        End Using
        lblzipInfo.BackColor = Color.LightGreen
    End Sub
#End Region
End Class
