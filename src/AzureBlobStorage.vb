Imports Microsoft.WindowsAzure.Storage.Blob

''' <summary>
''' The storage calls of frmAzureStorageManager, carried out by AzureBlobHelper.
''' </summary>
Public Class AzureBlobStorage

    Public Shared Function GetStorageSizeAsync() As Task(Of Long)
        Return AzureBlobHelper.GetStorageUsageAsync()
    End Function

    ' Full prefixes of the folders directly under prefix, e.g. "Posts/02_2026/".
    Public Shared Async Function ListFoldersAsync(prefix As String) As Task(Of List(Of String))
        Return (Await AzureBlobHelper.ListDirectoryAsync(prefix)).Directories
    End Function

    ' Files directly under prefix (not in its sub-folders).
    Public Shared Async Function GetFilesAsync(prefix As String) As Task(Of List(Of CloudBlockBlob))
        Return (Await AzureBlobHelper.ListDirectoryAsync(prefix)).Files
    End Function

    Public Shared Function UploadFileAsync(blobName As String, localPath As String) As Task(Of String)
        Return AzureBlobHelper.UploadFileAsync(localPath, blobName)
    End Function

    Public Shared Function DownloadFileAsync(blobName As String, localPath As String) As Task(Of Boolean)
        Return AzureBlobHelper.DownloadFileAsync(blobName, localPath)
    End Function

    Public Shared Function DeleteFileAsync(blobName As String) As Task(Of Boolean)
        Return AzureBlobHelper.DeleteBlobAsync(blobName)
    End Function

    ' Renames (or moves) a blob; a failure is shown and gives False.
    Public Shared Async Function RenameFileEx(oldName As String, newName As String) As Task(Of Boolean)
        Try
            Await AzureBlobHelper.MoveFileAsync(oldName, newName)
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Rename", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

End Class
