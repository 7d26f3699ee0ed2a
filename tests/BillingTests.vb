''' <summary>Billing (BillingCalculator, DatabaseManager's invoice saving, frmInvoiceNew and its dialogs, frmInvoiceStats, frmInvoicing) against the stand-ins.</summary>
<Collection("StandIns")>
Public Class BillingTests
    Private ReadOnly S As StandIns

    Public Sub New(s As StandIns)
        Me.S = s
        ' Invoice PDFs go to C:\TelroTro\PDF, a folder the office PCs have (under Mono: beside the test host);
        ' emptied so that a test reads only the PDFs it wrote.
        If IO.Directory.Exists("C:/TelroTro/PDF") Then IO.Directory.Delete("C:/TelroTro/PDF", True)
        IO.Directory.CreateDirectory("C:/TelroTro/PDF")
    End Sub

    Private Function Id(sql As String, ParamArray values() As Object) As Integer
        Return CInt(S.Scalar(sql & "; SELECT SCOPE_IDENTITY()", values))
    End Function

    Private Sub Rate(cust As String, feeType As String, value As Decimal)
        S.Scalar("INSERT INTO FeeSchedule (CustomerID, FeeType, Rate, EffectiveDate) VALUES (@p0, @p1, @p2, '2020-01-01')", cust, feeType, value)
    End Sub

    Private Function Pallet(cust As String, receipt As Integer, building As String, current As Integer, Optional shipment As Integer = 0) As Integer
        Return Id("INSERT INTO Inventory (Customer_ID, Receive_ID, SShip_ID, Building, Pallets, Current_Qty, Reserve_Qty) VALUES (@p0, @p1, @p2, @p3, 1, @p4, 0)",
                  cust, receipt, shipment, building, current)
    End Function

    Private Function Receipt(cust As String, day As Date) As Integer
        Return Id("INSERT INTO Inbound (Owner, Recv_Date) VALUES (@p0, @p1)", cust, day)
    End Function

    Private Function Shipment(cust As String, day As Date) As Integer
        Return Id("INSERT INTO Shipping (Owner, Ship_Date) VALUES (@p0, @p1)", cust, day)
    End Function

    Private Function Fees(cust As String, category As String) As Decimal
        Return CDec(S.Scalar("SELECT ISNULL(SUM(Amount), 0) FROM CalculatedFees WHERE CustomerID = @p0 AND FeeCategory = @p1", cust, category))
    End Function

    Private Shared Function OpenInvoiceForm(cust As String) As frmInvoiceNew
        Dim f As New frmInvoiceNew()
        f.Show()
        f.cmbCustomer.SelectedValue = cust
        Return f
    End Function

    <Fact>
    Public Sub Fees_ForAKnownMonth_ComeFromReceiptsShipmentsStockAndRates()
        For Each r In {("HandlingInDryPallet", 5D), ("HandlingInFrozenPallet", 7D), ("HandlingOutDryPallet", 4D), ("StorageMethod", 3D),
                       ("StorageDryPalletMonth", 10D), ("StorageFrozenPalletMonth", 12D)}
            Rate("BF", r.Item1, r.Item2)
        Next
        ' February: 3 dry pallets; March: 2 dry + 1 frozen received, 1 February pallet shipped.
        Dim feb = Receipt("BF", #2025-02-10#), mar = Receipt("BF", #2025-03-05#), ship = Shipment("BF", #2025-03-20#)
        Dim shipped = Pallet("BF", feb, "Dry", 0, ship)
        Pallet("BF", feb, "Dry", 10) : Pallet("BF", feb, "Dry", 10)
        Pallet("BF", mar, "Dry", 10) : Pallet("BF", mar, "Dry", 10) : Pallet("BF", mar, "FZ", 10)
        S.Scalar("INSERT INTO Ship_Item (Pronumber, Inventory_ID, Pallets) VALUES (@p0, @p1, 1)", ship, shipped)

        Dim calc As New BillingCalculator()
        Assert.True(calc.CalculateAndSaveFees("BF", #2025-03-01#, #2025-03-31#))
        Assert.Equal(2 * 5D + 7D, Fees("BF", "Receiving"))
        Assert.Equal(4D, Fees("BF", "Shipping"))
        ' 3 dry pallets carried in + 2 new at 10, 1 new frozen at 12.
        Assert.Equal(5 * 10D + 12D, Fees("BF", "Storage"))
        Assert.Empty(calc.FailedFeeLookups)
    End Sub

    <Fact>
    Public Sub InvoiceNumbers_RunCustMonth_ThenDash1_Dash2()
        Dim db As New DatabaseManager()
        For Each expected In {"BN-2503", "BN-2503-1", "BN-2503-2"}
            Dim n = db.GenerateNewInvoiceNumber("BN", #2025-03-31#)
            Assert.Equal(expected, n)
            S.Scalar("INSERT INTO InvoiceHeader (InvoiceNumber, CustomerID) VALUES (@p0, 'BN')", n)
        Next
    End Sub

    Private Function SaveWithPending(cust As String) As Boolean
        Receipt(cust, #2025-03-10#) : Shipment(cust, #2025-03-12#)
        S.Scalar("INSERT INTO PendingCharges (CustomerID, ChargeDate, Description, Quantity, Rate, Amount) VALUES (@p0, '2025-03-15', 'Relabel', 2, 25, 50)", cust)
        Dim db As New DatabaseManager()
        Dim lines = db.GetUnappliedPendingCharges(cust, #2025-03-01#, #2025-03-31#)
        lines.Add(New CalculatedFeeDetail With {.FeeType = "PalletUsageWhite", .Description = "White pallets", .Quantity = 3, .Rate = 10, .Amount = 30, .Unit = "Pallet"})
        Dim header As New DatabaseManager.InvoiceHeader With {.InvoiceNumber = cust & "-2503", .CustomerID = cust, .BillingPeriodStart = #2025-03-01#,
            .BillingPeriodEnd = #2025-03-31#, .TotalAmount = 80, .InvoiceDate = #2025-04-01#}
        Try
            Return db.SaveInvoice(header, lines)
        Catch ex As Exception
            Return False
        End Try
    End Function

    <Fact>
    Public Sub SaveInvoice_StampsReceiptsShipmentsAndPendingCharges_OrNothingOnFailure()
        Assert.True(SaveWithPending("BS"))
        Assert.Equal("BS-2503", S.Scalar("SELECT InvoiceNumber FROM Inbound WHERE Owner = 'BS'"))
        Assert.Equal("BS-2503", S.Scalar("SELECT InvoiceNumber FROM Shipping WHERE Owner = 'BS'"))
        Assert.Equal("BS-2503", S.Scalar("SELECT AppliedInvoiceNum FROM PendingCharges WHERE CustomerID = 'BS'"))
        Assert.Equal(80D, CDec(S.Scalar("SELECT SUM(Amount) FROM CalculatedFees WHERE InvoiceNumber = 'BS-2503'")))
        Assert.Equal(-3, CInt(S.Scalar("SELECT Regular FROM Pallet_Trans WHERE PONumber = 'BS-2503'")))

        ' The pallet booking is the last step: when it fails, the header, lines and stamps go too.
        S.Scalar("ALTER TABLE Pallet_Trans RENAME TO Pallet_Trans_Off")
        Try
            Assert.False(SaveWithPending("BR"))
        Finally
            S.Scalar("ALTER TABLE Pallet_Trans_Off RENAME TO Pallet_Trans")
        End Try
        Assert.Equal(0, CInt(S.Scalar("SELECT COUNT(*) FROM InvoiceHeader WHERE CustomerID = 'BR'")))
        Assert.Equal(0, CInt(S.Scalar("SELECT COUNT(*) FROM Inbound WHERE Owner = 'BR' AND InvoiceNumber IS NOT NULL")))
        Assert.Equal(0, CInt(S.Scalar("SELECT COUNT(*) FROM PendingCharges WHERE CustomerID = 'BR' AND IsApplied = 1")))
    End Sub

    <Fact>
    Public Sub PickingACustomer_ProposesThePeriodAfterItsLastInvoice_AndMarksReady()
        S.Scalar("INSERT INTO TSCustomer (CCode, CName, CType) VALUES ('BP', 'Billing P', 'O')")
        S.Scalar("INSERT INTO InvoiceHeader (InvoiceNumber, CustomerID, BillingPeriodStart, BillingPeriodEnd) VALUES ('BP-2503', 'BP', '2025-02-15', '2025-03-14')")
        Using watch As New DialogWatch(), f = OpenInvoiceForm("BP")
            Assert.Equal(#2025-03-15#, f.DTPicker1.Value.Date)
            Assert.Equal(#2025-04-14#, f.DTPicker2.Value.Date)
            f.chkReady.Checked = True
            Assert.True(CBool(S.Scalar("SELECT InvoiceReady FROM TSCustomer WHERE CCode = 'BP'")))
            Assert.Empty(watch.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub ManualChargeCreditAndDelete_ChangeTheTotals_ThenIssue()
        S.Scalar("INSERT INTO TSCustomer (CCode, CName, CType) VALUES ('BM', 'Billing M', 'O')")
        Using watch As New DialogWatch(), f = OpenInvoiceForm("BM")
            f.DTPicker1.Value = #2025-03-01# : f.DTPicker2.Value = #2025-03-31#
            f.btnShow.PerformClick()
            f.txtManualDesc.Text = "Relabel" : f.txtManualQty.Text = "2" : f.txtManualRate.Text = "12.5"
            f.btnAddManual.PerformClick()
            Assert.Equal("25.00", f.txtTotalAmount.Text)

            ' 40 % credit on the manual line: the dialog's OK is pressed from inside its modal loop.
            Dim t As New Timer With {.Interval = 200}
            AddHandler t.Tick, Sub()
                                   Dim dlg = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.Text = "Apply Credit")
                                   If dlg Is Nothing Then Exit Sub
                                   t.Stop()
                                   dlg.Controls(0).Controls.OfType(Of NumericUpDown)().First().Value = 40
                                   dlg.AcceptButton.PerformClick()
                               End Sub
            t.Start()
            f.DataGridView1.Rows(0).Selected = True
            f.DataGridView1.ContextMenuStrip.Items(0).PerformClick()
            Assert.Equal("15.00", f.txtTotalAmount.Text)

            f.DataGridView1.ClearSelection()
            f.DataGridView1.Rows(1).Selected = True
            f.DataGridView1.ContextMenuStrip.Items(2).PerformClick()
            Assert.Equal("25.00", f.txtTotalAmount.Text)

            f.btnSaveInvoice.PerformClick() ' its "issue?" question is answered by closing it
            Assert.Equal("BM-2503", f.txtInvoiceNo.Text)
            Assert.Equal(25D, CDec(S.Scalar("SELECT SUM(Amount) FROM CalculatedFees WHERE InvoiceNumber = 'BM-2503'")))
        End Using
    End Sub

    <Fact>
    Public Sub InvoiceStats_ShowsTheYearByMonth()
        S.Scalar("INSERT INTO InvoiceHeader (InvoiceNumber, CustomerID, TotalAmount, IssueDate) VALUES ('BY-1', 'BY', 123.45, @p0)", New Date(Now.Year, 2, 3))
        Using watch As New DialogWatch(), f As New frmInvoiceStats()
            f.Show()
            Dim feb = f.dgvMonthlySummary.Rows.Cast(Of DataGridViewRow)().First(Function(r) r.Cells("Month").Value.ToString() = "2")
            Assert.True(CDec(feb.Cells("TotalAmount").Value) >= 123.45D)
            Assert.Empty(watch.Messages)
        End Using
    End Sub

    ' Acts on the window titled title from inside its modal loop, as the user would.
    Private Shared Sub OnDialog(title As String, act As Action(Of Form))
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               Dim dlg = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.Text = title)
                               If dlg Is Nothing Then Exit Sub
                               t.Dispose()
                               act(dlg)
                               If dlg.DialogResult = DialogResult.None Then dlg.Close() ' a failing step must not hang the test
                           End Sub
        t.Start()
    End Sub

    Private Shared Sub Click(dlg As Form, text As String)
        dlg.Controls.Cast(Of Control)().Concat(dlg.Controls.OfType(Of Panel)().SelectMany(Function(p) p.Controls.Cast(Of Control)())).
            OfType(Of Button)().First(Function(b) b.Text = text).PerformClick()
    End Sub

    <Fact>
    Public Sub Print_WritesTheInvoicePdf_AndShowsItInTheViewer()
        S.Scalar("INSERT INTO TSCustomer (CCode, CName, CType) VALUES ('BPQ', 'Billing Q', 'O')")
        Using watch As New DialogWatch(), f = OpenInvoiceForm("BPQ")
            f.DTPicker1.Value = #2025-03-01# : f.DTPicker2.Value = #2025-03-31#
            f.btnShow.PerformClick()
            f.txtManualDesc.Text = "Shrink wrap" : f.txtManualQty.Text = "3" : f.txtManualRate.Text = "4"
            f.btnAddManual.PerformClick()
            f.txtInvoiceNo.Text = "BPQ-2503"
            Dim viewers = Application.OpenForms.OfType(Of frmRDLCViewer)().Count()
            f.btnPrint.PerformClick()
            Assert.Empty(watch.Messages)
            Assert.Equal($"C:\TelroTro\PDF\Invoice_BPQ_BPQ-2503_{Now:yyyyMMdd}.pdf", pdfFile)
            Dim text = IO.File.ReadAllText(pdfFile)
            Assert.StartsWith("%PDF", text)
            Assert.Contains("BPQ-2503", text) : Assert.Contains("Billing Q", text) : Assert.Contains("Shrink wrap", text)
            Dim viewer = Application.OpenForms.OfType(Of frmRDLCViewer)().Last()
            Assert.Equal(viewers + 1, Application.OpenForms.OfType(Of frmRDLCViewer)().Count())
            viewer.Close()

            ' HTML (Old): the saved invoice through the older Crystal report.
            f.btnHtmlPreview.PerformClick()
            Dim pdf = IO.Path.Combine(S.DataDir, "old-style.pdf")
            Using p = Application.OpenForms.OfType(Of frmPrint)().Last()
                WaitFor(Function() p.btnSend.Enabled)
                p.ExportToPDF(pdf)
            End Using
            Assert.Contains("Report: NewInvoice.rpt", IO.File.ReadAllText(pdf))
            Assert.Contains("ShippingID = BPQ-2503", IO.File.ReadAllText(pdf))
            Assert.Empty(watch.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub BatchIssueReady_IssuesEveryReadyCustomerWithItsPdf()
        S.Scalar("INSERT INTO TSCustomer (CCode, CName, CType, InvoiceReady) VALUES ('BRY', 'Billing Ready', 'O', 1)")
        S.Scalar("INSERT INTO PendingCharges (CustomerID, ChargeDate, Description, Quantity, Rate, Amount) VALUES ('BRY', '2028-04-15', 'Relabel', 2, 25, 50)")
        Using watch As New DialogWatch(), f As New frmInvoiceNew()
            f.Show()
            f.DTPicker1.Value = #2028-04-01# : f.DTPicker2.Value = #2028-04-30#
            f.btnSearch.PerformClick() ' its "issue?" question is answered by closing it
            Assert.Contains(watch.Messages, Function(m) m.Contains("BRY: BRY-2804 50.00"))
        End Using
        Assert.Equal(50D, CDec(S.Scalar("SELECT TotalAmount FROM InvoiceHeader WHERE InvoiceNumber = 'BRY-2804'")))
        Assert.Equal("BRY-2804", S.Scalar("SELECT AppliedInvoiceNum FROM PendingCharges WHERE CustomerID = 'BRY'"))
        Assert.Contains("Relabel", IO.File.ReadAllText($"C:\TelroTro\PDF\Invoice_BRY_BRY-2804_{Now:yyyyMMdd}.pdf"))
    End Sub

    <Fact>
    Public Sub DisplaySettings_AreSavedAndShapeThePrintedLines()
        S.Scalar("INSERT INTO TSCustomer (CCode, CName, CType) VALUES ('BDS', 'Billing DS', 'O')")
        Rate("BDS", "HandlingInDryPallet", 5)
        Dim rec = Id("INSERT INTO Inbound (Owner, Recv_Date, Carrier, Shipper) VALUES ('BDS', '2025-03-10', 'ACME', 'SHIPCO')")
        Pallet("BDS", rec, "Dry", 10)
        Using watch As New DialogWatch(), f = OpenInvoiceForm("BDS")
            f.DTPicker1.Value = #2025-03-01# : f.DTPicker2.Value = #2025-03-31#
            f.btnShow.PerformClick()
            OnDialog("Invoice Display Settings", Sub(dlg)
                                                     Dim st = DirectCast(dlg, frmInvoiceSettings)
                                                     st.chkListReceiving.SetItemChecked(st.chkListReceiving.Items.IndexOf("Carrier"), False)
                                                     st.chkListReceiving.SetItemChecked(st.chkListReceiving.Items.IndexOf("Shipper"), True)
                                                     st.btnSave.PerformClick()
                                                 End Sub)
            f.btnSettings.PerformClick()
            Assert.True(CBool(S.Scalar("SELECT IsVisible FROM CustomerInvoiceSettings WHERE CustomerID = 'BDS' AND SettingGroup = 'Receiving' AND SettingKey = 'Shipper'")))
            Dim shipperShown As Boolean
            OnDialog("Invoice Display Settings", Sub(dlg)
                                                     Dim st = DirectCast(dlg, frmInvoiceSettings)
                                                     shipperShown = st.chkListReceiving.GetItemChecked(st.chkListReceiving.Items.IndexOf("Shipper"))
                                                     st.btnCancel.PerformClick()
                                                 End Sub)
            f.btnSettings.PerformClick()
            Assert.True(shipperShown)

            f.txtInvoiceNo.Text = "BDS-2503"
            f.btnPrint.PerformClick()
            Application.OpenForms.OfType(Of frmRDLCViewer)().Last().Close()
            Dim text = IO.File.ReadAllText(pdfFile)
            Assert.Contains($"Receiving - Pronumber: {rec} / Shipper: SHIPCO", text)
            Assert.DoesNotContain("ACME", text)
            Assert.Contains("TelroTro: Settings saved successfully.", watch.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub SavedInvoices_BatchExportLoadOne_AndMonthlySummary()
        S.Scalar("INSERT INTO TSCustomer (CCode, CName, CType) VALUES ('BL', 'Billing L', 'O')")
        For Each m In {1, 2}
            Dim no = $"BL-290{m}", start = New Date(2029, m, 1)
            S.Scalar("INSERT INTO InvoiceHeader (InvoiceNumber, CustomerID, BillingPeriodStart, BillingPeriodEnd, TotalAmount, IssueDate) VALUES (@p0, 'BL', @p1, @p2, @p3, @p4)",
                     no, start, start.AddMonths(1).AddDays(-1), 20D * m, start.AddMonths(1))
            S.Scalar("INSERT INTO CalculatedFees (CustomerID, BillingPeriodStart, BillingPeriodEnd, FeeCategory, FeeType, Description, Quantity, Rate, Amount, InvoiceNumber) " &
                     "VALUES ('BL', @p0, @p1, 'Other', 'Sorting', @p2, 1, @p3, @p3, @p4)", start, start.AddMonths(1).AddDays(-1), "Sorting month " & m, 20D * m, no)
        Next
        ' The summary lists the newest periods first: these come before any other test's.
        Using watch As New DialogWatch(), f = OpenInvoiceForm("BL")
            OnDialog("Select Saved Invoice", Sub(dlg)
                                                 Click(dlg, "Batch Export PDF")
                                                 Dim grid = dlg.Controls.OfType(Of DataGridView)().First()
                                                 grid.CurrentCell = grid.Rows.Cast(Of DataGridViewRow)().First(Function(r) r.Cells("InvoiceNumber").Value = "BL-2901").Cells(0)
                                                 Click(dlg, "Load Selected")
                                             End Sub)
            f.txtManualDesc.Text = "Relabel" : f.txtManualQty.Text = "1" : f.txtManualRate.Text = "5"
            f.btnAddManual.PerformClick() ' a line of the main view that the loaded invoice replaces
            f.cboInvoiceView.SelectedIndex = 2
            f.btnLoadInvoiceList.PerformClick()
            f.cboInvoiceView.SelectedIndex = 0
            Assert.EndsWith("2 invoice(s) exported as PDF to C:\TelroTro\PDF.", Assert.Single(watch.Messages))
            For Each m In {1, 2}
                Assert.Contains("Sorting month " & m, IO.File.ReadAllText($"C:\TelroTro\PDF\Invoice_BL_BL-290{m}_{Now:yyyyMMdd}.pdf"))
            Next
            Assert.Equal("BL-2901", f.txtInvoiceNo.Text)
            Assert.Equal(#2029-01-31#, f.DTPicker2.Value.Date)
            Assert.Equal("20.00", f.txtTotalAmount.Text)

            Dim rows As List(Of DatabaseManager.MonthlySummaryRow) = Nothing
            OnDialog("Monthly Billing Summary", Sub(dlg)
                                                    rows = dlg.Controls.OfType(Of DataGridView)().First().DataSource
                                                    dlg.Close()
                                                End Sub)
            f.btnMonthlySummary.PerformClick()
            Dim feb = rows.Single(Function(r) r.InvoiceNumber = "BL-2902")
            Assert.Equal(("2029-02", "Billing L", 40D, 40D), (feb.BillingPeriod, feb.CustomerName, feb.Other, feb.GrandTotal))
        End Using
    End Sub

    <Fact>
    Public Sub InvoiceStats_DrillDownSearchRedateAndExportCsv()
        S.Scalar("INSERT INTO TSCustomer (CCode, CName, CType) VALUES ('BZ', 'Billing Z', 'O')")
        S.Scalar("INSERT INTO InvoiceHeader (InvoiceNumber, CustomerID, BillingPeriodStart, BillingPeriodEnd, TotalAmount, IssueDate, Status) " &
                 "VALUES ('BZ-2506', 'BZ', '2025-06-01', '2025-06-30', 77.5, @p0, 'Issued')", New Date(Now.Year, 7, 5))
        Dim csv = IO.Path.Combine(S.DataDir, "stats.csv")
        ' Message boxes are answered Yes (or OK); the Save As box gets the CSV's path.
        Using yes = Answer(csv), f As New frmInvoiceStats()
            f.Show()
            Dim jul = f.dgvMonthlySummary.Rows.Cast(Of DataGridViewRow)().First(Function(r) r.Cells("Month").Value = "7")
            Raise(f.dgvMonthlySummary, "CellClick", New DataGridViewCellEventArgs(1, jul.Index))
            Assert.Contains(f.dgvCustomerDetail.Rows.Cast(Of DataGridViewRow)(), Function(r) r.Cells("InvoiceNumber").Value = "BZ-2506")

            f.txtSearch.Text = "BZ-25"
            f.btnSearch.PerformClick()
            Dim row = Assert.Single(f.dgvCustomerDetail.Rows.Cast(Of DataGridViewRow)())
            Assert.Equal("Billing Z", row.Cells("CustomerName").Value)
            row.Cells("chkSelect").Value = True
            f.dtpNewIssueDate.Value = New Date(Now.Year, 8, 9)
            f.btnApplyDate.PerformClick()
            Assert.Equal(New Date(Now.Year, 8, 9), CDate(S.Scalar("SELECT IssueDate FROM InvoiceHeader WHERE InvoiceNumber = 'BZ-2506'")))

            f.btnExport.PerformClick()
            Assert.Contains($"""BZ-2506"",""BZ"",""Billing Z"",2025-06-01,2025-06-30,77.50,{Now.Year}-08-09,""Issued""", IO.File.ReadAllText(csv))
        End Using
    End Sub

    <Fact>
    Public Sub Invoicing_BuildsTheSettlementTables_AndPrintsTheOldInvoice()
        S.Scalar("INSERT INTO TSCustomer (CCode, CName, CType) VALUES ('BV', 'Billing V', 'O')")
        S.Scalar("INSERT INTO TSCustomer (CCode, CName, CType) VALUES ('BVS', 'Supplier V', 'S')")
        Dim rec = Id("INSERT INTO Inbound (Owner, Recv_Date, Shipper, Carrier_No, Ponumber) VALUES ('BV', '2025-05-06', 'BVS', '-C9', 'PO-BV')")
        Pallet("BV", rec, "Dry", 10) : Pallet("BV", rec, "Dry", 10)
        Shipment("BV", #2025-05-20#)
        Dim pdf = IO.Path.Combine(S.DataDir, "old-invoice.pdf")
        Using watch As New DialogWatch(), f As New frmInvoicing()
            f.Show()
            f.DTPicker1.Value = #2025-05-01# : f.DTPicker2.Value = #2025-05-31#
            f.btnSearch.PerformClick()
            Assert.EndsWith(": DONE", Assert.Single(watch.Messages))
            Assert.Equal(2, CInt(S.Scalar("SELECT Qty FROM Settle_IN WHERE Owner = 'BV'")))
            Assert.Equal("Supplier V-C9", S.Scalar("SELECT Carrier_No FROM Settle_IN WHERE Owner = 'BV'"))
            Assert.Equal(1, CInt(S.Scalar("SELECT COUNT(*) FROM Settle_OUT WHERE Owner = 'BV'")))
            Assert.Equal(2, CInt(S.Scalar("SELECT PAST_QTY FROM Settle_Inven WHERE Owner = 'BV'")))

            f.cmbCustomer.SelectedValue = "BV"
            f.btnPrint.PerformClick()
            Assert.Equal("PO-BV", f.DataGridView1.Rows(0).Cells("PoNumber").Value)
            Assert.Equal(1, f.DataGridView2.Rows.Cast(Of DataGridViewRow)().Count(Function(r) Not r.IsNewRow))
            Using p = Application.OpenForms.OfType(Of frmPrint)().Last()
                WaitFor(Function() p.btnSend.Enabled)
                p.ExportToPDF(pdf)
            End Using
            Assert.Empty(watch.Messages.Skip(1))
        End Using
        Dim text = IO.File.ReadAllText(pdf)
        Assert.Contains("Report: Invoice.rpt", text)
        Assert.Contains("ShippingID = BV", text)
    End Sub
End Class
