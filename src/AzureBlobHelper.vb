' Provides shared async helpers for one Azure Blob Storage container, named by ConnectionString
' and ContainerName: upload, download, listing, existence checks, moves, deletes, size totals and
' age filters. Each method builds its own account, client and container references from those two
' values, so no connection state is kept between calls. The listing methods page through results
' with a continuation token until the service returns none, and count a blob only when it is a
' CloudBlockBlob. If the container is missing, the listing methods return an empty result or zero
' instead of failing. Any failure is rethrown as a plain Exception whose message is a
' method-specific prefix followed by the original message.
Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Blob
Imports System.IO

Partial Public Class AzureBlobHelper

    ' --------------------------------------------------------------------------------
    ' EXISTING UPLOAD METHOD
    ' --------------------------------------------------------------------------------
    Public Shared Async Function UploadFileAsync(localPath As String, blobName As String) As Task(Of String)
        ' Returns the blob name it was given, so callers can keep it for later lookups or
        ' downloads.
        Try
            ' 1. Connect
            Dim storageAccount As CloudStorageAccount = CloudStorageAccount.Parse(ConnectionString)
            ' Parsing fails on a malformed connection string; that error is caught below and
            ' rethrown with the upload prefix.
            Dim blobClient As CloudBlobClient = storageAccount.CreateCloudBlobClient()
            Dim container As CloudBlobContainer = blobClient.GetContainerReference(ContainerName)

            ' 2. Create Container if missing
            Await container.CreateIfNotExistsAsync()

            ' 3. Reference the Blob
            Dim blockBlob As CloudBlockBlob = container.GetBlockBlobReference(blobName)

            ' 4. Upload
            Using fileStream As FileStream = File.OpenRead(localPath)
                ' The local file is streamed as it is read, and any blob already at blobName is
                ' replaced by the new content.
                Await blockBlob.UploadFromStreamAsync(fileStream)
            End Using

            Return blobName ' Return the name so we can search for it later

        Catch ex As Exception
            ' Only the message text is carried into the new exception; the original exception is
            ' not attached as an inner exception.
            Throw New Exception("Azure Upload Failed: " & ex.Message)
        End Try
    End Function

    ' --------------------------------------------------------------------------------
    ' NEW: LIST FILES
    ' --------------------------------------------------------------------------------
    Public Shared Async Function ListFilesAsync(Optional prefix As String = Nothing) As Task(Of List(Of String))
        ' The list is created before the Try so it can be returned empty when the container does
        ' not exist.
        Dim fileList As New List(Of String)
        Try
            Dim storageAccount As CloudStorageAccount = CloudStorageAccount.Parse(ConnectionString)
            Dim blobClient As CloudBlobClient = storageAccount.CreateCloudBlobClient()
            Dim container As CloudBlobContainer = blobClient.GetContainerReference(ContainerName)

            ' Check if container exists first
            Dim exists = Await container.ExistsAsync()
            ' A missing container is reported as an empty list, not as an error.
            If Not exists Then Return fileList

            ' Fetch all blobs in the container
            Dim blobToken As BlobContinuationToken = Nothing
            Do
                ' A Nothing prefix lists the whole container, while a prefix such as "Posts/"
                ' keeps only names that start with it. Flat listing returns full names like
                ' "Posts/02_2026/image.jpg" without folder entries.
                Dim response = Await container.ListBlobsSegmentedAsync(prefix, True, BlobListingDetails.None, Nothing, blobToken, Nothing, Nothing)
                ' The token is saved before the results are read; a Nothing token ends the loop
                ' after this page.
                blobToken = response.ContinuationToken

                For Each item In response.Results
                    ' Page and append blobs fail this test and are left out of the list.
                    If TypeOf item Is CloudBlockBlob Then
                        Dim blob = CType(item, CloudBlockBlob)
                        fileList.Add(blob.Name)
                    End If
                Next
            Loop While blobToken IsNot Nothing

            Return fileList
        Catch ex As Exception
            ' Failures in any page discard the names already gathered, so callers get either the
            ' complete list or an exception.
            Throw New Exception("Error listing files: " & ex.Message)
        End Try
    End Function

    ' --------------------------------------------------------------------------------
    ' NEW: CALCULATE CONTAINER SIZE
    ' --------------------------------------------------------------------------------
    Public Shared Async Function GetStorageUsageAsync() As Task(Of Long)
        ' Returns total bytes used in the container
        Dim totalBytes As Long = 0
        Try
            Dim storageAccount As CloudStorageAccount = CloudStorageAccount.Parse(ConnectionString)
            Dim blobClient As CloudBlobClient = storageAccount.CreateCloudBlobClient()
            Dim container As CloudBlobContainer = blobClient.GetContainerReference(ContainerName)

            Dim exists = Await container.ExistsAsync()
            ' A missing container reports zero bytes used.
            If Not exists Then Return 0

            Dim blobToken As BlobContinuationToken = Nothing
            Do
                ' Iterate blobs (Flat list)
                Dim response = Await container.ListBlobsSegmentedAsync(Nothing, True, BlobListingDetails.Metadata, Nothing, blobToken, Nothing, Nothing)
                blobToken = response.ContinuationToken

                For Each item In response.Results
                    If TypeOf item Is CloudBlockBlob Then
                        Dim blob = CType(item, CloudBlockBlob)
                        ' Sums the blob lengths in bytes; for example, blobs of 1000 and 2500
                        ' bytes give 3500. Blobs of other types are left out of the total.
                        totalBytes += blob.Properties.Length
                    End If
                Next
            Loop While blobToken IsNot Nothing

            ' The total uses a Long, so containers holding more than 2 GB are counted without
            ' overflow.
            Return totalBytes
        Catch ex As Exception
            Throw New Exception("Error calculating storage usage: " & ex.Message)
        End Try
    End Function

    ' --------------------------------------------------------------------------------
    ' NEW: DOWNLOAD FILE
    ' --------------------------------------------------------------------------------
    Public Shared Async Function DownloadFileAsync(blobName As String, localDestinationPath As String) As Task(Of Boolean)
        Try
            Dim storageAccount As CloudStorageAccount = CloudStorageAccount.Parse(ConnectionString)
            Dim blobClient As CloudBlobClient = storageAccount.CreateCloudBlobClient()
            Dim container As CloudBlobContainer = blobClient.GetContainerReference(ContainerName)
            ' Getting a reference makes no network call, so a missing blob shows up only when the
            ' download runs.
            Dim blockBlob As CloudBlockBlob = container.GetBlockBlobReference(blobName)

            ' Download
            Await blockBlob.DownloadToFileAsync(localDestinationPath, FileMode.Create)
            ' The method returns True or throws; it never returns False.
            Return True
        Catch ex As Exception
            Throw New Exception("Download Failed: " & ex.Message)
        End Try
    End Function

    ' --------------------------------------------------------------------------------
    ' NEW: CHECK EXISTS
    ' --------------------------------------------------------------------------------
    Public Shared Async Function BlobExistsAsync(blobName As String) As Task(Of Boolean)
        Try
            Dim storageAccount As CloudStorageAccount = CloudStorageAccount.Parse(ConnectionString)
            Dim blobClient As CloudBlobClient = storageAccount.CreateCloudBlobClient()
            Dim container As CloudBlobContainer = blobClient.GetContainerReference(ContainerName)
            ' A bad blob name surfaces from ExistsAsync, not from this reference step.
            Dim blockBlob As CloudBlockBlob = container.GetBlockBlobReference(blobName)

            Return Await blockBlob.ExistsAsync()
        Catch ex As Exception
            ' Failures such as a bad connection string or a network error are raised rather than
            ' reported as False, so False means only a missing blob.
            Throw New Exception("Exists Check Failed: " & ex.Message)
        End Try
    End Function

    ' --------------------------------------------------------------------------------
    ' NEW: MOVE FILE
    ' --------------------------------------------------------------------------------
    Public Shared Async Function MoveFileAsync(sourceBlobName As String, destinationBlobName As String) As Task
        Try
            Dim storageAccount As CloudStorageAccount = CloudStorageAccount.Parse(ConnectionString)
            Dim blobClient As CloudBlobClient = storageAccount.CreateCloudBlobClient()
            Dim container As CloudBlobContainer = blobClient.GetContainerReference(ContainerName)

            Dim sourceBlob As CloudBlockBlob = container.GetBlockBlobReference(sourceBlobName)
            Dim destinationBlob As CloudBlockBlob = container.GetBlockBlobReference(destinationBlobName)

            ' A blob moved onto its own name is already in place, so nothing is copied or deleted.
            If String.Equals(sourceBlobName, destinationBlobName, StringComparison.Ordinal) Then Return

            ' A missing source ends the move quietly, without copying, deleting or raising an
            ' error.
            Dim exists = Await sourceBlob.ExistsAsync()
            If Not exists Then
                Return
            End If

            ' Start Copy
            Await destinationBlob.StartCopyAsync(sourceBlob)

            ' Wait for copy to complete (DestinationBlob status)
            Dim status As CopyStatus = CopyStatus.Pending
            ' Polling continues for as long as the status stays Pending, with no limit on the
            ' number of rounds.
            While status = CopyStatus.Pending
                ' Small delay to prevent tight loop hammering
                Await Task.Delay(200)
                ' FetchAttributesAsync refreshes CopyState from the service; without it the status
                ' read below would never change.
                Await destinationBlob.FetchAttributesAsync()
                If destinationBlob.CopyState IsNot Nothing Then
                    status = destinationBlob.CopyState.Status
                Else
                    ' No copy state: treat an existing destination as copied
                    Dim destinationExists = Await destinationBlob.ExistsAsync()
                    ' When the destination exists but has no copy state, the loop treats the copy
                    ' as finished and leaves.
                    If destinationExists Then
                        status = CopyStatus.Success
                    Else
                        status = CopyStatus.Failed
                    End If
                End If
            End While

            ' The source is deleted only after a successful copy, so a failed or aborted copy
            ' leaves the source intact.
            If status = CopyStatus.Success Then
                ' Delete Source
                Await sourceBlob.DeleteAsync()
            Else
                ' This exception is caught just below and rewrapped, so callers see messages such
                ' as "Move Failed: Copy failed status: Aborted".
                Throw New Exception("Copy failed status: " & status.ToString())
            End If

        Catch ex As Exception
            Throw New Exception("Move Failed: " & ex.Message)
        End Try
    End Function

    ' --------------------------------------------------------------------------------
    ' NEW: DELETE FILE
    ' --------------------------------------------------------------------------------
    Public Shared Async Function DeleteBlobAsync(blobName As String) As Task(Of Boolean)
        ' Returns True when a blob was removed and False when nothing existed under that name.
        Try
            Dim storageAccount As CloudStorageAccount = CloudStorageAccount.Parse(ConnectionString)
            Dim blobClient As CloudBlobClient = storageAccount.CreateCloudBlobClient()
            Dim container As CloudBlobContainer = blobClient.GetContainerReference(ContainerName)
            Dim blob As CloudBlockBlob = container.GetBlockBlobReference(blobName)

            ' Deleting a blob that does not exist is not an error; it returns False.
            Return Await blob.DeleteIfExistsAsync()
        Catch ex As Exception
            Throw New Exception("Delete Failed: " & ex.Message)
        End Try
    End Function

    ' --------------------------------------------------------------------------------
    ' NEW: LIST DIRECTORY (HYDRATED)
    ' --------------------------------------------------------------------------------
    Public Shared Async Function ListDirectoryAsync(Optional prefix As String = "") As Task(Of BlobDirectoryResult)
        ' The result object is created before the Try so it can be returned empty when the
        ' container is missing.
        Dim result As New BlobDirectoryResult
        Try
            Dim storageAccount As CloudStorageAccount = CloudStorageAccount.Parse(ConnectionString)
            Dim blobClient As CloudBlobClient = storageAccount.CreateCloudBlobClient()
            Dim container As CloudBlobContainer = blobClient.GetContainerReference(ContainerName)

            If Not Await container.ExistsAsync() Then Return result

            Dim blobToken As BlobContinuationToken = Nothing
            Do
                ' Hierarchical listing (not flat) to simulate folders
                Dim response = Await container.ListBlobsSegmentedAsync(prefix, False, BlobListingDetails.None, Nothing, blobToken, Nothing, Nothing)
                blobToken = response.ContinuationToken

                For Each item In response.Results
                    If TypeOf item Is CloudBlockBlob Then
                        ' The whole blob object is kept, so callers can read its properties
                        ' without another request.
                        result.Files.Add(CType(item, CloudBlockBlob))
                    ElseIf TypeOf item Is CloudBlobDirectory Then
                        ' Each directory is stored as its full prefix, e.g. "Posts/02_2026/",
                        ' which can be passed back in as the prefix of a deeper listing.
                        result.Directories.Add(CType(item, CloudBlobDirectory).Prefix)
                    End If
                Next
            Loop While blobToken IsNot Nothing

            Return result
        Catch ex As Exception
            Throw New Exception("Error listing directory: " & ex.Message)
        End Try
    End Function

    ' --------------------------------------------------------------------------------
    ' NEW: ANALYZE STORAGE (BY FOLDER) - PREFIX BASED
    ' --------------------------------------------------------------------------------
    Public Shared Async Function AnalyzeContainerAsync() As Task(Of List(Of StorageItemAnalysis))
        ' Use Flat Listing to traverse everything, then aggregates into folders manually.
        ' This is more reliable than recursive API calls.
        Dim result As New List(Of StorageItemAnalysis)
        ' Maps each folder path such as "Posts/" to the one folder entry also added to result, so
        ' totals added later show up in the returned list.
        Dim rootMap As New Dictionary(Of String, StorageItemAnalysis) ' Aggregation Map

        Try
            Dim storageAccount As CloudStorageAccount = CloudStorageAccount.Parse(ConnectionString)
            Dim blobClient As CloudBlobClient = storageAccount.CreateCloudBlobClient()
            Dim container As CloudBlobContainer = blobClient.GetContainerReference(ContainerName)

            ' A missing container yields an empty analysis.
            If Not Await container.ExistsAsync() Then Return result

            Dim blobToken As BlobContinuationToken = Nothing
            Do
                ' FLAT LISTING: Fetch ALL blobs (useful for getting full stats)
                Dim response = Await container.ListBlobsSegmentedAsync(Nothing, True, BlobListingDetails.None, Nothing, blobToken, Nothing, Nothing)
                blobToken = response.ContinuationToken

                For Each item In response.Results
                    If TypeOf item Is CloudBlockBlob Then
                        Dim blob = CType(item, CloudBlockBlob)
                        Dim size = blob.Properties.Length
                        ' Full names are kept, and folders exist only as "/"-separated segments of
                        ' these names.
                        Dim blobPath = blob.Name ' e.g. "Posts/02_2026/image.jpg"

                        ' Add as a File entry always (so we can see individual files)
                        ' AND contribute to folder sizes if needed.

                        ' 1. Create File Entry
                        result.Add(New StorageItemAnalysis With {
                            .Name = Path.GetFileName(blobPath),
                            .Path = blobPath,
                            .IsFolder = False,
                            .SizeBytes = size,
                            .ItemCount = 1,
                            .LastModified = If(blob.Properties.LastModified.HasValue, blob.Properties.LastModified.Value.LocalDateTime, DateTime.MinValue)
                        })

                        ' 2. Aggregate into Folders
                        ' Logic: Split path. For "Posts/02_2026/file.jpg", we check "Posts/", "Posts/02_2026/" stats.

                        Dim parts = blobPath.Split("/"c)
                        ' The path is built one segment at a time, so each folder key is the full
                        ' path from the root.
                        Dim currentPath As String = ""

                        ' Iterate through ancestors
                        For i As Integer = 0 To parts.Length - 2 ' Skip the filename itself
                            currentPath = String.Concat(currentPath, parts(i), "/")

                            ' Keys are compared case-sensitively, so "Posts/" and "posts/" make
                            ' two separate folders.
                            If Not rootMap.ContainsKey(currentPath) Then
                                rootMap.Add(currentPath, New StorageItemAnalysis With {
                                    .Name = parts(i) & "/",
                                    .Path = currentPath,
                                    .IsFolder = True,
                                    .SizeBytes = 0,
                                    .ItemCount = 0
                                })
                                ' A folder enters the result once, right after the first file
                                ' found under it, so folders and files are interleaved in listing
                                ' order.
                                result.Add(rootMap(currentPath))
                            End If

                            ' Each ancestor receives the full file size. For example, files of 100
                            ' and 300 bytes under "Posts/02_2026/" give both "Posts/" and
                            ' "Posts/02_2026/" 400 bytes and an ItemCount of 2.
                            rootMap(currentPath).SizeBytes += size
                            rootMap(currentPath).ItemCount += 1
                        Next
                    End If
                Next
            Loop While blobToken IsNot Nothing

            ' Returns file and folder entries together; IsFolder tells them apart.
            Return result
        Catch ex As Exception
            Throw New Exception("Analysis Failed: " & ex.Message)
        End Try
    End Function

    ' --------------------------------------------------------------------------------
    ' NEW: CLEANUP BLOBS OLDER THAN DATE
    ' --------------------------------------------------------------------------------
    Public Shared Async Function FindBlobsOlderThanAsync(cutoffDate As Date) As Task(Of List(Of StorageItemAnalysis))
        Dim result As New List(Of StorageItemAnalysis)
        Try
            Dim storageAccount As CloudStorageAccount = CloudStorageAccount.Parse(ConnectionString)
            Dim blobClient As CloudBlobClient = storageAccount.CreateCloudBlobClient()
            Dim container As CloudBlobContainer = blobClient.GetContainerReference(ContainerName)

            ' A missing container yields an empty list.
            If Not Await container.ExistsAsync() Then Return result

            Dim blobToken As BlobContinuationToken = Nothing
            Do
                ' List ALL blobs flat
                Dim response = Await container.ListBlobsSegmentedAsync(Nothing, True, BlobListingDetails.None, Nothing, blobToken, Nothing, Nothing)
                blobToken = response.ContinuationToken

                For Each item In response.Results
                    If TypeOf item Is CloudBlockBlob Then
                        Dim blob = CType(item, CloudBlockBlob)

                        ' Check Date
                        Dim lastMod As DateTime? = If(blob.Properties.LastModified.HasValue, blob.Properties.LastModified.Value.LocalDateTime, DateTime.MinValue)

                        ' The blob's time is converted to local time and compared with cutoffDate
                        ' as passed in, with no conversion of cutoffDate. A blob modified at
                        ' exactly the cutoff is not included.
                        If lastMod.HasValue AndAlso lastMod.Value < cutoffDate Then
                            ' Matching blobs are only reported here; nothing is deleted by this
                            ' method.
                            result.Add(New StorageItemAnalysis With {
                                .Name = Path.GetFileName(blob.Name),
                                .Path = blob.Name,
                                .IsFolder = False,
                                .SizeBytes = blob.Properties.Length,
                                .ItemCount = 1,
                                .LastModified = lastMod
                            })
                        End If
                    End If
                Next
            Loop While blobToken IsNot Nothing

            ' Results follow the service's listing order and are not sorted by date.
            Return result
        Catch ex As Exception
            Throw New Exception("Cleanup Search Failed: " & ex.Message)
        End Try
    End Function

End Class
