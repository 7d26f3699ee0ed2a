<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmNote
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.cmbType = New System.Windows.Forms.ComboBox()
        Me.txtNote = New System.Windows.Forms.TextBox()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.cmbType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbType.Items.AddRange(New Object() {"Inbound", "Outbound", "Location", "ConSize"})
        Me.cmbType.Location = New System.Drawing.Point(8, 8)
        Me.cmbType.Size = New System.Drawing.Size(110, 24)
        Me.txtNote.Location = New System.Drawing.Point(124, 8)
        Me.txtNote.Size = New System.Drawing.Size(360, 24)
        Me.btnAdd.Location = New System.Drawing.Point(490, 6)
        Me.btnAdd.Size = New System.Drawing.Size(70, 28)
        Me.btnAdd.Text = "Add"
        Me.btnDelete.Location = New System.Drawing.Point(566, 6)
        Me.btnDelete.Size = New System.Drawing.Size(70, 28)
        Me.btnDelete.Text = "Delete"
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(8, 40)
        Me.DataGridView1.Size = New System.Drawing.Size(628, 360)
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.ClientSize = New System.Drawing.Size(644, 408)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.cmbType, Me.txtNote, Me.btnAdd, Me.btnDelete, Me.DataGridView1})
        Me.Name = "frmNote"
        Me.Text = "Notes"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents cmbType As System.Windows.Forms.ComboBox
    Friend WithEvents txtNote As System.Windows.Forms.TextBox
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
End Class
