' Loads, displays and manages the attachments of one outbound shipping record on a Windows form.
' On load, the header-record and grid-data fetches start as tasks before the combo boxes are
' bound. They are handed to LoadRecord, which is awaited only after every combo has its list, so
' record text is written into combos that already hold their entries. Each attachment handler
' (upload, drag-drop, delete, open, rename) builds the blob name
' owner/ship-year/Outbound/number/file from the owner combo text, the ship date picker and the
' number box, and most of them call RefreshAttachments when done. The email path searches up to
' three year folders for the record's blobs, narrows them by file type and downloads them into a
' temp folder as attachments on a separate email form.
Partial Public Class frmOutboundSub
    Inherits System.Windows.Forms.Form

    Private Async Sub frmOutboundSub_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ApplyCustomFormatToAllDatePickers(Me, "yyyy-MM-dd")

        Try
            Dim dtTemp As DataTable = Nothing ' For cmbTemp
            Dim dtOwner As DataTable = Nothing
            Dim dtConsign As DataTable = Nothing
            Dim dtPayor As DataTable = Nothing
            Dim dtCarrier As DataTable = Nothing
            Dim taskTemp As Task(Of DataTable) = Nothing
            Dim taskOwner As Task(Of DataTable) = Nothing
            Dim taskConsign As Task(Of DataTable) = Nothing
            Dim taskPayor As Task(Of DataTable) = Nothing
            Dim taskCarrier As Task(Of DataTable) = Nothing
            ' Both tasks stay Nothing when ProNumber is 0, and LoadRecord then takes its
            ' new-record branch without awaiting anything. For a nonzero number, LoadRecord starts
            ' its own fetches only for tasks still left Nothing here.
            Dim shippingTask As Task(Of ShippingRecord?) = Nothing
            Dim gridDataTask As Task(Of DataTable) = Nothing

            ' --- Optimization: Parallel Loading of Master Data ---
            If ProNumber <> 0 Then
                txtOutboudNo.Text = CStr(ProNumber)

                ' Start grabbing the main record (shared call) immediately
                shippingTask = GetShippingRecordAsync(CStr(ProNumber))

                ' Start the background download for the grid data immediately - New Edit Code 5.03
                gridDataTask = GetGridDataAsync(CStr(ProNumber)) ' New Edit Code 5.03
            End If

            ' Bind ComboBoxes
            ' CHECK CACHE FIRST
            If OutboundDataCache.IsCacheLoaded Then
                ' Assign from Cache
                dtTemp = OutboundDataCache.dtTemp
                dtOwner = OutboundDataCache.dtOwner
                dtConsign = OutboundDataCache.dtConsign
                dtPayor = OutboundDataCache.dtPayor
                dtCarrier = OutboundDataCache.dtCarrier
            Else
                ' FALLBACK: Load from Database
                ' 1. Fire ALL queries at once
                taskTemp = GetDataAsync("SELECT Temperature from LSTemperature")
                ' One query returns every customer with its CType, and the four role lists below
                ' are cut from this single table in memory.
                Dim taskCustomers = GetDataAsync("SELECT CCode, CName, CType FROM TSCustomer ORDER BY CCode")

                ' 2. Wait for ALL to finish at once
                Await Task.WhenAll(Of DataTable)(taskTemp, taskCustomers)

                ' 3. Read results
                ' Temperature
                dtTemp = taskTemp.Result

                ' Customers - DIFFERENT DIMENSION
                ' We split them from the result in memory (much faster than 3 separate DB calls)
                Dim dtCustomers As DataTable = taskCustomers.Result

                Dim dvOwner As New DataView(dtCustomers)
                ' LIKE with wildcards on both sides matches the letter anywhere in CType, so a
                ' customer whose CType is "OR" passes both the owner and consignee filters and
                ' appears in both combos. ToTable(False, ...) keeps duplicate rows and copies only
                ' the CCode and CName columns into the new table.
                dvOwner.RowFilter = "CType LIKE '%O%'"
                dtOwner = dvOwner.ToTable(False, "CCode", "CName")

                Dim dvConsign As New DataView(dtCustomers)
                dvConsign.RowFilter = "CType LIKE '%R%'"
                dtConsign = dvConsign.ToTable(False, "CCode", "CName")

                Dim dvPayor As New DataView(dtCustomers)
                dvPayor.RowFilter = "CType LIKE '%P%'"
                dtPayor = dvPayor.ToTable(False, "CCode", "CName")

                Dim dvCarrier As New DataView(dtCustomers)
                dvCarrier.RowFilter = "CType LIKE '%C%'"
                dtCarrier = dvCarrier.ToTable(False, "CCode", "CName")
            End If

            ' Apply Data Sources (Common for both Cache and DB paths)
            cmbTemp.DisplayMember = "Temperature" : cmbTemp.ValueMember = "Temperature"
            ' Display and value use the same column, so SelectedValue and the shown text are the
            ' same code.
            cmbTemp.DataSource = dtTemp

            cmbOwner.DisplayMember = "CCode" : cmbOwner.ValueMember = "CCode"
            cmbOwner.DataSource = dtOwner

            cmbConsign.DisplayMember = "CCode" : cmbConsign.ValueMember = "CCode"
            cmbConsign.DataSource = dtConsign

            cmbPayor.DisplayMember = "CCode" : cmbPayor.ValueMember = "CCode"
            cmbPayor.DataSource = dtPayor

            cmbCarrier.DisplayMember = "CCode" : cmbCarrier.ValueMember = "CCode"
            cmbCarrier.DataSource = dtCarrier

            ' Load the record, passing the pre-started tasks
            Await LoadRecord(ProNumber, shippingTask, gridDataTask, sender, e)

        Catch ex As Exception
            ' Errors from LoadRecord are caught inside it, so this Catch mainly sees failures from
            ' the date picker setup, the cache, the customer queries or the binding.
            MsgBox("Error loading data: " & ex.Message)
        End Try

        ' These run whether or not loading failed, and only after LoadRecord has finished, so
        ' lblStatus already holds the loaded status or "NEW".
        CheckStatus()
        AddEmailMenuItem()
        SetupAttachmentMenu()
        cmbOwner.Select()
    End Sub

    ''' <summary>
    ''' Loads the header and the grid data of an Outbound record, using the tasks already started by the caller when given.
    ''' </summary>
    Private Async Function LoadRecord(ByVal proNo As Integer,
                                      Optional ByVal shippingTask As Task(Of ShippingRecord?) = Nothing,
                                      Optional ByVal gridDataTask As Task(Of DataTable) = Nothing,
                                      Optional ByVal sender As Object = Nothing,
                                      Optional ByVal e As EventArgs = Nothing) As Task
        Try
            ' Zero marks a new, unsaved record: the boxes are cleared, the number box shows "0",
            ' adding items is disabled, and nothing is fetched.
            If proNo = 0 Then
                ClearBoxes(Me)
                txtOutboudNo.Text = CStr(proNo)
                lblStatus.Text = "NEW"
                btnAddItem.Enabled = False
                cmbOwner.Focus()
                Return
            End If

            txtOutboudNo.Text = CStr(proNo)

            ' Any fetch not pre-started by the caller is started here, and both are started before
            ' either is awaited, so they run together.
            If shippingTask Is Nothing Then shippingTask = GetShippingRecordAsync(CStr(proNo))
            If gridDataTask Is Nothing Then gridDataTask = GetGridDataAsync(CStr(proNo))

            ' The result is a nullable structure. When no header is found, the fields keep
            ' whatever they held before, but the grid is still loaded below.
            Dim shipRecord As ShippingRecord? = Await shippingTask

            If shipRecord.HasValue Then
                Dim rec As ShippingRecord = shipRecord.Value
                ' Only the owner code is right-trimmed. The other values are assigned as stored.
                cmbOwner.Text = RTrim(rec.Owner)
                cmbConsign.Text = rec.Consignee
                cmbPayor.Text = rec.Payor
                txtPoNo.Text = rec.PoNumber
                txtShipperNo.Text = rec.Owner_No
                txtCarrierNo.Text = rec.Carrier_no
                DTPickerShip.Value = rec.Ship_Date
                DTPickerPick.Value = rec.Pickdate
                cmbTemp.Text = rec.Temperature
                cmbCarrier.Text = rec.Carrier
                lblStatus.Text = rec.Status
                RtxtComments.Text = rec.Comments
                CkbCrossD.Checked = rec.Cross_Dock
                lblUser.Text = rec.Last_Modby
                txtNofRPallet.Text = rec.NofRpallet
                txtNofCPallet.Text = rec.NofCpallet
                lblOnline_No.Text = rec.Release_Num
                chkUrgent.Checked = rec.IsUrgent
                txtCasePick.Text = rec.NofCase
                txtLabourhr.Text = rec.LabourHr
                chkCancel.Checked = rec.IsCancel
                txtCancel.Text = rec.CancelCharge

                ' The Leave handlers are replayed only when a sender is passed, as the form load
                ' does. A call without a sender sets the combo text but skips whatever those
                ' handlers do.
                If sender IsNot Nothing Then
                    cmbOwner_Leave(sender, e)
                    cmbConsign_Leave(sender, e)
                    cmbPayor_Leave(sender, e)
                    cmbCarrier_Leave(sender, e)
                End If
            End If

            ' The grid is awaited after the header fields are filled, so the header shows first,
            ' and the grid loads whether or not a header was found.
            Dim dtGrid As DataTable = Await gridDataTask
            ProcessGridData(dtGrid)
            RefreshAttachments()

        Catch ex As Exception
            ' Errors stop here, going to debug output and a message to the user; the caller's Catch never sees them.
            Debug.WriteLine("LoadRecord Error: " & ex.Message)
            MsgBox("Error loading data: " & ex.Message)
        End Try
    End Function

    Private Async Sub btnUploadDoc_Click(sender As Object, e As EventArgs) Handles btnUploadDoc.Click

        ' An empty box or "0" means the record has not been saved yet, so there is no number to
        ' place files under.
        If txtOutboudNo.Text = "" OrElse txtOutboudNo.Text = "0" Then
            MsgBox("Please save the Outbound record first.")
            Return
        End If

        Dim ofd As New OpenFileDialog()
        ofd.Multiselect = True
        ofd.Title = "Select files to attach"

        If ofd.ShowDialog() = DialogResult.OK Then
            ' The button stays disabled for the whole batch, which blocks a second click while
            ' uploads are awaited.
            btnUploadDoc.Enabled = False

            ' Owner, year and number are read once before the loop, so every file in one selection
            ' goes to the same folder even if the form changes during the awaits.
            Dim owner As String = cmbOwner.Text
            Dim year As String = DTPickerShip.Value.ToString("yyyy")
            Dim proNo As String = txtOutboudNo.Text

            For Each filePath As String In ofd.FileNames
                Dim fileName As String = IO.Path.GetFileName(filePath)
                ' For example, owner "ABC", number "1234" and file "bol.pdf" give "ABC/<ship
                ' year>/Outbound/1234/bol.pdf". A file with the same name in that folder maps to
                ' the same blob name.
                Dim blobName As String = String.Format("{0}/{1}/Outbound/{2}/{3}", owner, year, proNo, fileName)

                ' Each file has its own Try, so a failed upload is logged and reported, and the
                ' loop continues with the rest.
                Try
                    Await AzureBlobHelper.UploadFileAsync(filePath, blobName)
                Catch ex As Exception
                    LogManager.SendLogAsync("InventorySystem", "Outbound_UploadDoc_Pro#" & proNo, ex.Message, Username)
                    MsgBox("Error uploading file '" & fileName & "': " & ex.Message)
                End Try
            Next

            btnUploadDoc.Enabled = True
            RefreshAttachments()
        End If
    End Sub

    Private Async Sub btnDeleteFile_Click(sender As Object, e As EventArgs) Handles btnDeleteFile.Click

        ' "(No files)" and "Loading..." are placeholder entries, not blobs, so they are rejected
        ' like an empty selection.
        If lstAttachments.SelectedItem Is Nothing OrElse lstAttachments.SelectedItem.ToString() = "(No files)" OrElse lstAttachments.SelectedItem.ToString() = "Loading..." Then
            MsgBox("Please select a file to delete.")
            Return
        End If

        Dim fileName As String = lstAttachments.SelectedItem.ToString()

        If MsgBox("Are you sure you want to delete '" & fileName & "' from Azure?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            btnDeleteFile.Enabled = False

            Try
                Dim owner As String = cmbOwner.Text
                Dim year As String = DTPickerShip.Value.ToString("yyyy")
                ' The path is rebuilt from the current owner text and ship date, so it must match
                ' the folder the file was listed from.
                Dim blobName As String = String.Format("{0}/{1}/Outbound/{2}/{3}", owner, year, txtOutboudNo.Text, fileName)

                Await AzureBlobHelper.DeleteBlobAsync(blobName)
                MsgBox("File deleted.")
                RefreshAttachments()
            Catch ex As Exception
                LogManager.SendLogAsync("InventorySystem", "Outbound_DeleteFile_Pro#" & txtOutboudNo.Text, ex.Message, Username)
                MsgBox("Error deleting file: " & ex.Message)
            End Try

            ' Skipped when the user answers No, since the button was never disabled in that case.
            btnDeleteFile.Enabled = True
        End If
    End Sub

    Private Async Sub lstAttachments_DoubleClick(sender As Object, e As EventArgs) Handles lstAttachments.DoubleClick

        If lstAttachments.SelectedItem Is Nothing OrElse lstAttachments.SelectedItem.ToString() = "(No files)" OrElse lstAttachments.SelectedItem.ToString() = "Loading..." Then
            Return
        End If

        Dim fileName As String = lstAttachments.SelectedItem.ToString()
        Dim owner As String = cmbOwner.Text
        Dim year As String = DTPickerShip.Value.ToString("yyyy")
        Dim blobName As String = String.Format("{0}/{1}/Outbound/{2}/{3}", owner, year, txtOutboudNo.Text, fileName)
        ' The file is saved directly in the temp folder under its own name, so opening a
        ' same-named attachment from another record reuses that path.
        Dim localPath As String = IO.Path.Combine(IO.Path.GetTempPath(), fileName)

        Try
            Me.Cursor = Cursors.WaitCursor
            Await AzureBlobHelper.DownloadBlobAsync(blobName, localPath)
            ' Process.Start opens the downloaded file with the application associated with its
            ' extension.
            Process.Start(localPath)
        Catch ex As Exception
            MsgBox("Error opening file: " & ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Async Sub lstAttachments_DragDrop(sender As Object, e As DragEventArgs) Handles lstAttachments.DragDrop

        If txtOutboudNo.Text = "" OrElse txtOutboudNo.Text = "0" Then
            MsgBox("Please save the Outbound record first.")
            Return
        End If

        ' FileDrop data is an array of full paths of the dropped files.
        Dim files As String() = CType(e.Data.GetData(DataFormats.FileDrop), String())
        Me.Cursor = Cursors.WaitCursor

        Dim owner As String = cmbOwner.Text
        Dim year As String = DTPickerShip.Value.ToString("yyyy")
        Dim proNo As String = txtOutboudNo.Text

        For Each filePath As String In files
            Dim fileName As String = IO.Path.GetFileName(filePath)
            Dim blobName As String = String.Format("{0}/{1}/Outbound/{2}/{3}", owner, year, proNo, fileName)

            Try
                Await AzureBlobHelper.UploadFileAsync(filePath, blobName)
            Catch ex As Exception
                ' Per-file failures are shown and the loop moves on.
                MsgBox("Error uploading file '" & fileName & "': " & ex.Message)
            End Try
        Next

        Me.Cursor = Cursors.Default
        RefreshAttachments()
    End Sub

    Private Async Sub btnSendEmail_Click(sender As Object, e As EventArgs)

        ' Val returns 0 for empty or non-numeric text, so those cases and negative numbers are
        ' rejected here.
        If Val(txtOutboudNo.Text) <= 0 Then
            MsgBox("Invalid Outbound Number.", MsgBoxStyle.Exclamation)
            Return
        End If

        Dim newEmailForm As New frmEmail()
        PrepareOutboundEmailForm(newEmailForm)
        newEmailForm.SetStatus("Processing: Downloading files...", False)
        ' The email form is shown before the downloads, so its status line can report progress
        ' while they run.
        newEmailForm.Show()

        Try
            Await ProcessOutboundAttachmentsAsync(newEmailForm, cmbOwner.Text, DTPickerShip.Value)
            ' Also runs after the no-files early return inside the helper, replacing that status
            ' text.
            newEmailForm.SetStatus("Ready to Send.", True)
        Catch ex As Exception
            newEmailForm.SetStatus("Error: " & ex.Message, True)
            MsgBox("Error downloading files: " & ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Downloads the files attached to the current Outbound record from Azure and attaches them to the new email.
    ''' </summary>
    Private Async Function ProcessOutboundAttachmentsAsync(newEmailForm As frmEmail, Owner As String, outpro As Date) As Task

        ' Years to search: the ship date year, the current year and the year before the ship date
        Dim yearsToCheck As New List(Of String)
        ' With ship year N and a different current year C, the list is N, C, N-1. If the current
        ' year is N, it is N, N-1. If C equals N-1, Distinct below drops the repeat.
        yearsToCheck.Add(outpro.ToString("yyyy"))
        If outpro.Year <> Now.Year Then
            yearsToCheck.Add(Now.ToString("yyyy"))
        End If
        yearsToCheck.Add(outpro.AddYears(-1).ToString("yyyy"))

        Dim blobFiles As New List(Of String)
        newEmailForm.SetStatus("Processing: Searching for cloud files...", False)
        Dim proNo As String = txtOutboudNo.Text

        ' Folders are tried in list order, and the first that holds any blob wins. Exit For keeps
        ' files from later year folders out of the result.
        For Each yearFolder As String In yearsToCheck.Distinct()
            Dim prefix As String = String.Format("{0}/{1}/Outbound/{2}/", Owner.Trim(), yearFolder, proNo)
            ' The prefix ends in "/", so it matches only blobs inside this number's folder, not
            ' other numbers that begin with the same digits.
            Dim foundFiles As List(Of String) = Await AzureBlobHelper.ListBlobsAsync(prefix)
            If foundFiles.Count > 0 Then
                blobFiles.AddRange(foundFiles)
                Exit For
            End If
        Next

        If blobFiles.Count = 0 Then
            newEmailForm.SetStatus("Ready to Send (No files found in cloud).", True)
            Return
        End If

        ' The type filter runs first. If any remaining file passes IsPreferredAttachment, only
        ' those are sent; otherwise all filtered files are. If the filter leaves none, the loop
        ' below downloads nothing.
        blobFiles = blobFiles.Where(AddressOf IsAttachmentFile).ToList()
        Dim preferredFiles As List(Of String) = blobFiles.Where(AddressOf IsPreferredAttachment).ToList()
        If preferredFiles.Count > 0 Then blobFiles = preferredFiles

        ' The folder is keyed by the record number and reused across sends, so a repeat send
        ' writes to the same local paths.
        Dim tempFolder As String = IO.Path.Combine(IO.Path.GetTempPath(), "ZENMEZO_Email_OUT_" & proNo)
        If Not IO.Directory.Exists(tempFolder) Then IO.Directory.CreateDirectory(tempFolder)

        Dim fileIndex As Integer = 1
        For Each blobName As String In blobFiles
            Dim fileName As String = IO.Path.GetFileName(blobName)
            Dim localPath As String = IO.Path.Combine(tempFolder, fileName)
            ' The index counts from 1, giving messages such as "Downloading file 2 of 3...".
            newEmailForm.SetStatus(String.Format("Downloading file {0} of {1}...", fileIndex, blobFiles.Count), False)
            Await AzureBlobHelper.DownloadBlobAsync(blobName, localPath)
            newEmailForm.AddAttachment(localPath)
            fileIndex += 1
        Next
    End Function

    Private Async Sub RenameItemToolStrip_Click(sender As Object, e As EventArgs) Handles tsmiRenameFile.Click

        If lstAttachments.SelectedItem Is Nothing OrElse lstAttachments.SelectedItem.ToString() = "(No files)" OrElse lstAttachments.SelectedItem.ToString() = "Loading..." Then
            Return
        End If

        Dim oldName As String = lstAttachments.SelectedItem.ToString()
        ' InputBox returns an empty string on Cancel, which the whitespace check below treats as
        ' no change.
        Dim newName As String = InputBox("Enter new filename:", "Rename", oldName)

        If String.IsNullOrWhiteSpace(newName) OrElse newName = oldName Then
            Return
        End If

        Try
            Dim owner As String = cmbOwner.Text
            Dim year As String = DTPickerShip.Value.ToString("yyyy")
            Dim oldBlob As String = String.Format("{0}/{1}/Outbound/{2}/{3}", owner, year, txtOutboudNo.Text, oldName)
            ' The folder is everything up to and including the last slash. The new name is
            ' appended to it, so a slash inside the new name adds path levels under that folder.
            Dim folder As String = oldBlob.Substring(0, oldBlob.LastIndexOf("/") + 1)
            Dim newBlob As String = folder & newName

            Me.Cursor = Cursors.WaitCursor
            Await AzureBlobHelper.MoveBlobAsync(oldBlob, newBlob)
            RefreshAttachments()
        Catch ex As Exception
            MsgBox("Rename Failed: " & ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

End Class
