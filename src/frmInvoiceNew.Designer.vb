Partial Class frmInvoiceNew
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.cboInvoiceView = New System.Windows.Forms.ComboBox()
        Me.lblViewMode = New System.Windows.Forms.Label()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.btnSettings = New System.Windows.Forms.Button()
        Me.chkReady = New System.Windows.Forms.CheckBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.btnMonthlySummary = New System.Windows.Forms.Button()
        Me.btnLoadInvoiceList = New System.Windows.Forms.Button()
        Me.grpSearch = New System.Windows.Forms.GroupBox()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnPrev = New System.Windows.Forms.Button()
        Me.lblProgress = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.btnShow = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.btnHtmlPreview = New System.Windows.Forms.Button()
        Me.DTPicker2 = New System.Windows.Forms.DateTimePicker()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.DTPicker1 = New System.Windows.Forms.DateTimePicker()
        Me.btnPrintHtml = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblCustomer = New System.Windows.Forms.Label()
        Me.cmbCustomer = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblInvoiceDate = New System.Windows.Forms.Label()
        Me.DTPicker3 = New System.Windows.Forms.DateTimePicker()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.splitContainerMain = New System.Windows.Forms.SplitContainer()
        Me.grpDetails = New System.Windows.Forms.GroupBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.grpExceptions = New System.Windows.Forms.GroupBox()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.grpManualEntry = New System.Windows.Forms.GroupBox()
        Me.btnSaveInvoice = New System.Windows.Forms.Button()
        Me.txtInvoiceNo = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.btnAddManual = New System.Windows.Forms.Button()
        Me.txtManualRate = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtManualQty = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtManualDesc = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.grpSummary = New System.Windows.Forms.GroupBox()
        Me.tlpSummary = New System.Windows.Forms.TableLayoutPanel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtReceivingFee = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtStorageFee = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtShippingFee = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtUnloadingFee = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtOtherFee = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtTotalAmount = New System.Windows.Forms.TextBox()
        Me.lblSummery = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pnlTop.SuspendLayout()
        Me.grpSearch.SuspendLayout()
        CType(Me.splitContainerMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitContainerMain.Panel1.SuspendLayout()
        Me.splitContainerMain.Panel2.SuspendLayout()
        Me.splitContainerMain.SuspendLayout()
        Me.grpDetails.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpExceptions.SuspendLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpManualEntry.SuspendLayout()
        Me.grpSummary.SuspendLayout()
        Me.tlpSummary.SuspendLayout()
        Me.SuspendLayout()
        '
        'cboInvoiceView
        '
        Me.cboInvoiceView.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInvoiceView.Items.AddRange(New Object() {"Full Invoice", "Main Invoice (excl. Unloading)", "Unloading Only"})
        Me.cboInvoiceView.Location = New System.Drawing.Point(928, 20)
        Me.cboInvoiceView.Name = "cboInvoiceView"
        Me.cboInvoiceView.Size = New System.Drawing.Size(148, 24)
        Me.cboInvoiceView.TabIndex = 24
        '
        'lblViewMode
        '
        Me.lblViewMode.AutoSize = True
        Me.lblViewMode.Location = New System.Drawing.Point(890, 23)
        Me.lblViewMode.Name = "lblViewMode"
        Me.lblViewMode.Size = New System.Drawing.Size(41, 17)
        Me.lblViewMode.TabIndex = 25
        Me.lblViewMode.Text = "View:"
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.cboInvoiceView)
        Me.pnlTop.Controls.Add(Me.lblViewMode)
        Me.pnlTop.Controls.Add(Me.btnSettings)
        Me.pnlTop.Controls.Add(Me.chkReady)
        Me.pnlTop.Controls.Add(Me.Label15)
        Me.pnlTop.Controls.Add(Me.btnMonthlySummary)
        Me.pnlTop.Controls.Add(Me.btnLoadInvoiceList)
        Me.pnlTop.Controls.Add(Me.grpSearch)
        Me.pnlTop.Controls.Add(Me.lblCustomer)
        Me.pnlTop.Controls.Add(Me.cmbCustomer)
        Me.pnlTop.Controls.Add(Me.Label1)
        Me.pnlTop.Controls.Add(Me.lblInvoiceDate)
        Me.pnlTop.Controls.Add(Me.DTPicker3)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(1878, 148)
        Me.pnlTop.TabIndex = 0
        '
        'btnSettings
        '
        Me.btnSettings.Location = New System.Drawing.Point(475, 19)
        Me.btnSettings.Name = "btnSettings"
        Me.btnSettings.Size = New System.Drawing.Size(90, 26)
        Me.btnSettings.TabIndex = 26
        Me.btnSettings.Text = "⚙ Settings"
        Me.btnSettings.UseVisualStyleBackColor = True
        '
        'chkReady
        '
        Me.chkReady.AutoSize = True
        Me.chkReady.Location = New System.Drawing.Point(577, 22)
        Me.chkReady.Name = "chkReady"
        Me.chkReady.Size = New System.Drawing.Size(111, 21)
        Me.chkReady.TabIndex = 24
        Me.chkReady.Text = "chkInvReady"
        Me.chkReady.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(1083, 24)
        Me.Label15.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(94, 17)
        Me.Label15.TabIndex = 22
        Me.Label15.Text = "Invoice Date :"
        '
        'btnMonthlySummary
        '
        Me.btnMonthlySummary.Location = New System.Drawing.Point(1368, 20)
        Me.btnMonthlySummary.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnMonthlySummary.Name = "btnMonthlySummary"
        Me.btnMonthlySummary.Size = New System.Drawing.Size(182, 26)
        Me.btnMonthlySummary.TabIndex = 50
        Me.btnMonthlySummary.Text = "Monthly Summary"
        Me.btnMonthlySummary.UseVisualStyleBackColor = True
        '
        'btnLoadInvoiceList
        '
        Me.btnLoadInvoiceList.Location = New System.Drawing.Point(702, 18)
        Me.btnLoadInvoiceList.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnLoadInvoiceList.Name = "btnLoadInvoiceList"
        Me.btnLoadInvoiceList.Size = New System.Drawing.Size(182, 26)
        Me.btnLoadInvoiceList.TabIndex = 4
        Me.btnLoadInvoiceList.Text = "Load Saved Invoice"
        Me.btnLoadInvoiceList.UseVisualStyleBackColor = True
        '
        'grpSearch
        '
        Me.grpSearch.Controls.Add(Me.btnNext)
        Me.grpSearch.Controls.Add(Me.btnPrev)
        Me.grpSearch.Controls.Add(Me.lblProgress)
        Me.grpSearch.Controls.Add(Me.ProgressBar1)
        Me.grpSearch.Controls.Add(Me.btnShow)
        Me.grpSearch.Controls.Add(Me.btnSearch)
        Me.grpSearch.Controls.Add(Me.btnHtmlPreview)
        Me.grpSearch.Controls.Add(Me.DTPicker2)
        Me.grpSearch.Controls.Add(Me.Label4)
        Me.grpSearch.Controls.Add(Me.DTPicker1)
        Me.grpSearch.Controls.Add(Me.btnPrintHtml)
        Me.grpSearch.Controls.Add(Me.Label3)
        Me.grpSearch.Location = New System.Drawing.Point(17, 52)
        Me.grpSearch.Margin = New System.Windows.Forms.Padding(4)
        Me.grpSearch.Name = "grpSearch"
        Me.grpSearch.Padding = New System.Windows.Forms.Padding(4)
        Me.grpSearch.Size = New System.Drawing.Size(1336, 88)
        Me.grpSearch.TabIndex = 3
        Me.grpSearch.TabStop = False
        Me.grpSearch.Text = "Search Conditions"
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(244, 15)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(80, 23)
        Me.btnNext.TabIndex = 25
        Me.btnNext.Text = "Next >"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnPrev
        '
        Me.btnPrev.Location = New System.Drawing.Point(148, 15)
        Me.btnPrev.Name = "btnPrev"
        Me.btnPrev.Size = New System.Drawing.Size(90, 23)
        Me.btnPrev.TabIndex = 24
        Me.btnPrev.Text = "< Previous"
        Me.btnPrev.UseVisualStyleBackColor = True
        '
        'lblProgress
        '
        Me.lblProgress.AutoSize = True
        Me.lblProgress.Location = New System.Drawing.Point(941, 32)
        Me.lblProgress.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(49, 17)
        Me.lblProgress.TabIndex = 8
        Me.lblProgress.Text = "Ready"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(941, 52)
        Me.ProgressBar1.Margin = New System.Windows.Forms.Padding(4)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(395, 22)
        Me.ProgressBar1.TabIndex = 7
        '
        'btnShow
        '
        Me.btnShow.Location = New System.Drawing.Point(593, 28)
        Me.btnShow.Margin = New System.Windows.Forms.Padding(4)
        Me.btnShow.Name = "btnShow"
        Me.btnShow.Size = New System.Drawing.Size(130, 46)
        Me.btnShow.TabIndex = 5
        Me.btnShow.Text = "Show / Calculate Fees"
        Me.btnShow.UseVisualStyleBackColor = True
        '
        'btnSearch
        '
        Me.btnSearch.Location = New System.Drawing.Point(458, 28)
        Me.btnSearch.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(130, 46)
        Me.btnSearch.TabIndex = 4
        Me.btnSearch.Text = "Batch Issue Ready"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'btnHtmlPreview
        '
        Me.btnHtmlPreview.Location = New System.Drawing.Point(838, 27)
        Me.btnHtmlPreview.Margin = New System.Windows.Forms.Padding(4)
        Me.btnHtmlPreview.Name = "btnHtmlPreview"
        Me.btnHtmlPreview.Size = New System.Drawing.Size(90, 46)
        Me.btnHtmlPreview.TabIndex = 26
        Me.btnHtmlPreview.Text = "HTML (Old)"
        Me.btnHtmlPreview.UseVisualStyleBackColor = True
        '
        'DTPicker2
        '
        Me.DTPicker2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTPicker2.Location = New System.Drawing.Point(316, 50)
        Me.DTPicker2.Margin = New System.Windows.Forms.Padding(4)
        Me.DTPicker2.Name = "DTPicker2"
        Me.DTPicker2.Size = New System.Drawing.Size(136, 22)
        Me.DTPicker2.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(292, 54)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(16, 17)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "~"
        '
        'DTPicker1
        '
        Me.DTPicker1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTPicker1.Location = New System.Drawing.Point(148, 49)
        Me.DTPicker1.Margin = New System.Windows.Forms.Padding(4)
        Me.DTPicker1.Name = "DTPicker1"
        Me.DTPicker1.Size = New System.Drawing.Size(136, 22)
        Me.DTPicker1.TabIndex = 1
        '
        'btnPrintHtml
        '
        Me.btnPrintHtml.Location = New System.Drawing.Point(728, 27)
        Me.btnPrintHtml.Margin = New System.Windows.Forms.Padding(4)
        Me.btnPrintHtml.Name = "btnPrintHtml"
        Me.btnPrintHtml.Size = New System.Drawing.Size(105, 46)
        Me.btnPrintHtml.TabIndex = 23
        Me.btnPrintHtml.Text = "Print (PDF)"
        Me.btnPrintHtml.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 52)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(98, 17)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Billing Period :"
        '
        'lblCustomer
        '
        Me.lblCustomer.AutoSize = True
        Me.lblCustomer.Font = New System.Drawing.Font("Gulim", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.lblCustomer.ForeColor = System.Drawing.Color.Blue
        Me.lblCustomer.Location = New System.Drawing.Point(17, 0)
        Me.lblCustomer.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblCustomer.Name = "lblCustomer"
        Me.lblCustomer.Size = New System.Drawing.Size(80, 15)
        Me.lblCustomer.TabIndex = 2
        Me.lblCustomer.Text = "CustCode"
        '
        'cmbCustomer
        '
        Me.cmbCustomer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbCustomer.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbCustomer.FormattingEnabled = True
        Me.cmbCustomer.Location = New System.Drawing.Point(103, 16)
        Me.cmbCustomer.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbCustomer.Name = "cmbCustomer"
        Me.cmbCustomer.Size = New System.Drawing.Size(365, 24)
        Me.cmbCustomer.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(17, 22)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(76, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Customer :"
        '
        'lblInvoiceDate
        '
        Me.lblInvoiceDate.AutoSize = True
        Me.lblInvoiceDate.Location = New System.Drawing.Point(17, 70)
        Me.lblInvoiceDate.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblInvoiceDate.Name = "lblInvoiceDate"
        Me.lblInvoiceDate.Size = New System.Drawing.Size(94, 17)
        Me.lblInvoiceDate.TabIndex = 20
        Me.lblInvoiceDate.Text = "Invoice Date :"
        '
        'DTPicker3
        '
        Me.DTPicker3.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTPicker3.Location = New System.Drawing.Point(1189, 23)
        Me.DTPicker3.Margin = New System.Windows.Forms.Padding(4)
        Me.DTPicker3.Name = "DTPicker3"
        Me.DTPicker3.Size = New System.Drawing.Size(144, 22)
        Me.DTPicker3.TabIndex = 21
        '
        'btnPrint
        '
        Me.btnPrint.Location = New System.Drawing.Point(769, 78)
        Me.btnPrint.Margin = New System.Windows.Forms.Padding(4)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(115, 46)
        Me.btnPrint.TabIndex = 7
        Me.btnPrint.Text = "Print Invoice"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'splitContainerMain
        '
        Me.splitContainerMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitContainerMain.Location = New System.Drawing.Point(0, 148)
        Me.splitContainerMain.Margin = New System.Windows.Forms.Padding(4)
        Me.splitContainerMain.Name = "splitContainerMain"
        '
        'splitContainerMain.Panel1
        '
        Me.splitContainerMain.Panel1.Controls.Add(Me.grpDetails)
        Me.splitContainerMain.Panel1.Controls.Add(Me.grpExceptions)
        '
        'splitContainerMain.Panel2
        '
        Me.splitContainerMain.Panel2.Controls.Add(Me.grpManualEntry)
        Me.splitContainerMain.Panel2.Controls.Add(Me.grpSummary)
        Me.splitContainerMain.Panel2.Controls.Add(Me.lblSummery)
        Me.splitContainerMain.Panel2.Controls.Add(Me.Label2)
        Me.splitContainerMain.Size = New System.Drawing.Size(1878, 866)
        Me.splitContainerMain.SplitterDistance = 1345
        Me.splitContainerMain.TabIndex = 1
        '
        'grpDetails
        '
        Me.grpDetails.Controls.Add(Me.DataGridView1)
        Me.grpDetails.Controls.Add(Me.btnPrint)
        Me.grpDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpDetails.Location = New System.Drawing.Point(0, 0)
        Me.grpDetails.Margin = New System.Windows.Forms.Padding(4)
        Me.grpDetails.Name = "grpDetails"
        Me.grpDetails.Padding = New System.Windows.Forms.Padding(4)
        Me.grpDetails.Size = New System.Drawing.Size(1345, 600)
        Me.grpDetails.TabIndex = 0
        Me.grpDetails.TabStop = False
        Me.grpDetails.Text = "Calculation Details"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToOrderColumns = True
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Gulim", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(4, 19)
        Me.DataGridView1.Margin = New System.Windows.Forms.Padding(4)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowTemplate.Height = 23
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(1337, 577)
        Me.DataGridView1.TabIndex = 0
        '
        'grpExceptions
        '
        Me.grpExceptions.Controls.Add(Me.DataGridView2)
        Me.grpExceptions.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.grpExceptions.Location = New System.Drawing.Point(0, 600)
        Me.grpExceptions.Margin = New System.Windows.Forms.Padding(4)
        Me.grpExceptions.Name = "grpExceptions"
        Me.grpExceptions.Padding = New System.Windows.Forms.Padding(4)
        Me.grpExceptions.Size = New System.Drawing.Size(1345, 266)
        Me.grpExceptions.TabIndex = 1
        Me.grpExceptions.TabStop = False
        Me.grpExceptions.Text = "Failed / Missing Fee Lookups (Action Required)"
        '
        'DataGridView2
        '
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.AllowUserToDeleteRows = False
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.MistyRose
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Gulim", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.DarkRed
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView2.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView2.Location = New System.Drawing.Point(4, 19)
        Me.DataGridView2.Margin = New System.Windows.Forms.Padding(4)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.ReadOnly = True
        Me.DataGridView2.RowTemplate.Height = 23
        Me.DataGridView2.Size = New System.Drawing.Size(1337, 243)
        Me.DataGridView2.TabIndex = 0
        '
        'grpManualEntry
        '
        Me.grpManualEntry.Controls.Add(Me.btnSaveInvoice)
        Me.grpManualEntry.Controls.Add(Me.txtInvoiceNo)
        Me.grpManualEntry.Controls.Add(Me.Label14)
        Me.grpManualEntry.Controls.Add(Me.btnAddManual)
        Me.grpManualEntry.Controls.Add(Me.txtManualRate)
        Me.grpManualEntry.Controls.Add(Me.Label13)
        Me.grpManualEntry.Controls.Add(Me.txtManualQty)
        Me.grpManualEntry.Controls.Add(Me.Label12)
        Me.grpManualEntry.Controls.Add(Me.txtManualDesc)
        Me.grpManualEntry.Controls.Add(Me.Label11)
        Me.grpManualEntry.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.grpManualEntry.Location = New System.Drawing.Point(0, 506)
        Me.grpManualEntry.Margin = New System.Windows.Forms.Padding(4)
        Me.grpManualEntry.Name = "grpManualEntry"
        Me.grpManualEntry.Padding = New System.Windows.Forms.Padding(4)
        Me.grpManualEntry.Size = New System.Drawing.Size(529, 360)
        Me.grpManualEntry.TabIndex = 4
        Me.grpManualEntry.TabStop = False
        Me.grpManualEntry.Text = "Manual Charge / Invoice"
        '
        'btnSaveInvoice
        '
        Me.btnSaveInvoice.BackColor = System.Drawing.Color.LightGreen
        Me.btnSaveInvoice.Font = New System.Drawing.Font("Gulim", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.btnSaveInvoice.Location = New System.Drawing.Point(16, 286)
        Me.btnSaveInvoice.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSaveInvoice.Name = "btnSaveInvoice"
        Me.btnSaveInvoice.Size = New System.Drawing.Size(337, 54)
        Me.btnSaveInvoice.TabIndex = 9
        Me.btnSaveInvoice.Text = "Save / Issue Invoice"
        Me.btnSaveInvoice.UseVisualStyleBackColor = False
        '
        'txtInvoiceNo
        '
        Me.txtInvoiceNo.Location = New System.Drawing.Point(103, 246)
        Me.txtInvoiceNo.Margin = New System.Windows.Forms.Padding(4)
        Me.txtInvoiceNo.Name = "txtInvoiceNo"
        Me.txtInvoiceNo.ReadOnly = True
        Me.txtInvoiceNo.Size = New System.Drawing.Size(249, 22)
        Me.txtInvoiceNo.TabIndex = 8
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(13, 250)
        Me.Label14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(82, 17)
        Me.Label14.TabIndex = 7
        Me.Label14.Text = "Invoice No :"
        '
        'btnAddManual
        '
        Me.btnAddManual.Location = New System.Drawing.Point(268, 182)
        Me.btnAddManual.Margin = New System.Windows.Forms.Padding(4)
        Me.btnAddManual.Name = "btnAddManual"
        Me.btnAddManual.Size = New System.Drawing.Size(85, 30)
        Me.btnAddManual.TabIndex = 6
        Me.btnAddManual.Text = "Add Item"
        Me.btnAddManual.UseVisualStyleBackColor = True
        '
        'txtManualRate
        '
        Me.txtManualRate.Location = New System.Drawing.Point(103, 146)
        Me.txtManualRate.Margin = New System.Windows.Forms.Padding(4)
        Me.txtManualRate.Name = "txtManualRate"
        Me.txtManualRate.Size = New System.Drawing.Size(113, 22)
        Me.txtManualRate.TabIndex = 5
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(13, 150)
        Me.Label13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(46, 17)
        Me.Label13.TabIndex = 4
        Me.Label13.Text = "Rate :"
        '
        'txtManualQty
        '
        Me.txtManualQty.Location = New System.Drawing.Point(103, 110)
        Me.txtManualQty.Margin = New System.Windows.Forms.Padding(4)
        Me.txtManualQty.Name = "txtManualQty"
        Me.txtManualQty.Size = New System.Drawing.Size(113, 22)
        Me.txtManualQty.TabIndex = 3
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(13, 114)
        Me.Label12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(38, 17)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "Qty :"
        '
        'txtManualDesc
        '
        Me.txtManualDesc.Location = New System.Drawing.Point(103, 38)
        Me.txtManualDesc.Margin = New System.Windows.Forms.Padding(4)
        Me.txtManualDesc.Multiline = True
        Me.txtManualDesc.Name = "txtManualDesc"
        Me.txtManualDesc.Size = New System.Drawing.Size(249, 62)
        Me.txtManualDesc.TabIndex = 1
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(13, 42)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(48, 17)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Desc :"
        '
        'grpSummary
        '
        Me.grpSummary.Controls.Add(Me.tlpSummary)
        Me.grpSummary.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpSummary.Location = New System.Drawing.Point(0, 0)
        Me.grpSummary.Margin = New System.Windows.Forms.Padding(4)
        Me.grpSummary.Name = "grpSummary"
        Me.grpSummary.Padding = New System.Windows.Forms.Padding(4)
        Me.grpSummary.Size = New System.Drawing.Size(529, 346)
        Me.grpSummary.TabIndex = 3
        Me.grpSummary.TabStop = False
        Me.grpSummary.Text = "Billing Summary"
        '
        'tlpSummary
        '
        Me.tlpSummary.ColumnCount = 2
        Me.tlpSummary.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.tlpSummary.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
        Me.tlpSummary.Controls.Add(Me.Label5, 0, 0)
        Me.tlpSummary.Controls.Add(Me.txtReceivingFee, 1, 0)
        Me.tlpSummary.Controls.Add(Me.Label6, 0, 1)
        Me.tlpSummary.Controls.Add(Me.txtStorageFee, 1, 1)
        Me.tlpSummary.Controls.Add(Me.Label7, 0, 2)
        Me.tlpSummary.Controls.Add(Me.txtShippingFee, 1, 2)
        Me.tlpSummary.Controls.Add(Me.Label8, 0, 3)
        Me.tlpSummary.Controls.Add(Me.txtUnloadingFee, 1, 3)
        Me.tlpSummary.Controls.Add(Me.Label9, 0, 4)
        Me.tlpSummary.Controls.Add(Me.txtOtherFee, 1, 4)
        Me.tlpSummary.Controls.Add(Me.Label10, 0, 6)
        Me.tlpSummary.Controls.Add(Me.txtTotalAmount, 1, 6)
        Me.tlpSummary.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpSummary.Location = New System.Drawing.Point(4, 19)
        Me.tlpSummary.Margin = New System.Windows.Forms.Padding(4)
        Me.tlpSummary.Name = "tlpSummary"
        Me.tlpSummary.RowCount = 7
        Me.tlpSummary.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.0!))
        Me.tlpSummary.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.0!))
        Me.tlpSummary.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.0!))
        Me.tlpSummary.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.0!))
        Me.tlpSummary.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.0!))
        Me.tlpSummary.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.0!))
        Me.tlpSummary.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 24.0!))
        Me.tlpSummary.Size = New System.Drawing.Size(521, 323)
        Me.tlpSummary.TabIndex = 0
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(106, 14)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(98, 17)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Receiving Fee"
        '
        'txtReceivingFee
        '
        Me.txtReceivingFee.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtReceivingFee.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtReceivingFee.Location = New System.Drawing.Point(212, 11)
        Me.txtReceivingFee.Margin = New System.Windows.Forms.Padding(4)
        Me.txtReceivingFee.Name = "txtReceivingFee"
        Me.txtReceivingFee.ReadOnly = True
        Me.txtReceivingFee.Size = New System.Drawing.Size(305, 22)
        Me.txtReceivingFee.TabIndex = 1
        Me.txtReceivingFee.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(118, 59)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(86, 17)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Storage Fee"
        '
        'txtStorageFee
        '
        Me.txtStorageFee.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtStorageFee.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtStorageFee.Location = New System.Drawing.Point(212, 56)
        Me.txtStorageFee.Margin = New System.Windows.Forms.Padding(4)
        Me.txtStorageFee.Name = "txtStorageFee"
        Me.txtStorageFee.ReadOnly = True
        Me.txtStorageFee.Size = New System.Drawing.Size(305, 22)
        Me.txtStorageFee.TabIndex = 3
        Me.txtStorageFee.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(113, 104)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(91, 17)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "Shipping Fee"
        '
        'txtShippingFee
        '
        Me.txtShippingFee.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtShippingFee.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtShippingFee.Location = New System.Drawing.Point(212, 101)
        Me.txtShippingFee.Margin = New System.Windows.Forms.Padding(4)
        Me.txtShippingFee.Name = "txtShippingFee"
        Me.txtShippingFee.ReadOnly = True
        Me.txtShippingFee.Size = New System.Drawing.Size(305, 22)
        Me.txtShippingFee.TabIndex = 5
        Me.txtShippingFee.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(104, 149)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(100, 17)
        Me.Label8.TabIndex = 6
        Me.Label8.Text = "Unloading Fee"
        '
        'txtUnloadingFee
        '
        Me.txtUnloadingFee.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUnloadingFee.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtUnloadingFee.Location = New System.Drawing.Point(212, 146)
        Me.txtUnloadingFee.Margin = New System.Windows.Forms.Padding(4)
        Me.txtUnloadingFee.Name = "txtUnloadingFee"
        Me.txtUnloadingFee.ReadOnly = True
        Me.txtUnloadingFee.Size = New System.Drawing.Size(305, 22)
        Me.txtUnloadingFee.TabIndex = 7
        Me.txtUnloadingFee.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(132, 194)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(72, 17)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "Other Fee"
        '
        'txtOtherFee
        '
        Me.txtOtherFee.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOtherFee.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtOtherFee.Location = New System.Drawing.Point(212, 191)
        Me.txtOtherFee.Margin = New System.Windows.Forms.Padding(4)
        Me.txtOtherFee.Name = "txtOtherFee"
        Me.txtOtherFee.ReadOnly = True
        Me.txtOtherFee.Size = New System.Drawing.Size(305, 22)
        Me.txtOtherFee.TabIndex = 9
        Me.txtOtherFee.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Gulim", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.Label10.Location = New System.Drawing.Point(75, 274)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(129, 19)
        Me.Label10.TabIndex = 10
        Me.Label10.Text = "Total Amount"
        '
        'txtTotalAmount
        '
        Me.txtTotalAmount.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTotalAmount.BackColor = System.Drawing.Color.LightYellow
        Me.txtTotalAmount.Font = New System.Drawing.Font("Gulim", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(129, Byte))
        Me.txtTotalAmount.ForeColor = System.Drawing.Color.Red
        Me.txtTotalAmount.Location = New System.Drawing.Point(212, 268)
        Me.txtTotalAmount.Margin = New System.Windows.Forms.Padding(4)
        Me.txtTotalAmount.Name = "txtTotalAmount"
        Me.txtTotalAmount.ReadOnly = True
        Me.txtTotalAmount.Size = New System.Drawing.Size(305, 30)
        Me.txtTotalAmount.TabIndex = 11
        Me.txtTotalAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblSummery
        '
        Me.lblSummery.AutoSize = True
        Me.lblSummery.Location = New System.Drawing.Point(4, 14)
        Me.lblSummery.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSummery.Name = "lblSummery"
        Me.lblSummery.Size = New System.Drawing.Size(0, 17)
        Me.lblSummery.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(4, 58)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(0, 17)
        Me.Label2.TabIndex = 1
        '
        'frmInvoiceNew
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1878, 1014)
        Me.Controls.Add(Me.splitContainerMain)
        Me.Controls.Add(Me.pnlTop)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmInvoiceNew"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Monthly Invoice Generation"
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        Me.grpSearch.ResumeLayout(False)
        Me.grpSearch.PerformLayout()
        Me.splitContainerMain.Panel1.ResumeLayout(False)
        Me.splitContainerMain.Panel2.ResumeLayout(False)
        Me.splitContainerMain.Panel2.PerformLayout()
        CType(Me.splitContainerMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitContainerMain.ResumeLayout(False)
        Me.grpDetails.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpExceptions.ResumeLayout(False)
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpManualEntry.ResumeLayout(False)
        Me.grpManualEntry.PerformLayout()
        Me.grpSummary.ResumeLayout(False)
        Me.tlpSummary.ResumeLayout(False)
        Me.tlpSummary.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
