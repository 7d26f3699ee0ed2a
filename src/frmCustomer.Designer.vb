<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCustomer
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
        Me.cmbOwner = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtOwnerN = New System.Windows.Forms.TextBox()
        Me.lblBranch = New System.Windows.Forms.Label()
        Me.txtBranch = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtAddress = New System.Windows.Forms.TextBox()
        Me.txtAddress2 = New System.Windows.Forms.TextBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.txtCity = New System.Windows.Forms.TextBox()
        Me.txtState = New System.Windows.Forms.TextBox()
        Me.txtZip = New System.Windows.Forms.TextBox()
        Me.txtCountry = New System.Windows.Forms.TextBox()
        Me.txtPhone = New System.Windows.Forms.TextBox()
        Me.txtPhone2 = New System.Windows.Forms.TextBox()
        Me.txtFax = New System.Windows.Forms.TextBox()
        Me.txtContact = New System.Windows.Forms.TextBox()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.chkCarrier = New System.Windows.Forms.CheckBox()
        Me.chkOwner = New System.Windows.Forms.CheckBox()
        Me.chkPayor = New System.Windows.Forms.CheckBox()
        Me.chkReceiver = New System.Windows.Forms.CheckBox()
        Me.chkShipper = New System.Windows.Forms.CheckBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.btnNew = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.pnlSearch = New System.Windows.Forms.Panel()
        Me.txtSearchCType = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtSearchPhone = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtSearchState = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtSearchCity = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtSearchAddress = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtSearchCName = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtSearchCCode = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblSearchBranch = New System.Windows.Forms.Label()
        Me.txtSearchBranch = New System.Windows.Forms.TextBox()
        Me.chkEOM = New System.Windows.Forms.CheckBox()
        Me.txtCLotCode = New System.Windows.Forms.TextBox()
        Me.grpTemplates = New System.Windows.Forms.GroupBox()
        Me.LabelEmailIn = New System.Windows.Forms.Label()
        Me.txtEmailIn = New System.Windows.Forms.TextBox()
        Me.LabelSubIn = New System.Windows.Forms.Label()
        Me.txtSubjectIn = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtTemplateIn = New System.Windows.Forms.TextBox()
        Me.LabelEmailOut = New System.Windows.Forms.Label()
        Me.txtEmailOut = New System.Windows.Forms.TextBox()
        Me.LabelSubOut = New System.Windows.Forms.Label()
        Me.txtSubjectOut = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtTemplateOut = New System.Windows.Forms.TextBox()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSearch.SuspendLayout()
        Me.grpTemplates.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmbOwner
        '
        Me.cmbOwner.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbOwner.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbOwner.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbOwner.FormattingEnabled = True
        Me.cmbOwner.Location = New System.Drawing.Point(33, 50)
        Me.cmbOwner.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbOwner.Name = "cmbOwner"
        Me.cmbOwner.Size = New System.Drawing.Size(162, 28)
        Me.cmbOwner.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(31, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 20)
        Me.Label2.TabIndex = 105
        Me.Label2.Text = "CCode"
        '
        'txtOwnerN
        '
        Me.txtOwnerN.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtOwnerN.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOwnerN.Location = New System.Drawing.Point(228, 54)
        Me.txtOwnerN.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtOwnerN.Name = "txtOwnerN"
        Me.txtOwnerN.Size = New System.Drawing.Size(589, 26)
        Me.txtOwnerN.TabIndex = 2
        '
        'lblBranch
        '
        Me.lblBranch.AutoSize = True
        Me.lblBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBranch.Location = New System.Drawing.Point(930, 102)
        Me.lblBranch.Name = "lblBranch"
        Me.lblBranch.Size = New System.Drawing.Size(63, 20)
        Me.lblBranch.TabIndex = 145
        Me.lblBranch.Text = "Branch"
        '
        'txtBranch
        '
        Me.txtBranch.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.txtBranch.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.txtBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBranch.FormattingEnabled = True
        Me.txtBranch.Location = New System.Drawing.Point(934, 126)
        Me.txtBranch.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtBranch.Name = "txtBranch"
        Me.txtBranch.Size = New System.Drawing.Size(324, 28)
        Me.txtBranch.TabIndex = 20
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(29, 102)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(71, 20)
        Me.Label1.TabIndex = 109
        Me.Label1.Text = "Address"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(677, 102)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 20)
        Me.Label3.TabIndex = 110
        Me.Label3.Text = "Address2"
        '
        'txtAddress
        '
        Me.txtAddress.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAddress.Location = New System.Drawing.Point(35, 126)
        Me.txtAddress.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(576, 26)
        Me.txtAddress.TabIndex = 3
        '
        'txtAddress2
        '
        Me.txtAddress2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtAddress2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAddress2.Location = New System.Drawing.Point(683, 126)
        Me.txtAddress2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtAddress2.Name = "txtAddress2"
        Me.txtAddress2.Size = New System.Drawing.Size(195, 26)
        Me.txtAddress2.TabIndex = 4
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToOrderColumns = True
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(-6, 712)
        Me.DataGridView1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersWidth = 51
        Me.DataGridView1.RowTemplate.Height = 28
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(1368, 653)
        Me.DataGridView1.TabIndex = 130
        '
        'btnSave
        '
        Me.btnSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(44, Byte), Integer), CType(CType(62, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnSave.FlatAppearance.BorderSize = 0
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ForeColor = System.Drawing.Color.White
        Me.btnSave.Location = New System.Drawing.Point(985, 41)
        Me.btnSave.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(110, 50)
        Me.btnSave.TabIndex = 22
        Me.btnSave.Text = "SAVE"
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'btnExit
        '
        Me.btnExit.BackColor = System.Drawing.Color.FromArgb(CType(CType(149, Byte), Integer), CType(CType(165, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.btnExit.FlatAppearance.BorderSize = 0
        Me.btnExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExit.ForeColor = System.Drawing.Color.White
        Me.btnExit.Location = New System.Drawing.Point(1225, 41)
        Me.btnExit.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(123, 50)
        Me.btnExit.TabIndex = 24
        Me.btnExit.Text = "EXIT"
        Me.btnExit.UseVisualStyleBackColor = False
        '
        'txtCity
        '
        Me.txtCity.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCity.Location = New System.Drawing.Point(35, 191)
        Me.txtCity.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtCity.Name = "txtCity"
        Me.txtCity.Size = New System.Drawing.Size(213, 26)
        Me.txtCity.TabIndex = 5
        '
        'txtState
        '
        Me.txtState.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtState.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtState.Location = New System.Drawing.Point(293, 193)
        Me.txtState.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtState.Name = "txtState"
        Me.txtState.Size = New System.Drawing.Size(151, 26)
        Me.txtState.TabIndex = 6
        '
        'txtZip
        '
        Me.txtZip.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtZip.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtZip.Location = New System.Drawing.Point(481, 193)
        Me.txtZip.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtZip.Name = "txtZip"
        Me.txtZip.Size = New System.Drawing.Size(146, 26)
        Me.txtZip.TabIndex = 7
        '
        'txtCountry
        '
        Me.txtCountry.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCountry.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCountry.Location = New System.Drawing.Point(665, 193)
        Me.txtCountry.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtCountry.Name = "txtCountry"
        Me.txtCountry.Size = New System.Drawing.Size(213, 26)
        Me.txtCountry.TabIndex = 8
        '
        'txtPhone
        '
        Me.txtPhone.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtPhone.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPhone.Location = New System.Drawing.Point(35, 258)
        Me.txtPhone.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtPhone.Name = "txtPhone"
        Me.txtPhone.Size = New System.Drawing.Size(213, 26)
        Me.txtPhone.TabIndex = 10
        '
        'txtPhone2
        '
        Me.txtPhone2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtPhone2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPhone2.Location = New System.Drawing.Point(293, 258)
        Me.txtPhone2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtPhone2.Name = "txtPhone2"
        Me.txtPhone2.Size = New System.Drawing.Size(213, 26)
        Me.txtPhone2.TabIndex = 11
        '
        'txtFax
        '
        Me.txtFax.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtFax.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFax.Location = New System.Drawing.Point(552, 258)
        Me.txtFax.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtFax.Name = "txtFax"
        Me.txtFax.Size = New System.Drawing.Size(213, 26)
        Me.txtFax.TabIndex = 12
        '
        'txtContact
        '
        Me.txtContact.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtContact.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContact.Location = New System.Drawing.Point(934, 193)
        Me.txtContact.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtContact.Name = "txtContact"
        Me.txtContact.Size = New System.Drawing.Size(325, 26)
        Me.txtContact.TabIndex = 9
        '
        'txtEmail
        '
        Me.txtEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmail.Location = New System.Drawing.Point(812, 258)
        Me.txtEmail.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(446, 26)
        Me.txtEmail.TabIndex = 13
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(27, 167)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(38, 20)
        Me.Label4.TabIndex = 126
        Me.Label4.Text = "City"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(286, 167)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(118, 20)
        Me.Label5.TabIndex = 127
        Me.Label5.Text = "State/Province"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(474, 167)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(87, 20)
        Me.Label6.TabIndex = 128
        Me.Label6.Text = "Post Code"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(657, 167)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(67, 20)
        Me.Label7.TabIndex = 129
        Me.Label7.Text = "Country"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(29, 234)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(56, 20)
        Me.Label8.TabIndex = 130
        Me.Label8.Text = "Phone"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(288, 234)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(38, 20)
        Me.Label9.TabIndex = 131
        Me.Label9.Text = "Cell"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(546, 234)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(36, 20)
        Me.Label10.TabIndex = 132
        Me.Label10.Text = "Fax"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(926, 167)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(116, 20)
        Me.Label11.TabIndex = 133
        Me.Label11.Text = "Contact Name"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(806, 234)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(401, 20)
        Me.Label12.TabIndex = 134
        Me.Label12.Text = "E-Mail (Separate multiple values with semicolons. ; )"
        '
        'chkCarrier
        '
        Me.chkCarrier.AutoSize = True
        Me.chkCarrier.Location = New System.Drawing.Point(35, 309)
        Me.chkCarrier.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkCarrier.Name = "chkCarrier"
        Me.chkCarrier.Size = New System.Drawing.Size(83, 27)
        Me.chkCarrier.TabIndex = 15
        Me.chkCarrier.Text = "Carrier"
        Me.chkCarrier.UseVisualStyleBackColor = True
        '
        'chkOwner
        '
        Me.chkOwner.AutoSize = True
        Me.chkOwner.Location = New System.Drawing.Point(147, 309)
        Me.chkOwner.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkOwner.Name = "chkOwner"
        Me.chkOwner.Size = New System.Drawing.Size(82, 27)
        Me.chkOwner.TabIndex = 16
        Me.chkOwner.Text = "Owner"
        Me.chkOwner.UseVisualStyleBackColor = True
        '
        'chkPayor
        '
        Me.chkPayor.AutoSize = True
        Me.chkPayor.Location = New System.Drawing.Point(260, 309)
        Me.chkPayor.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkPayor.Name = "chkPayor"
        Me.chkPayor.Size = New System.Drawing.Size(74, 27)
        Me.chkPayor.TabIndex = 17
        Me.chkPayor.Text = "Payor"
        Me.chkPayor.UseVisualStyleBackColor = True
        '
        'chkReceiver
        '
        Me.chkReceiver.AutoSize = True
        Me.chkReceiver.Location = New System.Drawing.Point(365, 309)
        Me.chkReceiver.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkReceiver.Name = "chkReceiver"
        Me.chkReceiver.Size = New System.Drawing.Size(95, 27)
        Me.chkReceiver.TabIndex = 18
        Me.chkReceiver.Text = "Receiver"
        Me.chkReceiver.UseVisualStyleBackColor = True
        '
        'chkShipper
        '
        Me.chkShipper.AutoSize = True
        Me.chkShipper.Location = New System.Drawing.Point(496, 309)
        Me.chkShipper.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkShipper.Name = "chkShipper"
        Me.chkShipper.Size = New System.Drawing.Size(90, 27)
        Me.chkShipper.TabIndex = 19
        Me.chkShipper.Text = "Shipper"
        Me.chkShipper.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(229, 26)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(131, 20)
        Me.Label13.TabIndex = 140
        Me.Label13.Text = "Customer Name"
        '
        'btnNew
        '
        Me.btnNew.BackColor = System.Drawing.Color.FromArgb(CType(CType(52, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(219, Byte), Integer))
        Me.btnNew.FlatAppearance.BorderSize = 0
        Me.btnNew.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNew.ForeColor = System.Drawing.Color.White
        Me.btnNew.Location = New System.Drawing.Point(870, 41)
        Me.btnNew.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(108, 50)
        Me.btnNew.TabIndex = 21
        Me.btnNew.Text = "NEW"
        Me.btnNew.UseVisualStyleBackColor = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(883, 313)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(155, 20)
        Me.Label14.TabIndex = 143
        Me.Label14.Text = "Customer Lot Code"
        '
        'btnDelete
        '
        Me.btnDelete.BackColor = System.Drawing.Color.FromArgb(CType(CType(231, Byte), Integer), CType(CType(76, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.btnDelete.FlatAppearance.BorderSize = 0
        Me.btnDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDelete.ForeColor = System.Drawing.Color.White
        Me.btnDelete.Location = New System.Drawing.Point(1102, 41)
        Me.btnDelete.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(116, 50)
        Me.btnDelete.TabIndex = 23
        Me.btnDelete.Text = "DELETE"
        Me.btnDelete.UseVisualStyleBackColor = False
        '
        'pnlSearch
        '
        Me.pnlSearch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlSearch.BackColor = System.Drawing.SystemColors.ControlLight
        Me.pnlSearch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlSearch.Controls.Add(Me.txtSearchCType)
        Me.pnlSearch.Controls.Add(Me.Label21)
        Me.pnlSearch.Controls.Add(Me.txtSearchPhone)
        Me.pnlSearch.Controls.Add(Me.Label20)
        Me.pnlSearch.Controls.Add(Me.txtSearchState)
        Me.pnlSearch.Controls.Add(Me.Label19)
        Me.pnlSearch.Controls.Add(Me.txtSearchCity)
        Me.pnlSearch.Controls.Add(Me.Label18)
        Me.pnlSearch.Controls.Add(Me.txtSearchAddress)
        Me.pnlSearch.Controls.Add(Me.Label17)
        Me.pnlSearch.Controls.Add(Me.txtSearchCName)
        Me.pnlSearch.Controls.Add(Me.Label16)
        Me.pnlSearch.Controls.Add(Me.txtSearchCCode)
        Me.pnlSearch.Controls.Add(Me.Label15)
        Me.pnlSearch.Controls.Add(Me.lblSearchBranch)
        Me.pnlSearch.Controls.Add(Me.txtSearchBranch)
        Me.pnlSearch.Location = New System.Drawing.Point(12, 610)
        Me.pnlSearch.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pnlSearch.Name = "pnlSearch"
        Me.pnlSearch.Size = New System.Drawing.Size(1368, 96)
        Me.pnlSearch.TabIndex = 20
        '
        'txtSearchCType
        '
        Me.txtSearchCType.Location = New System.Drawing.Point(244, 12)
        Me.txtSearchCType.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtSearchCType.Name = "txtSearchCType"
        Me.txtSearchCType.Size = New System.Drawing.Size(112, 30)
        Me.txtSearchCType.TabIndex = 31
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(181, 16)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(60, 23)
        Me.Label21.TabIndex = 12
        Me.Label21.Text = "CType:"
        '
        'txtSearchPhone
        '
        Me.txtSearchPhone.Location = New System.Drawing.Point(1228, 12)
        Me.txtSearchPhone.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtSearchPhone.Name = "txtSearchPhone"
        Me.txtSearchPhone.Size = New System.Drawing.Size(112, 30)
        Me.txtSearchPhone.TabIndex = 30
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(1151, 16)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(63, 23)
        Me.Label20.TabIndex = 10
        Me.Label20.Text = "Phone:"
        '
        'txtSearchState
        '
        Me.txtSearchState.Location = New System.Drawing.Point(1098, 12)
        Me.txtSearchState.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtSearchState.Name = "txtSearchState"
        Me.txtSearchState.Size = New System.Drawing.Size(56, 30)
        Me.txtSearchState.TabIndex = 29
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(1041, 16)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(52, 23)
        Me.Label19.TabIndex = 8
        Me.Label19.Text = "State:"
        '
        'txtSearchCity
        '
        Me.txtSearchCity.Location = New System.Drawing.Point(944, 12)
        Me.txtSearchCity.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtSearchCity.Name = "txtSearchCity"
        Me.txtSearchCity.Size = New System.Drawing.Size(90, 30)
        Me.txtSearchCity.TabIndex = 28
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(898, 16)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(43, 23)
        Me.Label18.TabIndex = 6
        Me.Label18.Text = "City:"
        '
        'txtSearchAddress
        '
        Me.txtSearchAddress.Location = New System.Drawing.Point(722, 12)
        Me.txtSearchAddress.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtSearchAddress.Name = "txtSearchAddress"
        Me.txtSearchAddress.Size = New System.Drawing.Size(168, 30)
        Me.txtSearchAddress.TabIndex = 27
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(644, 16)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(74, 23)
        Me.Label17.TabIndex = 4
        Me.Label17.Text = "Address:"
        '
        'txtSearchCName
        '
        Me.txtSearchCName.Location = New System.Drawing.Point(439, 13)
        Me.txtSearchCName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtSearchCName.Name = "txtSearchCName"
        Me.txtSearchCName.Size = New System.Drawing.Size(199, 30)
        Me.txtSearchCName.TabIndex = 26
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(367, 17)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(60, 23)
        Me.Label16.TabIndex = 2
        Me.Label16.Text = "Name:"
        '
        'txtSearchCCode
        '
        Me.txtSearchCCode.Location = New System.Drawing.Point(63, 13)
        Me.txtSearchCCode.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtSearchCCode.Name = "txtSearchCCode"
        Me.txtSearchCCode.Size = New System.Drawing.Size(112, 30)
        Me.txtSearchCCode.TabIndex = 25
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(3, 18)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(65, 23)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "CCode:"
        '
        'lblSearchBranch
        '
        Me.lblSearchBranch.AutoSize = True
        Me.lblSearchBranch.Location = New System.Drawing.Point(3, 56)
        Me.lblSearchBranch.Name = "lblSearchBranch"
        Me.lblSearchBranch.Size = New System.Drawing.Size(67, 23)
        Me.lblSearchBranch.TabIndex = 32
        Me.lblSearchBranch.Text = "Branch:"
        '
        'txtSearchBranch
        '
        Me.txtSearchBranch.Location = New System.Drawing.Point(75, 52)
        Me.txtSearchBranch.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtSearchBranch.Name = "txtSearchBranch"
        Me.txtSearchBranch.Size = New System.Drawing.Size(112, 30)
        Me.txtSearchBranch.TabIndex = 33
        '
        'chkEOM
        '
        Me.chkEOM.AutoSize = True
        Me.chkEOM.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEOM.Location = New System.Drawing.Point(632, 315)
        Me.chkEOM.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkEOM.Name = "chkEOM"
        Me.chkEOM.Size = New System.Drawing.Size(173, 21)
        Me.chkEOM.TabIndex = 144
        Me.chkEOM.Text = "EndOfMonth Report"
        Me.chkEOM.UseVisualStyleBackColor = True
        '
        'txtCLotCode
        '
        Me.txtCLotCode.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCLotCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCLotCode.Location = New System.Drawing.Point(1059, 311)
        Me.txtCLotCode.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtCLotCode.Name = "txtCLotCode"
        Me.txtCLotCode.Size = New System.Drawing.Size(199, 26)
        Me.txtCLotCode.TabIndex = 14
        '
        'grpTemplates
        '
        Me.grpTemplates.Controls.Add(Me.LabelEmailIn)
        Me.grpTemplates.Controls.Add(Me.txtEmailIn)
        Me.grpTemplates.Controls.Add(Me.LabelSubIn)
        Me.grpTemplates.Controls.Add(Me.txtSubjectIn)
        Me.grpTemplates.Controls.Add(Me.Label22)
        Me.grpTemplates.Controls.Add(Me.txtTemplateIn)
        Me.grpTemplates.Controls.Add(Me.LabelEmailOut)
        Me.grpTemplates.Controls.Add(Me.txtEmailOut)
        Me.grpTemplates.Controls.Add(Me.LabelSubOut)
        Me.grpTemplates.Controls.Add(Me.txtSubjectOut)
        Me.grpTemplates.Controls.Add(Me.Label23)
        Me.grpTemplates.Controls.Add(Me.txtTemplateOut)
        Me.grpTemplates.Location = New System.Drawing.Point(30, 350)
        Me.grpTemplates.Name = "grpTemplates"
        Me.grpTemplates.Size = New System.Drawing.Size(1300, 250)
        Me.grpTemplates.TabIndex = 150
        Me.grpTemplates.TabStop = False
        Me.grpTemplates.Text = "Email Templates (Default Message) Placeholder fields {ProNumber} or {PONumber} or" &
    " {Date} "
        '
        'LabelEmailIn
        '
        Me.LabelEmailIn.AutoSize = True
        Me.LabelEmailIn.Location = New System.Drawing.Point(15, 25)
        Me.LabelEmailIn.Name = "LabelEmailIn"
        Me.LabelEmailIn.Size = New System.Drawing.Size(143, 23)
        Me.LabelEmailIn.TabIndex = 8
        Me.LabelEmailIn.Text = "Inbound Email To"
        '
        'txtEmailIn
        '
        Me.txtEmailIn.Location = New System.Drawing.Point(15, 45)
        Me.txtEmailIn.Name = "txtEmailIn"
        Me.txtEmailIn.Size = New System.Drawing.Size(600, 30)
        Me.txtEmailIn.TabIndex = 9
        '
        'LabelSubIn
        '
        Me.LabelSubIn.AutoSize = True
        Me.LabelSubIn.Location = New System.Drawing.Point(15, 80)
        Me.LabelSubIn.Name = "LabelSubIn"
        Me.LabelSubIn.Size = New System.Drawing.Size(136, 23)
        Me.LabelSubIn.TabIndex = 0
        Me.LabelSubIn.Text = "Inbound Subject"
        '
        'txtSubjectIn
        '
        Me.txtSubjectIn.Location = New System.Drawing.Point(15, 100)
        Me.txtSubjectIn.Name = "txtSubjectIn"
        Me.txtSubjectIn.Size = New System.Drawing.Size(600, 30)
        Me.txtSubjectIn.TabIndex = 1
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(15, 130)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(118, 23)
        Me.Label22.TabIndex = 2
        Me.Label22.Text = "Inbound Body"
        '
        'txtTemplateIn
        '
        Me.txtTemplateIn.Location = New System.Drawing.Point(15, 150)
        Me.txtTemplateIn.Multiline = True
        Me.txtTemplateIn.Name = "txtTemplateIn"
        Me.txtTemplateIn.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtTemplateIn.Size = New System.Drawing.Size(600, 90)
        Me.txtTemplateIn.TabIndex = 3
        '
        'LabelEmailOut
        '
        Me.LabelEmailOut.AutoSize = True
        Me.LabelEmailOut.Location = New System.Drawing.Point(650, 25)
        Me.LabelEmailOut.Name = "LabelEmailOut"
        Me.LabelEmailOut.Size = New System.Drawing.Size(157, 23)
        Me.LabelEmailOut.TabIndex = 10
        Me.LabelEmailOut.Text = "Outbound Email To"
        '
        'txtEmailOut
        '
        Me.txtEmailOut.Location = New System.Drawing.Point(650, 45)
        Me.txtEmailOut.Name = "txtEmailOut"
        Me.txtEmailOut.Size = New System.Drawing.Size(600, 30)
        Me.txtEmailOut.TabIndex = 11
        '
        'LabelSubOut
        '
        Me.LabelSubOut.AutoSize = True
        Me.LabelSubOut.Location = New System.Drawing.Point(650, 80)
        Me.LabelSubOut.Name = "LabelSubOut"
        Me.LabelSubOut.Size = New System.Drawing.Size(150, 23)
        Me.LabelSubOut.TabIndex = 4
        Me.LabelSubOut.Text = "Outbound Subject"
        '
        'txtSubjectOut
        '
        Me.txtSubjectOut.Location = New System.Drawing.Point(650, 100)
        Me.txtSubjectOut.Name = "txtSubjectOut"
        Me.txtSubjectOut.Size = New System.Drawing.Size(600, 30)
        Me.txtSubjectOut.TabIndex = 5
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(650, 130)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(132, 23)
        Me.Label23.TabIndex = 6
        Me.Label23.Text = "Outbound Body"
        '
        'txtTemplateOut
        '
        Me.txtTemplateOut.Location = New System.Drawing.Point(650, 150)
        Me.txtTemplateOut.Multiline = True
        Me.txtTemplateOut.Name = "txtTemplateOut"
        Me.txtTemplateOut.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtTemplateOut.Size = New System.Drawing.Size(600, 90)
        Me.txtTemplateOut.TabIndex = 7
        '
        'frmCustomer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 23.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1374, 1130)
        Me.Controls.Add(Me.txtCLotCode)
        Me.Controls.Add(Me.grpTemplates)
        Me.Controls.Add(Me.chkEOM)
        Me.Controls.Add(Me.pnlSearch)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.btnNew)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.chkShipper)
        Me.Controls.Add(Me.chkReceiver)
        Me.Controls.Add(Me.chkPayor)
        Me.Controls.Add(Me.chkOwner)
        Me.Controls.Add(Me.chkCarrier)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtEmail)
        Me.Controls.Add(Me.txtContact)
        Me.Controls.Add(Me.txtFax)
        Me.Controls.Add(Me.txtPhone2)
        Me.Controls.Add(Me.txtPhone)
        Me.Controls.Add(Me.txtCountry)
        Me.Controls.Add(Me.txtZip)
        Me.Controls.Add(Me.txtState)
        Me.Controls.Add(Me.txtCity)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.txtAddress2)
        Me.Controls.Add(Me.txtAddress)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmbOwner)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtBranch)
        Me.Controls.Add(Me.lblBranch)
        Me.Controls.Add(Me.txtOwnerN)
        Me.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmCustomer"
        Me.Text = "frmCustomer"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSearch.ResumeLayout(False)
        Me.pnlSearch.PerformLayout()
        Me.grpTemplates.ResumeLayout(False)
        Me.grpTemplates.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmbOwner As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtOwnerN As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txtAddress As TextBox
    Friend WithEvents txtAddress2 As TextBox
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents btnSave As Button
    Friend WithEvents btnExit As Button
    Friend WithEvents txtCity As TextBox
    Friend WithEvents txtState As TextBox
    Friend WithEvents txtZip As TextBox
    Friend WithEvents txtCountry As TextBox
    Friend WithEvents txtPhone As TextBox
    Friend WithEvents txtPhone2 As TextBox
    Friend WithEvents txtFax As TextBox
    Friend WithEvents txtContact As TextBox
    Friend WithEvents txtEmail As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents chkCarrier As CheckBox
    Friend WithEvents chkOwner As CheckBox
    Friend WithEvents chkPayor As CheckBox
    Friend WithEvents chkReceiver As CheckBox
    Friend WithEvents chkShipper As CheckBox
    Friend WithEvents Label13 As Label
    Friend WithEvents btnNew As Button
    Friend WithEvents Label14 As Label
    Friend WithEvents btnDelete As Button
    Friend WithEvents pnlSearch As Panel
    Friend WithEvents txtSearchPhone As TextBox
    Friend WithEvents Label20 As Label
    Friend WithEvents txtSearchState As TextBox
    Friend WithEvents Label19 As Label
    Friend WithEvents txtSearchCity As TextBox
    Friend WithEvents Label18 As Label
    Friend WithEvents txtSearchAddress As TextBox
    Friend WithEvents Label17 As Label
    Friend WithEvents txtSearchCName As TextBox
    Friend WithEvents Label16 As Label
    Friend WithEvents txtSearchCCode As TextBox
    Friend WithEvents Label15 As Label
    Friend WithEvents txtSearchCType As TextBox
    Friend WithEvents Label21 As Label
    Friend WithEvents chkEOM As CheckBox
    Friend WithEvents txtCLotCode As TextBox
    Friend WithEvents grpTemplates As GroupBox
    Friend WithEvents LabelEmailIn As Label
    Friend WithEvents txtEmailIn As TextBox
    Friend WithEvents LabelSubIn As Label
    Friend WithEvents txtSubjectIn As TextBox
    Friend WithEvents Label22 As Label
    Friend WithEvents txtTemplateIn As TextBox
    Friend WithEvents LabelEmailOut As Label
    Friend WithEvents txtEmailOut As TextBox
    Friend WithEvents LabelSubOut As Label
    Friend WithEvents txtSubjectOut As TextBox
    Friend WithEvents Label23 As Label
    Friend WithEvents txtTemplateOut As TextBox
    Friend WithEvents lblBranch As Label
    Friend WithEvents txtBranch As ComboBox
    Friend WithEvents lblSearchBranch As Label
    Friend WithEvents txtSearchBranch As TextBox
End Class
