<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFeeSchedule
    Inherits System.Windows.Forms.Form

    'Form은 Dispose를 재정의하여 구성 요소 목록을 정리합니다.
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

    'Windows Form 디자이너에 필요합니다.
    Private components As System.ComponentModel.IContainer

    'Windows Form 디자이너를 사용하여 수정할 수 있습니다.  
    '코드 편집기를 사용하여 수정하지 마십시오.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFeeSchedule))
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.btnLoad = New System.Windows.Forms.Button()
        Me.cmbCustomer = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.splitContainerMain = New System.Windows.Forms.SplitContainer()
        Me.dgvFees = New System.Windows.Forms.DataGridView()
        Me.grpDetails = New System.Windows.Forms.GroupBox()
        Me.tlpInputs = New System.Windows.Forms.TableLayoutPanel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblFeeID = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbFeeType = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtRate = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmbUnit = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.pnlDate = New System.Windows.Forms.FlowLayoutPanel()
        Me.dtpEffectiveDate = New System.Windows.Forms.DateTimePicker()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmbTemperature = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmbContainerSize = New System.Windows.Forms.ComboBox()
        Me.chkHasEndDate = New System.Windows.Forms.CheckBox()
        Me.dtpEndDate = New System.Windows.Forms.DateTimePicker()
        Me.pnlButtons = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnRevise = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnNew = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.pnlTop.SuspendLayout()
        CType(Me.splitContainerMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitContainerMain.Panel1.SuspendLayout()
        Me.splitContainerMain.Panel2.SuspendLayout()
        Me.splitContainerMain.SuspendLayout()
        CType(Me.dgvFees, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDetails.SuspendLayout()
        Me.tlpInputs.SuspendLayout()
        Me.pnlDate.SuspendLayout()
        Me.pnlButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlTop.Controls.Add(Me.btnLoad)
        Me.pnlTop.Controls.Add(Me.cmbCustomer)
        Me.pnlTop.Controls.Add(Me.Label1)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlTop.Size = New System.Drawing.Size(1354, 60)
        Me.pnlTop.TabIndex = 0
        '
        'btnLoad
        '
        Me.btnLoad.BackColor = System.Drawing.Color.SteelBlue
        Me.btnLoad.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLoad.ForeColor = System.Drawing.Color.White
        Me.btnLoad.Location = New System.Drawing.Point(400, 13)
        Me.btnLoad.Name = "btnLoad"
        Me.btnLoad.Size = New System.Drawing.Size(100, 32)
        Me.btnLoad.TabIndex = 2
        Me.btnLoad.Text = "Load Fees"
        Me.btnLoad.UseVisualStyleBackColor = False
        '
        'cmbCustomer
        '
        Me.cmbCustomer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCustomer.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.cmbCustomer.FormattingEnabled = True
        Me.cmbCustomer.Location = New System.Drawing.Point(90, 15)
        Me.cmbCustomer.Name = "cmbCustomer"
        Me.cmbCustomer.Size = New System.Drawing.Size(300, 31)
        Me.cmbCustomer.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(12, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(87, 23)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Customer"
        '
        'splitContainerMain
        '
        Me.splitContainerMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitContainerMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.splitContainerMain.Location = New System.Drawing.Point(0, 60)
        Me.splitContainerMain.Name = "splitContainerMain"
        '
        'splitContainerMain.Panel1
        '
        Me.splitContainerMain.Panel1.Controls.Add(Me.dgvFees)
        Me.splitContainerMain.Panel1.Padding = New System.Windows.Forms.Padding(10)
        '
        'splitContainerMain.Panel2
        '
        Me.splitContainerMain.Panel2.BackColor = System.Drawing.Color.White
        Me.splitContainerMain.Panel2.Controls.Add(Me.grpDetails)
        Me.splitContainerMain.Panel2.Padding = New System.Windows.Forms.Padding(10)
        Me.splitContainerMain.Size = New System.Drawing.Size(1354, 967)
        Me.splitContainerMain.SplitterDistance = 920
        Me.splitContainerMain.TabIndex = 1
        '
        'dgvFees
        '
        Me.dgvFees.AllowUserToAddRows = False
        Me.dgvFees.AllowUserToDeleteRows = False
        Me.dgvFees.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvFees.BackgroundColor = System.Drawing.Color.White
        Me.dgvFees.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvFees.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.LightSteelBlue
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvFees.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgvFees.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvFees.GridColor = System.Drawing.Color.LightGray
        Me.dgvFees.Location = New System.Drawing.Point(10, 10)
        Me.dgvFees.Name = "dgvFees"
        Me.dgvFees.ReadOnly = True
        Me.dgvFees.RowHeadersVisible = False
        Me.dgvFees.RowTemplate.Height = 25
        Me.dgvFees.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvFees.Size = New System.Drawing.Size(900, 947)
        Me.dgvFees.TabIndex = 0
        '
        'grpDetails
        '
        Me.grpDetails.Controls.Add(Me.tlpInputs)
        Me.grpDetails.Controls.Add(Me.pnlButtons)
        Me.grpDetails.Controls.Add(Me.Label9)
        Me.grpDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpDetails.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.grpDetails.Location = New System.Drawing.Point(10, 10)
        Me.grpDetails.Name = "grpDetails"
        Me.grpDetails.Padding = New System.Windows.Forms.Padding(10)
        Me.grpDetails.Size = New System.Drawing.Size(410, 947)
        Me.grpDetails.TabIndex = 0
        Me.grpDetails.TabStop = False
        Me.grpDetails.Text = "Fee Details"
        '
        'tlpInputs
        '
        Me.tlpInputs.ColumnCount = 2
        Me.tlpInputs.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 35.0!))
        Me.tlpInputs.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 65.0!))
        Me.tlpInputs.Controls.Add(Me.Label2, 0, 0)
        Me.tlpInputs.Controls.Add(Me.lblFeeID, 1, 0)
        Me.tlpInputs.Controls.Add(Me.Label3, 0, 1)
        Me.tlpInputs.Controls.Add(Me.cmbFeeType, 1, 1)
        Me.tlpInputs.Controls.Add(Me.Label4, 0, 2)
        Me.tlpInputs.Controls.Add(Me.txtRate, 1, 2)
        Me.tlpInputs.Controls.Add(Me.Label5, 0, 3)
        Me.tlpInputs.Controls.Add(Me.cmbUnit, 1, 3)
        Me.tlpInputs.Controls.Add(Me.Label6, 0, 4)
        Me.tlpInputs.Controls.Add(Me.pnlDate, 1, 4)
        Me.tlpInputs.Controls.Add(Me.Label7, 0, 6)
        Me.tlpInputs.Controls.Add(Me.cmbTemperature, 1, 6)
        Me.tlpInputs.Controls.Add(Me.Label8, 0, 7)
        Me.tlpInputs.Controls.Add(Me.cmbContainerSize, 1, 7)
        Me.tlpInputs.Controls.Add(Me.chkHasEndDate, 0, 5)
        Me.tlpInputs.Controls.Add(Me.dtpEndDate, 1, 5)
        Me.tlpInputs.Dock = System.Windows.Forms.DockStyle.Top
        Me.tlpInputs.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tlpInputs.Location = New System.Drawing.Point(10, 30)
        Me.tlpInputs.Name = "tlpInputs"
        Me.tlpInputs.RowCount = 8
        Me.tlpInputs.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.tlpInputs.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.tlpInputs.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.tlpInputs.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.tlpInputs.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.tlpInputs.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.tlpInputs.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.tlpInputs.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.tlpInputs.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpInputs.Size = New System.Drawing.Size(390, 292)
        Me.tlpInputs.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Gray
        Me.Label2.Location = New System.Drawing.Point(3, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 20)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Fee ID:"
        '
        'lblFeeID
        '
        Me.lblFeeID.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblFeeID.AutoSize = True
        Me.lblFeeID.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblFeeID.Location = New System.Drawing.Point(139, 7)
        Me.lblFeeID.Name = "lblFeeID"
        Me.lblFeeID.Size = New System.Drawing.Size(18, 20)
        Me.lblFeeID.TabIndex = 1
        Me.lblFeeID.Text = "0"
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 42)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 20)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Fee Type:"
        '
        'cmbFeeType
        '
        Me.cmbFeeType.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbFeeType.FormattingEnabled = True
        Me.cmbFeeType.Location = New System.Drawing.Point(139, 38)
        Me.cmbFeeType.Name = "cmbFeeType"
        Me.cmbFeeType.Size = New System.Drawing.Size(248, 28)
        Me.cmbFeeType.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 77)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(42, 20)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Rate:"
        '
        'txtRate
        '
        Me.txtRate.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRate.Location = New System.Drawing.Point(139, 74)
        Me.txtRate.Name = "txtRate"
        Me.txtRate.Size = New System.Drawing.Size(248, 27)
        Me.txtRate.TabIndex = 5
        Me.txtRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 112)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(39, 20)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Unit:"
        '
        'cmbUnit
        '
        Me.cmbUnit.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbUnit.FormattingEnabled = True
        Me.cmbUnit.Location = New System.Drawing.Point(139, 108)
        Me.cmbUnit.Name = "cmbUnit"
        Me.cmbUnit.Size = New System.Drawing.Size(248, 28)
        Me.cmbUnit.TabIndex = 7
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 147)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(105, 20)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "Effective Date:"
        '
        'pnlDate
        '
        Me.pnlDate.Controls.Add(Me.dtpEffectiveDate)
        Me.pnlDate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDate.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.pnlDate.Location = New System.Drawing.Point(136, 140)
        Me.pnlDate.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlDate.Name = "pnlDate"
        Me.pnlDate.Size = New System.Drawing.Size(254, 35)
        Me.pnlDate.TabIndex = 9
        '
        'dtpEffectiveDate
        '
        Me.dtpEffectiveDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpEffectiveDate.Location = New System.Drawing.Point(3, 3)
        Me.dtpEffectiveDate.Name = "dtpEffectiveDate"
        Me.dtpEffectiveDate.Size = New System.Drawing.Size(200, 27)
        Me.dtpEffectiveDate.TabIndex = 0
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(3, 217)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(96, 20)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "Temperature:"
        '
        'cmbTemperature
        '
        Me.cmbTemperature.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbTemperature.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTemperature.FormattingEnabled = True
        Me.cmbTemperature.Location = New System.Drawing.Point(139, 213)
        Me.cmbTemperature.Name = "cmbTemperature"
        Me.cmbTemperature.Size = New System.Drawing.Size(248, 28)
        Me.cmbTemperature.TabIndex = 11
        '
        'Label8
        '
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(3, 258)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(107, 20)
        Me.Label8.TabIndex = 12
        Me.Label8.Text = "Container Size:"
        '
        'cmbContainerSize
        '
        Me.cmbContainerSize.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbContainerSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbContainerSize.FormattingEnabled = True
        Me.cmbContainerSize.Location = New System.Drawing.Point(139, 254)
        Me.cmbContainerSize.Name = "cmbContainerSize"
        Me.cmbContainerSize.Size = New System.Drawing.Size(248, 28)
        Me.cmbContainerSize.TabIndex = 13
        '
        'chkHasEndDate
        '
        Me.chkHasEndDate.AutoSize = True
        Me.chkHasEndDate.Font = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkHasEndDate.Location = New System.Drawing.Point(3, 178)
        Me.chkHasEndDate.Name = "chkHasEndDate"
        Me.chkHasEndDate.Size = New System.Drawing.Size(110, 23)
        Me.chkHasEndDate.TabIndex = 1
        Me.chkHasEndDate.Text = "Set End Date"
        Me.chkHasEndDate.UseVisualStyleBackColor = True
        '
        'dtpEndDate
        '
        Me.dtpEndDate.Enabled = False
        Me.dtpEndDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpEndDate.Location = New System.Drawing.Point(139, 178)
        Me.dtpEndDate.Name = "dtpEndDate"
        Me.dtpEndDate.Size = New System.Drawing.Size(200, 27)
        Me.dtpEndDate.TabIndex = 2
        '
        'pnlButtons
        '
        Me.pnlButtons.Controls.Add(Me.btnDelete)
        Me.pnlButtons.Controls.Add(Me.btnRevise)
        Me.pnlButtons.Controls.Add(Me.btnSave)
        Me.pnlButtons.Controls.Add(Me.btnNew)
        Me.pnlButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlButtons.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.pnlButtons.Location = New System.Drawing.Point(10, 668)
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.pnlButtons.Size = New System.Drawing.Size(390, 52)
        Me.pnlButtons.TabIndex = 2
        '
        'btnDelete
        '
        Me.btnDelete.BackColor = System.Drawing.Color.IndianRed
        Me.btnDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDelete.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.btnDelete.ForeColor = System.Drawing.Color.White
        Me.btnDelete.Location = New System.Drawing.Point(307, 8)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(80, 30)
        Me.btnDelete.TabIndex = 2
        Me.btnDelete.Text = "Delete"
        Me.btnDelete.UseVisualStyleBackColor = False
        '
        'btnRevise
        '
        Me.btnRevise.BackColor = System.Drawing.Color.DarkOrange
        Me.btnRevise.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRevise.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnRevise.ForeColor = System.Drawing.Color.White
        Me.btnRevise.Location = New System.Drawing.Point(211, 8)
        Me.btnRevise.Name = "btnRevise"
        Me.btnRevise.Size = New System.Drawing.Size(90, 30)
        Me.btnRevise.TabIndex = 3
        Me.btnRevise.Text = "Revise"
        Me.btnRevise.UseVisualStyleBackColor = False
        '
        'btnSave
        '
        Me.btnSave.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnSave.ForeColor = System.Drawing.Color.White
        Me.btnSave.Location = New System.Drawing.Point(125, 8)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(80, 30)
        Me.btnSave.TabIndex = 1
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'btnNew
        '
        Me.btnNew.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnNew.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNew.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.btnNew.Location = New System.Drawing.Point(4, 8)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(115, 30)
        Me.btnNew.TabIndex = 0
        Me.btnNew.Text = "New / Clear"
        Me.btnNew.UseVisualStyleBackColor = False
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.LightYellow
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label9.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label9.Font = New System.Drawing.Font("Segoe UI", 8.0!)
        Me.Label9.ForeColor = System.Drawing.Color.DimGray
        Me.Label9.Location = New System.Drawing.Point(10, 720)
        Me.Label9.Name = "Label9"
        Me.Label9.Padding = New System.Windows.Forms.Padding(5)
        Me.Label9.Size = New System.Drawing.Size(390, 217)
        Me.Label9.TabIndex = 3
        Me.Label9.Text = resources.GetString("Label9.Text")
        '
        'frmFeeSchedule
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1354, 1027)
        Me.Controls.Add(Me.splitContainerMain)
        Me.Controls.Add(Me.pnlTop)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmFeeSchedule"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Fee Schedule Management"
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        Me.splitContainerMain.Panel1.ResumeLayout(False)
        Me.splitContainerMain.Panel2.ResumeLayout(False)
        CType(Me.splitContainerMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitContainerMain.ResumeLayout(False)
        CType(Me.dgvFees, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDetails.ResumeLayout(False)
        Me.tlpInputs.ResumeLayout(False)
        Me.tlpInputs.PerformLayout()
        Me.pnlDate.ResumeLayout(False)
        Me.pnlButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnlTop As Panel
    Friend WithEvents splitContainerMain As SplitContainer
    Friend WithEvents tlpInputs As TableLayoutPanel
    Friend WithEvents pnlButtons As FlowLayoutPanel
    Friend WithEvents pnlDate As FlowLayoutPanel
    Friend WithEvents Label1 As Label
    Friend WithEvents cmbCustomer As ComboBox
    Friend WithEvents btnLoad As Button
    Friend WithEvents dgvFees As DataGridView
    Friend WithEvents grpDetails As GroupBox
    Friend WithEvents Label2 As Label
    Friend WithEvents lblFeeID As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents cmbFeeType As ComboBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txtRate As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents cmbUnit As ComboBox
    Friend WithEvents Label6 As Label
    Friend WithEvents dtpEffectiveDate As DateTimePicker
    Friend WithEvents dtpEndDate As DateTimePicker
    Friend WithEvents Label7 As Label
    Friend WithEvents cmbTemperature As ComboBox
    Friend WithEvents Label8 As Label
    Friend WithEvents cmbContainerSize As ComboBox
    Friend WithEvents btnNew As Button
    Friend WithEvents btnDelete As Button
    Friend WithEvents btnSave As Button
    Friend WithEvents btnRevise As Button
    Friend WithEvents Label9 As Label
    Friend WithEvents chkHasEndDate As CheckBox
End Class
