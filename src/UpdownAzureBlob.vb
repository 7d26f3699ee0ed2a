Imports System.IO

''' <summary>
''' Upload, download and delete of the inbound screens' cloud files; AzureBlobHelper does the
''' storage work.
''' </summary>
Public Class UpdownAzureBlob

    ''' <summary>
    ''' Uploads localPath as blobName and waits for it (run it off the UI thread). A failure is
    ''' logged under the pro number and rethrown.
    ''' </summary>
    Public Shared Function UploadFileSync(blobName As String, localPath As String, proId As String) As Boolean
        Try
            AzureBlobHelper.UploadFileAsync(localPath, blobName).GetAwaiter().GetResult()
            Return True
        Catch ex As Exception
            LogManager.SendLogAsync("InventorySystem", "UploadFileSync_Pro#" & proId, ex.Message, Module1.Username)
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Downloads a blob into the temp folder and returns the local path.
    ''' </summary>
    Public Shared Async Function DownloadFileAndGetTempPathAsync(blobPath As String) As Task(Of String)
        Dim blobName As String = Await ResolveBlobNameAsync(blobPath)
        Dim tempDir As String = Path.Combine(Path.GetTempPath(), "ZENMEZO_Download")
        Directory.CreateDirectory(tempDir)
        Dim tempPath As String = Path.Combine(tempDir, Path.GetFileName(blobName))
        Await AzureBlobHelper.DownloadFileAsync(blobName, tempPath)
        Return tempPath
    End Function

    ''' <summary>
    ''' A path that is not a blob's full name (e.g. "Inbound\57\ReceivingDetail_OWN.pdf") is taken
    ''' as relative: the first blob under that folder, in any owner/year, whose file name starts
    ''' with the given name.
    ''' </summary>
    Private Shared Async Function ResolveBlobNameAsync(blobPath As String) As Task(Of String)
        Dim name As String = blobPath.Replace("\", "/")
        If Await AzureBlobHelper.BlobExistsAsync(name) Then Return name
        Dim folder As String = "/" & name.Substring(0, name.LastIndexOf("/") + 1)
        Dim stem As String = Path.GetFileNameWithoutExtension(name)
        Dim found = (Await AzureBlobHelper.ListFilesAsync()).FirstOrDefault(
            Function(b) ("/" & b).Contains(folder) AndAlso Path.GetFileName(b).StartsWith(stem, StringComparison.OrdinalIgnoreCase))
        Return If(found, name)
    End Function

    ''' <summary>
    ''' Deletes every blob under the folder prefix (e.g. "OWN/2025/Inbound/57/").
    ''' </summary>
    Public Shared Async Function DeleteAzureBlobsByPathAsync(prefix As String) As Task
        For Each blobName In Await AzureBlobHelper.ListFilesAsync(prefix)
            Await AzureBlobHelper.DeleteBlobAsync(blobName)
        Next
    End Function
End Class
