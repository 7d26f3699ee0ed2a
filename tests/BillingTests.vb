''' <summary>Billing (BillingCalculator, DatabaseManager's invoice saving, frmInvoiceNew, frmInvoiceStats) against the stand-ins.</summary>
<Collection("StandIns")>
Public Class BillingTests
    Private ReadOnly S As StandIns

    Public Sub New(s As StandIns)
        Me.S = s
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
End Class
