' Shows a Crystal report filtered by a ShippingID parameter and lets the user print it, save it as
' a PDF, or save it as a PDF and email it. The form loads the report once it is shown, using the
' shared values CR_Name and CR_Param. It keeps one ReportDocument for viewing, printing and export
' until the form closes. Emailing goes through Export, which uses the IsEmail flag both to capture
' the attachment path and to report success back to btnSend_Click. Leaving the owner combo looks
' up that customer's name and email address to fill the recipient box.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Microsoft.Win32
Imports MimeKit
Imports MailKit.Net
Imports MailKit.Net.Smtp

Public Class frmPrint
    ''' <summary>
    ''' params, param and paramValue are reused on every LoadReport call, which clears them first so
    ''' values do not pile up.
    ''' </summary>
    Dim params As ParameterFields = New ParameterFields()
    Dim param As ParameterField = New ParameterField
    Dim paramValue As ParameterDiscreteValue = New ParameterDiscreteValue
    ''' <summary>
    ''' One report instance serves the viewer, printing and export for the form's lifetime;
    ''' FormClosing closes and disposes it.
    ''' </summary>
    Dim myReport As New ReportDocument
    ''' <summary>
    ''' Path of the exported PDF. Export sets it only during a send, and btnSend_Click then attaches
    ''' it.
    ''' </summary>
    Dim pdffileattach As String
    ''' <summary>
    ''' btnSend_Click sets this before calling Export. Export clears it only after a successful
    ''' save, so a True value afterwards means the save was cancelled or failed.
    ''' </summary>
    Dim IsEmail As Boolean = False
    ''' <summary>
    ''' Set when ExportToPDF hits a locked file, so Export stops without opening Explorer or
    ''' recording an attachment.
    ''' </summary>
    Dim pdfExportFailed As Boolean = False
    Dim cmd As SqlCommand
    ''' <summary>
    ''' HTML footer appended after the message body built from the text box.
    ''' </summary>
    Dim EmailNotice As String = "<hr> <b> CONFIDENTIALITY NOTICE: </b>" & vbCrLf & "This message and any attachments are solely for the use of the individual or entity to which this message is addressed and contains information that is confidential. If the reader of this message is not the intended recipient, you are hereby notified that any review, re-transmission, disclosure, copying, distribution or the taking of any action in reliance on the contents of this communication by persons or entities other than the intended recipient is strictly prohibited. If you have received this message in error, please contact the sender and delete the material from any computer."

    Private Sub frmPrint_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Clears the shared customer code so the next opening of this form does not preselect this
        ' owner.
        EmailCustomer = ""
        myReport.Close()
        myReport.Dispose()
    End Sub

    Private Sub frmSPrint_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Sets ForceLargerFonts for the Crystal PDF exporter under the current user before any
            ' export runs, creating the key if it is absent.
            Dim keyName As String = "SOFTWARE\SAP BusinessObjects\Crystal Reports for .NET Framework 4.0\Crystal Reports\Export\Pdf"
            Dim key As RegistryKey = Registry.CurrentUser.OpenSubKey(keyName, True)
            If key Is Nothing Then key = Registry.CurrentUser.CreateSubKey(keyName)
            key.SetValue("ForceLargerFonts", 1, RegistryValueKind.DWord)
            key.Close()

            ApplyCustomFormatToAllDatePickers(Me, "yyyy-MM-dd")

            ' Sending stays disabled until the Shown handler has loaded the report.
            btnSend.Enabled = False

            Using con As New SqlConnection(CONN.ConnectionString)
                con.Open()

                ' The owner list holds customers whose CType contains the letter O, ordered by
                ' code. The code serves as both the displayed text and the value.
                Using da As New SqlDataAdapter("SELECT CCode,CName from TSCustomer WHERE CType LIKE '%O%' order by CCode", con)
                    Dim ds As New DataSet()

                    da.Fill(ds, "CCode")

                    cmbOwner.DisplayMember = "CCode"
                    cmbOwner.ValueMember = "CCode"
                    cmbOwner.DataSource = (ds.Tables(0))
                    ' Preselects the customer passed in through EmailCustomer, if any.
                    cmbOwner.Text = EmailCustomer
                End Using
            End Using

        Catch ex As Exception
            ErrorLog("frmPrint_Load", ex.ToString)
            MsgBox("Error loading print form: " & ex.Message)
        End Try
    End Sub

    Private Sub LogOnToReport(ByVal server As String, ByVal db As String, ByVal id As String, ByVal pw As String, ByVal redoc As ReportDocument)
        Dim lo As New TableLogOnInfo()
        ' Crystal keeps logon info per table, so each table gets the same server, database and
        ' credentials; lo is simply rebound to each table's own info.
        For Each rtables As Table In redoc.Database.Tables
            lo = rtables.LogOnInfo
            lo.ConnectionInfo.ServerName = server
            lo.ConnectionInfo.DatabaseName = db
            lo.ConnectionInfo.UserID = id
            lo.ConnectionInfo.Password = pw
            rtables.ApplyLogOnInfo(lo)
        Next
    End Sub

    Public Sub LoadReport()

        Try
            params.Clear()
            ' The same param object is added again below, so its old current values must go first.
            param.CurrentValues.Clear()

            param.ParameterFieldName = "ShippingID"
            paramValue.Value = CR_Param
            param.CurrentValues.Add(paramValue)
            params.Add(param)

            ' CR_Name is appended directly to the application folder, so it must begin with a path
            ' separator, e.g. "\Reports\Notice.rpt".
            Dim reportPath = My.Application.Info.DirectoryPath & CR_Name

            If Not System.IO.File.Exists(reportPath) Then
                MsgBox("Report file not found: " & reportPath & vbCrLf & "Please ensure the report file exists on this PC.", vbExclamation)
                Return
            End If

            myReport.Load(reportPath)

            ' The server name comes from Load_Address with its whitespace removed.
            LogOnToReport(RemoveWhitespace(Load_Address()), "HC_Storage", "<DB_USER>", "<DB_PASSWORD>", myReport)

            ' Sets ShippingID by name when the lookup finds it. Otherwise CR_Param goes into the
            ' first parameter, so a report whose single parameter has another name still gets the
            ' value.
            If myReport.DataDefinition.ParameterFields.Count > 0 Then
                If myReport.DataDefinition.ParameterFields("ShippingID") IsNot Nothing Then
                    myReport.SetParameterValue("ShippingID", CR_Param)
                Else
                    myReport.SetParameterValue(0, CR_Param)
                End If
            End If

            ' Giving the viewer the same parameter value keeps it from prompting for ShippingID.
            CrystalReportViewer1.ParameterFieldInfo = params
            CrystalReportViewer1.ReportSource = myReport

        Catch ex As Exception
            ErrorLog("frmPrint_LoadReport", ex.ToString)
            MsgBox("Error loading report: " & ex.Message)
        End Try
    End Sub

    Private Sub frmPrint_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Loading here rather than in Load lets the form appear first; DoEvents lets pending
        ' messages run before Send is enabled.
        LoadReport()
        Application.DoEvents()
        btnSend.Enabled = True
    End Sub

    Public Sub ExportToPDF(filePath As String)
        ' Reset on every call so an earlier locked-file failure does not block a later export.
        pdfExportFailed = False
        Try
            Dim diskOpts As New CrystalDecisions.Shared.DiskFileDestinationOptions()
            Dim exportOpts As CrystalDecisions.Shared.ExportOptions
            Dim formatOpts As New CrystalDecisions.Shared.PdfRtfWordFormatOptions()

            diskOpts.DiskFileName = filePath
            ' Options are set on the report's own ExportOptions, so Export below writes a PDF to
            ' filePath with default PDF format options.
            exportOpts = myReport.ExportOptions

            With exportOpts
                .ExportDestinationType = CrystalDecisions.Shared.ExportDestinationType.DiskFile
                .ExportFormatType = CrystalDecisions.Shared.ExportFormatType.PortableDocFormat
                .DestinationOptions = diskOpts
                .FormatOptions = formatOpts
            End With

            myReport.Export()

        Catch ex As System.IO.IOException
            ' Handle file locked by another process (e.g., PDF open in viewer)
            pdfExportFailed = True
            MsgBox("The PDF file is currently open or being used by another process." & vbCrLf &
                   "Please close the file and try again.", vbExclamation, "File In Use")

        Catch ex As Exception
            ' Other errors are rethrown with a prefixed message, leaving pdfExportFailed False;
            ' Export catches, logs and shows them.
            Throw New Exception("PDF Export Failed: " & ex.Message)
        End Try
    End Sub

    Private Sub Export()
        Dim SFD As New SaveFileDialog
        Try
            With SFD
                .Filter = "PDF files (*.PDF)|*.PDF"
                .FilterIndex = 1
                .RestoreDirectory = True
                ' The suggested file name is the shared pdfFile value.
                .FileName = pdfFile
            End With

            If SFD.ShowDialog = System.Windows.Forms.DialogResult.OK Then

                ExportToPDF(SFD.FileName)
                ' The locked-file message has already been shown. Returning leaves IsEmail True,
                ' so a pending send stops too.
                If pdfExportFailed Then Return
                ' In email mode, the saved path becomes the attachment and clearing IsEmail
                ' signals success. Otherwise Explorer opens the folder holding the new file.
                If IsEmail = True Then
                    IsEmail = False
                    pdffileattach = SFD.FileName
                Else
                    Process.Start("Explorer.exe", System.IO.Path.GetDirectoryName(SFD.FileName))
                End If
            End If

        Catch ex As Exception
            ' Errors rethrown by ExportToPDF land here with IsEmail untouched, so a pending send
            ' is abandoned.
            ErrorLog("frmPrint_Export", ex.ToString)
            MessageBox.Show("Cannot read file from disk. Original error: " & ex.Message)
        Finally
        End Try
    End Sub

    Private Sub EXPORTPDFToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EXPORTPDFToolStripMenuItem.Click
        Export()
    End Sub

    Public Sub PDFEMAILToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PDFEMAILToolStripMenuItem.Click

        ' Panel1 holds the email fields; the subject and message are refilled each time it opens.
        Panel1.Visible = True

        ' The subject is the PDF file name with that fixed folder removed, e.g.
        ' "C:\TelroTro\PDF\N1.pdf" gives "N1.pdf".
        txtSubject.Text = pdfFile.Replace("C:\TelroTro\PDF\", "")

        RtxtMessage.Text = "Hello Team," & vbCrLf & "Please find the attached details of a Warehouse Notice." & vbCrLf & "Thank you," & vbCrLf & "BRARILIN" & vbCrLf
        cmbOwner.Text = EmailCustomer
        ' Focus goes to the owner box so leaving it runs cmbOwner_Leave, which fills the recipient
        ' box.
        cmbOwner.Focus()

    End Sub

    Private Sub btnSend_Click(sender As Object, e As EventArgs) Handles btnSend.Click

        Dim bBuilder As BodyBuilder = New BodyBuilder()
        Dim strGetMsg As String = ""
        lblstatus.Text = "EXPORTING PDF....."
        Application.DoEvents()
        IsEmail = True
        ' Export runs outside this Try and handles its own errors; sending stops when the export
        ' did not produce a file.
        Export()
        ' A True value here means the dialog was cancelled, the file was locked or the export
        ' threw. The flag is reset so the next send starts clean.
        If IsEmail Then
            IsEmail = False
            lblstatus.Text = ""
            Return
        End If
        Try
            Dim eMessage As New MimeMessage()
            eMessage.From.Add(New MailboxAddress("BRARILIN ORDERDESK", "order@company.example"))

            'Pisahkan email berdasarkan tanda ";" dan tambahkan ke daftar penerima
            Dim emailList As New InternetAddressList()

            ' Recipients are separated by semicolons and blank pieces are skipped, so a trailing
            ' semicolon adds nothing. An address that Parse rejects throws into the Catch below,
            ' and nothing is sent.
            For Each email In txtTo.Text.Split(";"c)
                If Not String.IsNullOrWhiteSpace(email) Then
                    emailList.Add(MailboxAddress.Parse(email.Trim()))
                End If
            Next
            eMessage.To.AddRange(emailList)

            ' Every message also carries a fixed Cc and Bcc recipient besides those typed in.
            eMessage.Cc.Add(New MailboxAddress("Inventory Control", "inventory@company.example"))
            eMessage.Bcc.Add(MailboxAddress.Parse("archive@company.example"))
            eMessage.Subject = txtSubject.Text

            ' Each non-empty line is HTML-encoded and wrapped in a paragraph, and each empty line
            ' becomes a paragraph holding a line break. For example, the lines "Hello Team," and
            ' "" give "<p>Hello Team,</p><p><br></p>".
            For Each str As String In RtxtMessage.Lines
                If str.Length > 0 Then
                    Dim strTmp As String = ""
                    Dim strLen As Integer

                    strTmp += System.Net.WebUtility.HtmlEncode(str).Insert(0, "<p>")
                    strLen = strTmp.Length
                    strTmp = strTmp.Insert(strLen, "</p>")
                    strGetMsg = strGetMsg + strTmp
                ElseIf str.Length = 0 Then
                    Dim strTmp As String = ""
                    strTmp = strTmp.Insert(0, "</p>") 'Kasih tag HTML P untuk end paragraph
                    strTmp = strTmp.Insert(0, "<br>") 'Kasih tag HTML BR untuk kosong 1 baris
                    strTmp = strTmp.Insert(0, "<p>") 'Kasih tag HTML P untuk new paragraph
                    strGetMsg = strGetMsg + strTmp
                End If
            Next

            bBuilder.HtmlBody = strGetMsg + EmailNotice

            ' Attaches, by path, the file that Export just saved.
            bBuilder.Attachments.Add(pdffileattach)
            eMessage.Body = bBuilder.ToMessageBody()

            Using clnt As New SmtpClient
                ' The server certificate is accepted only when .NET validation reported no SSL
                ' policy errors.
                clnt.ServerCertificateValidationCallback = Function(s, certificate, chain, sslPolicyErrors) sslPolicyErrors = System.Net.Security.SslPolicyErrors.None
                ' Host, port and credentials come from application settings. SslOnConnect starts
                ' TLS as soon as the connection opens.
                clnt.Connect(My.Settings.SmtpHost, My.Settings.SmtpPort, MailKit.Security.SecureSocketOptions.SslOnConnect)
                clnt.Authenticate(My.Settings.SmtpUser, My.Settings.SmtpPassword)

                lblstatus.Text = "SENDING EMAIL....."
                Application.DoEvents()
                clnt.Send(eMessage)
                clnt.Disconnect(True)
            End Using

            lblstatus.Text = "DONE."

            MsgBox("Email Sent Successfully!!!")
            ' The panel is hidden and the form closed only after a successful send; on failure
            ' both stay open for another try.
            Panel1.Visible = False
            Me.Close()
        Catch ex As Exception
            ErrorLog("frmPrint_btnSend_Click", ex.ToString)
            MsgBox("Send EMail Failed: " & ex.Message)
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Panel1.Visible = False
    End Sub

    Private Sub btnTo_Click(sender As Object, e As EventArgs)
        txtTo.Text = "user1@company.example, user2@company.example"
    End Sub

    Private Sub PRINTToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PRINTToolStripMenuItem.Click
        Try
            ' Forces single-sided printing, then prints one uncollated copy of all pages (start
            ' and end page 0). The form closes on success.
            myReport.PrintOptions.PrinterDuplex = CrystalDecisions.Shared.PrinterDuplex.Simplex 'for non duplex
            myReport.PrintToPrinter(1, False, 0, 0)
            Me.Close()
        Catch ex As Exception
            ErrorLog("frmPrint_PRINTToolStripMenuItem_Click", ex.ToString)
            MsgBox("Printing Failed: " & ex.Message)
        End Try
    End Sub

    Private Sub cmbOwner_Leave(sender As Object, e As EventArgs) Handles cmbOwner.Leave
        Dim dr As SqlDataReader = Nothing
        Dim strValue As String

        Try
            If cmbOwner.Text <> "" Then
                ' The code is uppercased in the box before both lookups use it.
                cmbOwner.Text = UCase(cmbOwner.Text)

                ' Both queries run on the shared CONN that DBopen opens, not on a connection of
                ' their own.
                DBopen(False)

                cmd = New SqlCommand("SELECT CName from TSCustomer WHERE CCode = @CCode ", CONN)
                cmd.Parameters.AddWithValue("@CCode", cmbOwner.Text)
                ' If no customer matches, ExecuteScalar returns Nothing and the name box is
                ' emptied.
                txtOwnerN.Text = cmd.ExecuteScalar

                cmd = New SqlCommand("SELECT Email, Email_Out from TSCustomer WHERE CCode = @CCode ", CONN)
                cmd.Parameters.AddWithValue("@CCode", cmbOwner.Text)
                dr = cmd.ExecuteReader
                If dr.Read Then
                    strValue = ""
                    If Not IsDBNull(dr("Email")) Then
                        strValue = dr("Email").ToString
                    End If

                    ' Email_Out replaces Email whenever it is non-blank. With no matching row,
                    ' txtTo keeps its previous contents.
                    If Not IsDBNull(dr("Email_Out")) AndAlso Not String.IsNullOrWhiteSpace(dr("Email_Out").ToString) Then
                        strValue = dr("Email_Out").ToString
                    End If

                    txtTo.Text = strValue
                End If
                dr.Close()

                DBClose()
            End If
        Catch ex As Exception
            ErrorLog("frmPrint_cmbOwner_Leave", ex.ToString)
            ' DBClose above was skipped on failure, so the reader and the shared connection are
            ' closed here.
            If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
            CONN.Close()
            MsgBox("Error loading customer info: " & ex.Message)

        End Try
    End Sub

End Class
