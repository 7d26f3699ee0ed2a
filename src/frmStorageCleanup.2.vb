' Lists storage blobs modified before a chosen cutoff date, shows them oldest first, and lets the
' user download or delete the ones they check. Search fills _searchResults, and download and
' delete both read each checked list item's Tag as an AzureBlobHelper.StorageItemAnalysis. Both
' copy blobs to disk the same way: the blob path becomes a relative local path under a chosen
' folder. Bulk delete can back up first, and any backup failure returns before deletion starts.
' Each long operation disables the buttons and shows progress, and restores them when it ends or
' fails.
Partial Public Class frmStorageCleanup

    ' Cached search results

    ' ╔══════════════════════════════════════════════════════════════════════╗
    ' ║                        BUTTON EVENTS                                  ║
    ' ╚══════════════════════════════════════════════════════════════════════╝

    Private Async Sub btnSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSearch.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            lblStatus.Text = "Searching for old files..."
            lvFiles.Items.Clear()
            pgBar.Visible = False
            ' Lets the cleared list and status text repaint before the await starts.
            Application.DoEvents()

            ' Only the date part of the picker is passed, so a picker set to 14:30 on a day
            ' searches from midnight of that day.
            _searchResults = Await AzureBlobHelper.GetBlobsBeforeDateAsync(dtpCutoff.Value.Date)

            ' Sort by date oldest first - handle nulls
            _searchResults.Sort(Function(x, y)
                                    ' A missing Modified value becomes DateTime.MinValue, so
                                    ' undated blobs sort ahead of every dated one.
                                    Dim dateX = If(x.Modified, DateTime.MinValue)
                                    Dim dateY = If(y.Modified, DateTime.MinValue)
                                    Return dateX.CompareTo(dateY)
                                End Function)

            DisplayResults()

            ' An empty result sums to 0 and reports "Found 0 files".
            Dim totalSize As Long = _searchResults.Sum(Function(x) x.SizeBytes)
            lblTotalSize.Text = $"Found {_searchResults.Count} files ({FormatSize(totalSize)})"
            lblStatus.Text = $"Search complete. {_searchResults.Count} files found before {dtpCutoff.Value.Date:yyyy-MM-dd}."

        Catch ex As Exception
            ' If the fetch itself throws, _searchResults keeps its earlier value while the list
            ' stays cleared.
            MsgBox("Search failed: " & ex.Message)
            lblStatus.Text = "Error"
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Async Sub BtnDownload_Click(sender As Object, e As EventArgs) Handles BtnDownload.Click
        If lvFiles.CheckedItems.Count = 0 Then
            MsgBox("Please select files to download.", MsgBoxStyle.Information)
            Return
        End If

        FolderBrowserDialog1.Description = "Select download folder"
        If FolderBrowserDialog1.ShowDialog() <> DialogResult.OK Then Return

        Dim downloadPath = FolderBrowserDialog1.SelectedPath
        ' The checked count is taken once so the progress bar maximum and the "n/total" text
        ' agree.
        Dim totalFiles = lvFiles.CheckedItems.Count
        Dim downloadedCount = 0

        Try
            Me.Cursor = Cursors.WaitCursor : pgBar.Visible = True
            pgBar.Minimum = 0 : pgBar.Maximum = totalFiles : pgBar.Value = 0
            SetButtonsEnabled(False)

            ' Download checked files one after another
            For Each item As ListViewItem In lvFiles.CheckedItems
                ' If a Tag holds any other type, DirectCast throws and the Catch below ends the
                ' whole download.
                Dim blobInfo = DirectCast(item.Tag, AzureBlobHelper.StorageItemAnalysis)

                downloadedCount += 1
                lblStatus.Text = $"Downloading {downloadedCount}/{totalFiles}: {blobInfo.Name}"
                Application.DoEvents()

                ' Build local file path from blob path
                Dim relativePath = blobInfo.Path.Replace("/", "\")
                ' A blob path "2023/inv/a.pdf" with folder D:\Out becomes D:\Out\2023\inv\a.pdf.
                Dim fullPath = System.IO.Path.Combine(downloadPath, relativePath)
                Dim directory = System.IO.Path.GetDirectoryName(fullPath)

                ' Create directory if it doesn't exist
                If Not System.IO.Directory.Exists(directory) Then
                    ' CreateDirectory also creates any missing parent folders in the path.
                    System.IO.Directory.CreateDirectory(directory)
                End If

                ' Download using helper function
                Await AzureBlobHelper.DownloadBlobAsync(blobInfo.Path, fullPath)

                ' The bar advances only after a download finishes; files saved before a failure
                ' stay on disk.
                pgBar.Value = downloadedCount
            Next

            lblStatus.Text = $"Download complete. {downloadedCount} files saved to {downloadPath}"
            MsgBox($"Download complete. {downloadedCount} files saved.", MsgBoxStyle.Information)

        Catch ex As Exception
            ' The error message does not say how many files were already saved.
            MsgBox("Download failed: " & ex.Message)
            lblStatus.Text = "Download error"
        Finally
            Me.Cursor = Cursors.Default : pgBar.Visible = False
            SetButtonsEnabled(True)
        End Try
    End Sub

    Private Async Sub btnBulkDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBulkDelete.Click
        If lvFiles.CheckedItems.Count = 0 Then
            MsgBox("Please select files to delete.", MsgBoxStyle.Information)
            Return
        End If

        Dim totalFiles = lvFiles.CheckedItems.Count
        ' This pre-confirmation total is also what the final message reports as freed.
        Dim totalBytes = 0L

        ' Calculate total size to be deleted
        For Each item As ListViewItem In lvFiles.CheckedItems
            Dim blobInfo = DirectCast(item.Tag, AzureBlobHelper.StorageItemAnalysis)
            totalBytes += blobInfo.SizeBytes
        Next

        ' POPUP confirmation with file count and size
        Dim confirmMsg = $"Are you sure you want to delete {totalFiles} files ({FormatSize(totalBytes)})?"
        If chkBackup.Checked Then
            confirmMsg &= vbCrLf & vbCrLf & "Files will be downloaded as backup first."
        End If

        If MsgBox(confirmMsg, MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, "Confirm Delete") <> MsgBoxResult.Yes Then Return

        ' BACKUP phase (if checked)
        If chkBackup.Checked Then
            FolderBrowserDialog1.Description = "Select backup folder (files will be downloaded before deletion)"
            ' Cancelling the folder dialog returns after the user already confirmed, so nothing is
            ' deleted.
            If FolderBrowserDialog1.ShowDialog() <> DialogResult.OK Then Return

            Dim backupPath = FolderBrowserDialog1.SelectedPath
            Dim backupCount = 0
            Dim totalBackupFiles = lvFiles.CheckedItems.Count

            Try
                Me.Cursor = Cursors.WaitCursor : pgBar.Visible = True
                pgBar.Minimum = 0 : pgBar.Maximum = totalBackupFiles : pgBar.Value = 0
                SetButtonsEnabled(False)

                ' Backup all checked files sequentially (safer than parallel for backups)
                For Each item As ListViewItem In lvFiles.CheckedItems
                    Dim blobInfo = DirectCast(item.Tag, AzureBlobHelper.StorageItemAnalysis)

                    backupCount += 1
                    lblStatus.Text = $"Backing up {backupCount}/{totalBackupFiles}: {blobInfo.Name}"
                    Application.DoEvents()

                    ' Build local file path from blob path
                    Dim relativePath = blobInfo.Path.Replace("/", "\")
                    Dim fullPath = System.IO.Path.Combine(backupPath, relativePath)
                    Dim directory = System.IO.Path.GetDirectoryName(fullPath)

                    ' Create directory if it doesn't exist
                    If Not System.IO.Directory.Exists(directory) Then
                        System.IO.Directory.CreateDirectory(directory)
                    End If

                    ' Download using helper function
                    Await AzureBlobHelper.DownloadBlobAsync(blobInfo.Path, fullPath)

                    pgBar.Value = backupCount
                Next

                lblStatus.Text = $"Backup complete. {backupCount} files saved. Now deleting..."
            Catch ex As Exception
                ' Returning here skips the delete phase entirely, so no blob is deleted without a
                ' full backup.
                MsgBox("Backup failed: " & ex.Message & vbCrLf & "Deletion cancelled for safety.")
                lblStatus.Text = "Backup failed - deletion cancelled"
                pgBar.Visible = False
                ' The UI is reset by hand because this path returns before the delete phase's
                ' Finally block.
                SetButtonsEnabled(True)
                Me.Cursor = Cursors.Default
                Return
            End Try
        End If

        ' DELETE phase - delete all checked files
        Dim deletedCount = 0
        ' The checked items are counted again for the delete progress bar, which is reset for this
        ' phase.
        Dim totalDeleteFiles = lvFiles.CheckedItems.Count

        Try
            Me.Cursor = Cursors.WaitCursor : pgBar.Visible = True
            pgBar.Minimum = 0 : pgBar.Maximum = totalDeleteFiles : pgBar.Value = 0
            SetButtonsEnabled(False)

            ' Collect items to delete first (avoid modifying collection during iteration)
            Dim itemsToDelete = New List(Of ListViewItem)()
            ' The checked items are copied first because removing a ListViewItem also removes it
            ' from CheckedItems, which would break a loop over that collection.
            For Each item As ListViewItem In lvFiles.CheckedItems
                itemsToDelete.Add(item)
            Next

            ' Now delete all items
            For Each item As ListViewItem In itemsToDelete
                Dim blobInfo = DirectCast(item.Tag, AzureBlobHelper.StorageItemAnalysis)

                deletedCount += 1
                lblStatus.Text = $"Deleting {deletedCount}/{totalDeleteFiles}: {blobInfo.Name}"
                Application.DoEvents()

                ' An item leaves the list only after its blob delete completes. If a delete
                ' throws, that item and the rest stay listed.
                Await AzureBlobHelper.DeleteBlobAsync(blobInfo.Path)
                lvFiles.Items.Remove(item)
                pgBar.Value = deletedCount
            Next

            ' Update total size label after deletion
            Dim remainingBytes = 0L
            ' The remaining size is summed from the items still in the list, not from
            ' _searchResults.
            For Each item As ListViewItem In lvFiles.Items
                Dim blobInfo = DirectCast(item.Tag, AzureBlobHelper.StorageItemAnalysis)
                remainingBytes += blobInfo.SizeBytes
            Next
            lblTotalSize.Text = $"Remaining: {lvFiles.Items.Count} files ({FormatSize(remainingBytes)})"

            ' totalBytes counts every checked file, so this figure is correct only when every
            ' delete succeeded, which is the only way to reach this line.
            lblStatus.Text = $"Deletion complete. {deletedCount} files removed. {FormatSize(totalBytes)} freed."
            MsgBox($"Successfully deleted {deletedCount} files ({FormatSize(totalBytes)} freed).", MsgBoxStyle.Information)
        Catch ex As Exception
            ' Items deleted before the failure are already gone from the list, but the size label
            ' is not recomputed.
            MsgBox("Delete failed: " & ex.Message)
            lblStatus.Text = "Delete error"
        Finally
            ' The cursor, progress bar and buttons are restored whether the delete phase succeeds
            ' or fails.
            Me.Cursor = Cursors.Default : pgBar.Visible = False
            SetButtonsEnabled(True)
        End Try
    End Sub

End Class
