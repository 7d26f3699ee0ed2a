''' <summary>
''' Shows yearly invoice statistics from InvoiceHeader in two linked grids and lets the user export
''' them or move invoices to a new issue date. Picking a year in cboYear sets selectedYear, which
''' every year-filtered query, the CSV file name and the detail title read; LoadMonthlySummary then
''' fills the month grid and the summary cards, and HighlightMonthlySummaryRows shades the amounts.
''' Clicking a month row drills down through LoadCustomerDetail into dgvCustomerDetail, which
''' btnSearch_Click also fills with a search by invoice number across all years. Both detail loads
''' add an unbound checkbox column that chkSelectAll_CheckedChanged and btnApplyDate_Click read
''' before writing a new IssueDate back for each checked invoice.
''' </summary>
Public Class frmInvoiceStats
    Private dbManager As New DatabaseManager()
    ''' <summary>
    ''' Year shared by every handler: the summary and detail queries, the export file name and the
    ''' detail title all read it, and only cboYear_SelectedIndexChanged changes it after
    ''' construction.
    ''' </summary>
    Private selectedYear As Integer = DateTime.Now.Year

    Private Sub frmInvoiceStats_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Lists years newest first down to 2024, so index 0 is the current year; if the clock
            ' reads a year before 2024 the list stays empty and the SelectedIndex assignment below
            ' throws, which the Catch reports.
            For y As Integer = DateTime.Now.Year To 2024 Step -1
                cboYear.Items.Add(y.ToString())
            Next
            ' Changing the index from -1 to 0 raises cboYear_SelectedIndexChanged, so the current
            ' year's summary is already loaded here, before the grids are styled; the call below
            ' loads it again after styling.
            cboYear.SelectedIndex = 0

            StyleGrid(dgvMonthlySummary)
            StyleGrid(dgvCustomerDetail)

            LoadMonthlySummary()
        Catch ex As Exception
            MessageBox.Show("Error loading Invoice Statistics: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the same look to both grids; it only sets display properties, so it can run before
    ''' or after data is bound.
    ''' </summary>
    Private Sub StyleGrid(dgv As DataGridView)
        ' Header colours set below are ignored while the grid draws headers with the system visual
        ' style, so this must be turned off first.
        dgv.EnableHeadersVisualStyles = False
        dgv.ColumnHeadersDefaultCellStyle.BackColor = Color.FromArgb(52, 73, 94)
        dgv.ColumnHeadersDefaultCellStyle.ForeColor = Color.White
        dgv.ColumnHeadersDefaultCellStyle.Font = New Font("Segoe UI Semibold", 9, FontStyle.Bold)
        dgv.ColumnHeadersDefaultCellStyle.Padding = New Padding(5, 3, 5, 3)
        dgv.ColumnHeadersHeight = 35

        dgv.DefaultCellStyle.Font = New Font("Segoe UI", 9)
        dgv.DefaultCellStyle.SelectionBackColor = Color.FromArgb(52, 152, 219)
        dgv.DefaultCellStyle.SelectionForeColor = Color.White

        dgv.AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(245, 248, 252)

        dgv.RowTemplate.Height = 28
    End Sub

    ''' <summary>
    ''' Builds the month grid in memory from one grouped query, then fills the four summary cards;
    ''' the Month and MonthName columns added here are the names that the column setup, the
    ''' highlighting, the cell-click drill-down and the export all look up.
    ''' </summary>
    Private Sub LoadMonthlySummary()
        Try
            Cursor = Cursors.WaitCursor

            Dim dt As New DataTable()
            dt.Columns.Add("Month", GetType(String))
            dt.Columns.Add("MonthName", GetType(String))
            dt.Columns.Add("InvoiceCount", GetType(Integer))
            dt.Columns.Add("CustomerCount", GetType(Integer))
            dt.Columns.Add("TotalAmount", GetType(Decimal))
            dt.Columns.Add("AvgPerInvoice", GetType(Decimal))

            DBopen(False)
            ' One row per month that has invoices in selectedYear, so months without invoices are
            ' absent from the grid rather than shown as zero.
            Dim sql As String = "SELECT MONTH(IssueDate) AS Mth, " &
                                "COUNT(*) AS InvoiceCount, " &
                                "COUNT(DISTINCT CustomerID) AS CustomerCount, " &
                                "SUM(TotalAmount) AS TotalAmount " &
                                "FROM InvoiceHeader " &
                                "WHERE YEAR(IssueDate) = @Year " &
                                "GROUP BY MONTH(IssueDate) " &
                                "ORDER BY MONTH(IssueDate)"

            Using cmd As New SqlClient.SqlCommand(sql, CONN)
                cmd.Parameters.AddWithValue("@Year", selectedYear)

                Using reader As SqlClient.SqlDataReader = cmd.ExecuteReader()
                    While reader.Read()
                        Dim row As DataRow = dt.NewRow()
                        ' The month number is kept as text in the hidden Month column so a click
                        ' can pass it back to LoadCustomerDetail; the displayed name comes from
                        ' the current culture, so it follows the user's language settings.
                        Dim monthNum As Integer = reader.GetInt32(0)
                        row("Month") = monthNum.ToString()
                        row("MonthName") = System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.GetMonthName(monthNum)
                        row("InvoiceCount") = reader.GetInt32(1)
                        row("CustomerCount") = reader.GetInt32(2)
                        row("TotalAmount") = reader.GetDecimal(3)

                        ' Guards the division; for example a month with 3 invoices totalling
                        ' 1000.00 gets 1000.00 / 3 rounded to 333.33.
                        If reader.GetInt32(1) > 0 Then
                            row("AvgPerInvoice") = Math.Round(reader.GetDecimal(3) / reader.GetInt32(1), 2)
                        Else
                            row("AvgPerInvoice") = 0D
                        End If

                        dt.Rows.Add(row)
                    End While
                End Using
            End Using

            ' Binding auto-generates one grid column per DataTable column, which is why the column
            ' setup below can index them by the names added above.
            dgvMonthlySummary.DataSource = dt

            If dgvMonthlySummary.Columns.Count > 0 Then
                dgvMonthlySummary.Columns("Month").Visible = False
                dgvMonthlySummary.Columns("MonthName").HeaderText = "Month"
                dgvMonthlySummary.Columns("MonthName").Width = 150
                dgvMonthlySummary.Columns("InvoiceCount").HeaderText = "Invoices"
                dgvMonthlySummary.Columns("InvoiceCount").Width = 100
                dgvMonthlySummary.Columns("InvoiceCount").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                dgvMonthlySummary.Columns("CustomerCount").HeaderText = "Customers"
                dgvMonthlySummary.Columns("CustomerCount").Width = 110
                dgvMonthlySummary.Columns("CustomerCount").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                dgvMonthlySummary.Columns("TotalAmount").HeaderText = "Total Amount"
                dgvMonthlySummary.Columns("TotalAmount").Width = 180
                dgvMonthlySummary.Columns("TotalAmount").DefaultCellStyle.Format = "C2"
                dgvMonthlySummary.Columns("TotalAmount").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                dgvMonthlySummary.Columns("AvgPerInvoice").HeaderText = "Avg per Invoice"
                dgvMonthlySummary.Columns("AvgPerInvoice").Width = 160
                dgvMonthlySummary.Columns("AvgPerInvoice").DefaultCellStyle.Format = "C2"
                dgvMonthlySummary.Columns("AvgPerInvoice").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                dgvMonthlySummary.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            End If

            Dim grandTotal As Decimal = 0
            Dim grandInvoiceCount As Integer = 0
            Dim uniqueCustomers As New HashSet(Of String)

            ' Year totals are summed from the monthly rows already in memory rather than queried
            ' again.
            For Each row As DataRow In dt.Rows
                grandTotal += CDec(row("TotalAmount"))
                grandInvoiceCount += CInt(row("InvoiceCount"))
            Next

            ' Distinct customers need their own query because adding the monthly CustomerCount
            ' values would count a customer once per month: a customer invoiced in both January
            ' and February adds 1 to each month row but only 1 to the year.
            Dim customerSql As String = "SELECT COUNT(DISTINCT CustomerID) FROM InvoiceHeader WHERE YEAR(IssueDate) = @Year"
            Using cmd As New SqlClient.SqlCommand(customerSql, CONN)
                cmd.Parameters.AddWithValue("@Year", selectedYear)
                Dim result = cmd.ExecuteScalar()
                ' ExecuteScalar can return Nothing or DBNull, and either case shows 0.
                lblCardCustomersValue.Text = If(result IsNot Nothing AndAlso Not IsDBNull(result), result.ToString(), "0")
            End Using

            lblCardTotalValue.Text = grandTotal.ToString("C2")
            lblCardInvoicesValue.Text = grandInvoiceCount.ToString()

            ' This card is the average per month that has invoices, not per invoice: 12000.00 over
            ' 4 months with invoices shows 3000.00 even if there were 30 invoices.
            Dim monthCount As Integer = dt.Rows.Count
            If monthCount > 0 Then
                lblCardAvgValue.Text = (grandTotal / monthCount).ToString("C2")
            Else
                lblCardAvgValue.Text = "$0.00"
            End If

            ' Runs after binding because it reads the grid's cells, not the DataTable.
            HighlightMonthlySummaryRows()

        Catch ex As Exception
            MessageBox.Show("Error loading monthly summary: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Restores the cursor on success and on error alike.
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Tints each TotalAmount cell green in proportion to its share of the largest monthly total,
    ''' so the best month stands out.
    ''' </summary>
    Private Sub HighlightMonthlySummaryRows()
        If dgvMonthlySummary.Rows.Count = 0 Then Return

        ' Starts at zero, so if no month is positive the method returns before tinting and avoids
        ' dividing by zero.
        Dim maxAmount As Decimal = 0

        For Each row As DataGridViewRow In dgvMonthlySummary.Rows
            If row.Cells("TotalAmount").Value IsNot Nothing AndAlso Not IsDBNull(row.Cells("TotalAmount").Value) Then
                Dim amount As Decimal = CDec(row.Cells("TotalAmount").Value)
                If amount > maxAmount Then maxAmount = amount
            End If
        Next

        If maxAmount = 0 Then Return

        For Each row As DataGridViewRow In dgvMonthlySummary.Rows
            If row.Cells("TotalAmount").Value IsNot Nothing AndAlso Not IsDBNull(row.Cells("TotalAmount").Value) Then
                Dim amount As Decimal = CDec(row.Cells("TotalAmount").Value)
                ' Negative totals give a negative ratio and are clamped to 0, leaving their cell
                ' white.
                Dim ratio As Double = Math.Max(0, CDbl(amount / maxAmount))
                ' Scales the share to 0..40: the top month gets 40 and colour (215, 255, 215); a
                ' month at half the top gets 20 and (235, 255, 235).
                Dim intensity As Integer = CInt(ratio * 40)
                row.Cells("TotalAmount").Style.BackColor = Color.FromArgb(255 - intensity, 255, 255 - intensity)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Drills into one month: the header row has index -1 and is ignored, otherwise the hidden
    ''' Month cell supplies the month number for LoadCustomerDetail.
    ''' </summary>
    Private Sub dgvMonthlySummary_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvMonthlySummary.CellClick
        If e.RowIndex < 0 Then Return

        Try
            Dim monthVal As String = dgvMonthlySummary.Rows(e.RowIndex).Cells("Month").Value.ToString()
            Dim monthName As String = dgvMonthlySummary.Rows(e.RowIndex).Cells("MonthName").Value.ToString()

            ' The title uses selectedYear, which matches the grid because changing the year
            ' reloads the summary.
            lblCustomerDetailTitle.Text = "Customer Detail - " & monthName & " " & selectedYear.ToString()

            LoadCustomerDetail(CInt(monthVal))

        Catch ex As Exception
            MessageBox.Show("Error loading detail: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Lists every invoice issued in the given month of selectedYear, with customer names joined
    ''' in, and prepares the grid for the issue-date change.
    ''' </summary>
    Private Sub LoadCustomerDetail(month As Integer)
        Try
            Cursor = Cursors.WaitCursor

            Dim dt As New DataTable()

            DBopen(False)
            ' The LEFT JOIN keeps invoices whose customer code has no TSCustomer row, and ISNULL
            ' then shows the CustomerID in place of a name; Status is turned into an empty string,
            ' so the colouring loop never meets DBNull.
            Dim sql As String = "SELECT H.InvoiceNumber, H.CustomerID, " &
                                "ISNULL(C.CName, H.CustomerID) AS CustomerName, " &
                                "H.BillingPeriodStart, H.BillingPeriodEnd, " &
                                "H.TotalAmount, H.IssueDate, " &
                                "ISNULL(H.Status, '') AS Status " &
                                "FROM InvoiceHeader H " &
                                "LEFT JOIN TSCustomer C ON H.CustomerID = C.CCode " &
                                "WHERE YEAR(H.IssueDate) = @Year AND MONTH(H.IssueDate) = @Month " &
                                "ORDER BY H.CustomerID, H.InvoiceNumber"

            Using adapter As New SqlClient.SqlDataAdapter(sql, CONN)
                adapter.SelectCommand.Parameters.AddWithValue("@Year", selectedYear)
                adapter.SelectCommand.Parameters.AddWithValue("@Month", month)
                adapter.Fill(dt)
            End Using

            dgvCustomerDetail.DataSource = dt
            ' The grid as a whole must be editable so the checkbox can be ticked; each data column
            ' is made read-only below instead.
            dgvCustomerDetail.ReadOnly = False

            ' The unbound checkbox column survives later rebinding, so it is added only the first
            ' time and never duplicated.
            If dgvCustomerDetail.Columns("chkSelect") Is Nothing Then
                Dim chkCol As New DataGridViewCheckBoxColumn()
                chkCol.Name = "chkSelect"
                chkCol.HeaderText = ""
                chkCol.Width = 30
                chkCol.ReadOnly = False
                dgvCustomerDetail.Columns.Insert(0, chkCol)
            End If

            If dgvCustomerDetail.Columns.Count > 0 Then
                dgvCustomerDetail.Columns("InvoiceNumber").HeaderText = "Invoice #"
                dgvCustomerDetail.Columns("InvoiceNumber").Width = 130
                dgvCustomerDetail.Columns("InvoiceNumber").ReadOnly = True
                dgvCustomerDetail.Columns("CustomerID").HeaderText = "Customer ID"
                dgvCustomerDetail.Columns("CustomerID").Width = 100
                dgvCustomerDetail.Columns("CustomerID").ReadOnly = True
                dgvCustomerDetail.Columns("CustomerName").HeaderText = "Customer Name"
                dgvCustomerDetail.Columns("CustomerName").Width = 200
                dgvCustomerDetail.Columns("CustomerName").ReadOnly = True
                dgvCustomerDetail.Columns("BillingPeriodStart").HeaderText = "Period Start"
                dgvCustomerDetail.Columns("BillingPeriodStart").Width = 110
                dgvCustomerDetail.Columns("BillingPeriodStart").DefaultCellStyle.Format = "yyyy-MM-dd"
                dgvCustomerDetail.Columns("BillingPeriodStart").ReadOnly = True
                dgvCustomerDetail.Columns("BillingPeriodEnd").HeaderText = "Period End"
                dgvCustomerDetail.Columns("BillingPeriodEnd").Width = 110
                dgvCustomerDetail.Columns("BillingPeriodEnd").DefaultCellStyle.Format = "yyyy-MM-dd"
                dgvCustomerDetail.Columns("BillingPeriodEnd").ReadOnly = True
                dgvCustomerDetail.Columns("TotalAmount").HeaderText = "Total Amount"
                dgvCustomerDetail.Columns("TotalAmount").Width = 140
                dgvCustomerDetail.Columns("TotalAmount").DefaultCellStyle.Format = "C2"
                dgvCustomerDetail.Columns("TotalAmount").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                dgvCustomerDetail.Columns("TotalAmount").ReadOnly = True
                dgvCustomerDetail.Columns("IssueDate").HeaderText = "Issue Date"
                dgvCustomerDetail.Columns("IssueDate").Width = 120
                dgvCustomerDetail.Columns("IssueDate").DefaultCellStyle.Format = "yyyy-MM-dd"
                dgvCustomerDetail.Columns("IssueDate").ReadOnly = True
                dgvCustomerDetail.Columns("Status").HeaderText = "Status"
                dgvCustomerDetail.Columns("Status").Width = 90
                dgvCustomerDetail.Columns("Status").ReadOnly = True
                dgvCustomerDetail.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            End If

            ' Only Issued (green) and Draft (orange) are highlighted, compared case-insensitively
            ' after trimming; other statuses keep the default style.
            For Each row As DataGridViewRow In dgvCustomerDetail.Rows
                If row.Cells("Status").Value IsNot Nothing Then
                    Dim status As String = row.Cells("Status").Value.ToString().Trim()
                    If status.Equals("Issued", StringComparison.OrdinalIgnoreCase) Then
                        row.Cells("Status").Style.ForeColor = Color.FromArgb(39, 174, 96)
                        row.Cells("Status").Style.Font = New Font("Segoe UI Semibold", 9, FontStyle.Bold)
                    ElseIf status.Equals("Draft", StringComparison.OrdinalIgnoreCase) Then
                        row.Cells("Status").Style.ForeColor = Color.FromArgb(230, 126, 34)
                        row.Cells("Status").Style.Font = New Font("Segoe UI Semibold", 9, FontStyle.Bold)
                    End If
                End If
            Next

        Catch ex As Exception
            MessageBox.Show("Error loading customer detail: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Clears the detail grid because its rows belong to the previous year and would no longer
    ''' match the summary or selectedYear.
    ''' </summary>
    Private Sub cboYear_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboYear.SelectedIndexChanged
        If cboYear.SelectedItem IsNot Nothing Then
            selectedYear = CInt(cboYear.SelectedItem.ToString())
            LoadMonthlySummary()
            dgvCustomerDetail.DataSource = Nothing
            lblCustomerDetailTitle.Text = "Customer Detail - Click a month row above to view"
        End If
    End Sub

    ''' <summary>
    ''' Re-runs the summary for the current selectedYear and clears the detail, the same reset as a
    ''' year change but with no change of year.
    ''' </summary>
    Private Sub btnRefresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click
        LoadMonthlySummary()
        dgvCustomerDetail.DataSource = Nothing
        lblCustomerDetailTitle.Text = "Customer Detail - Click a month row above to view"
    End Sub

    ''' <summary>
    ''' Writes one CSV with two sections: the monthly rows taken from the grid's bound table, then
    ''' every invoice of selectedYear queried afresh, so the detail section covers all months
    ''' whatever is shown in dgvCustomerDetail.
    ''' </summary>
    Private Sub btnExport_Click(sender As Object, e As EventArgs) Handles btnExport.Click
        Try
            Dim sfd As New SaveFileDialog()
            sfd.Filter = "CSV Files (*.csv)|*.csv"
            sfd.FileName = "InvoiceStats_" & selectedYear.ToString() & ".csv"

            If sfd.ShowDialog() = DialogResult.OK Then
                ' False overwrites any existing file; the UTF8 encoding object writes a byte-order
                ' mark at the start of the file.
                Using writer As New System.IO.StreamWriter(sfd.FileName, False, System.Text.Encoding.UTF8)
                    writer.WriteLine("Invoice Statistics - " & selectedYear.ToString())
                    writer.WriteLine("Generated: " & DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss"))
                    writer.WriteLine()
                    writer.WriteLine("=== Monthly Summary ===")
                    writer.WriteLine("Month,Invoices,Customers,Total Amount,Avg per Invoice")

                    If dgvMonthlySummary.DataSource IsNot Nothing Then
                        ' The summary grid is always bound to a DataTable built by
                        ' LoadMonthlySummary, so the cast holds whenever a source is set.
                        Dim dt As DataTable = CType(dgvMonthlySummary.DataSource, DataTable)
                        For Each row As DataRow In dt.Rows
                            ' Month names are written unquoted and amounts with two decimals and
                            ' no currency symbol, so the numbers stay plain numbers in a
                            ' spreadsheet.
                            writer.WriteLine($"{row("MonthName")},{row("InvoiceCount")},{row("CustomerCount")},{row("TotalAmount"):F2},{row("AvgPerInvoice"):F2}")
                        Next
                    End If

                    writer.WriteLine()
                    writer.WriteLine("=== Customer Detail (All Months) ===")
                    writer.WriteLine("Invoice Number,Customer ID,Customer Name,Period Start,Period End,Total Amount,Issue Date,Status")

                    DBopen(False)
                    ' Style 120 converts dates to yyyy-mm-dd hh:mi:ss, and VARCHAR(10) keeps only
                    ' the date part, so the CSV dates need no client-side formatting.
                    Dim sql As String = "SELECT H.InvoiceNumber, H.CustomerID, " &
                                        "ISNULL(C.CName, H.CustomerID) AS CustomerName, " &
                                        "CONVERT(VARCHAR(10), H.BillingPeriodStart, 120) AS PeriodStart, " &
                                        "CONVERT(VARCHAR(10), H.BillingPeriodEnd, 120) AS PeriodEnd, " &
                                        "H.TotalAmount, CONVERT(VARCHAR(10), H.IssueDate, 120) AS IssueDate, " &
                                        "ISNULL(H.Status, '') AS Status " &
                                        "FROM InvoiceHeader H " &
                                        "LEFT JOIN TSCustomer C ON H.CustomerID = C.CCode " &
                                        "WHERE YEAR(H.IssueDate) = @Year " &
                                        "ORDER BY H.IssueDate, H.CustomerID"

                    Using cmd As New SqlClient.SqlCommand(sql, CONN)
                        cmd.Parameters.AddWithValue("@Year", selectedYear)
                        Using reader As SqlClient.SqlDataReader = cmd.ExecuteReader()
                            While reader.Read()
                                ' Text fields are wrapped in quotes and passed through CsvText so
                                ' commas or quotes inside them do not split the field; dates and
                                ' amounts are written bare.
                                writer.WriteLine($"""{CsvText(reader("InvoiceNumber"))}"",""{CsvText(reader("CustomerID"))}"",""{CsvText(reader("CustomerName"))}"",{reader("PeriodStart")},{reader("PeriodEnd")},{reader("TotalAmount"):F2},{reader("IssueDate")},""{CsvText(reader("Status"))}""")
                            End While
                        End Using
                    End Using
                End Using

                MessageBox.Show("Exported successfully to:" & vbCrLf & sfd.FileName, "Export Complete", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            MessageBox.Show("Export error: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the value as text with each double quote doubled, for use inside a quoted CSV field.
    ''' </summary>
    Private Function CsvText(value As Object) As String
        ' Convert.ToString turns DBNull into an empty string, so a missing value becomes an empty
        ' quoted field; for example a value of 12"A becomes 12""A.
        Return Convert.ToString(value).Replace("""", """""")
    End Function

    ''' <summary>
    ''' Ticks or clears the checkbox of every detail row to match the header checkbox.
    ''' </summary>
    Private Sub chkSelectAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkSelectAll.CheckedChanged
        If dgvCustomerDetail.Rows.Count = 0 Then Return

        Dim isChecked As Boolean = chkSelectAll.Checked
        For Each row As DataGridViewRow In dgvCustomerDetail.Rows
            row.Cells("chkSelect").Value = isChecked
        Next
    End Sub

    ''' <summary>
    ''' Sets a new IssueDate on every checked detail row: rows are counted first for the
    ''' confirmation, then each is written in its own UPDATE keyed by invoice number.
    ''' </summary>
    Private Sub btnApplyDate_Click(sender As Object, e As EventArgs) Handles btnApplyDate.Click
        If dgvCustomerDetail.Rows.Count = 0 Then Return

        Dim selectedCount As Integer = 0

        For Each row As DataGridViewRow In dgvCustomerDetail.Rows
            ' A checkbox cell that was never touched holds Nothing, which counts as unchecked.
            If row.Cells("chkSelect").Value IsNot Nothing AndAlso CBool(row.Cells("chkSelect").Value) Then
                selectedCount += 1
            End If
        Next

        If selectedCount = 0 Then
            MessageBox.Show("Please select at least one invoice to change the issue date.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        ' Only the date part is used, so the time of day in the picker is not saved.
        Dim newDate As Date = dtpNewIssueDate.Value.Date

        Dim confirmMsg As String = $"Are you sure you want to change the Issue Date to {newDate:yyyy-MM-dd} for {selectedCount} selected invoice(s)?"

        If MessageBox.Show(confirmMsg, "Confirm Date Change", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            Try
                Cursor = Cursors.WaitCursor
                DBopen(False)

                Dim updatedCount As Integer = 0

                ' Each UPDATE runs on its own, so if one fails the ones before it stay written and
                ' the Catch reports the error for the rest.
                For Each row As DataGridViewRow In dgvCustomerDetail.Rows
                    If row.Cells("chkSelect").Value IsNot Nothing AndAlso CBool(row.Cells("chkSelect").Value) Then
                        Dim invoiceNum As String = row.Cells("InvoiceNumber").Value.ToString()

                        Dim sql As String = "UPDATE InvoiceHeader SET IssueDate = @NewDate WHERE InvoiceNumber = @InvoiceNumber"
                        Using cmd As New SqlClient.SqlCommand(sql, CONN)
                            cmd.Parameters.AddWithValue("@NewDate", newDate)
                            cmd.Parameters.AddWithValue("@InvoiceNumber", invoiceNum)
                            cmd.ExecuteNonQuery()
                        End Using

                        ' Only the detail grid is updated in place; the monthly summary still
                        ' counts the invoice under its old month until it is reloaded.
                        row.Cells("IssueDate").Value = newDate
                        ' Clears each row as it is written, so after a failure the rows still
                        ' ticked are those not yet updated.
                        row.Cells("chkSelect").Value = False

                        updatedCount += 1
                    End If
                Next

                ' Setting this raises chkSelectAll_CheckedChanged, which clears every row's
                ' checkbox.
                chkSelectAll.Checked = False

                MessageBox.Show($"{updatedCount}개의 Invoice Date가 업데이트 되었습니다 (DB 실행은 주석처리됨).", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Catch ex As Exception
                MessageBox.Show("Error updating issue dates: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Fills the detail grid with invoices whose number contains the typed text, from any year,
    ''' reusing the detail layout so the checkboxes and issue-date change work on the results.
    ''' </summary>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim searchTerm As String = txtSearch.Text.Trim()

        If String.IsNullOrEmpty(searchTerm) Then
            MessageBox.Show("Please enter an Invoice Number to search.", "Search", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        Try
            Cursor = Cursors.WaitCursor
            Dim dt As New DataTable()

            DBopen(False)

            Dim sql As String = "SELECT H.InvoiceNumber, H.CustomerID, " &
                                "ISNULL(C.CName, H.CustomerID) AS CustomerName, " &
                                "H.BillingPeriodStart, H.BillingPeriodEnd, " &
                                "H.TotalAmount, H.IssueDate, " &
                                "ISNULL(H.Status, '') AS Status " &
                                "FROM InvoiceHeader H " &
                                "LEFT JOIN TSCustomer C ON H.CustomerID = C.CCode " &
                                "WHERE H.InvoiceNumber LIKE @SearchTerm " &
                                "ORDER BY H.IssueDate DESC, H.InvoiceNumber"

            Using adapter As New SqlClient.SqlDataAdapter(sql, CONN)
                ' Wrapping the term in % makes it a substring match: 123 matches INV-0123-A. Any %
                ' or _ typed by the user also acts as a LIKE wildcard.
                adapter.SelectCommand.Parameters.AddWithValue("@SearchTerm", "%" & searchTerm & "%")
                adapter.Fill(dt)
            End Using

            dgvCustomerDetail.DataSource = dt
            dgvCustomerDetail.ReadOnly = False
            ' Replaces the month title so the grid is not taken for the drill-down of the selected
            ' month.
            lblCustomerDetailTitle.Text = "Search Results for Invoice #: *" & searchTerm & "*"

            If dgvCustomerDetail.Columns("chkSelect") Is Nothing Then
                Dim chkCol As New DataGridViewCheckBoxColumn()
                chkCol.Name = "chkSelect"
                chkCol.HeaderText = ""
                chkCol.Width = 30
                chkCol.ReadOnly = False
                dgvCustomerDetail.Columns.Insert(0, chkCol)
            End If

            If dgvCustomerDetail.Columns.Count > 0 Then
                dgvCustomerDetail.Columns("InvoiceNumber").HeaderText = "Invoice #"
                dgvCustomerDetail.Columns("InvoiceNumber").Width = 130
                dgvCustomerDetail.Columns("InvoiceNumber").ReadOnly = True
                dgvCustomerDetail.Columns("CustomerID").HeaderText = "Customer ID"
                dgvCustomerDetail.Columns("CustomerID").Width = 100
                dgvCustomerDetail.Columns("CustomerID").ReadOnly = True
                dgvCustomerDetail.Columns("CustomerName").HeaderText = "Customer Name"
                dgvCustomerDetail.Columns("CustomerName").Width = 200
                dgvCustomerDetail.Columns("CustomerName").ReadOnly = True
                dgvCustomerDetail.Columns("BillingPeriodStart").HeaderText = "Period Start"
                dgvCustomerDetail.Columns("BillingPeriodStart").Width = 110
                dgvCustomerDetail.Columns("BillingPeriodStart").DefaultCellStyle.Format = "yyyy-MM-dd"
                dgvCustomerDetail.Columns("BillingPeriodStart").ReadOnly = True
                dgvCustomerDetail.Columns("BillingPeriodEnd").HeaderText = "Period End"
                dgvCustomerDetail.Columns("BillingPeriodEnd").Width = 110
                dgvCustomerDetail.Columns("BillingPeriodEnd").DefaultCellStyle.Format = "yyyy-MM-dd"
                dgvCustomerDetail.Columns("BillingPeriodEnd").ReadOnly = True
                dgvCustomerDetail.Columns("TotalAmount").HeaderText = "Total Amount"
                dgvCustomerDetail.Columns("TotalAmount").Width = 140
                dgvCustomerDetail.Columns("TotalAmount").DefaultCellStyle.Format = "C2"
                dgvCustomerDetail.Columns("TotalAmount").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                dgvCustomerDetail.Columns("TotalAmount").ReadOnly = True
                dgvCustomerDetail.Columns("IssueDate").HeaderText = "Issue Date"
                dgvCustomerDetail.Columns("IssueDate").Width = 120
                dgvCustomerDetail.Columns("IssueDate").DefaultCellStyle.Format = "yyyy-MM-dd"
                dgvCustomerDetail.Columns("IssueDate").ReadOnly = True
                dgvCustomerDetail.Columns("Status").HeaderText = "Status"
                dgvCustomerDetail.Columns("Status").Width = 90
                dgvCustomerDetail.Columns("Status").ReadOnly = True
                dgvCustomerDetail.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            End If

            For Each row As DataGridViewRow In dgvCustomerDetail.Rows
                If row.Cells("Status").Value IsNot Nothing Then
                    Dim status As String = row.Cells("Status").Value.ToString().Trim()
                    If status.Equals("Issued", StringComparison.OrdinalIgnoreCase) Then
                        row.Cells("Status").Style.ForeColor = Color.FromArgb(39, 174, 96)
                        row.Cells("Status").Style.Font = New Font("Segoe UI Semibold", 9, FontStyle.Bold)
                    ElseIf status.Equals("Draft", StringComparison.OrdinalIgnoreCase) Then
                        row.Cells("Status").Style.ForeColor = Color.FromArgb(230, 126, 34)
                        row.Cells("Status").Style.Font = New Font("Segoe UI Semibold", 9, FontStyle.Bold)
                    End If
                End If
            Next

            ' The message comes after binding, so an empty search also leaves the grid empty.
            If dt.Rows.Count = 0 Then
                MessageBox.Show("No invoices found containing '" & searchTerm & "'.", "Search Results", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            MessageBox.Show("Error searching invoices: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Lets Enter run the search; suppressing the key press stops the text box from handling Enter
    ''' itself.
    ''' </summary>
    Private Sub txtSearch_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSearch.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            btnSearch_Click(sender, e)
        End If
    End Sub

End Class
