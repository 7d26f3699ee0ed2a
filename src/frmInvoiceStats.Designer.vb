<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInvoiceStats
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
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.dgvMonthlySummary = New System.Windows.Forms.DataGridView()
        Me.pnlTopHeader = New System.Windows.Forms.Panel()
        Me.lblMonthlySummaryTitle = New System.Windows.Forms.Label()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.dgvCustomerDetail = New System.Windows.Forms.DataGridView()
        Me.pnlBottomHeader = New System.Windows.Forms.Panel()
        Me.lblCustomerDetailTitle = New System.Windows.Forms.Label()
        Me.dtpNewIssueDate = New System.Windows.Forms.DateTimePicker()
        Me.btnApplyDate = New System.Windows.Forms.Button()
        Me.chkSelectAll = New System.Windows.Forms.CheckBox()
        Me.pnlFilter = New System.Windows.Forms.Panel()
        Me.btnExport = New System.Windows.Forms.Button()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.cboYear = New System.Windows.Forms.ComboBox()
        Me.lblYear = New System.Windows.Forms.Label()
        Me.lblSearch = New System.Windows.Forms.Label()
        Me.txtSearch = New System.Windows.Forms.TextBox()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.lblTotalAmount = New System.Windows.Forms.Label()
        Me.lblTotalInvoices = New System.Windows.Forms.Label()
        Me.lblTotalCustomers = New System.Windows.Forms.Label()
        Me.pnlSummaryCards = New System.Windows.Forms.Panel()
        Me.pnlCardTotal = New System.Windows.Forms.Panel()
        Me.lblCardTotalValue = New System.Windows.Forms.Label()
        Me.lblCardTotalLabel = New System.Windows.Forms.Label()
        Me.pnlCardInvoices = New System.Windows.Forms.Panel()
        Me.lblCardInvoicesValue = New System.Windows.Forms.Label()
        Me.lblCardInvoicesLabel = New System.Windows.Forms.Label()
        Me.pnlCardCustomers = New System.Windows.Forms.Panel()
        Me.lblCardCustomersValue = New System.Windows.Forms.Label()
        Me.lblCardCustomersLabel = New System.Windows.Forms.Label()
        Me.pnlCardAvg = New System.Windows.Forms.Panel()
        Me.lblCardAvgValue = New System.Windows.Forms.Label()
        Me.lblCardAvgLabel = New System.Windows.Forms.Label()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        CType(Me.dgvMonthlySummary, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTopHeader.SuspendLayout()
        Me.pnlBottom.SuspendLayout()
        CType(Me.dgvCustomerDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBottomHeader.SuspendLayout()
        Me.pnlFilter.SuspendLayout()
        Me.pnlSummaryCards.SuspendLayout()
        Me.pnlCardTotal.SuspendLayout()
        Me.pnlCardInvoices.SuspendLayout()
        Me.pnlCardCustomers.SuspendLayout()
        Me.pnlCardAvg.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFilter
        '
        Me.pnlFilter.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(52, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.pnlFilter.Controls.Add(Me.btnSearch)
        Me.pnlFilter.Controls.Add(Me.txtSearch)
        Me.pnlFilter.Controls.Add(Me.lblSearch)
        Me.pnlFilter.Controls.Add(Me.btnExport)
        Me.pnlFilter.Controls.Add(Me.btnRefresh)
        Me.pnlFilter.Controls.Add(Me.cboYear)
        Me.pnlFilter.Controls.Add(Me.lblYear)
        Me.pnlFilter.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlFilter.Location = New System.Drawing.Point(0, 0)
        Me.pnlFilter.Name = "pnlFilter"
        Me.pnlFilter.Size = New System.Drawing.Size(1200, 50)
        Me.pnlFilter.TabIndex = 0
        '
        'lblYear
        '
        Me.lblYear.AutoSize = True
        Me.lblYear.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblYear.ForeColor = System.Drawing.Color.White
        Me.lblYear.Location = New System.Drawing.Point(20, 14)
        Me.lblYear.Name = "lblYear"
        Me.lblYear.Size = New System.Drawing.Size(50, 23)
        Me.lblYear.Text = "Year:"
        '
        'cboYear
        '
        Me.cboYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboYear.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.cboYear.Location = New System.Drawing.Point(75, 11)
        Me.cboYear.Name = "cboYear"
        Me.cboYear.Size = New System.Drawing.Size(100, 31)
        Me.cboYear.TabIndex = 1
        '
        'btnRefresh
        '
        Me.btnRefresh.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.btnRefresh.FlatAppearance.BorderSize = 0
        Me.btnRefresh.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRefresh.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnRefresh.ForeColor = System.Drawing.Color.White
        Me.btnRefresh.Location = New System.Drawing.Point(195, 10)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(100, 32)
        Me.btnRefresh.TabIndex = 2
        Me.btnRefresh.Text = "REFRESH"
        Me.btnRefresh.UseVisualStyleBackColor = False
        '
        'btnExport
        '
        Me.btnExport.BackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(174, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.btnExport.FlatAppearance.BorderSize = 0
        Me.btnExport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExport.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnExport.ForeColor = System.Drawing.Color.White
        Me.btnExport.Location = New System.Drawing.Point(310, 10)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(130, 32)
        Me.btnExport.TabIndex = 3
        Me.btnExport.Text = "EXPORT EXCEL"
        Me.btnExport.UseVisualStyleBackColor = False
        '
        'lblSearch
        '
        Me.lblSearch.AutoSize = True
        Me.lblSearch.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblSearch.ForeColor = System.Drawing.Color.White
        Me.lblSearch.Location = New System.Drawing.Point(460, 14)
        Me.lblSearch.Name = "lblSearch"
        Me.lblSearch.Size = New System.Drawing.Size(125, 23)
        Me.lblSearch.Text = "Search Invoice:"
        '
        'txtSearch
        '
        Me.txtSearch.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.txtSearch.Location = New System.Drawing.Point(585, 11)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(120, 30)
        Me.txtSearch.TabIndex = 4
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(52, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(219, Byte), Integer))
        Me.btnSearch.FlatAppearance.BorderSize = 0
        Me.btnSearch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSearch.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(715, 10)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(80, 32)
        Me.btnSearch.TabIndex = 5
        Me.btnSearch.Text = "SEARCH"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'pnlSummaryCards
        '
        Me.pnlSummaryCards.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.pnlSummaryCards.Controls.Add(Me.pnlCardAvg)
        Me.pnlSummaryCards.Controls.Add(Me.pnlCardCustomers)
        Me.pnlSummaryCards.Controls.Add(Me.pnlCardInvoices)
        Me.pnlSummaryCards.Controls.Add(Me.pnlCardTotal)
        Me.pnlSummaryCards.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSummaryCards.Location = New System.Drawing.Point(0, 50)
        Me.pnlSummaryCards.Name = "pnlSummaryCards"
        Me.pnlSummaryCards.Padding = New System.Windows.Forms.Padding(15, 10, 15, 10)
        Me.pnlSummaryCards.Size = New System.Drawing.Size(1200, 100)
        Me.pnlSummaryCards.TabIndex = 1
        '
        'pnlCardTotal
        '
        Me.pnlCardTotal.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.pnlCardTotal.Controls.Add(Me.lblCardTotalValue)
        Me.pnlCardTotal.Controls.Add(Me.lblCardTotalLabel)
        Me.pnlCardTotal.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlCardTotal.Location = New System.Drawing.Point(15, 10)
        Me.pnlCardTotal.Margin = New System.Windows.Forms.Padding(10)
        Me.pnlCardTotal.Name = "pnlCardTotal"
        Me.pnlCardTotal.Size = New System.Drawing.Size(280, 80)
        Me.pnlCardTotal.TabIndex = 0
        '
        'lblCardTotalLabel
        '
        Me.lblCardTotalLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.lblCardTotalLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.lblCardTotalLabel.Location = New System.Drawing.Point(15, 8)
        Me.lblCardTotalLabel.Name = "lblCardTotalLabel"
        Me.lblCardTotalLabel.Size = New System.Drawing.Size(250, 20)
        Me.lblCardTotalLabel.Text = "YEARLY TOTAL"
        '
        'lblCardTotalValue
        '
        Me.lblCardTotalValue.Font = New System.Drawing.Font("Segoe UI Semibold", 18.0!, System.Drawing.FontStyle.Bold)
        Me.lblCardTotalValue.ForeColor = System.Drawing.Color.White
        Me.lblCardTotalValue.Location = New System.Drawing.Point(15, 30)
        Me.lblCardTotalValue.Name = "lblCardTotalValue"
        Me.lblCardTotalValue.Size = New System.Drawing.Size(250, 40)
        Me.lblCardTotalValue.Text = "$0.00"
        '
        'pnlCardInvoices
        '
        Me.pnlCardInvoices.BackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(174, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.pnlCardInvoices.Controls.Add(Me.lblCardInvoicesValue)
        Me.pnlCardInvoices.Controls.Add(Me.lblCardInvoicesLabel)
        Me.pnlCardInvoices.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlCardInvoices.Location = New System.Drawing.Point(295, 10)
        Me.pnlCardInvoices.Margin = New System.Windows.Forms.Padding(10)
        Me.pnlCardInvoices.Name = "pnlCardInvoices"
        Me.pnlCardInvoices.Size = New System.Drawing.Size(280, 80)
        Me.pnlCardInvoices.TabIndex = 1
        '
        'lblCardInvoicesLabel
        '
        Me.lblCardInvoicesLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.lblCardInvoicesLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.lblCardInvoicesLabel.Location = New System.Drawing.Point(15, 8)
        Me.lblCardInvoicesLabel.Name = "lblCardInvoicesLabel"
        Me.lblCardInvoicesLabel.Size = New System.Drawing.Size(250, 20)
        Me.lblCardInvoicesLabel.Text = "TOTAL INVOICES"
        '
        'lblCardInvoicesValue
        '
        Me.lblCardInvoicesValue.Font = New System.Drawing.Font("Segoe UI Semibold", 18.0!, System.Drawing.FontStyle.Bold)
        Me.lblCardInvoicesValue.ForeColor = System.Drawing.Color.White
        Me.lblCardInvoicesValue.Location = New System.Drawing.Point(15, 30)
        Me.lblCardInvoicesValue.Name = "lblCardInvoicesValue"
        Me.lblCardInvoicesValue.Size = New System.Drawing.Size(250, 40)
        Me.lblCardInvoicesValue.Text = "0"
        '
        'pnlCardCustomers
        '
        Me.pnlCardCustomers.BackColor = System.Drawing.Color.FromArgb(CType(CType(142, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(173, Byte), Integer))
        Me.pnlCardCustomers.Controls.Add(Me.lblCardCustomersValue)
        Me.pnlCardCustomers.Controls.Add(Me.lblCardCustomersLabel)
        Me.pnlCardCustomers.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlCardCustomers.Location = New System.Drawing.Point(575, 10)
        Me.pnlCardCustomers.Margin = New System.Windows.Forms.Padding(10)
        Me.pnlCardCustomers.Name = "pnlCardCustomers"
        Me.pnlCardCustomers.Size = New System.Drawing.Size(280, 80)
        Me.pnlCardCustomers.TabIndex = 2
        '
        'lblCardCustomersLabel
        '
        Me.lblCardCustomersLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.lblCardCustomersLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.lblCardCustomersLabel.Location = New System.Drawing.Point(15, 8)
        Me.lblCardCustomersLabel.Name = "lblCardCustomersLabel"
        Me.lblCardCustomersLabel.Size = New System.Drawing.Size(250, 20)
        Me.lblCardCustomersLabel.Text = "TOTAL CUSTOMERS"
        '
        'lblCardCustomersValue
        '
        Me.lblCardCustomersValue.Font = New System.Drawing.Font("Segoe UI Semibold", 18.0!, System.Drawing.FontStyle.Bold)
        Me.lblCardCustomersValue.ForeColor = System.Drawing.Color.White
        Me.lblCardCustomersValue.Location = New System.Drawing.Point(15, 30)
        Me.lblCardCustomersValue.Name = "lblCardCustomersValue"
        Me.lblCardCustomersValue.Size = New System.Drawing.Size(250, 40)
        Me.lblCardCustomersValue.Text = "0"
        '
        'pnlCardAvg
        '
        Me.pnlCardAvg.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(126, Byte), Integer), CType(CType(34, Byte), Integer))
        Me.pnlCardAvg.Controls.Add(Me.lblCardAvgValue)
        Me.pnlCardAvg.Controls.Add(Me.lblCardAvgLabel)
        Me.pnlCardAvg.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlCardAvg.Location = New System.Drawing.Point(855, 10)
        Me.pnlCardAvg.Margin = New System.Windows.Forms.Padding(10)
        Me.pnlCardAvg.Name = "pnlCardAvg"
        Me.pnlCardAvg.Size = New System.Drawing.Size(280, 80)
        Me.pnlCardAvg.TabIndex = 3
        '
        'lblCardAvgLabel
        '
        Me.lblCardAvgLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.lblCardAvgLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(180, Byte), Integer))
        Me.lblCardAvgLabel.Location = New System.Drawing.Point(15, 8)
        Me.lblCardAvgLabel.Name = "lblCardAvgLabel"
        Me.lblCardAvgLabel.Size = New System.Drawing.Size(250, 20)
        Me.lblCardAvgLabel.Text = "MONTHLY AVERAGE"
        '
        'lblCardAvgValue
        '
        Me.lblCardAvgValue.Font = New System.Drawing.Font("Segoe UI Semibold", 18.0!, System.Drawing.FontStyle.Bold)
        Me.lblCardAvgValue.ForeColor = System.Drawing.Color.White
        Me.lblCardAvgValue.Location = New System.Drawing.Point(15, 30)
        Me.lblCardAvgValue.Name = "lblCardAvgValue"
        Me.lblCardAvgValue.Size = New System.Drawing.Size(250, 40)
        Me.lblCardAvgValue.Text = "$0.00"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 150)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.pnlTop)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.pnlBottom)
        Me.SplitContainer1.Size = New System.Drawing.Size(1200, 550)
        Me.SplitContainer1.SplitterDistance = 270
        Me.SplitContainer1.TabIndex = 2
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.dgvMonthlySummary)
        Me.pnlTop.Controls.Add(Me.pnlTopHeader)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTop.Name = "pnlTop"
        '
        'pnlTopHeader
        '
        Me.pnlTopHeader.BackColor = System.Drawing.Color.FromArgb(CType(CType(52, Byte), Integer), CType(CType(73, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.pnlTopHeader.Controls.Add(Me.lblMonthlySummaryTitle)
        Me.pnlTopHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTopHeader.Name = "pnlTopHeader"
        Me.pnlTopHeader.Size = New System.Drawing.Size(1200, 32)
        '
        'lblMonthlySummaryTitle
        '
        Me.lblMonthlySummaryTitle.AutoSize = True
        Me.lblMonthlySummaryTitle.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblMonthlySummaryTitle.ForeColor = System.Drawing.Color.White
        Me.lblMonthlySummaryTitle.Location = New System.Drawing.Point(10, 5)
        Me.lblMonthlySummaryTitle.Name = "lblMonthlySummaryTitle"
        Me.lblMonthlySummaryTitle.Text = "Monthly Summary"
        '
        'dgvMonthlySummary
        '
        Me.dgvMonthlySummary.AllowUserToAddRows = False
        Me.dgvMonthlySummary.AllowUserToDeleteRows = False
        Me.dgvMonthlySummary.AllowUserToResizeRows = False
        Me.dgvMonthlySummary.BackgroundColor = System.Drawing.Color.White
        Me.dgvMonthlySummary.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvMonthlySummary.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgvMonthlySummary.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvMonthlySummary.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvMonthlySummary.GridColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.dgvMonthlySummary.Name = "dgvMonthlySummary"
        Me.dgvMonthlySummary.ReadOnly = True
        Me.dgvMonthlySummary.RowHeadersVisible = False
        Me.dgvMonthlySummary.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'pnlBottom
        '
        Me.pnlBottom.Controls.Add(Me.dgvCustomerDetail)
        Me.pnlBottom.Controls.Add(Me.pnlBottomHeader)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBottom.Name = "pnlBottom"
        '
        'pnlBottomHeader
        '
        Me.pnlBottomHeader.BackColor = System.Drawing.Color.FromArgb(CType(CType(52, Byte), Integer), CType(CType(73, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.pnlBottomHeader.Controls.Add(Me.btnApplyDate)
        Me.pnlBottomHeader.Controls.Add(Me.dtpNewIssueDate)
        Me.pnlBottomHeader.Controls.Add(Me.chkSelectAll)
        Me.pnlBottomHeader.Controls.Add(Me.lblCustomerDetailTitle)
        Me.pnlBottomHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlBottomHeader.Name = "pnlBottomHeader"
        Me.pnlBottomHeader.Size = New System.Drawing.Size(1200, 36)
        '
        'lblCustomerDetailTitle
        '
        Me.lblCustomerDetailTitle.AutoSize = True
        Me.lblCustomerDetailTitle.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblCustomerDetailTitle.ForeColor = System.Drawing.Color.White
        Me.lblCustomerDetailTitle.Location = New System.Drawing.Point(10, 5)
        Me.lblCustomerDetailTitle.Name = "lblCustomerDetailTitle"
        Me.lblCustomerDetailTitle.Text = "Customer Detail - Click a month row above to view"
        '
        'dgvCustomerDetail
        '
        Me.dgvCustomerDetail.AllowUserToAddRows = False
        Me.dgvCustomerDetail.AllowUserToDeleteRows = False
        Me.dgvCustomerDetail.AllowUserToResizeRows = False
        Me.dgvCustomerDetail.BackgroundColor = System.Drawing.Color.White
        Me.dgvCustomerDetail.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvCustomerDetail.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgvCustomerDetail.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCustomerDetail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvCustomerDetail.GridColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.dgvCustomerDetail.Name = "dgvCustomerDetail"
        Me.dgvCustomerDetail.ReadOnly = True
        Me.dgvCustomerDetail.RowHeadersVisible = False
        Me.dgvCustomerDetail.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'chkSelectAll
        '
        Me.chkSelectAll.AutoSize = True
        Me.chkSelectAll.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.chkSelectAll.ForeColor = System.Drawing.Color.White
        Me.chkSelectAll.Location = New System.Drawing.Point(500, 8)
        Me.chkSelectAll.Name = "chkSelectAll"
        Me.chkSelectAll.Size = New System.Drawing.Size(85, 24)
        Me.chkSelectAll.Text = "Select All"
        '
        'dtpNewIssueDate
        '
        Me.dtpNewIssueDate.CalendarFont = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.dtpNewIssueDate.CustomFormat = "yyyy-MM-dd"
        Me.dtpNewIssueDate.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.dtpNewIssueDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpNewIssueDate.Location = New System.Drawing.Point(600, 5)
        Me.dtpNewIssueDate.Name = "dtpNewIssueDate"
        Me.dtpNewIssueDate.Size = New System.Drawing.Size(140, 27)
        '
        'btnApplyDate
        '
        Me.btnApplyDate.BackColor = System.Drawing.Color.FromArgb(CType(CType(211, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnApplyDate.FlatAppearance.BorderSize = 0
        Me.btnApplyDate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnApplyDate.Font = New System.Drawing.Font("Segoe UI Semibold", 8.0!, System.Drawing.FontStyle.Bold)
        Me.btnApplyDate.ForeColor = System.Drawing.Color.White
        Me.btnApplyDate.Location = New System.Drawing.Point(750, 4)
        Me.btnApplyDate.Name = "btnApplyDate"
        Me.btnApplyDate.Size = New System.Drawing.Size(150, 28)
        Me.btnApplyDate.Text = "CHANGE ISSUE DATE"
        Me.btnApplyDate.UseVisualStyleBackColor = False
        '
        'lblTotalAmount
        '
        Me.lblTotalAmount.Name = "lblTotalAmount"
        '
        'lblTotalInvoices
        '
        Me.lblTotalInvoices.Name = "lblTotalInvoices"
        '
        'lblTotalCustomers
        '
        Me.lblTotalCustomers.Name = "lblTotalCustomers"
        '
        'frmInvoiceStats
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1200, 700)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.pnlSummaryCards)
        Me.Controls.Add(Me.pnlFilter)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Name = "frmInvoiceStats"
        Me.Text = "Invoice Statistics"
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        CType(Me.dgvMonthlySummary, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTopHeader.ResumeLayout(False)
        Me.pnlTopHeader.PerformLayout()
        Me.pnlBottom.ResumeLayout(False)
        CType(Me.dgvCustomerDetail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBottomHeader.ResumeLayout(False)
        Me.pnlBottomHeader.PerformLayout()
        Me.pnlFilter.ResumeLayout(False)
        Me.pnlFilter.PerformLayout()
        Me.pnlSummaryCards.ResumeLayout(False)
        Me.pnlCardTotal.ResumeLayout(False)
        Me.pnlCardInvoices.ResumeLayout(False)
        Me.pnlCardCustomers.ResumeLayout(False)
        Me.pnlCardAvg.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents pnlTop As Panel
    Friend WithEvents dgvMonthlySummary As DataGridView
    Friend WithEvents pnlTopHeader As Panel
    Friend WithEvents lblMonthlySummaryTitle As Label
    Friend WithEvents pnlBottom As Panel
    Friend WithEvents dgvCustomerDetail As DataGridView
    Friend WithEvents pnlBottomHeader As Panel
    Friend WithEvents lblCustomerDetailTitle As Label
    Friend WithEvents pnlFilter As Panel
    Friend WithEvents btnExport As Button
    Friend WithEvents btnRefresh As Button
    Friend WithEvents cboYear As ComboBox
    Friend WithEvents lblYear As Label
    Friend WithEvents lblTotalAmount As Label
    Friend WithEvents lblTotalInvoices As Label
    Friend WithEvents lblTotalCustomers As Label
    Friend WithEvents pnlSummaryCards As Panel
    Friend WithEvents pnlCardTotal As Panel
    Friend WithEvents lblCardTotalValue As Label
    Friend WithEvents lblCardTotalLabel As Label
    Friend WithEvents pnlCardInvoices As Panel
    Friend WithEvents lblCardInvoicesValue As Label
    Friend WithEvents lblCardInvoicesLabel As Label
    Friend WithEvents pnlCardCustomers As Panel
    Friend WithEvents lblCardCustomersValue As Label
    Friend WithEvents lblCardCustomersLabel As Label
    Friend WithEvents pnlCardAvg As Panel
    Friend WithEvents lblCardAvgValue As Label
    Friend WithEvents lblCardAvgLabel As Label
    Friend WithEvents dtpNewIssueDate As DateTimePicker
    Friend WithEvents btnApplyDate As Button
    Friend WithEvents chkSelectAll As CheckBox
    Friend WithEvents lblSearch As Label
    Friend WithEvents txtSearch As TextBox
    Friend WithEvents btnSearch As Button
End Class
