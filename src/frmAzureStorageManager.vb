' Lets the user browse blob storage by folder prefix and manage the files in it, and shows storage
' usage against a configured limit. On load, the form builds a tree of folder prefixes
' recursively, then computes usage. Selecting a tree node lists the blobs under that node's prefix
' into the list view, storing each blob in its row's Tag. The upload, delete, rename, move and
' download actions read those Tags back. `_currentPrefix` remembers the last listed prefix, and
' `_loadVersion` lets an outdated listing be discarded.
Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Blob
Imports System.IO

Public Class frmAzureStorageManager

    ''' <summary>
    ''' Prefix most recently passed to LoadFiles; it stays empty until a node is selected, and
    ''' refresh, rename and move reuse it.
    ''' </summary>
    Private _currentPrefix As String = ""
    ''' <summary>
    ''' Incremented by every LoadFiles call so that a listing which finishes after a newer one
    ''' started is dropped.
    ''' </summary>
    Private _loadVersion As Integer = 0

    Private Async Sub frmAzureStorageManager_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Await RefreshTree()
        Await RefreshStorageUsage()
    End Sub

    Private Async Function RefreshStorageUsage() As Task
        lblUsage.Text = "Calculating..."
        Dim totalSize As Long = Await AzureBlobStorage.GetStorageSizeAsync()
        Dim totalFormatted As String = FormatSize(totalSize)

        Dim limit As Long = clsConfig.AzureStorageLimitBytes
        Dim limitFormatted As String = FormatSize(limit)

        ' Calculate Percentage
        Dim percent As Integer = CInt((totalSize / limit) * 100)
        ' Capping keeps usage over the limit from pushing the bar value past 100.
        If percent > 100 Then percent = 100

        pbUsage.Value = percent

        lblUsage.Text = $"{totalFormatted} / {limitFormatted} ({percent}%)"

        ' Color warning if near
        If percent > 90 Then
            lblUsage.ForeColor = Color.Red
        Else
            lblUsage.ForeColor = Color.DarkSlateGray
        End If
    End Function

    Private Async Function RefreshTree() As Task
        tvFolders.Nodes.Clear()

        ' Root Node
        Dim rootNode As New TreeNode("Production Files")
        rootNode.ImageIndex = 0
        rootNode.SelectedImageIndex = 0
        ' The Tag carries the prefix; an empty prefix makes ListFoldersAsync return the top-level
        ' folders and LoadFiles list from the root.
        rootNode.Tag = "" ' Empty prefix for root
        tvFolders.Nodes.Add(rootNode)

        ' Load top level folders
        Await LoadSubFolders(rootNode)
        ' ExpandAll can show every level because LoadSubFolders has already finished loading the
        ' whole hierarchy.
        tvFolders.ExpandAll()
    End Function

    ''' <summary>
    ''' Depth-first: each child's subtree is awaited before the next sibling is listed, so the tree
    ''' is fully built when this returns.
    ''' </summary>
    Private Async Function LoadSubFolders(parentNode As TreeNode) As Task
        Dim prefix As String = parentNode.Tag.ToString()
        Dim folders As List(Of String) = Await AzureBlobStorage.ListFoldersAsync(prefix)

        For Each folder As String In folders
            ' Create temp node for expansion if needed (lazy loading) or just load all for simplicity
            ' For "Flat UI" clean tree, let's load all for now (limit depth if needed)
            Dim node As New TreeNode(folder)
            node.ImageIndex = 0
            node.SelectedImageIndex = 0
            ' The folder string returned by ListFoldersAsync is used as-is as the prefix for its
            ' own children and its file listing, so it must be a full prefix.
            node.Tag = folder ' The prefix for this folder node
            parentNode.Nodes.Add(node)

            ' Recursively load
            ' (Warning: If deep hierarchy, this might be slow)
            Await LoadSubFolders(node)
        Next
    End Function

    ''' <summary>
    ''' Does nothing, since RefreshTree has already loaded every level.
    ''' </summary>
    Private Async Sub tvFolders_BeforeExpand(sender As Object, e As TreeViewCancelEventArgs) Handles tvFolders.BeforeExpand
        ' Already loaded at refresh... 
    End Sub

    Private Async Sub tvFolders_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles tvFolders.AfterSelect
        Dim prefix As String = e.Node.Tag.ToString()
        Await LoadFiles(prefix)
    End Sub

    Private Async Function LoadFiles(prefix As String) As Task
        _currentPrefix = prefix
        _loadVersion += 1
        Dim myVersion As Integer = _loadVersion
        ' Clearing before the await keeps the previous folder's rows from showing while the new
        ' listing loads.
        lvFiles.Items.Clear()
        tssStatus.Text = "Loading..."

        Dim files As List(Of CloudBlockBlob) = Await AzureBlobStorage.GetFilesAsync(prefix)
        ' For example, select A (version 1), then B (version 2). If A's listing arrives after B
        ' was requested, 1 ≠ 2, so it returns without touching the list.
        If myVersion <> _loadVersion Then Return

        For Each blob As CloudBlockBlob In files
            Dim item As New ListViewItem(RelativeName(blob.Name, prefix))

            item.SubItems.Add(FormatSize(blob.Properties.Length))

            ' A blob without LastModified shows DateTime.MinValue, which formats as 01/01/0001
            ' 00:00.
            Dim lastMod As DateTime = If(blob.Properties.LastModified.HasValue, blob.Properties.LastModified.Value.LocalDateTime, DateTime.MinValue)
            item.SubItems.Add(lastMod.ToString("MM/dd/yyyy HH:mm"))

            ' Delete, rename, move and download cast this Tag back to CloudBlockBlob.
            item.Tag = blob
            lvFiles.Items.Add(item)
        Next
        tssStatus.Text = $"{lvFiles.Items.Count} items"
    End Function

    ''' <summary>The blob's name below the folder prefix, or the whole name when it does not start with it.</summary>
    Private Shared Function RelativeName(blobName As String, prefix As String) As String
        ' Ordinal and case-sensitive: prefix "Screenshots/" with blob "Screenshots/a.png" gives
        ' "a.png", while "screenshots/a.png" is returned whole.
        Return If(String.IsNullOrEmpty(prefix) OrElse Not blobName.StartsWith(prefix, StringComparison.Ordinal), blobName, blobName.Substring(prefix.Length))
    End Function

    ''' <summary>
    ''' Divides by 1024 until the value is under 1024 or the GB suffix is reached, so 1536 gives
    ''' "1.5 KB" and 5 TB stays "5120 GB"; "0.##" shows at most two decimals.
    ''' </summary>
    Public Function FormatSize(bytes As Long) As String
        Dim suffix As String() = {"B", "KB", "MB", "GB"}
        Dim d As Double = bytes
        Dim i As Integer = 0
        While d >= 1024 And i < suffix.Length - 1
            i += 1
            d /= 1024
        End While
        Return String.Format("{0:0.##} {1}", d, suffix(i))
    End Function

    ' Toolbar Events
    Private Async Sub tsbRefresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click
        ' The tree is rebuilt only when nothing has been listed or selected yet; otherwise only
        ' the file list for the current prefix reloads.
        If String.IsNullOrEmpty(_currentPrefix) AndAlso tvFolders.SelectedNode Is Nothing Then
            Await RefreshTree()
        Else
            Await LoadFiles(_currentPrefix)
        End If
    End Sub

    Private Sub btnAnalyze_Click(sender As Object, e As EventArgs) Handles btnAnalyze.Click
        Dim f As New frmStorageAnalysis()
        f.Show()
    End Sub

    Private Sub btnCleanup_Click(sender As Object, e As EventArgs) Handles btnCleanup.Click
        Dim f As New frmStorageCleanup()
        f.Show()
    End Sub

    Private Async Sub tsbUpload_Click(sender As Object, e As EventArgs) Handles btnUpload.Click
        If tvFolders.SelectedNode Is Nothing Then
            MessageBox.Show("Please select a folder in the tree first.", "No Folder Selected", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If

        ' The prefix is read before the dialog opens; each blob name is this prefix plus the bare
        ' file name, so at the root the name has no folder part.
        Dim currentPrefix As String = tvFolders.SelectedNode.Tag.ToString()

        Dim ofd As New OpenFileDialog()
        ofd.Multiselect = True
        ofd.Title = "Select file(s) to upload"
        If ofd.ShowDialog() = DialogResult.OK Then
            tssStatus.Text = "Uploading..."
            For Each file In ofd.FileNames
                Dim fName = System.IO.Path.GetFileName(file)
                Dim fullPath = currentPrefix & fName
                ' Uploads run one after another, each awaited before the next starts.
                Await AzureBlobStorage.UploadFileAsync(fullPath, file)
            Next
            tssStatus.Text = "Upload Complete."
            Await LoadFiles(currentPrefix)
        End If
    End Sub

    Private Async Sub tsbDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        Dim checkedList As New List(Of ListViewItem)
        For Each item As ListViewItem In lvFiles.Items
            If item.Checked Then checkedList.Add(item)
        Next

        ' Checked rows take precedence; the highlighted selection is used only when nothing is
        ' checked.
        Dim itemsToDelete As List(Of ListViewItem) = If(checkedList.Count > 0, checkedList, lvFiles.SelectedItems.Cast(Of ListViewItem)().ToList())

        If itemsToDelete.Count = 0 Then Return
        If Not MessageBox.Show($"Delete {itemsToDelete.Count} item(s)?", "Confirm Delete", MessageBoxButtons.YesNo) = DialogResult.Yes Then Return

        ' A row is removed only after its delete call returns, so the rows still shown are the
        ' ones not yet processed.
        For Each item As ListViewItem In itemsToDelete
            Dim blob As CloudBlockBlob = CType(item.Tag, CloudBlockBlob)
            Await AzureBlobStorage.DeleteFileAsync(blob.Name)
            item.Remove()
        Next
    End Sub

    Private Async Sub tsbRename_Click(sender As Object, e As EventArgs) Handles btnRename.Click
        If lvFiles.SelectedItems.Count <> 1 Then Return
        Dim item = lvFiles.SelectedItems(0)
        Dim blob As CloudBlockBlob = CType(item.Tag, CloudBlockBlob)

        ' The box is prefilled with the full blob name, so the entry is a full path. Cancel
        ' returns an empty string, which the check below ignores.
        Dim newName = InputBox("Enter new name:", "Rename", blob.Name)
        If Not String.IsNullOrWhiteSpace(newName) AndAlso newName <> blob.Name Then
            ' The list reloads only when RenameFileEx reports success.
            If Await AzureBlobStorage.RenameFileEx(blob.Name, newName) Then
                ' Reload
                Await LoadFiles(_currentPrefix)
            End If
        End If
    End Sub

    Private Async Sub tsbMove_Click(sender As Object, e As EventArgs) Handles btnMove.Click
        If lvFiles.SelectedItems.Count = 0 Then Return

        Dim destinationPrefix As String = InputBox("Enter full destination prefix (e.g., Screenshots/NewFolder/):", "Move to Folder", _currentPrefix)

        If String.IsNullOrWhiteSpace(destinationPrefix) Then Return
        ' Ensures a separator, so "Archive" becomes "Archive/".
        If Not destinationPrefix.EndsWith("/") Then destinationPrefix &= "/"

        tssStatus.Text = "Moving items..."

        For Each item In lvFiles.SelectedItems
            Dim blob = CType(item.Tag, CloudBlockBlob)
            ' With current prefix "Screenshots/", blob "Screenshots/a.png" and destination
            ' "Archive/", the new name is "Archive/a.png".
            Dim newName = destinationPrefix & RelativeName(blob.Name, _currentPrefix) ' File stays at root of new folder
            Await AzureBlobStorage.RenameFileEx(blob.Name, newName)
        Next

        tssStatus.Text = "Move complete. Refreshing..."
        ' RenameFileEx results are not checked here; the reload shows whatever the moves left
        ' behind.
        Await LoadFiles(_currentPrefix)
    End Sub

    Private Async Sub tsbDownload_Click(sender As Object, e As EventArgs) Handles btnDownload.Click
        If lvFiles.SelectedItems.Count = 0 Then Return

        ' Pick destination directory
        Dim fbd As New FolderBrowserDialog
        If fbd.ShowDialog() = DialogResult.OK Then
            tssStatus.Text = "Downloading..."
            For Each item In lvFiles.SelectedItems
                Dim blob = CType(item.Tag, CloudBlockBlob)
                ' Only the last path segment of the blob name is used as the local file name
                ' inside the chosen directory.
                Dim localPath = System.IO.Path.Combine(fbd.SelectedPath, System.IO.Path.GetFileName(blob.Name))
                Await AzureBlobStorage.DownloadFileAsync(blob.Name, localPath)
            Next
            tssStatus.Text = "Download Complete."
        End If
    End Sub

End Class
