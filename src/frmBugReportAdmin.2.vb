''' <summary>
''' When the selected grid row changes, the old screenshot is cleared and the row's screenshot_path
''' blob name is turned into an expiring link, which is loaded in the background. If the selection
''' moved during the await, the result is dropped, and a failure shows the no-image label.
''' </summary>
Public Class frmBugReportAdmin

    Private Async Sub DataGridView1_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridView1.SelectionChanged
        If DataGridView1.CurrentRow Is Nothing Then Return
        lblNoImage.Visible = False
        pbScreenshot.Image = Nothing


        Dim selectedRow As DataGridViewRow = DataGridView1.CurrentRow
        Dim blobName As String = Convert.ToString(selectedRow.Cells("screenshot_path").Value)
        If String.IsNullOrEmpty(blobName) Then
            Return
        End If
        Try
            Dim sasUrl = Await AzureBlobHelper.GetSasUrlAsync(blobName, 168)
            If DataGridView1.CurrentRow IsNot selectedRow Then Return
            Dim rq As String = sasUrl
            pbScreenshot.LoadAsync(rq)
        Catch ex As Exception
            lblNoImage.Visible = True
        End Try
    End Sub


End Class
