' A Windows Forms screen for keeping per-customer fee rates in the FeeSchedule table. The user
' picks a customer (or the common "ALL" entry), loads that customer's rows into the grid and
' clicks a row to copy it into the edit fields. lblFeeID carries the selected row's ID and acts as
' the mode flag: "0" means Save inserts a new row and Delete and Revise refuse, while a real ID
' means Save updates that row. Revise closes the selected rate the day before a chosen date and
' adds a new open-ended row, and after every write the edit fields are cleared and the grid is
' reloaded.
Imports System.Data.SqlClient

Public Class frmFeeSchedule

    ' Database Objects
    Dim da As SqlDataAdapter
    Dim dt As DataTable
    ''' <summary>
    ''' Shared by LoadFeeGrid, Save, Delete and Revise, so a LoadFeeGrid call made inside another
    ''' handler replaces the command that handler's Finally block later disposes.
    ''' </summary>
    Dim cmd As SqlCommand
    Dim strSQL As String

    ''' <summary>
    ''' The helper lists are filled before ClearInputFields resets their selections, so the form
    ''' opens with no customer selected and every edit field at its default.
    ''' </summary>
    Private Sub frmFeeSchedule_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoadCustomerComboBox()
        PopulateHelperComboBoxes()
        ClearInputFields()
        'General Date Format Application
        ApplyCustomFormatToAllDatePickers(Me, "yyyy-MM-dd")

        ' The Help button is created in code, not in the designer, and its Click handler is
        ' attached by hand because btnHelp_Click has no Handles clause.
        SetupGridStyle()
        Dim btnHelp As New Button With {
        .Text = "HELP",
        .BackColor = Color.Orange,
        .ForeColor = Color.White,
        .FlatStyle = FlatStyle.Flat,
        .Location = New Point(510, 13), ' pnlTop의 rtnLoad 옆에 배치
        .Size = New Size(80, 32),
        .Font = New Font("Segoe UI", 9, FontStyle.Bold),
        .Cursor = Cursors.Hand
    }
        btnHelp.FlatAppearance.BorderSize = 0
        AddHandler btnHelp.Click, AddressOf btnHelp_Click
        pnlTop.Controls.Add(btnHelp)
    End Sub

    Private Sub SetupGridStyle()
        ' Header colours only take effect once EnableHeadersVisualStyles is off, so that line has
        ' to come before the header style settings.
        dgvFees.EnableHeadersVisualStyles = False
        dgvFees.ColumnHeadersDefaultCellStyle.BackColor = Color.LightSteelBlue
        dgvFees.ColumnHeadersDefaultCellStyle.ForeColor = Color.Black
        dgvFees.ColumnHeadersDefaultCellStyle.Font = New Font("Segoe UI", 9, FontStyle.Bold)
        dgvFees.AlternatingRowsDefaultCellStyle.BackColor = Color.WhiteSmoke
        dgvFees.SelectionMode = DataGridViewSelectionMode.FullRowSelect
    End Sub

    ' Populates the Customer ComboBox
    Private Sub LoadCustomerComboBox()
        ' This local table shadows the class field dt, so LoadFeeGrid's disposal of the field
        ' never touches the table bound to the customer list.
        Dim dt As New DataTable()
        Try
            DBopen(False)
            ' Only customers whose CType contains the letter O are listed, sorted by name.
            Using da As New SqlDataAdapter("SELECT CCode, CName FROM TSCustomer WHERE CType LIKE '%O%' ORDER BY CName", CONN)
                da.Fill(dt)
            End Using

            ' Insert "** ALL Customers **" option as the first row
            Dim newRow As DataRow = dt.NewRow()
            ' "ALL" becomes the CustomerID that LoadFeeGrid and Save use, so common fees are
            ' stored and loaded under that code like any other customer.
            newRow("CCode") = "ALL"
            newRow("CName") = "** ALL CUSTOMERS (COMMON) **"
            ' InsertAt puts the common entry at the top no matter where ORDER BY CName would have
            ' sorted it.
            dt.Rows.InsertAt(newRow, 0)

            ' DisplayMember and ValueMember are set before DataSource so the binding shows names
            ' and returns codes from the start.
            cmbCustomer.DisplayMember = "CName"
            cmbCustomer.ValueMember = "CCode"
            cmbCustomer.DataSource = dt
            ' Selecting nothing leaves SelectedValue as Nothing, so Load and Save show their
            ' "select a customer" prompt until the user picks an entry.
            cmbCustomer.SelectedIndex = -1
            cmbCustomer.Text = ""
        Catch ex As Exception
            MsgBox("Error loading customers: " & ex.Message, vbCritical)
        Finally
            DBClose()
        End Try
    End Sub

    Private Sub PopulateHelperComboBoxes()
        ' FeeType is a ComboBox (defined in Designer)
        ' Populate with common fee names used in the billing system
        cmbFeeType.Items.Clear()
        ' Items are cleared before AddRange so calling this again does not duplicate entries, and
        ' Save reads the combo's Text rather than its selected item.
        cmbFeeType.Items.AddRange({
            "HandlingInDryPallet", "HandlingInFreshPallet", "HandlingInFrozenPallet",
            "HandlingInDryCase", "HandlingInFreshCase", "HandlingInFrozenCase",
            "StorageMethod",
            "StorageFreeDays", "StorageFirstMonthFree",
            "StorageDryPalletMonth", "StorageFreshPalletMonth", "StorageFrozenPalletMonth",
            "StorageDryPalletMonth_Begin", "StorageFreshPalletMonth_Begin", "StorageFrozenPalletMonth_Begin",
            "StorageDryPalletMonth_New", "StorageFreshPalletMonth_New", "StorageFrozenPalletMonth_New",
            "StorageDryPalletMonthHalf", "StorageFreshPalletMonthHalf", "StorageFrozenPalletMonthHalf",
            "StorageDryPalletMonthHalf_New", "StorageFreshPalletMonthHalf_New", "StorageFrozenPalletMonthHalf_New",
            "StorageDryPalletDay", "StorageFreshPalletDay", "StorageFrozenPalletDay",
            "HandlingOutDryPallet", "HandlingOutFreshPallet", "HandlingOutFrozenPallet", "HandlingOutCase",
            "OrderProcessingFee",
            "ShippingLabourHour", "UnloadingHour", "UnloadingContainer20ft", "UnloadingContainer40ft",
            "DocumentationFee", "UrgentOrderFee",
            "BRARILIN_Delivery_Trip", "BRARILIN_Delivery_Day",
            "RelabelingFeeCase", "RelabelingHour",
            "PalletUsageWhite", "PalletUsageBlue", "FuelSurchargeDay",
            "MonthlyMinimumCharge", "CancellationCharge",
            "LabourHour",
            "CasePickMethod", "CasePickThreshold",
            "PictureFee"
        })

        ' Unit is a ComboBox (defined in Designer)
        cmbUnit.Items.Clear()
        cmbUnit.Items.AddRange({
            "Pallet", "Case", "Hour", "Order", "Container", "Container20ft", "Container40ft",
            "Invoice", "Document", "Day", "Days", "Trip", "Method",
            "Month", "Pallet/Month", "Pallet/HalfMonth", "Lot",
            "Rate", "Package", "FEE", "Truck", "Delivery", "Picture"
        })

        ' Temperature Type drop-down
        cmbTemperature.Items.Clear()
        ' The leading blank entry lets the user clear the value, and Save stores a blank
        ' temperature or container size as NULL.
        cmbTemperature.Items.AddRange({"", "DRY", "FRESH", "FROZEN", "ALL"})

        ' Container Size drop-down
        cmbContainerSize.Items.Clear()
        cmbContainerSize.Items.AddRange({"", "20ft", "40ft", "OP", "ALL"})
    End Sub

    Private Sub btnLoad_Click(sender As Object, e As EventArgs) Handles btnLoad.Click
        ' SelectedValue stays Nothing until a customer is picked, which is why this check comes
        ' before ToString is called.
        If cmbCustomer.SelectedValue Is Nothing Then
            MsgBox("Please select a customer.", vbInformation)
            Return
        End If
        LoadFeeGrid(cmbCustomer.SelectedValue.ToString())
    End Sub

    Private Sub LoadFeeGrid(customerID As String)
        Try
            DBopen(False)

            ' Sorting by FeeType and then EffectiveDate DESC puts the newest revision of each fee
            ' type first within its group.
            strSQL = "SELECT FeeScheduleID, FeeType, Rate, Unit, EffectiveDate, EndDate, TemperatureType, ContainerSize " &
                     "FROM FeeSchedule WHERE CustomerID = @CustomerID ORDER BY FeeType, EffectiveDate DESC"

            cmd = New SqlCommand(strSQL, CONN)
            cmd.Parameters.AddWithValue("@CustomerID", customerID)

            da = New SqlDataAdapter(cmd)
            dt = New DataTable()
            da.Fill(dt)

            ' Binding creates the grid columns, so the formatting below can only run after this
            ' line, and each Contains check keeps a missing column from throwing.
            dgvFees.DataSource = dt

            ' UI Formatting
            If dgvFees.Columns.Contains("FeeScheduleID") Then
                dgvFees.Columns("FeeScheduleID").HeaderText = "ID"
                dgvFees.Columns("FeeScheduleID").Width = 50
            End If
            If dgvFees.Columns.Contains("FeeType") Then dgvFees.Columns("FeeType").Width = 180
            ' "N2" shows two decimals with group separators; in a culture that groups with commas,
            ' 1234.5 is shown as 1,234.50.
            If dgvFees.Columns.Contains("Rate") Then dgvFees.Columns("Rate").DefaultCellStyle.Format = "N2"
            If dgvFees.Columns.Contains("EffectiveDate") Then dgvFees.Columns("EffectiveDate").DefaultCellStyle.Format = "yyyy-MM-dd"
            If dgvFees.Columns.Contains("EndDate") Then dgvFees.Columns("EndDate").DefaultCellStyle.Format = "yyyy-MM-dd"

        Catch ex As Exception
            MsgBox("Error loading fee schedule: " & ex.Message, vbCritical)
        Finally
            If da IsNot Nothing Then da.Dispose()
            If dt IsNot Nothing Then dt.Dispose()
            DBClose()
        End Try
    End Sub

    Private Sub dgvFees_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvFees.CellClick
        ' A negative RowIndex means the column header was clicked, and there is no data row to
        ' load.
        If e.RowIndex < 0 Then Return
        Dim row As DataGridViewRow = dgvFees.Rows(e.RowIndex)

        ' Load a single row to the details panel for viewing or revising
        lblFeeID.Text = If(row.Cells("FeeScheduleID").Value IsNot Nothing, row.Cells("FeeScheduleID").Value.ToString(), "0")
        cmbFeeType.Text = If(row.Cells("FeeType").Value IsNot Nothing, row.Cells("FeeType").Value.ToString(), "")
        ' The rate is reformatted to two decimals, so a stored 12.5 appears as 12.50.
        txtRate.Text = If(row.Cells("Rate").Value IsNot Nothing, Convert.ToDecimal(row.Cells("Rate").Value).ToString("N2"), "0.00")
        cmbUnit.Text = If(row.Cells("Unit").Value IsNot Nothing, row.Cells("Unit").Value.ToString(), "")

        ' A NULL EffectiveDate arrives as DBNull, not Nothing, so both are checked before
        ' converting; the fallback date matches the one ClearInputFields uses.
        If row.Cells("EffectiveDate").Value IsNot Nothing AndAlso Not IsDBNull(row.Cells("EffectiveDate").Value) Then
            dtpEffectiveDate.Value = Convert.ToDateTime(row.Cells("EffectiveDate").Value)
        Else
            dtpEffectiveDate.Value = CDate("2025-01-01")
        End If

        ' A NULL EndDate unchecks the box, which disables dtpEndDate through
        ' chkHasEndDate_CheckedChanged and leaves its old value on screen but out of the save.
        If row.Cells("EndDate").Value IsNot Nothing AndAlso Not IsDBNull(row.Cells("EndDate").Value) Then
            chkHasEndDate.Checked = True
            dtpEndDate.Value = Convert.ToDateTime(row.Cells("EndDate").Value)
        Else
            chkHasEndDate.Checked = False
        End If

        cmbTemperature.Text = If(row.Cells("TemperatureType").Value IsNot Nothing, row.Cells("TemperatureType").Value.ToString(), "")
        cmbContainerSize.Text = If(row.Cells("ContainerSize").Value IsNot Nothing, row.Cells("ContainerSize").Value.ToString(), "")
    End Sub

    ' Handle Right-click to mark the row as Selected
    Private Sub dgvFees_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvFees.CellMouseDown
        ' A plain right-click does not select a row in the grid, so the row is selected here
        ' before its values are loaded.
        If e.Button = MouseButtons.Right AndAlso e.RowIndex >= 0 Then
            dgvFees.ClearSelection()
            dgvFees.Rows(e.RowIndex).Selected = True
            ' CellClick runs first so lblFeeID holds this row's ID; otherwise Revise would act on
            ' the previous row or refuse on "0".
            dgvFees_CellClick(dgvFees, New DataGridViewCellEventArgs(e.ColumnIndex, e.RowIndex))
            btnRevise.PerformClick() ' Automatically open the modal dialog
        End If
    End Sub

    Private Sub chkHasEndDate_CheckedChanged(sender As Object, e As EventArgs) Handles chkHasEndDate.CheckedChanged
        ' Save reads dtpEndDate only while the box is checked, so the disabled picker and a NULL
        ' EndDate always go together.
        dtpEndDate.Enabled = chkHasEndDate.Checked
    End Sub

    Private Sub ClearInputFields()
        ' Resetting the ID to "0" puts the form back into insert mode for Save and makes Delete
        ' and Revise ask for a selection.
        lblFeeID.Text = "0"
        cmbFeeType.Text = ""
        txtRate.Text = "0.00"
        cmbUnit.Text = ""
        dtpEffectiveDate.Value = CDate("2025-01-01")
        ' Setting Checked to False raises CheckedChanged only if the box was checked, so the
        ' picker is disabled again below to cover the case where it was already unchecked.
        chkHasEndDate.Checked = False
        dtpEndDate.Value = Date.Now
        dtpEndDate.Enabled = False
        cmbTemperature.SelectedIndex = -1
        cmbContainerSize.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Clearing the grid selection as well keeps the highlighted row from looking like the one
    ''' being edited after the fields are reset to insert mode.
    ''' </summary>
    Private Sub btnNew_Click(sender As Object, e As EventArgs) Handles btnNew.Click
        ClearInputFields()
        dgvFees.ClearSelection()
        cmbFeeType.Focus()
    End Sub

    ''' <summary>
    ''' The checks run in field order and stop at the first failure, moving focus to the field that
    ''' needs fixing.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If cmbCustomer.SelectedValue Is Nothing Then
            MsgBox("Please select a customer.", vbExclamation)
            cmbCustomer.Focus()
            Return
        End If
        If String.IsNullOrWhiteSpace(cmbFeeType.Text) Then
            MsgBox("Please enter a Fee Type.", vbExclamation)
            cmbFeeType.Focus()
            Return
        End If
        If Not IsNumeric(txtRate.Text) Then
            MsgBox("Please enter a valid numeric Rate.", vbExclamation)
            txtRate.Focus()
            Return
        End If
        If String.IsNullOrWhiteSpace(cmbUnit.Text) Then
            MsgBox("Please select a Unit.", vbExclamation)
            cmbUnit.Focus()
            Return
        End If

        ' On update, CustomerID is written from the current combo, so a row loaded for one
        ' customer and saved after the combo has switched to another is moved to the second
        ' customer.
        Dim customerID As String = cmbCustomer.SelectedValue.ToString()
        Dim feeID As Integer = 0
        ' A label that is not numeric is treated as 0, which makes this save an insert.
        If IsNumeric(lblFeeID.Text) Then feeID = Convert.ToInt32(lblFeeID.Text)

        Dim feeType As String = cmbFeeType.Text
        Dim rate As Decimal = Convert.ToDecimal(txtRate.Text)
        Dim unit As String = cmbUnit.Text
        Dim effectiveDate As Date = dtpEffectiveDate.Value.Date
        ' Declared as Object so it can hold either a Date or DBNull.Value; .Date drops the time so
        ' 2025-03-15 14:30 is stored as 2025-03-15.
        Dim endDate As Object = If(chkHasEndDate.Checked, dtpEndDate.Value.Date, DBNull.Value)
        Dim temperatureType As Object = If(String.IsNullOrWhiteSpace(cmbTemperature.Text), DBNull.Value, cmbTemperature.Text)
        Dim containerSize As Object = If(String.IsNullOrWhiteSpace(cmbContainerSize.Text), DBNull.Value, cmbContainerSize.Text)

        Try
            DBopen(False)
            ' Only the UPDATE statement uses @FeeID, so that parameter is added just on that
            ' branch; the parameters shared by both statements follow.
            If feeID = 0 Then
                ' INSERT operation
                strSQL = "INSERT INTO FeeSchedule (CustomerID, FeeType, Rate, Unit, EffectiveDate, EndDate, TemperatureType, ContainerSize) " &
                         "VALUES (@CustomerID, @FeeType, @Rate, @Unit, @EffectiveDate, @EndDate, @TemperatureType, @ContainerSize)"
                cmd = New SqlCommand(strSQL, CONN)
            Else
                ' UPDATE operation
                strSQL = "UPDATE FeeSchedule SET CustomerID = @CustomerID, FeeType = @FeeType, Rate = @Rate, Unit = @Unit, " &
                         "EffectiveDate = @EffectiveDate, EndDate = @EndDate, TemperatureType = @TemperatureType, ContainerSize = @ContainerSize " &
                         "WHERE FeeScheduleID = @FeeID"
                cmd = New SqlCommand(strSQL, CONN)
                cmd.Parameters.AddWithValue("@FeeID", feeID)
            End If

            cmd.Parameters.AddWithValue("@CustomerID", customerID)
            cmd.Parameters.AddWithValue("@FeeType", feeType)
            cmd.Parameters.AddWithValue("@Rate", rate)
            cmd.Parameters.AddWithValue("@Unit", unit)
            cmd.Parameters.AddWithValue("@EffectiveDate", effectiveDate)
            cmd.Parameters.AddWithValue("@EndDate", endDate)
            cmd.Parameters.AddWithValue("@TemperatureType", temperatureType)
            cmd.Parameters.AddWithValue("@ContainerSize", containerSize)

            cmd.ExecuteNonQuery()

            ' Clearing first resets lblFeeID to "0", so the next Save inserts rather than
            ' overwriting the row just saved.
            ClearInputFields()
            LoadFeeGrid(customerID)
        Catch ex As Exception
            MsgBox("Error saving fee schedule: " & ex.Message, vbCritical)
        Finally
            ' Because LoadFeeGrid above assigns cmd, this disposes the command it left in the
            ' field.
            If cmd IsNot Nothing Then cmd.Dispose()
            DBClose()
        End Try
    End Sub

    ''' <summary>
    ''' Delete needs an ID loaded from the grid; the fresh form's "0" stops it before any database
    ''' work.
    ''' </summary>
    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        Dim feeID As Integer = 0
        If IsNumeric(lblFeeID.Text) Then feeID = Convert.ToInt32(lblFeeID.Text)

        If feeID = 0 Then
            MsgBox("Please select a fee entry to delete.", vbInformation)
            Return
        End If
        ' vbDefaultButton2 makes No the default, so pressing Enter cancels the delete instead of
        ' confirming it.
        If MsgBox("Delete this fee entry (ID: " & feeID.ToString() & ")?", vbQuestion Or vbYesNo Or vbDefaultButton2, "Confirm Delete") = MsgBoxResult.No Then Return

        Try
            DBopen(False)
            strSQL = "DELETE FROM FeeSchedule WHERE FeeScheduleID = @FeeID"
            cmd = New SqlCommand(strSQL, CONN)
            cmd.Parameters.AddWithValue("@FeeID", feeID)
            cmd.ExecuteNonQuery()

            MsgBox("Deleted successfully!", vbInformation)
            ClearInputFields()
            ' The grid is reloaded only when a customer is still selected, since LoadFeeGrid needs
            ' a customer code.
            If cmbCustomer.SelectedValue IsNot Nothing Then LoadFeeGrid(cmbCustomer.SelectedValue.ToString())
        Catch ex As Exception
            MsgBox("Error deleting fee entry: " & ex.Message, vbCritical)
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
            DBClose()
        End Try
    End Sub

    ' ==============================================================
    ' btnRevise_Click
    ' Logic: Ends the selected record on the day before the new date
    '        and creates a new record that starts at the selected date.
    ' ==============================================================
    Private Sub btnRevise_Click(sender As Object, e As EventArgs) Handles btnRevise.Click
        Dim currentFeeScheduleID As Integer = 0
        If IsNumeric(lblFeeID.Text) Then currentFeeScheduleID = Convert.ToInt32(lblFeeID.Text)

        If currentFeeScheduleID = 0 Then
            MsgBox("Please select an existing fee entry from the grid to revise.", vbInformation)
            Return
        End If

        ' The dialog is built in code, and the outer Finally disposes it on every path, including
        ' the early Return after an invalid rate.
        Dim revisionParamsForm As New Form()
        Try
            ' Configure the modal dialog
            revisionParamsForm.Text = "Revise Price"
            revisionParamsForm.Size = New Size(330, 240)
            revisionParamsForm.StartPosition = FormStartPosition.CenterParent
            revisionParamsForm.FormBorderStyle = FormBorderStyle.FixedDialog
            revisionParamsForm.MaximizeBox = False
            revisionParamsForm.MinimizeBox = False
            revisionParamsForm.Font = New Font("Segoe UI", 9)

            Dim lblNote As New Label With {.Text = "This will end the current fee and create a new one.", .Location = New Point(15, 10), .AutoSize = True, .ForeColor = Color.DimGray}
            Dim lblDate As New Label With {.Text = "New Effective Date:", .Location = New Point(15, 45), .AutoSize = True}
            Dim dtpRevisionDate As New DateTimePicker With {.Location = New Point(145, 42), .Format = DateTimePickerFormat.Short, .Width = 140}
            dtpRevisionDate.Value = DateTime.Today
            Dim lblRate As New Label With {.Text = "New Rate:", .Location = New Point(15, 85), .AutoSize = True}
            ' The new rate starts from the rate currently shown for the selected row, so the user
            ' only has to change it.
            Dim txtRevisionRate As New TextBox With {.Location = New Point(145, 82), .Width = 140, .Text = txtRate.Text, .TextAlign = HorizontalAlignment.Right}
            Dim btnOK As New Button With {.Text = "Apply Revision", .Location = New Point(40, 140), .DialogResult = DialogResult.OK, .Width = 110, .BackColor = Color.MediumSeaGreen, .ForeColor = Color.White, .FlatStyle = FlatStyle.Flat}
            Dim btnCancel As New Button With {.Text = "Cancel", .Location = New Point(160, 140), .DialogResult = DialogResult.Cancel, .Width = 90, .BackColor = Color.WhiteSmoke, .FlatStyle = FlatStyle.Flat}

            revisionParamsForm.Controls.Add(lblNote) : revisionParamsForm.Controls.Add(lblDate) : revisionParamsForm.Controls.Add(dtpRevisionDate)
            revisionParamsForm.Controls.Add(lblRate) : revisionParamsForm.Controls.Add(txtRevisionRate)
            revisionParamsForm.Controls.Add(btnOK) : revisionParamsForm.Controls.Add(btnCancel)
            revisionParamsForm.AcceptButton = btnOK : revisionParamsForm.CancelButton = btnCancel

            If revisionParamsForm.ShowDialog() = DialogResult.OK Then
                ' The rate is checked only after the dialog closes, so an invalid entry ends the
                ' revision and the user has to open the dialog again.
                If Not IsNumeric(txtRevisionRate.Text) Then MsgBox("Please enter a valid numeric Rate.", vbExclamation) : Return

                Dim newEffectiveDate As Date = dtpRevisionDate.Value.Date
                Dim newRate As Decimal = Convert.ToDecimal(txtRevisionRate.Text)
                ' The old row ends on the day before the new row starts, so the two date ranges do
                ' not overlap: a new date of 2025-03-01 gives the old row an EndDate of
                ' 2025-02-28.
                Dim dayBeforeNewStart As Date = newEffectiveDate.AddDays(-1)

                Dim tran As SqlTransaction = Nothing
                Try
                    DBopen(False)
                    ' Both statements run in one transaction, so the old row is never left closed
                    ' without its replacement.
                    tran = CONN.BeginTransaction()
                    ' Step 1: End the old fee (Sets EndDate so it expires when New fee starts)
                    strSQL = "UPDATE FeeSchedule SET EndDate = @OldEndDate WHERE FeeScheduleID = @FeeID"
                    ' Only EndDate changes, so the INSERT below can still copy the other columns
                    ' from this same row.
                    cmd = New SqlCommand(strSQL, CONN, tran)
                    cmd.Parameters.AddWithValue("@OldEndDate", dayBeforeNewStart)
                    cmd.Parameters.AddWithValue("@FeeID", currentFeeScheduleID)
                    cmd.ExecuteNonQuery()

                    ' Step 2: Insert new record starting at the selected date (EndDate is NULL so it is active)
                    strSQL = "INSERT INTO FeeSchedule (CustomerID, FeeType, Rate, Unit, EffectiveDate, EndDate, TemperatureType, ContainerSize) " &
                             "SELECT CustomerID, FeeType, @NewRate, Unit, @NewDate, NULL, TemperatureType, ContainerSize " &
                             "FROM FeeSchedule WHERE FeeScheduleID = @FeeID"
                    ' INSERT...SELECT copies CustomerID, FeeType, Unit, TemperatureType and
                    ' ContainerSize from the old row; only the rate and start date come from the
                    ' dialog, and EndDate is left NULL.
                    cmd = New SqlCommand(strSQL, CONN, tran)
                    cmd.Parameters.AddWithValue("@NewRate", newRate)
                    cmd.Parameters.AddWithValue("@NewDate", newEffectiveDate)
                    cmd.Parameters.AddWithValue("@FeeID", currentFeeScheduleID)
                    cmd.ExecuteNonQuery()
                    ' LoadFeeGrid below runs after the commit, so the reloaded grid already shows
                    ' both the closed row and its replacement.
                    tran.Commit()

                    MsgBox("Price revised successfully!", vbInformation)
                    ClearInputFields()
                    LoadFeeGrid(cmbCustomer.SelectedValue.ToString())
                Catch ex As Exception
                    ' A SqlTransaction's Connection becomes Nothing once it has been committed or
                    ' rolled back, so this skips rolling back a finished transaction, and any
                    ' error from Rollback is ignored so the original error is still shown.
                    If tran IsNot Nothing AndAlso tran.Connection IsNot Nothing Then
                        Try
                            tran.Rollback()
                        Catch
                        End Try
                    End If
                    MsgBox("Error revising price: " & ex.Message, vbCritical)
                Finally
                    If tran IsNot Nothing Then tran.Dispose()
                    If cmd IsNot Nothing Then cmd.Dispose()
                    DBClose()
                End Try
            End If
        Finally
            ' Disposing the dialog also disposes the controls added to it.
            If revisionParamsForm IsNot Nothing Then revisionParamsForm.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' ShowDialog(Me) makes this form the owner, so the help window stays on top and blocks this
    ''' form until it closes, and Using disposes it afterwards.
    ''' </summary>
    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Using keyword ensures memory is properly disposed after use
        Using helpForm As New frmFeeScheduleHelp()
            ' Show as modal dialog so user handles it before returning to main form
            helpForm.ShowDialog(Me)
        End Using
    End Sub
End Class
