<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmReportDashboard
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TableLayoutMainTab1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutLeftTab1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblSummaryTitle = New System.Windows.Forms.Label()
        Me.dgvLocSummary = New System.Windows.Forms.DataGridView()
        Me.chartLocDist = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.TableLayoutRightTab1 = New System.Windows.Forms.TableLayoutPanel()
        Me.gbRoy = New System.Windows.Forms.GroupBox()
        Me.dgvRoy = New System.Windows.Forms.DataGridView()
        Me.gbFraserwood = New System.Windows.Forms.GroupBox()
        Me.dgvFraserwood = New System.Windows.Forms.DataGridView()
        Me.gbCalgary = New System.Windows.Forms.GroupBox()
        Me.dgvCalgary = New System.Windows.Forms.DataGridView()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TableLayoutTab2 = New System.Windows.Forms.TableLayoutPanel()
        Me.chart7DaysTotal = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.chart7DaysLoc = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.chart7DaysBldg = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.TableLayoutTab3 = New System.Windows.Forms.TableLayoutPanel()
        Me.chart5MonthsTotal = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.chart5MonthsLoc = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.chart5MonthsBldg = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.TableLayoutTab5 = New System.Windows.Forms.TableLayoutPanel()
        Me.chartWeekly3MonthsTotal = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.chartWeekly3MonthsLoc = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.chartWeekly3MonthsBldg = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.TableLayoutTab4 = New System.Windows.Forms.TableLayoutPanel()
        Me.chartOut5MonthsTotal = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.chartOut5MonthsLoc = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.chartOut5MonthsBldg = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TableLayoutMainTab1.SuspendLayout()
        Me.TableLayoutLeftTab1.SuspendLayout()
        CType(Me.dgvLocSummary, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chartLocDist, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutRightTab1.SuspendLayout()
        Me.gbRoy.SuspendLayout()
        CType(Me.dgvRoy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbFraserwood.SuspendLayout()
        CType(Me.dgvFraserwood, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbCalgary.SuspendLayout()
        CType(Me.dgvCalgary, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.TableLayoutTab2.SuspendLayout()
        CType(Me.chart7DaysTotal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chart7DaysLoc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chart7DaysBldg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        Me.TableLayoutTab3.SuspendLayout()
        CType(Me.chart5MonthsTotal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chart5MonthsLoc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chart5MonthsBldg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        Me.TableLayoutTab4.SuspendLayout()
        CType(Me.chartOut5MonthsTotal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chartOut5MonthsLoc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chartOut5MonthsBldg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage5.SuspendLayout()
        Me.TableLayoutTab5.SuspendLayout()
        CType(Me.chartWeekly3MonthsTotal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chartWeekly3MonthsLoc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chartWeekly3MonthsBldg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1200, 800)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.TableLayoutMainTab1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 26)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(1192, 770)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Current Inventory"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TableLayoutMainTab1
        '
        Me.TableLayoutMainTab1.ColumnCount = 2
        Me.TableLayoutMainTab1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 42.0!))
        Me.TableLayoutMainTab1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 58.0!))
        Me.TableLayoutMainTab1.Controls.Add(Me.TableLayoutLeftTab1, 0, 0)
        Me.TableLayoutMainTab1.Controls.Add(Me.TableLayoutRightTab1, 1, 0)
        Me.TableLayoutMainTab1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutMainTab1.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutMainTab1.Name = "TableLayoutMainTab1"
        Me.TableLayoutMainTab1.RowCount = 1
        Me.TableLayoutMainTab1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutMainTab1.Size = New System.Drawing.Size(1186, 764)
        Me.TableLayoutMainTab1.TabIndex = 0
        '
        'TableLayoutLeftTab1
        '
        Me.TableLayoutLeftTab1.ColumnCount = 1
        Me.TableLayoutLeftTab1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutLeftTab1.Controls.Add(Me.lblSummaryTitle, 0, 0)
        Me.TableLayoutLeftTab1.Controls.Add(Me.dgvLocSummary, 0, 1)
        Me.TableLayoutLeftTab1.Controls.Add(Me.chartLocDist, 0, 2)
        Me.TableLayoutLeftTab1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutLeftTab1.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutLeftTab1.Name = "TableLayoutLeftTab1"
        Me.TableLayoutLeftTab1.RowCount = 3
        Me.TableLayoutLeftTab1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutLeftTab1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 35.0!))
        Me.TableLayoutLeftTab1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 65.0!))
        Me.TableLayoutLeftTab1.Size = New System.Drawing.Size(492, 758)
        Me.TableLayoutLeftTab1.TabIndex = 0
        '
        'lblSummaryTitle
        '
        Me.lblSummaryTitle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSummaryTitle.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSummaryTitle.Location = New System.Drawing.Point(3, 0)
        Me.lblSummaryTitle.Name = "lblSummaryTitle"
        Me.lblSummaryTitle.Size = New System.Drawing.Size(486, 30)
        Me.lblSummaryTitle.TabIndex = 0
        Me.lblSummaryTitle.Text = "Summary of Pallets / Location"
        Me.lblSummaryTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dgvLocSummary
        '
        Me.dgvLocSummary.AllowUserToAddRows = False
        Me.dgvLocSummary.AllowUserToDeleteRows = False
        Me.dgvLocSummary.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvLocSummary.BackgroundColor = System.Drawing.Color.White
        Me.dgvLocSummary.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvLocSummary.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvLocSummary.Location = New System.Drawing.Point(3, 33)
        Me.dgvLocSummary.Name = "dgvLocSummary"
        Me.dgvLocSummary.ReadOnly = True
        Me.dgvLocSummary.RowHeadersVisible = False
        Me.dgvLocSummary.Size = New System.Drawing.Size(486, 248)
        Me.dgvLocSummary.TabIndex = 1
        '
        'chartLocDist
        '
        Me.chartLocDist.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chartLocDist.Location = New System.Drawing.Point(3, 287)
        Me.chartLocDist.Name = "chartLocDist"
        Me.chartLocDist.Size = New System.Drawing.Size(486, 468)
        Me.chartLocDist.TabIndex = 2
        Me.chartLocDist.Text = "chartLocDist"
        '
        'TableLayoutRightTab1
        '
        Me.TableLayoutRightTab1.ColumnCount = 1
        Me.TableLayoutRightTab1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutRightTab1.Controls.Add(Me.gbRoy, 0, 0)
        Me.TableLayoutRightTab1.Controls.Add(Me.gbFraserwood, 0, 1)
        Me.TableLayoutRightTab1.Controls.Add(Me.gbCalgary, 0, 2)
        Me.TableLayoutRightTab1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutRightTab1.Location = New System.Drawing.Point(501, 3)
        Me.TableLayoutRightTab1.Name = "TableLayoutRightTab1"
        Me.TableLayoutRightTab1.RowCount = 3
        Me.TableLayoutRightTab1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutRightTab1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutRightTab1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutRightTab1.Size = New System.Drawing.Size(682, 758)
        Me.TableLayoutRightTab1.TabIndex = 1
        '
        'gbRoy
        '
        Me.gbRoy.Controls.Add(Me.dgvRoy)
        Me.gbRoy.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbRoy.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbRoy.Location = New System.Drawing.Point(3, 3)
        Me.gbRoy.Name = "gbRoy"
        Me.gbRoy.Size = New System.Drawing.Size(676, 246)
        Me.gbRoy.TabIndex = 0
        Me.gbRoy.TabStop = False
        Me.gbRoy.Text = "Roy Centre"
        '
        'dgvRoy
        '
        Me.dgvRoy.AllowUserToAddRows = False
        Me.dgvRoy.AllowUserToDeleteRows = False
        Me.dgvRoy.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvRoy.BackgroundColor = System.Drawing.Color.White
        Me.dgvRoy.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvRoy.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvRoy.Location = New System.Drawing.Point(3, 21)
        Me.dgvRoy.Name = "dgvRoy"
        Me.dgvRoy.ReadOnly = True
        Me.dgvRoy.RowHeadersVisible = False
        Me.dgvRoy.Size = New System.Drawing.Size(670, 222)
        Me.dgvRoy.TabIndex = 0
        '
        'gbFraserwood
        '
        Me.gbFraserwood.Controls.Add(Me.dgvFraserwood)
        Me.gbFraserwood.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbFraserwood.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbFraserwood.Location = New System.Drawing.Point(3, 255)
        Me.gbFraserwood.Name = "gbFraserwood"
        Me.gbFraserwood.Size = New System.Drawing.Size(676, 246)
        Me.gbFraserwood.TabIndex = 1
        Me.gbFraserwood.TabStop = False
        Me.gbFraserwood.Text = "Fraserwood Centre"
        '
        'dgvFraserwood
        '
        Me.dgvFraserwood.AllowUserToAddRows = False
        Me.dgvFraserwood.AllowUserToDeleteRows = False
        Me.dgvFraserwood.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvFraserwood.BackgroundColor = System.Drawing.Color.White
        Me.dgvFraserwood.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvFraserwood.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvFraserwood.Location = New System.Drawing.Point(3, 21)
        Me.dgvFraserwood.Name = "dgvFraserwood"
        Me.dgvFraserwood.ReadOnly = True
        Me.dgvFraserwood.RowHeadersVisible = False
        Me.dgvFraserwood.Size = New System.Drawing.Size(670, 222)
        Me.dgvFraserwood.TabIndex = 0
        '
        'gbCalgary
        '
        Me.gbCalgary.Controls.Add(Me.dgvCalgary)
        Me.gbCalgary.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbCalgary.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbCalgary.Location = New System.Drawing.Point(3, 507)
        Me.gbCalgary.Name = "gbCalgary"
        Me.gbCalgary.Size = New System.Drawing.Size(676, 248)
        Me.gbCalgary.TabIndex = 2
        Me.gbCalgary.TabStop = False
        Me.gbCalgary.Text = "Calgary Centre"
        '
        'dgvCalgary
        '
        Me.dgvCalgary.AllowUserToAddRows = False
        Me.dgvCalgary.AllowUserToDeleteRows = False
        Me.dgvCalgary.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvCalgary.BackgroundColor = System.Drawing.Color.White
        Me.dgvCalgary.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCalgary.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvCalgary.Location = New System.Drawing.Point(3, 21)
        Me.dgvCalgary.Name = "dgvCalgary"
        Me.dgvCalgary.ReadOnly = True
        Me.dgvCalgary.RowHeadersVisible = False
        Me.dgvCalgary.Size = New System.Drawing.Size(670, 224)
        Me.dgvCalgary.TabIndex = 0
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.TableLayoutTab2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 26)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(1192, 770)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Last 7 Days Inbound"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TableLayoutTab2
        '
        Me.TableLayoutTab2.AutoScroll = True
        Me.TableLayoutTab2.ColumnCount = 1
        Me.TableLayoutTab2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutTab2.Controls.Add(Me.chart7DaysTotal, 0, 0)
        Me.TableLayoutTab2.Controls.Add(Me.chart7DaysLoc, 0, 1)
        Me.TableLayoutTab2.Controls.Add(Me.chart7DaysBldg, 0, 2)
        Me.TableLayoutTab2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutTab2.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutTab2.Name = "TableLayoutTab2"
        Me.TableLayoutTab2.RowCount = 3
        Me.TableLayoutTab2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutTab2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutTab2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutTab2.Size = New System.Drawing.Size(1186, 764)
        Me.TableLayoutTab2.TabIndex = 0
        '
        'chart7DaysTotal
        '
        Me.chart7DaysTotal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chart7DaysTotal.Location = New System.Drawing.Point(3, 3)
        Me.chart7DaysTotal.Name = "chart7DaysTotal"
        Me.chart7DaysTotal.Size = New System.Drawing.Size(1180, 248)
        Me.chart7DaysTotal.TabIndex = 0
        Me.chart7DaysTotal.Text = "chart7DaysTotal"
        '
        'chart7DaysLoc
        '
        Me.chart7DaysLoc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chart7DaysLoc.Location = New System.Drawing.Point(3, 257)
        Me.chart7DaysLoc.Name = "chart7DaysLoc"
        Me.chart7DaysLoc.Size = New System.Drawing.Size(1180, 248)
        Me.chart7DaysLoc.TabIndex = 1
        Me.chart7DaysLoc.Text = "chart7DaysLoc"
        '
        'chart7DaysBldg
        '
        Me.chart7DaysBldg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chart7DaysBldg.Location = New System.Drawing.Point(3, 511)
        Me.chart7DaysBldg.Name = "chart7DaysBldg"
        Me.chart7DaysBldg.Size = New System.Drawing.Size(1180, 250)
        Me.chart7DaysBldg.TabIndex = 2
        Me.chart7DaysBldg.Text = "chart7DaysBldg"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.TableLayoutTab3)
        Me.TabPage3.Location = New System.Drawing.Point(4, 26)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(1192, 770)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Last 5 Months Inbound"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'TableLayoutTab3
        '
        Me.TableLayoutTab3.AutoScroll = True
        Me.TableLayoutTab3.ColumnCount = 1
        Me.TableLayoutTab3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutTab3.Controls.Add(Me.chart5MonthsTotal, 0, 0)
        Me.TableLayoutTab3.Controls.Add(Me.chart5MonthsLoc, 0, 1)
        Me.TableLayoutTab3.Controls.Add(Me.chart5MonthsBldg, 0, 2)
        Me.TableLayoutTab3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutTab3.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutTab3.Name = "TableLayoutTab3"
        Me.TableLayoutTab3.RowCount = 3
        Me.TableLayoutTab3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutTab3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutTab3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutTab3.Size = New System.Drawing.Size(1186, 764)
        Me.TableLayoutTab3.TabIndex = 0
        '
        'chart5MonthsTotal
        '
        Me.chart5MonthsTotal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chart5MonthsTotal.Location = New System.Drawing.Point(3, 3)
        Me.chart5MonthsTotal.Name = "chart5MonthsTotal"
        Me.chart5MonthsTotal.Size = New System.Drawing.Size(1180, 248)
        Me.chart5MonthsTotal.TabIndex = 0
        Me.chart5MonthsTotal.Text = "chart5MonthsTotal"
        '
        'chart5MonthsLoc
        '
        Me.chart5MonthsLoc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chart5MonthsLoc.Location = New System.Drawing.Point(3, 257)
        Me.chart5MonthsLoc.Name = "chart5MonthsLoc"
        Me.chart5MonthsLoc.Size = New System.Drawing.Size(1180, 248)
        Me.chart5MonthsLoc.TabIndex = 1
        Me.chart5MonthsLoc.Text = "chart5MonthsLoc"
        '
        'chart5MonthsBldg
        '
        Me.chart5MonthsBldg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chart5MonthsBldg.Location = New System.Drawing.Point(3, 511)
        Me.chart5MonthsBldg.Name = "chart5MonthsBldg"
        Me.chart5MonthsBldg.Size = New System.Drawing.Size(1180, 250)
        Me.chart5MonthsBldg.TabIndex = 2
        Me.chart5MonthsBldg.Text = "chart5MonthsBldg"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.TableLayoutTab4)
        Me.TabPage4.Location = New System.Drawing.Point(4, 26)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(1192, 770)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Last 5 Months Outbound"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.TableLayoutTab5)
        Me.TabPage5.Location = New System.Drawing.Point(4, 26)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(1192, 770)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Weekly Inbound (Last 3 M)"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'TableLayoutTab5
        '
        Me.TableLayoutTab5.AutoScroll = True
        Me.TableLayoutTab5.ColumnCount = 1
        Me.TableLayoutTab5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutTab5.Controls.Add(Me.chartWeekly3MonthsTotal, 0, 0)
        Me.TableLayoutTab5.Controls.Add(Me.chartWeekly3MonthsLoc, 0, 1)
        Me.TableLayoutTab5.Controls.Add(Me.chartWeekly3MonthsBldg, 0, 2)
        Me.TableLayoutTab5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutTab5.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutTab5.Name = "TableLayoutTab5"
        Me.TableLayoutTab5.RowCount = 3
        Me.TableLayoutTab5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutTab5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutTab5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutTab5.Size = New System.Drawing.Size(1186, 764)
        Me.TableLayoutTab5.TabIndex = 0
        '
        'chartWeekly3MonthsTotal
        '
        Me.chartWeekly3MonthsTotal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chartWeekly3MonthsTotal.Location = New System.Drawing.Point(3, 3)
        Me.chartWeekly3MonthsTotal.Name = "chartWeekly3MonthsTotal"
        Me.chartWeekly3MonthsTotal.Size = New System.Drawing.Size(1180, 248)
        Me.chartWeekly3MonthsTotal.TabIndex = 0
        Me.chartWeekly3MonthsTotal.Text = "chartWeekly3MonthsTotal"
        '
        'chartWeekly3MonthsLoc
        '
        Me.chartWeekly3MonthsLoc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chartWeekly3MonthsLoc.Location = New System.Drawing.Point(3, 257)
        Me.chartWeekly3MonthsLoc.Name = "chartWeekly3MonthsLoc"
        Me.chartWeekly3MonthsLoc.Size = New System.Drawing.Size(1180, 248)
        Me.chartWeekly3MonthsLoc.TabIndex = 1
        Me.chartWeekly3MonthsLoc.Text = "chartWeekly3MonthsLoc"
        '
        'chartWeekly3MonthsBldg
        '
        Me.chartWeekly3MonthsBldg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chartWeekly3MonthsBldg.Location = New System.Drawing.Point(3, 511)
        Me.chartWeekly3MonthsBldg.Name = "chartWeekly3MonthsBldg"
        Me.chartWeekly3MonthsBldg.Size = New System.Drawing.Size(1180, 250)
        Me.chartWeekly3MonthsBldg.TabIndex = 2
        Me.chartWeekly3MonthsBldg.Text = "chartWeekly3MonthsBldg"
        '
        'TableLayoutTab4
        '
        Me.TableLayoutTab4.AutoScroll = True
        Me.TableLayoutTab4.ColumnCount = 1
        Me.TableLayoutTab4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutTab4.Controls.Add(Me.chartOut5MonthsTotal, 0, 0)
        Me.TableLayoutTab4.Controls.Add(Me.chartOut5MonthsLoc, 0, 1)
        Me.TableLayoutTab4.Controls.Add(Me.chartOut5MonthsBldg, 0, 2)
        Me.TableLayoutTab4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutTab4.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutTab4.Name = "TableLayoutTab4"
        Me.TableLayoutTab4.RowCount = 3
        Me.TableLayoutTab4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutTab4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutTab4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutTab4.Size = New System.Drawing.Size(1186, 764)
        Me.TableLayoutTab4.TabIndex = 0
        '
        'chartOut5MonthsTotal
        '
        Me.chartOut5MonthsTotal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chartOut5MonthsTotal.Location = New System.Drawing.Point(3, 3)
        Me.chartOut5MonthsTotal.Name = "chartOut5MonthsTotal"
        Me.chartOut5MonthsTotal.Size = New System.Drawing.Size(1180, 248)
        Me.chartOut5MonthsTotal.TabIndex = 0
        Me.chartOut5MonthsTotal.Text = "chartOut5MonthsTotal"
        '
        'chartOut5MonthsLoc
        '
        Me.chartOut5MonthsLoc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chartOut5MonthsLoc.Location = New System.Drawing.Point(3, 257)
        Me.chartOut5MonthsLoc.Name = "chartOut5MonthsLoc"
        Me.chartOut5MonthsLoc.Size = New System.Drawing.Size(1180, 248)
        Me.chartOut5MonthsLoc.TabIndex = 1
        Me.chartOut5MonthsLoc.Text = "chartOut5MonthsLoc"
        '
        'chartOut5MonthsBldg
        '
        Me.chartOut5MonthsBldg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chartOut5MonthsBldg.Location = New System.Drawing.Point(3, 511)
        Me.chartOut5MonthsBldg.Name = "chartOut5MonthsBldg"
        Me.chartOut5MonthsBldg.Size = New System.Drawing.Size(1180, 250)
        Me.chartOut5MonthsBldg.TabIndex = 2
        Me.chartOut5MonthsBldg.Text = "chartOut5MonthsBldg"
        '
        'frmReportDashboard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1200, 800)
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "frmReportDashboard"
        Me.Text = "Report Dashboard"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TableLayoutMainTab1.ResumeLayout(False)
        Me.TableLayoutLeftTab1.ResumeLayout(False)
        CType(Me.dgvLocSummary, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chartLocDist, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutRightTab1.ResumeLayout(False)
        Me.gbRoy.ResumeLayout(False)
        CType(Me.dgvRoy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbFraserwood.ResumeLayout(False)
        CType(Me.dgvFraserwood, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbCalgary.ResumeLayout(False)
        CType(Me.dgvCalgary, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TableLayoutTab2.ResumeLayout(False)
        CType(Me.chart7DaysTotal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chart7DaysLoc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chart7DaysBldg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.TableLayoutTab3.ResumeLayout(False)
        CType(Me.chart5MonthsTotal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chart5MonthsLoc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chart5MonthsBldg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        Me.TableLayoutTab4.ResumeLayout(False)
        CType(Me.chartOut5MonthsTotal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chartOut5MonthsLoc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chartOut5MonthsBldg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage5.ResumeLayout(False)
        Me.TableLayoutTab5.ResumeLayout(False)
        CType(Me.chartWeekly3MonthsTotal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chartWeekly3MonthsLoc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chartWeekly3MonthsBldg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents TabPage4 As TabPage
    Friend WithEvents TableLayoutMainTab1 As TableLayoutPanel
    Friend WithEvents TableLayoutLeftTab1 As TableLayoutPanel
    Friend WithEvents lblSummaryTitle As Label
    Friend WithEvents dgvLocSummary As DataGridView
    Friend WithEvents chartLocDist As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents TableLayoutRightTab1 As TableLayoutPanel
    Friend WithEvents gbRoy As GroupBox
    Friend WithEvents dgvRoy As DataGridView
    Friend WithEvents gbFraserwood As GroupBox
    Friend WithEvents dgvFraserwood As DataGridView
    Friend WithEvents gbCalgary As GroupBox
    Friend WithEvents dgvCalgary As DataGridView
    Friend WithEvents TableLayoutTab2 As TableLayoutPanel
    Friend WithEvents chart7DaysTotal As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents chart7DaysLoc As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents chart7DaysBldg As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents TableLayoutTab3 As TableLayoutPanel
    Friend WithEvents chart5MonthsTotal As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents chart5MonthsLoc As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents chart5MonthsBldg As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents TableLayoutTab4 As TableLayoutPanel
    Friend WithEvents chartOut5MonthsTotal As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents chartOut5MonthsLoc As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents chartOut5MonthsBldg As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents TabPage5 As TabPage
    Friend WithEvents TableLayoutTab5 As TableLayoutPanel
    Friend WithEvents chartWeekly3MonthsTotal As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents chartWeekly3MonthsLoc As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents chartWeekly3MonthsBldg As System.Windows.Forms.DataVisualization.Charting.Chart
End Class
