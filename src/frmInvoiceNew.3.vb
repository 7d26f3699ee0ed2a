' Drives the new-invoice screen: at load it builds extra controls, selects the current calendar
' month and fills the customer list, then lets the user either reopen a saved invoice or
' recalculate fees for a customer and period. Calculated rows are kept in currentFeeDetails, while
' manual rows are split between manualFeeDetailsMain and manualFeeDetailsUnloading. cboInvoiceView
' chooses which categories and which manual list the grids show, so loading and recalculating must
' refill both manual lists before RefreshGridAndSummary runs. The storage text builders rebuild
' last month's charged pallet counts by adding the previous month's shipments back onto each
' beginning inventory.
Imports System.Data.SqlClient

Partial Public Class frmInvoiceNew
    Inherits Form

    ''' <summary>
    ''' Builds one sentence-style line for each storage type that has something to report. For
    ''' example, begInvFrozen 10 with 4 frozen shipped gives "FROZEN BEGINNING INVENTORY =
    ''' PREVIOUSLY CHARGED (14) - LAST MONTH SHIPPING OUT (4) = 10".
    ''' </summary>
    Private Function BuildStorageCalcText(begInvFrozen As Integer, begInvFresh As Integer, begInvDry As Integer, customerID As String, billingMonthStart As Date) As String
        Dim sb As New System.Text.StringBuilder()

        ' The shipping window is the month before billingMonthStart, ending at billingMonthStart.
        ' AddMonths clamps the day, so a start on the 31st maps to the last day of a shorter
        ' previous month.
        Dim prevBillingStart As Date = billingMonthStart.AddMonths(-1)
        Dim shippingOut = GetShippedOutDuringPeriod(customerID, prevBillingStart, billingMonthStart)

        ' Shipped counts are read by the fixed keys "FZ", "CL" and "Dry", so the result of
        ' GetShippedOutDuringPeriod must hold all three keys.
        Dim shippedFZ As Integer = shippingOut("FZ")
        Dim shippedCL As Integer = shippingOut("CL")
        Dim shippedDry As Integer = shippingOut("Dry")

        ' The previously charged count is rebuilt as beginning plus shipped, so that the printed
        ' subtraction previous minus shipped comes out equal to the beginning value.
        Dim nFZ As Integer = begInvFrozen + shippedFZ
        Dim nCL As Integer = begInvFresh + shippedCL
        Dim nDry As Integer = begInvDry + shippedDry

        ' A type is shown when either its previous or its beginning count is positive. With 0 at
        ' the beginning and 0 shipped, the line is left out entirely.
        If nFZ > 0 OrElse begInvFrozen > 0 Then
            sb.AppendLine($"FROZEN BEGINNING INVENTORY = PREVIOUSLY CHARGED ({nFZ}) - LAST MONTH SHIPPING OUT ({shippedFZ}) = {begInvFrozen}")
        End If

        If nCL > 0 OrElse begInvFresh > 0 Then
            sb.AppendLine($"FRESH BEGINNING INVENTORY = PREVIOUSLY CHARGED ({nCL}) - LAST MONTH SHIPPING OUT ({shippedCL}) = {begInvFresh}")
        End If

        If nDry > 0 OrElse begInvDry > 0 Then
            sb.AppendLine($"DRY BEGINNING INVENTORY = PREVIOUSLY CHARGED ({nDry}) - LAST MONTH SHIPPING OUT ({shippedDry}) = {begInvDry}")
        End If

        ' TrimEnd drops the newline that the last AppendLine leaves behind. When no type
        ' qualifies, the result is an empty string.
        Return sb.ToString().TrimEnd()
    End Function


    ''' <summary>
    ''' Compact, column-style form of BuildStorageCalcText, with the same arithmetic and the same
    ''' per-type conditions. A type with previous 14, shipped 4 and beginning 10 prints "Frozen  =
    ''' 14  -  4  =  10" under a single header row.
    ''' </summary>
    Private Function BuildStorageCalcTextShort(begInvFrozen As Integer, begInvFresh As Integer, begInvDry As Integer, customerID As String, billingMonthStart As Date) As String
        Dim sb As New System.Text.StringBuilder()

        Dim prevBillingStart As Date = billingMonthStart.AddMonths(-1)
        Dim shippingOut = GetShippedOutDuringPeriod(customerID, prevBillingStart, billingMonthStart)

        Dim shippedFZ As Integer = shippingOut("FZ")
        Dim shippedCL As Integer = shippingOut("CL")
        Dim shippedDry As Integer = shippingOut("Dry")

        Dim nFZ As Integer = begInvFrozen + shippedFZ
        Dim nCL As Integer = begInvFresh + shippedCL
        Dim nDry As Integer = begInvDry + shippedDry

        ' If nothing to show for any type, return empty
        Dim hasData As Boolean = False
        If nFZ > 0 OrElse begInvFrozen > 0 Then hasData = True
        If nCL > 0 OrElse begInvFresh > 0 Then hasData = True
        If nDry > 0 OrElse begInvDry > 0 Then hasData = True
        ' Returning early keeps the header row from appearing on its own when no type qualifies.
        If Not hasData Then Return ""

        sb.AppendLine($"BEGINNING  =  PREVIOUSLY  -  LAST SHIPPING")

        If nFZ > 0 OrElse begInvFrozen > 0 Then
            sb.AppendLine($"  Frozen  =  {nFZ}  -  {shippedFZ}  =  {begInvFrozen}")
        End If

        If nCL > 0 OrElse begInvFresh > 0 Then
            sb.AppendLine($"  Fresh   =  {nCL}  -  {shippedCL}  =  {begInvFresh}")
        End If

        If nDry > 0 OrElse begInvDry > 0 Then
            sb.AppendLine($"  Dry     =  {nDry}  -  {shippedDry}  =  {begInvDry}")
        End If

        Return sb.ToString().TrimEnd()
    End Function
    Private Sub frmInvoiceNew_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' A failure here only shows a message and the load continues, so any later use of
            ' these objects can meet Nothing.
            calculator = New BillingCalculator()
            dbManager = New DatabaseManager()
            currentFeeDetails = New List(Of CalculatedFeeDetail)()
            manualFeeDetails = New List(Of CalculatedFeeDetail)()
        Catch ex As Exception
            MsgBox("Initialization Warning: " & ex.Message & vbCrLf & ex.StackTrace)
        End Try

        ApplyCustomFormatToAllDatePickers(Me, "yyyy-MM-dd")
        LoadCustomerComboBox()
        ClearCalculationTextBoxes()
        lblCustomer.Text = ""
        ProgressBar1.Visible = False
        lblProgress.Text = "Ready"

        ' The period defaults to the whole current month. DaysInMonth picks the real last day, for
        ' example 29 for a leap-year February, and the invoice date defaults to today.
        DTPicker1.Value = New Date(Now.Year, Now.Month, 1)
        DTPicker2.Value = New Date(Now.Year, Now.Month, Date.DaysInMonth(Now.Year, Now.Month))
        DTPicker3.Value = Now.Date

        SetupGridStyle(DataGridView1)
        SetupGridStyle(DataGridView2)

        ' When the index actually changes, this raises cboInvoiceView_SelectedIndexChanged. The
        ' handler points manualFeeDetails at manualFeeDetailsMain, and it skips the refresh
        ' because currentFeeDetails is still empty.
        cboInvoiceView.SelectedIndex = 0

        ' Setup context menu for manual grid
        Dim gridMenu As New ContextMenuStrip()
        ' Both menu items act on DataGridView1, the grid that the right-click menu is attached to.
        Dim itemCredit = DirectCast(gridMenu.Items.Add("Apply Credit..."), ToolStripMenuItem)
        AddHandler itemCredit.Click, AddressOf ApplyCreditItem_Click
        gridMenu.Items.Add(New ToolStripSeparator())
        Dim itemDelete = DirectCast(gridMenu.Items.Add("Delete Manual Item"), ToolStripMenuItem)
        AddHandler itemDelete.Click, AddressOf DeleteManualItem_Click
        DataGridView1.ContextMenuStrip = gridMenu

        ' --- Create the Manual Type Controls ---
        Try
            ' 1. Create the Label
            Me.lblManualType = New Label()
            lblManualType.Text = "Charge Type :"
            ' The positions are fixed coordinates inside grpManualEntry, so moving other controls
            ' in that group box may overlap these two.
            lblManualType.Location = New Point(13, 186)
            lblManualType.Size = New Size(90, 17)
            lblManualType.TextAlign = ContentAlignment.MiddleLeft

            ' 2. Create the ComboBox
            Me.cboManualType = New ComboBox()
            cboManualType.DropDownStyle = ComboBoxStyle.DropDownList
            cboManualType.Location = New Point(110, 182)
            cboManualType.Size = New Size(150, 24)
            cboManualType.Items.Add("General Charge")
            cboManualType.Items.Add("White Pallet Charge")
            cboManualType.Items.Add("CHEP Pallet Charge")
            cboManualType.SelectedIndex = 0
            AddHandler cboManualType.SelectedIndexChanged, AddressOf cboManualType_SelectedIndexChanged

            ' 3. Add them to the GroupBox
            grpManualEntry.Controls.Add(lblManualType)
            grpManualEntry.Controls.Add(cboManualType)

        Catch ex As Exception
            MsgBox("Error adding Manual Type control: " & ex.Message)
        End Try

        ' ============================================================
        ' CREATE STORAGE CALCULATION GROUP BOX (below Summary)
        ' ============================================================
        Try
            ' Docked to the top of Panel2, so its vertical place is set by its order among the
            ' other docked controls.
            Me.grpStorageCalc = New System.Windows.Forms.GroupBox()
            Me.grpStorageCalc.Text = "Storage Calculation"
            Me.grpStorageCalc.Dock = System.Windows.Forms.DockStyle.Top
            Me.grpStorageCalc.Height = 80
            Me.grpStorageCalc.Padding = New System.Windows.Forms.Padding(6)
            Me.grpStorageCalc.Font = New System.Drawing.Font("Segoe UI", 9, System.Drawing.FontStyle.Regular)

            Me.lblStorageCalc = New Label()
            Me.lblStorageCalc.Dock = DockStyle.Fill
            Me.lblStorageCalc.Text = ""
            Me.lblStorageCalc.Font = New Font("Consolas", 9, FontStyle.Bold)
            Me.lblStorageCalc.ForeColor = Color.Black
            Me.lblStorageCalc.BackColor = Color.Yellow
            Me.lblStorageCalc.TextAlign = ContentAlignment.MiddleLeft
            Me.lblStorageCalc.AutoSize = False
            Me.lblStorageCalc.Padding = New Padding(4)


            ' Add the label to the group box
            grpStorageCalc.Controls.Add(Me.lblStorageCalc)

            ' Insert grpStorageCalc into Panel2 right before grpSummary
            Dim p2 = splitContainerMain.Panel2
            ' Docked controls are laid out in reverse child order. Taking grpSummary's old index
            ' pushes grpSummary one place later, so it docks first and the storage box sits just
            ' below it.
            Dim summaryIdx As Integer = p2.Controls.IndexOf(grpSummary)
            p2.Controls.Add(grpStorageCalc)
            p2.Controls.SetChildIndex(grpStorageCalc, summaryIdx)

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Maps the view selector to fee categories: index 1 is the main invoice without Unloading,
    ''' index 2 is Unloading only, and index 0, a missing selector or no selection give all five
    ''' categories.
    ''' </summary>
    Private Function GetActiveCategories() As List(Of String)
        If cboInvoiceView Is Nothing OrElse cboInvoiceView.SelectedIndex < 0 Then
            Return New List(Of String) From {"Receiving", "Storage", "Shipping", "Unloading", "Other"}
        End If

        Select Case cboInvoiceView.SelectedIndex
            Case 1
                Return New List(Of String) From {"Receiving", "Storage", "Shipping", "Other"}
            Case 2
                Return New List(Of String) From {"Unloading"}
            Case Else
                Return New List(Of String) From {"Receiving", "Storage", "Shipping", "Unloading", "Other"}
        End Select
    End Function

    ''' <summary>
    ''' Only index 2 uses the unloading manual list. Indexes 0 and 1, and the no-selection case,
    ''' share manualFeeDetailsMain, so the all-categories view shows only main manual rows.
    ''' </summary>
    Private Function GetCurrentManualList() As List(Of CalculatedFeeDetail)
        If cboInvoiceView Is Nothing OrElse cboInvoiceView.SelectedIndex < 0 Then
            Return manualFeeDetailsMain
        End If
        Select Case cboInvoiceView.SelectedIndex
            Case 1
                Return manualFeeDetailsMain
            Case 2
                Return manualFeeDetailsUnloading
            Case Else
                Return manualFeeDetailsMain
        End Select
    End Function

    Private Sub cboInvoiceView_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboInvoiceView.SelectedIndexChanged
        ' Just refresh the GridViews using the existing in-memory data filtered by the chosen view!
        manualFeeDetails = GetCurrentManualList()

        ' No data is reloaded here, only re-filtered. Before any calculation or load, switching
        ' the view changes just the manual list reference and the caption.
        If currentFeeDetails IsNot Nothing AndAlso currentFeeDetails.Count > 0 Then
            RefreshGridAndSummary()
        End If

        ' Update the details caption
        Select Case cboInvoiceView.SelectedIndex
            Case 1
                grpDetails.Text = "Calculation Details - Main Invoice"
            Case 2
                grpDetails.Text = "Calculation Details - Unloading Only"
            Case Else
                grpDetails.Text = "Calculation Details"
        End Select
    End Sub

    ''' <summary>
    ''' Moves the period back one month and sets the end date to the day before the same day of the
    ''' following month. A start on the 15th gives a new start on the 15th of the previous month and
    ''' an end on the 14th of the month after that.
    ''' </summary>
    Private Sub btnPrev_Click(sender As Object, e As EventArgs) Handles btnPrev.Click
        Try
            Dim currentStart As Date = DTPicker1.Value
            Dim newStart As Date

            ' 1. Calculate Target Start Date (Subtract 1 Month from current start)
            newStart = currentStart.AddMonths(-1)

            ' 2. Handle Anchoring (If start is 1st of month, previous start MUST be 1st of previous month)
            If currentStart.Day = 1 Then
                ' For a start on the 1st, the result matches AddMonths(-1) on the date. Rebuilding
                ' it with New Date also drops any time of day held in the picker value, so the new
                ' period starts at midnight.
                Dim targetMonth = New Date(currentStart.Year, currentStart.Month, 1).AddMonths(-1)
                newStart = targetMonth
            End If

            ' 3. Calculate Natural End Date (One month later, minus 1 day)
            Dim tempEnd As Date = newStart.AddMonths(1).AddDays(-1)

            DTPicker1.Value = newStart
            DTPicker2.Value = tempEnd

        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of btnPrev_Click going forward. A start on the 1st gives the 1st of the next month
    ''' and an end on that month's last day.
    ''' </summary>
    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        Try
            Dim currentStart As Date = DTPicker1.Value
            Dim newStart As Date

            ' 1. Calculate Target Start Date (Add 1 Month to current start)
            newStart = currentStart.AddMonths(1)

            ' 2. Handle Anchoring (If start is 1st of month, next start MUST be 1st of next month)
            If currentStart.Day = 1 Then
                Dim targetMonth = New Date(currentStart.Year, currentStart.Month, 1).AddMonths(1)
                newStart = targetMonth
            End If

            ' 3. Calculate Natural End Date (One month later, minus 1 day)
            Dim tempEnd As Date = newStart.AddMonths(1).AddDays(-1)

            DTPicker1.Value = newStart
            DTPicker2.Value = tempEnd

        Catch
        End Try
    End Sub

    Private Sub btnMonthlySummary_Click(sender As Object, e As EventArgs) Handles btnMonthlySummary.Click
        ' Grid columns are generated from the public members of MonthlySummaryRow, so the column
        ' names checked below must match those member names.
        Dim summary As List(Of DatabaseManager.MonthlySummaryRow) = dbManager.GetMonthlyBillingSummary()

        If summary Is Nothing OrElse summary.Count = 0 Then
            MsgBox("No billing data found.", MsgBoxStyle.Information)
            Return
        End If

        Dim subForm As New Form()
        subForm.Text = "Monthly Billing Summary"
        subForm.Size = New Size(1100, 600)
        subForm.StartPosition = FormStartPosition.CenterParent

        Dim dgvSummary As New DataGridView()
        dgvSummary.Dock = DockStyle.Fill
        dgvSummary.ReadOnly = True
        dgvSummary.AllowUserToAddRows = False
        dgvSummary.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        dgvSummary.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        dgvSummary.EnableHeadersVisualStyles = False
        dgvSummary.ColumnHeadersDefaultCellStyle.BackColor = Color.LightSteelBlue

        ' Bind DataSource first so AutoGenerateColumns makes all columns
        dgvSummary.DataSource = summary

        ' DataBindingComplete fires AFTER columns are "ready" in the binding cycle.
        AddHandler dgvSummary.DataBindingComplete, Sub(sender2, args)
                                                       With dgvSummary
                                                           ' Each style is applied only when its column exists,
                                                           ' so a missing member in the summary rows leaves
                                                           ' that column unstyled instead of failing.
                                                           If .Columns.Contains("Customer") Then .Columns("Customer").DefaultCellStyle.Font = New Font("Segoe UI", 10, FontStyle.Bold)
                                                           If .Columns.Contains("FZ_Pallets") Then .Columns("FZ_Pallets").DefaultCellStyle.BackColor = Color.AliceBlue
                                                           If .Columns.Contains("CL_Pallets") Then .Columns("CL_Pallets").DefaultCellStyle.BackColor = Color.LightCyan
                                                           If .Columns.Contains("CHEP_Pallets") Then .Columns("CHEP_Pallets").DefaultCellStyle.BackColor = Color.AliceBlue
                                                           If .Columns.Contains("CHEP_Total") Then .Columns("CHEP_Total").DefaultCellStyle.BackColor = Color.LightCyan
                                                           If .Columns.Contains("Stor_Total") Then
                                                               .Columns("Stor_Total").DefaultCellStyle.Font = New Font("Segoe UI", 10, FontStyle.Bold)
                                                               .Columns("Stor_Total").DefaultCellStyle.ForeColor = Color.DarkRed
                                                           End If
                                                           If .Columns.Contains("GrandTotal") Then
                                                               .Columns("GrandTotal").DefaultCellStyle.Font = New Font("Segoe UI", 10, FontStyle.Bold)
                                                               .Columns("GrandTotal").DefaultCellStyle.BackColor = Color.LightYellow
                                                               .Columns("GrandTotal").DefaultCellStyle.ForeColor = Color.DarkGreen
                                                           End If
                                                           If .Columns.Contains("BillingPeriod") Then .Columns("BillingPeriod").Width = 90
                                                       End With
                                                   End Sub

        ' --- Totals footer ---
        Dim grandTotal As Decimal = summary.Sum(Function(r) r.GrandTotal)
        Dim totalLabel As New Label()
        totalLabel.Dock = DockStyle.Bottom
        totalLabel.Height = 30
        totalLabel.TextAlign = ContentAlignment.MiddleRight
        totalLabel.Font = New Font("Segoe UI", 11, FontStyle.Bold)
        totalLabel.Text = $"Grand Total: ${grandTotal:N2}  |  Records: {summary.Count}"

        ' The label is added after the grid, and later children dock first. The label therefore
        ' takes the bottom strip and the Fill grid gets the rest.
        subForm.Controls.Add(dgvSummary)
        subForm.Controls.Add(totalLabel)
        ' The dialog is modal, so Dispose runs only after the user closes it.
        subForm.ShowDialog()
        subForm.Dispose()
    End Sub

    Private Sub btnLoadInvoiceList_Click(sender As Object, e As EventArgs) Handles btnLoadInvoiceList.Click

        Dim subForm As New Form()
        subForm.Text = "Select Saved Invoice"
        subForm.Size = New Size(700, 400)
        Dim dgvList As New DataGridView()

        Dim custCode As String = ""
        Dim headers As List(Of DatabaseManager.InvoiceHeader)

        ' The customer filter comes from lblCustomer.Text, not from the combo's value. With no
        ' customer selected, Nothing is passed to GetInvoiceList.
        If cmbCustomer.SelectedIndex >= 0 Then
            custCode = lblCustomer.Text
            headers = dbManager.GetInvoiceList(custCode)
        Else
            headers = dbManager.GetInvoiceList(Nothing)
        End If

        If headers Is Nothing OrElse headers.Count = 0 Then
            MsgBox("No saved invoices found.", MsgBoxStyle.Information)
            Return
        End If

        dgvList.Dock = DockStyle.Fill
        dgvList.ReadOnly = True
        dgvList.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        dgvList.DataSource = headers

        Dim btnPanel As New Panel() With {.Dock = DockStyle.Bottom, .Height = 40}
        Dim btnLoad As New Button() With {.Text = "Load Selected", .Dock = DockStyle.Left, .Width = 200}
        Dim btnExportAll As New Button() With {.Text = "Batch Export PDF", .Dock = DockStyle.Right, .Width = 200}
        btnPanel.Controls.Add(btnLoad)
        btnPanel.Controls.Add(btnExportAll)

        subForm.Controls.Add(dgvList)
        subForm.Controls.Add(btnPanel)

        ' Both buttons act on selections in dgvList through LoadAction and BatchExportAction while
        ' the dialog stays open.
        AddHandler btnLoad.Click, AddressOf LoadAction
        AddHandler btnExportAll.Click, AddressOf BatchExportAction

        subForm.ShowDialog()
        subForm.Dispose()
    End Sub

    ''' <summary>
    ''' Finds the customer by matching the CCode column of each bound DataRowView, which works
    ''' because the combo is bound to a DataTable. If nothing matches, the combo selection is left
    ''' unchanged, but the dates and invoice number are still overwritten.
    ''' </summary>
    Private Sub SetInvoiceHeaderUI(header As DatabaseManager.InvoiceHeader)
        For i As Integer = 0 To cmbCustomer.Items.Count - 1
            Dim row As DataRowView = DirectCast(cmbCustomer.Items(i), DataRowView)
            If row("CCode").ToString() = header.CustomerID Then
                cmbCustomer.SelectedIndex = i
                Exit For
            End If
        Next
        DTPicker1.Value = header.BillingPeriodStart
        DTPicker2.Value = header.BillingPeriodEnd
        txtInvoiceNo.Text = header.InvoiceNumber
        DTPicker3.Value = header.InvoiceDate
    End Sub

    Private Sub SetupGridStyle(dgv As DataGridView)
        ' Header visual styles must be turned off, or the system theme ignores the header
        ' BackColor set on the next line.
        dgv.EnableHeadersVisualStyles = False
        dgv.ColumnHeadersDefaultCellStyle.BackColor = Color.LightSteelBlue
        dgv.ColumnHeadersDefaultCellStyle.ForeColor = Color.Black
        dgv.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        dgv.SelectionMode = DataGridViewSelectionMode.FullRowSelect
    End Sub

    Private Sub LoadCustomerComboBox()
        Dim dt As New DataTable()
        Try
            ' Uses the shared CONN connection, and the Finally block closes it even when the fill
            ' fails.
            DBopen(False)
            ' LIKE '%O%' keeps every customer whose CType contains an O anywhere.
            Using adapter As New SqlDataAdapter("SELECT CCode, CName FROM TSCustomer WHERE CType LIKE '%O%' ORDER BY CName", CONN)
                adapter.Fill(dt)
            End Using
            cmbCustomer.DisplayMember = "CName"
            cmbCustomer.ValueMember = "CCode"
            cmbCustomer.DataSource = dt
            ' The form starts with no customer selected, so btnShow_Click does nothing until the
            ' user picks one.
            cmbCustomer.SelectedIndex = -1
            cmbCustomer.Text = ""
        Catch ex As Exception
            MsgBox("Error loading customers: " & ex.Message, MsgBoxStyle.Critical)
        Finally
            DBClose()
        End Try
    End Sub

    Private Sub btnShow_Click(sender As Object, e As EventArgs) Handles btnShow.Click
        If cmbCustomer.SelectedIndex = -1 Then Exit Sub

        Dim custID As String = lblCustomer.Text
        Dim startDate As Date = DTPicker1.Value
        Dim endDate As Date = DTPicker2.Value

        ' Check if Invoice Exists in Database
        Dim existingHeader = dbManager.GetInvoiceHeader(custID, startDate)

        If existingHeader IsNot Nothing Then
            Dim msg As String = $"An invoice ({existingHeader.InvoiceNumber}) already exists for this period." & vbCrLf &
                                    "Yes: LOAD saved invoice (Edit Mode)." & vbCrLf &
                                    "No: RE-CALCULATE (Overwrite Mode)."

            Dim result = MsgBox(msg, MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, "Invoice Found")

            ' Cancel does nothing, Yes opens the saved invoice, and No falls through to
            ' CalculateFresh, which recalculates and saves over it.
            If result = MsgBoxResult.Cancel Then
                Exit Sub
            ElseIf result = MsgBoxResult.Yes Then
                LoadSavedInvoice(existingHeader)
                Exit Sub
            End If
        End If

        CalculateFresh(custID, startDate, endDate)
    End Sub

    Private Sub LoadSavedInvoice(header As DatabaseManager.InvoiceHeader)
        ProgressBar1.Visible = True
        lblProgress.Text = "Loading saved invoice..."
        ' DoEvents lets the progress bar and label repaint before the blocking database read.
        Application.DoEvents()

        Try
            currentFeeDetails = GetCalculatedDetailsFromDB(header.CustomerID, header.BillingPeriodStart, header.BillingPeriodEnd)

            ' The loaded manual rows replace both views' lists; manualFeeDetails is the one of the
            ' chosen view.
            manualFeeDetailsMain.Clear()
            manualFeeDetailsUnloading.Clear()
            Dim manualItemsToMove As New List(Of CalculatedFeeDetail)()
            For Each item In currentFeeDetails
                ' A row is treated as manual when its FeeType is ManualAdjustment, or when its
                ' ReferenceNumber is "Manual" or starts with "PendingCharge-".
                If item.FeeType = "ManualAdjustment" OrElse
               (item.ReferenceNumber IsNot Nothing AndAlso
                (item.ReferenceNumber = "Manual" OrElse item.ReferenceNumber.StartsWith("PendingCharge-"))) Then

                    ' Manual rows in the Unloading category go to the unloading list, and all
                    ' other manual rows go to the main list.
                    If item.FeeCategory = "Unloading" Then manualFeeDetailsUnloading.Add(item) Else manualFeeDetailsMain.Add(item)
                    manualItemsToMove.Add(item)
                End If
            Next
            ' Removal happens in a second pass because removing items from currentFeeDetails
            ' inside its own For Each would throw.
            For Each manualItem In manualItemsToMove
                currentFeeDetails.Remove(manualItem)
            Next

            txtInvoiceNo.Text = header.InvoiceNumber

            ' Refresh UI to sync everything based on the selected View (Main vs Unloading)
            RefreshGridAndSummary()

            lblProgress.Text = "Loaded: " & header.InvoiceNumber
        Catch ex As Exception
            MsgBox("Error loading invoice: " & ex.Message)
        Finally
            ProgressBar1.Visible = False
        End Try
    End Sub

    Private Sub CalculateFresh(customerID As String, startDate As DateTime, endDate As DateTime)
        ProgressBar1.Visible = True
        lblProgress.Text = "Calculating..."
        Application.DoEvents()

        Try
            ' Fees are computed and stored first, then read back from the database, so the grid
            ' shows exactly what was saved.
            Dim success = calculator.CalculateAndSaveFees(customerID, startDate, endDate)

            If success Then
                currentFeeDetails = GetCalculatedDetailsFromDB(customerID, startDate, endDate)

                ' All manual rows are discarded on recalculation. Only unapplied pending charges
                ' come back, and they go to the main list, never to the unloading one.
                manualFeeDetails.Clear()
                manualFeeDetailsMain.Clear()
                manualFeeDetailsUnloading.Clear()

                Dim unapplied = dbManager.GetUnappliedPendingCharges(customerID, startDate, endDate)
                If unapplied IsNot Nothing AndAlso unapplied.Count > 0 Then
                    manualFeeDetailsMain.AddRange(unapplied)
                End If

                ' An empty invoice number marks these figures as not yet tied to a saved invoice.
                ' The refresh runs after the manual lists are refilled so the totals include the
                ' pending charges.
                txtInvoiceNo.Text = ""
                RefreshGridAndSummary()
                LoadFailedLookupsToGrid()
                lblProgress.Text = "Calculation complete."
            Else
                MsgBox("Calculation failed.", MsgBoxStyle.Critical)
            End If
        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
        Finally
            ProgressBar1.Visible = False
        End Try
    End Sub

End Class
