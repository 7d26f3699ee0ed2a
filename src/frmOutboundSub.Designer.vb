Partial Class frmOutboundSub
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.CMSRightClick = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CMFill = New System.Windows.Forms.ToolStripMenuItem()
        Me.CMDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.CMCancel = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmbTemp = New System.Windows.Forms.ComboBox()
        Me.HCSTORAGEDataSetBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.txtLotSearch = New System.Windows.Forms.TextBox()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.txtOwnerN = New System.Windows.Forms.TextBox()
        Me.txtCarrierNo = New System.Windows.Forms.TextBox()
        Me.txtPoNo = New System.Windows.Forms.TextBox()
        Me.txtConsignN = New System.Windows.Forms.TextBox()
        Me.DTPickerShip = New System.Windows.Forms.DateTimePicker()
        Me.txtPayorN = New System.Windows.Forms.TextBox()
        Me.txtShipperNo = New System.Windows.Forms.TextBox()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.txtOutboudNo = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.DTPickerPick = New System.Windows.Forms.DateTimePicker()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtCarrierN = New System.Windows.Forms.TextBox()
        Me.cmbPayment = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.CkbCrossD = New System.Windows.Forms.CheckBox()
        Me.txtItemcode = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnCross = New System.Windows.Forms.Button()
        Me.lblShipItemID = New System.Windows.Forms.Label()
        Me.btnAddOQty = New System.Windows.Forms.Button()
        Me.txtOQty = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lblSQty = New System.Windows.Forms.Label()
        Me.lblCount = New System.Windows.Forms.Label()
        Me.btnHide = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblCExt = New System.Windows.Forms.Label()
        Me.lblCLot = New System.Windows.Forms.Label()
        Me.btnCCancel = New System.Windows.Forms.Button()
        Me.lblCID = New System.Windows.Forms.Label()
        Me.lblCQty = New System.Windows.Forms.Label()
        Me.lblCCode = New System.Windows.Forms.Label()
        Me.lblCName = New System.Windows.Forms.Label()
        Me.txtCQty = New System.Windows.Forms.TextBox()
        Me.RtxtComments = New System.Windows.Forms.RichTextBox()
        Me.btnAddItem = New System.Windows.Forms.Button()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.btnNote = New System.Windows.Forms.Button()
        Me.PanNote = New System.Windows.Forms.Panel()
        Me.btnPHide = New System.Windows.Forms.Button()
        Me.btnNoteAdd = New System.Windows.Forms.Button()
        Me.DataGridView3 = New System.Windows.Forms.DataGridView()
        Me.cmbOwner = New System.Windows.Forms.ComboBox()
        Me.cmbConsign = New System.Windows.Forms.ComboBox()
        Me.cmbPayor = New System.Windows.Forms.ComboBox()
        Me.cmbCarrier = New System.Windows.Forms.ComboBox()
        Me.lblPCount = New System.Windows.Forms.Label()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OUTBOUNDToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OUTBOUNDBYITEMToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OUTBOUNDBYLOCATIONToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OUTBOUNDBYITEMGROUPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PICKINGBYLOCATIONToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PICKINGBYLOTNUMBERToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PICKINGSHORTToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblSelected = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.DataGridView4 = New System.Windows.Forms.DataGridView()
        Me.lblOnline_No = New System.Windows.Forms.Label()
        Me.btnCarrierS = New System.Windows.Forms.Button()
        Me.btnPayorS = New System.Windows.Forms.Button()
        Me.btnConsignS = New System.Windows.Forms.Button()
        Me.btnOwnerS = New System.Windows.Forms.Button()
        Me.btnPrev = New System.Windows.Forms.Button()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnRPost = New System.Windows.Forms.Button()
        Me.lblUser = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtNofRPallet = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtNofCPallet = New System.Windows.Forms.TextBox()
        Me.chkUrgent = New System.Windows.Forms.CheckBox()
        Me.txtCasePick = New System.Windows.Forms.TextBox()
        Me.chkCasePick = New System.Windows.Forms.CheckBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtLabourhr = New System.Windows.Forms.TextBox()
        Me.lstAttachments = New System.Windows.Forms.ListBox()
        Me.btnUploadDoc = New System.Windows.Forms.Button()
        Me.btnDownloadAll = New System.Windows.Forms.Button()
        Me.btnDeleteFile = New System.Windows.Forms.Button()
        Me.lblAttachmentCount = New System.Windows.Forms.Label()
        Me.chkCancel = New System.Windows.Forms.CheckBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtCancel = New System.Windows.Forms.TextBox()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CMSRightClick.SuspendLayout()
        CType(Me.HCSTORAGEDataSetBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.PanNote.SuspendLayout()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.DataGridView4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(832, 7)
        Me.btnAdd.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(109, 44)
        Me.btnAdd.TabIndex = 91
        Me.btnAdd.Text = "Add"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'DataGridView2
        '
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.AllowUserToDeleteRows = False
        Me.DataGridView2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.Location = New System.Drawing.Point(0, 66)
        Me.DataGridView2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.ReadOnly = True
        Me.DataGridView2.RowTemplate.Height = 28
        Me.DataGridView2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView2.Size = New System.Drawing.Size(1543, 578)
        Me.DataGridView2.TabIndex = 71
        '
        'CMSRightClick
        '
        Me.CMSRightClick.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.CMSRightClick.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CMFill, Me.CMDelete, Me.CMCancel})
        Me.CMSRightClick.Name = "CMSRightClick"
        Me.CMSRightClick.Size = New System.Drawing.Size(138, 76)
        '
        'CMFill
        '
        Me.CMFill.Name = "CMFill"
        Me.CMFill.Size = New System.Drawing.Size(137, 24)
        Me.CMFill.Text = "CHANGE"
        '
        'CMDelete
        '
        Me.CMDelete.Name = "CMDelete"
        Me.CMDelete.Size = New System.Drawing.Size(137, 24)
        Me.CMDelete.Text = "DELETE"
        '
        'CMCancel
        '
        Me.CMCancel.Name = "CMCancel"
        Me.CMCancel.Size = New System.Drawing.Size(137, 24)
        Me.CMCancel.Text = "CANCEL"
        '
        'cmbTemp
        '
        Me.cmbTemp.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbTemp.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbTemp.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTemp.FormattingEnabled = True
        Me.cmbTemp.Location = New System.Drawing.Point(613, 218)
        Me.cmbTemp.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbTemp.Name = "cmbTemp"
        Me.cmbTemp.Size = New System.Drawing.Size(125, 28)
        Me.cmbTemp.TabIndex = 76
        '
        'txtLotSearch
        '
        Me.txtLotSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLotSearch.Location = New System.Drawing.Point(658, 14)
        Me.txtLotSearch.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtLotSearch.Name = "txtLotSearch"
        Me.txtLotSearch.Size = New System.Drawing.Size(167, 26)
        Me.txtLotSearch.TabIndex = 90
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(132, 7)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(48, 17)
        Me.lblStatus.TabIndex = 79
        Me.lblStatus.Text = "Status"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(676, 21)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(85, 44)
        Me.btnCancel.TabIndex = 70
        Me.btnCancel.Text = "Exit"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(526, 174)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(70, 20)
        Me.Label10.TabIndex = 53
        Me.Label10.Text = "Carrier#"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(526, 130)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(75, 20)
        Me.Label9.TabIndex = 52
        Me.Label9.Text = "Shipper#"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(526, 86)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(42, 20)
        Me.Label8.TabIndex = 51
        Me.Label8.Text = "PO#"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(267, 220)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(83, 20)
        Me.Label6.TabIndex = 50
        Me.Label6.Text = "Ship Date"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(28, 174)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(52, 20)
        Me.Label5.TabIndex = 49
        Me.Label5.Text = "Payor"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(28, 130)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 20)
        Me.Label3.TabIndex = 48
        Me.Label3.Text = "Consign"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(28, 86)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 20)
        Me.Label2.TabIndex = 47
        Me.Label2.Text = "Owner"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(28, 41)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 20)
        Me.Label1.TabIndex = 46
        Me.Label1.Text = "Outbound#"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToOrderColumns = True
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(0, 332)
        Me.DataGridView1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowTemplate.Height = 28
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(2073, 631)
        Me.DataGridView1.TabIndex = 45
        '
        'txtOwnerN
        '
        Me.txtOwnerN.Enabled = False
        Me.txtOwnerN.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOwnerN.Location = New System.Drawing.Point(306, 86)
        Me.txtOwnerN.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtOwnerN.Name = "txtOwnerN"
        Me.txtOwnerN.Size = New System.Drawing.Size(215, 26)
        Me.txtOwnerN.TabIndex = 62
        '
        'txtCarrierNo
        '
        Me.txtCarrierNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCarrierNo.Location = New System.Drawing.Point(613, 172)
        Me.txtCarrierNo.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtCarrierNo.Name = "txtCarrierNo"
        Me.txtCarrierNo.Size = New System.Drawing.Size(132, 26)
        Me.txtCarrierNo.TabIndex = 61
        '
        'txtPoNo
        '
        Me.txtPoNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPoNo.Location = New System.Drawing.Point(613, 84)
        Me.txtPoNo.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtPoNo.Name = "txtPoNo"
        Me.txtPoNo.Size = New System.Drawing.Size(132, 26)
        Me.txtPoNo.TabIndex = 59
        '
        'txtConsignN
        '
        Me.txtConsignN.Enabled = False
        Me.txtConsignN.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConsignN.Location = New System.Drawing.Point(307, 130)
        Me.txtConsignN.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtConsignN.Name = "txtConsignN"
        Me.txtConsignN.Size = New System.Drawing.Size(215, 26)
        Me.txtConsignN.TabIndex = 63
        '
        'DTPickerShip
        '
        Me.DTPickerShip.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DTPickerShip.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTPickerShip.Location = New System.Drawing.Point(359, 220)
        Me.DTPickerShip.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.DTPickerShip.Name = "DTPickerShip"
        Me.DTPickerShip.Size = New System.Drawing.Size(127, 22)
        Me.DTPickerShip.TabIndex = 68
        '
        'txtPayorN
        '
        Me.txtPayorN.Enabled = False
        Me.txtPayorN.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPayorN.Location = New System.Drawing.Point(307, 174)
        Me.txtPayorN.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtPayorN.Name = "txtPayorN"
        Me.txtPayorN.Size = New System.Drawing.Size(215, 26)
        Me.txtPayorN.TabIndex = 64
        '
        'txtShipperNo
        '
        Me.txtShipperNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtShipperNo.Location = New System.Drawing.Point(613, 128)
        Me.txtShipperNo.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtShipperNo.Name = "txtShipperNo"
        Me.txtShipperNo.Size = New System.Drawing.Size(132, 26)
        Me.txtShipperNo.TabIndex = 60
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(588, 20)
        Me.btnSave.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(84, 44)
        Me.btnSave.TabIndex = 69
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'txtOutboudNo
        '
        Me.txtOutboudNo.Enabled = False
        Me.txtOutboudNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOutboudNo.Location = New System.Drawing.Point(135, 41)
        Me.txtOutboudNo.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtOutboudNo.Name = "txtOutboudNo"
        Me.txtOutboudNo.Size = New System.Drawing.Size(132, 26)
        Me.txtOutboudNo.TabIndex = 55
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(526, 220)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(51, 20)
        Me.Label11.TabIndex = 54
        Me.Label11.Text = "Temp"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(28, 220)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(82, 20)
        Me.Label7.TabIndex = 81
        Me.Label7.Text = "Pick Date"
        '
        'DTPickerPick
        '
        Me.DTPickerPick.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DTPickerPick.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DTPickerPick.Location = New System.Drawing.Point(135, 220)
        Me.DTPickerPick.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.DTPickerPick.Name = "DTPickerPick"
        Me.DTPickerPick.Size = New System.Drawing.Size(128, 22)
        Me.DTPickerPick.TabIndex = 82
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(28, 258)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(61, 20)
        Me.Label12.TabIndex = 83
        Me.Label12.Text = "Carrier"
        '
        'txtCarrierN
        '
        Me.txtCarrierN.Enabled = False
        Me.txtCarrierN.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCarrierN.Location = New System.Drawing.Point(307, 256)
        Me.txtCarrierN.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtCarrierN.Name = "txtCarrierN"
        Me.txtCarrierN.Size = New System.Drawing.Size(215, 26)
        Me.txtCarrierN.TabIndex = 85
        '
        'cmbPayment
        '
        Me.cmbPayment.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbPayment.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbPayment.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPayment.FormattingEnabled = True
        Me.cmbPayment.Items.AddRange(New Object() {"Collect", "Prepay"})
        Me.cmbPayment.Location = New System.Drawing.Point(613, 254)
        Me.cmbPayment.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbPayment.Name = "cmbPayment"
        Me.cmbPayment.Size = New System.Drawing.Size(125, 28)
        Me.cmbPayment.TabIndex = 87
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(526, 258)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(74, 20)
        Me.Label13.TabIndex = 86
        Me.Label13.Text = "Payment"
        '
        'CkbCrossD
        '
        Me.CkbCrossD.AutoSize = True
        Me.CkbCrossD.Location = New System.Drawing.Point(633, 311)
        Me.CkbCrossD.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CkbCrossD.Name = "CkbCrossD"
        Me.CkbCrossD.Size = New System.Drawing.Size(102, 21)
        Me.CkbCrossD.TabIndex = 88
        Me.CkbCrossD.Text = "Cross Dock"
        Me.CkbCrossD.UseVisualStyleBackColor = True
        '
        'txtItemcode
        '
        Me.txtItemcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtItemcode.Location = New System.Drawing.Point(397, 16)
        Me.txtItemcode.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtItemcode.Name = "txtItemcode"
        Me.txtItemcode.Size = New System.Drawing.Size(167, 26)
        Me.txtItemcode.TabIndex = 89
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(296, 18)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(80, 20)
        Me.Label14.TabIndex = 90
        Me.Label14.Text = "ItemCode"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(580, 18)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(59, 20)
        Me.Label15.TabIndex = 91
        Me.Label15.Text = "Lot No"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.btnCross)
        Me.Panel1.Controls.Add(Me.lblShipItemID)
        Me.Panel1.Controls.Add(Me.btnAddOQty)
        Me.Panel1.Controls.Add(Me.txtOQty)
        Me.Panel1.Controls.Add(Me.Label16)
        Me.Panel1.Controls.Add(Me.lblSQty)
        Me.Panel1.Controls.Add(Me.lblCount)
        Me.Panel1.Controls.Add(Me.btnHide)
        Me.Panel1.Controls.Add(Me.DataGridView2)
        Me.Panel1.Controls.Add(Me.txtItemcode)
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Controls.Add(Me.txtLotSearch)
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Controls.Add(Me.btnAdd)
        Me.Panel1.Location = New System.Drawing.Point(198, 292)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1549, 646)
        Me.Panel1.TabIndex = 92
        Me.Panel1.Visible = False
        '
        'btnCross
        '
        Me.btnCross.Location = New System.Drawing.Point(1062, 8)
        Me.btnCross.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnCross.Name = "btnCross"
        Me.btnCross.Size = New System.Drawing.Size(109, 44)
        Me.btnCross.TabIndex = 99
        Me.btnCross.Text = "Cross Dock"
        Me.btnCross.UseVisualStyleBackColor = True
        '
        'lblShipItemID
        '
        Me.lblShipItemID.AutoSize = True
        Me.lblShipItemID.Location = New System.Drawing.Point(21, 5)
        Me.lblShipItemID.Name = "lblShipItemID"
        Me.lblShipItemID.Size = New System.Drawing.Size(0, 17)
        Me.lblShipItemID.TabIndex = 98
        '
        'btnAddOQty
        '
        Me.btnAddOQty.Location = New System.Drawing.Point(947, 7)
        Me.btnAddOQty.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnAddOQty.Name = "btnAddOQty"
        Me.btnAddOQty.Size = New System.Drawing.Size(109, 44)
        Me.btnAddOQty.TabIndex = 97
        Me.btnAddOQty.Text = "Add Order Qty"
        Me.btnAddOQty.UseVisualStyleBackColor = True
        '
        'txtOQty
        '
        Me.txtOQty.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOQty.Location = New System.Drawing.Point(114, 16)
        Me.txtOQty.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtOQty.Name = "txtOQty"
        Me.txtOQty.Size = New System.Drawing.Size(167, 26)
        Me.txtOQty.TabIndex = 88
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(11, 18)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(83, 20)
        Me.Label16.TabIndex = 96
        Me.Label16.Text = "Order Qty"
        '
        'lblSQty
        '
        Me.lblSQty.AutoSize = True
        Me.lblSQty.Location = New System.Drawing.Point(1292, 22)
        Me.lblSQty.Name = "lblSQty"
        Me.lblSQty.Size = New System.Drawing.Size(83, 17)
        Me.lblSQty.TabIndex = 94
        Me.lblSQty.Text = "Picked QTY"
        '
        'lblCount
        '
        Me.lblCount.AutoSize = True
        Me.lblCount.Location = New System.Drawing.Point(21, 46)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.Size = New System.Drawing.Size(0, 17)
        Me.lblCount.TabIndex = 93
        '
        'btnHide
        '
        Me.btnHide.Location = New System.Drawing.Point(1177, 8)
        Me.btnHide.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnHide.Name = "btnHide"
        Me.btnHide.Size = New System.Drawing.Size(109, 44)
        Me.btnHide.TabIndex = 92
        Me.btnHide.Text = "Hide"
        Me.btnHide.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.lblCExt)
        Me.Panel2.Controls.Add(Me.lblCLot)
        Me.Panel2.Controls.Add(Me.btnCCancel)
        Me.Panel2.Controls.Add(Me.lblCID)
        Me.Panel2.Controls.Add(Me.lblCQty)
        Me.Panel2.Controls.Add(Me.lblCCode)
        Me.Panel2.Controls.Add(Me.lblCName)
        Me.Panel2.Controls.Add(Me.txtCQty)
        Me.Panel2.Location = New System.Drawing.Point(740, 498)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(407, 160)
        Me.Panel2.TabIndex = 95
        Me.Panel2.Visible = False
        '
        'lblCExt
        '
        Me.lblCExt.AutoSize = True
        Me.lblCExt.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCExt.Location = New System.Drawing.Point(328, 14)
        Me.lblCExt.Name = "lblCExt"
        Me.lblCExt.Size = New System.Drawing.Size(40, 25)
        Me.lblCExt.TabIndex = 7
        Me.lblCExt.Text = "Ext"
        '
        'lblCLot
        '
        Me.lblCLot.AutoSize = True
        Me.lblCLot.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCLot.Location = New System.Drawing.Point(203, 14)
        Me.lblCLot.Name = "lblCLot"
        Me.lblCLot.Size = New System.Drawing.Size(80, 25)
        Me.lblCLot.TabIndex = 6
        Me.lblCLot.Text = "LotNum"
        '
        'btnCCancel
        '
        Me.btnCCancel.Location = New System.Drawing.Point(291, 119)
        Me.btnCCancel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnCCancel.Name = "btnCCancel"
        Me.btnCCancel.Size = New System.Drawing.Size(89, 28)
        Me.btnCCancel.TabIndex = 5
        Me.btnCCancel.Text = "Cancel"
        Me.btnCCancel.UseVisualStyleBackColor = True
        '
        'lblCID
        '
        Me.lblCID.AutoSize = True
        Me.lblCID.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCID.Location = New System.Drawing.Point(20, 119)
        Me.lblCID.Name = "lblCID"
        Me.lblCID.Size = New System.Drawing.Size(31, 25)
        Me.lblCID.TabIndex = 4
        Me.lblCID.Text = "ID"
        '
        'lblCQty
        '
        Me.lblCQty.AutoSize = True
        Me.lblCQty.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCQty.Location = New System.Drawing.Point(20, 84)
        Me.lblCQty.Name = "lblCQty"
        Me.lblCQty.Size = New System.Drawing.Size(43, 25)
        Me.lblCQty.TabIndex = 3
        Me.lblCQty.Text = "Qty"
        '
        'lblCCode
        '
        Me.lblCCode.AutoSize = True
        Me.lblCCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCCode.Location = New System.Drawing.Point(20, 14)
        Me.lblCCode.Name = "lblCCode"
        Me.lblCCode.Size = New System.Drawing.Size(60, 25)
        Me.lblCCode.TabIndex = 2
        Me.lblCCode.Text = "Code"
        '
        'lblCName
        '
        Me.lblCName.AutoSize = True
        Me.lblCName.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCName.Location = New System.Drawing.Point(20, 50)
        Me.lblCName.Name = "lblCName"
        Me.lblCName.Size = New System.Drawing.Size(64, 25)
        Me.lblCName.TabIndex = 1
        Me.lblCName.Text = "Name"
        '
        'txtCQty
        '
        Me.txtCQty.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCQty.Location = New System.Drawing.Point(249, 84)
        Me.txtCQty.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtCQty.Name = "txtCQty"
        Me.txtCQty.Size = New System.Drawing.Size(130, 30)
        Me.txtCQty.TabIndex = 0
        Me.txtCQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'RtxtComments
        '
        Me.RtxtComments.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RtxtComments.Location = New System.Drawing.Point(791, 95)
        Me.RtxtComments.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.RtxtComments.MaxLength = 499
        Me.RtxtComments.Name = "RtxtComments"
        Me.RtxtComments.Size = New System.Drawing.Size(919, 193)
        Me.RtxtComments.TabIndex = 93
        Me.RtxtComments.Text = ""
        '
        'btnAddItem
        '
        Me.btnAddItem.Location = New System.Drawing.Point(1598, 22)
        Me.btnAddItem.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnAddItem.Name = "btnAddItem"
        Me.btnAddItem.Size = New System.Drawing.Size(111, 37)
        Me.btnAddItem.TabIndex = 94
        Me.btnAddItem.Text = "Add / Hide"
        Me.btnAddItem.UseVisualStyleBackColor = True
        '
        'btnPrint
        '
        Me.btnPrint.Location = New System.Drawing.Point(410, 19)
        Me.btnPrint.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(84, 44)
        Me.btnPrint.TabIndex = 95
        Me.btnPrint.Text = "Print"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'btnNote
        '
        Me.btnNote.Location = New System.Drawing.Point(1483, 22)
        Me.btnNote.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnNote.Name = "btnNote"
        Me.btnNote.Size = New System.Drawing.Size(109, 37)
        Me.btnNote.TabIndex = 96
        Me.btnNote.Text = "Saved Note"
        Me.btnNote.UseVisualStyleBackColor = True
        '
        'PanNote
        '
        Me.PanNote.Controls.Add(Me.btnPHide)
        Me.PanNote.Controls.Add(Me.btnNoteAdd)
        Me.PanNote.Controls.Add(Me.DataGridView3)
        Me.PanNote.Location = New System.Drawing.Point(873, 142)
        Me.PanNote.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.PanNote.Name = "PanNote"
        Me.PanNote.Size = New System.Drawing.Size(924, 532)
        Me.PanNote.TabIndex = 97
        Me.PanNote.Visible = False
        '
        'btnPHide
        '
        Me.btnPHide.Location = New System.Drawing.Point(812, 7)
        Me.btnPHide.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnPHide.Name = "btnPHide"
        Me.btnPHide.Size = New System.Drawing.Size(109, 34)
        Me.btnPHide.TabIndex = 53
        Me.btnPHide.Text = "Save"
        Me.btnPHide.UseVisualStyleBackColor = True
        '
        'btnNoteAdd
        '
        Me.btnNoteAdd.Location = New System.Drawing.Point(697, 7)
        Me.btnNoteAdd.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnNoteAdd.Name = "btnNoteAdd"
        Me.btnNoteAdd.Size = New System.Drawing.Size(109, 34)
        Me.btnNoteAdd.TabIndex = 52
        Me.btnNoteAdd.Text = "New"
        Me.btnNoteAdd.UseVisualStyleBackColor = True
        '
        'DataGridView3
        '
        Me.DataGridView3.AllowUserToAddRows = False
        Me.DataGridView3.AllowUserToDeleteRows = False
        Me.DataGridView3.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView3.Location = New System.Drawing.Point(3, 54)
        Me.DataGridView3.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.DataGridView3.Name = "DataGridView3"
        Me.DataGridView3.ReadOnly = True
        Me.DataGridView3.RowTemplate.Height = 28
        Me.DataGridView3.Size = New System.Drawing.Size(921, 474)
        Me.DataGridView3.TabIndex = 0
        '
        'cmbOwner
        '
        Me.cmbOwner.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbOwner.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbOwner.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbOwner.FormattingEnabled = True
        Me.cmbOwner.Location = New System.Drawing.Point(135, 84)
        Me.cmbOwner.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbOwner.Name = "cmbOwner"
        Me.cmbOwner.Size = New System.Drawing.Size(128, 28)
        Me.cmbOwner.TabIndex = 98
        '
        'cmbConsign
        '
        Me.cmbConsign.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbConsign.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbConsign.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbConsign.FormattingEnabled = True
        Me.cmbConsign.Location = New System.Drawing.Point(135, 128)
        Me.cmbConsign.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbConsign.Name = "cmbConsign"
        Me.cmbConsign.Size = New System.Drawing.Size(128, 28)
        Me.cmbConsign.TabIndex = 99
        '
        'cmbPayor
        '
        Me.cmbPayor.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbPayor.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbPayor.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPayor.FormattingEnabled = True
        Me.cmbPayor.Location = New System.Drawing.Point(135, 172)
        Me.cmbPayor.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbPayor.Name = "cmbPayor"
        Me.cmbPayor.Size = New System.Drawing.Size(128, 28)
        Me.cmbPayor.TabIndex = 100
        '
        'cmbCarrier
        '
        Me.cmbCarrier.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbCarrier.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbCarrier.FormattingEnabled = True
        Me.cmbCarrier.Location = New System.Drawing.Point(135, 258)
        Me.cmbCarrier.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbCarrier.Name = "cmbCarrier"
        Me.cmbCarrier.Size = New System.Drawing.Size(128, 24)
        Me.cmbCarrier.TabIndex = 101
        '
        'lblPCount
        '
        Me.lblPCount.AutoSize = True
        Me.lblPCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPCount.Location = New System.Drawing.Point(29, 292)
        Me.lblPCount.Name = "lblPCount"
        Me.lblPCount.Size = New System.Drawing.Size(96, 17)
        Me.lblPCount.TabIndex = 102
        Me.lblPCount.Text = "Pallet Count"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OUTBOUNDToolStripMenuItem, Me.OUTBOUNDBYITEMToolStripMenuItem, Me.OUTBOUNDBYLOCATIONToolStripMenuItem, Me.OUTBOUNDBYITEMGROUPToolStripMenuItem, Me.PICKINGBYLOCATIONToolStripMenuItem, Me.PICKINGBYLOTNUMBERToolStripMenuItem, Me.PICKINGSHORTToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(265, 172)
        '
        'OUTBOUNDToolStripMenuItem
        '
        Me.OUTBOUNDToolStripMenuItem.Name = "OUTBOUNDToolStripMenuItem"
        Me.OUTBOUNDToolStripMenuItem.Size = New System.Drawing.Size(264, 24)
        Me.OUTBOUNDToolStripMenuItem.Text = "OUTBOUND"
        '
        'OUTBOUNDBYITEMToolStripMenuItem
        '
        Me.OUTBOUNDBYITEMToolStripMenuItem.Name = "OUTBOUNDBYITEMToolStripMenuItem"
        Me.OUTBOUNDBYITEMToolStripMenuItem.Size = New System.Drawing.Size(264, 24)
        Me.OUTBOUNDBYITEMToolStripMenuItem.Text = "OUTBOUND BY ITEM (SIGN)"
        '
        'OUTBOUNDBYLOCATIONToolStripMenuItem
        '
        Me.OUTBOUNDBYLOCATIONToolStripMenuItem.Name = "OUTBOUNDBYLOCATIONToolStripMenuItem"
        Me.OUTBOUNDBYLOCATIONToolStripMenuItem.Size = New System.Drawing.Size(264, 24)
        Me.OUTBOUNDBYLOCATIONToolStripMenuItem.Text = "OUTBOUND BY LOCATION"
        '
        'OUTBOUNDBYITEMGROUPToolStripMenuItem
        '
        Me.OUTBOUNDBYITEMGROUPToolStripMenuItem.Name = "OUTBOUNDBYITEMGROUPToolStripMenuItem"
        Me.OUTBOUNDBYITEMGROUPToolStripMenuItem.Size = New System.Drawing.Size(264, 24)
        Me.OUTBOUNDBYITEMGROUPToolStripMenuItem.Text = "OUTBOUND BY GROUP"
        '
        'PICKINGBYLOCATIONToolStripMenuItem
        '
        Me.PICKINGBYLOCATIONToolStripMenuItem.Name = "PICKINGBYLOCATIONToolStripMenuItem"
        Me.PICKINGBYLOCATIONToolStripMenuItem.Size = New System.Drawing.Size(264, 24)
        Me.PICKINGBYLOCATIONToolStripMenuItem.Text = "PICKING BY LOCATION"
        '
        'PICKINGBYLOTNUMBERToolStripMenuItem
        '
        Me.PICKINGBYLOTNUMBERToolStripMenuItem.Name = "PICKINGBYLOTNUMBERToolStripMenuItem"
        Me.PICKINGBYLOTNUMBERToolStripMenuItem.Size = New System.Drawing.Size(264, 24)
        Me.PICKINGBYLOTNUMBERToolStripMenuItem.Text = "PICKING BY LOT NUMBER"
        '
        'PICKINGSHORTToolStripMenuItem
        '
        Me.PICKINGSHORTToolStripMenuItem.Name = "PICKINGSHORTToolStripMenuItem"
        Me.PICKINGSHORTToolStripMenuItem.Size = New System.Drawing.Size(264, 24)
        Me.PICKINGSHORTToolStripMenuItem.Text = "PICKING SHORT"
        '
        'lblSelected
        '
        Me.lblSelected.AutoSize = True
        Me.lblSelected.Location = New System.Drawing.Point(29, 314)
        Me.lblSelected.Name = "lblSelected"
        Me.lblSelected.Size = New System.Drawing.Size(86, 17)
        Me.lblSelected.TabIndex = 103
        Me.lblSelected.Text = "Pallet Select"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.DataGridView4)
        Me.Panel3.Location = New System.Drawing.Point(306, 87)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(485, 261)
        Me.Panel3.TabIndex = 107
        Me.Panel3.Visible = False
        '
        'DataGridView4
        '
        Me.DataGridView4.AllowUserToAddRows = False
        Me.DataGridView4.AllowUserToDeleteRows = False
        Me.DataGridView4.AllowUserToOrderColumns = True
        Me.DataGridView4.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DataGridView4.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DataGridView4.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView4.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView4.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.DataGridView4.Name = "DataGridView4"
        Me.DataGridView4.ReadOnly = True
        Me.DataGridView4.RowHeadersVisible = False
        Me.DataGridView4.RowTemplate.Height = 28
        Me.DataGridView4.Size = New System.Drawing.Size(485, 261)
        Me.DataGridView4.TabIndex = 0
        '
        'lblOnline_No
        '
        Me.lblOnline_No.AutoSize = True
        Me.lblOnline_No.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOnline_No.ForeColor = System.Drawing.Color.Blue
        Me.lblOnline_No.Location = New System.Drawing.Point(1754, 22)
        Me.lblOnline_No.Name = "lblOnline_No"
        Me.lblOnline_No.Size = New System.Drawing.Size(71, 20)
        Me.lblOnline_No.TabIndex = 120
        Me.lblOnline_No.Text = "Online #"
        '
        'btnCarrierS
        '
        Me.btnCarrierS.Image = My.Resources.Resources.searchbutton
        Me.btnCarrierS.Location = New System.Drawing.Point(268, 256)
        Me.btnCarrierS.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnCarrierS.Name = "btnCarrierS"
        Me.btnCarrierS.Size = New System.Drawing.Size(29, 23)
        Me.btnCarrierS.TabIndex = 108
        Me.btnCarrierS.UseVisualStyleBackColor = True
        '
        'btnPayorS
        '
        Me.btnPayorS.Image = My.Resources.Resources.searchbutton
        Me.btnPayorS.Location = New System.Drawing.Point(268, 176)
        Me.btnPayorS.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnPayorS.Name = "btnPayorS"
        Me.btnPayorS.Size = New System.Drawing.Size(29, 23)
        Me.btnPayorS.TabIndex = 106
        Me.btnPayorS.UseVisualStyleBackColor = True
        '
        'btnConsignS
        '
        Me.btnConsignS.Image = My.Resources.Resources.searchbutton
        Me.btnConsignS.Location = New System.Drawing.Point(268, 132)
        Me.btnConsignS.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnConsignS.Name = "btnConsignS"
        Me.btnConsignS.Size = New System.Drawing.Size(29, 23)
        Me.btnConsignS.TabIndex = 105
        Me.btnConsignS.UseVisualStyleBackColor = True
        '
        'btnOwnerS
        '
        Me.btnOwnerS.Image = My.Resources.Resources.searchbutton
        Me.btnOwnerS.Location = New System.Drawing.Point(268, 87)
        Me.btnOwnerS.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnOwnerS.Name = "btnOwnerS"
        Me.btnOwnerS.Size = New System.Drawing.Size(29, 23)
        Me.btnOwnerS.TabIndex = 104
        Me.btnOwnerS.UseVisualStyleBackColor = True
        '
        'btnPrev
        '
        Me.btnPrev.Location = New System.Drawing.Point(291, 19)
        Me.btnPrev.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnPrev.Name = "btnPrev"
        Me.btnPrev.Size = New System.Drawing.Size(54, 44)
        Me.btnPrev.TabIndex = 114
        Me.btnPrev.Text = "Prev"
        Me.btnPrev.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(350, 20)
        Me.btnNext.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(54, 44)
        Me.btnNext.TabIndex = 113
        Me.btnNext.Text = "Next"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnRPost
        '
        Me.btnRPost.Location = New System.Drawing.Point(499, 20)
        Me.btnRPost.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnRPost.Name = "btnRPost"
        Me.btnRPost.Size = New System.Drawing.Size(84, 44)
        Me.btnRPost.TabIndex = 115
        Me.btnRPost.Text = "Post"
        Me.btnRPost.UseVisualStyleBackColor = True
        '
        'lblUser
        '
        Me.lblUser.AutoSize = True
        Me.lblUser.Location = New System.Drawing.Point(20, 7)
        Me.lblUser.Name = "lblUser"
        Me.lblUser.Size = New System.Drawing.Size(38, 17)
        Me.lblUser.TabIndex = 116
        Me.lblUser.Text = "User"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(787, 30)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(95, 20)
        Me.Label4.TabIndex = 117
        Me.Label4.Text = "Reg Pallets"
        '
        'txtNofRPallet
        '
        Me.txtNofRPallet.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNofRPallet.Location = New System.Drawing.Point(890, 28)
        Me.txtNofRPallet.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtNofRPallet.Name = "txtNofRPallet"
        Me.txtNofRPallet.Size = New System.Drawing.Size(65, 26)
        Me.txtNofRPallet.TabIndex = 118
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(960, 31)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(112, 20)
        Me.Label17.TabIndex = 119
        Me.Label17.Text = "CHEP Pallets"
        '
        'txtNofCPallet
        '
        Me.txtNofCPallet.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNofCPallet.ForeColor = System.Drawing.Color.Blue
        Me.txtNofCPallet.Location = New System.Drawing.Point(1081, 28)
        Me.txtNofCPallet.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtNofCPallet.Name = "txtNofCPallet"
        Me.txtNofCPallet.Size = New System.Drawing.Size(65, 26)
        Me.txtNofCPallet.TabIndex = 119
        '
        'chkUrgent
        '
        Me.chkUrgent.AutoSize = True
        Me.chkUrgent.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUrgent.Location = New System.Drawing.Point(1162, 30)
        Me.chkUrgent.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkUrgent.Name = "chkUrgent"
        Me.chkUrgent.Size = New System.Drawing.Size(101, 24)
        Me.chkUrgent.TabIndex = 121
        Me.chkUrgent.Text = "URGENT"
        Me.chkUrgent.UseVisualStyleBackColor = True
        '
        'txtCasePick
        '
        Me.txtCasePick.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasePick.ForeColor = System.Drawing.Color.Red
        Me.txtCasePick.Location = New System.Drawing.Point(1409, 28)
        Me.txtCasePick.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtCasePick.Name = "txtCasePick"
        Me.txtCasePick.Size = New System.Drawing.Size(65, 26)
        Me.txtCasePick.TabIndex = 123
        '
        'chkCasePick
        '
        Me.chkCasePick.AutoSize = True
        Me.chkCasePick.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCasePick.Location = New System.Drawing.Point(1274, 30)
        Me.chkCasePick.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkCasePick.Name = "chkCasePick"
        Me.chkCasePick.Size = New System.Drawing.Size(119, 24)
        Me.chkCasePick.TabIndex = 124
        Me.chkCasePick.Text = "CASE PICK"
        Me.chkCasePick.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(1270, 67)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(120, 20)
        Me.Label18.TabIndex = 125
        Me.Label18.Text = "Labour Charge"
        '
        'txtLabourhr
        '
        Me.txtLabourhr.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLabourhr.Location = New System.Drawing.Point(1409, 64)
        Me.txtLabourhr.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtLabourhr.Name = "txtLabourhr"
        Me.txtLabourhr.Size = New System.Drawing.Size(65, 26)
        Me.txtLabourhr.TabIndex = 126
        '
        'lstAttachments
        '
        Me.lstAttachments.AllowDrop = True
        Me.lstAttachments.FormattingEnabled = True
        Me.lstAttachments.ItemHeight = 16
        Me.lstAttachments.Location = New System.Drawing.Point(1758, 76)
        Me.lstAttachments.Name = "lstAttachments"
        Me.lstAttachments.Size = New System.Drawing.Size(260, 164)
        Me.lstAttachments.TabIndex = 227
        '
        'btnUploadDoc
        '
        Me.btnUploadDoc.Location = New System.Drawing.Point(1758, 250)
        Me.btnUploadDoc.Name = "btnUploadDoc"
        Me.btnUploadDoc.Size = New System.Drawing.Size(73, 28)
        Me.btnUploadDoc.TabIndex = 230
        Me.btnUploadDoc.Text = "Upload"
        Me.btnUploadDoc.UseVisualStyleBackColor = True
        '
        'btnDownloadAll
        '
        Me.btnDownloadAll.Location = New System.Drawing.Point(1837, 250)
        Me.btnDownloadAll.Name = "btnDownloadAll"
        Me.btnDownloadAll.Size = New System.Drawing.Size(100, 28)
        Me.btnDownloadAll.TabIndex = 228
        Me.btnDownloadAll.Text = "Download All"
        Me.btnDownloadAll.UseVisualStyleBackColor = True
        '
        'btnDeleteFile
        '
        Me.btnDeleteFile.Location = New System.Drawing.Point(1943, 250)
        Me.btnDeleteFile.Name = "btnDeleteFile"
        Me.btnDeleteFile.Size = New System.Drawing.Size(75, 29)
        Me.btnDeleteFile.TabIndex = 229
        Me.btnDeleteFile.Text = "Delete"
        Me.btnDeleteFile.UseVisualStyleBackColor = True
        '
        'lblAttachmentCount
        '
        Me.lblAttachmentCount.AutoSize = True
        Me.lblAttachmentCount.Location = New System.Drawing.Point(1755, 56)
        Me.lblAttachmentCount.Name = "lblAttachmentCount"
        Me.lblAttachmentCount.Size = New System.Drawing.Size(102, 17)
        Me.lblAttachmentCount.TabIndex = 231
        Me.lblAttachmentCount.Text = "Attachments: 0"
        '
        'chkCancel
        '
        Me.chkCancel.AutoSize = True
        Me.chkCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCancel.Location = New System.Drawing.Point(791, 63)
        Me.chkCancel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkCancel.Name = "chkCancel"
        Me.chkCancel.Size = New System.Drawing.Size(165, 24)
        Me.chkCancel.TabIndex = 232
        Me.chkCancel.Text = "ORDER CANCEL"
        Me.chkCancel.UseVisualStyleBackColor = True
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(962, 64)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(63, 20)
        Me.Label19.TabIndex = 233
        Me.Label19.Text = "Charge"
        '
        'txtCancel
        '
        Me.txtCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCancel.Location = New System.Drawing.Point(1082, 61)
        Me.txtCancel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtCancel.Name = "txtCancel"
        Me.txtCancel.Size = New System.Drawing.Size(65, 26)
        Me.txtCancel.TabIndex = 234
        '
        'frmOutboundSub
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(2077, 971)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.txtCancel)
        Me.Controls.Add(Me.chkCancel)
        Me.Controls.Add(Me.lblOnline_No)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.txtLabourhr)
        Me.Controls.Add(Me.btnDownloadAll)
        Me.Controls.Add(Me.btnDeleteFile)
        Me.Controls.Add(Me.lblAttachmentCount)
        Me.Controls.Add(Me.PanNote)
        Me.Controls.Add(Me.chkCasePick)
        Me.Controls.Add(Me.txtCasePick)
        Me.Controls.Add(Me.chkUrgent)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.txtNofCPallet)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtNofRPallet)
        Me.Controls.Add(Me.lblUser)
        Me.Controls.Add(Me.btnRPost)
        Me.Controls.Add(Me.btnPrev)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.btnConsignS)
        Me.Controls.Add(Me.btnOwnerS)
        Me.Controls.Add(Me.lblSelected)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.cmbConsign)
        Me.Controls.Add(Me.cmbOwner)
        Me.Controls.Add(Me.btnNote)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.btnAddItem)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtOwnerN)
        Me.Controls.Add(Me.txtPoNo)
        Me.Controls.Add(Me.txtConsignN)
        Me.Controls.Add(Me.txtShipperNo)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.txtOutboudNo)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.txtCarrierN)
        Me.Controls.Add(Me.cmbPayment)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.CkbCrossD)
        Me.Controls.Add(Me.RtxtComments)
        Me.Controls.Add(Me.lblPCount)
        Me.Controls.Add(Me.cmbCarrier)
        Me.Controls.Add(Me.btnCarrierS)
        Me.Controls.Add(Me.DTPickerPick)
        Me.Controls.Add(Me.cmbPayor)
        Me.Controls.Add(Me.txtPayorN)
        Me.Controls.Add(Me.txtCarrierNo)
        Me.Controls.Add(Me.cmbTemp)
        Me.Controls.Add(Me.DTPickerShip)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.btnPayorS)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.btnUploadDoc)
        Me.Controls.Add(Me.lstAttachments)
        Me.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Name = "frmOutboundSub"
        Me.Text = "frmOutboundSub"
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CMSRightClick.ResumeLayout(False)
        CType(Me.HCSTORAGEDataSetBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.PanNote.ResumeLayout(False)
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        CType(Me.DataGridView4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
