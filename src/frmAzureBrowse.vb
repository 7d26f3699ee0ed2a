''' <summary>
''' Picks one cloud file under RelativeSearchPath (e.g. "Inbound\57": that folder under any
''' owner/year); SelectedPath is the chosen blob's full name.
''' </summary>
Public Class frmAzureBrowse
    Public Property RelativeSearchPath As String = ""
    Public Property SelectedPath As String = ""

    Private Async Sub frmAzureBrowse_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Not Visible Then Return
        SelectedPath = ""
        lstFiles.Items.Clear()
        Dim folder As String = "/" & RelativeSearchPath.Replace("\", "/").Trim("/"c) & "/"
        Try
            For Each blobName In Await AzureBlobHelper.ListFilesAsync()
                If ("/" & blobName).Contains(folder) Then lstFiles.Items.Add(blobName)
            Next
        Catch ex As Exception
            MsgBox("Error listing cloud files: " & ex.Message)
        End Try
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click, lstFiles.DoubleClick
        If lstFiles.SelectedItem Is Nothing Then
            DialogResult = DialogResult.None
            Return
        End If
        SelectedPath = lstFiles.SelectedItem.ToString()
        DialogResult = DialogResult.OK
    End Sub
End Class
