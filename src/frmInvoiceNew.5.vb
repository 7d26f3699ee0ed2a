Imports System.Data.SqlClient

Partial Public Class frmInvoiceNew
    Inherits Form

    ' The lines the chosen view shows: calculated lines of its categories plus its manual lines.
    Private Function GetVisibleDetails() As List(Of CalculatedFeeDetail)
        Dim cats = GetActiveCategories()
        Dim rows = If(currentFeeDetails, New List(Of CalculatedFeeDetail)).Where(Function(f) cats.Contains(f.FeeCategory)).ToList()
        If manualFeeDetails IsNot Nothing Then rows.AddRange(manualFeeDetails)
        Return rows
    End Function

    ' Pallets carried into the period for one storage type ("Dry", "Fresh", "Frozen").
    Private Shared Function BeginQty(details As List(Of CalculatedFeeDetail), name As String) As Integer
        Return CInt(details.Where(Function(f) f.FeeType = "Storage" & name & "PalletMonth_Begin").Sum(Function(f) f.Quantity.GetValueOrDefault()))
    End Function

    Private Sub RefreshGridAndSummary()
        Dim rows = GetVisibleDetails()
        DataGridView1.DataSource = Nothing
        DataGridView1.DataSource = rows
        If DataGridView1.Columns.Contains("TransactionDate") Then DataGridView1.Columns("TransactionDate").DefaultCellStyle.Format = "yyyy-MM-dd"

        Dim catSum = Function(cat As String) rows.Where(Function(f) f.FeeCategory = cat).Sum(Function(f) f.Amount)
        txtReceivingFee.Text = catSum("Receiving").ToString("#,##0.00")
        txtStorageFee.Text = catSum("Storage").ToString("#,##0.00")
        txtShippingFee.Text = catSum("Shipping").ToString("#,##0.00")
        txtUnloadingFee.Text = catSum("Unloading").ToString("#,##0.00")
        txtOtherFee.Text = catSum("Other").ToString("#,##0.00")
        txtTotalAmount.Text = rows.Sum(Function(f) f.Amount).ToString("#,##0.00")

        If lblStorageCalc IsNot Nothing Then
            lblStorageCalc.Text = If(rows.Any(Function(f) f.FeeCategory = "Storage"),
                BuildStorageCalcTextShort(BeginQty(rows, "Frozen"), BeginQty(rows, "Fresh"), BeginQty(rows, "Dry"), lblCustomer.Text, DTPicker1.Value.Date), "")
        End If
    End Sub

    ' Pallet charges take their description and the customer's rate; a general charge starts blank.
    Private Sub cboManualType_SelectedIndexChanged(sender As Object, e As EventArgs)
        txtManualDesc.Text = ""
        txtManualRate.Text = ""
        If cboManualType.SelectedIndex <= 0 Then Exit Sub
        txtManualDesc.Text = cboManualType.Text
        Try
            Dim rate = dbManager.GetFeeRate(lblCustomer.Text, If(cboManualType.SelectedIndex = 1, "PalletUsageWhite", "PalletUsageBlue"), DTPicker2.Value)
            If rate >= 0 Then txtManualRate.Text = rate.ToString("0.00")
        Catch
        End Try
    End Sub

    ' "Load Selected" in the saved-invoice list: shows that invoice in the form.
    Private Sub LoadAction(sender As Object, e As EventArgs)
        Dim listForm = DirectCast(sender, Control).FindForm()
        Dim dgv = listForm.Controls.OfType(Of DataGridView)().First()
        If dgv.CurrentRow Is Nothing Then Exit Sub
        Dim header = DirectCast(dgv.CurrentRow.DataBoundItem, DatabaseManager.InvoiceHeader)
        listForm.Close()
        SetInvoiceHeaderUI(header)
        LoadSavedInvoice(header)
    End Sub

    ' "Batch Export PDF" in the saved-invoice list: one PDF per listed invoice.
    Private Sub BatchExportAction(sender As Object, e As EventArgs)
        Dim dgv = DirectCast(sender, Control).FindForm().Controls.OfType(Of DataGridView)().First()
        Dim headers = DirectCast(dgv.DataSource, List(Of DatabaseManager.InvoiceHeader))
        For Each h In headers
            lblProgress.Text = "Exporting " & h.InvoiceNumber
            Application.DoEvents()
            Dim details = GetCalculatedDetailsFromDB(h.CustomerID, h.BillingPeriodStart, h.BillingPeriodEnd)
            ExportInvoicePdf(h, details, False)
        Next
        lblProgress.Text = "Ready"
        MsgBox($"{headers.Count} invoice(s) exported as PDF to C:\TelroTro\PDF.", MsgBoxStyle.Information)
    End Sub

    ' A field shows when the customer's display settings say so; unsaved keys follow the defaults
    ' of frmInvoiceSettings.
    Private Shared Function IsFieldVisible(group As String, key As String, settings As Dictionary(Of String, Boolean)) As Boolean
        If settings IsNot Nothing AndAlso settings.ContainsKey(group & "_" & key) Then Return settings(group & "_" & key)
        If group = "General" Then Return True
        If group = "Shipping" AndAlso key = "Temperature" Then Return True
        Return key = "Pronumber" OrElse key = "Carrier" OrElse key = "Carrier_No"
    End Function

    ' The description of a receipt's or shipment's line: its record's visible fields, or the
    ' stored description when the record is not found.
    Private Function BuildRecordDescription(table As String, pronumber As String, settings As Dictionary(Of String, Boolean), fallback As String, group As String, keys As String()) As String
        If String.IsNullOrWhiteSpace(pronumber) Then Return fallback
        Dim parts As New List(Of String)
        Try
            Using conn As New SqlConnection(My.Settings.TORTEVANConnectionString)
                conn.Open()
                Using cmd As New SqlCommand("SELECT * FROM " & table & " WHERE Pronumber = @PN", conn)
                    cmd.Parameters.AddWithValue("@PN", pronumber)
                    Using r = cmd.ExecuteReader()
                        If Not r.Read() Then Return fallback
                        For Each key In keys
                            If Not IsFieldVisible(group, key, settings) Then Continue For
                            Dim val = r(key)
                            If Not IsDBNull(val) AndAlso val.ToString().Trim() <> "" Then parts.Add(key & ": " & val.ToString().Trim())
                        Next
                    End Using
                End Using
            End Using
        Catch ex As Exception
            Return fallback
        End Try
        Return If(parts.Count = 0, fallback, group & " - " & String.Join(" / ", parts))
    End Function

    Private Function BuildReceivingDescription(pronumber As String, settings As Dictionary(Of String, Boolean), fallback As String, group As String) As String
        Return BuildRecordDescription("Inbound", pronumber, settings, fallback, group,
            {"Pronumber", "Carrier", "Shipper", "Ship_no", "Carrier_No", "Comments", "ConSize", "UnloadingHR", "NofRpallet", "NofCPallet", "NofPicture"})
    End Function

    Private Function BuildShippingDescription(pronumber As String, settings As Dictionary(Of String, Boolean), fallback As String) As String
        Return BuildRecordDescription("Shipping", pronumber, settings, fallback, "Shipping",
            {"Pronumber", "C_Name", "Carrier", "Destination", "Release_Num", "Cross_Dock", "Carrier_No", "Sales_No", "Comments", "Temperature",
             "NofRpallet", "NofCpallet", "ISUrgent", "NofCase", "LabourHr"})
    End Function

    ' Fills the report data: the header with the customer's name and address, and the lines with
    ' the descriptions the customer's display settings ask for.
    Private Function BuildInvoiceDataSet(header As DatabaseManager.InvoiceHeader, details As List(Of CalculatedFeeDetail), settings As Dictionary(Of String, Boolean)) As InvoiceDataSet
        Using conn As New SqlConnection(My.Settings.TORTEVANConnectionString)
            conn.Open()
            Using cmd As New SqlCommand("SELECT CName, CAddress, CCity, CState, CZip, Branch FROM TSCustomer WHERE CCode = @CCode", conn)
                cmd.Parameters.AddWithValue("@CCode", header.CustomerID)
                Using r = cmd.ExecuteReader()
                    If r.Read() Then
                        header.CustomerName = r("CName").ToString()
                        header.CustomerAddress = r("CAddress").ToString()
                        header.CustomerCity = r("CCity").ToString()
                        header.CustomerProv = r("CState").ToString()
                        header.CustomerPostal = r("CZip").ToString()
                        header.Branch = r("Branch").ToString()
                    End If
                End Using
            End Using
        End Using
        Dim ds As New InvoiceDataSet()
        ds.Tables("InvoiceHeader").Rows.Add(header.InvoiceNumber, header.CustomerID, header.CustomerName, header.CustomerAddress, header.CustomerCity,
                                            header.CustomerProv, header.CustomerPostal, header.Branch, header.InvoiceDate, header.BillingPeriodStart,
                                            header.BillingPeriodEnd, header.TotalAmount)
        Dim showPO = IsFieldVisible("General", "ShowPO", settings)
        For Each d In details
            ds.Tables("InvoiceDetails").Rows.Add(d.FeeCategory, d.FeeType, d.ReferenceNumber, If(showPO, d.PoNumber, Nothing), BuildDynamicDescription(d, settings), d.Unit,
                                                 If(d.TransactionDate.HasValue, CObj(d.TransactionDate.Value), DBNull.Value),
                                                 If(d.Quantity.HasValue, CObj(d.Quantity.Value), DBNull.Value), If(d.Rate.HasValue, CObj(d.Rate.Value), DBNull.Value), d.Amount)
        Next
        Return ds
    End Function

    ' Writes the invoice as C:\TelroTro\PDF\Invoice_<owner>_<number>_<date>.pdf through the RDLC
    ' report; with preview the report stays open in frmRDLCViewer.
    Private Sub ExportInvoicePdf(header As DatabaseManager.InvoiceHeader, details As List(Of CalculatedFeeDetail), preview As Boolean)
        Dim settings = dbManager.GetCustomerInvoiceSettings(header.CustomerID)
        Dim ds = BuildInvoiceDataSet(header, details, settings)
        Dim storageText = If(IsFieldVisible("General", "ShowSection4", settings) AndAlso details.Any(Function(f) f.FeeCategory = "Storage"),
            BuildStorageCalcText(BeginQty(details, "Frozen"), BeginQty(details, "Fresh"), BeginQty(details, "Dry"), header.CustomerID, header.BillingPeriodStart.Date), "")
        pdfFile = "C:\TelroTro\PDF\Invoice_" & header.CustomerID & "_" & header.InvoiceNumber & "_" & Format(Now, "yyyyMMdd") & ".pdf"
        Dim viewer As New frmRDLCViewer()
        viewer.ExportToPDF(ds, New Dictionary(Of String, String) From {{"StorageCalc", storageText}}, pdfFile)
        If preview Then
            viewer.MdiParent = Me.MdiParent
            viewer.Show()
        Else
            viewer.Dispose()
        End If
    End Sub

    ' Print (PDF): the invoice on screen as a PDF, shown in the report viewer.
    Private Sub btnPrintHtml_Click(sender As Object, e As EventArgs) Handles btnPrintHtml.Click
        If String.IsNullOrWhiteSpace(txtInvoiceNo.Text) Then
            MsgBox("Please SAVE the invoice first to generate the official report.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Try
            Dim header As New DatabaseManager.InvoiceHeader With {
                .InvoiceNumber = txtInvoiceNo.Text, .CustomerID = lblCustomer.Text, .BillingPeriodStart = DTPicker1.Value,
                .BillingPeriodEnd = DTPicker2.Value, .TotalAmount = Decimal.Parse(txtTotalAmount.Text), .InvoiceDate = DTPicker3.Value}
            ExportInvoicePdf(header, GetVisibleDetails(), True)
            lblProgress.Text = "PDF: " & pdfFile
        Catch ex As Exception
            MsgBox("Error printing invoice: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ' HTML (Old): the saved invoice through the older Crystal report (NewInvoice.rpt).
    Private Sub btnHtmlPreview_Click(sender As Object, e As EventArgs) Handles btnHtmlPreview.Click
        If String.IsNullOrWhiteSpace(txtInvoiceNo.Text) Then
            MsgBox("Please SAVE the invoice first to generate the official report.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        PrintInvoice(lblCustomer.Text, txtInvoiceNo.Text)
    End Sub

    ' Batch Issue Ready: for every customer marked ready, calculates the period on screen, issues the
    ' invoice with its pending charges and writes its PDF. A period already invoiced is skipped.
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim ready As New DataTable()
        Try
            DBopen(False)
            Using adapter As New SqlDataAdapter("SELECT CCode FROM TSCustomer WHERE InvoiceReady = 1 AND CType LIKE '%O%' ORDER BY CCode", CONN)
                adapter.Fill(ready)
            End Using
        Catch ex As Exception
            MsgBox("Error loading customers: " & ex.Message, MsgBoxStyle.Critical)
            Exit Sub
        Finally
            DBClose()
        End Try
        If ready.Rows.Count = 0 Then
            MsgBox("No customer is marked ready.", MsgBoxStyle.Information)
            Exit Sub
        End If
        Dim startDate = DTPicker1.Value.Date
        Dim endDate = DTPicker2.Value.Date
        If MsgBox($"Issue invoices for {ready.Rows.Count} ready customer(s) for {startDate:yyyy-MM-dd} ~ {endDate:yyyy-MM-dd}?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub

        Dim report As New List(Of String)
        ProgressBar1.Maximum = ready.Rows.Count
        ProgressBar1.Value = 0
        ProgressBar1.Visible = True
        For Each row As DataRow In ready.Rows
            Dim cust = row("CCode").ToString()
            lblProgress.Text = "Issuing " & cust
            Application.DoEvents()
            Try
                If dbManager.GetInvoiceHeader(cust, startDate) IsNot Nothing Then
                    report.Add(cust & ": already invoiced")
                ElseIf Not calculator.CalculateAndSaveFees(cust, startDate, endDate) Then
                    report.Add(cust & ": calculation failed")
                Else
                    Dim details = GetCalculatedDetailsFromDB(cust, startDate, endDate)
                    Dim pending = dbManager.GetUnappliedPendingCharges(cust, startDate, endDate)
                    details.AddRange(pending)
                    Dim header As New DatabaseManager.InvoiceHeader With {
                        .InvoiceNumber = dbManager.GenerateNewInvoiceNumber(cust, endDate), .CustomerID = cust, .BillingPeriodStart = startDate,
                        .BillingPeriodEnd = endDate, .TotalAmount = details.Sum(Function(f) f.Amount), .InvoiceDate = DTPicker3.Value}
                    dbManager.SaveInvoice(header, pending)
                    ExportInvoicePdf(header, details, False)
                    report.Add(cust & ": " & header.InvoiceNumber & " " & header.TotalAmount.ToString("#,##0.00") &
                               If(calculator.FailedFeeLookups.Count > 0, $" ({calculator.FailedFeeLookups.Count} fee(s) without rate)", ""))
                End If
            Catch ex As Exception
                report.Add(cust & ": " & ex.Message)
            End Try
            ProgressBar1.Value += 1
        Next
        ProgressBar1.Visible = False
        lblProgress.Text = "Batch issue complete."
        MsgBox(String.Join(vbCrLf, report), MsgBoxStyle.Information, "Batch Issue Ready")
    End Sub

End Class
