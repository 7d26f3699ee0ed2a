<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInboundSimulator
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

    '참고: 다음 프로시저는 Windows Form 디자이너에 필요합니다.
    '수정하려면 Windows Form 디자이너를 사용하십시오.
    '코드 편집기를 사용하여 수정하지 마십시오.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PanelHeader = New System.Windows.Forms.Panel()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblDesc = New System.Windows.Forms.Label()
        Me.PanelDropZone = New System.Windows.Forms.Panel()
        Me.lblDropText = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tabInbound = New System.Windows.Forms.TabPage()
        Me.dgvInbound = New System.Windows.Forms.DataGridView()
        Me.btnOpenExcel = New System.Windows.Forms.Button()
        Me.tabCheckList = New System.Windows.Forms.TabPage()
        Me.dgvCheckList = New System.Windows.Forms.DataGridView()
        Me.tabExcelMapping = New System.Windows.Forms.TabPage()
        Me.dgvExcelMapping = New System.Windows.Forms.DataGridView()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.PanelHeader.SuspendLayout()
        Me.PanelDropZone.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tabInbound.SuspendLayout()
        CType(Me.dgvInbound, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabCheckList.SuspendLayout()
        CType(Me.dgvCheckList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabExcelMapping.SuspendLayout()
        CType(Me.dgvExcelMapping, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelHeader
        '
        Me.PanelHeader.BackColor = System.Drawing.Color.FromArgb(CType(CType(41, Byte), Integer), CType(CType(57, Byte), Integer), CType(CType(85, Byte), Integer))
        Me.PanelHeader.Controls.Add(Me.lblTitle)
        Me.PanelHeader.Controls.Add(Me.lblDesc)
        Me.PanelHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelHeader.Location = New System.Drawing.Point(0, 0)
        Me.PanelHeader.Name = "PanelHeader"
        Me.PanelHeader.Size = New System.Drawing.Size(1100, 75)
        Me.PanelHeader.TabIndex = 0
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Segoe UI", 16.0!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.ForeColor = System.Drawing.Color.White
        Me.lblTitle.Location = New System.Drawing.Point(15, 10)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(460, 37)
        Me.lblTitle.Text = "INBOUND PRE-ENTRY SIMULATOR"
        '
        'lblDesc
        '
        Me.lblDesc.AutoSize = True
        Me.lblDesc.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic)
        Me.lblDesc.ForeColor = System.Drawing.Color.LightGray
        Me.lblDesc.Location = New System.Drawing.Point(18, 47)
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.Size = New System.Drawing.Size(810, 20)
        Me.lblDesc.Text = "※ This is a Simulation Mode. Data will NOT be written to the database or template" & _
    " files. Dry-run calculations only."
        '
        'PanelDropZone
        '
        Me.PanelDropZone.AllowDrop = True
        Me.PanelDropZone.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PanelDropZone.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelDropZone.Controls.Add(Me.lblDropText)
        Me.PanelDropZone.Location = New System.Drawing.Point(12, 87)
        Me.PanelDropZone.Name = "PanelDropZone"
        Me.PanelDropZone.Size = New System.Drawing.Size(1076, 80)
        Me.PanelDropZone.TabIndex = 1
        '
        'lblDropText
        '
        Me.lblDropText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDropText.Font = New System.Drawing.Font("Segoe UI", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblDropText.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(110, Byte), Integer), CType(CType(180, Byte), Integer))
        Me.lblDropText.Location = New System.Drawing.Point(0, 0)
        Me.lblDropText.Name = "lblDropText"
        Me.lblDropText.Size = New System.Drawing.Size(1074, 78)
        Me.lblDropText.Text = "DRAG & DROP EXCEL FILE HERE TO START SIMULATION"
        Me.lblDropText.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tabInbound)
        Me.TabControl1.Controls.Add(Me.tabCheckList)
        Me.TabControl1.Controls.Add(Me.tabExcelMapping)
        Me.TabControl1.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.TabControl1.Location = New System.Drawing.Point(12, 178)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1076, 450)
        Me.TabControl1.TabIndex = 2
        '
        'tabInbound
        '
        Me.tabInbound.Controls.Add(Me.dgvInbound)
        Me.tabInbound.Controls.Add(Me.btnOpenExcel)
        Me.tabInbound.Location = New System.Drawing.Point(4, 30)
        Me.tabInbound.Name = "tabInbound"
        Me.tabInbound.Padding = New System.Windows.Forms.Padding(3)
        Me.tabInbound.Size = New System.Drawing.Size(1068, 416)
        Me.tabInbound.TabIndex = 0
        Me.tabInbound.Text = "Inbound Header"
        Me.tabInbound.UseVisualStyleBackColor = True
        '
        'dgvInbound
        '
        Me.dgvInbound.AllowUserToAddRows = False
        Me.dgvInbound.AllowUserToDeleteRows = False
        Me.dgvInbound.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgvInbound.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvInbound.BackgroundColor = System.Drawing.Color.White
        Me.dgvInbound.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvInbound.Location = New System.Drawing.Point(3, 3)
        Me.dgvInbound.Name = "dgvInbound"
        Me.dgvInbound.ReadOnly = True
        Me.dgvInbound.RowHeadersVisible = False
        Me.dgvInbound.Size = New System.Drawing.Size(1062, 360)
        Me.dgvInbound.TabIndex = 0
        '
        'btnOpenExcel
        '
        Me.btnOpenExcel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOpenExcel.BackColor = System.Drawing.Color.FromArgb(CType(CType(46, Byte), Integer), CType(CType(139, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btnOpenExcel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOpenExcel.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Bold)
        Me.btnOpenExcel.ForeColor = System.Drawing.Color.White
        Me.btnOpenExcel.Location = New System.Drawing.Point(809, 372)
        Me.btnOpenExcel.Name = "btnOpenExcel"
        Me.btnOpenExcel.Size = New System.Drawing.Size(250, 38)
        Me.btnOpenExcel.TabIndex = 1
        Me.btnOpenExcel.Text = "OPEN SIMULATED EXCEL FILE"
        Me.btnOpenExcel.UseVisualStyleBackColor = False
        '
        'tabCheckList
        '
        Me.tabCheckList.Controls.Add(Me.dgvCheckList)
        Me.tabCheckList.Location = New System.Drawing.Point(4, 30)
        Me.tabCheckList.Name = "tabCheckList"
        Me.tabCheckList.Padding = New System.Windows.Forms.Padding(3)
        Me.tabCheckList.Size = New System.Drawing.Size(1068, 416)
        Me.tabCheckList.TabIndex = 1
        Me.tabCheckList.Text = "CheckList Items"
        Me.tabCheckList.UseVisualStyleBackColor = True
        '
        'dgvCheckList
        '
        Me.dgvCheckList.AllowUserToAddRows = False
        Me.dgvCheckList.AllowUserToDeleteRows = False
        Me.dgvCheckList.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvCheckList.BackgroundColor = System.Drawing.Color.White
        Me.dgvCheckList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCheckList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvCheckList.Location = New System.Drawing.Point(3, 3)
        Me.dgvCheckList.Name = "dgvCheckList"
        Me.dgvCheckList.ReadOnly = True
        Me.dgvCheckList.RowHeadersVisible = False
        Me.dgvCheckList.Size = New System.Drawing.Size(1062, 410)
        Me.dgvCheckList.TabIndex = 0
        '
        'tabExcelMapping
        '
        Me.tabExcelMapping.Controls.Add(Me.dgvExcelMapping)
        Me.tabExcelMapping.Location = New System.Drawing.Point(4, 30)
        Me.tabExcelMapping.Name = "tabExcelMapping"
        Me.tabExcelMapping.Padding = New System.Windows.Forms.Padding(3)
        Me.tabExcelMapping.Size = New System.Drawing.Size(1068, 416)
        Me.tabExcelMapping.TabIndex = 2
        Me.tabExcelMapping.Text = "Excel Update Mapping"
        Me.tabExcelMapping.UseVisualStyleBackColor = True
        '
        'dgvExcelMapping
        '
        Me.dgvExcelMapping.AllowUserToAddRows = False
        Me.dgvExcelMapping.AllowUserToDeleteRows = False
        Me.dgvExcelMapping.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvExcelMapping.BackgroundColor = System.Drawing.Color.White
        Me.dgvExcelMapping.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvExcelMapping.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvExcelMapping.Location = New System.Drawing.Point(3, 3)
        Me.dgvExcelMapping.Name = "dgvExcelMapping"
        Me.dgvExcelMapping.ReadOnly = True
        Me.dgvExcelMapping.RowHeadersVisible = False
        Me.dgvExcelMapping.Size = New System.Drawing.Size(1062, 410)
        Me.dgvExcelMapping.TabIndex = 0
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnClose.ForeColor = System.Drawing.Color.White
        Me.btnClose.Location = New System.Drawing.Point(968, 638)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(120, 38)
        Me.btnClose.TabIndex = 3
        Me.btnClose.Text = "CLOSE"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Bold)
        Me.lblStatus.ForeColor = System.Drawing.Color.DarkSlateGray
        Me.lblStatus.Location = New System.Drawing.Point(16, 646)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(252, 21)
        Me.lblStatus.Text = "Status: Waiting for Excel file drop..."
        '
        'frmInboundSimulator
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1100, 688)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.PanelDropZone)
        Me.Controls.Add(Me.PanelHeader)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmInboundSimulator"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Inbound Pre-Entry dry run Simulator"
        Me.PanelHeader.ResumeLayout(False)
        Me.PanelHeader.PerformLayout()
        Me.PanelDropZone.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.tabInbound.ResumeLayout(False)
        CType(Me.dgvInbound, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabCheckList.ResumeLayout(False)
        CType(Me.dgvCheckList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabExcelMapping.ResumeLayout(False)
        CType(Me.dgvExcelMapping, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PanelHeader As Panel
    Friend WithEvents lblTitle As Label
    Friend WithEvents lblDesc As Label
    Friend WithEvents PanelDropZone As Panel
    Friend WithEvents lblDropText As Label
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents tabInbound As TabPage
    Friend WithEvents dgvInbound As DataGridView
    Friend WithEvents tabCheckList As TabPage
    Friend WithEvents dgvCheckList As DataGridView
    Friend WithEvents tabExcelMapping As TabPage
    Friend WithEvents dgvExcelMapping As DataGridView
    Friend WithEvents btnClose As Button
    Friend WithEvents lblStatus As Label
    Friend WithEvents btnOpenExcel As Button
End Class
