' Submits a bug report made of a trimmed message, an optional pasted screenshot, or both. A
' screenshot is first saved as a temporary JPEG, uploaded to blob storage under a timestamped
' name, and then deleted locally. The message and blob name are stored through DatabaseManager.
' After a successful save, any open admin and main forms are refreshed and this form closes. Any
' exception re-enables the button so the user can retry.
Imports System.IO

Partial Public Class frmBugReport

    Private Async Sub btnSubmit_Click(sender As Object, e As EventArgs) Handles btnSubmit.Click
        Dim msg As String = txtMessage.Text.Trim()

        ' Allow image-only reports
        If String.IsNullOrEmpty(msg) AndAlso pbScreenshot.Image Is Nothing Then
            MessageBox.Show("Please enter a message or paste a screenshot.", "Empty Report", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If

        ' The button stays disabled during the awaits so the report cannot be sent twice; it is
        ' re-enabled only on failure, because success closes the form.
        btnSubmit.Enabled = False
        lblStatus.Text = "Submitting report..."
        Me.Cursor = Cursors.WaitCursor

        Try
            Dim sasUrl As String = ""
            ' This stays empty when no screenshot is pasted, so the database row then gets an
            ' empty screenshot name.
            Dim blobName As String = ""

            ' Upload Screenshot (if pasted)
            If pbScreenshot.Image IsNot Nothing Then
                ' The GUID keeps temp files from separate reports from overwriting each other.
                Dim localImgPath As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "bug_" & Guid.NewGuid().ToString() & ".jpg")
                pbScreenshot.Image.Save(localImgPath, System.Drawing.Imaging.ImageFormat.Jpeg)

                Dim username As String = If(Not String.IsNullOrEmpty(Module1.Username), Module1.Username, If(Environment.UserName, "UnknownUser"))
                Dim timeStr As String = Now.ToString("yyyyMMdd_HHmmss")
                blobName = "BugReports/" & timeStr & "_" & username & ".jpg"

                ' Upload to Azure
                lblStatus.Text = "Uploading screenshot to Azure..."
                Try
                    Await AzureBlobHelper.UploadFileAsync(localImgPath, blobName)
                Finally
                    ' The temp copy is removed once the upload has finished or failed.
                    If File.Exists(localImgPath) Then File.Delete(localImgPath)
                End Try
            End If

            lblStatus.Text = "Saving report to database..."
            Dim dbMgr As New DatabaseManager()
            ' The Windows account name is used when the application-level username is empty.
            dbMgr.InsertBugReport(If(String.IsNullOrEmpty(Module1.Username), Environment.UserName, Module1.Username), msg, blobName)

            MessageBox.Show("Report submitted successfully. Thank you!", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)

            ' Errors while refreshing other forms are swallowed, so the report already saved is
            ' not shown to the user as failed.
            For Each f As Form In Application.OpenForms
                If TypeOf f Is frmBugReportAdmin Then
                    Try
                        CType(f, frmBugReportAdmin).btnRefresh_Click(Nothing, Nothing)
                    Catch
                    End Try
                End If
            Next

            ' refresh badge on any open frmMain
            For Each f As Form In Application.OpenForms
                If TypeOf f Is frmMain Then
                    Try
                        CType(f, frmMain).RefreshBugReportBadge()
                    Catch
                    End Try
                End If
            Next

            Me.Close()

        Catch ex As Exception
            MessageBox.Show("Failed to submit report: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            btnSubmit.Enabled = True
            lblStatus.Text = "Error during submission."
        Finally
            ' This runs on both success and failure, so the wait cursor is always cleared.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

End Class
