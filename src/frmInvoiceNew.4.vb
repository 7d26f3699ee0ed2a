' Loads stored calculated fee rows for a customer and billing period, lets the user add manual
' charges and percentage credits, saves the invoice and keeps the customer's invoice-ready flag in
' step with a checkbox. Manual and credit lines are held in manualFeeDetails alongside
' currentFeeDetails, and each change goes through RefreshGridAndSummary to redraw the grid and
' totals. Saving passes the header and manualFeeDetails to dbManager.SaveInvoice, then reloads the
' period from CalculatedFees and moves manual-style rows back into manualFeeDetails before
' printing. The queries run on the shared CONN connection, mostly wrapped in DBopen and DBClose.
' Picking a customer clears all of this state, proposes the next billing period and reads the
' ready flag.
Imports System.Data.SqlClient

Partial Public Class frmInvoiceNew
    Inherits Form

    ' ==================================================================================
    ' SECTION 1: DATA FETCHING & EDIT HELPERS
    ' ==================================================================================

    Private Function GetCalculatedDetailsFromDB(ByVal custId As String, ByVal sDate As Date, ByVal eDate As Date) As List(Of CalculatedFeeDetail)
        ' Returns an empty list, not Nothing, when no rows match or the query fails, so callers
        ' can iterate the result directly.
        Dim resultList As New List(Of CalculatedFeeDetail)
        ' Dates are matched exactly, so the period must equal the stored BillingPeriodStart and
        ' BillingPeriodEnd, not merely overlap them.
        Dim sql As String = "SELECT * FROM CalculatedFees WHERE CustomerID = @CID AND BillingPeriodStart = @Start AND BillingPeriodEnd = @End"
        Try
            DBopen(False)
            Using cmd As New SqlCommand(sql, CONN)
                cmd.Parameters.AddWithValue("@CID", custId)
                cmd.Parameters.AddWithValue("@Start", sDate)
                cmd.Parameters.AddWithValue("@End", eDate)

                Using rdr As SqlDataReader = cmd.ExecuteReader()

                    While rdr.Read()
                        Dim item As New CalculatedFeeDetail()
                        item.CustomerID = rdr("CustomerID").ToString
                        item.FeeCategory = rdr("FeeCategory").ToString
                        item.FeeType = rdr("FeeType").ToString

                        ' NULL dates become Nothing and NULL Quantity or Rate become 0; the text
                        ' columns go through ToString, which turns a NULL into an empty string.
                        item.TransactionDate = If(IsDBNull(rdr("TransactionDate")), Nothing, rdr("TransactionDate"))
                        item.ReferenceNumber = rdr("ReferenceNumber").ToString
                        item.Description = rdr("Description").ToString
                        item.Quantity = If(IsDBNull(rdr("Quantity")), 0, rdr("Quantity"))
                        item.Unit = rdr("Unit").ToString
                        item.Rate = If(IsDBNull(rdr("Rate")), 0, rdr("Rate"))
                        ' Amount has no NULL check: CDec on a NULL throws, the outer Catch reports
                        ' it, and the rows read before it are still returned.
                        item.Amount = CDec(rdr("Amount"))
                        Dim itemT As CalculatedFeeDetail = item

                        Try
                            ' GetOrdinal throws when the result set has no PoNumber column; the
                            ' empty Catch swallows that so the row is still added with PoNumber
                            ' left unset.
                            Dim iOrd As Integer = rdr.GetOrdinal("PoNumber")
                            If Not rdr.IsDBNull(iOrd) Then
                                itemT.PoNumber = rdr(iOrd).ToString
                            End If
                        Catch
                        End Try

                        resultList.Add(itemT)
                    End While
                End Using
            End Using
        Catch ex As Exception
            MsgBox("Error fetching details: " & ex.Message)
        Finally
            ' Runs on success and failure alike, so the shared connection is closed even after an
            ' exception.
            DBClose()
        End Try
        Return resultList
    End Function

    Private Sub LoadFailedLookupsToGrid()
        ' Shows the fee lookups the calculator could not price, or clears the grid when there are
        ' none or the list is Nothing.
        If calculator.FailedFeeLookups IsNot Nothing AndAlso calculator.FailedFeeLookups.Count > 0 Then
            ' Clearing DataSource before reassigning makes the grid rebind and rebuild its columns
            ' even if the same list object is assigned again.
            DataGridView2.DataSource = Nothing
            DataGridView2.DataSource = calculator.FailedFeeLookups
            ' The column exists only when the bound item type exposes TransactionDate, hence the
            ' Contains check before formatting.
            If DataGridView2.Columns.Contains("TransactionDate") Then DataGridView2.Columns("TransactionDate").DefaultCellStyle.Format = "yyyy-MM-dd"
            DataGridView2.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
            MsgBox($"{calculator.FailedFeeLookups.Count} items could not be calculated.", MsgBoxStyle.Exclamation)
        Else
            DataGridView2.DataSource = Nothing
        End If
    End Sub

    ' ==================================================================================
    ' SECTION 2: BUTTON EVENTS (Add/Credit/ManualSave)
    ' ==================================================================================

    Private Sub btnAddManual_Click(sender As Object, e As EventArgs) Handles btnAddManual.Click
        ' All three inputs must be non-blank; only Qty and Rate are parsed as numbers, Description
        ' is taken as typed.
        If String.IsNullOrWhiteSpace(txtManualDesc.Text) OrElse String.IsNullOrWhiteSpace(txtManualQty.Text) OrElse String.IsNullOrWhiteSpace(txtManualRate.Text) Then
            MsgBox("Please fill in Description, Qty, and Rate.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Try
            ' A non-numeric Qty or Rate makes Decimal.Parse throw; the Catch below reports it as
            ' an invalid number and nothing is added.
            Dim qty As Decimal = Decimal.Parse(txtManualQty.Text)
            Dim rate As Decimal = Decimal.Parse(txtManualRate.Text)
            ' Example: Qty 3 and Rate 12.50 give Amount 37.50.
            Dim amt As Decimal = qty * rate

            ' Determine Fee Type and Unit for Database Mapping
            Dim dbType As String = "ManualAdjustment"
            Dim dbUnit As String = "Manual"

            If cboManualType IsNot Nothing AndAlso cboManualType.SelectedIndex >= 0 Then
                ' The index is shifted down by one, so the first combo entry (index 0) gives -1
                ' and keeps ManualAdjustment/Manual, index 1 gives white pallets and index 2 blue
                ' pallets; any higher index also falls through to the defaults.
                Select Case cboManualType.SelectedIndex - 1
                    Case 0
                        dbType = "PalletUsageWhite"
                        dbUnit = "Pallet"
                    Case 1
                        dbType = "PalletUsageBlue"
                        dbUnit = "Pallet"
                End Select
            End If

            ' The line is stamped with the customer label and the two picker dates current at the
            ' moment of adding, not those at save time.
            Dim newItem As New CalculatedFeeDetail() With {
                .CustomerID = lblCustomer.Text,
                .BillingPeriodStart = DTPicker1.Value,
                .BillingPeriodEnd = DTPicker2.Value,
                .FeeCategory = "Other",
                .FeeType = dbType,
                .TransactionDate = DateTime.Now,
                .ReferenceNumber = "Manual",
                .Description = txtManualDesc.Text,
                .Quantity = qty,
                .Unit = dbUnit,
                .Rate = rate,
                .Amount = amt
            }

            ' The new line exists only in memory until btnSaveInvoice_Click passes
            ' manualFeeDetails to SaveInvoice.
            manualFeeDetails.Add(newItem)
            RefreshGridAndSummary()

            ' Clear Inputs
            txtManualDesc.Text = ""
            txtManualQty.Text = ""
            txtManualRate.Text = ""
            ' Resets the type to the first entry, which maps to ManualAdjustment.
            If cboManualType IsNot Nothing Then cboManualType.SelectedIndex = 0

        Catch ex As Exception
            MsgBox("Invalid number format.", MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Only lines held in manualFeeDetails can be removed; calculated lines are refused. Contains
    ''' compares with the type's Equals, so the selected bound object must match one stored in the
    ''' list.
    ''' </summary>
    Private Sub DeleteManualItem_Click(sender As Object, e As EventArgs)
        If DataGridView1.SelectedRows.Count > 0 Then
            ' Only the first selected row is considered; DirectCast throws if that row is not
            ' bound to a CalculatedFeeDetail.
            Dim selected As CalculatedFeeDetail = DirectCast(DataGridView1.SelectedRows(0).DataBoundItem, CalculatedFeeDetail)
            If manualFeeDetails.Contains(selected) Then
                manualFeeDetails.Remove(selected)
                RefreshGridAndSummary()
            Else
                MsgBox("You can only delete items that were manually added.", MsgBoxStyle.Information)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds a modal dialog in code to credit a percentage of the selected line, then adds the
    ''' credit as a negative manual line.
    ''' </summary>
    Private Sub ApplyCreditItem_Click(sender As Object, e As EventArgs)
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Dim selectedAuto As CalculatedFeeDetail = DirectCast(DataGridView1.SelectedRows(0).DataBoundItem, CalculatedFeeDetail)

        ' A zero-amount line would yield a zero credit, so it is rejected before the dialog opens.
        If selectedAuto.Amount = 0 Then
            MsgBox("Cannot apply credit to a $0.00 item.", MsgBoxStyle.Information)
            Exit Sub
        End If

        Dim creditForm As New Form
        creditForm.Text = "Apply Credit"
        creditForm.Size = New Size(400, 280)
        creditForm.StartPosition = FormStartPosition.CenterParent
        creditForm.FormBorderStyle = FormBorderStyle.FixedDialog
        creditForm.MaximizeBox = False
        creditForm.MinimizeBox = False

        Dim pnlMain As New Panel With {.Dock = DockStyle.Fill, .Padding = New Padding(15)}
        creditForm.Controls.Add(pnlMain)

        Dim lblOri As New Label With {.Text = $"Source: {selectedAuto.Description}", .Location = New Point(15, 15), .Size = New Size(350, 20), .Font = New Font("Segoe UI", 9, FontStyle.Bold)}
        pnlMain.Controls.Add(lblOri)
        Dim lblOriAmt As New Label With {.Text = $"Original Amount: ${selectedAuto.Amount.ToString("#,##0.00")}", .Location = New Point(15, 40), .AutoSize = True}
        pnlMain.Controls.Add(lblOriAmt)

        Dim lblPct As New Label With {.Text = "Credit %:", .Location = New Point(15, 80), .AutoSize = True}
        pnlMain.Controls.Add(lblPct)
        ' The percent is a whole number from 1 to 100 and starts at 100, so the credit label below
        ' initially shows the full amount.
        Dim nudPct As New NumericUpDown With {.Location = New Point(110, 78), .Size = New Size(80, 25), .Minimum = 1, .Maximum = 100, .Value = 100, .DecimalPlaces = 0}
        pnlMain.Controls.Add(nudPct)
        Dim lblPctSymbol As New Label With {.Text = "%", .Location = New Point(195, 80), .AutoSize = True}
        pnlMain.Controls.Add(lblPctSymbol)

        Dim lblCreditAmt As New Label With {.Text = $"Credit Amount: -${selectedAuto.Amount.ToString("#,##0.00")}", .Location = New Point(15, 115), .AutoSize = True, .ForeColor = Color.Red, .Font = New Font("Segoe UI", 10, FontStyle.Bold)}
        pnlMain.Controls.Add(lblCreditAmt)

        AddHandler nudPct.ValueChanged, Sub(s, ev)
                                            ' Live preview using the same rounding as the final
                                            ' calculation; e.g. Amount 250.00 at 15% shows -37.50.
                                            Dim newAmt As Decimal = Math.Round((selectedAuto.Amount * nudPct.Value) / 100, 2)
                                            lblCreditAmt.Text = $"Credit Amount: -${newAmt.ToString("#,##0.00")}"
                                        End Sub

        Dim lblDesc As New Label With {.Text = "Description:", .Location = New Point(15, 155), .AutoSize = True}
        pnlMain.Controls.Add(lblDesc)
        Dim txtDesc As New TextBox With {.Location = New Point(110, 153), .Size = New Size(250, 25), .Text = "Credit - " & selectedAuto.Description}
        pnlMain.Controls.Add(txtDesc)

        Dim btnOK As New Button With {.Text = "Apply Credit", .DialogResult = DialogResult.OK, .Location = New Point(150, 195), .Size = New Size(110, 32), .BackColor = Color.IndianRed, .ForeColor = Color.White, .FlatStyle = FlatStyle.Flat}
        pnlMain.Controls.Add(btnOK)
        creditForm.AcceptButton = btnOK
        Dim btnCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(270, 195), .Size = New Size(80, 32)}
        pnlMain.Controls.Add(btnCancel)
        creditForm.CancelButton = btnCancel

        ' OK comes from btnOK's DialogResult or the Enter key via AcceptButton; Escape or Cancel
        ' skips adding anything.
        If creditForm.ShowDialog() = DialogResult.OK Then
            Dim pct As Decimal = nudPct.Value
            ' Example: Amount 199.99 at 33% gives 65.9967, rounded to 66.00 and stored as -66.00.
            Dim credAmt As Decimal = Math.Round((selectedAuto.Amount * pct) / 100, 2)

            ' Quantity 1 with Rate equal to Amount keeps Quantity times Rate consistent with the
            ' negative total.
            Dim creditItem As New CalculatedFeeDetail() With {
                .CustomerID = lblCustomer.Text,
                .BillingPeriodStart = DTPicker1.Value,
                .BillingPeriodEnd = DTPicker2.Value,
                .FeeCategory = "Other",
                .FeeType = "Credit",
                .TransactionDate = DateTime.Now,
                .ReferenceNumber = "Credit",
                .Description = txtDesc.Text,
                .Quantity = 1,
                .Unit = "Credit",
                .Rate = -credAmt,
                .Amount = -credAmt
            }
            manualFeeDetails.Add(creditItem)
            RefreshGridAndSummary()
        End If
        ' The dialog is disposed on both paths because closing a form shown with ShowDialog does
        ' not dispose it.
        creditForm.Dispose()
    End Sub

    Private Sub btnSaveInvoice_Click(sender As Object, e As EventArgs) Handles btnSaveInvoice.Click
        ' Nothing is saved when the grid is empty, and the user must confirm before any database
        ' work.
        If DataGridView1.Rows.Count = 0 Then Exit Sub
        If MsgBox("Are you sure you want to issue/save this invoice?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub

        Try
            Dim finalInvoiceNo As String = txtInvoiceNo.Text
            Dim selectedEndDate As Date = DTPicker2.Value
            ' A blank invoice number gets a fresh one from dbManager based on customer and period
            ' end; an existing number is reused as is.
            If String.IsNullOrEmpty(finalInvoiceNo) Then
                finalInvoiceNo = dbManager.GenerateNewInvoiceNumber(lblCustomer.Text, selectedEndDate)
            End If
            ' View index 2 appends the -U suffix; the EndsWith check stops a repeat save from
            ' producing -U-U.
            If cboInvoiceView.SelectedIndex = 2 AndAlso Not finalInvoiceNo.EndsWith("-U") Then
                finalInvoiceNo &= "-U"
            End If

            Dim invHeader As New DatabaseManager.InvoiceHeader With {
                .InvoiceNumber = finalInvoiceNo,
                .CustomerID = lblCustomer.Text,
                .BillingPeriodStart = DTPicker1.Value,
                .BillingPeriodEnd = DTPicker2.Value,
                .TotalAmount = Decimal.Parse(txtTotalAmount.Text),
                .InvoiceDate = DTPicker3.Value
            }

            If dbManager.SaveInvoice(invHeader, manualFeeDetails) Then
                txtInvoiceNo.Text = finalInvoiceNo
                MsgBox("Invoice " & finalInvoiceNo & " saved successfully!", MsgBoxStyle.Information)

                ' After a successful save both lists are rebuilt from CalculatedFees for the same
                ' period rather than kept from the screen.
                manualFeeDetails.Clear() ' Clear temp adds
                currentFeeDetails = GetCalculatedDetailsFromDB(invHeader.CustomerID, invHeader.BillingPeriodStart, invHeader.BillingPeriodEnd)

                Dim keys As New List(Of CalculatedFeeDetail)
                For Each d In currentFeeDetails
                    ' Rows typed ManualAdjustment, referenced Manual, or referenced with the
                    ' PendingCharge- prefix count as manual and go to manualFeeDetails, where they
                    ' stay deletable; a stored credit row, referenced Credit, matches none of
                    ' these and stays in currentFeeDetails.
                    If d.FeeType = "ManualAdjustment" OrElse (d.ReferenceNumber IsNot Nothing AndAlso (d.ReferenceNumber = "Manual" OrElse d.ReferenceNumber.StartsWith("PendingCharge-"))) Then
                        manualFeeDetails.Add(d)
                        keys.Add(d)
                    End If
                Next
                ' Removal happens in a second loop because removing from currentFeeDetails inside
                ' the For Each above would invalidate its enumerator.
                For Each k In keys
                    currentFeeDetails.Remove(k)
                Next
                RefreshGridAndSummary()
            Else
                MsgBox("Invoice " & finalInvoiceNo & " could not be saved.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ' The print step runs only after SaveInvoice returned True.
            btnPrintHtml_Click(sender, e)
        Catch ex As Exception
            MsgBox("Error saving: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    Private Sub btnSettings_Click(sender As Object, e As EventArgs) Handles btnSettings.Click
        ' A selected customer code is required; the settings dialog is shown modally and disposed
        ' by the Using block.
        If cmbCustomer.SelectedValue IsNot Nothing AndAlso Not String.IsNullOrEmpty(cmbCustomer.SelectedValue.ToString()) Then
            Dim customerCode As String = cmbCustomer.SelectedValue.ToString()
            Dim customerName As String = cmbCustomer.Text ' Get name displayed in dropdown

            ' Open Settings Form
            Using frm As New frmInvoiceSettings(customerCode, customerName)
                frm.ShowDialog()
            End Using
        Else
            MsgBox("Please select a customer first.", MsgBoxStyle.Exclamation)
        End If
    End Sub


    ' ==================================================================================
    ' SECTION 4: SELECTION LOGIC & CAPTURED EVENT
    ' ==================================================================================
    Private Sub cmbCustomer_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCustomer.SelectedIndexChanged
        ' Switching customer wipes totals, both grids, both fee lists and the invoice number so
        ' nothing carries over from the previous customer.
        If cmbCustomer.SelectedValue IsNot Nothing Then
            lblCustomer.Text = cmbCustomer.SelectedValue.ToString()
            ClearCalculationTextBoxes()
            DataGridView1.DataSource = Nothing
            DataGridView2.DataSource = Nothing
            manualFeeDetails.Clear()
            currentFeeDetails.Clear()
            txtInvoiceNo.Text = ""

            Try
                Dim maxDate As Object = Nothing
                Using cmdDate As New SqlCommand("SELECT MAX(BillingPeriodEnd) FROM InvoiceHeader WHERE CustomerID = @CCode", CONN)
                    cmdDate.Parameters.AddWithValue("@CCode", lblCustomer.Text)
                    DBopen(False)
                    maxDate = cmdDate.ExecuteScalar()
                    DBClose()
                End Using

                ' Example: a last invoiced period ending on the 15th proposes the 16th through the
                ' 15th of the next month; with no earlier invoice the pickers keep their values.
                If maxDate IsNot Nothing AndAlso Not IsDBNull(maxDate) Then
                    Dim lastEndDate As DateTime = Convert.ToDateTime(maxDate)
                    Dim nextStart As DateTime = lastEndDate.AddDays(1)
                    Dim nextEnd As DateTime = nextStart.AddMonths(1).AddDays(-1)

                    ' Setting a picker Value outside its MinDate or MaxDate would throw, so the
                    ' proposal is applied only when the start fits DTPicker1's minimum and the end
                    ' fits DTPicker2's maximum.
                    If nextStart >= DTPicker1.MinDate AndAlso nextEnd <= DTPicker2.MaxDate Then
                        DTPicker1.Value = nextStart
                        DTPicker2.Value = nextEnd
                    End If
                End If
            Catch
            Finally
                ' The empty Catch leaves the pickers unchanged on any error, and DBClose runs
                ' again here in case the query threw while the connection was open.
                DBClose()
            End Try
            Try
                Dim isReady As Boolean = False
                Using s As New SqlCommand("SELECT InvoiceReady FROM TSCustomer WHERE CCode = @CCode", CONN)
                    s.Parameters.AddWithValue("@CCode", lblCustomer.Text)
                    DBopen(False)
                    Dim r = s.ExecuteScalar()
                    ' A missing customer row or a NULL flag leaves the box unchecked.
                    If r IsNot Nothing AndAlso Not IsDBNull(r) Then isReady = Convert.ToBoolean(r)
                    DBClose()
                End Using
                Try
                    ' Disconnect the event to prevent triggering the update logic
                    RemoveHandler chkReady.CheckedChanged, AddressOf chkReady_CheckedChanged

                    ' Update the checkbox state
                    chkReady.Checked = isReady

                    ' Reconnect the event so future clicks work
                    AddHandler chkReady.CheckedChanged, AddressOf chkReady_CheckedChanged
                Catch
                End Try
            Catch ex As Exception
                ' Same detach, set, reattach pattern as above, so forcing the box off after an
                ' error does not write False back to TSCustomer.
                RemoveHandler chkReady.CheckedChanged, AddressOf chkReady_CheckedChanged
                chkReady.Checked = False
                AddHandler chkReady.CheckedChanged, AddressOf chkReady_CheckedChanged
                MsgBox("Error loading InvoiceReady status: " & ex.Message)
            End Try



        End If
    End Sub
    ''' <summary>
    ''' Writes the checkbox state to TSCustomer as 1 or 0 for the customer in lblCustomer;
    ''' cmbCustomer_SelectedIndexChanged detaches this handler while loading the stored value so
    ''' that loading does not cause a write.
    ''' </summary>
    Private Sub chkReady_CheckedChanged(sender As Object, e As EventArgs) Handles chkReady.CheckedChanged
        Try
            ' With no customer loaded there is no row to update, so the change stays on screen
            ' only.
            If String.IsNullOrEmpty(lblCustomer.Text) Then Exit Sub

            Dim val As Integer = If(chkReady.Checked, 1, 0)

            Using c As New SqlCommand("UPDATE TSCustomer SET InvoiceReady = @Ready WHERE CCode = @CCode", CONN)
                c.Parameters.AddWithValue("@Ready", val)
                c.Parameters.AddWithValue("@CCode", lblCustomer.Text)
                DBopen(False)
                c.ExecuteNonQuery()
                DBClose()
            End Using

        Catch ex As Exception
            MsgBox("Error updating InvoiceReady status: " & ex.Message)
        End Try
    End Sub

    Private Sub ClearCalculationTextBoxes()
        ' Each fee box and the total are reset to the text 0.00, which stays parseable as a
        ' decimal for the save path.
        txtReceivingFee.Text = "0.00"
        txtStorageFee.Text = "0.00"
        txtShippingFee.Text = "0.00"
        txtUnloadingFee.Text = "0.00"
        txtOtherFee.Text = "0.00"
        txtTotalAmount.Text = "0.00"
    End Sub

    ' Recursively apply custom format to all date pickers in the form
    Public Sub ApplyCustomFormatToAllDatePickers(parent As Control, format As String)
        ' Only direct children are scanned at each level; containers that are not date pickers are
        ' searched recursively, so pickers nested in panels or tabs are reached.
        For Each ctrl As Control In parent.Controls
            If TypeOf ctrl Is DateTimePicker Then
                Dim dtp As DateTimePicker = CType(ctrl, DateTimePicker)
                dtp.Format = DateTimePickerFormat.Custom
                dtp.CustomFormat = format 'e.g. "yyyy-MM-dd HH:mm:ss" or other
            ElseIf ctrl.HasChildren Then
                ApplyCustomFormatToAllDatePickers(ctrl, format)
            End If
        Next
    End Sub

    ' Executes a SQL command on the shared connection; exceptions propagate to the caller
    Private Sub ExecuteNonQuery(sql As String, Optional timeoutSeconds As Integer = 60)
        ' Using the module's globally defined CONN (SQLConnection)
        Using cmd As New SqlClient.SqlCommand(sql, CONN)
            ' CommandTimeout is in seconds; 60 unless the caller passes another value.
            cmd.CommandTimeout = timeoutSeconds ' safer default
            ' No DBopen or DBClose pair wraps this call, so the connection state is whatever the
            ' caller left it in.
            cmd.ExecuteNonQuery()

        End Using
    End Sub

    Private Sub PrintInvoice(ByVal Owner As String, ByVal InvNo As String)
        ' Hands report settings to frmPrint through shared variables (invoice number, PDF path,
        ' report file, export and login flags), then opens the print form without waiting for it.
        CR_Param = InvNo
        ' Example: owner ABC and invoice 1001 give Invoice_ABC_1001_ followed by today's date as
        ' yyyyMMdd and .pdf.
        pdfFile = "C:\TelroTro\PDF\Invoice_" & Owner & "_" & InvNo & "_" & Format(Now, "yyyyMMdd") & ".pdf"
        SQLLOGIN = True
        CR_Name = "\Report\NewInvoice.rpt"
        PDFExport = True
        SQLLOGIN = True
        Dim FS As New frmPrint
        FS.Show()
    End Sub
    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        ' A blank invoice number means the invoice has not been saved, so printing is refused.
        If String.IsNullOrWhiteSpace(txtInvoiceNo.Text) Then
            MsgBox("Please SAVE the invoice first to generate the official report.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' Redirect to Save & Print HTML
        btnPrintHtml_Click(sender, e)
    End Sub
    Private Function BuildDynamicDescription(ByVal detail As CalculatedFeeDetail,
                                         ByVal settings As Dictionary(Of String, Boolean)) As String

        ' Receiving and Unloading share one builder, told apart by the category label passed last;
        ' Shipping has its own builder; any other category keeps its stored Description.
        If detail.FeeCategory = "Receiving" Then
            Return BuildReceivingDescription(detail.ReferenceNumber, settings, detail.Description, "Receiving")
        ElseIf detail.FeeCategory = "Unloading" Then
            Return BuildReceivingDescription(detail.ReferenceNumber, settings, detail.Description, "Unloading")
        ElseIf detail.FeeCategory = "Shipping" Then
            Return BuildShippingDescription(detail.ReferenceNumber, settings, detail.Description)
        End If

        Return detail.Description
    End Function

End Class
