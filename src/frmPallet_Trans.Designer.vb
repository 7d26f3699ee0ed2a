<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPallet_Trans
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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.cmbOwner = New System.Windows.Forms.ComboBox()
        Me.btnRecoverMissing = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtOwnerN = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtnofRPallet = New System.Windows.Forms.TextBox()
        Me.txtDescription = New System.Windows.Forms.TextBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.chkManualOnly = New System.Windows.Forms.CheckBox()
        Me.GroupBoxTop = New System.Windows.Forms.GroupBox()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.btnExportExcel = New System.Windows.Forms.Button()
        Me.dtpExportFrom = New System.Windows.Forms.DateTimePicker()
        Me.dtpExportTo = New System.Windows.Forms.DateTimePicker()
        Me.lblExportTo = New System.Windows.Forms.Label()
        Me.CMSRightClick = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TScmbOwner = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtCPallet = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.DTPicker = New System.Windows.Forms.DateTimePicker()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtNote = New System.Windows.Forms.TextBox()
        Me.lblID = New System.Windows.Forms.Label()
        Me.lblPCount = New System.Windows.Forms.Label()
        Me.grpOwner = New System.Windows.Forms.GroupBox()
        Me.grpEntry = New System.Windows.Forms.GroupBox()
        Me.grpExport = New System.Windows.Forms.GroupBox()
        Me.lblExportFrom = New System.Windows.Forms.Label()
        Me.lblExportToLabel = New System.Windows.Forms.Label()
        Me.pnlBalance = New System.Windows.Forms.Panel()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CMSRightClick.SuspendLayout()
        Me.grpOwner.SuspendLayout()
        Me.grpEntry.SuspendLayout()
        Me.grpExport.SuspendLayout()
        Me.pnlBalance.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmbOwner
        '
        Me.cmbOwner.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbOwner.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbOwner.Font = New System.Drawing.Font("Segoe UI", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbOwner.FormattingEnabled = True
        Me.cmbOwner.Location = New System.Drawing.Point(90, 26)
        Me.cmbOwner.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbOwner.Name = "cmbOwner"
        Me.cmbOwner.Size = New System.Drawing.Size(120, 33)
        Me.cmbOwner.TabIndex = 1
        '
        'btnRecoverMissing
        '
        Me.btnRecoverMissing.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnRecoverMissing.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRecoverMissing.FlatAppearance.BorderSize = 0
        Me.btnRecoverMissing.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnRecoverMissing.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRecoverMissing.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnRecoverMissing.ForeColor = System.Drawing.Color.White
        Me.btnRecoverMissing.Location = New System.Drawing.Point(191, 65)
        Me.btnRecoverMissing.Name = "btnRecoverMissing"
        Me.btnRecoverMissing.Size = New System.Drawing.Size(145, 30)
        Me.btnRecoverMissing.TabIndex = 19
        Me.btnRecoverMissing.Text = "Recover Missing"
        Me.btnRecoverMissing.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(20, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 23)
        Me.Label2.TabIndex = 105
        Me.Label2.Text = "Owner"
        '
        'txtOwnerN
        '
        Me.txtOwnerN.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.txtOwnerN.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtOwnerN.Enabled = False
        Me.txtOwnerN.Font = New System.Drawing.Font("Segoe UI", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOwnerN.Location = New System.Drawing.Point(255, 26)
        Me.txtOwnerN.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtOwnerN.Name = "txtOwnerN"
        Me.txtOwnerN.Size = New System.Drawing.Size(500, 32)
        Me.txtOwnerN.TabIndex = 106
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(415, 28)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 23)
        Me.Label3.TabIndex = 110
        Me.Label3.Text = "Description"
        '
        'txtnofRPallet
        '
        Me.txtnofRPallet.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtnofRPallet.Font = New System.Drawing.Font("Segoe UI", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtnofRPallet.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtnofRPallet.Location = New System.Drawing.Point(90, 24)
        Me.txtnofRPallet.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtnofRPallet.Name = "txtnofRPallet"
        Me.txtnofRPallet.Size = New System.Drawing.Size(120, 32)
        Me.txtnofRPallet.TabIndex = 5
        Me.txtnofRPallet.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDescription
        '
        Me.txtDescription.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDescription.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescription.Location = New System.Drawing.Point(520, 24)
        Me.txtDescription.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(515, 30)
        Me.txtDescription.TabIndex = 7
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToOrderColumns = True
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(252, Byte), Integer))
        DataGridViewCellStyle6.ForeColor = System.Drawing.Color.Black
        Me.DataGridView1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle6
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DataGridView1.BackgroundColor = System.Drawing.Color.White
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridView1.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.DataGridView1.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.FromArgb(CType(CType(35, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(65, Byte), Integer))
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold)
        DataGridViewCellStyle7.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(35, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(65, Byte), Integer))
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.DataGridView1.ColumnHeadersHeight = 38
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        DataGridViewCellStyle9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer))
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(252, Byte), Integer))
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle9
        Me.DataGridView1.EnableHeadersVisualStyles = False
        Me.DataGridView1.GridColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.DataGridView1.Location = New System.Drawing.Point(16, 236)
        Me.DataGridView1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowTemplate.Height = 32
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(1411, 420)
        Me.DataGridView1.TabIndex = 113
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.btnSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSave.FlatAppearance.BorderSize = 0
        Me.btnSave.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnSave.ForeColor = System.Drawing.Color.White
        Me.btnSave.Location = New System.Drawing.Point(1165, 24)
        Me.btnSave.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(110, 35)
        Me.btnSave.TabIndex = 20
        Me.btnSave.Text = "💾 SAVE"
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'chkManualOnly
        '
        Me.chkManualOnly.AutoSize = True
        Me.chkManualOnly.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.chkManualOnly.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.chkManualOnly.Location = New System.Drawing.Point(881, 69)
        Me.chkManualOnly.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkManualOnly.Name = "chkManualOnly"
        Me.chkManualOnly.Size = New System.Drawing.Size(154, 24)
        Me.chkManualOnly.TabIndex = 18
        Me.chkManualOnly.Text = "Show Manual Only"
        Me.chkManualOnly.UseVisualStyleBackColor = True
        '
        'GroupBoxTop
        '
        Me.GroupBoxTop.Location = New System.Drawing.Point(0, 0)
        Me.GroupBoxTop.Name = "GroupBoxTop"
        Me.GroupBoxTop.Size = New System.Drawing.Size(1, 1)
        Me.GroupBoxTop.TabIndex = 0
        Me.GroupBoxTop.TabStop = False
        Me.GroupBoxTop.Visible = False
        '
        'btnExit
        '
        Me.btnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExit.BackColor = System.Drawing.Color.FromArgb(CType(CType(120, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.btnExit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnExit.FlatAppearance.BorderSize = 0
        Me.btnExit.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(120, Byte), Integer))
        Me.btnExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExit.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnExit.ForeColor = System.Drawing.Color.White
        Me.btnExit.Location = New System.Drawing.Point(1290, 24)
        Me.btnExit.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(110, 35)
        Me.btnExit.TabIndex = 21
        Me.btnExit.Text = "✕ EXIT"
        Me.btnExit.UseVisualStyleBackColor = False
        '
        'btnExportExcel
        '
        Me.btnExportExcel.BackColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(115, Byte), Integer), CType(CType(70, Byte), Integer))
        Me.btnExportExcel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnExportExcel.FlatAppearance.BorderSize = 0
        Me.btnExportExcel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(25, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(55, Byte), Integer))
        Me.btnExportExcel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExportExcel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnExportExcel.ForeColor = System.Drawing.Color.White
        Me.btnExportExcel.Location = New System.Drawing.Point(15, 65)
        Me.btnExportExcel.Name = "btnExportExcel"
        Me.btnExportExcel.Size = New System.Drawing.Size(155, 30)
        Me.btnExportExcel.TabIndex = 17
        Me.btnExportExcel.Text = "📊 Export to Excel"
        Me.btnExportExcel.UseVisualStyleBackColor = False
        '
        'dtpExportFrom
        '
        Me.dtpExportFrom.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.dtpExportFrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpExportFrom.Location = New System.Drawing.Point(55, 26)
        Me.dtpExportFrom.Name = "dtpExportFrom"
        Me.dtpExportFrom.Size = New System.Drawing.Size(115, 27)
        Me.dtpExportFrom.TabIndex = 15
        '
        'dtpExportTo
        '
        Me.dtpExportTo.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.dtpExportTo.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpExportTo.Location = New System.Drawing.Point(210, 26)
        Me.dtpExportTo.Name = "dtpExportTo"
        Me.dtpExportTo.Size = New System.Drawing.Size(115, 27)
        Me.dtpExportTo.TabIndex = 16
        '
        'lblExportTo
        '
        Me.lblExportTo.Location = New System.Drawing.Point(0, 0)
        Me.lblExportTo.Name = "lblExportTo"
        Me.lblExportTo.Size = New System.Drawing.Size(1, 1)
        Me.lblExportTo.TabIndex = 128
        Me.lblExportTo.Visible = False
        '
        'CMSRightClick
        '
        Me.CMSRightClick.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.CMSRightClick.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TScmbOwner, Me.ToolStripMenuItem1})
        Me.CMSRightClick.Name = "CMSRightClick"
        Me.CMSRightClick.Size = New System.Drawing.Size(182, 60)
        '
        'TScmbOwner
        '
        Me.TScmbOwner.Name = "TScmbOwner"
        Me.TScmbOwner.Size = New System.Drawing.Size(121, 28)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(181, 24)
        Me.ToolStripMenuItem1.Text = "SAVE"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(15, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(68, 23)
        Me.Label1.TabIndex = 118
        Me.Label1.Text = "Regular"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(225, 28)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(52, 23)
        Me.Label4.TabIndex = 119
        Me.Label4.Text = "CHEP"
        '
        'txtCPallet
        '
        Me.txtCPallet.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCPallet.Font = New System.Drawing.Font("Segoe UI", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCPallet.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(180, Byte), Integer))
        Me.txtCPallet.Location = New System.Drawing.Point(280, 24)
        Me.txtCPallet.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtCPallet.Name = "txtCPallet"
        Me.txtCPallet.Size = New System.Drawing.Size(120, 32)
        Me.txtCPallet.TabIndex = 6
        Me.txtCPallet.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(15, 68)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(91, 23)
        Me.Label5.TabIndex = 121
        Me.Label5.Text = "Trans Date"
        '
        'DTPicker
        '
        Me.DTPicker.CalendarFont = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DTPicker.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.DTPicker.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTPicker.Location = New System.Drawing.Point(120, 65)
        Me.DTPicker.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.DTPicker.Name = "DTPicker"
        Me.DTPicker.Size = New System.Drawing.Size(150, 30)
        Me.DTPicker.TabIndex = 8
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(290, 68)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(48, 23)
        Me.Label6.TabIndex = 123
        Me.Label6.Text = "Note"
        '
        'txtNote
        '
        Me.txtNote.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNote.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNote.ForeColor = System.Drawing.SystemColors.InfoText
        Me.txtNote.Location = New System.Drawing.Point(345, 65)
        Me.txtNote.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtNote.Name = "txtNote"
        Me.txtNote.Size = New System.Drawing.Size(300, 30)
        Me.txtNote.TabIndex = 9
        '
        'lblID
        '
        Me.lblID.AutoSize = True
        Me.lblID.Location = New System.Drawing.Point(6, 0)
        Me.lblID.Name = "lblID"
        Me.lblID.Size = New System.Drawing.Size(0, 23)
        Me.lblID.TabIndex = 124
        Me.lblID.Visible = False
        '
        'lblPCount
        '
        Me.lblPCount.AutoSize = True
        Me.lblPCount.Font = New System.Drawing.Font("Segoe UI", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPCount.ForeColor = System.Drawing.Color.White
        Me.lblPCount.Location = New System.Drawing.Point(12, 4)
        Me.lblPCount.Name = "lblPCount"
        Me.lblPCount.Size = New System.Drawing.Size(0, 25)
        Me.lblPCount.TabIndex = 125
        '
        'grpOwner
        '
        Me.grpOwner.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpOwner.Controls.Add(Me.Label2)
        Me.grpOwner.Controls.Add(Me.cmbOwner)
        Me.grpOwner.Controls.Add(Me.txtOwnerN)
        Me.grpOwner.Controls.Add(Me.btnSave)
        Me.grpOwner.Controls.Add(Me.btnExit)
        Me.grpOwner.Controls.Add(Me.lblID)
        Me.grpOwner.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.grpOwner.ForeColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.grpOwner.Location = New System.Drawing.Point(16, 12)
        Me.grpOwner.Name = "grpOwner"
        Me.grpOwner.Size = New System.Drawing.Size(1411, 70)
        Me.grpOwner.TabIndex = 200
        Me.grpOwner.TabStop = False
        Me.grpOwner.Text = "  Owner Selection  "
        '
        'grpEntry
        '
        Me.grpEntry.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpEntry.Controls.Add(Me.Label1)
        Me.grpEntry.Controls.Add(Me.txtnofRPallet)
        Me.grpEntry.Controls.Add(Me.Label4)
        Me.grpEntry.Controls.Add(Me.txtCPallet)
        Me.grpEntry.Controls.Add(Me.Label3)
        Me.grpEntry.Controls.Add(Me.txtDescription)
        Me.grpEntry.Controls.Add(Me.chkManualOnly)
        Me.grpEntry.Controls.Add(Me.Label5)
        Me.grpEntry.Controls.Add(Me.DTPicker)
        Me.grpEntry.Controls.Add(Me.Label6)
        Me.grpEntry.Controls.Add(Me.txtNote)
        Me.grpEntry.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.grpEntry.ForeColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.grpEntry.Location = New System.Drawing.Point(16, 88)
        Me.grpEntry.Name = "grpEntry"
        Me.grpEntry.Size = New System.Drawing.Size(1050, 105)
        Me.grpEntry.TabIndex = 201
        Me.grpEntry.TabStop = False
        Me.grpEntry.Text = "  Pallet Entry  "
        '
        'grpExport
        '
        Me.grpExport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpExport.Controls.Add(Me.lblExportFrom)
        Me.grpExport.Controls.Add(Me.dtpExportFrom)
        Me.grpExport.Controls.Add(Me.lblExportToLabel)
        Me.grpExport.Controls.Add(Me.dtpExportTo)
        Me.grpExport.Controls.Add(Me.btnExportExcel)
        Me.grpExport.Controls.Add(Me.btnRecoverMissing)
        Me.grpExport.Controls.Add(Me.lblExportTo)
        Me.grpExport.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.grpExport.ForeColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.grpExport.Location = New System.Drawing.Point(1080, 88)
        Me.grpExport.Name = "grpExport"
        Me.grpExport.Size = New System.Drawing.Size(347, 105)
        Me.grpExport.TabIndex = 202
        Me.grpExport.TabStop = False
        Me.grpExport.Text = "  Export / Filter  "
        '
        'lblExportFrom
        '
        Me.lblExportFrom.AutoSize = True
        Me.lblExportFrom.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.lblExportFrom.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.lblExportFrom.Location = New System.Drawing.Point(12, 30)
        Me.lblExportFrom.Name = "lblExportFrom"
        Me.lblExportFrom.Size = New System.Drawing.Size(43, 20)
        Me.lblExportFrom.TabIndex = 130
        Me.lblExportFrom.Text = "From"
        '
        'lblExportToLabel
        '
        Me.lblExportToLabel.AutoSize = True
        Me.lblExportToLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.lblExportToLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.lblExportToLabel.Location = New System.Drawing.Point(178, 30)
        Me.lblExportToLabel.Name = "lblExportToLabel"
        Me.lblExportToLabel.Size = New System.Drawing.Size(25, 20)
        Me.lblExportToLabel.TabIndex = 131
        Me.lblExportToLabel.Text = "To"
        '
        'pnlBalance
        '
        Me.pnlBalance.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlBalance.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.pnlBalance.Controls.Add(Me.lblPCount)
        Me.pnlBalance.Location = New System.Drawing.Point(16, 198)
        Me.pnlBalance.Name = "pnlBalance"
        Me.pnlBalance.Size = New System.Drawing.Size(1411, 34)
        Me.pnlBalance.TabIndex = 203
        '
        'frmPallet_Trans
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1443, 670)
        Me.Controls.Add(Me.grpOwner)
        Me.Controls.Add(Me.grpEntry)
        Me.Controls.Add(Me.grpExport)
        Me.Controls.Add(Me.pnlBalance)
        Me.Controls.Add(Me.DataGridView1)
        Me.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Name = "frmPallet_Trans"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pallet Transaction Management"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CMSRightClick.ResumeLayout(False)
        Me.grpOwner.ResumeLayout(False)
        Me.grpOwner.PerformLayout()
        Me.grpEntry.ResumeLayout(False)
        Me.grpEntry.PerformLayout()
        Me.grpExport.ResumeLayout(False)
        Me.grpExport.PerformLayout()
        Me.pnlBalance.ResumeLayout(False)
        Me.pnlBalance.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents cmbOwner As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtOwnerN As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtnofRPallet As TextBox
    Friend WithEvents txtDescription As TextBox
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents btnSave As Button
    Friend WithEvents chkManualOnly As CheckBox
    Friend WithEvents GroupBoxTop As GroupBox
    Friend WithEvents btnExit As Button
    Friend WithEvents btnExportExcel As Button
    Friend WithEvents dtpExportFrom As DateTimePicker
    Friend WithEvents dtpExportTo As DateTimePicker
    Friend WithEvents lblExportTo As Label
    Friend WithEvents CMSRightClick As ContextMenuStrip
    Friend WithEvents TScmbOwner As ToolStripComboBox
    Friend WithEvents ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents Label5 As Label
    Friend WithEvents txtCPallet As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents txtNote As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents DTPicker As DateTimePicker
    Friend WithEvents lblID As Label
    Friend WithEvents lblPCount As Label
    Friend WithEvents btnRecoverMissing As Button
    Friend WithEvents grpOwner As GroupBox
    Friend WithEvents grpEntry As GroupBox
    Friend WithEvents grpExport As GroupBox
    Friend WithEvents lblExportFrom As Label
    Friend WithEvents lblExportToLabel As Label
    Friend WithEvents pnlBalance As Panel
End Class
