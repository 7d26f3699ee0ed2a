Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class frmOutboundSub

    ''' <summary>The print menu also e-mails the order with its cloud files; added once per form.</summary>
    Private Sub AddEmailMenuItem()
        If ContextMenuStrip1.Items.Contains(SendEmailToolStripMenuItem) Then Return
        ContextMenuStrip1.Items.Add(SendEmailToolStripMenuItem)
        AddHandler SendEmailToolStripMenuItem.Click, AddressOf btnSendEmail_Click
    End Sub

    Private Sub SetupAttachmentMenu()
        If cmsAttachments.Items.Contains(tsmiRenameFile) Then Return
        cmsAttachments.Items.Add(tsmiRenameFile)
        lstAttachments.ContextMenuStrip = cmsAttachments
    End Sub

    Private Function AttachmentFolder() As String
        Return String.Format("{0}/{1}/Outbound/{2}/", cmbOwner.Text, DTPickerShip.Value.ToString("yyyy"), txtOutboudNo.Text)
    End Function

    ''' <summary>Lists the file names in the order's cloud folder (owner/ship year/Outbound/pro).</summary>
    Private Async Sub RefreshAttachments()
        lstAttachments.Items.Clear()
        lblAttachmentCount.Text = "Attachments: 0"
        If txtOutboudNo.Text = "" OrElse txtOutboudNo.Text = "0" Then Return
        lstAttachments.Items.Add("Loading...")
        Dim files As New List(Of String)
        Try
            files = Await AzureBlobHelper.ListBlobsAsync(AttachmentFolder())
        Catch ex As Exception
            Debug.WriteLine("RefreshAttachments Error: " & ex.Message)
        End Try
        lstAttachments.Items.Clear()
        For Each f In files
            lstAttachments.Items.Add(IO.Path.GetFileName(f))
        Next
        If files.Count = 0 Then lstAttachments.Items.Add("(No files)")
        lblAttachmentCount.Text = "Attachments: " & files.Count
    End Sub

    Private Async Sub btnDownloadAll_Click(sender As Object, e As EventArgs) Handles btnDownloadAll.Click
        Dim names = lstAttachments.Items.Cast(Of Object).Select(Function(o) o.ToString()).Where(Function(s) s <> "(No files)" AndAlso s <> "Loading...").ToList()
        If names.Count = 0 Then
            MsgBox("No files to download.")
            Return
        End If
        Dim fbd As New FolderBrowserDialog()
        If fbd.ShowDialog() <> DialogResult.OK Then Return
        Me.Cursor = Cursors.WaitCursor
        Try
            For Each fileName In names
                Await AzureBlobHelper.DownloadBlobAsync(AttachmentFolder() & fileName, IO.Path.Combine(fbd.SelectedPath, fileName))
            Next
            Process.Start(fbd.SelectedPath)
        Catch ex As Exception
            MsgBox("Error downloading files: " & ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub lstAttachments_DragEnter(sender As Object, e As DragEventArgs) Handles lstAttachments.DragEnter
        e.Effect = If(e.Data.GetDataPresent(DataFormats.FileDrop), DragDropEffects.Copy, DragDropEffects.None)
    End Sub

    ''' <summary>A file, not a folder marker or an Office lock file.</summary>
    Private Function IsAttachmentFile(blobName As String) As Boolean
        Dim name As String = IO.Path.GetFileName(blobName)
        Return IO.Path.GetExtension(name) <> "" AndAlso Not name.StartsWith("~$")
    End Function

    ''' <summary>PDFs (the shipping documents) are sent alone when the order has any.</summary>
    Private Function IsPreferredAttachment(blobName As String) As Boolean
        Return blobName.ToLower().EndsWith(".pdf")
    End Function

    ''' <summary>Recipient, subject and body from the owner's outbound e-mail settings (Email_Out overrides Email).</summary>
    Private Sub PrepareOutboundEmailForm(emailForm As frmEmail)
        Dim custEmail As String = ""
        Dim shipDate As String = DTPickerShip.Value.ToString("yyyy-MM-dd")
        Dim emailBody As String = "Hello," & vbCrLf & vbCrLf & "Please find attached the Shipping Detail on " & shipDate & "." & vbCrLf & vbCrLf & "Thank you," & vbCrLf & vbCrLf & "BrariLin Storage"
        Dim emailSubject As String = "Shipping Detail " & shipDate
        DBopen(False)
        Using cmdMail As New SqlCommand("SELECT Email, EmailTemplate_Out, EmailSubject_Out, Email_Out FROM TSCustomer WHERE CCode = @CCode", CONN)
            cmdMail.Parameters.AddWithValue("@CCode", cmbOwner.Text)
            Using reader As SqlDataReader = cmdMail.ExecuteReader()
                If reader.Read() Then
                    Dim fill = Function(t As String) t.Replace("{ProNumber}", txtOutboudNo.Text).Replace("{PONumber}", txtPoNo.Text).Replace("{Date}", shipDate)
                    If Not IsDBNull(reader("Email")) Then custEmail = reader("Email").ToString()
                    If Not String.IsNullOrWhiteSpace(reader("Email_Out").ToString()) Then custEmail = reader("Email_Out").ToString()
                    If Not String.IsNullOrWhiteSpace(reader("EmailTemplate_Out").ToString()) Then emailBody = fill(reader("EmailTemplate_Out").ToString())
                    If Not String.IsNullOrWhiteSpace(reader("EmailSubject_Out").ToString()) Then emailSubject = fill(reader("EmailSubject_Out").ToString())
                End If
            End Using
        End Using
        DBClose()
        emailForm.SetEmailData(custEmail, emailSubject, emailBody)
    End Sub

    ''' <summary>
    ''' Runs on its own thread after a post: exports the shipping detail (TSOutbound_byEnter) to PDF
    ''' and uploads it to the order's cloud folder. Errors are only logged.
    ''' </summary>
    Private Sub Generatefile(proNo As Integer, owner As String)
        Dim rpt As New ReportDocument()
        Try
            Dim shipDate As Date = Now, poNo As String = "", carrierNo As String = ""
            Using con As New SqlConnection(My.Settings.TORTEVANConnectionString), c As New SqlCommand("SELECT Ship_Date, PONumber, Carrier_No FROM Shipping WHERE Pronumber = @Pronumber", con)
                c.Parameters.AddWithValue("@Pronumber", proNo)
                con.Open()
                Using r = c.ExecuteReader()
                    If r.Read() Then
                        shipDate = r("Ship_Date")
                        poNo = r("PONumber").ToString()
                        carrierNo = r("Carrier_No").ToString()
                    End If
                End Using
            End Using

            rpt.Load(IO.Path.Combine(My.Application.Info.DirectoryPath, "Report", "TSOutbound_byEnter.rpt"))
            rpt.SetParameterValue("ShippingID", proNo)
            ' Same name as the OUTBOUND menu's PDF.
            Dim fileName As String = "ShippingDetail_" & owner & "_" & Format(shipDate, "yyyyMMdd") & If(poNo = "", "", "_(" & poNo & ")") & If(carrierNo = "", "", "_" & carrierNo) & ".pdf"
            Dim fullPath As String = IO.Path.Combine(IO.Path.GetTempPath(), fileName)
            Dim exportOp As New DiskFileDestinationOptions()
            exportOp.DiskFileName = fullPath
            With rpt.ExportOptions
                .ExportDestinationType = ExportDestinationType.DiskFile
                .ExportFormatType = ExportFormatType.PortableDocFormat
                .DestinationOptions = exportOp
            End With
            rpt.Export()

            AzureBlobHelper.UploadFileAsync(fullPath, String.Format("{0}/{1}/Outbound/{2}/{3}", owner, shipDate.ToString("yyyy"), proNo, fileName)).Wait()
        Catch ex As Exception
            LogManager.SendLogAsync("InventorySystem", "Outbound_Generatefile_Pro#" & proNo, ex.Message, Username)
        Finally
            rpt.Close()
            rpt.Dispose()
        End Try
    End Sub

    ''' <summary>False when the order is on an invoice and the user does not go on.</summary>
    Private Function InvoiceLockCleared() As Boolean
        If txtOutboudNo.Text = "0" Then Return True
        Dim invoiceNum As String = New DatabaseManager().GetShippingInvoiceLock(txtOutboudNo.Text)
        If invoiceNum = "" Then Return True
        Return MessageBox.Show("⚠ This Shipping record is included in Invoice #" & invoiceNum & "." & vbCrLf & vbCrLf & "Modifying it may cause data inconsistency. Continue anyway?",
                               "Invoice Locked", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = DialogResult.Yes
    End Function

#Region "Order lines"
    Private Sub btnAddItem_Click(sender As Object, e As EventArgs) Handles btnAddItem.Click
        Panel1.Visible = Not Panel1.Visible
        If Panel1.Visible Then
            Panel1.BringToFront()
            txtItemcode.Select()
        End If
    End Sub

    Private Sub btnHide_Click(sender As Object, e As EventArgs) Handles btnHide.Click
        Panel1.Visible = False
    End Sub

    Private Sub btnCCancel_Click(sender As Object, e As EventArgs) Handles btnCCancel.Click
        Panel2.Visible = False
    End Sub

    Private Sub txtItemcode_GotFocus(sender As Object, e As EventArgs) Handles txtItemcode.GotFocus
        txtItemcode.SelectAll()
    End Sub

    ''' <summary>Lists in DataGridView2 (ds2) the owner's lots with stock on hand that match the filter, oldest first.</summary>
    Private Sub SearchStock(filter As String, value As String)
        DBopen(False)
        ds2.Clear()
        strSQL = "SELECT ID, Item_Name, LOT_No, LOT_Ext, Item_Code, Current_Qty, Location, Building, Aisle, Bay, Received_Date, Customer_ID FROM Inventory "
        strSQL += "WHERE Customer_ID = @Owner AND Current_Qty > 0 AND " & filter & " ORDER BY Received_Date, LOT_No, LOT_Ext"
        sqladapter2 = New SqlDataAdapter(strSQL, CONN)
        sqladapter2.SelectCommand.Parameters.AddWithValue("@Owner", cmbOwner.Text)
        sqladapter2.SelectCommand.Parameters.AddWithValue("@Value", value)
        sqladapter2.Fill(ds2)
        DataGridView2.DataSource = ds2.Tables(0)
        DBClose()
    End Sub

    Private Sub txtItemcode_KeyDown(sender As Object, e As KeyEventArgs) Handles txtItemcode.KeyDown
        If e.KeyCode = Keys.Enter AndAlso txtItemcode.Text <> "" Then
            txtItemcode.Text = UCase(txtItemcode.Text)
            SearchStock("Item_Code = @Value", txtItemcode.Text)
        End If
    End Sub

    Private Sub txtLotSearch_KeyDown(sender As Object, e As KeyEventArgs) Handles txtLotSearch.KeyDown
        If e.KeyCode = Keys.Enter AndAlso txtLotSearch.Text <> "" Then SearchStock("LOT_No LIKE '%' + @Value + '%'", txtLotSearch.Text)
    End Sub

    ' Cross-docked stock of the owner (Inventory.IsCrossD).
    Private Sub btnCross_Click(sender As Object, e As EventArgs) Handles btnCross.Click
        SearchStock("IsCrossD = 1", "")
    End Sub

    Private Sub DataGridView2_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridView2.SelectionChanged
        Dim qty As Double = 0
        For Each row As DataGridViewRow In DataGridView2.SelectedRows
            qty += Val(Convert.ToString(row.Cells("Current_Qty").Value))
        Next
        lblCount.Text = DataGridView2.SelectedRows.Count
        lblSQty.Text = qty
    End Sub

    ''' <summary>A right click opens Panel2 to pick part of that lot (txtCQty, Enter).</summary>
    Private Sub DataGridView2_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView2.CellMouseDown
        If e.Button = MouseButtons.Right AndAlso e.RowIndex > -1 Then
            Dim row As DataGridViewRow = DataGridView2.Rows(e.RowIndex)
            lblCID.Text = row.Cells("ID").Value.ToString()
            lblCName.Text = row.Cells("Customer_ID").Value.ToString()
            lblCCode.Text = row.Cells("Item_Code").Value.ToString()
            lblCLot.Text = row.Cells("LOT_No").Value.ToString()
            lblCExt.Text = row.Cells("LOT_Ext").Value.ToString()
            lblCQty.Text = row.Cells("Current_Qty").Value.ToString()
            txtCQty.Text = ""
            Panel2.Visible = True
            Panel2.BringToFront()
            txtCQty.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Adds the selected lots whole (ordered = picked = stock on hand) and reserves them. After a
    ''' merge (CMFill, lblShipItemID) the first lot fills that order line instead of a new one.
    ''' </summary>
    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        If DataGridView2.SelectedRows.Count = 0 OrElse Not InvoiceLockCleared() Then Exit Sub
        DBopen(False)
        For Each row In DataGridView2.SelectedRows.Cast(Of DataGridViewRow).OrderBy(Function(r) r.Index)
            Dim qty As Double = row.Cells("Current_Qty").Value
            If lblShipItemID.Text <> "" Then
                cmd = New SqlCommand("UPDATE Ship_Item SET Inventory_ID = @Inventory_ID, QTY = @QTY, Lot_Num = @Lot_Num, Lot_Ext = @Lot_Ext, Last_ModBy = @User, Last_Mod = @Now WHERE ID = @ID", CONN)
                cmd.Parameters.AddWithValue("@ID", lblShipItemID.Text)
                lblShipItemID.Text = ""
            Else
                strSQL = "INSERT INTO Ship_Item (Pronumber, Inventory_ID, Owner, QTY_ORDER, QTY, Item_Code, Lot_Num, Lot_Ext, Pallets, Enter_By, TimeStamp, Last_ModBy, Last_Mod) "
                strSQL += "VALUES (@Pronumber, @Inventory_ID, @Owner, @QTY, @QTY, @Item_Code, @Lot_Num, @Lot_Ext, 1, @User, @Now, @User, @Now)"
                cmd = New SqlCommand(strSQL, CONN)
                cmd.Parameters.AddWithValue("@Pronumber", txtOutboudNo.Text)
                cmd.Parameters.AddWithValue("@Owner", row.Cells("Customer_ID").Value.ToString())
                cmd.Parameters.AddWithValue("@Item_Code", row.Cells("Item_Code").Value.ToString())
            End If
            cmd.Parameters.AddWithValue("@Inventory_ID", row.Cells("ID").Value)
            cmd.Parameters.AddWithValue("@QTY", qty)
            cmd.Parameters.AddWithValue("@Lot_Num", row.Cells("LOT_No").Value.ToString())
            cmd.Parameters.AddWithValue("@Lot_Ext", row.Cells("LOT_Ext").Value.ToString())
            cmd.Parameters.AddWithValue("@User", Username)
            cmd.Parameters.AddWithValue("@Now", Now)
            cmd.ExecuteNonQuery()

            cmd = New SqlCommand("UPDATE Inventory SET Reserve_Qty = Reserve_Qty + @CQty, Current_Qty = Current_QTY - @CQty, SShip_ID = @SShip_ID WHERE ID = @ID ", CONN)
            cmd.Parameters.AddWithValue("@CQty", qty)
            cmd.Parameters.AddWithValue("@SShip_ID", txtOutboudNo.Text)
            cmd.Parameters.AddWithValue("@ID", row.Cells("ID").Value)
            cmd.ExecuteNonQuery()
            User_History(row.Cells("ID").Value, "OUTBOUND", "ADD-" & row.Cells("LOT_No").Value.ToString() & "- " & qty, Nothing, txtOutboudNo.Text)
        Next
        ds2.Clear()
        RefreshOutbound()
    End Sub

    Private Sub DataGridView1_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseDown
        rownumber = e.RowIndex
        If e.Button = MouseButtons.Right AndAlso e.RowIndex > -1 Then
            If Not DataGridView1.Rows(e.RowIndex).Selected Then
                DataGridView1.ClearSelection()
                DataGridView1.Rows(e.RowIndex).Selected = True
            End If
            CMSRightClick.Show(Cursor.Position)
        End If
    End Sub

    ''' <summary>Deletes the selected lines; a picked line's quantity goes back from reserve to stock, as in CMFill.</summary>
    Private Sub CMDelete_Click(sender As Object, e As EventArgs) Handles CMDelete.Click
        If DataGridView1.SelectedRows.Count = 0 OrElse Not InvoiceLockCleared() Then Exit Sub
        If MsgBox("DELETE " & DataGridView1.SelectedRows.Count & " SELECTED LINE(S)?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub
        DBopen(False)
        For Each row As DataGridViewRow In DataGridView1.SelectedRows
            ' Cell 5 is the picked Qty, cell 7 the Inventory ID and cell 8 the Ship_Item ID.
            Dim invID As Integer = Val(row.Cells(7).Value.ToString())
            Dim qty As Double = Val(row.Cells(5).Value.ToString())
            If invID <> 0 AndAlso qty > 0 Then
                cmd = New SqlCommand("UPDATE Inventory SET Current_Qty = Current_Qty + @Qty, Reserve_Qty = Reserve_Qty - @Qty, SShip_ID = 0 WHERE ID = @ID", CONN)
                cmd.Parameters.AddWithValue("@Qty", qty)
                cmd.Parameters.AddWithValue("@ID", invID)
                cmd.ExecuteNonQuery()
            End If
            cmd = New SqlCommand("DELETE FROM Ship_Item WHERE ID = @ID", CONN)
            cmd.Parameters.AddWithValue("@ID", Val(row.Cells(8).Value.ToString()))
            cmd.ExecuteNonQuery()
            User_History(invID, "OUTBOUND", "DELETE - " & qty, Nothing, txtOutboudNo.Text)
        Next
        RefreshOutbound()
    End Sub
#End Region

#Region "Notes"
    Private Sub btnNote_Click(sender As Object, e As EventArgs) Handles btnNote.Click
        ds3.Clear()
        DBopen(False)
        sqladapter = New SqlDataAdapter("SELECT Note FROM Note WHERE Type = 'Outbound' ", CONN)
        sqladapter.Fill(ds3)
        DBClose()
        DataGridView3.DataSource = ds3.Tables(0)
        DataGridView3.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        PanNote.Visible = True
        PanNote.BringToFront()
    End Sub

    Private Sub btnNoteAdd_Click(sender As Object, e As EventArgs) Handles btnNoteAdd.Click
        Dim ICF As New frmNote
        ICF.MdiParent = frmMain
        ICF.Show()
    End Sub

    Private Sub DataGridView3_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView3.CellMouseDoubleClick
        If e.RowIndex < 0 Then Return
        RtxtComments.Text = DataGridView3.Rows(e.RowIndex).Cells(0).Value
    End Sub

    ' The comments are saved with the order (btnSave); this closes the panel.
    Private Sub btnPHide_Click(sender As Object, e As EventArgs) Handles btnPHide.Click
        PanNote.Visible = False
    End Sub
#End Region
    ''' <summary>The header fields LoadRecord shows, read on CONN after the status; a NULL column leaves the field at its default.</summary>
    Private Sub ReadShippingHeader(ByRef rec As ShippingRecord, pNum As String)
        Using cmd As New SqlClient.SqlCommand("SELECT * FROM Shipping WHERE Pronumber = @Pronumber", CONN)
            cmd.Parameters.AddWithValue("@Pronumber", pNum)
            Using reader = cmd.ExecuteReader()
                If Not reader.Read() Then Return
                Dim v = Function(n As String) If(IsDBNull(reader(n)), Nothing, reader(n))
                rec.Owner = v("Owner") : rec.Consignee = v("Consignee") : rec.Payor = v("Payor") : rec.Carrier = v("Carrier")
                rec.PoNumber = v("PONumber") : rec.Owner_No = v("Owner_No") : rec.Carrier_no = v("Carrier_No") : rec.Temperature = v("Temperature")
                rec.Comments = v("Comments") : rec.Last_Modby = v("Last_Modby") : rec.Release_Num = v("Release_Num")
                rec.Ship_Date = v("Ship_Date") : rec.Pickdate = v("Pickdate") : rec.Cross_Dock = v("Cross_Dock") : rec.IsUrgent = v("IsUrgent")
                rec.IsCancel = v("IsCancel") : rec.NofRpallet = v("NofRpallet") : rec.NofCpallet = v("NofCpallet") : rec.NofCase = v("NofCase")
                rec.LabourHr = v("LabourHr") : rec.CancelCharge = v("CancelCharge")
            End Using
        End Using
    End Sub
End Class
