' Crawls blob storage through AzureBlobHelper, lists folders and files in a ListView, and lets the
' user delete or recompress the selected files. Each row's Tag holds its StorageItemAnalysis
' record, which delete and compress read back to get blob paths and skip folder rows. RunAnalysis
' is the single refresh path: form load, the Analyze button and the end of each delete or compress
' run all call it, so the list is rebuilt after every change. Compression downloads each blob to a
' temp file, re-encodes JPEGs at a chosen quality and uploads the result over the same path.
Imports System.IO

Public Class frmStorageAnalysis
    ''' <summary>
    ''' Results of the latest crawl, replaced wholesale by each RunAnalysis and read by DisplayData.
    ''' </summary>
    Private _analysisData As List(Of AzureBlobHelper.StorageItemAnalysis)
    ''' <summary>
    ''' Created on the first folder row from the list's font and reused for every later folder row
    ''' and run.
    ''' </summary>
    Private _boldFont As Font

    Private Async Sub frmStorageAnalysis_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Await RunAnalysis()
    End Sub

    Private Async Sub btnAnalyze_Click(sender As Object, e As EventArgs) Handles btnAnalyze.Click
        ' Call the unified analysis
        Await RunAnalysis()
    End Sub

    Public Async Function RunAnalysis() As Task
        Try
            Me.Cursor = Cursors.WaitCursor
            Me.lblStatus.Text = "Crawling storage... Please wait."
            ' Pumps pending messages so the cursor and status text repaint before the crawl is
            ' awaited.
            Application.DoEvents()

            ' Clear list and set Loading state visually in listview
            Me.lvAnalysis.Items.Clear()

            ' If this throws, the list stays cleared, _analysisData keeps its previous value and
            ' the status shows Error.
            _analysisData = Await AzureBlobHelper.AnalyzeContainerAsync()

            DisplayData()

            ' The count covers folder rows as well as file rows.
            Me.lblStatus.Text = $"Analysis Complete. Found {_analysisData.Count} items."

        Catch ex As Exception
            MsgBox("Analysis failed: " & ex.Message)
            Me.lblStatus.Text = "Error"
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Appends rows without clearing, so it relies on RunAnalysis having cleared the list first.
    ''' Both branches add five subitems in the order size, count, original, savings, last modified,
    ''' so the columns line up for folders and files.
    ''' </summary>
    Private Sub DisplayData()
        ' Display flattened hierarchy
        For Each item In _analysisData
            Dim lvi As New ListViewItem
            lvi.Text = item.Path
            lvi.Tag = item ' Store object for deletion

            If item.IsFolder Then
                ' Use Bold font for folders
                If _boldFont Is Nothing Then _boldFont = New Font(Me.lvAnalysis.Font, FontStyle.Bold)
                lvi.Font = _boldFont
                lvi.SubItems.Add(Helper.FormatBytes(item.TotalBytes)) ' Total Size
                lvi.SubItems.Add(item.FileCount.ToString() & " items") ' File Count

                lvi.SubItems.Add("") ' Orig
                lvi.SubItems.Add("") ' Savings
                ' The null-conditional yields Nothing when no date is known; folders show a short
                ' date, files the general date-time format "g".
                lvi.SubItems.Add(item.LastModified?.ToShortDateString()) ' Last Mod
            Else
                lvi.SubItems.Add(Helper.FormatBytes(item.CurrentSize))
                lvi.SubItems.Add("") ' Count

                lvi.SubItems.Add(Helper.FormatBytes(item.OriginalSize))
                lvi.SubItems.Add(Helper.FormatBytes(item.Savings))
                lvi.SubItems.Add(item.LastModified?.ToString("g"))
            End If
            Me.lvAnalysis.Items.Add(lvi)
        Next
    End Sub


    ''' <summary>The selected rows that are files; folder rows are skipped by delete and compress.</summary>
    Private Function SelectedFileCount() As Integer
        ' The cast works because DisplayData sets every row's Tag to its analysis record.
        Return Me.lvAnalysis.SelectedItems.Cast(Of ListViewItem)().Count(Function(l) Not CType(l.Tag, AzureBlobHelper.StorageItemAnalysis).IsFolder)
    End Function

    Private Async Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        If Me.lvAnalysis.SelectedItems.Count = 0 Then Return

        ' Only file rows are counted, since only files are deleted below.
        Dim count = SelectedFileCount()
        ' With only folders selected, count is 0 and the prompt still appears, but the loop
        ' deletes nothing.
        If MsgBox($"Are you sure you want to delete {count} selected file(s) from Azure?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Return

        Try
            Me.Cursor = Cursors.WaitCursor
            Me.lblStatus.Text = "Deleting files..."

            ' Deletes run one at a time; if one fails, earlier deletions stand and the refresh
            ' after the loop is skipped.
            For Each lvi As ListViewItem In Me.lvAnalysis.SelectedItems
                Dim item = CType(lvi.Tag, AzureBlobHelper.StorageItemAnalysis)
                If Not item.IsFolder Then
                    Await AzureBlobHelper.DeleteBlobAsync(item.Path)
                End If
            Next

            ' RunAnalysis replaces this text almost at once with its own status.
            Me.lblStatus.Text = "Deletion complete."
            ' Refresh
            Await RunAnalysis()

        Catch ex As Exception
            MsgBox("Delete failed: " & ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub


    Private Async Sub btnCompress50_Click(sender As Object, e As EventArgs) Handles btnCompress50.Click
        ' pct is the JPEG quality level passed to the encoder, not a size fraction.
        Await CompressSelectedImages(50)
    End Sub

    Private Async Sub btnCompress25_Click(sender As Object, e As EventArgs) Handles btnCompress25.Click
        Await CompressSelectedImages(25)
    End Sub


    Private Async Function CompressSelectedImages(pct As Integer) As Task
        If Me.lvAnalysis.SelectedItems.Count = 0 Then Return

        Try
            Me.Cursor = Cursors.WaitCursor
            Dim i As Integer = 0
            Dim total As Integer = SelectedFileCount()

            For Each lvi As ListViewItem In Me.lvAnalysis.SelectedItems
                Dim item = CType(lvi.Tag, AzureBlobHelper.StorageItemAnalysis)
                If item.IsFolder Then Continue For

                Me.lblStatus.Text = $"Compressing {i + 1}/{total}: {item.Name}"
                Application.DoEvents()

                Await CompressAzureImageAsync(item.Path, pct)

                ' Only files are counted. With 3 rows selected and one of them a folder, the
                ' status shows 1/2 and 2/2, then reports 2 images processed.
                i += 1
            Next

            ' i also counts non-JPEG files, which CompressAzureImageAsync skips without an error.
            Me.lblStatus.Text = $"Compression complete. {i} images processed."
            Await RunAnalysis()

        Catch ex As Exception
            MsgBox("Compression failed: " & ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Downloads the blob and, when it is a JPEG, re-encodes it at the given quality and uploads it
    ''' back under the same path; an image of another format is left as it is.
    ''' </summary>
    Private Async Function CompressAzureImageAsync(blobPath As String, pct As Integer) As Task
        ' GUID names keep concurrent or repeated runs from colliding; the source keeps its
        ' extension.
        Dim tempFile As String = Path.Combine(Path.GetTempPath(), "source_" & Guid.NewGuid().ToString() & Path.GetExtension(blobPath))
        Dim compFile As String = Path.Combine(Path.GetTempPath(), "comp_" & Guid.NewGuid().ToString() & ".jpg")

        Try
            ' 1. Download Source
            Await AzureBlobHelper.DownloadFileAsync(blobPath, tempFile)

            ' 2. Compress
            Using img As Image = Image.FromFile(tempFile)
                ' Returning here still runs the Finally block, so the download is deleted and
                ' nothing is uploaded.
                If Not img.RawFormat.Equals(Imaging.ImageFormat.Jpeg) Then Return
                Dim jgpEncoder As System.Drawing.Imaging.ImageCodecInfo = GetEncoder(Imaging.ImageFormat.Jpeg)
                Dim qualityEncoder As Imaging.Encoder = Imaging.Encoder.Quality
                Using encoderParams As Imaging.EncoderParameters = New Imaging.EncoderParameters(1)
                    ' CLng selects the Int64 overload that the quality parameter expects.
                    Dim qualityParam As Imaging.EncoderParameter = New Imaging.EncoderParameter(qualityEncoder, CLng(pct))
                    encoderParams.Param(0) = qualityParam
                    ' Saving goes to a separate file because Image.FromFile keeps tempFile locked
                    ' until img is disposed.
                    img.Save(compFile, jgpEncoder, encoderParams)
                End Using
            End Using

            ' 3. Upload, overwriting in place

            ' Upload New (Overwrite)
            Await AzureBlobHelper.UploadFileAsync(compFile, blobPath)

        Finally
            ' Both temp files are removed whether the upload succeeded, failed or was skipped.
            If File.Exists(tempFile) Then File.Delete(tempFile)
            If File.Exists(compFile) Then File.Delete(compFile)
        End Try
    End Function

End Class
