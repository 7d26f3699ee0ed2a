<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmLocation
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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.DataGrid1 = New System.Windows.Forms.DataGridView()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.TSTextBox1 = New System.Windows.Forms.ToolStripTextBox()
        Me.REFRESHToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UPDATEToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PRINTToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BYNONUPDATEDToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BYJOBNUMBERToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EXITToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSTextBox2 = New System.Windows.Forms.ToolStripTextBox()
        Me.SHOWALLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BGW1 = New System.ComponentModel.BackgroundWorker()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PBar = New System.Windows.Forms.ProgressBar()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CMSRightClick = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CHECKINVENTORYToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NEWUPDATEToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FORCEUPDATEToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RESTOREToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HISTORYToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SETDIFFEXTToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.TSSLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TSSLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.TopPanel = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.CMSRightClick.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TopPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'DataGrid1
        '
        Me.DataGrid1.AllowUserToAddRows = False
        Me.DataGrid1.AllowUserToDeleteRows = False
        Me.DataGrid1.AllowUserToOrderColumns = True
        Me.DataGrid1.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.DataGrid1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGrid1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DataGrid1.BackgroundColor = System.Drawing.Color.White
        Me.DataGrid1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGrid1.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.DataGrid1.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGrid1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DataGrid1.ColumnHeadersHeight = 35
        Me.DataGrid1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DataGrid1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGrid1.EnableHeadersVisualStyles = False
        Me.DataGrid1.GridColor = System.Drawing.Color.Gainsboro
        Me.DataGrid1.Location = New System.Drawing.Point(0, 87)
        Me.DataGrid1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.DataGrid1.Name = "DataGrid1"
        Me.DataGrid1.ReadOnly = True
        Me.DataGrid1.RowHeadersVisible = False
        Me.DataGrid1.RowTemplate.Height = 30
        Me.DataGrid1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGrid1.Size = New System.Drawing.Size(1200, 610)
        Me.DataGrid1.TabIndex = 0
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.Color.White
        Me.MenuStrip1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSTextBox1, Me.REFRESHToolStripMenuItem, Me.UPDATEToolStripMenuItem, Me.PRINTToolStripMenuItem, Me.EXITToolStripMenuItem, Me.TSTextBox2, Me.SHOWALLToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(9, 3, 0, 3)
        Me.MenuStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.MenuStrip1.Size = New System.Drawing.Size(1200, 33)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'TSTextBox1
        '
        Me.TSTextBox1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TSTextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TSTextBox1.Name = "TSTextBox1"
        Me.TSTextBox1.Size = New System.Drawing.Size(148, 27)
        Me.TSTextBox1.Text = "DATE"
        '
        'REFRESHToolStripMenuItem
        '
        Me.REFRESHToolStripMenuItem.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.REFRESHToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.REFRESHToolStripMenuItem.Name = "REFRESHToolStripMenuItem"
        Me.REFRESHToolStripMenuItem.Size = New System.Drawing.Size(93, 27)
        Me.REFRESHToolStripMenuItem.Text = "REFRESH"
        '
        'UPDATEToolStripMenuItem
        '
        Me.UPDATEToolStripMenuItem.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UPDATEToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.UPDATEToolStripMenuItem.Name = "UPDATEToolStripMenuItem"
        Me.UPDATEToolStripMenuItem.Size = New System.Drawing.Size(84, 27)
        Me.UPDATEToolStripMenuItem.Text = "UPDATE"
        '
        'PRINTToolStripMenuItem
        '
        Me.PRINTToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BYNONUPDATEDToolStripMenuItem, Me.BYJOBNUMBERToolStripMenuItem})
        Me.PRINTToolStripMenuItem.Name = "PRINTToolStripMenuItem"
        Me.PRINTToolStripMenuItem.Size = New System.Drawing.Size(69, 27)
        Me.PRINTToolStripMenuItem.Text = "PRINT"
        '
        'BYNONUPDATEDToolStripMenuItem
        '
        Me.BYNONUPDATEDToolStripMenuItem.Name = "BYNONUPDATEDToolStripMenuItem"
        Me.BYNONUPDATEDToolStripMenuItem.Size = New System.Drawing.Size(227, 28)
        Me.BYNONUPDATEDToolStripMenuItem.Text = "BY NON UPDATED"
        '
        'BYJOBNUMBERToolStripMenuItem
        '
        Me.BYJOBNUMBERToolStripMenuItem.Name = "BYJOBNUMBERToolStripMenuItem"
        Me.BYJOBNUMBERToolStripMenuItem.Size = New System.Drawing.Size(227, 28)
        Me.BYJOBNUMBERToolStripMenuItem.Text = "BY JOB NUMBER"
        '
        'EXITToolStripMenuItem
        '
        Me.EXITToolStripMenuItem.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.EXITToolStripMenuItem.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EXITToolStripMenuItem.ForeColor = System.Drawing.Color.Red
        Me.EXITToolStripMenuItem.Name = "EXITToolStripMenuItem"
        Me.EXITToolStripMenuItem.Size = New System.Drawing.Size(56, 27)
        Me.EXITToolStripMenuItem.Text = "EXIT"
        '
        'TSTextBox2
        '
        Me.TSTextBox2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TSTextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TSTextBox2.Name = "TSTextBox2"
        Me.TSTextBox2.Size = New System.Drawing.Size(148, 27)
        Me.TSTextBox2.Text = "LOT SEARCH"
        '
        'SHOWALLToolStripMenuItem
        '
        Me.SHOWALLToolStripMenuItem.Name = "SHOWALLToolStripMenuItem"
        Me.SHOWALLToolStripMenuItem.Size = New System.Drawing.Size(104, 27)
        Me.SHOWALLToolStripMenuItem.Text = "SHOW ALL"
        '
        'BGW1
        '
        Me.BGW1.WorkerReportsProgress = True
        '
        'Panel1
        '
        Me.Panel1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.PBar)
        Me.Panel1.Location = New System.Drawing.Point(404, 253)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(393, 150)
        Me.Panel1.TabIndex = 5
        Me.Panel1.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(21, 26)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(118, 25)
        Me.Label1.TabIndex = 30
        Me.Label1.Text = "Processing..."
        '
        'PBar
        '
        Me.PBar.Location = New System.Drawing.Point(25, 68)
        Me.PBar.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.PBar.MarqueeAnimationSpeed = 25
        Me.PBar.Name = "PBar"
        Me.PBar.Size = New System.Drawing.Size(342, 35)
        Me.PBar.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.PBar.TabIndex = 29
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(623, 14)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(563, 26)
        Me.Label2.TabIndex = 31
        Me.Label2.Text = "Ready"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CMSRightClick
        '
        Me.CMSRightClick.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CMSRightClick.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.CMSRightClick.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CHECKINVENTORYToolStripMenuItem, Me.NEWUPDATEToolStripMenuItem, Me.FORCEUPDATEToolStripMenuItem, Me.RESTOREToolStripMenuItem, Me.HISTORYToolStripMenuItem, Me.SETDIFFEXTToolStripMenuItem, Me.TSMDelete})
        Me.CMSRightClick.Name = "CMSRightClick"
        Me.CMSRightClick.Size = New System.Drawing.Size(207, 172)
        '
        'CHECKINVENTORYToolStripMenuItem
        '
        Me.CHECKINVENTORYToolStripMenuItem.Name = "CHECKINVENTORYToolStripMenuItem"
        Me.CHECKINVENTORYToolStripMenuItem.Size = New System.Drawing.Size(206, 24)
        Me.CHECKINVENTORYToolStripMenuItem.Text = "CHECK INVENTORY"
        '
        'NEWUPDATEToolStripMenuItem
        '
        Me.NEWUPDATEToolStripMenuItem.Name = "NEWUPDATEToolStripMenuItem"
        Me.NEWUPDATEToolStripMenuItem.Size = New System.Drawing.Size(206, 24)
        Me.NEWUPDATEToolStripMenuItem.Text = "SET AS UPDATE"
        '
        'FORCEUPDATEToolStripMenuItem
        '
        Me.FORCEUPDATEToolStripMenuItem.Name = "FORCEUPDATEToolStripMenuItem"
        Me.FORCEUPDATEToolStripMenuItem.Size = New System.Drawing.Size(206, 24)
        Me.FORCEUPDATEToolStripMenuItem.Text = "FORCE UPDATE"
        '
        'RESTOREToolStripMenuItem
        '
        Me.RESTOREToolStripMenuItem.Name = "RESTOREToolStripMenuItem"
        Me.RESTOREToolStripMenuItem.Size = New System.Drawing.Size(206, 24)
        Me.RESTOREToolStripMenuItem.Text = "RESTORE"
        '
        'HISTORYToolStripMenuItem
        '
        Me.HISTORYToolStripMenuItem.Name = "HISTORYToolStripMenuItem"
        Me.HISTORYToolStripMenuItem.Size = New System.Drawing.Size(206, 24)
        Me.HISTORYToolStripMenuItem.Text = "HISTORY"
        '
        'SETDIFFEXTToolStripMenuItem
        '
        Me.SETDIFFEXTToolStripMenuItem.Name = "SETDIFFEXTToolStripMenuItem"
        Me.SETDIFFEXTToolStripMenuItem.Size = New System.Drawing.Size(206, 24)
        Me.SETDIFFEXTToolStripMenuItem.Text = "SET DIFF EXT"
        '
        'TSMDelete
        '
        Me.TSMDelete.ForeColor = System.Drawing.Color.Red
        Me.TSMDelete.Name = "TSMDelete"
        Me.TSMDelete.Size = New System.Drawing.Size(206, 24)
        Me.TSMDelete.Text = "DELETE"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.BackColor = System.Drawing.Color.White
        Me.StatusStrip1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.StatusStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSSLabel1, Me.TSSLabel2})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 697)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(2, 0, 21, 0)
        Me.StatusStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.StatusStrip1.Size = New System.Drawing.Size(1200, 25)
        Me.StatusStrip1.TabIndex = 6
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'TSSLabel1
        '
        Me.TSSLabel1.ForeColor = System.Drawing.Color.DimGray
        Me.TSSLabel1.Name = "TSSLabel1"
        Me.TSSLabel1.Size = New System.Drawing.Size(50, 20)
        Me.TSSLabel1.Text = "Ready"
        '
        'TSSLabel2
        '
        Me.TSSLabel2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TSSLabel2.Name = "TSSLabel2"
        Me.TSSLabel2.Size = New System.Drawing.Size(0, 20)
        '
        'Panel2
        '
        Me.Panel2.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.DataGridView1)
        Me.Panel2.Location = New System.Drawing.Point(450, 163)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel2.Size = New System.Drawing.Size(738, 380)
        Me.Panel2.TabIndex = 7
        Me.Panel2.Visible = False
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridView1.BackgroundColor = System.Drawing.Color.White
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridView1.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.DataGridView1.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridView1.ColumnHeadersHeight = 30
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.EnableHeadersVisualStyles = False
        Me.DataGridView1.Location = New System.Drawing.Point(5, 5)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowTemplate.Height = 28
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(726, 368)
        Me.DataGridView1.TabIndex = 0
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.CalendarFont = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker1.Location = New System.Drawing.Point(95, 14)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(146, 29)
        Me.DateTimePicker1.TabIndex = 8
        '
        'TopPanel
        '
        Me.TopPanel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TopPanel.Controls.Add(Me.Button1)
        Me.TopPanel.Controls.Add(Me.Label3)
        Me.TopPanel.Controls.Add(Me.DateTimePicker1)
        Me.TopPanel.Controls.Add(Me.Label2)
        Me.TopPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopPanel.Location = New System.Drawing.Point(0, 33)
        Me.TopPanel.Name = "TopPanel"
        Me.TopPanel.Size = New System.Drawing.Size(1200, 54)
        Me.TopPanel.TabIndex = 9
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.DimGray
        Me.Label3.Location = New System.Drawing.Point(12, 18)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(97, 23)
        Me.Label3.TabIndex = 32
        Me.Label3.Text = "Filter Date :"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(431, 19)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 33
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'frmLocation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 21.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(1200, 722)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.DataGrid1)
        Me.Controls.Add(Me.TopPanel)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Name = "frmLocation"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Location Management"
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.CMSRightClick.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TopPanel.ResumeLayout(False)
        Me.TopPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents DataGrid1 As DataGridView
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents UPDATEToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EXITToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents REFRESHToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PRINTToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents BGW1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents Panel1 As Panel
    Friend WithEvents PBar As ProgressBar
    Friend WithEvents Label1 As Label
    Friend WithEvents TSTextBox1 As ToolStripTextBox
    Friend WithEvents BYNONUPDATEDToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents BYJOBNUMBERToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CMSRightClick As ContextMenuStrip
    Friend WithEvents TSMDelete As ToolStripMenuItem
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents TSSLabel1 As ToolStripStatusLabel
    Friend WithEvents TSTextBox2 As ToolStripTextBox
    Friend WithEvents SHOWALLToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents NEWUPDATEToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CHECKINVENTORYToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents FORCEUPDATEToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents HISTORYToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Panel2 As Panel
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents TSSLabel2 As ToolStripStatusLabel
    Friend WithEvents RESTOREToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DateTimePicker1 As DateTimePicker
    Friend WithEvents SETDIFFEXTToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Label2 As Label
    Friend WithEvents TopPanel As Panel
    Friend WithEvents Label3 As Label
    Friend WithEvents Button1 As Button
End Class
