Imports System.IO

''' <summary>
''' The older attachment calls: the attachment's name and data are read from the Attachments table
''' through the second connection CONN_A, which is left open for the caller.
''' </summary>
Public Class AzureCall

    ''' <summary>
    ''' Returns a read link, valid for the given days/hours/minutes, to the blob named by the first
    ''' column of sql's first row (or blobName when sql is empty); "" on failure. The container is
    ''' the program's own. errMessage is by value: an Async function has no ByRef parameters.
    ''' </summary>
    Public Async Function GetSasUriAsync(days As Integer, hours As Integer, minutes As Integer, container As String,
                                         errMessage As String, blobName As String, sql As String) As Task(Of String)
        Try
            If sql <> "" Then blobName = Convert.ToString(ReadRows(sql).Rows(0)(0))
            Dim validHours As Integer = Math.Max(1, days * 24 + hours + If(minutes > 0, 1, 0))
            Return Await AzureBlobHelper.GetSasUrlAsync(blobName, validHours)
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Writes the binary first column of row rowIndex of sql to fileName, with ".pdf" appended
    ''' when addPdfExtension is 1.
    ''' </summary>
    Public Async Function DownloadBlobAsync(sql As String, fileName As String, errorMessage As String,
                                            addPdfExtension As Integer, rowIndex As Integer) As Task
        Dim data As Byte() = CType(ReadRows(sql).Rows(rowIndex)(0), Byte())
        Await Task.Run(Sub() File.WriteAllBytes(fileName & If(addPdfExtension = 1, ".pdf", ""), data))
    End Function

    Private Shared Function ReadRows(sql As String) As DataTable
        If CONN_A.State <> ConnectionState.Open Then CONN_A.Open()
        Dim dt As New DataTable()
        Using da As New SqlClient.SqlDataAdapter(sql, CONN_A)
            da.Fill(dt)
        End Using
        Return dt
    End Function
End Class

''' <summary>Answer of frmInboundSub.GetAzureSearchRecord: Content is Nothing when no blob matched.</summary>
Public Class AzureSearchResponse
    Public Property Content As AzureSearchRecord
End Class

''' <summary>A blob found by name: its folder, and a read link to that blob.</summary>
Public Class AzureSearchRecord
    Public Property BlobName As String
    Public Property DirectoryPath As String
    Public Property CurrentSharedFolder As String
End Class
