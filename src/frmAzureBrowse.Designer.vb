<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAzureBrowse
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.lstFiles = New System.Windows.Forms.ListBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.lstFiles.Location = New System.Drawing.Point(8, 8)
        Me.lstFiles.Size = New System.Drawing.Size(520, 300)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(372, 314)
        Me.btnOK.Size = New System.Drawing.Size(75, 28)
        Me.btnOK.Text = "OK"
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(453, 314)
        Me.btnCancel.Size = New System.Drawing.Size(75, 28)
        Me.btnCancel.Text = "Cancel"
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(536, 350)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lstFiles, Me.btnOK, Me.btnCancel})
        Me.Name = "frmAzureBrowse"
        Me.Text = "Cloud Files"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents lstFiles As System.Windows.Forms.ListBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
