' Collects a bug report or feedback message and an optional screenshot taken from the clipboard.
' The screenshot is kept only as the PictureBox image; Ctrl+V on the form and the Paste button
' both go through PasteImageFromClipboard. The Remove button clears that image again. The Paint
' handler draws a dashed placeholder with instructions whenever no image is set, so every change
' to the image is followed by Invalidate to redraw.
Imports System.Drawing.Drawing2D

Public Class frmBugReport
    Private pastedImagePath As String = ""

    Private Sub frmBugReport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ApplyProfessionalTheme()
        lblStatus.Text = "Write a message and paste an image (Ctrl+V) if needed."
        txtMessage.Focus()
        ' The form sees KeyDown before the focused control, so Ctrl+V attaches an image even while
        ' the text box has focus.
        Me.KeyPreview = True
    End Sub

    Private Sub ApplyProfessionalTheme()
        ' boldFont is shared by all four buttons; the text box and status label get their own
        ' sizes and styles below.
        Dim normalFont As New Font("Segoe UI", 9, FontStyle.Regular)
        Dim boldFont As New Font("Segoe UI", 9, FontStyle.Bold)
        Dim titleFont As New Font("Segoe UI", 11, FontStyle.Bold)

        Me.Font = normalFont
        Me.BackColor = Color.FromArgb(248, 249, 250)

        ' Label
        Label1.Font = titleFont
        Label1.ForeColor = Color.FromArgb(44, 62, 80)
        Label1.Text = "Report Bug / Submit Feedback"

        ' Text Message
        txtMessage.Font = New Font("Segoe UI", 10, FontStyle.Regular)
        txtMessage.BackColor = Color.White
        txtMessage.ForeColor = Color.FromArgb(44, 62, 80)

        ' Picture Box
        pbScreenshot.BackColor = Color.FromArgb(240, 244, 248)

        ' Buttons - Paste
        btnPaste.FlatStyle = FlatStyle.Flat
        btnPaste.FlatAppearance.BorderSize = 0
        btnPaste.BackColor = Color.FromArgb(52, 152, 219)
        btnPaste.ForeColor = Color.White
        btnPaste.Font = boldFont
        btnPaste.Cursor = Cursors.Hand

        ' Buttons - Remove
        btnRemoveImage.FlatStyle = FlatStyle.Flat
        btnRemoveImage.FlatAppearance.BorderSize = 0
        btnRemoveImage.BackColor = Color.FromArgb(231, 76, 60)
        btnRemoveImage.ForeColor = Color.White
        btnRemoveImage.Font = boldFont
        btnRemoveImage.Cursor = Cursors.Hand

        ' Buttons - Submit
        btnSubmit.FlatStyle = FlatStyle.Flat
        btnSubmit.FlatAppearance.BorderSize = 0
        btnSubmit.BackColor = Color.FromArgb(46, 204, 113)
        btnSubmit.ForeColor = Color.White
        btnSubmit.Font = boldFont
        btnSubmit.Cursor = Cursors.Hand

        ' Buttons - Cancel
        btnCancel.FlatStyle = FlatStyle.Flat
        ' Cancel alone keeps a thin grey border on a white background, while the other buttons are
        ' borderless and filled with colour.
        btnCancel.FlatAppearance.BorderSize = 1
        btnCancel.FlatAppearance.BorderColor = Color.FromArgb(189, 195, 199)
        btnCancel.BackColor = Color.White
        btnCancel.ForeColor = Color.FromArgb(127, 140, 141)
        btnCancel.Font = boldFont
        btnCancel.Cursor = Cursors.Hand

        ' Status Label
        lblStatus.Font = New Font("Segoe UI", 9, FontStyle.Italic)
        lblStatus.ForeColor = Color.FromArgb(127, 140, 141)
    End Sub

    Private Sub pbScreenshot_Paint(sender As Object, e As PaintEventArgs) Handles pbScreenshot.Paint
        ' The placeholder is drawn only while no image is set; once an image is assigned, the
        ' PictureBox shows it and this handler adds nothing.
        If pbScreenshot.Image Is Nothing Then
            Using sf As New StringFormat()
                sf.Alignment = StringAlignment.Center
                sf.LineAlignment = StringAlignment.Center

                Dim bounds As Rectangle = pbScreenshot.ClientRectangle
                Using dashedPen As New Pen(Color.FromArgb(189, 195, 199), 2)
                    dashedPen.DashStyle = DashStyle.Dash
                    ' The 2-pixel pen is centred on its path, so insetting by 2 and shrinking by 5
                    ' keeps the dashes inside the client area; a 200x100 box gets a rectangle from
                    ' (2,2) to (197,97).
                    e.Graphics.DrawRectangle(dashedPen, 2, 2, bounds.Width - 5, bounds.Height - 5)
                End Using

                Using drawFont As New Font("Segoe UI", 10, FontStyle.Regular), drawBrush As New SolidBrush(Color.FromArgb(127, 140, 141))
                    e.Graphics.DrawString("No screenshot attached." & vbCrLf &
                                          "Press PrtScn and paste here (Ctrl+V) or click 'Paste Screenshot'",
                                          drawFont, drawBrush, bounds, sf)
                End Using
            End Using
        End If
    End Sub

    Private Sub frmBugReport_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' The clipboard is checked before the call, so Ctrl+V with only text on the clipboard
        ' shows no "No image" box; that message appears only from the button.
        If e.Control AndAlso e.KeyCode = Keys.V AndAlso Clipboard.ContainsImage() Then
            PasteImageFromClipboard()
        End If
    End Sub

    Private Sub btnPaste_Click(sender As Object, e As EventArgs) Handles btnPaste.Click
        PasteImageFromClipboard()
    End Sub

    Private Sub PasteImageFromClipboard()
        If Clipboard.ContainsImage() Then
            Try
                ' Directly set the image to the PictureBox (no file saving)
                pbScreenshot.Image = Clipboard.GetImage()
                lblStatus.Text = "Image pasted."
                btnRemoveImage.Visible = True
                ' The redraw removes the placeholder text and border.
                pbScreenshot.Invalidate()
            Catch ex As Exception
                MessageBox.Show("Failed to paste image: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        Else
            MessageBox.Show("No image found in clipboard.", "Paste", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub btnRemoveImage_Click(sender As Object, e As EventArgs) Handles btnRemoveImage.Click
        pbScreenshot.Image = Nothing
        btnRemoveImage.Visible = False
        lblStatus.Text = "Image removed."
        ' With Image cleared, the repaint brings the dashed placeholder back.
        pbScreenshot.Invalidate()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
