<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAgeing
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
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.dtpfromDate = New System.Windows.Forms.DateTimePicker()
        Me.dtpfromDateHost = New System.Windows.Forms.ToolStripControlHost(Me.dtpfromDate)
        Me.tsCboOwner = New System.Windows.Forms.ToolStripComboBox()
        Me.REFRESHToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EXITToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsLblTotalPallets = New System.Windows.Forms.ToolStripLabel()
        Me.tsCboDays = New System.Windows.Forms.ToolStripComboBox()
        Me.NEWSEARCHToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CrystalReportViewer1 = New CrystalDecisions.Windows.Forms.CrystalReportViewer()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(0, 37)
        Me.DataGridView1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.Size = New System.Drawing.Size(1516, 763)
        Me.DataGridView1.TabIndex = 3
        '
        'MenuStrip1
        '
        Me.MenuStrip1.AllowMerge = False
        Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.dtpfromDateHost, Me.tsCboOwner, Me.REFRESHToolStripMenuItem, Me.EXITToolStripMenuItem, Me.tsCboDays, Me.NEWSEARCHToolStripMenuItem, Me.tsLblTotalPallets})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(9, 3, 0, 3)
        Me.MenuStrip1.Size = New System.Drawing.Size(1516, 37)
        Me.MenuStrip1.TabIndex = 2
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'dtpfromDate
        '
        Me.dtpfromDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpfromDate.Name = "dtpfromDate"
        Me.dtpfromDate.Size = New System.Drawing.Size(120, 26)
        '
        'dtpfromDateHost
        '
        Me.dtpfromDateHost.Name = "dtpfromDateHost"
        Me.dtpfromDateHost.Size = New System.Drawing.Size(120, 31)
        '
        'tsCboOwner
        '
        Me.tsCboOwner.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tsCboOwner.Name = "tsCboOwner"
        Me.tsCboOwner.Size = New System.Drawing.Size(148, 31)
        '
        'REFRESHToolStripMenuItem
        '
        Me.REFRESHToolStripMenuItem.Name = "REFRESHToolStripMenuItem"
        Me.REFRESHToolStripMenuItem.Size = New System.Drawing.Size(96, 31)
        Me.REFRESHToolStripMenuItem.Text = "REFRESH"
        '
        'EXITToolStripMenuItem
        '
        Me.EXITToolStripMenuItem.Name = "EXITToolStripMenuItem"
        Me.EXITToolStripMenuItem.Size = New System.Drawing.Size(58, 31)
        Me.EXITToolStripMenuItem.Text = "EXIT"
        '
        'tsLblTotalPallets
        '
        Me.tsLblTotalPallets.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsLblTotalPallets.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsLblTotalPallets.ForeColor = System.Drawing.Color.Blue
        Me.tsLblTotalPallets.Margin = New System.Windows.Forms.Padding(0, 1, 20, 2)
        Me.tsLblTotalPallets.Name = "tsLblTotalPallets"
        Me.tsLblTotalPallets.Size = New System.Drawing.Size(120, 31)
        Me.tsLblTotalPallets.Text = "Total Pallets: 0"
        '
        'tsCboDays
        '
        Me.tsCboDays.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tsCboDays.Items.AddRange(New Object() {"All", "> 7 Days", "> 14 Days", "> 21 Days", "> 30 Days"})
        Me.tsCboDays.Name = "tsCboDays"
        Me.tsCboDays.Size = New System.Drawing.Size(121, 31)
        '
        'NEWSEARCHToolStripMenuItem
        '
        Me.NEWSEARCHToolStripMenuItem.Name = "NEWSEARCHToolStripMenuItem"
        Me.NEWSEARCHToolStripMenuItem.Size = New System.Drawing.Size(134, 31)
        Me.NEWSEARCHToolStripMenuItem.Text = "NEW SEARCH"
        '
        'CrystalReportViewer1
        '
        Me.CrystalReportViewer1.ActiveViewIndex = -1
        Me.CrystalReportViewer1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CrystalReportViewer1.Cursor = System.Windows.Forms.Cursors.Default
        Me.CrystalReportViewer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CrystalReportViewer1.Location = New System.Drawing.Point(0, 0)
        Me.CrystalReportViewer1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.CrystalReportViewer1.Name = "CrystalReportViewer1"
        Me.CrystalReportViewer1.Size = New System.Drawing.Size(1516, 800)
        Me.CrystalReportViewer1.TabIndex = 4
        Me.CrystalReportViewer1.ToolPanelWidth = 300
        '
        'frmAgeing
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1516, 800)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.CrystalReportViewer1)
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Name = "frmAgeing"
        Me.Text = "frmShipList"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents REFRESHToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EXITToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents tsCboOwner As ToolStripComboBox
    Friend WithEvents CrystalReportViewer1 As CrystalDecisions.Windows.Forms.CrystalReportViewer
    Friend WithEvents NEWSEARCHToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents tsCboDays As ToolStripComboBox
    Friend WithEvents tsLblTotalPallets As ToolStripLabel
    Friend WithEvents dtpfromDate As DateTimePicker
    Friend WithEvents dtpfromDateHost As ToolStripControlHost
End Class
