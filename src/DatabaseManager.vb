' Reads warehouse receiving, shipping and inventory data from SQL Server for billing, and writes
' calculated fees and invoices back. Two families of readers exist: the "Direct" methods compute
' per-building pallet counts live from Inbound, Shipping, SHIP_ITEM and Inventory, and the others
' read precomputed rows from the Invoice_IN, Invoice_OUT and Invoice_Inven tables into the same
' result types. GetFeeRate supplies rates and the storage free-day count, falling back from a
' customer's schedule to the "ALL" schedule. InsertCalculatedFees stores a period's fees first,
' and SaveInvoice later creates or updates the header, links those fees and stamps source rows
' inside one transaction. The remaining methods cover invoice lookups, per-customer display
' settings, bug reports and PDA weight scans.
Imports System.Data.SqlClient
Imports System.Data.SQLite
Imports System.Globalization

Public Class DatabaseManager
    ''' <summary>
    ''' Read once when the instance is created, so a settings change only reaches new
    ''' DatabaseManager instances. Each public method opens and disposes its own connection from it,
    ''' except the three stamping helpers, which borrow the caller's transaction connection.
    ''' </summary>
    Private connectionString As String = My.Settings.TORTEVANConnectionString

    ''' <summary>
    ''' Returns one InboundReceipt per non-cancelled receipt of the owner whose Recv_Date falls on
    ''' any day from startDate through endDate. Pallet counts come from live Inventory rows, not
    ''' from stored receipt totals. Throws on any database error.
    ''' </summary>
    Public Function GetInboundReceiptsDirect(ByVal customerID As String, ByVal startDate As DateTime, ByVal endDate As DateTime) As List(Of InboundReceipt)
        Dim receipts As New List(Of InboundReceipt)()
        ' Each Qty_ column is a correlated subquery summing Inventory.PALLETS over rows whose
        ' RECEIVE_ID equals the receipt's Pronumber. Qty_Total has no building filter, so it can
        ' exceed Dry+CL+FZ. Example: rows Dry 4, FZ 2 marked IsCrossD, and one row in another
        ' building with 1 give Qty_Dry 4, Qty_FZ 2, QtyCrossDock_FZ 2, Qty_Total 7. Every subquery
        ' is wrapped in ISNULL(...,0), so a receipt with no inventory rows reports zeros rather
        ' than NULL.
        Dim sql As String = "SELECT A.Owner, A.Pronumber, A.Shipper, A.Carrier, A.Carrier_No, A.Recv_Date, " &
                            "A.Ponumber AS PoNumber, A.UnloadingHR, A.NofRPallet, A.NofCPallet, A.NofPicture, " &
                            "A.ConSize AS ContainerSize, A.Temperature, A.COMMENTS, " &
                            "ISNULL((SELECT SUM(ISNULL(PALLETS, 0)) FROM Inventory WHERE RECEIVE_ID = A.Pronumber AND Building = 'Dry'), 0) AS Qty_Dry, " &
                            "ISNULL((SELECT SUM(ISNULL(PALLETS, 0)) FROM Inventory WHERE RECEIVE_ID = A.Pronumber AND Building = 'CL'), 0) AS Qty_CL, " &
                            "ISNULL((SELECT SUM(ISNULL(PALLETS, 0)) FROM Inventory WHERE RECEIVE_ID = A.Pronumber AND Building = 'FZ'), 0) AS Qty_FZ, " &
                            "ISNULL((SELECT SUM(ISNULL(PALLETS, 0)) FROM Inventory WHERE RECEIVE_ID = A.Pronumber AND Building = 'Dry' AND ISNULL(IsCrossD, 0) = 1), 0) AS QtyCrossDock_Dry, " &
                            "ISNULL((SELECT SUM(ISNULL(PALLETS, 0)) FROM Inventory WHERE RECEIVE_ID = A.Pronumber AND Building = 'CL' AND ISNULL(IsCrossD, 0) = 1), 0) AS QtyCrossDock_CL, " &
                            "ISNULL((SELECT SUM(ISNULL(PALLETS, 0)) FROM Inventory WHERE RECEIVE_ID = A.Pronumber AND Building = 'FZ' AND ISNULL(IsCrossD, 0) = 1), 0) AS QtyCrossDock_FZ, " &
                            "ISNULL((SELECT SUM(ISNULL(PALLETS, 0)) FROM Inventory WHERE RECEIVE_ID = A.Pronumber), 0) AS Qty_Total " &
                            "FROM Inbound A " &
                            "WHERE A.Owner = @Owner AND A.Recv_Date >= @StartDate AND A.Recv_Date < @EndDatePlus1 " &
                            "AND ISNULL(A.IsCancel, 0) = 0 " &
                            "ORDER BY A.Recv_Date, A.Pronumber"

        Using conn As New SqlConnection(connectionString)
            Using cmd As New SqlCommand(sql, conn)
                cmd.Parameters.AddWithValue("@Owner", customerID)
                ' Only the date part is sent, so a time on startDate cannot exclude receipts
                ' earlier that same day.
                cmd.Parameters.AddWithValue("@StartDate", startDate.Date)
                ' The upper bound is midnight after endDate, used with "<". A receipt stamped late
                ' on the last day is included, and the next day's first minute is not.
                cmd.Parameters.AddWithValue("@EndDatePlus1", endDate.Date.AddDays(1))
                ' Set to 120 seconds because each returned row runs seven subqueries over
                ' Inventory. The SqlCommand default of 30 seconds is more likely to expire on a
                ' large customer.
                cmd.CommandTimeout = 120

                Try
                    conn.Open()
                    Using reader As SqlDataReader = cmd.ExecuteReader()
                        While reader.Read()
                            Dim receipt As New InboundReceipt()
                            ' String columns map NULL to "", so callers can concatenate or compare
                            ' without checking for Nothing.
                            receipt.Owner = If(reader.IsDBNull(reader.GetOrdinal("Owner")), "", reader("Owner").ToString())
                            receipt.Pronumber = If(reader.IsDBNull(reader.GetOrdinal("Pronumber")), "", reader("Pronumber").ToString())
                            receipt.Shipper = If(reader.IsDBNull(reader.GetOrdinal("Shipper")), "", reader("Shipper").ToString())
                            receipt.Carrier = If(reader.IsDBNull(reader.GetOrdinal("Carrier")), "", reader("Carrier").ToString())
                            receipt.Carrier_No = If(reader.IsDBNull(reader.GetOrdinal("Carrier_No")), "", reader("Carrier_No").ToString())
                            ' For nullable dates and numbers the property is only assigned when
                            ' the column has a value. Otherwise it keeps whatever InboundReceipt
                            ' initialises it to.
                            If Not reader.IsDBNull(reader.GetOrdinal("Recv_Date")) Then receipt.RecvDate = Convert.ToDateTime(reader("Recv_Date"))
                            receipt.PoNumber = If(reader.IsDBNull(reader.GetOrdinal("PoNumber")), "", reader("PoNumber").ToString())
                            If Not reader.IsDBNull(reader.GetOrdinal("UnloadingHR")) Then receipt.UnloadingHours = Convert.ToDecimal(reader("UnloadingHR"))
                            If Not reader.IsDBNull(reader.GetOrdinal("NofRPallet")) Then receipt.NofRPallet = Convert.ToDecimal(reader("NofRPallet"))
                            If Not reader.IsDBNull(reader.GetOrdinal("NofCPallet")) Then receipt.NofCPallet = Convert.ToDecimal(reader("NofCPallet"))
                            If Not reader.IsDBNull(reader.GetOrdinal("NofPicture")) Then receipt.NofPicture = Convert.ToDecimal(reader("NofPicture"))
                            receipt.ContainerSize = If(reader.IsDBNull(reader.GetOrdinal("ContainerSize")), "", reader("ContainerSize").ToString())
                            receipt.Temperature = If(reader.IsDBNull(reader.GetOrdinal("Temperature")), "", reader("Temperature").ToString())
                            receipt.COMMENTS = If(reader.IsDBNull(reader.GetOrdinal("COMMENTS")), "", reader("COMMENTS").ToString())
                            If Not reader.IsDBNull(reader.GetOrdinal("Qty_Dry")) Then receipt.QtyDry = Convert.ToDecimal(reader("Qty_Dry"))
                            If Not reader.IsDBNull(reader.GetOrdinal("Qty_CL")) Then receipt.QtyCL = Convert.ToDecimal(reader("Qty_CL"))
                            If Not reader.IsDBNull(reader.GetOrdinal("Qty_FZ")) Then receipt.QtyFZ = Convert.ToDecimal(reader("Qty_FZ"))
                            If Not reader.IsDBNull(reader.GetOrdinal("QtyCrossDock_Dry")) Then receipt.QtyCrossDockDry = Convert.ToDecimal(reader("QtyCrossDock_Dry"))
                            If Not reader.IsDBNull(reader.GetOrdinal("QtyCrossDock_CL")) Then receipt.QtyCrossDockCL = Convert.ToDecimal(reader("QtyCrossDock_CL"))
                            If Not reader.IsDBNull(reader.GetOrdinal("QtyCrossDock_FZ")) Then receipt.QtyCrossDockFZ = Convert.ToDecimal(reader("QtyCrossDock_FZ"))
                            ' In a single-line If, both statements after Then are conditional, so
                            ' Quantity is copied from QtyTotal only when Qty_Total is non-NULL.
                            ' Because the SQL wraps it in ISNULL, that is every row.
                            If Not reader.IsDBNull(reader.GetOrdinal("Qty_Total")) Then receipt.QtyTotal = Convert.ToDecimal(reader("Qty_Total")) : receipt.Quantity = receipt.QtyTotal
                            receipts.Add(receipt)
                        End While
                    End Using
                Catch ex As Exception
                    ' Logs and rethrows with a bare Throw so the caller gets the original
                    ' exception and stack. The partly filled list is discarded.
                    Console.WriteLine("Error fetching inbound receipts (direct): " & ex.Message)
                    Throw
                End Try
            End Using
        End Using

        Return receipts
    End Function

    ''' <summary>
    ''' Returns every Shipping row of the owner whose Ship_Date falls from startDate through
    ''' endDate, with pallet totals split by building. Cross-dock counts depend on the customer's
    ''' storage free days. Cancelled shipments are not filtered out; they come back with IsCancel
    ''' and CancelCharge set.
    ''' </summary>
    Public Function GetOutboundShipmentsDirect(ByVal customerID As String, ByVal startDate As DateTime, ByVal endDate As DateTime) As List(Of OutboundShipment)
        Dim shipments As New List(Of OutboundShipment)()

        ' Storage Free Days를 동적으로 가져오기 - FeeType은 "StorageFreeDays"
        Dim actualFreeDays As Integer = -1
        ' Looks up the free-day count through the fee schedule as of endDate, so a rate change in
        ' mid-period uses the value in force on the last day. GetFeeRate returns -1 when neither
        ' the customer nor "ALL" has a matching row.
        Dim storageFreeDaysRate As Decimal = GetFeeRate(customerID, "StorageFreeDays", endDate)

        ' 유효한 값이 있을 때만 사용
        If storageFreeDaysRate >= 0 Then
            ' Convert.ToInt32 on a Decimal rounds to the nearest integer with ties to even: 2.5
            ' becomes 2 and 3.5 becomes 4. A fractional free-day rate is not truncated.
            actualFreeDays = Convert.ToInt32(storageFreeDaysRate)
        End If

        ' GetOutboundShipmentsDirect 쿼리
        Dim sql As String = "SELECT " &
                            "A.Owner, A.Pronumber, A.Carrier, A.Ship_Date, A.COMMENTS, A.PoNumber, " &
                            "A.Temperature, A.NofRPallet, A.NofCPallet, A.IsUrgent, A.NofCase, " &
                            "ISNULL(A.LabourHr, 0) AS LabourHr, A.Cross_Dock, " &
                            "ISNULL(A.IsCancel, 0) AS IsCancel, " &
                            "ISNULL(A.CancelCharge, 0) AS CancelCharge, " &
                            "ISNULL((SELECT SUM(ISNULL(PALLETS, 0)) FROM SHIP_ITEM WHERE Pronumber = A.Pronumber), 0) AS Qty, " &
                            "ISNULL(A.NofCase, 0) AS CaseQty, " &
                            "ISNULL((SELECT SUM(ISNULL(SI.PALLETS, 0)) FROM SHIP_ITEM SI INNER JOIN Inventory INV ON SI.Inventory_ID = INV.ID WHERE SI.Pronumber = A.Pronumber AND INV.Building = 'FZ'), 0) AS Qty_FZ, " &
                            "ISNULL((SELECT SUM(ISNULL(SI.PALLETS, 0)) FROM SHIP_ITEM SI INNER JOIN Inventory INV ON SI.Inventory_ID = INV.ID WHERE SI.Pronumber = A.Pronumber AND INV.Building = 'CL'), 0) AS Qty_CL, " &
                            "ISNULL((SELECT SUM(ISNULL(SI.PALLETS, 0)) FROM SHIP_ITEM SI INNER JOIN Inventory INV ON SI.Inventory_ID = INV.ID WHERE SI.Pronumber = A.Pronumber AND INV.Building = 'Dry'), 0) AS Qty_Dry, " &
                            "ISNULL((SELECT SUM(ISNULL(SI.PALLETS, 0)) FROM SHIP_ITEM SI INNER JOIN Inventory INV ON SI.Inventory_ID = INV.ID INNER JOIN Inbound INB ON INV.Receive_ID = INB.Pronumber WHERE SI.Pronumber = A.Pronumber AND INV.Building = 'FZ' AND ISNULL(INV.IsCrossD, 0) = 1 AND INV.Current_Qty = 0 AND (DATEDIFF(day, INB.Recv_Date, A.Ship_Date) - (DATEDIFF(week, INB.Recv_Date, A.Ship_Date) * 2)) <= " & actualFreeDays & "), 0) AS QtyCrossDock_FZ, " &
                            "ISNULL((SELECT SUM(ISNULL(SI.PALLETS, 0)) FROM SHIP_ITEM SI INNER JOIN Inventory INV ON SI.Inventory_ID = INV.ID INNER JOIN Inbound INB ON INV.Receive_ID = INB.Pronumber WHERE SI.Pronumber = A.Pronumber AND INV.Building = 'CL' AND ISNULL(INV.IsCrossD, 0) = 1 AND INV.Current_Qty = 0 AND (DATEDIFF(day, INB.Recv_Date, A.Ship_Date) - (DATEDIFF(week, INB.Recv_Date, A.Ship_Date) * 2)) <= " & actualFreeDays & "), 0) AS QtyCrossDock_CL, " &
                            "ISNULL((SELECT SUM(ISNULL(SI.PALLETS, 0)) FROM SHIP_ITEM SI INNER JOIN Inventory INV ON SI.Inventory_ID = INV.ID INNER JOIN Inbound INB ON INV.Receive_ID = INB.Pronumber WHERE SI.Pronumber = A.Pronumber AND INV.Building = 'Dry' AND ISNULL(INV.IsCrossD, 0) = 1 AND INV.Current_Qty = 0 AND (DATEDIFF(day, INB.Recv_Date, A.Ship_Date) - (DATEDIFF(week, INB.Recv_Date, A.Ship_Date) * 2)) <= " & actualFreeDays & "), 0) AS QtyCrossDock_Dry, " &
                            "ISNULL((SELECT SUM(ISNULL(SI.PALLETS, 0)) FROM SHIP_ITEM SI INNER JOIN Inventory INV ON SI.Inventory_ID = INV.ID INNER JOIN Inbound INB ON INV.Receive_ID = INB.Pronumber WHERE SI.Pronumber = A.Pronumber AND INV.Building = 'FZ' AND ISNULL(INV.IsCrossD, 0) = 1 AND INV.Current_Qty = 0 AND DAY(INB.Recv_Date) > 15 AND (DATEDIFF(day, INB.Recv_Date, A.Ship_Date) - (DATEDIFF(week, INB.Recv_Date, A.Ship_Date) * 2)) <= " & actualFreeDays & "), 0) AS QtyCrossDock_FZ_Half, " &
                            "ISNULL((SELECT SUM(ISNULL(SI.PALLETS, 0)) FROM SHIP_ITEM SI INNER JOIN Inventory INV ON SI.Inventory_ID = INV.ID INNER JOIN Inbound INB ON INV.Receive_ID = INB.Pronumber WHERE SI.Pronumber = A.Pronumber AND INV.Building = 'CL' AND ISNULL(INV.IsCrossD, 0) = 1 AND INV.Current_Qty = 0 AND DAY(INB.Recv_Date) > 15 AND (DATEDIFF(day, INB.Recv_Date, A.Ship_Date) - (DATEDIFF(week, INB.Recv_Date, A.Ship_Date) * 2)) <= " & actualFreeDays & "), 0) AS QtyCrossDock_CL_Half, " &
                            "ISNULL((SELECT SUM(ISNULL(SI.PALLETS, 0)) FROM SHIP_ITEM SI INNER JOIN Inventory INV ON SI.Inventory_ID = INV.ID INNER JOIN Inbound INB ON INV.Receive_ID = INB.Pronumber WHERE SI.Pronumber = A.Pronumber AND INV.Building = 'Dry' AND ISNULL(INV.IsCrossD, 0) = 1 AND INV.Current_Qty = 0 AND DAY(INB.Recv_Date) > 15 AND (DATEDIFF(day, INB.Recv_Date, A.Ship_Date) - (DATEDIFF(week, INB.Recv_Date, A.Ship_Date) * 2)) <= " & actualFreeDays & "), 0) AS QtyCrossDock_Dry_Half, " &
                            "CAST(0 AS FLOAT) AS CaseQty_FZ, CAST(0 AS FLOAT) AS CaseQty_CL, CAST(0 AS FLOAT) AS CaseQty_Dry " &
                            "FROM Shipping A " &
                            "WHERE A.Owner = @Owner AND A.Ship_Date >= @StartDate AND A.Ship_Date < @EndDatePlus1 " &
                            "ORDER BY A.Ship_Date, A.Pronumber"

        Using conn As New SqlConnection(connectionString)
            Using cmd As New SqlCommand(sql, conn)
                cmd.Parameters.AddWithValue("@Owner", customerID)
                cmd.Parameters.AddWithValue("@StartDate", startDate.Date)
                cmd.Parameters.AddWithValue("@EndDatePlus1", endDate.Date.AddDays(1))
                ' Same 120-second timeout as the inbound query, for the same reason: up to ten
                ' correlated subqueries per shipment row.
                cmd.CommandTimeout = 120

                Try
                    conn.Open()
                    Using reader As SqlDataReader = cmd.ExecuteReader()
                        While reader.Read()
                            Dim shipment As New OutboundShipment()
                            shipment.Owner = If(reader.IsDBNull(reader.GetOrdinal("Owner")), "", reader("Owner").ToString())
                            shipment.Pronumber = If(reader.IsDBNull(reader.GetOrdinal("Pronumber")), "", reader("Pronumber").ToString())
                            shipment.Carrier = If(reader.IsDBNull(reader.GetOrdinal("Carrier")), "", reader("Carrier").ToString())

                            If Not reader.IsDBNull(reader.GetOrdinal("Ship_Date")) Then
                                shipment.ShipDate = Convert.ToDateTime(reader("Ship_Date"))
                            End If

                            shipment.PoNumber = If(reader.IsDBNull(reader.GetOrdinal("PoNumber")), "", reader("PoNumber").ToString())
                            shipment.Temperature = If(reader.IsDBNull(reader.GetOrdinal("Temperature")), "", reader("Temperature").ToString())

                            If Not reader.IsDBNull(reader.GetOrdinal("Qty")) Then
                                shipment.Quantity = Convert.ToDecimal(reader("Qty"))
                            End If

                            ' CaseQty is ISNULL(NofCase,0), so CaseQuantity is always set, while
                            ' NofCase below stays unassigned when the column is NULL.
                            If Not reader.IsDBNull(reader.GetOrdinal("CaseQty")) Then
                                shipment.CaseQuantity = Convert.ToDecimal(reader("CaseQty"))
                            End If

                            If Not reader.IsDBNull(reader.GetOrdinal("NofCase")) Then
                                shipment.NofCase = Convert.ToDecimal(reader("NofCase"))
                            End If

                            If Not reader.IsDBNull(reader.GetOrdinal("Qty_FZ")) Then shipment.PalletQtyFZ = Convert.ToDecimal(reader("Qty_FZ"))
                            If Not reader.IsDBNull(reader.GetOrdinal("Qty_CL")) Then shipment.PalletQtyCL = Convert.ToDecimal(reader("Qty_CL"))
                            If Not reader.IsDBNull(reader.GetOrdinal("Qty_Dry")) Then shipment.PalletQtyDry = Convert.ToDecimal(reader("Qty_Dry"))
                            If Not reader.IsDBNull(reader.GetOrdinal("CaseQty_FZ")) Then shipment.CaseQtyFZ = Convert.ToDecimal(reader("CaseQty_FZ"))
                            If Not reader.IsDBNull(reader.GetOrdinal("CaseQty_CL")) Then shipment.CaseQtyCL = Convert.ToDecimal(reader("CaseQty_CL"))
                            If Not reader.IsDBNull(reader.GetOrdinal("CaseQty_Dry")) Then shipment.CaseQtyDry = Convert.ToDecimal(reader("CaseQty_Dry"))
                            If Not reader.IsDBNull(reader.GetOrdinal("QtyCrossDock_FZ")) Then shipment.QtyCrossDockFZ = Convert.ToDecimal(reader("QtyCrossDock_FZ"))
                            If Not reader.IsDBNull(reader.GetOrdinal("QtyCrossDock_CL")) Then shipment.QtyCrossDockCL = Convert.ToDecimal(reader("QtyCrossDock_CL"))
                            If Not reader.IsDBNull(reader.GetOrdinal("QtyCrossDock_Dry")) Then shipment.QtyCrossDockDry = Convert.ToDecimal(reader("QtyCrossDock_Dry"))
                            If Not reader.IsDBNull(reader.GetOrdinal("QtyCrossDock_FZ_Half")) Then shipment.QtyCrossDockFZ_Half = Convert.ToDecimal(reader("QtyCrossDock_FZ_Half"))
                            If Not reader.IsDBNull(reader.GetOrdinal("QtyCrossDock_CL_Half")) Then shipment.QtyCrossDockCL_Half = Convert.ToDecimal(reader("QtyCrossDock_CL_Half"))
                            If Not reader.IsDBNull(reader.GetOrdinal("QtyCrossDock_Dry_Half")) Then shipment.QtyCrossDockDry_Half = Convert.ToDecimal(reader("QtyCrossDock_Dry_Half"))
                            shipment.COMMENTS = If(reader.IsDBNull(reader.GetOrdinal("COMMENTS")), "", reader("COMMENTS").ToString())
                            If Not reader.IsDBNull(reader.GetOrdinal("NofRPallet")) Then shipment.NofRPallet = Convert.ToDecimal(reader("NofRPallet"))
                            If Not reader.IsDBNull(reader.GetOrdinal("NofCPallet")) Then shipment.NofCPallet = Convert.ToDecimal(reader("NofCPallet"))
                            ' Accepts "1", "TRUE" or "YES" in any case and with surrounding
                            ' spaces. A bit column reads back as "True" and so counts as urgent.
                            ' Any other non-NULL text sets False, and a NULL leaves the property
                            ' at its default.
                            If Not reader.IsDBNull(reader.GetOrdinal("IsUrgent")) Then
                                Dim urgentValue As String = reader("IsUrgent").ToString().Trim().ToUpper()
                                shipment.IsUrgent = (urgentValue = "1" OrElse urgentValue = "TRUE" OrElse urgentValue = "YES")
                            End If
                            If Not reader.IsDBNull(reader.GetOrdinal("LabourHr")) Then shipment.LabourHours = Convert.ToDecimal(reader("LabourHr"))

                            ' IsCancel is ISNULL'd to 0 in the SQL, so this branch always runs and
                            ' always assigns a value.
                            If Not reader.IsDBNull(reader.GetOrdinal("IsCancel")) Then
                                Dim cancelValue As String = reader("IsCancel").ToString().Trim().ToUpper()
                                shipment.IsCancel = (cancelValue = "1" OrElse cancelValue = "TRUE" OrElse cancelValue = "YES")
                            End If

                            If Not reader.IsDBNull(reader.GetOrdinal("CancelCharge")) Then
                                shipment.CancelCharge = Convert.ToDecimal(reader("CancelCharge"))
                            End If

                            shipments.Add(shipment)
                        End While
                    End Using
                Catch ex As Exception
                    Console.WriteLine("Error fetching outbound shipments (direct): " & ex.Message)
                    Throw
                End Try
            End Using
        End Using

        Return shipments
    End Function
    ''' <summary>
    ''' Rebuilds a period's stock figures per building, starting from what is on hand now and
    ''' rolling movements after the period back out. Five queries run one after another on a single
    ''' open connection. Each reader is disposed before the next command executes, which lets them
    ''' share the connection without multiple active result sets. Errors are not caught here, so
    ''' they reach the caller without a console log.
    ''' </summary>
    Public Function GetInventorySummaryDirect(ByVal customerID As String, ByVal startDate As DateTime, ByVal endDate As DateTime) As InventorySummary
        Dim summary As New InventorySummary()
        summary.Owner = customerID

        Using connection As New SqlConnection(connectionString)
            connection.Open()

            ' Current on-hand counts Inventory lines that still hold stock, or that are empty but
            ' reserved. Buildings outside Dry, CL and FZ are excluded.
            Dim sql As String = "SELECT ISNULL(SUM(CASE WHEN Building = 'Dry' THEN PALLETS ELSE 0 END), 0) AS Current_Dry, " &
                                "ISNULL(SUM(CASE WHEN Building = 'CL' THEN PALLETS ELSE 0 END), 0) AS Current_CL, " &
                                "ISNULL(SUM(CASE WHEN Building = 'FZ' THEN PALLETS ELSE 0 END), 0) AS Current_FZ " &
                                "FROM Inventory " &
                                "WHERE Customer_ID = @CID AND Building IN ('Dry','CL','FZ') " &
                                "AND (Current_Qty > 0 OR (Reserve_Qty > 0 AND Current_Qty = 0))"

            Using cmd As New SqlCommand(sql, connection)
                cmd.Parameters.AddWithValue("@CID", customerID)
                cmd.CommandTimeout = 60
                Using reader As SqlDataReader = cmd.ExecuteReader()
                    If reader.Read() Then
                        summary.CurrentDry = Convert.ToDecimal(reader("Current_Dry"))
                        summary.CurrentCL = Convert.ToDecimal(reader("Current_CL"))
                        summary.CurrentFZ = Convert.ToDecimal(reader("Current_FZ"))
                    End If
                End Using
            End Using

            ' Pallets received after the period end. The LEFT JOIN keeps receipts with no
            ' inventory rows, and their NULL buildings fall into ELSE 0, so the totals are
            ' unaffected.
            sql = "SELECT " &
                  "ISNULL(SUM(CASE WHEN B.Building = 'Dry' THEN ISNULL(B.Pallets, 0) ELSE 0 END), 0) AS RECV_Dry, " &
                  "ISNULL(SUM(CASE WHEN B.Building = 'CL' THEN ISNULL(B.Pallets, 0) ELSE 0 END), 0) AS RECV_CL, " &
                  "ISNULL(SUM(CASE WHEN B.Building = 'FZ' THEN ISNULL(B.Pallets, 0) ELSE 0 END), 0) AS RECV_FZ " &
                  "FROM Inbound A " &
                  "LEFT JOIN Inventory B ON B.Receive_ID = A.Pronumber " &
                  "WHERE A.OWNER = @CID AND A.Recv_date >= @AfterEnd"

            Using cmd As New SqlCommand(sql, connection)
                cmd.Parameters.AddWithValue("@CID", customerID)
                cmd.Parameters.AddWithValue("@AfterEnd", endDate.Date.AddDays(1))
                cmd.CommandTimeout = 60
                Using reader As SqlDataReader = cmd.ExecuteReader()
                    If reader.Read() Then
                        summary.RecvQtyDry = Convert.ToDecimal(reader("RECV_Dry"))
                        summary.RecvQtyCL = Convert.ToDecimal(reader("RECV_CL"))
                        summary.RecvQtyFZ = Convert.ToDecimal(reader("RECV_FZ"))
                    End If
                End Using
            End Using

            ' Pallets shipped after the period end, counting only inventory lines that are both
            ' empty and unreserved. Lines are tied to shipments through SShip_ID.
            sql = "SELECT " &
                  "ISNULL(SUM(CASE WHEN B.Building = 'Dry' THEN ISNULL(B.Pallets, 0) ELSE 0 END), 0) AS SHIP_Dry, " &
                  "ISNULL(SUM(CASE WHEN B.Building = 'CL' THEN ISNULL(B.Pallets, 0) ELSE 0 END), 0) AS SHIP_CL, " &
                  "ISNULL(SUM(CASE WHEN B.Building = 'FZ' THEN ISNULL(B.Pallets, 0) ELSE 0 END), 0) AS SHIP_FZ " &
                  "FROM Shipping A " &
                  "INNER JOIN Inventory B ON B.SShip_ID = A.Pronumber " &
                  "WHERE A.OWNER = @CID AND B.Current_Qty = 0 AND B.Reserve_QTY = 0 AND A.Ship_date >= @AfterEnd"

            Using cmd As New SqlCommand(sql, connection)
                cmd.Parameters.AddWithValue("@CID", customerID)
                cmd.Parameters.AddWithValue("@AfterEnd", endDate.Date.AddDays(1))
                cmd.CommandTimeout = 60
                Using reader As SqlDataReader = cmd.ExecuteReader()
                    If reader.Read() Then
                        summary.ShipQtyDry = Convert.ToDecimal(reader("SHIP_Dry"))
                        summary.ShipQtyCL = Convert.ToDecimal(reader("SHIP_CL"))
                        summary.ShipQtyFZ = Convert.ToDecimal(reader("SHIP_FZ"))
                    End If
                End Using
            End Using

            ' Subtracting later receipts and adding back later shipments estimates stock as it
            ' stood at endDate. Example: Current 100, received after 20, shipped after 15 gives
            ' 100 - 20 + 15 = 95.
            summary.PastQtyDry = summary.CurrentDry - summary.RecvQtyDry + summary.ShipQtyDry
            summary.PastQtyCL = summary.CurrentCL - summary.RecvQtyCL + summary.ShipQtyCL
            summary.PastQtyFZ = summary.CurrentFZ - summary.RecvQtyFZ + summary.ShipQtyFZ

            ' Pallets shipped inside the period, under the same "empty and unreserved" rule as the
            ' after-period shipment query. Here a NULL Reserve_Qty counts as zero.
            sql = "SELECT " &
                  "ISNULL(SUM(CASE WHEN I.Building = 'Dry' THEN ISNULL(I.Pallets, 0) ELSE 0 END), 0) AS SThis_Dry, " &
                  "ISNULL(SUM(CASE WHEN I.Building = 'CL' THEN ISNULL(I.Pallets, 0) ELSE 0 END), 0) AS SThis_CL, " &
                  "ISNULL(SUM(CASE WHEN I.Building = 'FZ' THEN ISNULL(I.Pallets, 0) ELSE 0 END), 0) AS SThis_FZ " &
                  "FROM Inventory I " &
                  "INNER JOIN Shipping S ON S.Pronumber = I.SShip_ID " &
                  "WHERE S.OWNER = @CID AND I.Current_Qty = 0 AND ISNULL(I.Reserve_Qty, 0) = 0 " &
                  "AND S.Ship_Date >= @StartDate AND S.Ship_Date < @EndDatePlus1"

            Using cmd As New SqlCommand(sql, connection)
                cmd.Parameters.AddWithValue("@CID", customerID)
                cmd.Parameters.AddWithValue("@StartDate", startDate.Date)
                cmd.Parameters.AddWithValue("@EndDatePlus1", endDate.Date.AddDays(1))
                cmd.CommandTimeout = 60
                Using reader As SqlDataReader = cmd.ExecuteReader()
                    If reader.Read() Then
                        summary.SThisQtyDry = Convert.ToDecimal(reader("SThis_Dry"))
                        summary.SThisQtyCL = Convert.ToDecimal(reader("SThis_CL"))
                        summary.SThisQtyFZ = Convert.ToDecimal(reader("SThis_FZ"))
                    End If
                End Using
            End Using

            ' Pallets received inside the period. Multiplying by a 1/0 CASE produces the same sums
            ' as the CASE-per-building form used above.
            sql = "SELECT " &
                  "ISNULL(SUM(ISNULL(B.Pallets, 0) * CASE WHEN B.Building = 'Dry' THEN 1 ELSE 0 END), 0) AS RThis_Dry, " &
                  "ISNULL(SUM(ISNULL(B.Pallets, 0) * CASE WHEN B.Building = 'CL' THEN 1 ELSE 0 END), 0) AS RThis_CL, " &
                  "ISNULL(SUM(ISNULL(B.Pallets, 0) * CASE WHEN B.Building = 'FZ' THEN 1 ELSE 0 END), 0) AS RThis_FZ " &
                  "FROM Inbound A " &
                  "LEFT JOIN Inventory B ON B.Receive_ID = A.Pronumber " &
                  "WHERE A.OWNER = @CID AND A.Recv_Date >= @StartDate AND A.Recv_Date < @EndDatePlus1"

            Using cmd As New SqlCommand(sql, connection)
                cmd.Parameters.AddWithValue("@CID", customerID)
                cmd.Parameters.AddWithValue("@StartDate", startDate.Date)
                cmd.Parameters.AddWithValue("@EndDatePlus1", endDate.Date.AddDays(1))
                cmd.CommandTimeout = 60
                Using reader As SqlDataReader = cmd.ExecuteReader()
                    If reader.Read() Then
                        summary.RThisQtyDry = Convert.ToDecimal(reader("RThis_Dry"))
                        summary.RThisQtyCL = Convert.ToDecimal(reader("RThis_CL"))
                        summary.RThisQtyFZ = Convert.ToDecimal(reader("RThis_FZ"))
                    End If
                End Using
            End Using
        End Using

        Return summary
    End Function
    ''' <summary>
    ''' Stored-table counterpart of GetInboundReceiptsDirect. It reads Invoice_IN with no date
    ''' filter and returns every row for the owner. Cross-dock fields are not populated by this
    ''' path.
    ''' </summary>
    Public Function GetInboundReceipts(ByVal customerID As String) As List(Of InboundReceipt)
        Dim receipts As New List(Of InboundReceipt)()
        Dim sql As String = "SELECT Owner, Pronumber, Shipper, Carrier, Carrier_No, Recv_Date, " &
                            "Ponumber AS PoNumber, UnloadingHR, NofRPallet, NofCPallet, " &
                            "NofPicture, ConSize AS ContainerSize, Temperature, COMMENTS, " &
                            "Qty_Dry, Qty_CL, Qty_FZ, Qty_Total " &
                            "FROM Invoice_IN " &
                            "WHERE Owner = @Owner " &
                            "ORDER BY Recv_Date, Pronumber"
        Using connection As New SqlConnection(connectionString)
            Using command As New SqlCommand(sql, connection)
                command.Parameters.AddWithValue("@Owner", customerID)
                Try
                    connection.Open()
                    Using reader As SqlDataReader = command.ExecuteReader()
                        While reader.Read()
                            Dim receipt As New InboundReceipt()
                            receipt.Owner = If(reader.IsDBNull(reader.GetOrdinal("Owner")), "", reader("Owner").ToString())
                            receipt.Pronumber = If(reader.IsDBNull(reader.GetOrdinal("Pronumber")), "", reader("Pronumber").ToString())
                            receipt.Shipper = If(reader.IsDBNull(reader.GetOrdinal("Shipper")), "", reader("Shipper").ToString())
                            receipt.Carrier = If(reader.IsDBNull(reader.GetOrdinal("Carrier")), "", reader("Carrier").ToString())
                            receipt.Carrier_No = If(reader.IsDBNull(reader.GetOrdinal("Carrier_No")), "", reader("Carrier_No").ToString())
                            If Not reader.IsDBNull(reader.GetOrdinal("Recv_Date")) Then
                                receipt.RecvDate = Convert.ToDateTime(reader("Recv_Date"))
                            End If
                            receipt.PoNumber = If(reader.IsDBNull(reader.GetOrdinal("PoNumber")), "", reader("PoNumber").ToString())
                            If Not reader.IsDBNull(reader.GetOrdinal("UnloadingHR")) Then
                                receipt.UnloadingHours = Convert.ToDecimal(reader("UnloadingHR"))
                            End If
                            If Not reader.IsDBNull(reader.GetOrdinal("NofRPallet")) Then
                                receipt.NofRPallet = Convert.ToDecimal(reader("NofRPallet"))
                            End If
                            If Not reader.IsDBNull(reader.GetOrdinal("NofCPallet")) Then
                                receipt.NofCPallet = Convert.ToDecimal(reader("NofCPallet"))
                            End If
                            If Not reader.IsDBNull(reader.GetOrdinal("NofPicture")) Then
                                receipt.NofPicture = Convert.ToDecimal(reader("NofPicture"))
                            End If
                            receipt.ContainerSize = If(reader.IsDBNull(reader.GetOrdinal("ContainerSize")), "", reader("ContainerSize").ToString())
                            receipt.Temperature = If(reader.IsDBNull(reader.GetOrdinal("Temperature")), "", reader("Temperature").ToString())
                            receipt.COMMENTS = If(reader.IsDBNull(reader.GetOrdinal("COMMENTS")), "", reader("COMMENTS").ToString())
                            If Not reader.IsDBNull(reader.GetOrdinal("Qty_Dry")) Then
                                receipt.QtyDry = Convert.ToDecimal(reader("Qty_Dry"))
                            End If
                            If Not reader.IsDBNull(reader.GetOrdinal("Qty_CL")) Then
                                receipt.QtyCL = Convert.ToDecimal(reader("Qty_CL"))
                            End If
                            If Not reader.IsDBNull(reader.GetOrdinal("Qty_FZ")) Then
                                receipt.QtyFZ = Convert.ToDecimal(reader("Qty_FZ"))
                            End If
                            If Not reader.IsDBNull(reader.GetOrdinal("Qty_Total")) Then
                                receipt.QtyTotal = Convert.ToDecimal(reader("Qty_Total"))
                                receipt.Quantity = receipt.QtyTotal
                            End If
                            receipts.Add(receipt)
                        End While
                    End Using
                Catch ex As Exception
                    Console.WriteLine("Error fetching inbound receipts: " & ex.Message)
                    Throw
                End Try
            End Using
        End Using
        Return receipts
    End Function
    ''' <summary>
    ''' Stored-table counterpart of GetOutboundShipmentsDirect. It reads all Invoice_OUT rows for
    ''' the owner with no date range, and its cross-dock and half-month fields stay unset.
    ''' </summary>
    Public Function GetOutboundShipments(ByVal customerID As String) As List(Of OutboundShipment)
        Dim shipments As New List(Of OutboundShipment)()
        Dim sql As String = "SELECT Owner, Pronumber, Carrier, Ship_Date, " &
                            "PoNumber, Temperature, Qty, CaseQty, COMMENTS, NofRPallet, NofCPallet, IsUrgent, NofCase, LabourHr, ISNULL(IsCancel, 0) AS IsCancel, ISNULL(CancelCharge, 0) AS CancelCharge, " &
                            "Qty_FZ, Qty_CL, Qty_Dry, CaseQty_FZ, CaseQty_CL, CaseQty_Dry " &
                            "FROM Invoice_OUT " &
                            "WHERE Owner = @Owner " &
                            "ORDER BY Ship_Date, Pronumber"
        Using connection As New SqlConnection(connectionString)
            Using command As New SqlCommand(sql, connection)
                command.Parameters.AddWithValue("@Owner", customerID)
                Try
                    connection.Open()
                    Using reader As SqlDataReader = command.ExecuteReader()
                        While reader.Read()
                            Dim shipment As New OutboundShipment()
                            shipment.Owner = If(reader.IsDBNull(reader.GetOrdinal("Owner")), "", reader("Owner").ToString())
                            shipment.Pronumber = If(reader.IsDBNull(reader.GetOrdinal("Pronumber")), "", reader("Pronumber").ToString())
                            shipment.Carrier = If(reader.IsDBNull(reader.GetOrdinal("Carrier")), "", reader("Carrier").ToString())
                            If Not reader.IsDBNull(reader.GetOrdinal("Ship_Date")) Then
                                shipment.ShipDate = Convert.ToDateTime(reader("Ship_Date"))
                            End If
                            shipment.PoNumber = If(reader.IsDBNull(reader.GetOrdinal("PoNumber")), "", reader("PoNumber").ToString())
                            shipment.Temperature = If(reader.IsDBNull(reader.GetOrdinal("Temperature")), "", reader("Temperature").ToString())
                            If Not reader.IsDBNull(reader.GetOrdinal("Qty")) Then
                                shipment.Quantity = Convert.ToDecimal(reader("Qty"))
                            End If
                            If Not reader.IsDBNull(reader.GetOrdinal("CaseQty")) Then
                                shipment.CaseQuantity = Convert.ToDecimal(reader("CaseQty"))
                            End If
                            If Not reader.IsDBNull(reader.GetOrdinal("NofCase")) Then
                                shipment.NofCase = Convert.ToDecimal(reader("NofCase"))
                            End If
                            If Not reader.IsDBNull(reader.GetOrdinal("Qty_FZ")) Then
                                shipment.PalletQtyFZ = Convert.ToDecimal(reader("Qty_FZ"))
                            End If
                            If Not reader.IsDBNull(reader.GetOrdinal("Qty_CL")) Then
                                shipment.PalletQtyCL = Convert.ToDecimal(reader("Qty_CL"))
                            End If
                            If Not reader.IsDBNull(reader.GetOrdinal("Qty_Dry")) Then
                                shipment.PalletQtyDry = Convert.ToDecimal(reader("Qty_Dry"))
                            End If
                            If Not reader.IsDBNull(reader.GetOrdinal("CaseQty_FZ")) Then
                                shipment.CaseQtyFZ = Convert.ToDecimal(reader("CaseQty_FZ"))
                            End If
                            If Not reader.IsDBNull(reader.GetOrdinal("CaseQty_CL")) Then
                                shipment.CaseQtyCL = Convert.ToDecimal(reader("CaseQty_CL"))
                            End If
                            If Not reader.IsDBNull(reader.GetOrdinal("CaseQty_Dry")) Then
                                shipment.CaseQtyDry = Convert.ToDecimal(reader("CaseQty_Dry"))
                            End If
                            shipment.COMMENTS = If(reader.IsDBNull(reader.GetOrdinal("COMMENTS")), "", reader("COMMENTS").ToString())
                            If Not reader.IsDBNull(reader.GetOrdinal("NofRPallet")) Then
                                shipment.NofRPallet = Convert.ToDecimal(reader("NofRPallet"))
                            End If
                            If Not reader.IsDBNull(reader.GetOrdinal("NofCPallet")) Then
                                shipment.NofCPallet = Convert.ToDecimal(reader("NofCPallet"))
                            End If
                            ' Unlike the direct reader, this version sets IsUrgent to False
                            ' explicitly when the column is NULL, rather than leaving the default.
                            If Not reader.IsDBNull(reader.GetOrdinal("IsUrgent")) Then
                                Dim urgentValue As String = reader("IsUrgent").ToString().Trim().ToUpper()
                                If urgentValue = "1" OrElse urgentValue = "TRUE" OrElse urgentValue = "YES" Then
                                    shipment.IsUrgent = True
                                Else
                                    shipment.IsUrgent = False
                                End If
                            Else
                                shipment.IsUrgent = False
                            End If
                            If Not reader.IsDBNull(reader.GetOrdinal("LabourHr")) Then
                                shipment.LabourHours = Convert.ToDecimal(reader("LabourHr"))
                            End If
                            If Not reader.IsDBNull(reader.GetOrdinal("IsCancel")) Then
                                Dim cancelValue As String = reader("IsCancel").ToString().Trim().ToUpper()
                                shipment.IsCancel = (cancelValue = "1" OrElse cancelValue = "TRUE" OrElse cancelValue = "YES")
                            End If
                            If Not reader.IsDBNull(reader.GetOrdinal("CancelCharge")) Then
                                shipment.CancelCharge = Convert.ToDecimal(reader("CancelCharge"))
                            End If
                            shipments.Add(shipment)
                        End While
                    End Using
                Catch ex As Exception
                    Console.WriteLine("Error fetching outbound shipments: " & ex.Message)
                    Throw
                End Try
            End Using
        End Using

        Return shipments
    End Function

    ''' <summary>
    ''' Returns Nothing when Invoice_Inven has no row for the owner, so callers must check before
    ''' use. When several rows match, only the first one read is used.
    ''' </summary>
    Public Function GetInventorySummary(ByVal customerID As String) As InventorySummary
        Dim summary As InventorySummary = Nothing
        Dim sql As String = "SELECT OWNER, Current_Dry, Current_CL, Current_FZ, RECV_QTY_Dry, RECV_QTY_CL, RECV_QTY_FZ, " &
                            "SHIP_QTY_Dry, SHIP_QTY_CL, SHIP_QTY_FZ, PAST_QTY_Dry, PAST_QTY_CL, PAST_QTY_FZ, SThis_Qty_Dry, SThis_Qty_CL, SThis_Qty_FZ, " &
                            "RThis_Qty_Dry, RThis_Qty_CL, RThis_Qty_FZ FROM Invoice_Inven WHERE OWNER = @Owner"
        Using connection As New SqlConnection(connectionString)
            Using command As New SqlCommand(sql, connection)
                command.Parameters.AddWithValue("@Owner", customerID)
                Try
                    connection.Open()
                    Using reader As SqlDataReader = command.ExecuteReader()
                        If reader.Read() Then
                            summary = New InventorySummary()
                            summary.Owner = If(reader.IsDBNull(reader.GetOrdinal("OWNER")), "", reader("OWNER").ToString())
                            If Not reader.IsDBNull(reader.GetOrdinal("Current_Dry")) Then
                                summary.CurrentDry = Convert.ToDecimal(reader("Current_Dry"))
                            End If
                            If Not reader.IsDBNull(reader.GetOrdinal("Current_CL")) Then
                                summary.CurrentCL = Convert.ToDecimal(reader("Current_CL"))
                            End If
                            If Not reader.IsDBNull(reader.GetOrdinal("Current_FZ")) Then
                                summary.CurrentFZ = Convert.ToDecimal(reader("Current_FZ"))
                            End If
                            If Not reader.IsDBNull(reader.GetOrdinal("RECV_QTY_Dry")) Then
                                summary.RecvQtyDry = Convert.ToDecimal(reader("RECV_QTY_Dry"))
                            End If
                            If Not reader.IsDBNull(reader.GetOrdinal("RECV_QTY_CL")) Then
                                summary.RecvQtyCL = Convert.ToDecimal(reader("RECV_QTY_CL"))
                            End If
                            If Not reader.IsDBNull(reader.GetOrdinal("RECV_QTY_FZ")) Then
                                summary.RecvQtyFZ = Convert.ToDecimal(reader("RECV_QTY_FZ"))
                            End If
                            If Not reader.IsDBNull(reader.GetOrdinal("SHIP_QTY_Dry")) Then
                                summary.ShipQtyDry = Convert.ToDecimal(reader("SHIP_QTY_Dry"))
                            End If
                            If Not reader.IsDBNull(reader.GetOrdinal("SHIP_QTY_CL")) Then
                                summary.ShipQtyCL = Convert.ToDecimal(reader("SHIP_QTY_CL"))
                            End If
                            If Not reader.IsDBNull(reader.GetOrdinal("SHIP_QTY_FZ")) Then
                                summary.ShipQtyFZ = Convert.ToDecimal(reader("SHIP_QTY_FZ"))
                            End If
                            If Not reader.IsDBNull(reader.GetOrdinal("PAST_QTY_Dry")) Then
                                summary.PastQtyDry = Convert.ToDecimal(reader("PAST_QTY_Dry"))
                            End If
                            If Not reader.IsDBNull(reader.GetOrdinal("PAST_QTY_CL")) Then
                                summary.PastQtyCL = Convert.ToDecimal(reader("PAST_QTY_CL"))
                            End If
                            If Not reader.IsDBNull(reader.GetOrdinal("PAST_QTY_FZ")) Then
                                summary.PastQtyFZ = Convert.ToDecimal(reader("PAST_QTY_FZ"))
                            End If
                            If Not reader.IsDBNull(reader.GetOrdinal("SThis_Qty_Dry")) Then
                                summary.SThisQtyDry = Convert.ToDecimal(reader("SThis_Qty_Dry"))
                            End If
                            If Not reader.IsDBNull(reader.GetOrdinal("SThis_Qty_CL")) Then
                                summary.SThisQtyCL = Convert.ToDecimal(reader("SThis_Qty_CL"))
                            End If
                            If Not reader.IsDBNull(reader.GetOrdinal("SThis_Qty_FZ")) Then
                                summary.SThisQtyFZ = Convert.ToDecimal(reader("SThis_Qty_FZ"))
                            End If
                            If Not reader.IsDBNull(reader.GetOrdinal("RThis_Qty_Dry")) Then
                                summary.RThisQtyDry = Convert.ToDecimal(reader("RThis_Qty_Dry"))
                            End If
                            If Not reader.IsDBNull(reader.GetOrdinal("RThis_Qty_CL")) Then
                                summary.RThisQtyCL = Convert.ToDecimal(reader("RThis_Qty_CL"))
                            End If
                            If Not reader.IsDBNull(reader.GetOrdinal("RThis_Qty_FZ")) Then
                                summary.RThisQtyFZ = Convert.ToDecimal(reader("RThis_Qty_FZ"))
                            End If
                        End If
                    End Using
                Catch ex As Exception
                    Console.WriteLine("Error fetching inventory summary: " & ex.Message)
                    Throw
                End Try
            End Using
        End Using
        Return summary
    End Function
    ''' <summary>
    ''' Lists inventory lines that still hold stock, each with the receive date and temperature of
    ''' its inbound receipt. The INNER JOIN drops lines whose Receive_ID has no matching Inbound
    ''' row. Pronumber on each item holds the receipt number taken from Receive_ID.
    ''' </summary>
    Public Function GetInventoryForDailyStorage(ByVal customerID As String) As List(Of InventoryItem)
        Dim inventory As New List(Of InventoryItem)()

        Dim sql As String = "SELECT i.PALLETS, i.Receive_ID, b.Recv_Date, b.Temperature FROM Inventory AS i " &
                            "INNER JOIN Inbound AS b ON i.Receive_ID = b.Pronumber " &
                            "WHERE i.Customer_ID = @CustomerID AND i.Current_Qty > 0"

        Using connection As New SqlConnection(connectionString)
            Using command As New SqlCommand(sql, connection)
                command.Parameters.AddWithValue("@CustomerID", customerID)
                Try
                    connection.Open()
                    Using reader As SqlDataReader = command.ExecuteReader()
                        While reader.Read()
                            Dim item As New InventoryItem()

                            If Not reader.IsDBNull(reader.GetOrdinal("PALLETS")) Then
                                item.Pallets = Convert.ToDecimal(reader("PALLETS"))
                            End If

                            If Not reader.IsDBNull(reader.GetOrdinal("Recv_Date")) Then
                                item.RecvDate = Convert.ToDateTime(reader("Recv_Date"))
                            End If

                            item.Temperature = If(reader.IsDBNull(reader.GetOrdinal("Temperature")), "", reader("Temperature").ToString())
                            item.Pronumber = If(reader.IsDBNull(reader.GetOrdinal("Receive_ID")), "", reader("Receive_ID").ToString())

                            inventory.Add(item)
                        End While
                    End Using
                Catch ex As Exception
                    Console.WriteLine("Error fetching inventory for daily storage: " & ex.Message)
                    Throw
                End Try
            End Using
        End Using

        Return inventory
    End Function

    ''' <summary>
    ''' Returns the best matching rate in force on transactionDate, or -1 when nothing matches.
    ''' Without tempType, only rows whose TemperatureType is NULL qualify. With tempType, an exact
    ''' match, NULL or 'ALL' qualifies; containerSize filters the same way, minus the 'ALL' option.
    ''' </summary>
    Public Function GetFeeRate(ByVal customerID As String, ByVal feeType As String, ByVal transactionDate As DateTime, Optional ByVal tempType As String = Nothing, Optional ByVal containerSize As String = Nothing) As Decimal
        Dim rate As Decimal = -1

        Dim sql As String = "SELECT TOP 1 Rate FROM FeeSchedule " &
                            "WHERE CustomerID = @CustomerID AND FeeType = @FeeType " &
                            "AND EffectiveDate <= @TransactionDate AND (EndDate IS NULL OR EndDate >= @TransactionDate) "

        If Not String.IsNullOrEmpty(tempType) Then
            sql &= "AND (TemperatureType = @TempType OR TemperatureType IS NULL OR TemperatureType = 'ALL') "
        Else
            sql &= "AND TemperatureType IS NULL "
        End If

        If Not String.IsNullOrEmpty(containerSize) Then
            sql &= "AND (ContainerSize = @ContainerSize OR ContainerSize IS NULL) "
        Else
            sql &= "AND ContainerSize IS NULL "
        End If

        ' Rows that name a temperature type rank before generic ones, then rows naming a container
        ' size, then the newest EffectiveDate. 'ALL' counts as a named type, so it ties with an
        ' exact match. Example: an FZ row and an 'ALL' row, neither with a container size, are
        ' ordered by EffectiveDate alone.
        sql &= "ORDER BY CASE WHEN TemperatureType IS NOT NULL THEN 0 ELSE 1 END, " &
               "CASE WHEN ContainerSize IS NOT NULL THEN 0 ELSE 1 END, " &
               "EffectiveDate DESC"

        Using connection As New SqlConnection(connectionString)
            Using cmd As New SqlCommand(sql, connection)

                cmd.Parameters.AddWithValue("@CustomerID", customerID)
                cmd.Parameters.AddWithValue("@FeeType", feeType)
                ' Only the date is compared, so an EndDate equal to the transaction day still
                ' includes it.
                cmd.Parameters.AddWithValue("@TransactionDate", transactionDate.Date)
                If Not String.IsNullOrEmpty(tempType) Then

                    cmd.Parameters.AddWithValue("@TempType", tempType)
                End If
                If Not String.IsNullOrEmpty(containerSize) Then
                    cmd.Parameters.AddWithValue("@ContainerSize", containerSize)
                End If

                Try
                    connection.Open()
                    Dim result As Object = cmd.ExecuteScalar()

                    ' ExecuteScalar returns Nothing when no row matched and DBNull when Rate is
                    ' NULL. Both leave the -1 sentinel in place.
                    If result IsNot Nothing AndAlso Not Convert.IsDBNull(result) Then
                        rate = Convert.ToDecimal(result)
                    End If
                Catch ex As Exception
                    Console.WriteLine("Error fetching fee rate: " & ex.Message)
                    Throw


                End Try
            End Using
        End Using

        ' Falls back once to the shared "ALL" schedule with the same filters. The recursion stops
        ' because the nested call has customerID "ALL". A stored rate of exactly -1 is treated the
        ' same as no rate and also triggers the fallback.
        If rate = -1 AndAlso customerID <> "ALL" Then
            rate = GetFeeRate("ALL", feeType, transactionDate, tempType, containerSize)
        End If

        Return rate
    End Function

    ''' <summary>
    ''' Replaces all fees stored for one customer and billing period. The customer and period are
    ''' taken from the first element, so every element is expected to share them. An empty or
    ''' Nothing list returns True without deleting anything.
    ''' </summary>
    Public Function InsertCalculatedFees(ByVal feeDetails As List(Of CalculatedFeeDetail)) As Boolean
        If feeDetails Is Nothing OrElse feeDetails.Count = 0 Then
            Return True
        End If

        ' The delete runs on its own connection before the insert transaction starts. If it fails,
        ' nothing is inserted and False is returned. If a later insert fails, the rollback does
        ' not restore the deleted rows.
        If Not DeleteCalculatedFees(feeDetails(0).CustomerID, feeDetails(0).BillingPeriodStart, feeDetails(0).BillingPeriodEnd) Then
            Return False
        End If

        Try
            Using conn As New SqlConnection(connectionString)
                conn.Open()
                ' Adds the PoNumber column when the table lacks it. Errors, such as missing ALTER
                ' rights, are swallowed so the insert still proceeds; it will then fail only if
                ' the column is truly absent.
                Using alterCmd As New SqlCommand("IF COL_LENGTH('CalculatedFees', 'PoNumber') IS NULL ALTER TABLE CalculatedFees ADD PoNumber VARCHAR(50) NULL", conn)
                    alterCmd.ExecuteNonQuery()
                End Using
            End Using
        Catch
        End Try

        Dim sql As String = "INSERT INTO CalculatedFees (CustomerID, BillingPeriodStart, BillingPeriodEnd, FeeCategory, FeeType, TransactionDate, ReferenceNumber, Description, PoNumber, Quantity, Unit, Rate, Amount) " &
                            "VALUES (@CustomerID, @BillingPeriodStart, @BillingPeriodEnd, @FeeCategory, @FeeType, @TransactionDate, @ReferenceNumber, @Description, @PoNumber, @Quantity, @Unit, @Rate, @Amount)"

        Using connection As New SqlConnection(connectionString)
            Dim transaction As SqlTransaction = Nothing
            Try
                connection.Open()
                transaction = connection.BeginTransaction()
                Using cmd As New SqlCommand(sql, connection, transaction)
                    ' Parameters are declared once with fixed SQL types and sizes and reused for
                    ' every row, with only their Value changing. Quantity and Rate are sent as
                    ' decimal(10,2) and Amount as decimal(12,2).
                    cmd.Parameters.Add("@CustomerID", SqlDbType.VarChar, 10)
                    cmd.Parameters.Add("@BillingPeriodStart", SqlDbType.Date)
                    cmd.Parameters.Add("@BillingPeriodEnd", SqlDbType.Date)
                    cmd.Parameters.Add("@FeeCategory", SqlDbType.VarChar, 30)
                    cmd.Parameters.Add("@FeeType", SqlDbType.VarChar, 50)
                    cmd.Parameters.Add("@TransactionDate", SqlDbType.Date)
                    cmd.Parameters.Add("@ReferenceNumber", SqlDbType.VarChar, 50)
                    cmd.Parameters.Add("@Description", SqlDbType.VarChar, 200)
                    cmd.Parameters.Add("@PoNumber", SqlDbType.VarChar, 50)
                    cmd.Parameters.Add("@Quantity", SqlDbType.Decimal)
                    cmd.Parameters("@Quantity").Precision = 10
                    cmd.Parameters("@Quantity").Scale = 2
                    cmd.Parameters.Add("@Unit", SqlDbType.VarChar, 20)
                    cmd.Parameters.Add("@Rate", SqlDbType.Decimal)
                    cmd.Parameters("@Rate").Precision = 10
                    cmd.Parameters("@Rate").Scale = 2
                    cmd.Parameters.Add("@Amount", SqlDbType.Decimal)
                    cmd.Parameters("@Amount").Precision = 12
                    cmd.Parameters("@Amount").Scale = 2

                    For Each fee As CalculatedFeeDetail In feeDetails
                        cmd.Parameters("@CustomerID").Value = fee.CustomerID
                        cmd.Parameters("@BillingPeriodStart").Value = fee.BillingPeriodStart.Date
                        cmd.Parameters("@BillingPeriodEnd").Value = fee.BillingPeriodEnd.Date
                        cmd.Parameters("@FeeCategory").Value = fee.FeeCategory
                        cmd.Parameters("@FeeType").Value = fee.FeeType
                        ' Optional values become DBNull. Text that is empty or whitespace is
                        ' stored as NULL rather than as an empty string.
                        cmd.Parameters("@TransactionDate").Value = If(fee.TransactionDate.HasValue, CObj(fee.TransactionDate.Value.Date), DBNull.Value)
                        cmd.Parameters("@ReferenceNumber").Value = If(Not String.IsNullOrWhiteSpace(fee.ReferenceNumber), CObj(fee.ReferenceNumber), DBNull.Value)
                        cmd.Parameters("@Description").Value = If(Not String.IsNullOrWhiteSpace(fee.Description), CObj(fee.Description), DBNull.Value)
                        cmd.Parameters("@PoNumber").Value = If(Not String.IsNullOrWhiteSpace(fee.PoNumber), CObj(fee.PoNumber), DBNull.Value)
                        cmd.Parameters("@Quantity").Value = If(fee.Quantity.HasValue, CObj(fee.Quantity.Value), DBNull.Value)
                        cmd.Parameters("@Unit").Value = If(Not String.IsNullOrWhiteSpace(fee.Unit), CObj(fee.Unit), DBNull.Value)
                        cmd.Parameters("@Rate").Value = If(fee.Rate.HasValue, CObj(fee.Rate.Value), DBNull.Value)
                        ' Amount is not nullable and is always written, even for zero-amount
                        ' lines.
                        cmd.Parameters("@Amount").Value = fee.Amount
                        cmd.ExecuteNonQuery()
                    Next
                End Using
                ' Commits only after every row has been inserted, so a failure on any row rolls
                ' back all rows of this call.
                transaction.Commit()
                Return True
            Catch ex As Exception
                Console.WriteLine("Error inserting calculated fees: " & ex.Message)
                Try
                    ' The rollback is guarded so that a rollback error is only logged. The
                    ' original insert exception is what gets rethrown.
                    If transaction IsNot Nothing Then transaction.Rollback()
                Catch rollbackEx As Exception
                    Console.WriteLine("Rollback failed: " & rollbackEx.Message)
                End Try
                Throw
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Deletes fees whose stored period bounds equal the given dates exactly, comparing by date
    ''' only. Deleting zero rows still returns True. Errors return False instead of throwing, which
    ''' InsertCalculatedFees relies on.
    ''' </summary>
    Public Function DeleteCalculatedFees(ByVal customerID As String, ByVal startDate As DateTime, ByVal endDate As DateTime) As Boolean
        Dim sql As String = "DELETE FROM CalculatedFees WHERE CustomerID = @CustomerID AND BillingPeriodStart = @StartDate AND BillingPeriodEnd = @EndDate"
        Using connection As New SqlConnection(connectionString)
            Using cmd As New SqlCommand(sql, connection)
                cmd.Parameters.AddWithValue("@CustomerID", customerID)
                cmd.Parameters.AddWithValue("@StartDate", startDate.Date)
                cmd.Parameters.AddWithValue("@EndDate", endDate.Date)
                Try
                    connection.Open()
                    cmd.ExecuteNonQuery()
                    Return True
                Catch ex As Exception
                    Console.WriteLine("Error deleting previous calculated fees: " & ex.Message)
                    Return False
                End Try
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Builds "&lt;id&gt;-&lt;yyMM&gt;" from the text before the first colon of customerID,
    ''' trimmed, so "C01: Name" yields "C01" plus a two-digit year and month. If that number is
    ''' taken, it adds or increments a numeric suffix. Any database error falls back to the base
    ''' number without a suffix.
    ''' </summary>
    Public Function GenerateNewInvoiceNumber(ByVal customerID As String, ByVal billingDate As DateTime) As String
        Dim cleanID As String = customerID.Split(":"c)(0).Trim()
        Dim baseNumber As String = String.Format("{0}-{1:yyMM}", cleanID, billingDate)

        Using conn As New SqlConnection(connectionString)
            Try
                conn.Open()
                Dim checkCmd As New SqlCommand("SELECT COUNT(*) FROM InvoiceHeader WHERE InvoiceNumber = @InvNo", conn)
                checkCmd.Parameters.AddWithValue("@InvNo", baseNumber)
                Dim existingCount As Integer = CInt(checkCmd.ExecuteScalar())
                If existingCount = 0 Then
                    Return baseNumber
                End If

                ' Ordering by length first makes "-10" rank above "-9", which plain text ordering
                ' would reverse. Example: with base, base-1, base-9 and base-10 present, base-10
                ' is picked and base-11 is returned.
                Dim lastCmd As New SqlCommand("SELECT TOP 1 InvoiceNumber FROM InvoiceHeader WHERE InvoiceNumber LIKE @Pattern ORDER BY LEN(InvoiceNumber) DESC, InvoiceNumber DESC", conn)
                lastCmd.Parameters.AddWithValue("@Pattern", baseNumber & "-%")
                Dim result As Object = lastCmd.ExecuteScalar()
                If result IsNot Nothing AndAlso Not Convert.IsDBNull(result) Then
                    Dim lastNumber As String = result.ToString()
                    ' Skips the base and its hyphen to isolate the suffix. A non-numeric suffix
                    ' fails TryParse and drops through to "-1".
                    Dim suffix As String = lastNumber.Substring(baseNumber.Length + 1)
                    Dim sequence As Integer = 0
                    If Integer.TryParse(suffix, sequence) Then
                        Return baseNumber & "-" & (sequence + 1).ToString()
                    End If
                End If

                ' Reached when the base exists but no suffixed number does, or when the last
                ' suffix is not an integer.
                Return baseNumber & "-1"
            Catch ex As Exception
                Return baseNumber
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Persists an invoice in one transaction. It inserts or updates the header, links the period's
    ''' calculated fees, replaces manual lines, marks pending charges, stamps inbound and shipping
    ''' rows, and rewrites the pallet ledger entry. Everything commits together or rolls back on any
    ''' exception, which is rethrown. The period's fees are expected to have been stored already
    ''' with InsertCalculatedFees.
    ''' </summary>
    Public Function SaveInvoice(ByVal header As InvoiceHeader, ByVal newFeeDetails As List(Of CalculatedFeeDetail)) As Boolean
        Using conn As New SqlConnection(connectionString)
            conn.Open()
            Dim txn As SqlTransaction = conn.BeginTransaction()
            Try
                Dim checkSql As String = "SELECT COUNT(*) FROM InvoiceHeader WHERE InvoiceNumber = @InvNo"
                Dim existingCount As Integer = 0
                Using checkCmd As New SqlCommand(checkSql, conn, txn)
                    checkCmd.Parameters.AddWithValue("@InvNo", header.InvoiceNumber)
                    existingCount = Convert.ToInt32(checkCmd.ExecuteScalar())
                End Using

                ' New numbers insert a full header. For an existing number, only TotalAmount and
                ' IssueDate change, so its customer and period stay as first saved.
                If existingCount = 0 Then
                    Dim insertSql As String = "INSERT INTO InvoiceHeader (InvoiceNumber, CustomerID, BillingPeriodStart, BillingPeriodEnd, TotalAmount, IssueDate) " &
                                              "VALUES (@InvNo, @CustID, @Start, @End, @Total, @IssueDate)"
                    Using insertCmd As New SqlCommand(insertSql, conn, txn)
                        insertCmd.Parameters.AddWithValue("@InvNo", header.InvoiceNumber)
                        insertCmd.Parameters.AddWithValue("@CustID", header.CustomerID)
                        insertCmd.Parameters.AddWithValue("@Start", SanitizeDate(header.BillingPeriodStart))
                        insertCmd.Parameters.AddWithValue("@End", SanitizeDate(header.BillingPeriodEnd))
                        insertCmd.Parameters.AddWithValue("@Total", header.TotalAmount)
                        insertCmd.Parameters.AddWithValue("@IssueDate", SanitizeDate(header.InvoiceDate))
                        insertCmd.ExecuteNonQuery()
                    End Using
                Else
                    Dim updateSql As String = "UPDATE InvoiceHeader SET TotalAmount = @Total, IssueDate = @IssueDate WHERE InvoiceNumber = @InvNo"
                    Using updateCmd As New SqlCommand(updateSql, conn, txn)
                        updateCmd.Parameters.AddWithValue("@Total", header.TotalAmount)
                        updateCmd.Parameters.AddWithValue("@InvNo", header.InvoiceNumber)
                        updateCmd.Parameters.AddWithValue("@IssueDate", SanitizeDate(header.InvoiceDate))
                        updateCmd.ExecuteNonQuery()
                    End Using
                End If

                ' Claims every unlinked fee of the customer and period for this invoice, and
                ' re-touches fees already linked to it. Fees linked to a different invoice number
                ' are left alone.
                Dim linkSql As String = "UPDATE CalculatedFees SET InvoiceNumber = @InvNo " &
                                        "WHERE CustomerID = @CustID AND BillingPeriodStart = @Start AND BillingPeriodEnd = @End " &
                                        "AND (InvoiceNumber IS NULL OR InvoiceNumber = '' OR InvoiceNumber = @InvNo)"
                Using linkCmd As New SqlCommand(linkSql, conn, txn)
                    linkCmd.Parameters.AddWithValue("@InvNo", header.InvoiceNumber)
                    linkCmd.Parameters.AddWithValue("@CustID", header.CustomerID)
                    linkCmd.Parameters.AddWithValue("@Start", header.BillingPeriodStart)
                    linkCmd.Parameters.AddWithValue("@End", header.BillingPeriodEnd)
                    linkCmd.ExecuteNonQuery()
                End Using

                ' Removes manual and pending-charge lines already on this invoice, so that a
                ' re-save does not duplicate them. They are re-inserted from newFeeDetails below.
                Dim deleteSql As String = "DELETE FROM CalculatedFees WHERE InvoiceNumber = @InvNo " &
                                          "AND (FeeType = 'ManualAdjustment' OR ReferenceNumber = 'Manual' OR ReferenceNumber LIKE 'PendingCharge-%')"
                Using deleteCmd As New SqlCommand(deleteSql, conn, txn)
                    deleteCmd.Parameters.AddWithValue("@InvNo", header.InvoiceNumber)
                    deleteCmd.ExecuteNonQuery()
                End Using

                If newFeeDetails IsNot Nothing AndAlso newFeeDetails.Count > 0 Then
                    ' Every line inserted here is stored with category 'Other', whatever
                    ' fee.FeeCategory holds, and is linked directly to the invoice number.
                    Dim feeSql As String = "INSERT INTO CalculatedFees (CustomerID, BillingPeriodStart, BillingPeriodEnd, FeeCategory, FeeType, TransactionDate, ReferenceNumber, Description, Quantity, Unit, Rate, Amount, InvoiceNumber) " &
                                           "VALUES (@CustID, @Start, @End, 'Other', @FeeType, @TransDate, @RefNo, @Desc, @Qty, @Unit, @Rate, @Amt, @InvNo)"
                    Using feeCmd As New SqlCommand(feeSql, conn, txn)
                        ' VarChar parameters without a size take their length from each assigned
                        ' value.
                        feeCmd.Parameters.Add("@CustID", SqlDbType.VarChar)
                        feeCmd.Parameters.Add("@Start", SqlDbType.Date)
                        feeCmd.Parameters.Add("@End", SqlDbType.Date)
                        feeCmd.Parameters.Add("@FeeType", SqlDbType.VarChar)
                        feeCmd.Parameters.Add("@TransDate", SqlDbType.Date)
                        feeCmd.Parameters.Add("@RefNo", SqlDbType.VarChar)
                        feeCmd.Parameters.Add("@Desc", SqlDbType.VarChar)
                        feeCmd.Parameters.Add("@Qty", SqlDbType.Decimal)
                        feeCmd.Parameters.Add("@Unit", SqlDbType.VarChar)
                        feeCmd.Parameters.Add("@Rate", SqlDbType.Decimal)
                        feeCmd.Parameters.Add("@Amt", SqlDbType.Decimal)
                        feeCmd.Parameters.Add("@InvNo", SqlDbType.VarChar)

                        For Each fee As CalculatedFeeDetail In newFeeDetails
                            feeCmd.Parameters("@CustID").Value = header.CustomerID
                            feeCmd.Parameters("@Start").Value = SanitizeDate(header.BillingPeriodStart)
                            feeCmd.Parameters("@End").Value = SanitizeDate(header.BillingPeriodEnd)
                            feeCmd.Parameters("@FeeType").Value = fee.FeeType
                            ' A missing transaction date becomes the current time, clamped into
                            ' the SQL Server datetime range.
                            feeCmd.Parameters("@TransDate").Value = SanitizeDate(If(fee.TransactionDate.HasValue, fee.TransactionDate.Value, DateTime.Now))
                            ' A blank reference is stored as "Manual". That value matches the
                            ' delete filter above, so these lines are replaced again on the next
                            ' save.
                            feeCmd.Parameters("@RefNo").Value = If(String.IsNullOrWhiteSpace(fee.ReferenceNumber), "Manual", fee.ReferenceNumber)
                            feeCmd.Parameters("@Desc").Value = fee.Description
                            feeCmd.Parameters("@Qty").Value = fee.Quantity
                            feeCmd.Parameters("@Unit").Value = fee.Unit
                            feeCmd.Parameters("@Rate").Value = fee.Rate
                            feeCmd.Parameters("@Amt").Value = fee.Amount
                            feeCmd.Parameters("@InvNo").Value = header.InvoiceNumber
                            feeCmd.ExecuteNonQuery()
                        Next
                    End Using
                End If

                ' These run on the same transaction, so a later failure also undoes the marking
                ' and stamping. They use the unsanitised period dates with inclusive bounds.
                MarkPendingChargesAsApplied(header.CustomerID, header.BillingPeriodStart, header.BillingPeriodEnd, header.InvoiceNumber, txn)
                StampInboundInvoice(header.CustomerID, header.BillingPeriodStart, header.BillingPeriodEnd, header.InvoiceNumber, txn)
                StampShippingInvoice(header.CustomerID, header.BillingPeriodStart, header.BillingPeriodEnd, header.InvoiceNumber, txn)

                ' Earlier ledger rows written for this invoice carry Inbound_No 99 and the invoice
                ' number in PoNumber. Deleting them first makes the insert below replace rather
                ' than accumulate on each save.
                Dim palletDeleteSql As String = "DELETE FROM Pallet_Trans WHERE Owner = @CustID AND PoNumber = @InvNo AND Inbound_No = 99"
                Using palletDeleteCmd As New SqlCommand(palletDeleteSql, conn, txn)
                    palletDeleteCmd.Parameters.AddWithValue("@CustID", header.CustomerID)
                    palletDeleteCmd.Parameters.AddWithValue("@InvNo", header.InvoiceNumber)
                    palletDeleteCmd.ExecuteNonQuery()
                End Using

                Dim regularQty As Integer = 0
                Dim chepQty As Integer = 0
                ' Totals the PalletUsageWhite and PalletUsageBlue fee quantities now linked to the
                ' invoice. Lines inserted earlier in this transaction are visible to this query.
                ' Convert.ToInt32 rounds fractional sums to the nearest integer.
                Dim palletSumSql As String = "SELECT ISNULL(SUM(CASE WHEN FeeType = 'PalletUsageWhite' THEN Quantity ELSE 0 END), 0) AS Regular, " &
                                             "ISNULL(SUM(CASE WHEN FeeType = 'PalletUsageBlue' THEN Quantity ELSE 0 END), 0) AS Chep " &
                                             "FROM CalculatedFees WHERE InvoiceNumber = @InvNo"
                Using palletSumCmd As New SqlCommand(palletSumSql, conn, txn)
                    palletSumCmd.Parameters.AddWithValue("@InvNo", header.InvoiceNumber)
                    Using reader As SqlDataReader = palletSumCmd.ExecuteReader()
                        If reader.Read() Then
                            regularQty = Convert.ToInt32(reader("Regular"))
                            chepQty = Convert.ToInt32(reader("Chep"))
                        End If
                    End Using
                End Using

                ' Writes one ledger row only when some pallet usage was billed, with both counts
                ' negated. Example: 12 white and 3 blue are stored as Regular -12 and Chep -3. The
                ' description names the billing month in upper-case English, whatever the
                ' machine's culture.
                If regularQty > 0 OrElse chepQty > 0 Then
                    Dim palletDesc As String = "CHARGED IN " & header.BillingPeriodEnd.ToString("MMMM yyyy", New CultureInfo("en-US")).ToUpper() & " INVOICE"
                    Dim palletNote As String = "Charged via Invoice " & header.InvoiceNumber
                    Dim palletInsertSql As String = "INSERT INTO Pallet_Trans (Inbound_No, Owner, PoNumber, Description, Regular, Chep, Note, TDate, Username, Station, Trans_Time) " &
                                                    "VALUES (99, @CustID, @InvNo, @Desc, @Regular, @Chep, @Note, @TDate, @Username, @Station, GETDATE())"
                    Using palletInsertCmd As New SqlCommand(palletInsertSql, conn, txn)
                        palletInsertCmd.Parameters.AddWithValue("@CustID", header.CustomerID)
                        palletInsertCmd.Parameters.AddWithValue("@InvNo", header.InvoiceNumber)
                        palletInsertCmd.Parameters.AddWithValue("@Desc", palletDesc)
                        palletInsertCmd.Parameters.AddWithValue("@Regular", -regularQty)
                        palletInsertCmd.Parameters.AddWithValue("@Chep", -chepQty)
                        palletInsertCmd.Parameters.AddWithValue("@Note", palletNote)
                        palletInsertCmd.Parameters.AddWithValue("@TDate", SanitizeDate(header.BillingPeriodEnd))
                        palletInsertCmd.Parameters.AddWithValue("@Username", "SYSTEM")
                        palletInsertCmd.Parameters.AddWithValue("@Station", Environment.MachineName.ToString())
                        palletInsertCmd.ExecuteNonQuery()
                    End Using
                End If

                txn.Commit()
                Return True
            Catch ex As Exception
                ' Any failure rolls back every step above and rethrows. The connection is closed
                ' by the enclosing Using.
                txn.Rollback()
                Throw
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Returns the most recently issued header for the customer whose BillingPeriodStart equals
    ''' startDate, including any time part passed in. A NULL IssueDate is replaced by the current
    ''' time. Customer name and address fields are not filled. Errors are logged and yield Nothing,
    ''' the same result as no match.
    ''' </summary>
    Public Function GetInvoiceHeader(ByVal customerID As String, ByVal startDate As DateTime) As InvoiceHeader
        Dim header As InvoiceHeader = Nothing
        Dim sql As String = "SELECT TOP 1 * FROM InvoiceHeader WHERE CustomerID = @CustID AND BillingPeriodStart = @Start ORDER BY IssueDate DESC"
        Using conn As New SqlConnection(connectionString)
            Using cmd As New SqlCommand(sql, conn)
                cmd.Parameters.AddWithValue("@CustID", customerID)
                cmd.Parameters.AddWithValue("@Start", startDate)
                Try
                    conn.Open()
                    Using reader As SqlDataReader = cmd.ExecuteReader()
                        If reader.Read() Then
                            header = New InvoiceHeader With {
                                .InvoiceNumber = reader("InvoiceNumber").ToString(),
                                .CustomerID = reader("CustomerID").ToString(),
                                .BillingPeriodStart = Convert.ToDateTime(reader("BillingPeriodStart")),
                                .BillingPeriodEnd = Convert.ToDateTime(reader("BillingPeriodEnd")),
                                .TotalAmount = Convert.ToDecimal(reader("TotalAmount")),
                                .InvoiceDate = If(reader.IsDBNull(reader.GetOrdinal("IssueDate")), DateTime.Now, Convert.ToDateTime(reader("IssueDate")))
                            }
                        End If
                    End Using
                Catch ex As Exception
                    Console.WriteLine("Error fetching invoice header: " & ex.Message)
                End Try
            End Using
        End Using
        Return header
    End Function

    ''' <summary>
    ''' Lists headers newest first, filtered to one customer only when customerID is non-empty. A
    ''' read error is logged, and whatever rows were read before it are returned.
    ''' </summary>
    Public Function GetInvoiceList(Optional ByVal customerID As String = Nothing) As List(Of InvoiceHeader)
        Dim list As New List(Of InvoiceHeader)()
        Dim sql As String = "SELECT InvoiceNumber, CustomerID, BillingPeriodStart, BillingPeriodEnd, TotalAmount, IssueDate FROM InvoiceHeader"

        If Not String.IsNullOrEmpty(customerID) Then
            sql &= " WHERE CustomerID = @CustID "
        End If
        sql &= " ORDER BY IssueDate DESC, InvoiceNumber DESC"

        Using conn As New SqlConnection(connectionString)
            Using cmd As New SqlCommand(sql, conn)
                If Not String.IsNullOrEmpty(customerID) Then
                    cmd.Parameters.AddWithValue("@CustID", customerID)
                End If
                Try
                    conn.Open()
                    Using reader As SqlDataReader = cmd.ExecuteReader()
                        While reader.Read()
                            Dim invoice As New InvoiceHeader With {
                                .InvoiceNumber = reader("InvoiceNumber").ToString(),
                                .CustomerID = reader("CustomerID").ToString(),
                                .BillingPeriodStart = Convert.ToDateTime(reader("BillingPeriodStart")),
                                .BillingPeriodEnd = Convert.ToDateTime(reader("BillingPeriodEnd")),
                                .TotalAmount = Convert.ToDecimal(reader("TotalAmount")),
                                .InvoiceDate = If(reader.IsDBNull(reader.GetOrdinal("IssueDate")), DateTime.Now, Convert.ToDateTime(reader("IssueDate")))
                            }
                            list.Add(invoice)
                        End While
                    End Using
                Catch ex As Exception
                    Console.WriteLine("Error fetching invoice list: " & ex.Message)
                End Try
            End Using
        End Using

        Return list
    End Function

    ''' <summary>
    ''' One row of the monthly billing overview. GrandTotal is recomputed from the five category
    ''' sums and can differ from the stored TotalAmount, for example when fees carry a category
    ''' outside these five.
    ''' </summary>
    Public Class MonthlySummaryRow
        Public Property BillingPeriod As String
        Public Property CustomerID As String
        Public Property CustomerName As String
        Public Property InvoiceNumber As String
        Public Property Receiving As Decimal
        Public Property Unloading As Decimal
        Public Property Storage As Decimal
        Public Property Shipping As Decimal
        Public Property Other As Decimal
        Public Property TotalAmount As Decimal
        Public Property IssueDate As DateTime
        Public ReadOnly Property GrandTotal As Decimal
            Get
                Return Receiving + Unloading + Storage + Shipping + Other
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Produces one row per invoice header, with fee amounts summed per category through correlated
    ''' subqueries on InvoiceNumber. The customer name falls back to the customer code when no
    ''' TSCustomer row matches. Errors are logged, and the rows read so far are returned.
    ''' </summary>
    Public Function GetMonthlyBillingSummary() As List(Of MonthlySummaryRow)
        Dim list As New List(Of MonthlySummaryRow)
        Dim sql As String = "SELECT " &
                "H.BillingPeriodStart, H.BillingPeriodEnd, H.CustomerID,   " &
                "ISNULL(C.CName, H.CustomerID) AS CustomerName,   " &
                "H.InvoiceNumber, H.TotalAmount, H.IssueDate,   " &
                "ISNULL((SELECT SUM(Amount) FROM CalculatedFees F WHERE F.InvoiceNumber = H.InvoiceNumber AND F.FeeCategory='Receiving'),0) AS Receiving,   " &
                "ISNULL((SELECT SUM(Amount) FROM CalculatedFees F WHERE F.InvoiceNumber = H.InvoiceNumber AND F.FeeCategory='Unloading'),0) AS Unloading,   " &
                "ISNULL((SELECT SUM(Amount) FROM CalculatedFees F WHERE F.InvoiceNumber = H.InvoiceNumber AND F.FeeCategory='Storage'),0) AS Storage,   " &
                "ISNULL((SELECT SUM(Amount) FROM CalculatedFees F WHERE F.InvoiceNumber = H.InvoiceNumber AND F.FeeCategory='Shipping'),0) AS Shipping,   " &
                "ISNULL((SELECT SUM(Amount) FROM CalculatedFees F WHERE F.InvoiceNumber = H.InvoiceNumber AND F.FeeCategory='Other'),0) AS Other " &
                "FROM InvoiceHeader H " &
                "LEFT JOIN TSCustomer C ON C.CCode = H.CustomerID " &
                "ORDER BY H.BillingPeriodStart DESC, C.CName"

        Try
            Using conn As New SqlConnection(connectionString)
                conn.Open()
                Using cmd As New SqlCommand(sql, conn)
                    cmd.CommandTimeout = 60

                    Using r As SqlDataReader = cmd.ExecuteReader()
                        While r.Read()
                            ' BillingPeriod is the start month as "yyyy-MM". A NULL IssueDate
                            ' becomes DateTime.MinValue here, whereas the header readers above use
                            ' the current time.
                            list.Add(New MonthlySummaryRow With {
                            .BillingPeriod = String.Format("{0:yyyy-MM}", r("BillingPeriodStart")),
                            .CustomerID = r("CustomerID").ToString(),
                            .CustomerName = r("CustomerName").ToString(),
                            .InvoiceNumber = r("InvoiceNumber").ToString(),
                            .Receiving = Convert.ToDecimal(r("Receiving")),
                            .Unloading = Convert.ToDecimal(r("Unloading")),
                            .Storage = Convert.ToDecimal(r("Storage")),
                            .Shipping = Convert.ToDecimal(r("Shipping")),
                            .Other = Convert.ToDecimal(r("Other")),
                            .TotalAmount = Convert.ToDecimal(r("TotalAmount")),
                            .IssueDate = If(r.IsDBNull(r.GetOrdinal("IssueDate")), DateTime.MinValue, Convert.ToDateTime(r("IssueDate")))
                        })
                        End While
                    End Using

                End Using
            End Using
        Catch ex As Exception
            Console.WriteLine("GetMonthlyBillingSummary error: " & ex.Message)

        End Try

        Return list
    End Function

    ''' <summary>
    ''' Turns unapplied pending charges dated within the period into fee lines ready for
    ''' SaveInvoice. Both bounds are inclusive and are compared with whatever time part the
    ''' arguments carry. Errors are logged and yield the charges read so far.
    ''' </summary>
    Public Function GetUnappliedPendingCharges(customerID As String, startDate As DateTime, endDate As DateTime) As List(Of CalculatedFeeDetail)
        Dim list As New List(Of CalculatedFeeDetail)

        Dim sql As String = "SELECT ID, ChargeDate, Description, Quantity, Rate, Amount " &
                            "FROM PendingCharges " &
                            "WHERE CustomerID = @CId AND IsApplied = 0 " &
                            "AND ChargeDate >= @SDate AND ChargeDate <= @EDate " &
                            "ORDER BY ChargeDate ASC"

        Try
            Using conn As New SqlConnection(My.Settings.TORTEVANConnectionString)
                conn.Open()
                Using cmd As New SqlCommand(sql, conn)
                    cmd.Parameters.AddWithValue("@CId", customerID)
                    cmd.Parameters.AddWithValue("@SDate", startDate)
                    cmd.Parameters.AddWithValue("@EDate", endDate)

                    Using r As SqlDataReader = cmd.ExecuteReader()
                        While r.Read()

                            ' The "PendingCharge-<ID>" reference matches the LIKE pattern in
                            ' SaveInvoice's delete, so these lines are cleared and re-inserted on
                            ' each save. Category "Other" and type "ManualAdjustment" also match
                            ' that path.
                            list.Add(New CalculatedFeeDetail With {
                                .CustomerID = customerID,
                                .FeeCategory = "Other",
                                .FeeType = "ManualAdjustment",
                                .Description = r("Description").ToString(),
                                .Quantity = Convert.ToDecimal(r("Quantity")),
                                .Rate = Convert.ToDecimal(r("Rate")),
                                .Amount = Convert.ToDecimal(r("Amount")),
                                .TransactionDate = Convert.ToDateTime(r("ChargeDate")),
                                .ReferenceNumber = "PendingCharge-" & r("ID").ToString(),
                                .Unit = "Manual",
                                .BillingPeriodStart = startDate,
                                .BillingPeriodEnd = endDate
                            })
                        End While
                    End Using
                End Using
            End Using
        Catch ex As Exception
            Console.WriteLine("Error GetUnappliedPendingCharges: " & ex.Message)
        End Try

        Return list
    End Function

    ''' <summary>
    ''' Uses the same customer, IsApplied and date filter as GetUnappliedPendingCharges, so the
    ''' charges it listed are the ones marked. It needs an open transaction, because the command
    ''' runs on txn.Connection.
    ''' </summary>
    Public Sub MarkPendingChargesAsApplied(customerID As String, startDate As DateTime, endDate As DateTime, invoiceNumber As String, txn As SqlTransaction)
        Dim sql As String = "UPDATE PendingCharges " &
                            "SET IsApplied = 1, AppliedInvoiceNum = @InvNo " &
                            "WHERE CustomerID = @CId AND IsApplied = 0 " &
                            "AND ChargeDate >= @SDate AND ChargeDate <= @EDate"

        Using cmd As New SqlCommand(sql, txn.Connection, txn)
            cmd.Parameters.AddWithValue("@InvNo", invoiceNumber)
            cmd.Parameters.AddWithValue("@CId", customerID)
            cmd.Parameters.AddWithValue("@SDate", startDate)
            cmd.Parameters.AddWithValue("@EDate", endDate)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Stamps the invoice number on the customer's receipts in the inclusive date range that are
    ''' not yet invoiced. Receipts already stamped keep their earlier invoice number.
    ''' GetInboundInvoiceLock reads this flag.
    ''' </summary>
    Public Sub StampInboundInvoice(customerID As String, startDate As DateTime, endDate As DateTime, invoiceNumber As String, txn As SqlTransaction)

        Dim sql As String = "UPDATE Inbound " &
                            "SET ISInvoice = 1, InvoiceNumber = @InvNo " &
                            "WHERE Owner = @CId AND Recv_Date >= @SDate AND Recv_Date <= @EDate " &
                            "AND (ISInvoice = 0 OR ISInvoice IS NULL)"
        Using cmd As New SqlCommand(sql, txn.Connection, txn)
            cmd.Parameters.AddWithValue("@InvNo", invoiceNumber)
            cmd.Parameters.AddWithValue("@CId", customerID)
            cmd.Parameters.AddWithValue("@SDate", startDate)
            cmd.Parameters.AddWithValue("@EDate", endDate)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Shipping has no invoice flag here, so an empty or NULL InvoiceNumber is what marks a
    ''' shipment as unbilled. Shipments already carrying a number are not overwritten.
    ''' </summary>
    Public Sub StampShippingInvoice(customerID As String, startDate As DateTime, endDate As DateTime, invoiceNumber As String, txn As SqlTransaction)

        Dim sql As String = "UPDATE Shipping " &
                            "SET InvoiceNumber = @InvNo " &
                            "WHERE Owner = @CId AND Ship_Date >= @SDate AND Ship_Date <= @EDate " &
                            "AND (InvoiceNumber IS NULL OR InvoiceNumber = '')"
        Using cmd As New SqlCommand(sql, txn.Connection, txn)
            cmd.Parameters.AddWithValue("@InvNo", invoiceNumber)
            cmd.Parameters.AddWithValue("@CId", customerID)
            cmd.Parameters.AddWithValue("@SDate", startDate)
            cmd.Parameters.AddWithValue("@EDate", endDate)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Returns the invoice number that a receipt was billed on, or "" when it is not invoiced. Any
    ''' error also returns "", so a failed lookup reads the same as an unlocked receipt.
    ''' </summary>
    Public Function GetInboundInvoiceLock(pronumber As String) As String
        Try
            Dim sql = "SELECT ISNULL(InvoiceNumber, '') FROM Inbound WHERE Pronumber = @PN AND ISInvoice = 1"
            Using conn As New SqlConnection(connectionString)
                conn.Open()
                Using cmd As New SqlCommand(sql, conn)
                    cmd.Parameters.AddWithValue("@PN", pronumber)
                    Dim res = cmd.ExecuteScalar()
                    If res IsNot Nothing AndAlso Not Convert.IsDBNull(res) Then Return res.ToString()
                End Using
            End Using
        Catch
        End Try
        Return "" ' Not locked or not invoiced
    End Function
    ''' <summary>
    ''' Same contract as the inbound lock. Here a non-empty InvoiceNumber alone marks the shipment
    ''' as invoiced.
    ''' </summary>
    Public Function GetShippingInvoiceLock(pronumber As String) As String
        Try
            Dim sql = "SELECT ISNULL(InvoiceNumber, '') FROM Shipping WHERE Pronumber = @PN AND InvoiceNumber IS NOT NULL AND InvoiceNumber <> ''"
            Using conn As New SqlConnection(connectionString)
                conn.Open()
                Using cmd As New SqlCommand(sql, conn)
                    cmd.Parameters.AddWithValue("@PN", pronumber)
                    Dim res = cmd.ExecuteScalar()
                    If res IsNot Nothing AndAlso Not Convert.IsDBNull(res) Then Return res.ToString()
                End Using
            End Using
        Catch
        End Try
        Return "" ' Not locked or not invoiced
    End Function

    ''' <summary>
    ''' Builds keys as "Group_Key" from each row. A later row with the same combined key overwrites
    ''' the earlier one. Errors are swallowed, so callers may receive an empty or partial
    ''' dictionary.
    ''' </summary>
    Public Function GetCustomerInvoiceSettings(customerID As String) As Dictionary(Of String, Boolean)
        Dim settings As New Dictionary(Of String, Boolean)()

        Try
            Dim sql = "SELECT SettingGroup, SettingKey, IsVisible FROM CustomerInvoiceSettings WHERE CustomerID = @CId"
            Using conn As New SqlConnection(connectionString)
                conn.Open()
                Using cmd As New SqlCommand(sql, conn)
                    cmd.Parameters.AddWithValue("@CId", customerID)
                    Using r As SqlDataReader = cmd.ExecuteReader()
                        While r.Read()
                            Dim group = r("SettingGroup").ToString()
                            Dim key = r("SettingKey").ToString()
                            Dim vis = Convert.ToBoolean(r("IsVisible"))

                            ' Callers look settings up by this combined key, and
                            ' SaveCustomerInvoiceSettings splits it back apart.
                            settings(group & "_" & key) = vis
                        End While
                    End Using
                End Using
            End Using
        Catch
        End Try

        Return settings
    End Function

    ''' <summary>
    ''' Replaces all of a customer's settings inside one transaction: delete everything, then insert
    ''' one row per dictionary entry. Any failure rolls back the delete too, and surfaces as a new
    ''' exception whose message includes the inner message.
    ''' </summary>
    Public Sub SaveCustomerInvoiceSettings(customerID As String, settings As Dictionary(Of String, Boolean))
        Try
            Using conn As New SqlConnection(connectionString)
                conn.Open()
                Using txn = conn.BeginTransaction()
                    Try
                        Dim delSql = "DELETE FROM CustomerInvoiceSettings WHERE CustomerID = @CId"
                        Using delCmd As New SqlCommand(delSql, conn, txn)
                            delCmd.Parameters.AddWithValue("@CId", customerID)

                            delCmd.ExecuteNonQuery()
                        End Using

                        Dim insSql = "INSERT INTO CustomerInvoiceSettings (CustomerID, SettingGroup, SettingKey, IsVisible) VALUES (@CId, @Grp, @Key, @Vis)"
                        Using insCmd As New SqlCommand(insSql, conn, txn)
                            insCmd.Parameters.Add("@CId", SqlDbType.VarChar, 50)
                            insCmd.Parameters.Add("@Grp", SqlDbType.VarChar, 50)
                            insCmd.Parameters.Add("@Key", SqlDbType.VarChar, 50)
                            insCmd.Parameters.Add("@Vis", SqlDbType.Bit)

                            For Each kvp In settings
                                ' Parse "Group_Key"
                                Dim parts = kvp.Key.Split(New Char() {"_"c}, 2)
                                ' Entries without an underscore are skipped silently, so they are
                                ' lost once the delete commits.
                                If parts.Length = 2 Then
                                    insCmd.Parameters("@CId").Value = customerID
                                    insCmd.Parameters("@Grp").Value = parts(0)
                                    insCmd.Parameters("@Key").Value = parts(1)

                                    insCmd.Parameters("@Vis").Value = kvp.Value

                                    insCmd.ExecuteNonQuery()
                                End If
                            Next
                        End Using
                        txn.Commit()
                    Catch ex As Exception
                        txn.Rollback()
                        Throw
                    End Try
                End Using
            End Using
        Catch ex As Exception
            Throw New Exception("Failed to save settings. Error: " & ex.Message & " | Inner: " & If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ""), ex)
        End Try
    End Sub

    ''' <summary>
    ''' Clamps a value into the range the SQL Server datetime type accepts. An unset DateTime, which
    ''' is DateTime.MinValue, then becomes the lowest storable value instead of causing an
    ''' out-of-range error.
    ''' </summary>
    Private Function SanitizeDate(ByVal d As DateTime) As DateTime
        Dim minDate As New DateTime(1753, 1, 1)
        Dim maxDate As New DateTime(9999, 12, 31)

        If d < minDate Then Return minDate
        If d > maxDate Then Return maxDate
        Return d
    End Function

    ''' <summary>
    ''' Nothing arguments are stored as empty strings, and every new report starts with status
    ''' 'New', which GetNewBugReportsCount counts. Failures are rethrown as a new exception carrying
    ''' only the message.
    ''' </summary>
    Public Function InsertBugReport(ByVal user As String, ByVal message As String, ByVal imagePath As String) As Boolean
        Dim sql As String = "INSERT INTO BugReports (ReportUser, Message, ImagePath, Status) VALUES (@User, @Message, @ImagePath, 'New')"
        Try
            Using conn As New SqlConnection(connectionString)
                Using cmd As New SqlCommand(sql, conn)
                    cmd.Parameters.AddWithValue("@User", If(user, ""))
                    cmd.Parameters.AddWithValue("@Message", If(message, ""))
                    cmd.Parameters.AddWithValue("@ImagePath", If(imagePath, ""))
                    conn.Open()
                    cmd.ExecuteNonQuery()
                End Using
            End Using
            Return True
        Catch ex As Exception
            Throw New Exception("Failed to save bug report to database: " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' SqlDataAdapter.Fill opens and closes the connection itself, so no explicit Open is needed.
    ''' </summary>
    Public Function GetBugReports() As DataTable
        Dim dt As New DataTable()
        Dim sql As String = "SELECT * FROM BugReports ORDER BY ReportDate DESC"
        Try
            Using conn As New SqlConnection(connectionString)
                Using cmd As New SqlCommand(sql, conn)
                    Using adapter As New SqlDataAdapter(cmd)
                        adapter.Fill(dt)
                    End Using
                End Using
            End Using
            Return dt
        Catch ex As Exception
            Throw New Exception("Failed to retrieve bug reports: " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Updating a ReportID that does not exist affects no rows and still returns True.
    ''' </summary>
    Public Function UpdateBugReportStatus(ByVal reportID As Integer, ByVal status As String, ByVal adminNotes As String) As Boolean
        Dim sql As String = "UPDATE BugReports SET Status = @Status, AdminNotes = @Notes WHERE ReportID = @ID"
        Try
            Using conn As New SqlConnection(connectionString)
                Using cmd As New SqlCommand(sql, conn)
                    cmd.Parameters.AddWithValue("@Status", If(status, ""))
                    cmd.Parameters.AddWithValue("@Notes", If(adminNotes, ""))
                    cmd.Parameters.AddWithValue("@ID", reportID)
                    conn.Open()
                    cmd.ExecuteNonQuery()
                End Using
            End Using
            Return True
        Catch ex As Exception
            Throw New Exception("Failed to update bug report status: " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Any error returns 0, so a database failure looks the same as having no new reports.
    ''' </summary>
    Public Function GetNewBugReportsCount() As Integer
        Dim count As Integer = 0
        Dim sql As String = "SELECT COUNT(*) FROM BugReports WHERE Status = 'New'"
        Try
            Using conn As New SqlConnection(connectionString)
                Using cmd As New SqlCommand(sql, conn)
                    conn.Open()
                    count = Convert.ToInt32(cmd.ExecuteScalar())
                End Using
            End Using
            Return count
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Returns every weight scan for the lot, newest first by the Timestemp column.
    ''' </summary>
    Public Function GetPalletWeights(ByVal lotNo As String) As DataTable
        Dim dt As New DataTable()
        Dim sql As String = "SELECT ID, Lot_No, Barcode, Weight, Timestemp, Batch, Unit, Comment FROM PDA_Weight WHERE Lot_No = @LotNo ORDER BY Timestemp DESC"
        Try
            Using conn As New SqlConnection(connectionString)
                Using cmd As New SqlCommand(sql, conn)
                    cmd.Parameters.AddWithValue("@LotNo", lotNo)
                    Using adapter As New SqlDataAdapter(cmd)
                        adapter.Fill(dt)
                    End Using
                End Using
            End Using
            Return dt
        Catch ex As Exception
            Throw New Exception("Failed to retrieve PDA weights: " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' An aggregate query without GROUP BY always returns one row, so for an unknown lot the result
    ''' has ScanCount 0 and NULL weight columns rather than Nothing.
    ''' </summary>
    Public Function GetPalletWeightSummary(ByVal lotNo As String) As DataRow
        Dim dt As New DataTable()
        Dim sql As String = "SELECT COUNT(*) as ScanCount, SUM(Weight) as TotalWeight, AVG(Weight) as AvgWeight, MIN(Weight) as MinWeight, MAX(Weight) as MaxWeight FROM PDA_Weight WHERE Lot_No = @LotNo"
        Try
            Using conn As New SqlConnection(connectionString)
                Using cmd As New SqlCommand(sql, conn)
                    cmd.Parameters.AddWithValue("@LotNo", lotNo)
                    Using adapter As New SqlDataAdapter(cmd)
                        adapter.Fill(dt)
                    End Using
                End Using
            End Using
            If dt.Rows.Count > 0 Then Return dt.Rows(0)
            Return Nothing
        Catch ex As Exception
            Throw New Exception("Failed to retrieve PDA weight summary: " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Invoice header data passed between the UI and SaveInvoice. The readers in this class fill
    ''' only the number, customer, period, total and date, and leave the customer name, address and
    ''' branch fields empty.
    ''' </summary>
    Public Class InvoiceHeader
        Public Property InvoiceNumber As String
        Public Property CustomerID As String
        Public Property BillingPeriodStart As DateTime
        Public Property BillingPeriodEnd As DateTime
        Public Property TotalAmount As Decimal
        Public Property InvoiceDate As DateTime
        Public Property CustomerName As String
        Public Property CustomerAddress As String
        Public Property CustomerCity As String
        Public Property CustomerProv As String
        Public Property CustomerPostal As String
        Public Property Branch As String
    End Class
End Class
