''' <summary>
''' Works out one customer's receiving, unloading, storage and shipping fees for a billing period
''' from the live receipts, shipments and stock, with the rates of FeeSchedule (see
''' frmFeeScheduleHelp), and stores them in CalculatedFees in place of the period's earlier rows.
''' A charge whose rate is not set up is left out and listed in FailedFeeLookups.
''' </summary>
Public Class BillingCalculator
    Private ReadOnly db As New DatabaseManager()
    Private fees As List(Of CalculatedFeeDetail)
    Private custID As String
    Private periodStart As Date
    Private periodEnd As Date

    Public Property FailedFeeLookups As New List(Of CalculatedFeeDetail)

    Public Function CalculateAndSaveFees(customerID As String, startDate As DateTime, endDate As DateTime) As Boolean
        custID = customerID
        periodStart = startDate.Date
        periodEnd = endDate.Date
        fees = New List(Of CalculatedFeeDetail)
        FailedFeeLookups = New List(Of CalculatedFeeDetail)
        Try
            CalculateReceivingFees()
            CalculateStorageFees()
            CalculateShippingFees()
            ' InsertCalculatedFees leaves old rows alone for an empty list, so they are removed here.
            If fees.Count = 0 Then Return db.DeleteCalculatedFees(custID, periodStart, periodEnd)
            Return db.InsertCalculatedFees(fees)
        Catch ex As Exception
            Console.WriteLine("CalculateAndSaveFees error: " & ex.Message)
            Return False
        End Try
    End Function

    ' "Dry", "Fresh" or "Frozen" as the fee types spell them, for a building or a temperature text.
    Private Shared Function TempName(buildingOrTemp As String) As String
        Dim t = If(buildingOrTemp, "").ToUpper()
        If t = "FZ" OrElse t.Contains("FROZ") Then Return "Frozen"
        If t = "CL" OrElse t.Contains("FRESH") OrElse t.Contains("CHIL") OrElse t.Contains("COOL") Then Return "Fresh"
        Return "Dry"
    End Function

    ' The rate of feeType (falling back to fallbackType); -1 when neither is set up.
    Private Function Rate(feeType As String, onDate As Date, Optional fallbackType As String = Nothing) As Decimal
        Dim r = db.GetFeeRate(custID, feeType, onDate)
        If r < 0 AndAlso fallbackType IsNot Nothing Then r = db.GetFeeRate(custID, fallbackType, onDate)
        Return r
    End Function

    ' Adds qty × rate as a fee line. With no rate the line goes to FailedFeeLookups, unless the
    ' charge is optional (then it is simply not billed).
    Private Sub AddFee(category As String, feeType As String, rate As Decimal, qty As Decimal, unit As String, onDate As Date,
                       ref As String, desc As String, Optional po As String = Nothing, Optional isOptional As Boolean = False)
        If qty = 0 Then Exit Sub
        Dim fee As New CalculatedFeeDetail With {
            .CustomerID = custID, .BillingPeriodStart = periodStart, .BillingPeriodEnd = periodEnd,
            .FeeCategory = category, .FeeType = feeType, .TransactionDate = onDate, .ReferenceNumber = ref,
            .Description = desc, .PoNumber = po, .Quantity = qty, .Unit = unit, .Rate = rate,
            .Amount = Math.Round(qty * rate, 2)}
        If rate >= 0 Then
            fees.Add(fee)
        ElseIf Not isOptional Then
            fee.Rate = Nothing
            fee.Amount = 0
            fee.Description = "No rate for " & feeType & ": " & desc
            FailedFeeLookups.Add(fee)
        End If
    End Sub

    Private Sub CalculateReceivingFees()
        For Each r In db.GetInboundReceiptsDirect(custID, periodStart, periodEnd)
            Dim desc = "Receiving " & r.Pronumber & " " & r.Shipper
            For Each b In {New With {.Name = "Dry", .Qty = r.QtyDry}, New With {.Name = "Fresh", .Qty = r.QtyCL}, New With {.Name = "Frozen", .Qty = r.QtyFZ}}
                Dim ft = "HandlingIn" & b.Name & "Pallet"
                AddFee("Receiving", ft, Rate(ft, r.RecvDate), b.Qty, "Pallet", r.RecvDate, r.Pronumber, desc & " (" & b.Name & ")", r.PoNumber)
            Next
            AddFee("Receiving", "PictureFee", Rate("PictureFee", r.RecvDate), r.NofPicture, "Picture", r.RecvDate, r.Pronumber, "Pictures " & r.Pronumber, r.PoNumber)
            ' Unloading: a container by its size, or the hours spent when there is no container.
            Dim size = If(r.ContainerSize, "")
            Dim cft = If(size.Contains("40"), "UnloadingContainer40ft", If(size.Contains("20"), "UnloadingContainer20ft", Nothing))
            If cft IsNot Nothing Then
                AddFee("Unloading", cft, Rate(cft, r.RecvDate), 1, "Container", r.RecvDate, r.Pronumber, "Unloading " & size & " " & r.Pronumber, r.PoNumber)
            Else
                AddFee("Unloading", "UnloadingHour", Rate("UnloadingHour", r.RecvDate), r.UnloadingHours, "Hour", r.RecvDate, r.Pronumber, "Unloading " & r.Pronumber, r.PoNumber)
            End If
        Next
    End Sub

    Private Sub CalculateShippingFees()
        For Each s In db.GetOutboundShipmentsDirect(custID, periodStart, periodEnd)
            Dim desc = "Shipping " & s.Pronumber
            If s.IsCancel Then
                ' A cancelled order bills only its cancellation charge: the one entered on the order, else the rate.
                AddFee("Shipping", "CancellationCharge", If(s.CancelCharge > 0, s.CancelCharge, Rate("CancellationCharge", s.ShipDate)), 1, "Order", s.ShipDate, s.Pronumber, "Cancelled " & desc, s.PoNumber)
                Continue For
            End If
            For Each b In {New With {.Name = "Dry", .Qty = s.PalletQtyDry}, New With {.Name = "Fresh", .Qty = s.PalletQtyCL}, New With {.Name = "Frozen", .Qty = s.PalletQtyFZ}}
                Dim ft = "HandlingOut" & b.Name & "Pallet"
                AddFee("Shipping", ft, Rate(ft, s.ShipDate), b.Qty, "Pallet", s.ShipDate, s.Pronumber, desc & " (" & b.Name & ")", s.PoNumber)
            Next
            AddFee("Shipping", "HandlingOutCase", Rate("HandlingOutCase", s.ShipDate), s.NofCase, "Case", s.ShipDate, s.Pronumber, desc & " (cases)", s.PoNumber)
            AddFee("Shipping", "OrderProcessingFee", Rate("OrderProcessingFee", s.ShipDate), 1, "Order", s.ShipDate, s.Pronumber, "Order processing " & s.Pronumber, s.PoNumber, True)
            If s.IsUrgent Then AddFee("Shipping", "UrgentOrderFee", Rate("UrgentOrderFee", s.ShipDate), 1, "Order", s.ShipDate, s.Pronumber, "Urgent order " & s.Pronumber, s.PoNumber)
            AddFee("Shipping", "ShippingLabourHour", Rate("ShippingLabourHour", s.ShipDate), s.LabourHours, "Hour", s.ShipDate, s.Pronumber, "Labour " & s.Pronumber, s.PoNumber)
            AddFee("Shipping", "PalletUsageWhite", Rate("PalletUsageWhite", s.ShipDate), s.NofRPallet, "Pallet", s.ShipDate, s.Pronumber, "White pallets " & s.Pronumber, s.PoNumber)
            AddFee("Shipping", "PalletUsageBlue", Rate("PalletUsageBlue", s.ShipDate), s.NofCPallet, "Pallet", s.ShipDate, s.Pronumber, "CHEP pallets " & s.Pronumber, s.PoNumber)
        Next
    End Sub

    ''' <summary>
    ''' StorageMethod 1: daily, per pallet and day after the free days. 2: the stock carried in plus
    ''' receipts of the 1st–15th at the month rate, later receipts at the half-month rate. 3 (or not
    ''' set): the stock carried in plus every receipt of the period at the month rate.
    ''' StorageFirstMonthFree = 1 bills no new receipts; MonthlyMinimumCharge tops storage up.
    ''' </summary>
    Private Sub CalculateStorageFees()
        Dim method = Rate("StorageMethod", periodEnd)
        Dim before = fees.Count
        If method = 1 Then
            Dim freeDays = Math.Max(0, Rate("StorageFreeDays", periodEnd))
            For Each item In db.GetInventoryForDailyStorage(custID)
                Dim firstDay = item.RecvDate.Date.AddDays(CDbl(freeDays))
                If firstDay < periodStart Then firstDay = periodStart
                Dim days = (periodEnd - firstDay).Days + 1
                If days <= 0 Then Continue For
                Dim ft = "Storage" & TempName(item.Temperature) & "PalletDay"
                AddFee("Storage", ft, Rate(ft, periodEnd), item.Pallets * days, "PalletDay", periodEnd, item.Pronumber,
                       $"Storage {item.Pronumber}: {item.Pallets} pallet(s) x {days} day(s)")
            Next
        Else
            Dim inv = db.GetInventorySummaryDirect(custID, periodStart, periodEnd)
            Dim newFree = Rate("StorageFirstMonthFree", periodEnd) = 1
            Dim receipts = If(method = 2, db.GetInboundReceiptsDirect(custID, periodStart, periodEnd), New List(Of InboundReceipt))
            For Each b In {New With {.Name = "Dry", .Begin = inv.PastQtyDry - inv.RThisQtyDry + inv.SThisQtyDry, .NewQty = inv.RThisQtyDry},
                           New With {.Name = "Fresh", .Begin = inv.PastQtyCL - inv.RThisQtyCL + inv.SThisQtyCL, .NewQty = inv.RThisQtyCL},
                           New With {.Name = "Frozen", .Begin = inv.PastQtyFZ - inv.RThisQtyFZ + inv.SThisQtyFZ, .NewQty = inv.RThisQtyFZ}}
                Dim baseType = "Storage" & b.Name & "PalletMonth"
                AddFee("Storage", baseType & "_Begin", Rate(baseType & "_Begin", periodEnd, baseType), b.Begin, "Pallet", periodStart, "Storage",
                       $"{b.Name} storage - beginning inventory")
                If newFree Then Continue For
                Dim halfQty As Decimal = 0
                If method = 2 Then
                    halfQty = receipts.Where(Function(r) r.RecvDate.Day > 15).Sum(Function(r) If(b.Name = "Dry", r.QtyDry, If(b.Name = "Fresh", r.QtyCL, r.QtyFZ)))
                    Dim halfRate = Rate(baseType & "Half_New", periodEnd, baseType & "Half")
                    If halfRate < 0 Then
                        Dim full = Rate(baseType, periodEnd)
                        halfRate = If(full < 0, -1D, Math.Round(full / 2, 2))
                    End If
                    AddFee("Storage", baseType & "Half_New", halfRate, halfQty, "Pallet", periodStart, "Storage", $"{b.Name} storage - received after the 15th (half month)")
                End If
                AddFee("Storage", baseType & "_New", Rate(baseType & "_New", periodEnd, baseType), b.NewQty - halfQty, "Pallet", periodStart, "Storage",
                       $"{b.Name} storage - received this period")
            Next
        End If
        Dim minimum = Rate("MonthlyMinimumCharge", periodEnd)
        Dim storageTotal = fees.Skip(before).Sum(Function(f) f.Amount)
        If minimum > 0 AndAlso storageTotal < minimum Then
            AddFee("Storage", "MonthlyMinimumCharge", minimum - storageTotal, 1, "Month", periodStart, "Storage", "Monthly minimum storage charge adjustment")
        End If
    End Sub
End Class
