<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStorageCleanup
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dtpCutoff = New System.Windows.Forms.DateTimePicker()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.grpSearchCriteria = New System.Windows.Forms.GroupBox()
        Me.grpResults = New System.Windows.Forms.GroupBox()
        Me.lblTotalSize = New System.Windows.Forms.Label()
        Me.chkBackup = New System.Windows.Forms.CheckBox()
        Me.lvFiles = New System.Windows.Forms.ListView()
        Me.colFilePath = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colFileSize = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colFileDate = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.BtnDownload = New System.Windows.Forms.Button()
        Me.btnBulkDelete = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.pgBar = New System.Windows.Forms.ProgressBar()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.grpSearchCriteria.SuspendLayout()
        Me.grpResults.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(160, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Show files older than:"
        '
        'dtpCutoff
        '
        Me.dtpCutoff.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpCutoff.Location = New System.Drawing.Point(171, 21)
        Me.dtpCutoff.Name = "dtpCutoff"
        Me.dtpCutoff.Size = New System.Drawing.Size(101, 27)
        Me.dtpCutoff.TabIndex = 1
        '
        'btnSearch
        '
        Me.btnSearch.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSearch.Location = New System.Drawing.Point(295, 17)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(86, 37)
        Me.btnSearch.TabIndex = 2
        Me.btnSearch.Text = "Search"
        Me.btnSearch.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(646, 539)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(111, 34)
        Me.btnClose.TabIndex = 4
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'grpSearchCriteria
        '
        Me.grpSearchCriteria.Controls.Add(Me.Label1)
        Me.grpSearchCriteria.Controls.Add(Me.btnSearch)
        Me.grpSearchCriteria.Controls.Add(Me.dtpCutoff)
        Me.grpSearchCriteria.Location = New System.Drawing.Point(9, 3)
        Me.grpSearchCriteria.Name = "grpSearchCriteria"
        Me.grpSearchCriteria.Size = New System.Drawing.Size(399, 71)
        Me.grpSearchCriteria.TabIndex = 35
        Me.grpSearchCriteria.TabStop = False
        Me.grpSearchCriteria.Text = "Search Criteria:"
        '
        'grpResults
        '
        Me.grpResults.Controls.Add(Me.lblTotalSize)
        Me.grpResults.Controls.Add(Me.chkBackup)
        Me.grpResults.Controls.Add(Me.lvFiles)
        Me.grpResults.Controls.Add(Me.BtnDownload)
        Me.grpResults.Controls.Add(Me.btnBulkDelete)
        Me.grpResults.Controls.Add(Me.Label4)
        Me.grpResults.Controls.Add(Me.lblStatus)
        Me.grpResults.Controls.Add(Me.pgBar)
        Me.grpResults.Location = New System.Drawing.Point(13, 81)
        Me.grpResults.Name = "grpResults"
        Me.grpResults.Size = New System.Drawing.Size(744, 446)
        Me.grpResults.TabIndex = 36
        Me.grpResults.TabStop = False
        Me.grpResults.Text = "Files Marked for Deletion:"
        '
        'lblTotalSize
        '
        Me.lblTotalSize.AutoSize = True
        Me.lblTotalSize.Location = New System.Drawing.Point(11, 25)
        Me.lblTotalSize.Name = "lblTotalSize"
        Me.lblTotalSize.Size = New System.Drawing.Size(137, 20)
        Me.lblTotalSize.TabIndex = 13
        Me.lblTotalSize.Text = "Found 0 files (0 B)"
        '
        'chkBackup
        '
        Me.chkBackup.AutoSize = True
        Me.chkBackup.Checked = True
        Me.chkBackup.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBackup.Location = New System.Drawing.Point(64, 385)
        Me.chkBackup.Name = "chkBackup"
        Me.chkBackup.Size = New System.Drawing.Size(347, 24)
        Me.chkBackup.TabIndex = 11
        Me.chkBackup.Text = "Download selected files before deleting (Backup)"
        Me.chkBackup.UseVisualStyleBackColor = True
        '
        'lvFiles
        '
        Me.lvFiles.CheckBoxes = True
        Me.lvFiles.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colFilePath, Me.colFileSize, Me.colFileDate})
        Me.lvFiles.FullRowSelect = True
        Me.lvFiles.Location = New System.Drawing.Point(10, 51)
        Me.lvFiles.Name = "lvFiles"
        Me.lvFiles.Size = New System.Drawing.Size(727, 320)
        Me.lvFiles.SmallImageList = Me.ImageList1
        Me.lvFiles.TabIndex = 12
        Me.lvFiles.UseCompatibleStateImageBehavior = False
        Me.lvFiles.View = System.Windows.Forms.View.Details
        '
        'colFilePath
        '
        Me.colFilePath.Text = "File Path"
        Me.colFilePath.Width = 500
        '
        'colFileSize
        '
        Me.colFileSize.Text = "Size"
        Me.colFileSize.Width = 100
        '
        'colFileDate
        '
        Me.colFileDate.Text = "Modified Date"
        Me.colFileDate.Width = 120
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'BtnDownload
        '
        Me.BtnDownload.Location = New System.Drawing.Point(656, 381)
        Me.BtnDownload.Name = "BtnDownload"
        Me.BtnDownload.Size = New System.Drawing.Size(81, 31)
        Me.BtnDownload.TabIndex = 10
        Me.BtnDownload.Text = "Download"
        Me.BtnDownload.UseVisualStyleBackColor = True
        '
        'btnBulkDelete
        '
        Me.btnBulkDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBulkDelete.Location = New System.Drawing.Point(522, 381)
        Me.btnBulkDelete.Name = "btnBulkDelete"
        Me.btnBulkDelete.Size = New System.Drawing.Size(131, 31)
        Me.btnBulkDelete.TabIndex = 3
        Me.btnBulkDelete.Text = "Bulk Delete"
        Me.btnBulkDelete.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnBulkDelete.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(457, 23)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(47, 20)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Status"
        '
        'lblStatus
        '
        Me.lblStatus.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblStatus.Location = New System.Drawing.Point(504, 22)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(233, 20)
        Me.lblStatus.TabIndex = 7
        Me.lblStatus.Text = "Ready"
        '
        'pgBar
        '
        Me.pgBar.Location = New System.Drawing.Point(204, 25)
        Me.pgBar.Name = "pgBar"
        Me.pgBar.Size = New System.Drawing.Size(246, 17)
        Me.pgBar.TabIndex = 6
        '
        'frmStorageCleanup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(768, 584)
        Me.Controls.Add(Me.grpResults)
        Me.Controls.Add(Me.grpSearchCriteria)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmStorageCleanup"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Storage Cleanup"
        Me.grpSearchCriteria.ResumeLayout(False)
        Me.grpSearchCriteria.PerformLayout()
        Me.grpResults.ResumeLayout(False)
        Me.grpResults.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents Label1 As Label
    Private WithEvents btnClose As Button
    Private WithEvents grpSearchCriteria As GroupBox
    Private WithEvents grpResults As GroupBox
    Private WithEvents colFilePath As ColumnHeader
    Private WithEvents colFileSize As ColumnHeader
    Private WithEvents colFileDate As ColumnHeader
    Private WithEvents ImageList1 As ImageList
    Private WithEvents btnBulkDelete As Button
    Private WithEvents Label4 As Label
End Class
