<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInvoicing
    Inherits System.Windows.Forms.Form

    'Form 重寫 Dispose 以清除元件清單。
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

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.cmbCustomer = New System.Windows.Forms.ComboBox()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.lblCustomer = New System.Windows.Forms.Label()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.lblSummery = New System.Windows.Forms.Label()
        Me.DTPicker1 = New System.Windows.Forms.DateTimePicker()
        Me.DTPicker2 = New System.Windows.Forms.DateTimePicker()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.lblProgress = New System.Windows.Forms.Label()
        Me.txtReceivingFee = New System.Windows.Forms.TextBox()
        Me.txtStorageFee = New System.Windows.Forms.TextBox()
        Me.txtShippingFee = New System.Windows.Forms.TextBox()
        Me.txtUnloadingFee = New System.Windows.Forms.TextBox()
        Me.txtOtherFee = New System.Windows.Forms.TextBox()
        Me.txtTotalAmount = New System.Windows.Forms.TextBox()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(12, 161)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowTemplate.Height = 28
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DataGridView1.Size = New System.Drawing.Size(2187, 547)
        Me.DataGridView1.TabIndex = 5
        '
        'cmbCustomer
        '
        Me.cmbCustomer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbCustomer.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbCustomer.FormattingEnabled = True
        Me.cmbCustomer.Location = New System.Drawing.Point(74, 105)
        Me.cmbCustomer.Name = "cmbCustomer"
        Me.cmbCustomer.Size = New System.Drawing.Size(477, 28)
        Me.cmbCustomer.TabIndex = 6
        '
        'btnSearch
        '
        Me.btnSearch.Location = New System.Drawing.Point(440, 31)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(141, 42)
        Me.btnSearch.TabIndex = 7
        Me.btnSearch.Text = "Select"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'lblCustomer
        '
        Me.lblCustomer.AutoSize = True
        Me.lblCustomer.Location = New System.Drawing.Point(22, 42)
        Me.lblCustomer.Name = "lblCustomer"
        Me.lblCustomer.Size = New System.Drawing.Size(0, 20)
        Me.lblCustomer.TabIndex = 8
        '
        'btnPrint
        '
        Me.btnPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnPrint.Location = New System.Drawing.Point(590, 97)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(141, 42)
        Me.btnPrint.TabIndex = 9
        Me.btnPrint.Text = "Print"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'lblSummery
        '
        Me.lblSummery.AutoSize = True
        Me.lblSummery.Location = New System.Drawing.Point(1403, 45)
        Me.lblSummery.Name = "lblSummery"
        Me.lblSummery.Size = New System.Drawing.Size(0, 20)
        Me.lblSummery.TabIndex = 14
        '
        'DTPicker1
        '
        Me.DTPicker1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTPicker1.Location = New System.Drawing.Point(100, 40)
        Me.DTPicker1.Name = "DTPicker1"
        Me.DTPicker1.Size = New System.Drawing.Size(134, 26)
        Me.DTPicker1.TabIndex = 15
        '
        'DTPicker2
        '
        Me.DTPicker2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTPicker2.Location = New System.Drawing.Point(278, 40)
        Me.DTPicker2.Name = "DTPicker2"
        Me.DTPicker2.Size = New System.Drawing.Size(134, 26)
        Me.DTPicker2.TabIndex = 16
        '
        'BackgroundWorker1
        '
        '
        'DataGridView2
        '
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.AllowUserToDeleteRows = False
        Me.DataGridView2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.Location = New System.Drawing.Point(12, 743)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.ReadOnly = True
        Me.DataGridView2.RowTemplate.Height = 28
        Me.DataGridView2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DataGridView2.Size = New System.Drawing.Size(2187, 497)
        Me.DataGridView2.TabIndex = 18
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(1857, 97)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(131, 29)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "INBOUND"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(1857, 711)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(160, 29)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "OUTBOUND"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(622, 37)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(714, 28)
        Me.ProgressBar1.TabIndex = 21
        '
        'lblProgress
        '
        Me.lblProgress.AutoSize = True
        Me.lblProgress.Location = New System.Drawing.Point(1354, 44)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(0, 20)
        Me.lblProgress.TabIndex = 22
        '
        'txtReceivingFee
        '
        Me.txtReceivingFee.Location = New System.Drawing.Point(859, 106)
        Me.txtReceivingFee.Name = "txtReceivingFee"
        Me.txtReceivingFee.Size = New System.Drawing.Size(100, 26)
        Me.txtReceivingFee.TabIndex = 23
        '
        'txtStorageFee
        '
        Me.txtStorageFee.Location = New System.Drawing.Point(1012, 107)
        Me.txtStorageFee.Name = "txtStorageFee"
        Me.txtStorageFee.Size = New System.Drawing.Size(100, 26)
        Me.txtStorageFee.TabIndex = 24
        '
        'txtShippingFee
        '
        Me.txtShippingFee.Location = New System.Drawing.Point(1135, 107)
        Me.txtShippingFee.Name = "txtShippingFee"
        Me.txtShippingFee.Size = New System.Drawing.Size(100, 26)
        Me.txtShippingFee.TabIndex = 25
        '
        'txtUnloadingFee
        '
        Me.txtUnloadingFee.Location = New System.Drawing.Point(1254, 107)
        Me.txtUnloadingFee.Name = "txtUnloadingFee"
        Me.txtUnloadingFee.Size = New System.Drawing.Size(100, 26)
        Me.txtUnloadingFee.TabIndex = 26
        '
        'txtOtherFee
        '
        Me.txtOtherFee.Location = New System.Drawing.Point(1371, 107)
        Me.txtOtherFee.Name = "txtOtherFee"
        Me.txtOtherFee.Size = New System.Drawing.Size(100, 26)
        Me.txtOtherFee.TabIndex = 27
        '
        'txtTotalAmount
        '
        Me.txtTotalAmount.Location = New System.Drawing.Point(1495, 107)
        Me.txtTotalAmount.Name = "txtTotalAmount"
        Me.txtTotalAmount.Size = New System.Drawing.Size(100, 26)
        Me.txtTotalAmount.TabIndex = 28
        '
        'frmInvoicing
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(2201, 1287)
        Me.Controls.Add(Me.txtTotalAmount)
        Me.Controls.Add(Me.txtOtherFee)
        Me.Controls.Add(Me.txtUnloadingFee)
        Me.Controls.Add(Me.txtShippingFee)
        Me.Controls.Add(Me.txtStorageFee)
        Me.Controls.Add(Me.txtReceivingFee)
        Me.Controls.Add(Me.lblProgress)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DataGridView2)
        Me.Controls.Add(Me.DTPicker2)
        Me.Controls.Add(Me.DTPicker1)
        Me.Controls.Add(Me.lblSummery)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.lblCustomer)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.cmbCustomer)
        Me.Controls.Add(Me.DataGridView1)
        Me.Name = "frmInvoicing"
        Me.Text = "frmInventory"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents cmbCustomer As ComboBox
    Friend WithEvents btnSearch As Button
    Friend WithEvents lblCustomer As Label
    Friend WithEvents btnPrint As Button
    Friend WithEvents lblSummery As Label
    Friend WithEvents DTPicker1 As DateTimePicker
    Friend WithEvents DTPicker2 As DateTimePicker
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents DataGridView2 As DataGridView
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents ProgressBar1 As ProgressBar
    Friend WithEvents lblProgress As Label
    Friend WithEvents txtReceivingFee As TextBox
    Friend WithEvents txtStorageFee As TextBox
    Friend WithEvents txtShippingFee As TextBox
    Friend WithEvents txtUnloadingFee As TextBox
    Friend WithEvents txtOtherFee As TextBox
    Friend WithEvents txtTotalAmount As TextBox
End Class
