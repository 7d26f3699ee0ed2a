<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStorageAnalysis
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStorageAnalysis))
        Me.tpFolders = New System.Windows.Forms.TabPage()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.lvAnalysis = New System.Windows.Forms.ListView()
        Me.ColPath = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColSize = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColCount = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColOrigSize = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColSavings = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColLastMod = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btnAnalyze = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnCompress50 = New System.Windows.Forms.Button()
        Me.btnCompress25 = New System.Windows.Forms.Button()
        Me.btnCompressSelected = New System.Windows.Forms.Button()
        Me.tpFolders.SuspendLayout()
        Me.SuspendLayout()
        '
        'tpFolders
        '
        Me.tpFolders.BackColor = System.Drawing.Color.GhostWhite
        Me.tpFolders.Controls.Add(Me.lblStatus)
        Me.tpFolders.Controls.Add(Me.Button1)
        Me.tpFolders.Controls.Add(Me.lvAnalysis)
        Me.tpFolders.Controls.Add(Me.btnAnalyze)
        Me.tpFolders.Controls.Add(Me.Label1)
        Me.tpFolders.Location = New System.Drawing.Point(4, 31)
        Me.tpFolders.Name = "tpFolders"
        Me.tpFolders.Padding = New System.Windows.Forms.Padding(10)
        Me.tpFolders.Size = New System.Drawing.Size(686, 354)
        Me.tpFolders.TabIndex = 1
        Me.tpFolders.Text = "Folder Analysis"
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(108, 324)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(34, 17)
        Me.lblStatus.TabIndex = 4
        Me.lblStatus.Text = "Idle"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(13, 318)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(89, 29)
        Me.Button1.TabIndex = 3
        Me.Button1.Text = "Cancel"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'lvAnalysis
        '
        Me.lvAnalysis.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColPath, Me.ColSize, Me.ColCount, Me.ColOrigSize, Me.ColSavings, Me.ColLastMod})
        Me.lvAnalysis.Location = New System.Drawing.Point(10, 45)
        Me.lvAnalysis.Name = "lvAnalysis"
        Me.lvAnalysis.Size = New System.Drawing.Size(660, 263)
        Me.lvAnalysis.TabIndex = 2
        Me.lvAnalysis.UseCompatibleStateImageBehavior = False
        Me.lvAnalysis.View = System.Windows.Forms.View.Details
        '
        'ColPath
        '
        Me.ColPath.Text = "Storage Path (Directory > File)"
        Me.ColPath.Width = 374
        '
        'ColSize
        '
        Me.ColSize.Text = "Size"
        Me.ColSize.Width = 80
        '
        'ColCount
        '
        Me.ColCount.Text = "Items"
        Me.ColCount.Width = 60
        '
        'ColOrigSize
        '
        Me.ColOrigSize.Text = "Orig. Size"
        Me.ColOrigSize.Width = 80
        '
        'ColSavings
        '
        Me.ColSavings.Text = "Savings"
        Me.ColSavings.Width = 70
        '
        'ColLastMod
        '
        Me.ColLastMod.Text = "Last Modified"
        Me.ColLastMod.Width = 120
        '
        'btnAnalyze
        '
        Me.btnAnalyze.FlatAppearance.BorderSize = 0
        Me.btnAnalyze.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAnalyze.ImageList = Me.ImageList1
        Me.btnAnalyze.Location = New System.Drawing.Point(228, 13)
        Me.btnAnalyze.Name = "btnAnalyze"
        Me.btnAnalyze.Size = New System.Drawing.Size(111, 26)
        Me.btnAnalyze.TabIndex = 1
        Me.btnAnalyze.Text = "Analyze"
        Me.btnAnalyze.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAnalyze.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnAnalyze.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(208, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Showing what is taking space in Azure"
        '
        'ImageList1
        '
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(4, 3)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(92, 22)
        Me.btnDelete.TabIndex = 2
        Me.btnDelete.Text = "Delete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnCompress50
        '
        Me.btnCompress50.Location = New System.Drawing.Point(100, 3)
        Me.btnCompress50.Name = "btnCompress50"
        Me.btnCompress50.Size = New System.Drawing.Size(92, 22)
        Me.btnCompress50.TabIndex = 3
        Me.btnCompress50.Text = "Compress 50%"
        Me.btnCompress50.UseVisualStyleBackColor = True
        '
        'btnCompress25
        '
        Me.btnCompress25.Location = New System.Drawing.Point(198, 3)
        Me.btnCompress25.Name = "btnCompress25"
        Me.btnCompress25.Size = New System.Drawing.Size(92, 22)
        Me.btnCompress25.TabIndex = 4
        Me.btnCompress25.Text = "Compress 25%"
        Me.btnCompress25.UseVisualStyleBackColor = True
        '
        'btnCompressSelected
        '
        Me.btnCompressSelected.Location = New System.Drawing.Point(296, 3)
        Me.btnCompressSelected.Name = "btnCompressSelected"
        Me.btnCompressSelected.Size = New System.Drawing.Size(145, 22)
        Me.btnCompressSelected.TabIndex = 5
        Me.btnCompressSelected.Text = "Compress Selected"
        Me.btnCompressSelected.UseVisualStyleBackColor = True
        '
        'frmStorageAnalysis
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(694, 389)
        Me.Controls.Add(Me.btnCompressSelected)
        Me.Controls.Add(Me.btnCompress25)
        Me.Controls.Add(Me.btnCompress50)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.tpFolders)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MinimizeBox = False
        Me.Name = "frmStorageAnalysis"
        Me.ShowInTaskbar = False
        Me.Text = "Storage Usage Analysis"
        Me.TopMost = True
        Me.tpFolders.ResumeLayout(False)
        Me.tpFolders.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tpFolders As TabPage
    Friend WithEvents lblStatus As Label
    Friend WithEvents Button1 As Button
    Friend WithEvents lvAnalysis As ListView
    Friend WithEvents ColPath As ColumnHeader
    Friend WithEvents ColSize As ColumnHeader
    Friend WithEvents ColCount As ColumnHeader
    Friend WithEvents btnAnalyze As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents btnDelete As Button
    Friend WithEvents btnCompress50 As Button
    Friend WithEvents btnCompress25 As Button
    Friend WithEvents btnCompressSelected As Button
    Friend WithEvents ColOrigSize As ColumnHeader
    Friend WithEvents ColSavings As ColumnHeader
    Friend WithEvents ColLastMod As ColumnHeader
End Class
