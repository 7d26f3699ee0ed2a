<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBugReportAdmin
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBugReportAdmin))
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.btnArchive = New System.Windows.Forms.Button()
        Me.btnCopyDetails = New System.Windows.Forms.Button()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.lblCount = New System.Windows.Forms.Label()
        Me.btnSendEmail = New System.Windows.Forms.Button()
        Me.btnShowArchived = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblNoImage = New System.Windows.Forms.Label()
        Me.pbScreenshot = New System.Windows.Forms.PictureBox()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.pbScreenshot, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.Location = New System.Drawing.Point(1, 1)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(722, 500)
        Me.DataGridView1.TabIndex = 0
        '
        'btnArchive
        '
        Me.btnArchive.Location = New System.Drawing.Point(408, 514)
        Me.btnArchive.Name = "btnArchive"
        Me.btnArchive.Size = New System.Drawing.Size(155, 30)
        Me.btnArchive.TabIndex = 4
        Me.btnArchive.Text = "Archive Bug Report"
        Me.btnArchive.UseVisualStyleBackColor = True
        '
        'btnCopyDetails
        '
        Me.btnCopyDetails.Location = New System.Drawing.Point(746, 210)
        Me.btnCopyDetails.Name = "btnCopyDetails"
        Me.btnCopyDetails.Size = New System.Drawing.Size(105, 30)
        Me.btnCopyDetails.TabIndex = 3
        Me.btnCopyDetails.Text = "Copy Details"
        Me.btnCopyDetails.UseVisualStyleBackColor = True
        '
        'btnRefresh
        '
        Me.btnRefresh.Location = New System.Drawing.Point(1, 514)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(91, 30)
        Me.btnRefresh.TabIndex = 1
        Me.btnRefresh.Text = "Refresh"
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'lblCount
        '
        Me.lblCount.AutoSize = True
        Me.lblCount.Location = New System.Drawing.Point(784, 11)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.Size = New System.Drawing.Size(67, 13)
        Me.lblCount.TabIndex = 2
        Me.lblCount.Text = "Report Count:"
        '
        'btnSendEmail
        '
        Me.btnSendEmail.Location = New System.Drawing.Point(191, 514)
        Me.btnSendEmail.Name = "btnSendEmail"
        Me.btnSendEmail.Size = New System.Drawing.Size(211, 30)
        Me.btnSendEmail.TabIndex = 2
        Me.btnSendEmail.Text = "Reply / Send Response"
        Me.btnSendEmail.UseVisualStyleBackColor = True
        '
        'btnShowArchived
        '
        Me.btnShowArchived.Location = New System.Drawing.Point(98, 514)
        Me.btnShowArchived.Name = "btnShowArchived"
        Me.btnShowArchived.Size = New System.Drawing.Size(88, 30)
        Me.btnShowArchived.TabIndex = 6
        Me.btnShowArchived.Text = "Show Deleted"
        Me.btnShowArchived.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblNoImage)
        Me.GroupBox1.Controls.Add(Me.pbScreenshot)
        Me.GroupBox1.Location = New System.Drawing.Point(729, 42)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(122, 111)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Screen Shot"
        '
        'lblNoImage
        '
        Me.lblNoImage.AutoSize = True
        Me.lblNoImage.Location = New System.Drawing.Point(34, 51)
        Me.lblNoImage.Name = "lblNoImage"
        Me.lblNoImage.Size = New System.Drawing.Size(54, 13)
        Me.lblNoImage.TabIndex = 1
        Me.lblNoImage.Text = "No image"
        '
        'pbScreenshot
        '
        Me.pbScreenshot.Location = New System.Drawing.Point(6, 19)
        Me.pbScreenshot.Name = "pbScreenshot"
        Me.pbScreenshot.Size = New System.Drawing.Size(108, 88)
        Me.pbScreenshot.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbScreenshot.TabIndex = 0
        Me.pbScreenshot.TabStop = False
        '
        'frmBugReportAdmin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(863, 555)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnShowArchived)
        Me.Controls.Add(Me.btnSendEmail)
        Me.Controls.Add(Me.lblCount)
        Me.Controls.Add(Me.btnRefresh)
        Me.Controls.Add(Me.btnCopyDetails)
        Me.Controls.Add(Me.btnArchive)
        Me.Controls.Add(Me.DataGridView1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmBugReportAdmin"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Bug Reports"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.pbScreenshot, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents btnArchive As Button
    Friend WithEvents btnCopyDetails As Button
    Friend WithEvents lblCount As Label
    Friend WithEvents btnSendEmail As Button
    Friend WithEvents btnShowArchived As Button
    Friend WithEvents GroupBox1 As GroupBox
End Class
