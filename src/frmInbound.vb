' Resends the inbound receiving email for the selected grid row. It checks that the row is posted,
' then searches blob storage under owner/year/Inbound/pro-number prefixes. Matching files are
' downloaded to a temp folder, and the subject and body come from defaults or the customer's
' templates. Everything is then passed to the email form. The form-level CONN connection is opened
' if needed and is not closed here.
Imports TelroTro.AzureBlobHelper

Partial Public Class frmInbound

    Private Async Sub cmdResendEmail_Click(sender As Object, e As EventArgs) Handles cmdResendEmail.Click
        ' With nothing selected, the click is ignored silently.
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub

        Dim selRow = DataGridView1.SelectedRows(0)
        Dim proNumber = selRow.Cells("Pronumber").Value.ToString()
        Dim ownerCode = selRow.Cells("Owner").Value.ToString()
        Dim status = selRow.Cells("Status").Value.ToString()
        Dim poNumber As String = ""
        ' The PO number is optional; when it is Nothing it stays empty, so any {PONumber} token
        ' becomes blank.
        If Not selRow.Cells("Ponumber").Value Is Nothing Then
            poNumber = selRow.Cells("Ponumber").Value.ToString()
        End If

        ' Only POSTED items can be resent
        If status.ToUpper <> "POSTED" Then
            MsgBox("Only 'Posted' items can be resent.", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' Every exit after this point restores the cursor: the no-files branch, the success path
        ' and the Catch.
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim possibleYears As New List(Of String)
            Dim processDate As Date = Now
            ' The ninth cell, read by position rather than by name, supplies the process date; if
            ' it is not a valid date, today is used for both the search and the email text.
            If IsDate(selRow.Cells(8).Value) Then
                processDate = CDate(selRow.Cells(8).Value)
            End If

            ' A process date from the previous year yields three candidate years: that year, the
            ' current year, and the year before it. A date in the current year yields two.
            possibleYears.Add(processDate.ToString("yyyy"))
            If processDate.Year <> Now.Year Then possibleYears.Add(Now.ToString("yyyy"))
            possibleYears.Add(processDate.AddYears(-1).ToString("yyyy"))

            Dim blobList As New List(Of String)
            Dim checkedPaths As New List(Of String)

            ' Distinct keeps a year from being searched twice. The loop stops at the first prefix
            ' that returns any blob, so later years are never combined with it.
            For Each y In possibleYears.Distinct()
                ' Trimming keeps padded grid values from breaking the prefix. The trailing slash
                ' confines matches to this pro number's folder, not to other numbers that begin
                ' with the same digits.
                Dim prefix As String = $"{ownerCode.Trim()}/{y}/Inbound/{proNumber.Trim()}/"
                ' Each tried prefix is recorded so the not-found message can list all of them.
                checkedPaths.Add(prefix)
                Dim files = Await AzureBlobHelper.ListBlobsAsync(prefix)
                If files.Count > 0 Then
                    blobList.AddRange(files)
                    Exit For
                End If
            Next

            If blobList.Count = 0 Then
                Me.Cursor = Cursors.Default
                MsgBox("No files found in Cloud Storage." & vbCrLf & "Searched Paths:" & vbCrLf & String.Join(vbCrLf, checkedPaths), MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            ' --- DOWNLOAD & PREPARE ---
            ' 2. Filter the blobs to avoid sending duplicates
            ' Rule: If we have an Original Excel (.xls or .xlsx), ignore the CSV (.csv)
            If blobList.Any(Function(f) f.ToLower().EndsWith(".xls") OrElse f.ToLower().EndsWith(".xlsx")) Then blobList = blobList.Where(Function(f) Not f.ToLower().EndsWith(".csv")).ToList()

            ' 3. Prefer the Excel files; if none are left, keep the filtered list
            Dim excelFiles = blobList.Where(Function(f) f.ToLower().EndsWith(".xls") OrElse f.ToLower().EndsWith(".xlsx")).ToList()
            ' If every blob was a CSV, the CSV files are kept and attached.
            If excelFiles.Count > 0 Then blobList = excelFiles

            ' 4. Download to Temp
            Dim tempDir As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "ZENMEZO_Resend_" & proNumber)
            ' The folder is named after the pro number and reused by later resends, but only the
            ' paths downloaded in this run are attached.
            If Not System.IO.Directory.Exists(tempDir) Then System.IO.Directory.CreateDirectory(tempDir)

            Dim emailAttachments As New List(Of String)
            For Each blob In blobList
                Dim fileName = System.IO.Path.GetFileName(blob)
                Dim localPath = System.IO.Path.Combine(tempDir, fileName)
                Await DownloadBlobAsync(blob, localPath)
                emailAttachments.Add(localPath)
            Next

            ' --- PREPARE EMAIL ---
            Dim emailTo As String = ""
            ' These defaults apply when the customer has no row or its template columns are null
            ' or blank.
            Dim emailBody As String = "Hello," & vbCrLf & vbCrLf & "Please find attached the Receiving Detail on : " & processDate.ToString("yyyy-MM-dd") & "." & vbCrLf & vbCrLf & "Thank you," & vbCrLf & vbCrLf & "BrariLin Storage"
            Dim emailSubject As String = "Receiving Detail " & processDate.ToString("yyyy-MM-dd")

            ' The shared connection is opened only when it is not already open.
            If CONN.State <> ConnectionState.Open Then CONN.Open()
            Using cmdMail As New SqlClient.SqlCommand("SELECT Email, EmailTemplate_In, EmailSubject_In, Email_In FROM TSCustomer WHERE CCode = @CCode", CONN)
                cmdMail.Parameters.AddWithValue("@CCode", ownerCode)
                Using reader As SqlClient.SqlDataReader = cmdMail.ExecuteReader
                    If reader.Read Then
                        If Not IsDBNull(reader("Email")) Then emailTo = reader("Email").ToString
                        ' A non-blank Email_In overrides the general Email. If no customer row
                        ' matches, the recipient stays empty.
                        If Not IsDBNull(reader("Email_In")) AndAlso Not String.IsNullOrWhiteSpace(reader("Email_In").ToString) Then emailTo = reader("Email_In").ToString
                        ' Replace is case-sensitive, so only the exact {ProNumber}, {PONumber} and
                        ' {Date} tokens are substituted.
                        If Not IsDBNull(reader("EmailTemplate_In")) AndAlso Not String.IsNullOrWhiteSpace(reader("EmailTemplate_In").ToString) Then
                            emailBody = reader("EmailTemplate_In").ToString
                            emailBody = emailBody.Replace("{ProNumber}", proNumber)
                            emailBody = emailBody.Replace("{PONumber}", poNumber)
                            emailBody = emailBody.Replace("{Date}", processDate.ToString("yyyy-MM-dd"))
                        End If
                        If Not IsDBNull(reader("EmailSubject_In")) AndAlso Not String.IsNullOrWhiteSpace(reader("EmailSubject_In").ToString) Then
                            emailSubject = reader("EmailSubject_In").ToString
                            emailSubject = emailSubject.Replace("{ProNumber}", proNumber)
                            emailSubject = emailSubject.Replace("{PONumber}", poNumber)
                            emailSubject = emailSubject.Replace("{Date}", processDate.ToString("yyyy-MM-dd"))
                        End If
                    End If
                End Using
            End Using

            Me.Cursor = Cursors.Default

            ' SHOW EMAIL FORM
            Dim frmE As New frmEmail()
            ' Pass data
            frmE.SetEmailData(emailTo, emailSubject, emailBody, emailAttachments, "inventory@warehouse.example")
            ' ShowDialog blocks until the email form closes; the downloaded files remain in the
            ' temp folder afterwards.
            frmE.ShowDialog()

        Catch ex As Exception
            ' Any failure in listing, downloading or the database query ends up here, and the
            ' handler stops without sending anything.
            Me.Cursor = Cursors.Default
            MsgBox("Error preparing Resend Email: " & ex.Message)
        End Try
    End Sub
End Class
