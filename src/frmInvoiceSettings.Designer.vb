<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInvoiceSettings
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
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.chkListGeneral = New System.Windows.Forms.CheckedListBox()
        Me.chkListReceiving = New System.Windows.Forms.CheckedListBox()
        Me.chkListShipping = New System.Windows.Forms.CheckedListBox()
        Me.chkListUnloading = New System.Windows.Forms.CheckedListBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(12, 18)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(262, 19)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Invoice Display Settings for: XYZ"
        '
        'btnSave
        '
        Me.btnSave.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnSave.Location = New System.Drawing.Point(608, 461)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(89, 32)
        Me.btnSave.TabIndex = 4
        Me.btnSave.Text = "Save Options"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnCancel.Location = New System.Drawing.Point(703, 461)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(89, 32)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Close"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'chkListGeneral
        '
        Me.chkListGeneral.CheckOnClick = True
        Me.chkListGeneral.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkListGeneral.FormattingEnabled = True
        Me.chkListGeneral.Location = New System.Drawing.Point(3, 16)
        Me.chkListGeneral.Name = "chkListGeneral"
        Me.chkListGeneral.Size = New System.Drawing.Size(242, 63)
        Me.chkListGeneral.TabIndex = 6
        '
        'chkListReceiving
        '
        Me.chkListReceiving.CheckOnClick = True
        Me.chkListReceiving.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkListReceiving.FormattingEnabled = True
        Me.chkListReceiving.Location = New System.Drawing.Point(3, 16)
        Me.chkListReceiving.Name = "chkListReceiving"
        Me.chkListReceiving.Size = New System.Drawing.Size(242, 276)
        Me.chkListReceiving.TabIndex = 7
        '
        'chkListShipping
        '
        Me.chkListShipping.CheckOnClick = True
        Me.chkListShipping.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkListShipping.FormattingEnabled = True
        Me.chkListShipping.Location = New System.Drawing.Point(3, 16)
        Me.chkListShipping.Name = "chkListShipping"
        Me.chkListShipping.Size = New System.Drawing.Size(242, 365)
        Me.chkListShipping.TabIndex = 8
        '
        'chkListUnloading
        '
        Me.chkListUnloading.CheckOnClick = True
        Me.chkListUnloading.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkListUnloading.FormattingEnabled = True
        Me.chkListUnloading.Location = New System.Drawing.Point(3, 16)
        Me.chkListUnloading.Name = "chkListUnloading"
        Me.chkListUnloading.Size = New System.Drawing.Size(242, 365)
        Me.chkListUnloading.TabIndex = 12
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkListGeneral)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 56)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(248, 82)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "General Options"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkListReceiving)
        Me.GroupBox2.Location = New System.Drawing.Point(16, 144)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(248, 295)
        Me.GroupBox2.TabIndex = 10
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Receiving Columns"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkListShipping)
        Me.GroupBox3.Location = New System.Drawing.Point(280, 56)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(248, 384)
        Me.GroupBox3.TabIndex = 11
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Shipping Columns"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.chkListUnloading)
        Me.GroupBox4.Location = New System.Drawing.Point(544, 56)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(248, 384)
        Me.GroupBox4.TabIndex = 13
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Unloading Columns"
        '
        'frmInvoiceSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(812, 508)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.lblTitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmInvoiceSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Invoice Display Settings"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents chkListGeneral As System.Windows.Forms.CheckedListBox
    Friend WithEvents chkListReceiving As System.Windows.Forms.CheckedListBox
    Friend WithEvents chkListShipping As System.Windows.Forms.CheckedListBox
    Friend WithEvents chkListUnloading As System.Windows.Forms.CheckedListBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
End Class
