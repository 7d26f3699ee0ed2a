Partial Class frmInboundSub
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInboundSub))
        Me.ilThumbnails = New System.Windows.Forms.ImageList(Me.components)
        Me.grpAttachments = New System.Windows.Forms.GroupBox()
        Me.lvAttachments = New System.Windows.Forms.ListView()
        Me.lstAttachments = New System.Windows.Forms.ListBox()
        Me.btnZipLink = New System.Windows.Forms.Button()
        Me.btnDownloadAll = New System.Windows.Forms.Button()
        Me.btnDownload = New System.Windows.Forms.Button()
        Me.btnAttHide = New System.Windows.Forms.Button()
        Me.btnOpenFile = New System.Windows.Forms.Button()
        Me.btnAttachFile = New System.Windows.Forms.Button()
        Me.btnRefreshAttachments = New System.Windows.Forms.Button()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtInboudNo = New System.Windows.Forms.TextBox()
        Me.txtPoNo = New System.Windows.Forms.TextBox()
        Me.txtShipperNo = New System.Windows.Forms.TextBox()
        Me.txtCarrierNo = New System.Windows.Forms.TextBox()
        Me.txtOwnerN = New System.Windows.Forms.TextBox()
        Me.txtShipperN = New System.Windows.Forms.TextBox()
        Me.txtCarrierN = New System.Windows.Forms.TextBox()
        Me.DTPickerRecv = New System.Windows.Forms.DateTimePicker()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.DTPickerInven = New System.Windows.Forms.DateTimePicker()
        Me.CMSRightClick = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TSTComment = New System.Windows.Forms.ToolStripTextBox()
        Me.CMEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.CMDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.CMSetCrossD = New System.Windows.Forms.ToolStripMenuItem()
        Me.CMUnsetCrossD = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtCustlot = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.chkHold = New System.Windows.Forms.CheckBox()
        Me.cmbDLocation = New System.Windows.Forms.ComboBox()
        Me.DTPickerEDate = New System.Windows.Forms.DateTimePicker()
        Me.DTPickerRDate = New System.Windows.Forms.DateTimePicker()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.cmbBuilding = New System.Windows.Forms.ComboBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.txtAisle = New System.Windows.Forms.TextBox()
        Me.txtBay = New System.Windows.Forms.TextBox()
        Me.txtRack = New System.Windows.Forms.TextBox()
        Me.btnUpdate = New System.Windows.Forms.Button()
        Me.btnCancel1 = New System.Windows.Forms.Button()
        Me.txtItemcode = New System.Windows.Forms.TextBox()
        Me.txtItemName = New System.Windows.Forms.TextBox()
        Me.txtQty = New System.Windows.Forms.TextBox()
        Me.txtCQty = New System.Windows.Forms.TextBox()
        Me.txtComment = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtLotno = New System.Windows.Forms.TextBox()
        Me.lblID = New System.Windows.Forms.Label()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CHECKLISTToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NEWINBOUNDToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.INBOUNDWEIGHTToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResendEmailToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmbTemp = New System.Windows.Forms.ComboBox()
        Me.TORTEVANDataSetBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.txtLotSearch = New System.Windows.Forms.TextBox()
        Me.RtxtInComment = New System.Windows.Forms.RichTextBox()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.lblGCount = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnNewLot = New System.Windows.Forms.Button()
        Me.cmbLocation = New System.Windows.Forms.ComboBox()
        Me.btnAddNoLabel = New System.Windows.Forms.Button()
        Me.txt_UQTY = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.DTPicker3 = New System.Windows.Forms.DateTimePicker()
        Me.nudCopiesU = New System.Windows.Forms.NumericUpDown()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txt_PName = New System.Windows.Forms.TextBox()
        Me.txt_Code = New System.Windows.Forms.TextBox()
        Me.txt_Lot = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.btnNoPAdd = New System.Windows.Forms.Button()
        Me.btnNote = New System.Windows.Forms.Button()
        Me.btnCarrierS = New System.Windows.Forms.Button()
        Me.btnShipperS = New System.Windows.Forms.Button()
        Me.btnOwnerS = New System.Windows.Forms.Button()
        Me.PanNote = New System.Windows.Forms.Panel()
        Me.btnPHide = New System.Windows.Forms.Button()
        Me.btnNoteAdd = New System.Windows.Forms.Button()
        Me.DataGridView3 = New System.Windows.Forms.DataGridView()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.chkTempTale = New System.Windows.Forms.CheckBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.txtSeal = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtNofSample = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.ETime = New System.Windows.Forms.DateTimePicker()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Stime = New System.Windows.Forms.DateTimePicker()
        Me.txtNofRPallet = New System.Windows.Forms.TextBox()
        Me.cmbConSize = New System.Windows.Forms.ComboBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.txtNofCPallet = New System.Windows.Forms.TextBox()
        Me.lblPicture = New System.Windows.Forms.Label()
        Me.txtNofPicture = New System.Windows.Forms.TextBox()
        Me.btnTemprature = New System.Windows.Forms.Button()
        Me.txtMemo = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblTotalP = New System.Windows.Forms.Label()
        Me.btnCrossD = New System.Windows.Forms.Button()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.DataGridView4 = New System.Windows.Forms.DataGridView()
        Me.cmbCarrier = New System.Windows.Forms.ComboBox()
        Me.cmbShipper = New System.Windows.Forms.ComboBox()
        Me.cmbOwner = New System.Windows.Forms.ComboBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PanelChklist = New System.Windows.Forms.Panel()
        Me.RTBInstruction = New System.Windows.Forms.RichTextBox()
        Me.btnInstruction = New System.Windows.Forms.Button()
        Me.lblckID = New System.Windows.Forms.Label()
        Me.btnNewLotn = New System.Windows.Forms.Button()
        Me.RtxtckNote = New System.Windows.Forms.RichTextBox()
        Me.txtTIHI = New System.Windows.Forms.TextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.txtckLot_No = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.BtnAddList = New System.Windows.Forms.Button()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.txtckQty = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.txtckItemName = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.txtckItemCode = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.DGVChkList = New System.Windows.Forms.DataGridView()
        Me.pnlPreviewScroll = New System.Windows.Forms.Panel()
        Me.pbPanelPreview = New System.Windows.Forms.PictureBox()
        Me.lblPreviewNote = New System.Windows.Forms.Label()
        Me.btnPreviewRotate90 = New System.Windows.Forms.Button()
        Me.btnPreviewRotate180 = New System.Windows.Forms.Button()
        Me.btnPreviewRotate270 = New System.Windows.Forms.Button()
        Me.btnPreviewPrev = New System.Windows.Forms.Button()
        Me.btnPreviewNext = New System.Windows.Forms.Button()
        Me.btnPaste = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnChkList = New System.Windows.Forms.Button()
        Me.btnTestExcelView = New System.Windows.Forms.Button()
        Me.CMSckRightClick = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TSTBComment = New System.Windows.Forms.ToolStripTextBox()
        Me.EDITToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DELETEToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SYNCToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CANCELToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DELETEToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CANCELToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnPrev = New System.Windows.Forms.Button()
        Me.btnAddChkList = New System.Windows.Forms.Button()
        Me.CheckedListBox1 = New System.Windows.Forms.CheckedListBox()
        Me.btnRPOST = New System.Windows.Forms.Button()
        Me.lblUser = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.cmbILocation = New System.Windows.Forms.ComboBox()
        Me.btnAttfile = New System.Windows.Forms.Button()
        Me.lblFileCount = New System.Windows.Forms.Label()
        Me.chkCancel = New System.Windows.Forms.CheckBox()
        Me.grpAttachments.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CMSRightClick.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.TORTEVANDataSetBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.nudCopiesU, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanNote.SuspendLayout()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.DataGridView4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelChklist.SuspendLayout()
        CType(Me.DGVChkList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPreviewScroll.SuspendLayout()
        CType(Me.pbPanelPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CMSckRightClick.SuspendLayout()
        Me.SuspendLayout()
        '
        'ilThumbnails
        '
        Me.ilThumbnails.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ilThumbnails.ImageSize = New System.Drawing.Size(80, 80)
        Me.ilThumbnails.TransparentColor = System.Drawing.Color.Transparent
        '
        'grpAttachments
        '
        Me.grpAttachments.BackColor = System.Drawing.Color.WhiteSmoke
        Me.grpAttachments.Controls.Add(Me.lvAttachments)
        Me.grpAttachments.Controls.Add(Me.lstAttachments)
        Me.grpAttachments.Controls.Add(Me.btnZipLink)
        Me.grpAttachments.Controls.Add(Me.btnDownloadAll)
        Me.grpAttachments.Controls.Add(Me.btnDownload)
        Me.grpAttachments.Controls.Add(Me.btnAttHide)
        Me.grpAttachments.Controls.Add(Me.btnOpenFile)
        Me.grpAttachments.Controls.Add(Me.btnAttachFile)
        Me.grpAttachments.Controls.Add(Me.btnRefreshAttachments)
        Me.grpAttachments.Location = New System.Drawing.Point(17, 58)
        Me.grpAttachments.Name = "grpAttachments"
        Me.grpAttachments.Size = New System.Drawing.Size(736, 243)
        Me.grpAttachments.TabIndex = 200
        Me.grpAttachments.TabStop = False
        Me.grpAttachments.Text = "File Attachments In Cloud"
        Me.grpAttachments.Visible = False
        '
        'lvAttachments
        '
        Me.lvAttachments.AllowDrop = True
        Me.lvAttachments.BackColor = System.Drawing.Color.White
        Me.lvAttachments.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lvAttachments.HideSelection = False
        Me.lvAttachments.LargeImageList = Me.ilThumbnails
        Me.lvAttachments.Location = New System.Drawing.Point(10, 20)
        Me.lvAttachments.Name = "lvAttachments"
        Me.lvAttachments.Size = New System.Drawing.Size(716, 217)
        Me.lvAttachments.TabIndex = 61
        Me.lvAttachments.UseCompatibleStateImageBehavior = False
        '
        'lstAttachments
        '
        Me.lstAttachments.ItemHeight = 16
        Me.lstAttachments.Location = New System.Drawing.Point(10, 20)
        Me.lstAttachments.Name = "lstAttachments"
        Me.lstAttachments.Size = New System.Drawing.Size(718, 196)
        Me.lstAttachments.TabIndex = 62
        '
        'btnZipLink
        '
        Me.btnZipLink.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.btnZipLink.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnZipLink.Location = New System.Drawing.Point(303, 128)
        Me.btnZipLink.Name = "btnZipLink"
        Me.btnZipLink.Size = New System.Drawing.Size(110, 30)
        Me.btnZipLink.TabIndex = 60
        Me.btnZipLink.Text = "Get Zip Link"
        Me.btnZipLink.UseVisualStyleBackColor = False
        '
        'btnDownloadAll
        '
        Me.btnDownloadAll.BackColor = System.Drawing.Color.LightGreen
        Me.btnDownloadAll.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDownloadAll.Location = New System.Drawing.Point(335, 34)
        Me.btnDownloadAll.Name = "btnDownloadAll"
        Me.btnDownloadAll.Size = New System.Drawing.Size(110, 30)
        Me.btnDownloadAll.TabIndex = 4
        Me.btnDownloadAll.Text = "Download All"
        Me.btnDownloadAll.UseVisualStyleBackColor = False
        '
        'btnDownload
        '
        Me.btnDownload.BackColor = System.Drawing.Color.LightCyan
        Me.btnDownload.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDownload.Location = New System.Drawing.Point(348, 35)
        Me.btnDownload.Name = "btnDownload"
        Me.btnDownload.Size = New System.Drawing.Size(110, 30)
        Me.btnDownload.TabIndex = 63
        Me.btnDownload.Text = "Download"
        Me.btnDownload.UseVisualStyleBackColor = False
        '
        'btnAttHide
        '
        Me.btnAttHide.BackColor = System.Drawing.Color.White
        Me.btnAttHide.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAttHide.Location = New System.Drawing.Point(335, 165)
        Me.btnAttHide.Name = "btnAttHide"
        Me.btnAttHide.Size = New System.Drawing.Size(110, 30)
        Me.btnAttHide.TabIndex = 4
        Me.btnAttHide.Text = "Hide"
        Me.btnAttHide.UseVisualStyleBackColor = False
        '
        'btnOpenFile
        '
        Me.btnOpenFile.BackColor = System.Drawing.Color.White
        Me.btnOpenFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOpenFile.Location = New System.Drawing.Point(346, 59)
        Me.btnOpenFile.Name = "btnOpenFile"
        Me.btnOpenFile.Size = New System.Drawing.Size(110, 30)
        Me.btnOpenFile.TabIndex = 3
        Me.btnOpenFile.Text = "Open"
        Me.btnOpenFile.UseVisualStyleBackColor = False
        '
        'btnAttachFile
        '
        Me.btnAttachFile.BackColor = System.Drawing.Color.LightBlue
        Me.btnAttachFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAttachFile.Location = New System.Drawing.Point(348, 137)
        Me.btnAttachFile.Name = "btnAttachFile"
        Me.btnAttachFile.Size = New System.Drawing.Size(110, 30)
        Me.btnAttachFile.TabIndex = 2
        Me.btnAttachFile.Text = "Attach File"
        Me.btnAttachFile.UseVisualStyleBackColor = False
        '
        'btnRefreshAttachments
        '
        Me.btnRefreshAttachments.BackColor = System.Drawing.Color.Gainsboro
        Me.btnRefreshAttachments.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRefreshAttachments.Location = New System.Drawing.Point(346, 95)
        Me.btnRefreshAttachments.Name = "btnRefreshAttachments"
        Me.btnRefreshAttachments.Size = New System.Drawing.Size(110, 30)
        Me.btnRefreshAttachments.TabIndex = 1
        Me.btnRefreshAttachments.Text = "Refresh"
        Me.btnRefreshAttachments.UseVisualStyleBackColor = False
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToOrderColumns = True
        Me.DataGridView1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(0, 306)
        Me.DataGridView1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowTemplate.Height = 28
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(2273, 670)
        Me.DataGridView1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(21, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(76, 20)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Inbound#"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(21, 66)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 20)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Owner"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(21, 102)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(66, 20)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Shipper"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(23, 138)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(61, 20)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Carrier"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(23, 176)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(88, 20)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "Recv Date"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(521, 66)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(42, 20)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "PO#"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(521, 102)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(75, 20)
        Me.Label9.TabIndex = 9
        Me.Label9.Text = "Shipper#"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(521, 138)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(78, 20)
        Me.Label10.TabIndex = 10
        Me.Label10.Text = "Carrier#"
        '
        'txtInboudNo
        '
        Me.txtInboudNo.Enabled = False
        Me.txtInboudNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInboudNo.Location = New System.Drawing.Point(128, 26)
        Me.txtInboudNo.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtInboudNo.Name = "txtInboudNo"
        Me.txtInboudNo.Size = New System.Drawing.Size(132, 26)
        Me.txtInboudNo.TabIndex = 12
        '
        'txtPoNo
        '
        Me.txtPoNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPoNo.Location = New System.Drawing.Point(606, 62)
        Me.txtPoNo.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtPoNo.Name = "txtPoNo"
        Me.txtPoNo.Size = New System.Drawing.Size(132, 26)
        Me.txtPoNo.TabIndex = 17
        '
        'txtShipperNo
        '
        Me.txtShipperNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtShipperNo.Location = New System.Drawing.Point(606, 100)
        Me.txtShipperNo.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtShipperNo.Name = "txtShipperNo"
        Me.txtShipperNo.Size = New System.Drawing.Size(132, 26)
        Me.txtShipperNo.TabIndex = 18
        '
        'txtCarrierNo
        '
        Me.txtCarrierNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCarrierNo.Location = New System.Drawing.Point(606, 135)
        Me.txtCarrierNo.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtCarrierNo.Name = "txtCarrierNo"
        Me.txtCarrierNo.Size = New System.Drawing.Size(132, 26)
        Me.txtCarrierNo.TabIndex = 19
        '
        'txtOwnerN
        '
        Me.txtOwnerN.Enabled = False
        Me.txtOwnerN.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOwnerN.Location = New System.Drawing.Point(301, 60)
        Me.txtOwnerN.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtOwnerN.Name = "txtOwnerN"
        Me.txtOwnerN.Size = New System.Drawing.Size(215, 26)
        Me.txtOwnerN.TabIndex = 19
        '
        'txtShipperN
        '
        Me.txtShipperN.Enabled = False
        Me.txtShipperN.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtShipperN.Location = New System.Drawing.Point(301, 100)
        Me.txtShipperN.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtShipperN.Name = "txtShipperN"
        Me.txtShipperN.Size = New System.Drawing.Size(215, 26)
        Me.txtShipperN.TabIndex = 20
        '
        'txtCarrierN
        '
        Me.txtCarrierN.Enabled = False
        Me.txtCarrierN.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCarrierN.Location = New System.Drawing.Point(302, 135)
        Me.txtCarrierN.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtCarrierN.Name = "txtCarrierN"
        Me.txtCarrierN.Size = New System.Drawing.Size(215, 26)
        Me.txtCarrierN.TabIndex = 21
        '
        'DTPickerRecv
        '
        Me.DTPickerRecv.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DTPickerRecv.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTPickerRecv.Location = New System.Drawing.Point(130, 174)
        Me.DTPickerRecv.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.DTPickerRecv.Name = "DTPickerRecv"
        Me.DTPickerRecv.Size = New System.Drawing.Size(132, 22)
        Me.DTPickerRecv.TabIndex = 16
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(644, 14)
        Me.btnSave.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(109, 44)
        Me.btnSave.TabIndex = 22
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnExit.Location = New System.Drawing.Point(756, 14)
        Me.btnExit.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(109, 44)
        Me.btnExit.TabIndex = 28
        Me.btnExit.Text = "Exit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'DataGridView2
        '
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.AllowUserToDeleteRows = False
        Me.DataGridView2.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.Location = New System.Drawing.Point(919, 10)
        Me.DataGridView2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.ReadOnly = True
        Me.DataGridView2.RowTemplate.Height = 28
        Me.DataGridView2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView2.Size = New System.Drawing.Size(979, 274)
        Me.DataGridView2.TabIndex = 29
        '
        'btnRefresh
        '
        Me.btnRefresh.Location = New System.Drawing.Point(1902, 78)
        Me.btnRefresh.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(109, 44)
        Me.btnRefresh.TabIndex = 30
        Me.btnRefresh.Text = "Search"
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(1902, 238)
        Me.btnAdd.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(109, 44)
        Me.btnAdd.TabIndex = 31
        Me.btnAdd.Text = "Add"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'DTPickerInven
        '
        Me.DTPickerInven.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DTPickerInven.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTPickerInven.Location = New System.Drawing.Point(1902, 44)
        Me.DTPickerInven.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.DTPickerInven.Name = "DTPickerInven"
        Me.DTPickerInven.Size = New System.Drawing.Size(167, 22)
        Me.DTPickerInven.TabIndex = 32
        '
        'CMSRightClick
        '
        Me.CMSRightClick.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.CMSRightClick.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSTComment, Me.CMEdit, Me.CMDelete, Me.ToolStripSeparator1, Me.CMSetCrossD, Me.CMUnsetCrossD})
        Me.CMSRightClick.Name = "CMSRightClick"
        Me.CMSRightClick.Size = New System.Drawing.Size(176, 163)
        '
        'TSTComment
        '
        Me.TSTComment.BackColor = System.Drawing.Color.LightCyan
        Me.TSTComment.Name = "TSTComment"
        Me.TSTComment.Size = New System.Drawing.Size(100, 27)
        '
        'CMEdit
        '
        Me.CMEdit.Name = "CMEdit"
        Me.CMEdit.Size = New System.Drawing.Size(175, 24)
        Me.CMEdit.Text = "EDIT"
        '
        'CMDelete
        '
        Me.CMDelete.Name = "CMDelete"
        Me.CMDelete.Size = New System.Drawing.Size(175, 24)
        Me.CMDelete.Text = "DELETE"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(172, 6)
        '
        'CMSetCrossD
        '
        Me.CMSetCrossD.ForeColor = System.Drawing.Color.DarkBlue
        Me.CMSetCrossD.Name = "CMSetCrossD"
        Me.CMSetCrossD.Size = New System.Drawing.Size(175, 24)
        Me.CMSetCrossD.Text = "Set IsCrossD "
        '
        'CMUnsetCrossD
        '
        Me.CMUnsetCrossD.ForeColor = System.Drawing.Color.DarkRed
        Me.CMUnsetCrossD.Name = "CMUnsetCrossD"
        Me.CMUnsetCrossD.Size = New System.Drawing.Size(175, 24)
        Me.CMUnsetCrossD.Text = "Unset IsCrossD"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txtCustlot)
        Me.Panel1.Controls.Add(Me.Label24)
        Me.Panel1.Controls.Add(Me.chkHold)
        Me.Panel1.Controls.Add(Me.cmbDLocation)
        Me.Panel1.Controls.Add(Me.DTPickerEDate)
        Me.Panel1.Controls.Add(Me.DTPickerRDate)
        Me.Panel1.Controls.Add(Me.Label23)
        Me.Panel1.Controls.Add(Me.Label22)
        Me.Panel1.Controls.Add(Me.cmbBuilding)
        Me.Panel1.Controls.Add(Me.CheckBox1)
        Me.Panel1.Controls.Add(Me.txtAisle)
        Me.Panel1.Controls.Add(Me.txtBay)
        Me.Panel1.Controls.Add(Me.txtRack)
        Me.Panel1.Controls.Add(Me.btnUpdate)
        Me.Panel1.Controls.Add(Me.btnCancel1)
        Me.Panel1.Controls.Add(Me.txtItemcode)
        Me.Panel1.Controls.Add(Me.txtItemName)
        Me.Panel1.Controls.Add(Me.txtQty)
        Me.Panel1.Controls.Add(Me.txtCQty)
        Me.Panel1.Controls.Add(Me.txtComment)
        Me.Panel1.Controls.Add(Me.Label21)
        Me.Panel1.Controls.Add(Me.Label20)
        Me.Panel1.Controls.Add(Me.Label19)
        Me.Panel1.Controls.Add(Me.Label18)
        Me.Panel1.Controls.Add(Me.Label17)
        Me.Panel1.Controls.Add(Me.Label16)
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.txtLotno)
        Me.Panel1.Controls.Add(Me.lblID)
        Me.Panel1.Location = New System.Drawing.Point(430, 322)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(734, 414)
        Me.Panel1.TabIndex = 33
        Me.Panel1.Visible = False
        '
        'txtCustlot
        '
        Me.txtCustlot.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCustlot.Location = New System.Drawing.Point(588, 254)
        Me.txtCustlot.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtCustlot.Name = "txtCustlot"
        Me.txtCustlot.Size = New System.Drawing.Size(98, 26)
        Me.txtCustlot.TabIndex = 40
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(482, 260)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(111, 20)
        Me.Label24.TabIndex = 45
        Me.Label24.Text = "Customer Lot"
        '
        'chkHold
        '
        Me.chkHold.AutoSize = True
        Me.chkHold.Location = New System.Drawing.Point(20, 348)
        Me.chkHold.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkHold.Name = "chkHold"
        Me.chkHold.Size = New System.Drawing.Size(69, 21)
        Me.chkHold.TabIndex = 44
        Me.chkHold.Text = "HOLD"
        Me.chkHold.UseVisualStyleBackColor = True
        '
        'cmbDLocation
        '
        Me.cmbDLocation.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDLocation.FormattingEnabled = True
        Me.cmbDLocation.Items.AddRange(New Object() {"", "Dry", "CL", "FZ"})
        Me.cmbDLocation.Location = New System.Drawing.Point(125, 215)
        Me.cmbDLocation.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbDLocation.Name = "cmbDLocation"
        Me.cmbDLocation.Size = New System.Drawing.Size(255, 28)
        Me.cmbDLocation.TabIndex = 35
        '
        'DTPickerEDate
        '
        Me.DTPickerEDate.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DTPickerEDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTPickerEDate.Location = New System.Drawing.Point(492, 171)
        Me.DTPickerEDate.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.DTPickerEDate.Name = "DTPickerEDate"
        Me.DTPickerEDate.Size = New System.Drawing.Size(167, 22)
        Me.DTPickerEDate.TabIndex = 43
        '
        'DTPickerRDate
        '
        Me.DTPickerRDate.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DTPickerRDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTPickerRDate.Location = New System.Drawing.Point(492, 135)
        Me.DTPickerRDate.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.DTPickerRDate.Name = "DTPickerRDate"
        Me.DTPickerRDate.Size = New System.Drawing.Size(167, 22)
        Me.DTPickerRDate.TabIndex = 42
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(279, 170)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(97, 20)
        Me.Label23.TabIndex = 41
        Me.Label23.Text = "Expire Date"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(279, 135)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(123, 20)
        Me.Label22.TabIndex = 40
        Me.Label22.Text = "Receiving Date"
        '
        'cmbBuilding
        '
        Me.cmbBuilding.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbBuilding.FormattingEnabled = True
        Me.cmbBuilding.Items.AddRange(New Object() {"", "DRY", "CL", "FZ"})
        Me.cmbBuilding.Location = New System.Drawing.Point(526, 212)
        Me.cmbBuilding.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbBuilding.Name = "cmbBuilding"
        Me.cmbBuilding.Size = New System.Drawing.Size(132, 28)
        Me.cmbBuilding.TabIndex = 36
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(248, 348)
        Me.CheckBox1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(218, 21)
        Me.CheckBox1.TabIndex = 42
        Me.CheckBox1.Text = "Appliy to all same Lot Number"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'txtAisle
        '
        Me.txtAisle.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAisle.Location = New System.Drawing.Point(69, 258)
        Me.txtAisle.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtAisle.Name = "txtAisle"
        Me.txtAisle.Size = New System.Drawing.Size(98, 26)
        Me.txtAisle.TabIndex = 37
        '
        'txtBay
        '
        Me.txtBay.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBay.Location = New System.Drawing.Point(220, 258)
        Me.txtBay.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtBay.Name = "txtBay"
        Me.txtBay.Size = New System.Drawing.Size(98, 26)
        Me.txtBay.TabIndex = 38
        '
        'txtRack
        '
        Me.txtRack.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRack.Location = New System.Drawing.Point(377, 258)
        Me.txtRack.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtRack.Name = "txtRack"
        Me.txtRack.Size = New System.Drawing.Size(98, 26)
        Me.txtRack.TabIndex = 39
        '
        'btnUpdate
        '
        Me.btnUpdate.Location = New System.Drawing.Point(510, 348)
        Me.btnUpdate.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(85, 32)
        Me.btnUpdate.TabIndex = 43
        Me.btnUpdate.Text = "Update"
        Me.btnUpdate.UseVisualStyleBackColor = True
        '
        'btnCancel1
        '
        Me.btnCancel1.Location = New System.Drawing.Point(612, 348)
        Me.btnCancel1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnCancel1.Name = "btnCancel1"
        Me.btnCancel1.Size = New System.Drawing.Size(85, 32)
        Me.btnCancel1.TabIndex = 45
        Me.btnCancel1.Text = "Cancel"
        Me.btnCancel1.UseVisualStyleBackColor = True
        '
        'txtItemcode
        '
        Me.txtItemcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtItemcode.Location = New System.Drawing.Point(405, 62)
        Me.txtItemcode.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtItemcode.Name = "txtItemcode"
        Me.txtItemcode.Size = New System.Drawing.Size(200, 26)
        Me.txtItemcode.TabIndex = 31
        '
        'txtItemName
        '
        Me.txtItemName.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtItemName.Location = New System.Drawing.Point(125, 100)
        Me.txtItemName.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtItemName.Name = "txtItemName"
        Me.txtItemName.Size = New System.Drawing.Size(550, 26)
        Me.txtItemName.TabIndex = 32
        '
        'txtQty
        '
        Me.txtQty.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtQty.Location = New System.Drawing.Point(125, 133)
        Me.txtQty.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtQty.Name = "txtQty"
        Me.txtQty.Size = New System.Drawing.Size(132, 26)
        Me.txtQty.TabIndex = 33
        '
        'txtCQty
        '
        Me.txtCQty.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCQty.Location = New System.Drawing.Point(125, 170)
        Me.txtCQty.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtCQty.Name = "txtCQty"
        Me.txtCQty.Size = New System.Drawing.Size(132, 26)
        Me.txtCQty.TabIndex = 34
        '
        'txtComment
        '
        Me.txtComment.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtComment.Location = New System.Drawing.Point(125, 292)
        Me.txtComment.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtComment.Name = "txtComment"
        Me.txtComment.Size = New System.Drawing.Size(560, 26)
        Me.txtComment.TabIndex = 41
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(14, 293)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(81, 20)
        Me.Label21.TabIndex = 25
        Me.Label21.Text = "Comment"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(323, 260)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(47, 20)
        Me.Label20.TabIndex = 24
        Me.Label20.Text = "Rack"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(173, 260)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(38, 20)
        Me.Label19.TabIndex = 23
        Me.Label19.Text = "Bay"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(14, 260)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(46, 20)
        Me.Label18.TabIndex = 22
        Me.Label18.Text = "Aisle"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(436, 218)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(69, 20)
        Me.Label17.TabIndex = 21
        Me.Label17.Text = "Building"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(14, 220)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(73, 20)
        Me.Label16.TabIndex = 20
        Me.Label16.Text = "Location"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(14, 178)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(96, 20)
        Me.Label15.TabIndex = 19
        Me.Label15.Text = "Current Qty"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(14, 139)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(35, 20)
        Me.Label14.TabIndex = 18
        Me.Label14.Text = "Qty"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(14, 101)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(90, 20)
        Me.Label13.TabIndex = 17
        Me.Label13.Text = "Item Name"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(295, 64)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(85, 20)
        Me.Label12.TabIndex = 16
        Me.Label12.Text = "Item Code"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(14, 62)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(59, 20)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "Lot No"
        '
        'txtLotno
        '
        Me.txtLotno.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLotno.Location = New System.Drawing.Point(125, 60)
        Me.txtLotno.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtLotno.Name = "txtLotno"
        Me.txtLotno.Size = New System.Drawing.Size(132, 26)
        Me.txtLotno.TabIndex = 30
        '
        'lblID
        '
        Me.lblID.AutoSize = True
        Me.lblID.Location = New System.Drawing.Point(16, 23)
        Me.lblID.Name = "lblID"
        Me.lblID.Size = New System.Drawing.Size(60, 17)
        Me.lblID.TabIndex = 0
        Me.lblID.Text = "ID Label"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CHECKLISTToolStripMenuItem, Me.NEWINBOUNDToolStripMenuItem, Me.INBOUNDWEIGHTToolStripMenuItem, Me.ResendEmailToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(175, 100)
        '
        'CHECKLISTToolStripMenuItem
        '
        Me.CHECKLISTToolStripMenuItem.Name = "CHECKLISTToolStripMenuItem"
        Me.CHECKLISTToolStripMenuItem.Size = New System.Drawing.Size(174, 24)
        Me.CHECKLISTToolStripMenuItem.Text = "CHECK LIST"
        '
        'NEWINBOUNDToolStripMenuItem
        '
        Me.NEWINBOUNDToolStripMenuItem.Name = "NEWINBOUNDToolStripMenuItem"
        Me.NEWINBOUNDToolStripMenuItem.Size = New System.Drawing.Size(174, 24)
        Me.NEWINBOUNDToolStripMenuItem.Text = "INBOUND"
        '
        'INBOUNDWEIGHTToolStripMenuItem
        '
        Me.INBOUNDWEIGHTToolStripMenuItem.Name = "INBOUNDWEIGHTToolStripMenuItem"
        Me.INBOUNDWEIGHTToolStripMenuItem.Size = New System.Drawing.Size(174, 24)
        Me.INBOUNDWEIGHTToolStripMenuItem.Text = "WITH WEIGHT"
        '
        'ResendEmailToolStripMenuItem
        '
        Me.ResendEmailToolStripMenuItem.Name = "ResendEmailToolStripMenuItem"
        Me.ResendEmailToolStripMenuItem.Size = New System.Drawing.Size(174, 24)
        Me.ResendEmailToolStripMenuItem.Text = "SEND EMAIL"
        '
        'cmbTemp
        '
        Me.cmbTemp.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbTemp.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbTemp.DropDownHeight = 1
        Me.cmbTemp.DropDownWidth = 1
        Me.cmbTemp.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTemp.FormattingEnabled = True
        Me.cmbTemp.IntegralHeight = False
        Me.cmbTemp.ItemHeight = 20
        Me.cmbTemp.Location = New System.Drawing.Point(528, 206)
        Me.cmbTemp.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbTemp.Name = "cmbTemp"
        Me.cmbTemp.Size = New System.Drawing.Size(210, 28)
        Me.cmbTemp.TabIndex = 21
        '
        'TORTEVANDataSetBindingSource
        '
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(126, 5)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(48, 17)
        Me.lblStatus.TabIndex = 43
        Me.lblStatus.Text = "Status"
        '
        'txtLotSearch
        '
        Me.txtLotSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLotSearch.Location = New System.Drawing.Point(1902, 14)
        Me.txtLotSearch.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtLotSearch.Name = "txtLotSearch"
        Me.txtLotSearch.Size = New System.Drawing.Size(167, 26)
        Me.txtLotSearch.TabIndex = 22
        '
        'RtxtInComment
        '
        Me.RtxtInComment.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RtxtInComment.Location = New System.Drawing.Point(-2, 130)
        Me.RtxtInComment.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.RtxtInComment.MaxLength = 499
        Me.RtxtInComment.Name = "RtxtInComment"
        Me.RtxtInComment.Size = New System.Drawing.Size(923, 218)
        Me.RtxtInComment.TabIndex = 45
        Me.RtxtInComment.Text = ""
        '
        'btnPrint
        '
        Me.btnPrint.Location = New System.Drawing.Point(418, 14)
        Me.btnPrint.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(109, 44)
        Me.btnPrint.TabIndex = 46
        Me.btnPrint.Text = "Print"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'lblGCount
        '
        Me.lblGCount.AutoSize = True
        Me.lblGCount.Location = New System.Drawing.Point(23, 267)
        Me.lblGCount.Name = "lblGCount"
        Me.lblGCount.Size = New System.Drawing.Size(45, 17)
        Me.lblGCount.TabIndex = 47
        Me.lblGCount.Text = "Count"
        '
        'Panel2
        '
        Me.Panel2.ContextMenuStrip = Me.ContextMenuStrip1
        Me.Panel2.Controls.Add(Me.btnNewLot)
        Me.Panel2.Controls.Add(Me.cmbLocation)
        Me.Panel2.Controls.Add(Me.btnAddNoLabel)
        Me.Panel2.Controls.Add(Me.txt_UQTY)
        Me.Panel2.Controls.Add(Me.Label27)
        Me.Panel2.Controls.Add(Me.Label28)
        Me.Panel2.Controls.Add(Me.DTPicker3)
        Me.Panel2.Controls.Add(Me.nudCopiesU)
        Me.Panel2.Controls.Add(Me.Label29)
        Me.Panel2.Controls.Add(Me.Label26)
        Me.Panel2.Controls.Add(Me.txt_PName)
        Me.Panel2.Controls.Add(Me.txt_Code)
        Me.Panel2.Controls.Add(Me.txt_Lot)
        Me.Panel2.Controls.Add(Me.Label25)
        Me.Panel2.Location = New System.Drawing.Point(919, 5)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(759, 278)
        Me.Panel2.TabIndex = 48
        Me.Panel2.Visible = False
        '
        'btnNewLot
        '
        Me.btnNewLot.Location = New System.Drawing.Point(37, 28)
        Me.btnNewLot.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnNewLot.Name = "btnNewLot"
        Me.btnNewLot.Size = New System.Drawing.Size(124, 30)
        Me.btnNewLot.TabIndex = 50
        Me.btnNewLot.Text = "Lot Number"
        Me.btnNewLot.UseVisualStyleBackColor = True
        '
        'cmbLocation
        '
        Me.cmbLocation.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbLocation.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLocation.FormattingEnabled = True
        Me.cmbLocation.Items.AddRange(New Object() {"ROY CENTRE", "FRASERWOOD CENTRE", "CALGARY CENTRE"})
        Me.cmbLocation.Location = New System.Drawing.Point(37, 242)
        Me.cmbLocation.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbLocation.Name = "cmbLocation"
        Me.cmbLocation.Size = New System.Drawing.Size(507, 28)
        Me.cmbLocation.TabIndex = 37
        '
        'btnAddNoLabel
        '
        Me.btnAddNoLabel.Location = New System.Drawing.Point(619, 224)
        Me.btnAddNoLabel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnAddNoLabel.Name = "btnAddNoLabel"
        Me.btnAddNoLabel.Size = New System.Drawing.Size(109, 44)
        Me.btnAddNoLabel.TabIndex = 38
        Me.btnAddNoLabel.Text = "Add"
        Me.btnAddNoLabel.UseVisualStyleBackColor = True
        '
        'txt_UQTY
        '
        Me.txt_UQTY.Font = New System.Drawing.Font("Gulim", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.txt_UQTY.Location = New System.Drawing.Point(258, 202)
        Me.txt_UQTY.Margin = New System.Windows.Forms.Padding(4)
        Me.txt_UQTY.Name = "txt_UQTY"
        Me.txt_UQTY.Size = New System.Drawing.Size(96, 30)
        Me.txt_UQTY.TabIndex = 35
        Me.txt_UQTY.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Gulim", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.Label27.Location = New System.Drawing.Point(253, 172)
        Me.Label27.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(51, 20)
        Me.Label27.TabIndex = 49
        Me.Label27.Text = "QTY"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Gulim", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.Label28.Location = New System.Drawing.Point(34, 172)
        Me.Label28.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(148, 20)
        Me.Label28.TabIndex = 48
        Me.Label28.Text = "Received Date"
        '
        'DTPicker3
        '
        Me.DTPicker3.Font = New System.Drawing.Font("Gulim", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.DTPicker3.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DTPicker3.Location = New System.Drawing.Point(36, 202)
        Me.DTPicker3.Margin = New System.Windows.Forms.Padding(4)
        Me.DTPicker3.Name = "DTPicker3"
        Me.DTPicker3.Size = New System.Drawing.Size(162, 30)
        Me.DTPicker3.TabIndex = 47
        '
        'nudCopiesU
        '
        Me.nudCopiesU.Font = New System.Drawing.Font("Gulim", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.nudCopiesU.Location = New System.Drawing.Point(430, 202)
        Me.nudCopiesU.Margin = New System.Windows.Forms.Padding(4)
        Me.nudCopiesU.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudCopiesU.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudCopiesU.Name = "nudCopiesU"
        Me.nudCopiesU.Size = New System.Drawing.Size(83, 30)
        Me.nudCopiesU.TabIndex = 36
        Me.nudCopiesU.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudCopiesU.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Gulim", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.Label29.Location = New System.Drawing.Point(365, 172)
        Me.Label29.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(119, 20)
        Me.Label29.TabIndex = 46
        Me.Label29.Text = "No. of label"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Gulim", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(34, 110)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(108, 20)
        Me.Label26.TabIndex = 35
        Me.Label26.Text = "Item Name"
        '
        'txt_PName
        '
        Me.txt_PName.Font = New System.Drawing.Font("Gulim", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.txt_PName.Location = New System.Drawing.Point(37, 135)
        Me.txt_PName.Margin = New System.Windows.Forms.Padding(4)
        Me.txt_PName.Name = "txt_PName"
        Me.txt_PName.Size = New System.Drawing.Size(507, 30)
        Me.txt_PName.TabIndex = 34
        '
        'txt_Code
        '
        Me.txt_Code.Font = New System.Drawing.Font("Gulim", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.txt_Code.Location = New System.Drawing.Point(313, 62)
        Me.txt_Code.Margin = New System.Windows.Forms.Padding(4)
        Me.txt_Code.Name = "txt_Code"
        Me.txt_Code.Size = New System.Drawing.Size(230, 30)
        Me.txt_Code.TabIndex = 33
        '
        'txt_Lot
        '
        Me.txt_Lot.Font = New System.Drawing.Font("Gulim", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.txt_Lot.Location = New System.Drawing.Point(37, 62)
        Me.txt_Lot.Margin = New System.Windows.Forms.Padding(4)
        Me.txt_Lot.Name = "txt_Lot"
        Me.txt_Lot.Size = New System.Drawing.Size(230, 30)
        Me.txt_Lot.TabIndex = 32
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Gulim", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(309, 39)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(105, 20)
        Me.Label25.TabIndex = 13
        Me.Label25.Text = "Item Code"
        '
        'btnNoPAdd
        '
        Me.btnNoPAdd.Location = New System.Drawing.Point(1902, 128)
        Me.btnNoPAdd.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnNoPAdd.Name = "btnNoPAdd"
        Me.btnNoPAdd.Size = New System.Drawing.Size(109, 44)
        Me.btnNoPAdd.TabIndex = 49
        Me.btnNoPAdd.Text = "Add Print"
        Me.btnNoPAdd.UseVisualStyleBackColor = True
        '
        'btnNote
        '
        Me.btnNote.Location = New System.Drawing.Point(757, 62)
        Me.btnNote.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnNote.Name = "btnNote"
        Me.btnNote.Size = New System.Drawing.Size(109, 34)
        Me.btnNote.TabIndex = 22
        Me.btnNote.Text = "Note"
        Me.btnNote.UseVisualStyleBackColor = True
        '
        'btnCarrierS
        '
        Me.btnCarrierS.Image = My.Resources.Resources.searchbutton
        Me.btnCarrierS.Location = New System.Drawing.Point(265, 135)
        Me.btnCarrierS.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnCarrierS.Name = "btnCarrierS"
        Me.btnCarrierS.Size = New System.Drawing.Size(29, 23)
        Me.btnCarrierS.TabIndex = 24
        Me.btnCarrierS.UseVisualStyleBackColor = True
        '
        'btnShipperS
        '
        Me.btnShipperS.Image = My.Resources.Resources.searchbutton
        Me.btnShipperS.Location = New System.Drawing.Point(265, 100)
        Me.btnShipperS.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnShipperS.Name = "btnShipperS"
        Me.btnShipperS.Size = New System.Drawing.Size(29, 23)
        Me.btnShipperS.TabIndex = 23
        Me.btnShipperS.UseVisualStyleBackColor = True
        '
        'btnOwnerS
        '
        Me.btnOwnerS.Image = My.Resources.Resources.searchbutton
        Me.btnOwnerS.Location = New System.Drawing.Point(265, 60)
        Me.btnOwnerS.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnOwnerS.Name = "btnOwnerS"
        Me.btnOwnerS.Size = New System.Drawing.Size(29, 23)
        Me.btnOwnerS.TabIndex = 22
        Me.btnOwnerS.UseVisualStyleBackColor = True
        '
        'PanNote
        '
        Me.PanNote.BackColor = System.Drawing.Color.OldLace
        Me.PanNote.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanNote.Controls.Add(Me.btnPHide)
        Me.PanNote.Controls.Add(Me.btnNoteAdd)
        Me.PanNote.Controls.Add(Me.DataGridView3)
        Me.PanNote.Controls.Add(Me.RtxtInComment)
        Me.PanNote.Controls.Add(Me.Panel4)
        Me.PanNote.Location = New System.Drawing.Point(895, 14)
        Me.PanNote.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.PanNote.Name = "PanNote"
        Me.PanNote.Size = New System.Drawing.Size(925, 571)
        Me.PanNote.TabIndex = 51
        Me.PanNote.Visible = False
        '
        'btnPHide
        '
        Me.btnPHide.Location = New System.Drawing.Point(802, 2)
        Me.btnPHide.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnPHide.Name = "btnPHide"
        Me.btnPHide.Size = New System.Drawing.Size(109, 34)
        Me.btnPHide.TabIndex = 31
        Me.btnPHide.Text = "Save"
        Me.btnPHide.UseVisualStyleBackColor = True
        '
        'btnNoteAdd
        '
        Me.btnNoteAdd.Location = New System.Drawing.Point(684, 2)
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
        Me.DataGridView3.Location = New System.Drawing.Point(-2, 348)
        Me.DataGridView3.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.DataGridView3.Name = "DataGridView3"
        Me.DataGridView3.ReadOnly = True
        Me.DataGridView3.RowTemplate.Height = 28
        Me.DataGridView3.Size = New System.Drawing.Size(921, 218)
        Me.DataGridView3.TabIndex = 0
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.MistyRose
        Me.Panel4.Controls.Add(Me.chkTempTale)
        Me.Panel4.Controls.Add(Me.Label36)
        Me.Panel4.Controls.Add(Me.txtSeal)
        Me.Panel4.Controls.Add(Me.Label11)
        Me.Panel4.Controls.Add(Me.txtNofSample)
        Me.Panel4.Controls.Add(Me.Label35)
        Me.Panel4.Controls.Add(Me.ETime)
        Me.Panel4.Controls.Add(Me.Label30)
        Me.Panel4.Controls.Add(Me.Stime)
        Me.Panel4.Controls.Add(Me.txtNofRPallet)
        Me.Panel4.Controls.Add(Me.cmbConSize)
        Me.Panel4.Controls.Add(Me.Label31)
        Me.Panel4.Controls.Add(Me.Label34)
        Me.Panel4.Controls.Add(Me.Label32)
        Me.Panel4.Controls.Add(Me.txtNofCPallet)
        Me.Panel4.Controls.Add(Me.lblPicture)
        Me.Panel4.Controls.Add(Me.txtNofPicture)
        Me.Panel4.Location = New System.Drawing.Point(0, 41)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(921, 85)
        Me.Panel4.TabIndex = 118
        '
        'chkTempTale
        '
        Me.chkTempTale.AutoSize = True
        Me.chkTempTale.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTempTale.Location = New System.Drawing.Point(622, 52)
        Me.chkTempTale.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkTempTale.Name = "chkTempTale"
        Me.chkTempTale.Size = New System.Drawing.Size(200, 24)
        Me.chkTempTale.TabIndex = 122
        Me.chkTempTale.Text = "Temperature Recorder"
        Me.chkTempTale.UseVisualStyleBackColor = True
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.BackColor = System.Drawing.Color.MistyRose
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(258, 20)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(56, 20)
        Me.Label36.TabIndex = 121
        Me.Label36.Text = "Seal #"
        '
        'txtSeal
        '
        Me.txtSeal.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSeal.Location = New System.Drawing.Point(323, 18)
        Me.txtSeal.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtSeal.Name = "txtSeal"
        Me.txtSeal.Size = New System.Drawing.Size(127, 26)
        Me.txtSeal.TabIndex = 24
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.MistyRose
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(460, 52)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(79, 20)
        Me.Label11.TabIndex = 119
        Me.Label11.Text = "# Sample"
        '
        'txtNofSample
        '
        Me.txtNofSample.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNofSample.Location = New System.Drawing.Point(551, 52)
        Me.txtNofSample.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtNofSample.Name = "txtNofSample"
        Me.txtNofSample.Size = New System.Drawing.Size(54, 26)
        Me.txtNofSample.TabIndex = 30
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.BackColor = System.Drawing.Color.MistyRose
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(14, 20)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(119, 20)
        Me.Label35.TabIndex = 117
        Me.Label35.Text = "Container Size"
        '
        'ETime
        '
        Me.ETime.Checked = False
        Me.ETime.CustomFormat = "HH:mm"
        Me.ETime.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ETime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.ETime.Location = New System.Drawing.Point(777, 18)
        Me.ETime.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.ETime.Name = "ETime"
        Me.ETime.ShowCheckBox = True
        Me.ETime.ShowUpDown = True
        Me.ETime.Size = New System.Drawing.Size(129, 27)
        Me.ETime.TabIndex = 26
        Me.ETime.Value = New Date(2022, 9, 13, 12, 0, 0, 0)
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.BackColor = System.Drawing.Color.MistyRose
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(455, 20)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(87, 20)
        Me.Label30.TabIndex = 109
        Me.Label30.Text = "Start Time"
        '
        'Stime
        '
        Me.Stime.Checked = False
        Me.Stime.CustomFormat = "HH:mm"
        Me.Stime.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Stime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.Stime.Location = New System.Drawing.Point(551, 18)
        Me.Stime.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Stime.Name = "Stime"
        Me.Stime.ShowCheckBox = True
        Me.Stime.ShowUpDown = True
        Me.Stime.Size = New System.Drawing.Size(128, 27)
        Me.Stime.TabIndex = 25
        Me.Stime.Value = New Date(2022, 9, 13, 10, 0, 0, 0)
        '
        'txtNofRPallet
        '
        Me.txtNofRPallet.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNofRPallet.Location = New System.Drawing.Point(108, 52)
        Me.txtNofRPallet.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtNofRPallet.Name = "txtNofRPallet"
        Me.txtNofRPallet.Size = New System.Drawing.Size(54, 26)
        Me.txtNofRPallet.TabIndex = 27
        '
        'cmbConSize
        '
        Me.cmbConSize.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbConSize.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbConSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbConSize.FormattingEnabled = True
        Me.cmbConSize.ItemHeight = 20
        Me.cmbConSize.Location = New System.Drawing.Point(148, 14)
        Me.cmbConSize.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbConSize.Name = "cmbConSize"
        Me.cmbConSize.Size = New System.Drawing.Size(108, 28)
        Me.cmbConSize.TabIndex = 23
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.BackColor = System.Drawing.Color.MistyRose
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(14, 52)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(86, 20)
        Me.Label31.TabIndex = 111
        Me.Label31.Text = "#R Pallets"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.BackColor = System.Drawing.Color.MistyRose
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(684, 18)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(80, 20)
        Me.Label34.TabIndex = 116
        Me.Label34.Text = "End Time"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.BackColor = System.Drawing.Color.MistyRose
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(165, 52)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(86, 20)
        Me.Label32.TabIndex = 113
        Me.Label32.Text = "#C Pallets"
        '
        'txtNofCPallet
        '
        Me.txtNofCPallet.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNofCPallet.Location = New System.Drawing.Point(260, 52)
        Me.txtNofCPallet.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtNofCPallet.Name = "txtNofCPallet"
        Me.txtNofCPallet.Size = New System.Drawing.Size(54, 26)
        Me.txtNofCPallet.TabIndex = 28
        '
        'lblPicture
        '
        Me.lblPicture.AutoSize = True
        Me.lblPicture.BackColor = System.Drawing.Color.MistyRose
        Me.lblPicture.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPicture.Location = New System.Drawing.Point(318, 52)
        Me.lblPicture.Name = "lblPicture"
        Me.lblPicture.Size = New System.Drawing.Size(76, 20)
        Me.lblPicture.TabIndex = 115
        Me.lblPicture.Text = "# Picture"
        '
        'txtNofPicture
        '
        Me.txtNofPicture.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNofPicture.Location = New System.Drawing.Point(402, 52)
        Me.txtNofPicture.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtNofPicture.Name = "txtNofPicture"
        Me.txtNofPicture.Size = New System.Drawing.Size(54, 26)
        Me.txtNofPicture.TabIndex = 29
        '
        'btnTemprature
        '
        Me.btnTemprature.Location = New System.Drawing.Point(403, 206)
        Me.btnTemprature.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnTemprature.Name = "btnTemprature"
        Me.btnTemprature.Size = New System.Drawing.Size(114, 26)
        Me.btnTemprature.TabIndex = 52
        Me.btnTemprature.Text = "Temprature"
        Me.btnTemprature.UseVisualStyleBackColor = True
        '
        'txtMemo
        '
        Me.txtMemo.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMemo.Location = New System.Drawing.Point(386, 170)
        Me.txtMemo.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtMemo.Name = "txtMemo"
        Me.txtMemo.Size = New System.Drawing.Size(352, 26)
        Me.txtMemo.TabIndex = 20
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(274, 172)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 20)
        Me.Label4.TabIndex = 54
        Me.Label4.Text = "Short Memo"
        '
        'lblTotalP
        '
        Me.lblTotalP.AutoSize = True
        Me.lblTotalP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalP.Location = New System.Drawing.Point(23, 242)
        Me.lblTotalP.Name = "lblTotalP"
        Me.lblTotalP.Size = New System.Drawing.Size(50, 17)
        Me.lblTotalP.TabIndex = 55
        Me.lblTotalP.Text = "Count"
        '
        'btnCrossD
        '
        Me.btnCrossD.Location = New System.Drawing.Point(757, 101)
        Me.btnCrossD.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnCrossD.Name = "btnCrossD"
        Me.btnCrossD.Size = New System.Drawing.Size(109, 34)
        Me.btnCrossD.TabIndex = 56
        Me.btnCrossD.Text = "Cross Dock"
        Me.btnCrossD.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.ContextMenuStrip = Me.ContextMenuStrip1
        Me.Panel3.Controls.Add(Me.DataGridView4)
        Me.Panel3.Location = New System.Drawing.Point(291, 62)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(487, 261)
        Me.Panel3.TabIndex = 108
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
        Me.DataGridView4.Size = New System.Drawing.Size(487, 261)
        Me.DataGridView4.TabIndex = 0
        '
        'cmbCarrier
        '
        Me.cmbCarrier.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbCarrier.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbCarrier.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCarrier.FormattingEnabled = True
        Me.cmbCarrier.Location = New System.Drawing.Point(130, 134)
        Me.cmbCarrier.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbCarrier.Name = "cmbCarrier"
        Me.cmbCarrier.Size = New System.Drawing.Size(128, 28)
        Me.cmbCarrier.TabIndex = 15
        '
        'cmbShipper
        '
        Me.cmbShipper.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbShipper.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbShipper.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbShipper.FormattingEnabled = True
        Me.cmbShipper.Location = New System.Drawing.Point(128, 98)
        Me.cmbShipper.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbShipper.Name = "cmbShipper"
        Me.cmbShipper.Size = New System.Drawing.Size(128, 28)
        Me.cmbShipper.TabIndex = 14
        '
        'cmbOwner
        '
        Me.cmbOwner.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbOwner.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbOwner.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbOwner.FormattingEnabled = True
        Me.cmbOwner.Location = New System.Drawing.Point(128, 62)
        Me.cmbOwner.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbOwner.Name = "cmbOwner"
        Me.cmbOwner.Size = New System.Drawing.Size(128, 28)
        Me.cmbOwner.TabIndex = 13
        '
        'PanelChklist
        '
        Me.PanelChklist.BackColor = System.Drawing.Color.LightYellow
        Me.PanelChklist.Controls.Add(Me.RTBInstruction)
        Me.PanelChklist.Controls.Add(Me.btnInstruction)
        Me.PanelChklist.Controls.Add(Me.lblckID)
        Me.PanelChklist.Controls.Add(Me.btnNewLotn)
        Me.PanelChklist.Controls.Add(Me.RtxtckNote)
        Me.PanelChklist.Controls.Add(Me.txtTIHI)
        Me.PanelChklist.Controls.Add(Me.Label42)
        Me.PanelChklist.Controls.Add(Me.txtckLot_No)
        Me.PanelChklist.Controls.Add(Me.Label41)
        Me.PanelChklist.Controls.Add(Me.BtnAddList)
        Me.PanelChklist.Controls.Add(Me.Label40)
        Me.PanelChklist.Controls.Add(Me.txtckQty)
        Me.PanelChklist.Controls.Add(Me.Label39)
        Me.PanelChklist.Controls.Add(Me.txtckItemName)
        Me.PanelChklist.Controls.Add(Me.Label38)
        Me.PanelChklist.Controls.Add(Me.txtckItemCode)
        Me.PanelChklist.Controls.Add(Me.Label37)
        Me.PanelChklist.Controls.Add(Me.DGVChkList)
        Me.PanelChklist.Controls.Add(Me.pnlPreviewScroll)
        Me.PanelChklist.Controls.Add(Me.lblPreviewNote)
        Me.PanelChklist.Controls.Add(Me.btnPreviewRotate90)
        Me.PanelChklist.Controls.Add(Me.btnPreviewRotate180)
        Me.PanelChklist.Controls.Add(Me.btnPreviewRotate270)
        Me.PanelChklist.Controls.Add(Me.btnPreviewPrev)
        Me.PanelChklist.Controls.Add(Me.btnPreviewNext)
        Me.PanelChklist.Controls.Add(Me.btnPaste)
        Me.PanelChklist.Controls.Add(Me.btnClose)
        Me.PanelChklist.Location = New System.Drawing.Point(644, 256)
        Me.PanelChklist.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.PanelChklist.Name = "PanelChklist"
        Me.PanelChklist.Size = New System.Drawing.Size(1629, 709)
        Me.PanelChklist.TabIndex = 109
        Me.PanelChklist.Visible = False
        '
        'RTBInstruction
        '
        Me.RTBInstruction.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RTBInstruction.Location = New System.Drawing.Point(0, 2)
        Me.RTBInstruction.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.RTBInstruction.MaxLength = 499
        Me.RTBInstruction.Name = "RTBInstruction"
        Me.RTBInstruction.Size = New System.Drawing.Size(860, 117)
        Me.RTBInstruction.TabIndex = 48
        Me.RTBInstruction.Text = ""
        Me.RTBInstruction.Visible = False
        '
        'btnInstruction
        '
        Me.btnInstruction.Location = New System.Drawing.Point(878, 59)
        Me.btnInstruction.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnInstruction.Name = "btnInstruction"
        Me.btnInstruction.Size = New System.Drawing.Size(135, 33)
        Me.btnInstruction.TabIndex = 47
        Me.btnInstruction.Text = "Instruction"
        Me.btnInstruction.UseVisualStyleBackColor = True
        '
        'lblckID
        '
        Me.lblckID.AutoSize = True
        Me.lblckID.Location = New System.Drawing.Point(1075, 96)
        Me.lblckID.Name = "lblckID"
        Me.lblckID.Size = New System.Drawing.Size(0, 17)
        Me.lblckID.TabIndex = 46
        '
        'btnNewLotn
        '
        Me.btnNewLotn.Location = New System.Drawing.Point(263, 50)
        Me.btnNewLotn.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnNewLotn.Name = "btnNewLotn"
        Me.btnNewLotn.Size = New System.Drawing.Size(103, 24)
        Me.btnNewLotn.TabIndex = 45
        Me.btnNewLotn.Text = "New"
        Me.btnNewLotn.UseVisualStyleBackColor = True
        '
        'RtxtckNote
        '
        Me.RtxtckNote.Location = New System.Drawing.Point(490, 46)
        Me.RtxtckNote.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.RtxtckNote.Name = "RtxtckNote"
        Me.RtxtckNote.Size = New System.Drawing.Size(354, 68)
        Me.RtxtckNote.TabIndex = 41
        Me.RtxtckNote.Text = ""
        '
        'txtTIHI
        '
        Me.txtTIHI.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTIHI.Location = New System.Drawing.Point(356, 88)
        Me.txtTIHI.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtTIHI.Name = "txtTIHI"
        Me.txtTIHI.Size = New System.Drawing.Size(107, 26)
        Me.txtTIHI.TabIndex = 40
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.Location = New System.Drawing.Point(256, 90)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(61, 20)
        Me.Label42.TabIndex = 43
        Me.Label42.Text = "TI X HI"
        '
        'txtckLot_No
        '
        Me.txtckLot_No.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtckLot_No.Location = New System.Drawing.Point(123, 50)
        Me.txtckLot_No.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtckLot_No.Name = "txtckLot_No"
        Me.txtckLot_No.Size = New System.Drawing.Size(132, 26)
        Me.txtckLot_No.TabIndex = 38
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(16, 50)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(63, 20)
        Me.Label41.TabIndex = 42
        Me.Label41.Text = "Lot No."
        '
        'BtnAddList
        '
        Me.BtnAddList.Location = New System.Drawing.Point(878, 21)
        Me.BtnAddList.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.BtnAddList.Name = "BtnAddList"
        Me.BtnAddList.Size = New System.Drawing.Size(135, 33)
        Me.BtnAddList.TabIndex = 42
        Me.BtnAddList.Text = "Add / Update"
        Me.BtnAddList.UseVisualStyleBackColor = True
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(421, 50)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(44, 20)
        Me.Label40.TabIndex = 41
        Me.Label40.Text = "Note"
        '
        'txtckQty
        '
        Me.txtckQty.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtckQty.Location = New System.Drawing.Point(125, 88)
        Me.txtckQty.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtckQty.Name = "txtckQty"
        Me.txtckQty.Size = New System.Drawing.Size(129, 26)
        Me.txtckQty.TabIndex = 39
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(24, 90)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(35, 20)
        Me.Label39.TabIndex = 39
        Me.Label39.Text = "Qty"
        '
        'txtckItemName
        '
        Me.txtckItemName.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtckItemName.Location = New System.Drawing.Point(360, 12)
        Me.txtckItemName.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtckItemName.Name = "txtckItemName"
        Me.txtckItemName.Size = New System.Drawing.Size(484, 26)
        Me.txtckItemName.TabIndex = 37
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(260, 12)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(90, 20)
        Me.Label38.TabIndex = 37
        Me.Label38.Text = "Item Name"
        '
        'txtckItemCode
        '
        Me.txtckItemCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtckItemCode.Location = New System.Drawing.Point(123, 12)
        Me.txtckItemCode.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtckItemCode.Name = "txtckItemCode"
        Me.txtckItemCode.Size = New System.Drawing.Size(132, 26)
        Me.txtckItemCode.TabIndex = 36
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(16, 12)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(85, 20)
        Me.Label37.TabIndex = 35
        Me.Label37.Text = "Item Code"
        '
        'DGVChkList
        '
        Me.DGVChkList.AllowUserToAddRows = False
        Me.DGVChkList.AllowUserToDeleteRows = False
        Me.DGVChkList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DGVChkList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVChkList.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.DGVChkList.Location = New System.Drawing.Point(0, 123)
        Me.DGVChkList.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.DGVChkList.Name = "DGVChkList"
        Me.DGVChkList.RowTemplate.Height = 28
        Me.DGVChkList.Size = New System.Drawing.Size(1174, 583)
        Me.DGVChkList.TabIndex = 34
        '
        'pnlPreviewScroll
        '
        Me.pnlPreviewScroll.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlPreviewScroll.AutoScroll = True
        Me.pnlPreviewScroll.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlPreviewScroll.Controls.Add(Me.pbPanelPreview)
        Me.pnlPreviewScroll.Location = New System.Drawing.Point(1182, 167)
        Me.pnlPreviewScroll.Name = "pnlPreviewScroll"
        Me.pnlPreviewScroll.Size = New System.Drawing.Size(450, 532)
        Me.pnlPreviewScroll.TabIndex = 110
        '
        'pbPanelPreview
        '
        Me.pbPanelPreview.BackColor = System.Drawing.Color.White
        Me.pbPanelPreview.Cursor = System.Windows.Forms.Cursors.SizeAll
        Me.pbPanelPreview.Location = New System.Drawing.Point(-1, 3)
        Me.pbPanelPreview.Name = "pbPanelPreview"
        Me.pbPanelPreview.Size = New System.Drawing.Size(438, 527)
        Me.pbPanelPreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbPanelPreview.TabIndex = 0
        Me.pbPanelPreview.TabStop = False
        '
        'lblPreviewNote
        '
        Me.lblPreviewNote.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPreviewNote.BackColor = System.Drawing.Color.LightCyan
        Me.lblPreviewNote.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPreviewNote.Font = New System.Drawing.Font("Consolas", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPreviewNote.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblPreviewNote.Location = New System.Drawing.Point(1180, 126)
        Me.lblPreviewNote.Name = "lblPreviewNote"
        Me.lblPreviewNote.Size = New System.Drawing.Size(446, 38)
        Me.lblPreviewNote.TabIndex = 115
        Me.lblPreviewNote.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnPreviewRotate90
        '
        Me.btnPreviewRotate90.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPreviewRotate90.Location = New System.Drawing.Point(1181, 82)
        Me.btnPreviewRotate90.Name = "btnPreviewRotate90"
        Me.btnPreviewRotate90.Size = New System.Drawing.Size(60, 30)
        Me.btnPreviewRotate90.TabIndex = 119
        Me.btnPreviewRotate90.Text = "90° ↻"
        Me.btnPreviewRotate90.UseVisualStyleBackColor = True
        '
        'btnPreviewRotate180
        '
        Me.btnPreviewRotate180.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPreviewRotate180.Location = New System.Drawing.Point(1246, 82)
        Me.btnPreviewRotate180.Name = "btnPreviewRotate180"
        Me.btnPreviewRotate180.Size = New System.Drawing.Size(60, 30)
        Me.btnPreviewRotate180.TabIndex = 120
        Me.btnPreviewRotate180.Text = "180° ↻"
        Me.btnPreviewRotate180.UseVisualStyleBackColor = True
        '
        'btnPreviewRotate270
        '
        Me.btnPreviewRotate270.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPreviewRotate270.Location = New System.Drawing.Point(1311, 82)
        Me.btnPreviewRotate270.Name = "btnPreviewRotate270"
        Me.btnPreviewRotate270.Size = New System.Drawing.Size(60, 30)
        Me.btnPreviewRotate270.TabIndex = 121
        Me.btnPreviewRotate270.Text = "270° ↻"
        Me.btnPreviewRotate270.UseVisualStyleBackColor = True
        '
        'btnPreviewPrev
        '
        Me.btnPreviewPrev.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPreviewPrev.Location = New System.Drawing.Point(1376, 82)
        Me.btnPreviewPrev.Name = "btnPreviewPrev"
        Me.btnPreviewPrev.Size = New System.Drawing.Size(119, 30)
        Me.btnPreviewPrev.TabIndex = 117
        Me.btnPreviewPrev.Text = "◀ Prev"
        Me.btnPreviewPrev.UseVisualStyleBackColor = True
        '
        'btnPreviewNext
        '
        Me.btnPreviewNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPreviewNext.Location = New System.Drawing.Point(1501, 83)
        Me.btnPreviewNext.Name = "btnPreviewNext"
        Me.btnPreviewNext.Size = New System.Drawing.Size(119, 30)
        Me.btnPreviewNext.TabIndex = 118
        Me.btnPreviewNext.Text = "Next ▶"
        Me.btnPreviewNext.UseVisualStyleBackColor = True
        '
        'btnPaste
        '
        Me.btnPaste.Location = New System.Drawing.Point(1024, 58)
        Me.btnPaste.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnPaste.Name = "btnPaste"
        Me.btnPaste.Size = New System.Drawing.Size(109, 34)
        Me.btnPaste.TabIndex = 33
        Me.btnPaste.Text = "Paste"
        Me.btnPaste.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(1024, 20)
        Me.btnClose.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(109, 34)
        Me.btnClose.TabIndex = 43
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnChkList
        '
        Me.btnChkList.Location = New System.Drawing.Point(757, 138)
        Me.btnChkList.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnChkList.Name = "btnChkList"
        Me.btnChkList.Size = New System.Drawing.Size(109, 34)
        Me.btnChkList.TabIndex = 110
        Me.btnChkList.Text = "Check List"
        Me.btnChkList.UseVisualStyleBackColor = True
        '
        'btnTestExcelView
        '
        Me.btnTestExcelView.Location = New System.Drawing.Point(763, 268)
        Me.btnTestExcelView.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnTestExcelView.Name = "btnTestExcelView"
        Me.btnTestExcelView.Size = New System.Drawing.Size(109, 31)
        Me.btnTestExcelView.TabIndex = 111
        Me.btnTestExcelView.Text = "TEST EXCEL VIEW"
        Me.btnTestExcelView.UseVisualStyleBackColor = True
        '
        'CMSckRightClick
        '
        Me.CMSckRightClick.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.CMSckRightClick.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSTBComment, Me.EDITToolStripMenuItem, Me.DELETEToolStripMenuItem1, Me.SYNCToolStripMenuItem, Me.CANCELToolStripMenuItem1})
        Me.CMSckRightClick.Name = "CMSckRightClick"
        Me.CMSckRightClick.Size = New System.Drawing.Size(161, 129)
        '
        'TSTBComment
        '
        Me.TSTBComment.BackColor = System.Drawing.Color.LightCyan
        Me.TSTBComment.Name = "TSTBComment"
        Me.TSTBComment.Size = New System.Drawing.Size(100, 27)
        '
        'EDITToolStripMenuItem
        '
        Me.EDITToolStripMenuItem.Name = "EDITToolStripMenuItem"
        Me.EDITToolStripMenuItem.Size = New System.Drawing.Size(160, 24)
        Me.EDITToolStripMenuItem.Text = "EDIT"
        '
        'DELETEToolStripMenuItem1
        '
        Me.DELETEToolStripMenuItem1.Name = "DELETEToolStripMenuItem1"
        Me.DELETEToolStripMenuItem1.Size = New System.Drawing.Size(160, 24)
        Me.DELETEToolStripMenuItem1.Text = "DELETE"
        '
        'SYNCToolStripMenuItem
        '
        Me.SYNCToolStripMenuItem.Name = "SYNCToolStripMenuItem"
        Me.SYNCToolStripMenuItem.Size = New System.Drawing.Size(160, 24)
        Me.SYNCToolStripMenuItem.Text = "SYNC"
        '
        'CANCELToolStripMenuItem1
        '
        Me.CANCELToolStripMenuItem1.Name = "CANCELToolStripMenuItem1"
        Me.CANCELToolStripMenuItem1.Size = New System.Drawing.Size(160, 24)
        Me.CANCELToolStripMenuItem1.Text = "CANCEL"
        '
        'DELETEToolStripMenuItem
        '
        Me.DELETEToolStripMenuItem.Name = "DELETEToolStripMenuItem"
        Me.DELETEToolStripMenuItem.Size = New System.Drawing.Size(198, 30)
        Me.DELETEToolStripMenuItem.Text = "DELETE"
        '
        'CANCELToolStripMenuItem
        '
        Me.CANCELToolStripMenuItem.Name = "CANCELToolStripMenuItem"
        Me.CANCELToolStripMenuItem.Size = New System.Drawing.Size(198, 30)
        Me.CANCELToolStripMenuItem.Text = "CANCEL"
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(360, 14)
        Me.btnNext.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(54, 44)
        Me.btnNext.TabIndex = 111
        Me.btnNext.Text = "Next"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnPrev
        '
        Me.btnPrev.Location = New System.Drawing.Point(302, 14)
        Me.btnPrev.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnPrev.Name = "btnPrev"
        Me.btnPrev.Size = New System.Drawing.Size(54, 44)
        Me.btnPrev.TabIndex = 112
        Me.btnPrev.Text = "Prev"
        Me.btnPrev.UseVisualStyleBackColor = True
        '
        'btnAddChkList
        '
        Me.btnAddChkList.Location = New System.Drawing.Point(757, 177)
        Me.btnAddChkList.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnAddChkList.Name = "btnAddChkList"
        Me.btnAddChkList.Size = New System.Drawing.Size(109, 34)
        Me.btnAddChkList.TabIndex = 113
        Me.btnAddChkList.Text = "Add Chk List"
        Me.btnAddChkList.UseVisualStyleBackColor = True
        '
        'CheckedListBox1
        '
        Me.CheckedListBox1.CheckOnClick = True
        Me.CheckedListBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckedListBox1.FormattingEnabled = True
        Me.CheckedListBox1.Location = New System.Drawing.Point(528, 232)
        Me.CheckedListBox1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.CheckedListBox1.Name = "CheckedListBox1"
        Me.CheckedListBox1.Size = New System.Drawing.Size(210, 67)
        Me.CheckedListBox1.TabIndex = 115
        Me.CheckedListBox1.Visible = False
        '
        'btnRPOST
        '
        Me.btnRPOST.Location = New System.Drawing.Point(531, 14)
        Me.btnRPOST.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnRPOST.Name = "btnRPOST"
        Me.btnRPOST.Size = New System.Drawing.Size(109, 44)
        Me.btnRPOST.TabIndex = 116
        Me.btnRPOST.Text = "Post"
        Me.btnRPOST.UseVisualStyleBackColor = True
        '
        'lblUser
        '
        Me.lblUser.AutoSize = True
        Me.lblUser.Location = New System.Drawing.Point(20, 5)
        Me.lblUser.Name = "lblUser"
        Me.lblUser.Size = New System.Drawing.Size(38, 17)
        Me.lblUser.TabIndex = 117
        Me.lblUser.Text = "User"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(23, 209)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(73, 20)
        Me.Label33.TabIndex = 118
        Me.Label33.Text = "Location"
        '
        'cmbILocation
        '
        Me.cmbILocation.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbILocation.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbILocation.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbILocation.FormattingEnabled = True
        Me.cmbILocation.Location = New System.Drawing.Point(129, 206)
        Me.cmbILocation.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbILocation.Name = "cmbILocation"
        Me.cmbILocation.Size = New System.Drawing.Size(195, 28)
        Me.cmbILocation.TabIndex = 119
        '
        'btnAttfile
        '
        Me.btnAttfile.Location = New System.Drawing.Point(757, 215)
        Me.btnAttfile.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnAttfile.Name = "btnAttfile"
        Me.btnAttfile.Size = New System.Drawing.Size(109, 34)
        Me.btnAttfile.TabIndex = 201
        Me.btnAttfile.Text = "Attach File"
        Me.btnAttfile.UseVisualStyleBackColor = True
        '
        'lblFileCount
        '
        Me.lblFileCount.AutoSize = True
        Me.lblFileCount.Location = New System.Drawing.Point(820, 256)
        Me.lblFileCount.Name = "lblFileCount"
        Me.lblFileCount.Size = New System.Drawing.Size(45, 17)
        Me.lblFileCount.TabIndex = 202
        Me.lblFileCount.Text = "Count"
        Me.lblFileCount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkCancel
        '
        Me.chkCancel.AutoSize = True
        Me.chkCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCancel.Location = New System.Drawing.Point(531, 260)
        Me.chkCancel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkCancel.Name = "chkCancel"
        Me.chkCancel.Size = New System.Drawing.Size(99, 24)
        Me.chkCancel.TabIndex = 250
        Me.chkCancel.Text = "CANCEL"
        Me.chkCancel.UseVisualStyleBackColor = True
        '
        'frmInboundSub
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(2276, 976)
        Me.Controls.Add(Me.grpAttachments)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.lblUser)
        Me.Controls.Add(Me.btnRPOST)
        Me.Controls.Add(Me.PanelChklist)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.CheckedListBox1)
        Me.Controls.Add(Me.btnPrev)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.PanNote)
        Me.Controls.Add(Me.cmbCarrier)
        Me.Controls.Add(Me.cmbShipper)
        Me.Controls.Add(Me.cmbOwner)
        Me.Controls.Add(Me.btnCrossD)
        Me.Controls.Add(Me.lblTotalP)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtMemo)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnNote)
        Me.Controls.Add(Me.btnNoPAdd)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.lblGCount)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.txtLotSearch)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.DTPickerInven)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.btnRefresh)
        Me.Controls.Add(Me.DataGridView2)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.DTPickerRecv)
        Me.Controls.Add(Me.btnCarrierS)
        Me.Controls.Add(Me.btnShipperS)
        Me.Controls.Add(Me.btnOwnerS)
        Me.Controls.Add(Me.txtCarrierN)
        Me.Controls.Add(Me.txtShipperN)
        Me.Controls.Add(Me.txtOwnerN)
        Me.Controls.Add(Me.txtCarrierNo)
        Me.Controls.Add(Me.txtShipperNo)
        Me.Controls.Add(Me.txtPoNo)
        Me.Controls.Add(Me.txtInboudNo)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.btnTemprature)
        Me.Controls.Add(Me.btnChkList)
        Me.Controls.Add(Me.btnTestExcelView)
        Me.Controls.Add(Me.btnAddChkList)
        Me.Controls.Add(Me.cmbTemp)
        Me.Controls.Add(Me.cmbILocation)
        Me.Controls.Add(Me.btnAttfile)
        Me.Controls.Add(Me.chkCancel)
        Me.Controls.Add(Me.lblFileCount)
        Me.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Name = "frmInboundSub"
        Me.Text = "frmInboundSub"
        Me.grpAttachments.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CMSRightClick.ResumeLayout(False)
        Me.CMSRightClick.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.TORTEVANDataSetBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.nudCopiesU, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanNote.ResumeLayout(False)
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        CType(Me.DataGridView4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelChklist.ResumeLayout(False)
        Me.PanelChklist.PerformLayout()
        CType(Me.DGVChkList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPreviewScroll.ResumeLayout(False)
        CType(Me.pbPanelPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CMSckRightClick.ResumeLayout(False)
        Me.CMSckRightClick.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
