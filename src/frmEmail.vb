' Collects recipients, subject, body and attachment paths for one outgoing message, then builds a
' MIME message and sends it over SMTP when Send is clicked. A caller can prefill the form through
' SetEmailData and AddAttachment, and the user can edit it. _attachmentPaths and the
' lstAttachments items are kept in matching order, one entry per file name shown, so removal works
' by position. SetStatus and AddAttachment move their work to the UI thread, so background code
' can report progress while the form is open. The form closes with DialogResult OK after a
' successful send, and Cancel closes it with Cancel.
Imports MailKit.Net.Smtp
Imports MailKit
Imports MimeKit
Imports System.IO

Public Class frmEmail

    ' Store attachment file paths
    Private _attachmentPaths As New List(Of String)

    ''' <summary>
    ''' Populates the email form with data
    ''' </summary>
    Public Sub SetEmailData(ByVal toAddr As String, ByVal subject As String, ByVal body As String, Optional ByVal attachmentPaths As List(Of String) = Nothing, Optional ByVal ccAddr As String = "ic@company.example")
        txtTo.Text = toAddr
        txtCC.Text = ccAddr
        txtSubject.Text = subject
        rtbBody.Text = body

        ' A given list replaces the stored paths and each file name is shown in the list box; with
        ' Nothing, the stored attachments stay as they are.
        If attachmentPaths IsNot Nothing Then
            _attachmentPaths = attachmentPaths
            For Each path In _attachmentPaths
                lstAttachments.Items.Add(System.IO.Path.GetFileName(path))
            Next
        End If
    End Sub

    Public Sub SetStatus(ByVal message As String, ByVal enableSend As Boolean)
        ' When called from another thread, the call is re-run on the UI thread through Invoke,
        ' which waits for it; DoEvents then repaints the label at once.
        If Me.InvokeRequired Then
            Me.Invoke(Sub() SetStatus(message, enableSend))
        Else
            lblStatus.Text = message
            btnSend.Enabled = enableSend
            Application.DoEvents()
        End If
    End Sub

    Public Sub AddAttachment(ByVal filePath As String)
        If Me.InvokeRequired Then
            Me.Invoke(Sub() AddAttachment(filePath))
        Else
            ' A path already stored is ignored, so this method never attaches the same file twice;
            ' the check is an exact string match, so differently written paths to one file both
            ' pass.
            If Not _attachmentPaths.Contains(filePath) Then
                _attachmentPaths.Add(filePath)
                lstAttachments.Items.Add(System.IO.Path.GetFileName(filePath))
                Application.DoEvents()
            End If
        End If
    End Sub

    Private Sub frmEmail_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Gives the attachment list a right-click menu whose only item removes the selected file,
        ' doing the same as the Delete key.
        Dim menu As New ContextMenuStrip()
        Dim removeItem As New ToolStripMenuItem("Remove Attachment")
        AddHandler removeItem.Click, AddressOf RemoveSelectedAttachment
        menu.Items.Add(removeItem)
        lstAttachments.ContextMenuStrip = menu
    End Sub

    ' --- SENDING LOGIC ---
    Private Sub btnSend_Click(sender As Object, e As EventArgs) Handles btnSend.Click
        ' 1. Validation
        If txtTo.Text.Trim() = "" Then
            MsgBox("Please enter a Recipient (To) address.")
            Return
        End If

        ' 2. UI Feedback
        lblStatus.Text = "Sending..."
        btnSend.Enabled = False
        Application.DoEvents()

        Try
            ' 3. Create Message Object
            Dim emailMessage As New MimeMessage()

            ' 4. Set Sender (From)
            emailMessage.From.Add(New MailboxAddress("Company ORDERDESK", "order@company.example"))

            ' 5. Set Recipients (To)
            For Each recipient In txtTo.Text.Split(New Char() {","c, ";"c}, StringSplitOptions.RemoveEmptyEntries)
                ' Addresses may be separated by commas or semicolons, so the text "A, B;" yields A
                ' and B. Blank pieces are skipped, and a piece that MailboxAddress.Parse rejects
                ' throws and lands in the Catch below.
                If Not recipient.Trim() = "" Then emailMessage.To.Add(MailboxAddress.Parse(recipient.Trim()))
            Next

            ' 6. Set CC
            If Not txtCC.Text.Trim() = "" Then
                For Each cc In txtCC.Text.Split(New Char() {","c, ";"c}, StringSplitOptions.RemoveEmptyEntries)
                    If Not cc.Trim() = "" Then emailMessage.Cc.Add(MailboxAddress.Parse(cc.Trim()))
                Next
            End If

            ' 6a. Add Hidden Copy (BCC)
            emailMessage.Bcc.Add(MailboxAddress.Parse("archive@company.example"))

            ' 7. Set Subject
            emailMessage.Subject = txtSubject.Text

            ' 8. Handle Read Receipt Request 
            If chkReadReceipt.Checked Then
                ' With the box ticked, both receipt headers ask for read notifications to return
                ' to the sending mailbox.
                emailMessage.Headers.Add(MimeKit.HeaderId.DispositionNotificationTo, "order@company.example")
                emailMessage.Headers.Add("Return-Receipt-To", "order@company.example")
            End If

            ' 9. Build Body & Attachments
            Dim bodyBuilder As New BodyBuilder()

            ' The plain text is HTML-encoded first so characters such as < show literally, then
            ' each line feed becomes a br tag so line breaks survive in the HTML body.
            Dim htmlBody = System.Net.WebUtility.HtmlEncode(rtbBody.Text).Replace(vbLf, "<br>")
            bodyBuilder.HtmlBody = "<p>" & htmlBody & "</p>"

            For Each file In _attachmentPaths
                ' Paths whose file no longer exists are skipped without warning instead of failing
                ' the send.
                If System.IO.File.Exists(file) Then
                    bodyBuilder.Attachments.Add(file)
                End If
            Next

            emailMessage.Body = bodyBuilder.ToMessageBody()

            ' 10. Connect and Send
            Using smtp As New SmtpClient()
                ' SslOnConnect starts TLS as soon as the connection opens, so the configured port
                ' must expect implicit TLS; host, port and credentials come from application
                ' settings.
                smtp.Connect(My.Settings.SmtpHost, My.Settings.SmtpPort, MailKit.Security.SecureSocketOptions.SslOnConnect)
                smtp.Authenticate(My.Settings.SmtpUser, My.Settings.SmtpPassword)
                smtp.Send(emailMessage)
                smtp.Disconnect(True)
            End Using

            MsgBox("Email Sent Successfully!", MsgBoxStyle.Information)
            Me.DialogResult = DialogResult.OK
            Me.Close()

        Catch ex As Exception
            ' Any failure while building, connecting or sending is shown, and Send is re-enabled
            ' so the user can correct the input and retry with the form still open.
            MsgBox("Failed to send email: " & ex.Message, MsgBoxStyle.Critical)
            lblStatus.Text = "Error"
            btnSend.Enabled = True
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub lstAttachments_KeyDown(sender As Object, e As KeyEventArgs) Handles lstAttachments.KeyDown
        If e.KeyCode = Keys.Delete OrElse e.KeyCode = Keys.Back Then
            RemoveSelectedAttachment()
        End If
    End Sub

    Private Sub RemoveSelectedAttachment()
        If lstAttachments.SelectedIndex = -1 Then Return

        ' The list shows the stored paths in their order, so one position removes both.
        _attachmentPaths.RemoveAt(lstAttachments.SelectedIndex)
        ' The stored path is removed first, which leaves SelectedIndex unchanged, so the same
        ' index still points at the list item to remove.
        lstAttachments.Items.RemoveAt(lstAttachments.SelectedIndex)
    End Sub

End Class
