<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBugReport
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBugReport))
        Me.txtMessage = New System.Windows.Forms.TextBox()
        Me.btnSubmit = New System.Windows.Forms.Button()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.pbScreenshot = New System.Windows.Forms.PictureBox()
        Me.btnPasteScreenshot = New System.Windows.Forms.Button()
        CType(Me.pbScreenshot, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtMessage
        '
        Me.txtMessage.Location = New System.Drawing.Point(10, 10)
        Me.txtMessage.Multiline = True
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMessage.Size = New System.Drawing.Size(580, 180)
        Me.txtMessage.TabIndex = 0
        '
        'btnSubmit
        '
        Me.btnSubmit.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnSubmit.Location = New System.Drawing.Point(513, 453)
        Me.btnSubmit.Name = "btnSubmit"
        Me.btnSubmit.Size = New System.Drawing.Size(80, 30)
        Me.btnSubmit.TabIndex = 3
        Me.btnSubmit.Text = "Submit"
        Me.btnSubmit.UseVisualStyleBackColor = True
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(10, 458)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(0, 13)
        Me.lblStatus.TabIndex = 4
        '
        'pbScreenshot
        '
        Me.pbScreenshot.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbScreenshot.Location = New System.Drawing.Point(10, 200)
        Me.pbScreenshot.Name = "pbScreenshot"
        Me.pbScreenshot.Size = New System.Drawing.Size(500, 300)
        Me.pbScreenshot.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbScreenshot.TabIndex = 1
        Me.pbScreenshot.TabStop = False
        '
        'btnPasteScreenshot
        '
        Me.btnPasteScreenshot.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnPasteScreenshot.Location = New System.Drawing.Point(10, 516)
        Me.btnPasteScreenshot.Name = "btnPasteScreenshot"
        Me.btnPasteScreenshot.Size = New System.Drawing.Size(200, 30)
        Me.btnPasteScreenshot.TabIndex = 2
        Me.btnPasteScreenshot.Text = "Paste Screenshot (Ctrl+V)"
        Me.btnPasteScreenshot.UseVisualStyleBackColor = True
        '
        'frmBugReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(600, 556)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.btnSubmit)
        Me.Controls.Add(Me.btnPasteScreenshot)
        Me.Controls.Add(Me.pbScreenshot)
        Me.Controls.Add(Me.txtMessage)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBugReport"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Report Bug"
        CType(Me.pbScreenshot, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnPasteScreenshot As Button
End Class
