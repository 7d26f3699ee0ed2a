' Moves PDF documents stored as blobs in the ShippingDocuments table onto disk and hands back a
' file path when one is viewed. The constructor keeps the connection string and creates the
' archive folder, which Log also writes its log file into. ArchivePendingPDFs writes every row
' that still has PDFData to that folder, then nulls the blob and records FilePath.
' GetPDFPathOrTemp prefers the stored FilePath and otherwise extracts the blob into the system
' temp folder. Both public methods catch every exception, log it, and return whatever result they
' had reached.
Imports System.IO
Imports System.Data.SqlClient

Public Class PDFArchiver

    ' CONFIGURATION
    Private Const ARCHIVE_FOLDER As String = "C:\ZENMEZO_Docs\"
    ''' <summary>
    ''' Set once in the constructor; each public method opens and disposes its own connection from
    ''' it.
    ''' </summary>
    Private ConnectionString As String

    Public Sub New(connString As String)
        Me.ConnectionString = connString

        ' Ensure the archive directory exists on startup
        If Not Directory.Exists(ARCHIVE_FOLDER) Then
            ' Must exist before Log appends to archive_log.txt here and before ArchivePendingPDFs
            ' writes files into it.
            Directory.CreateDirectory(ARCHIVE_FOLDER)
        End If
    End Sub

#Region "1. Background Archiving (The Mover)"
    ' Scans for PDFs stored in the database, saves them to disk, and updates the DB.
    Public Function ArchivePendingPDFs() As Integer
        ' Returned even when an exception stops the run, so it counts files written to disk, not
        ' rows updated.
        Dim archivedCount As Integer = 0
        Log("Starting ArchivePendingPDFs check...")

        Try
            Using conn As New SqlConnection(ConnectionString)
                conn.Open()
                ' Get records that have data in the database (implies they are not yet moved to disk)
                Dim sql = "SELECT DocID, Pronumber, DocType, PDFData, UploadDate FROM ShippingDocuments WHERE PDFData IS NOT NULL"

                ' Item1: DocID, Item2: FilePath (Stored so we know which ones to update later)
                Dim pendingUpdates As New List(Of Tuple(Of Integer, String))

                ' A row stops matching this query only once its PDFData is set to NULL below, so
                ' rows whose update never ran are picked up again next time.
                Using cmd As New SqlCommand(sql, conn)
                    Using reader = cmd.ExecuteReader()
                        While reader.Read()
                            Dim docID As Integer = reader.GetInt32(0)
                            Dim pro As Integer = reader.GetInt32(1)
                            Dim docType As String = If(reader.IsDBNull(2), "DOC", reader.GetString(2))
                            Dim pdfBytes As Byte() = CType(reader("PDFData"), Byte())
                            ' Formats the upload time to the second, giving text such as
                            ' yyyyMMdd_HHmmss, so two uploads of one type for one pro number a
                            ' second apart get different names.
                            Dim dateStr = reader.GetDateTime(4).ToString("yyyyMMdd_HHmmss")

                            ' File Name Convention: ProNumber_Type_Date_DocID.pdf
                            ' Example: 12345_POD_20231005_101.pdf
                            Dim fileName = $"{pro}_{docType}_{dateStr}_{docID}.pdf"
                            ' For example, pro 12345, a NULL DocType and DocID 101 give
                            ' 12345_DOC_<time>_101.pdf; the DocID suffix keeps names distinct even
                            ' when everything else matches.
                            Dim fullPath = Path.Combine(ARCHIVE_FOLDER, fileName)

                            ' Write to Disk
                            File.WriteAllBytes(fullPath, pdfBytes)

                            ' Mark for DB Update
                            pendingUpdates.Add(New Tuple(Of Integer, String)(docID, fullPath))
                            archivedCount += 1
                            Log("Saved PDF to disk: " & fileName)
                        End While
                    End Using
                End Using

                ' Execute DB Update (Remove BLOB, Save Path)
                If archivedCount > 0 Then
                    Log("Found " & CStr(archivedCount) & " files to archive. Updating Database...")
                    ' Each row is updated by its own command with no transaction, so an exception
                    ' part way leaves earlier rows pointing at files and later rows still holding
                    ' their blob; the next run writes those files again and overwrites them.
                    For Each item In pendingUpdates
                        Dim updateSql = "UPDATE ShippingDocuments SET PDFData = NULL, FilePath = @Path WHERE DocID = @ID"
                        Using updCmd As New SqlCommand(updateSql, conn)
                            updCmd.Parameters.AddWithValue("@Path", item.Item2)
                            updCmd.Parameters.AddWithValue("@ID", item.Item1)
                            updCmd.ExecuteNonQuery()
                        End Using
                        Log("Updated DB for DocID: " & CStr(item.Item1))
                    Next
                    Log("Archive process completed successfully.")
                Else
                    Log("No pending PDFs found.")
                End If
            End Using
        Catch ex As Exception
            Log("Error in ArchivePendingPDFs: " & ex.Message)
        End Try

        Return archivedCount
    End Function
#End Region

#Region "2. On-Demand Retrieval (The Provider)"
    ' Used when a user clicks "View". Returns the path.
    Public Function GetPDFPathOrTemp(docId As Integer) As String
        ' Stays empty when the DocID is missing, both columns are NULL, or any step throws, so
        ' callers must check for an empty string.
        Dim resultPath As String = ""
        Dim tempPath As String = ""
        Log("Requesting PDF for DocID: " & CStr(docId))

        Try
            Using conn As New SqlConnection(ConnectionString)
                conn.Open()
                Dim sql = "SELECT PDFData, FilePath FROM ShippingDocuments WHERE DocID = @ID"

                Using cmd As New SqlCommand(sql, conn)
                    cmd.Parameters.AddWithValue("@ID", docId)
                    Using reader = cmd.ExecuteReader()
                        If reader.Read() Then
                            ' 1. Try to get from Disk (FilePath)
                            If Not reader.IsDBNull(1) Then
                                resultPath = reader.GetString(1)
                                Log("File found on disk at: " & resultPath)
                            Else
                                ' 2. If not on disk, read from DB (PDFData)
                                If Not reader.IsDBNull(0) Then
                                    Dim pdfBytes As Byte() = CType(reader(0), Byte())
                                    ' Save to Temp for Viewer
                                    tempPath = Path.Combine(Path.GetTempPath(), String.Format("temp_view_{0}.pdf", docId))
                                    File.WriteAllBytes(tempPath, pdfBytes)
                                    resultPath = tempPath
                                    Log("File extracted from Blob to temp: " & tempPath)
                                End If
                            End If
                        Else
                            Log("DocID " & CStr(docId) & " not found in ShippingDocuments.")
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
            Log("Error in GetPDFPathOrTemp: " & ex.Message)
        End Try

        Return resultPath
    End Function
#End Region

    ' Private simple logger to file
    Private Sub Log(message As String)
        ' Every error is swallowed so that logging never interrupts the archiving or viewing code;
        ' each call opens, appends one timestamped line and closes the file.
        Try
            Dim logFile As String = Path.Combine(ARCHIVE_FOLDER, "archive_log.txt")
            Using sw As StreamWriter = File.AppendText(logFile)
                sw.WriteLine(DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & ": " & message)
            End Using
        Catch ex As Exception
            ' Ignore logging errors
        End Try
    End Sub

End Class
