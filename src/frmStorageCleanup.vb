''' <summary>
''' Storage cleanup tool. Lists stored files older than a chosen date,
''' lets the user select which to download or delete, and (by default)
''' downloads a backup copy before permanent deletion.
''' </summary>
Public Class frmStorageCleanup

    ''' <summary>
    ''' Holds the last successful scan's items, sorted oldest first. DisplayResults reads it to fill
    ''' the list, and each row's Tag points back to its item. This lets the download and delete
    ''' handlers collect checked items without scanning again. It stays Nothing until a scan
    ''' completes.
    ''' </summary>
    Private _searchResults As List(Of AzureBlobHelper.StorageItemAnalysis)

    Private Sub frmStorageCleanup_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Default cutoff to 3 months ago, so the first click of Search
        ' shows a sensible cleanup target.
        dtpCutoff.Value = DateTime.Now.AddMonths(-3)
    End Sub

    ''' <summary>
    ''' Scans for items older than the chosen cutoff, replaces _searchResults and redraws the list.
    ''' All action buttons stay disabled meanwhile, so no download or delete can start while the
    ''' list is being replaced.
    ''' </summary>
    Private Async Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        ' .Date drops the time of day, so picking 14:30 on some day gives a cutoff of 00:00 on
        ' that same day.
        Dim cutoff As DateTime = dtpCutoff.Value.Date

        SetButtonsEnabled(False)
        lblStatus.Text = "Scanning storage "
        pgBar.Visible = True
        pgBar.Style = ProgressBarStyle.Marquee

        Try
            ' The progress callback wraps its label update in Invoke, so the update runs on the UI
            ' thread whichever thread raises the callback.
            Dim r = Await AzureBlobHelper.SearchForJunkAsync(cutoff, Sub(progress)
                                                                         Me.Invoke(Sub()
                                                                                       Me.lblStatus.Text = $"Scanning {progress}..."
                                                                                   End Sub)
                                                                     End Sub)

            ' Store results for other operations (No need to re-search)
            _searchResults = r.allFiles
            ' Items with no LastModified are compared as DateTime.MaxValue, so they sort after
            ' every dated item; dated items go oldest first. The sort works in place on the list
            ' the search returned.
            _searchResults.Sort(Function(x, y) If(x.LastModified, DateTime.MaxValue).CompareTo(If(y.LastModified, DateTime.MaxValue)))

            DisplayResults()
            lblTotalSize.Text = $"Found {r.allFiles.Count} items ({r.totalSizeGB:F2} GB)"
            lblStatus.Text = If(r.allFiles.Count = 0, "Ready (no junk found)", "Ready")
        Catch ex As Exception
            lblStatus.Text = "Scan failed"
            MessageBox.Show("Scan failed: " & ex.Message,
                            "Storage Cleanup", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The Finally block restores the bar and buttons whether the scan succeeded or threw.
            ' After a failed scan, _searchResults and the list keep the previous results.
            pgBar.Style = ProgressBarStyle.Blocks
            pgBar.Visible = False
            SetButtonsEnabled(True)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds lvFiles from _searchResults, so the caller must have set that field first.
    ''' BeginUpdate/EndUpdate suppress a repaint per row. The columns are name, path, formatted size
    ''' and last-modified time, which is blank when unknown.
    ''' </summary>
    Private Sub DisplayResults()
        lvFiles.BeginUpdate()
        lvFiles.Items.Clear()

        For Each item In _searchResults
            Dim lvi As New ListViewItem(item.Name)
            lvi.SubItems.Add(item.Path)
            lvi.SubItems.Add(FormatSize(item.SizeBytes))
            lvi.SubItems.Add(If(item.LastModified.HasValue,
                              item.LastModified.Value.ToString("yyyy-MM-dd HH:mm"), ""))
            ' Tag keeps the whole item, so the button handlers can recover CloudFile and Name from
            ' a checked row.
            lvi.Tag = item
            lvFiles.Items.Add(lvi)
        Next

        lvFiles.EndUpdate()
    End Sub

    ''' <summary>
    ''' Only changes check boxes; nothing is downloaded or deleted until a button handler reads
    ''' them.
    ''' </summary>
    Private Sub btnSelectAll_Click(sender As Object, e As EventArgs) Handles btnSelectAll.Click
        For Each lvi As ListViewItem In lvFiles.Items
            lvi.Checked = True
        Next
    End Sub

    Private Sub btnDeselectAll_Click(sender As Object, e As EventArgs) Handles btnDeselectAll.Click
        For Each lvi As ListViewItem In lvFiles.Items
            lvi.Checked = False
        Next
    End Sub

    ''' <summary>
    ''' Copies the checked items into a new timestamped folder under a folder the user picks,
    ''' stopping at the first failed download. Nothing in storage is changed.
    ''' </summary>
    Private Async Sub btnDownload_Click(sender As Object, e As EventArgs) Handles btnDownload.Click
        Dim selectedItems As New List(Of AzureBlobHelper.StorageItemAnalysis)
        For Each lvi As ListViewItem In lvFiles.Items
            ' Checked items are gathered here on the UI thread, in display order, so the
            ' background loop below never touches lvFiles.
            If lvi.Checked Then selectedItems.Add(CType(lvi.Tag, AzureBlobHelper.StorageItemAnalysis))
        Next

        If Not selectedItems.Any() Then
            MessageBox.Show("Please check one or more files to download.",
                            "Storage Cleanup", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        ' Starts from the dialog's previous selection; the value is replaced once the user
        ' confirms, and a cancelled dialog does nothing at all.
        Dim backupRoot As String = FolderBrowserDialog1.SelectedPath

        If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then
            backupRoot = FolderBrowserDialog1.SelectedPath

            ' Add a timestamped subfolder so successive manual downloads don't
            ' overwrite each other.
            Dim sessionFolder As String = System.IO.Path.Combine(backupRoot,
                                                                 $"ManualDownload_{DateTime.Now:yyyyMMdd_HHmmss}")
            ' CreateDirectory does not fail if the folder already exists.
            System.IO.Directory.CreateDirectory(sessionFolder)

            SetButtonsEnabled(False)
            lblStatus.Text = "Downloading "
            pgBar.Visible = True
            pgBar.Style = ProgressBarStyle.Blocks
            pgBar.Value = 0
            ' One bar step per file, so with 4 files each successful download advances the bar by
            ' a quarter.
            pgBar.Maximum = selectedItems.Count

            ' These locals are shared with the background lambda and read only after the Await has
            ' returned.
            Dim success As Boolean = True
            Dim failMessage As String = ""
            Dim completedCount As Integer = 0

            Try
                ' Task.Run given an Async Function returns a task that ends when the inner loop
                ' ends, so the Await covers every download. Files are fetched one at a time in
                ' list order.
                Await Task.Run(Async Function()
                                   For Each item In selectedItems
                                       Dim localPath = System.IO.Path.Combine(sessionFolder, item.Name)
                                       Dim ok = Await AzureBlobHelper.DownloadFileAsync(item.CloudFile, localPath)
                                       ' A False result ends the loop. Files already saved stay on
                                       ' disk and the remaining ones are skipped.
                                       If Not ok Then
                                           success = False
                                           failMessage = $"Backup failed for {item.Name}. Operation aborted."
                                           Exit For
                                       End If
                                       completedCount += 1
                                       ' Invoke waits for the UI thread to apply the update, so
                                       ' the label shows the count as it stood right after this
                                       ' file.
                                       Me.Invoke(Sub()
                                                     Me.lblStatus.Text = $"Backing up {completedCount} of {selectedItems.Count} - {item.Name}"
                                                     Me.pgBar.Value = completedCount
                                                 End Sub)
                                   Next
                               End Function)
            Catch ex As Exception
                success = False
                failMessage = $"Backup failed: {ex.Message} Operation aborted."
            Finally
                ' Runs before any message box, so the form is usable again whatever the outcome.
                pgBar.Value = 0
                pgBar.Visible = False
                SetButtonsEnabled(True)
                lblStatus.Text = "Ready"
            End Try

            If success Then
                MessageBox.Show($"Backed up {selectedItems.Count} file(s) to {sessionFolder}.",
                                "Storage Cleanup", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show(failMessage,
                                "Storage Cleanup", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Optionally backs up the checked items to a per-run folder, then deletes them from storage,
    ''' then rescans. Backup and delete are separate background passes. Deletion starts only if the
    ''' backup pass returned "True" or was skipped.
    ''' </summary>
    Private Async Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click

        Dim selectedItems As New List(Of AzureBlobHelper.StorageItemAnalysis)
        For Each lvi As ListViewItem In lvFiles.Items
            If lvi.Checked Then selectedItems.Add(CType(lvi.Tag, AzureBlobHelper.StorageItemAnalysis))
        Next

        If Not selectedItems.Any() Then
            MessageBox.Show("Please check one or more files to delete.",
                            "Storage Cleanup", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        ' The size shown is the sum of SizeBytes passed through FormatSize. For example, files of
        ' 1024 and 2048 bytes give "3.00 KB".
        Dim msg As String =
            $"Delete {selectedItems.Count} file(s) ({FormatSize(selectedItems.Sum(Function(f) f.SizeBytes))})?" & vbCrLf & vbCrLf &
            If(chkBackup.Checked, "Each will be downloaded to C:\Backups before deletion.", "No backup will be made." & vbCrLf &
            " Deletion is permanent." & vbCrLf & vbCrLf &
            " Confirm?")

        Dim result = MessageBox.Show(msg, "Storage Cleanup - Confirm Delete",
                                     MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
        ' Any answer but Yes returns before the UI is touched.
        If result <> DialogResult.Yes Then Return

        SetButtonsEnabled(False)
        pgBar.Visible = True
        pgBar.Maximum = selectedItems.Count
        pgBar.Value = 0

        Dim counter As Integer = 0
        Dim deleted As Integer = 0
        ' The text "False" marks "no failure yet"; any other value is the error shown at the end.
        ' The backup lambda separately signals success by returning the text "True".
        Dim failedResponse As String = "False"
        Dim backupFolder As String = ""

        Try
        If chkBackup.Checked Then
            ' Replace swaps backslashes for the platform separator; where that separator is a
            ' backslash, the path is unchanged.
            backupFolder = System.IO.Path.Combine("C:\Backups", $"Delete_{DateTime.Now:yyyyMMdd_HHmmss}").Replace("\"c, System.IO.Path.DirectorySeparatorChar)

            System.IO.Directory.CreateDirectory(backupFolder)

            ' counter is shared with the closures and drives both the label and the bar. The first
            ' failed download returns its message at once, so the delete pass never runs.
            Dim backupModResult As String = Await Task.Run(Async Function()
                                                               For Each item In selectedItems
                                                                   counter += 1
                                                                   Me.Invoke(Sub()
                                                                                 Me.lblStatus.Text = $"Backing up {counter} of {selectedItems.Count} - {item.Name} "
                                                                                 Me.pgBar.Value = counter
                                                                             End Sub)
                                                                   ' Each delete run has its own subfolder. An item whose Name
                                                                   ' is already taken there gets its count as a prefix.
                                                                   Dim localPath = System.IO.Path.Combine(backupFolder, item.Name)
                                                                   ' If two selected items are both named report.txt
                                                                   ' and the second is the third item in the list, it
                                                                   ' is saved as 3_report.txt.
                                                                   If System.IO.File.Exists(localPath) Then localPath = System.IO.Path.Combine(backupFolder, $"{counter}_{item.Name}")
                                                                   Dim ok = Await AzureBlobHelper.DownloadFileAsync(item.CloudFile, localPath)
                                                                   If Not ok Then
                                                                       Return $"Backup failed for {item.Name}. Deletion aborted."
                                                                   End If
                                                               Next

                                                               Return "True"
                                                           End Function)

            ' Reset so the delete pass counts from 1 again and the bar restarts from empty.
            counter = 0

            If Not backupModResult.Equals("True") Then
                failedResponse = backupModResult
            Else
                Me.Invoke(Sub()
                              Me.lblStatus.Text = $"Backup complete"
                              Me.pgBar.Value = 0
                          End Sub)
            End If
        End If

        ' Reached when backup was off or every backup download succeeded.
        If failedResponse = "False" Then
            Dim delModResult = Await Task.Run(Async Function()
                                                  For Each item In selectedItems
                                                      counter += 1
                                                      Me.Invoke(Sub()
                                                                    Me.lblStatus.Text = $"Deleting {counter} of {selectedItems.Count} - {item.Name} "
                                                                    Me.pgBar.Value = counter
                                                                End Sub)
                                                      ' Unlike the backup pass, a failed delete does not
                                                      ' stop the loop. It only leaves deleted lower than
                                                      ' the number selected.
                                                      Dim ok = Await AzureBlobHelper.DeleteBlobAsync(item.CloudFile)
                                                      If ok Then deleted += 1
                                                  Next
                                                  Return $"Delete complete"
                                              End Function)
        End If
        Catch ex As Exception
            ' An exception from either pass or from CreateDirectory becomes the error text. Items
            ' deleted before it was thrown stay deleted.
            failedResponse = $"Delete failed: {ex.Message}"
        End Try

        ' Runs after the Try whatever the outcome, re-enabling the form before the result message.
        pgBar.Value = 0
        pgBar.Visible = False
        SetButtonsEnabled(True)

        ' Any value other than the "False" marker means the backup or delete was cut short.
        If failedResponse Is Nothing OrElse failedResponse <> "False" Then
            MessageBox.Show(failedResponse,
                            "Storage Cleanup", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            MessageBox.Show($"Deleted {deleted} or {selectedItems.Count} with backup(s) to {backupFolder}.",
                        "Storage Cleanup", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        ' Refresh: re-run search to reflect removed files.
        ' (Avoids stale list after deletion.)
        btnSearch_Click(btnSearch, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Switches all five action buttons together. Each long operation calls it with False before
    ''' starting and with True once finished.
    ''' </summary>
    Private Sub SetButtonsEnabled(ByVal enabled As Boolean)
        btnSearch.Enabled = enabled
        btnSelectAll.Enabled = enabled
        btnDeselectAll.Enabled = enabled
        btnDownload.Enabled = enabled
        btnDelete.Enabled = enabled
    End Sub

    ''' <summary>
    ''' Divides by 1024 until the value is below 1024 or the units run out. For example, 1536 bytes
    ''' gives "1.50 KB", 0 gives "0.00 B", and 2 TiB stays in the last unit as "2048.00 GB".
    ''' </summary>
    Private Function FormatSize(ByVal bytes As Long) As String
        ' Human-readable size: KB / MB / GB.
        Dim size As Double = bytes
        Dim units As String() = {"B", "KB", "MB", "GB"}
        Dim i As Integer = 0
        ' i < units.Length - 1 caps the index at GB, so larger sizes are never divided past that
        ' unit.
        While size >= 1024 And i < units.Length - 1
            size /= 1024
            i += 1
        End While
        Return $"{size:0.00} {units(i)}"
    End Function
End Class
