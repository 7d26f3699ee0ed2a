Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Blob

Partial Public Class AzureBlobHelper

    ' Read on every call, so a changed setting takes effect without a restart.
    Private Shared ReadOnly Property ConnectionString As String
        Get
            Return My.Settings.AzureStorageConnectionString
        End Get
    End Property

    Private Shared ReadOnly Property ContainerName As String
        Get
            Return My.Settings.AzureContainerName
        End Get
    End Property

    ' Other names callers use for members of AzureBlobHelper.vb.
    Public Shared Function ListBlobsAsync(Optional prefix As String = Nothing) As Task(Of List(Of String))
        Return ListFilesAsync(prefix)
    End Function

    Public Shared Function DownloadBlobAsync(blobName As String, localDestinationPath As String) As Task(Of Boolean)
        Return DownloadFileAsync(blobName, localDestinationPath)
    End Function

    Public Shared Function MoveBlobAsync(sourceBlobName As String, destinationBlobName As String) As Task
        Return MoveFileAsync(sourceBlobName, destinationBlobName)
    End Function

    ' Read-only link to one blob, valid for the given number of hours.
    Public Shared Async Function GetSasUrlAsync(blobName As String, hours As Integer) As Task(Of String)
        Dim container = CloudStorageAccount.Parse(ConnectionString).CreateCloudBlobClient().GetContainerReference(ContainerName)
        Dim blob = container.GetBlockBlobReference(blobName)
        If Not Await blob.ExistsAsync() Then Throw New Exception("Blob not found: " & blobName)
        Dim sas = blob.GetSharedAccessSignature(New SharedAccessBlobPolicy With {
            .Permissions = SharedAccessBlobPermissions.Read,
            .SharedAccessExpiryTime = DateTimeOffset.UtcNow.AddHours(hours)})
        Return blob.Uri.AbsoluteUri & sas
    End Function

    ' Files last modified before the cutoff, with their total size in GB.
    Public Shared Async Function SearchForJunkAsync(cutoffDate As Date, progress As Action(Of String)) As Task(Of (allFiles As List(Of StorageItemAnalysis), totalSizeGB As Double))
        progress?.Invoke(ContainerName)
        Dim files = Await FindBlobsOlderThanAsync(cutoffDate)
        Return (files, files.Sum(Function(f) f.SizeBytes) / 1024.0 / 1024.0 / 1024.0)
    End Function

    ' One row of the storage analysis: a file, or a folder whose totals cover its whole subtree.
    Public Class StorageItemAnalysis
        Public Property Name As String
        Public Property Path As String
        Public Property IsFolder As Boolean
        Public Property SizeBytes As Long
        Public Property ItemCount As Integer
        Public Property LastModified As Date?

        Public ReadOnly Property CloudFile As String
            Get
                Return Path
            End Get
        End Property

        Public ReadOnly Property TotalBytes As Long
            Get
                Return SizeBytes
            End Get
        End Property

        Public ReadOnly Property FileCount As Integer
            Get
                Return ItemCount
            End Get
        End Property

        Public ReadOnly Property CurrentSize As Long
            Get
                Return SizeBytes
            End Get
        End Property

        ' No size before compression is recorded, so the original is the current size.
        Public ReadOnly Property OriginalSize As Long
            Get
                Return SizeBytes
            End Get
        End Property

        Public ReadOnly Property Savings As Long
            Get
                Return OriginalSize - CurrentSize
            End Get
        End Property
    End Class

    ' One level of a hierarchical listing: the files directly under a prefix and its sub-folder prefixes.
    Public Class BlobDirectoryResult
        Public Property Files As New List(Of CloudBlockBlob)
        Public Property Directories As New List(Of String)
    End Class

End Class
