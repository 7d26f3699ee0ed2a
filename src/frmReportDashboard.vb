' Builds a warehouse reporting dashboard. On load it fills a pallet summary grid with a pie chart,
' three per-location detail grids, and column and line charts of inbound pallets for the last
' seven days, the last five months and the last three months by week, plus outbound pallets for
' the last five months. Every loader runs its SQL through a SqlDataAdapter on the shared CONN, so
' RefreshAllData calls them all between DBopen and DBClose. Each chart tab first queries the
' distinct x-axis categories, then runs one aggregate query per chart and adds a zero-filled point
' for every category so that all series line up. The grid loaders append a row whose first cell
' reads "Total" and holds the column sums, and StyleGrid looks for that row to give it the accent
' colour.
Imports System.Windows.Forms.DataVisualization.Charting

Public Class frmReportDashboard

    Private Sub frmReportDashboard_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The dashboard is filled once, when the form loads; nothing else in this class calls
        ' RefreshAllData.
        RefreshAllData()
    End Sub

    ''' <summary>
    ''' Rebuilds every grid and chart from the database. The loaders share CONN, so they run in
    ''' sequence inside one open/close pair.
    ''' </summary>
    Private Sub RefreshAllData()
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Must come before any loader, because every SqlDataAdapter below is built on CONN.
            DBopen(False)

            ' If one loader throws, the loaders after it are skipped, so later tabs keep whatever
            ' they showed before (nothing, on first load), while earlier tabs stay filled.
            LoadCurrentInventorySummary()
            LoadLocationDetails()
            LoadLast7DaysInbound()
            LoadLast5MonthsInbound()
            LoadLast5MonthsOutbound()
            LoadLast3MonthsWeeklyInbound()

        Catch ex As Exception
            ' One message box reports the failure of whichever loader threw first; the form stays
            ' open.
            MessageBox.Show("Error loading report dashboard: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs on success and on failure, so the connection is closed and the wait cursor
            ' cleared even after an exception.
            DBClose()
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#Region "Data Loading And Rendering Methods"

    ' TAB 1: CURRENT INVENTORY
    Private Sub LoadCurrentInventorySummary()
        ' Groups current stock (rows with Current_Qty above zero) into centre buckets by substring
        ' match on Location. CASE takes the first branch that matches, so a location containing
        ' both CALGARY and ROY counts only as CALGARY CENTRE. The GROUP BY repeats the whole CASE
        ' because SQL Server cannot group by the alias. Total sums every building, so it can be
        ' larger than CL + DRY + FZ when other Building codes exist.
        Dim sql As String = "SELECT " &
                            "CASE " &
                            "    WHEN Location LIKE '%CALGARY%' THEN 'CALGARY CENTRE' " &
                            "    WHEN Location LIKE '%FRASERWOOD%' THEN 'FRASERWOOD CENTRE' " &
                            "    WHEN Location LIKE '%ROY%' THEN 'ROY CENTRE' " &
                            "    ELSE 'OTHER' " &
                            "END AS LocationGroup, " &
                            "SUM(CASE WHEN Building = 'CL' THEN Pallets ELSE 0 END) AS CL, " &
                            "SUM(CASE WHEN Building = 'DRY' THEN Pallets ELSE 0 END) AS DRY, " &
                            "SUM(CASE WHEN Building = 'FZ' THEN Pallets ELSE 0 END) AS FZ, " &
                            "SUM(Pallets) AS Total " &
                            "FROM Inventory " &
                            "WHERE Current_Qty > 0 " &
                            "GROUP BY CASE " &
                            "    WHEN Location LIKE '%CALGARY%' THEN 'CALGARY CENTRE' " &
                            "    WHEN Location LIKE '%FRASERWOOD%' THEN 'FRASERWOOD CENTRE' " &
                            "    WHEN Location LIKE '%ROY%' THEN 'ROY CENTRE' " &
                            "    ELSE 'OTHER' " &
                            "END"

        ' Column names come from the SQL aliases (LocationGroup, CL, DRY, FZ, Total), and the
        ' total row, StyleGrid and RenderPieChart all rely on them.
        Dim dtSummary As New DataTable()
        Using da As New SqlClient.SqlDataAdapter(sql, CONN)
            da.Fill(dtSummary)
        End Using

        ' Calculate Total Row for Grid
        Dim grandTotalCl As Double = 0
        Dim grandTotalDry As Double = 0
        Dim grandTotalFz As Double = 0
        Dim grandTotal As Double = 0

        ' Adds up the grouped rows on the client. Val reads each cell's text as a number; for
        ' example, rows with CL 10 and 25 give grandTotalCl = 35.
        For Each row As DataRow In dtSummary.Rows
            grandTotalCl += Val(row("CL").ToString())
            grandTotalDry += Val(row("DRY").ToString())
            grandTotalFz += Val(row("FZ").ToString())
            grandTotal += Val(row("Total").ToString())
        Next

        ' Appended last, so it is always the final row. RenderPieChart reads the grand total from
        ' that position.
        Dim drTotal As DataRow = dtSummary.NewRow()
        drTotal("LocationGroup") = "Total"
        drTotal("CL") = grandTotalCl
        drTotal("DRY") = grandTotalDry
        drTotal("FZ") = grandTotalFz
        drTotal("Total") = grandTotal
        dtSummary.Rows.Add(drTotal)

        ' Bind grid
        dgvLocSummary.DataSource = dtSummary
        ' Must run after DataSource is set, because StyleGrid picks out the total row by scanning
        ' the bound rows for "Total".
        StyleGrid(dgvLocSummary, Color.FromArgb(0, 180, 180))

        ' Render Pie Chart
        RenderPieChart(dtSummary)
    End Sub

    ''' <summary>
    ''' Draws one pie slice per location group. It clears all series, titles, legends and areas
    ''' first, so repeated calls replace the chart rather than stacking onto it.
    ''' </summary>
    Private Sub RenderPieChart(dtSummary As DataTable)
        chartLocDist.Series.Clear()
        chartLocDist.Titles.Clear()
        chartLocDist.Legends.Clear()
        chartLocDist.ChartAreas.Clear()

        ' Title
        Dim title As New Title("Sum of Pallets / Location")
        title.Font = New Font("Segoe UI", 11.25!, FontStyle.Bold)
        chartLocDist.Titles.Add(title)

        ' Area
        Dim ca As New ChartArea("MainArea")
        chartLocDist.ChartAreas.Add(ca)

        ' Legend
        Dim legend As New Legend("MainLegend")
        legend.Docking = Docking.Right
        legend.Font = New Font("Segoe UI", 8.5!)
        chartLocDist.Legends.Add(legend)

        ' Series
        Dim series As New Series("Pallets")
        series.ChartType = SeriesChartType.Pie
        series.IsValueShownAsLabel = True
        series.LabelFormat = "{0} Pallets"
        series.Font = New Font("Segoe UI", 9.0!, FontStyle.Bold)
        chartLocDist.Series.Add(series)

        ' Iterates the same table that holds the appended total row, so that row is skipped by its
        ' label to keep it from becoming a slice.
        For Each row As DataRow In dtSummary.Rows
            Dim loc As String = row("LocationGroup").ToString()
            If loc <> "Total" Then
                Dim total As Double = Val(row("Total").ToString())
                Dim pt As DataPoint = series.Points.Add(New Double() {total})
                ' Each slice's percentage is its total over the last row's Total, which is the
                ' grand total added in LoadCurrentInventorySummary. For example, groups of 30, 50
                ' and 20 pallets give a grand total of 100, and the 50-pallet slice is labelled
                ' with the group name, then "50 (50.0%)" on a second line.
                pt.Label = String.Format("{0}" & vbCrLf & "{1} ({2:0.0}%)", loc, total, (total / Val(dtSummary.Rows(dtSummary.Rows.Count - 1)("Total").ToString())) * 100)
                pt.LegendText = loc
            End If
        Next

        ' Only the first three slices get fixed colours; a fourth slice such as OTHER keeps the
        ' chart's default colour. The summary query has no ORDER BY, so which group gets which
        ' colour follows the row order the database returns.
        If series.Points.Count > 0 Then series.Points(0).Color = Color.FromArgb(70, 130, 180)
        If series.Points.Count > 1 Then series.Points(1).Color = Color.FromArgb(244, 164, 96)
        If series.Points.Count > 2 Then series.Points(2).Color = Color.FromArgb(60, 179, 113)
    End Sub

    ''' <summary>
    ''' One grid per centre, each filtered with a LIKE pattern that matches the summary query's CASE
    ''' branches and shown with its own total-row accent colour.
    ''' </summary>
    Private Sub LoadLocationDetails()
        LoadDetailsForLocation("%ROY%", dgvRoy, Color.FromArgb(0, 220, 220))
        LoadDetailsForLocation("%FRASERWOOD%", dgvFraserwood, Color.FromArgb(144, 238, 144))
        LoadDetailsForLocation("%CALGARY%", dgvCalgary, Color.FromArgb(255, 128, 128))
    End Sub

    ''' <summary>
    ''' Fills one grid with per-owner pallet counts by building for current stock whose Location
    ''' matches locFilter. The caller supplies the pattern with its % wildcards.
    ''' </summary>
    Private Sub LoadDetailsForLocation(locFilter As String, dgv As DataGridView, accentColor As Color)
        ' Customer_ID is aliased to Owner so the first grid column is the owner, which is where
        ' StyleGrid looks for "Total". Unlike the summary CASE, a plain LIKE filter lets a
        ' location that matches two patterns appear in both grids.
        Dim sql As String = "SELECT " &
                            "Customer_ID AS Owner, " &
                            "SUM(CASE WHEN Building = 'CL' THEN Pallets ELSE 0 END) AS CL, " &
                            "SUM(CASE WHEN Building = 'DRY' THEN Pallets ELSE 0 END) AS DRY, " &
                            "SUM(CASE WHEN Building = 'FZ' THEN Pallets ELSE 0 END) AS FZ, " &
                            "SUM(Pallets) AS Total " &
                            "FROM Inventory " &
                            "WHERE Current_Qty > 0 AND Location LIKE @locFilter " &
                            "GROUP BY Customer_ID " &
                            "ORDER BY Customer_ID"

        Dim dt As New DataTable()
        Using da As New SqlClient.SqlDataAdapter(sql, CONN)
            ' The pattern is passed as a parameter rather than built into the SQL text; the %
            ' wildcards still apply because they are part of the value.
            da.SelectCommand.Parameters.AddWithValue("@locFilter", locFilter)
            da.Fill(dt)
        End Using

        ' Same client-side summing as the summary grid: one running total for each of CL, DRY, FZ
        ' and the overall Total.
        Dim gCl As Double = 0, gDry As Double = 0, gFz As Double = 0, g As Double = 0
        For Each Row As DataRow In dt.Rows
            gCl += Val(Row("CL").ToString())
            gDry += Val(Row("DRY").ToString())
            gFz += Val(Row("FZ").ToString())
            g += Val(Row("Total").ToString())
        Next

        ' Added after the ORDER BY Customer_ID rows, so the total row is always at the bottom of
        ' the grid.
        Dim tRow As DataRow = dt.NewRow()
        tRow("Owner") = "Total"
        tRow("CL") = gCl
        tRow("DRY") = gDry
        tRow("FZ") = gFz
        tRow("Total") = g
        dt.Rows.Add(tRow)

        dgv.DataSource = dt
        StyleGrid(dgv, accentColor)
    End Sub

    ' TAB 2: LAST 7 DAYS INBOUND
    Private Sub LoadLast7DaysInbound()
        ' The x-axis categories for all three charts on this tab: each calendar date with at least
        ' one received row. The cutoff keeps the current time of day, so the oldest date covers
        ' only part of a day and up to eight dates can appear. Days with no receipts do not appear
        ' at all.
        Dim sql As String = "SELECT DISTINCT CAST(Received_Date AS Date) AS RecvDate " &
                            "FROM Inventory " &
                            "WHERE Received_Date >= DATEADD(day, -7, GETDATE()) " &
                            "ORDER BY RecvDate"

        Dim dtDates As New DataTable()
        Using da As New SqlClient.SqlDataAdapter(sql, CONN)
            da.Fill(dtDates)
        End Using

        ' Holding the dates in order lets every series below emit its points in the same date
        ' order, keeping columns aligned across series.
        Dim days As New List(Of DateTime)
        For Each Row As DataRow In dtDates.Rows
            days.Add(Convert.ToDateTime(Row("RecvDate")))
        Next

        ' CHART 1: TOTAL
        Dim sqlTotal As String = "SELECT CAST(Received_Date AS Date) AS RecvDate, SUM(Pallets) AS TotalPallets " &
                                 "FROM Inventory " &
                                 "WHERE Received_Date >= DATEADD(day, -7, GETDATE()) " &
                                 "GROUP BY CAST(Received_Date AS Date)"

        ' One row per received date with its pallet sum. It is looked up per date rather than
        ' plotted directly, so the plot follows the ordered days list.
        Dim dtTotal As New DataTable()
        Using da As New SqlClient.SqlDataAdapter(sqlTotal, CONN)
            da.Fill(dtTotal)
        End Using

        ' No legend here, because the chart has a single series.
        SetupBarChart(chart7DaysTotal, "Sum of Pallets / Received_Date", "Received_Date", "Sum of Pallets")
        Dim sTotal As New Series("Pallets")
        sTotal.ChartType = SeriesChartType.Column
        sTotal.IsValueShownAsLabel = True
        chart7DaysTotal.Series.Add(sTotal)

        ' A date with no matching row is plotted as 0. Since days and this query share the same
        ' filter, every date in days should find its row.
        For Each d As DateTime In days
            ' Filters on RecvDate using the day written as yyyy-MM-dd. The same string is used as
            ' the x value, so the labels are dates without time.
            Dim rows() As DataRow = dtTotal.Select("RecvDate = '" & d.ToString("yyyy-MM-dd") & "'")
            Dim pallets As Double = 0
            If rows.Length > 0 Then pallets = Val(rows(0)("TotalPallets").ToString())
            sTotal.Points.AddXY(d.ToString("yyyy-MM-dd"), pallets)
        Next

        ' CHART 2: BY LOCATION
        Dim sqlLoc As String = "SELECT CAST(Received_Date AS Date) AS RecvDate, " &
                               "CASE " &
                               "    WHEN Location LIKE '%CALGARY%' THEN 'CALGARY CENTRE' " &
                               "    WHEN Location LIKE '%FRASERWOOD%' THEN 'FRASERWOOD CENTRE' " &
                               "    WHEN Location LIKE '%ROY%' THEN 'ROY CENTRE' " &
                               "    ELSE 'OTHER' " &
                               "END AS LocationGroup, " &
                               "SUM(Pallets) AS TotalPallets " &
                               "FROM Inventory " &
                               "WHERE Received_Date >= DATEADD(day, -7, GETDATE()) " &
                               "GROUP BY CAST(Received_Date AS Date), " &
                               "CASE " &
                               "    WHEN Location LIKE '%CALGARY%' THEN 'CALGARY CENTRE' " &
                               "    WHEN Location LIKE '%FRASERWOOD%' THEN 'FRASERWOOD CENTRE' " &
                               "    WHEN Location LIKE '%ROY%' THEN 'ROY CENTRE' " &
                               "    ELSE 'OTHER' " &
                               "END"

        Dim dtLoc As New DataTable()
        Using da As New SqlClient.SqlDataAdapter(sqlLoc, CONN)
            da.Fill(dtLoc)
        End Using

        SetupBarChart(chart7DaysLoc, "Sum of Pallets / Received_Date & Location", "Received_Date & Location", "Sum of Pallets", True)
        ' Only these three groups become series. Pallets bucketed as OTHER count in the total
        ' chart above but are not drawn here, so the stacked per-location columns can sum to less
        ' than the total.
        Dim locGroups As String() = {"CALGARY CENTRE", "FRASERWOOD CENTRE", "ROY CENTRE"}
        For Each Loc As String In locGroups
            Dim s As New Series(Loc)
            s.ChartType = SeriesChartType.Column
            s.IsValueShownAsLabel = True
            chart7DaysLoc.Series.Add(s)
            For Each d As DateTime In days
                ' Every location series gets one point per date, with 0 where that centre received
                ' nothing that day. This keeps the grouped columns aligned on the shared date
                ' axis.
                Dim rows() As DataRow = dtLoc.Select("RecvDate = '" & d.ToString("yyyy-MM-dd") & "' AND LocationGroup = '" & Loc & "'")
                Dim pallets As Double = 0
                If rows.Length > 0 Then pallets = Val(rows(0)("TotalPallets").ToString())
                s.Points.AddXY(d.ToString("yyyy-MM-dd"), pallets)
            Next
        Next

        ' CHART 3: BY BUILDING
        Dim sqlBldg As String = "SELECT CAST(Received_Date AS Date) AS RecvDate, Building, SUM(Pallets) AS TotalPallets " &
                                "FROM Inventory " &
                                "WHERE Received_Date >= DATEADD(day, -7, GETDATE()) " &
                                "GROUP BY CAST(Received_Date AS Date), Building"

        Dim dtBldg As New DataTable()
        Using da As New SqlClient.SqlDataAdapter(sqlBldg, CONN)
            da.Fill(dtBldg)
        End Using

        SetupBarChart(chart7DaysBldg, "Sum of Pallets / Received_Date & Building", "Received_Date & Building", "Sum of Pallets", True)
        ' Only CL, DRY and FZ are charted. Any other Building value is included in the total chart
        ' but not shown here.
        Dim bldgTypes As String() = {"CL", "DRY", "FZ"}
        For Each b As String In bldgTypes
            Dim s As New Series(b)
            s.ChartType = SeriesChartType.Column
            s.IsValueShownAsLabel = True
            chart7DaysBldg.Series.Add(s)
            For Each d As DateTime In days
                Dim rows() As DataRow = dtBldg.Select("RecvDate = '" & d.ToString("yyyy-MM-dd") & "' AND Building = '" & b & "'")
                Dim pallets As Double = 0
                If rows.Length > 0 Then pallets = Val(rows(0)("TotalPallets").ToString())
                s.Points.AddXY(d.ToString("yyyy-MM-dd"), pallets)
            Next
        Next
    End Sub

    ' TAB 3: LAST 5 MONTHS INBOUND
    Private Sub LoadLast5MonthsInbound()
        ' The cutoff is the first day of the month four months back: DATEDIFF from day 0 counts
        ' whole months, and DATEADD adds them back onto day 0. Run in any day of month M, the
        ' window starts at the first of month M-4, giving five calendar months including the
        ' current partial one. MonthYear is the month number without a leading zero, a slash and
        ' the four-digit year. Yr and Mon are selected only so the DISTINCT list can be sorted
        ' chronologically, since the M/yyyy text would not sort in calendar order.
        Dim sqlMonths As String = "SELECT DISTINCT FORMAT(Received_Date, 'M/yyyy') AS MonthYear, YEAR(Received_Date) AS Yr, MONTH(Received_Date) AS Mon " &
                                  "FROM Inventory " &
                                  "WHERE Received_Date >= DATEADD(month, DATEDIFF(month, 0, DATEADD(month, -4, GETDATE())), 0) " &
                                  "ORDER BY Yr, Mon"

        Dim dtMonths As New DataTable()
        Using da As New SqlClient.SqlDataAdapter(sqlMonths, CONN)
            da.Fill(dtMonths)
        End Using

        ' CHART 1: TOTAL per Month
        Dim sqlTotal As String = "SELECT FORMAT(Received_Date, 'M/yyyy') AS MonthYear, SUM(Pallets) AS TotalPallets " &
                                 "FROM Inventory " &
                                 "WHERE Received_Date >= DATEADD(month, DATEDIFF(month, 0, DATEADD(month, -4, GETDATE())), 0) " &
                                 "GROUP BY FORMAT(Received_Date, 'M/yyyy')"

        ' Grouped by the same M/yyyy text as the category list, so the Select below can match on
        ' that string exactly.
        Dim dtTotal As New DataTable()
        Using da As New SqlClient.SqlDataAdapter(sqlTotal, CONN)
            da.Fill(dtTotal)
        End Using

        SetupBarChart(chart5MonthsTotal, "Sum of Pallets / Received_Date (Last 5 Months)", "Received_Date", "Sum of Pallets")
        Dim sTotal As New Series("Pallets")
        sTotal.ChartType = SeriesChartType.Column
        sTotal.IsValueShownAsLabel = True
        chart5MonthsTotal.Series.Add(sTotal)

        ' Walks the months in chronological order and plots 0 for any month without a matching
        ' total row.
        For Each Row As DataRow In dtMonths.Rows
            Dim monthYear As String = Row("MonthYear").ToString()
            Dim rows() As DataRow = dtTotal.Select("MonthYear = '" & monthYear & "'")
            Dim pallets As Double = 0
            If rows.Length > 0 Then pallets = Val(rows(0)("TotalPallets").ToString())
            sTotal.Points.AddXY(monthYear, pallets)
        Next

        ' CHART 2: BY LOCATION per Month
        Dim sqlLoc As String = "SELECT FORMAT(Received_Date, 'M/yyyy') AS MonthYear, " &
                               "CASE " &
                               "    WHEN Location LIKE '%CALGARY%' THEN 'CALGARY CENTRE' " &
                               "    WHEN Location LIKE '%FRASERWOOD%' THEN 'FRASERWOOD CENTRE' " &
                               "    WHEN Location LIKE '%ROY%' THEN 'ROY CENTRE' " &
                               "    ELSE 'OTHER' " &
                               "END AS LocationGroup, " &
                               "SUM(Pallets) AS TotalPallets " &
                               "FROM Inventory " &
                               "WHERE Received_Date >= DATEADD(month, DATEDIFF(month, 0, DATEADD(month, -4, GETDATE())), 0) " &
                               "GROUP BY FORMAT(Received_Date, 'M/yyyy'), " &
                               "CASE " &
                               "    WHEN Location LIKE '%CALGARY%' THEN 'CALGARY CENTRE' " &
                               "    WHEN Location LIKE '%FRASERWOOD%' THEN 'FRASERWOOD CENTRE' " &
                               "    WHEN Location LIKE '%ROY%' THEN 'ROY CENTRE' " &
                               "    ELSE 'OTHER' " &
                               "END"

        Dim dtLoc As New DataTable()
        Using da As New SqlClient.SqlDataAdapter(sqlLoc, CONN)
            da.Fill(dtLoc)
        End Using

        SetupBarChart(chart5MonthsLoc, "Sum of Pallets / Received_Date & Location", "Received_Date & Location", "Sum of Pallets", True)
        ' As on the seven-day tab, OTHER is left out of the per-location series, and every series
        ' gets a point for each month in dtMonths.
        Dim locGroups As String() = {"CALGARY CENTRE", "FRASERWOOD CENTRE", "ROY CENTRE"}
        For Each Loc As String In locGroups
            Dim s As New Series(Loc)
            s.ChartType = SeriesChartType.Column
            s.IsValueShownAsLabel = True
            chart5MonthsLoc.Series.Add(s)
            For Each Row As DataRow In dtMonths.Rows
                Dim monthYear As String = Row("MonthYear").ToString()
                Dim rows() As DataRow = dtLoc.Select("MonthYear = '" & monthYear & "' AND LocationGroup = '" & Loc & "'")
                Dim pallets As Double = 0
                If rows.Length > 0 Then pallets = Val(rows(0)("TotalPallets").ToString())
                s.Points.AddXY(monthYear, pallets)
            Next
        Next

        ' CHART 3: BY BUILDING per Month
        Dim sqlBldg As String = "SELECT FORMAT(Received_Date, 'M/yyyy') AS MonthYear, Building, SUM(Pallets) AS TotalPallets " &
                                "FROM Inventory " &
                                "WHERE Received_Date >= DATEADD(month, DATEDIFF(month, 0, DATEADD(month, -4, GETDATE())), 0) " &
                                "GROUP BY FORMAT(Received_Date, 'M/yyyy'), Building"

        Dim dtBldg As New DataTable()
        Using da As New SqlClient.SqlDataAdapter(sqlBldg, CONN)
            da.Fill(dtBldg)
        End Using

        SetupBarChart(chart5MonthsBldg, "Sum of Pallets / Received_Date & Building", "Received_Date & Building", "Sum of Pallets", True)
        Dim bldgTypes As String() = {"CL", "DRY", "FZ"}
        ' Each building series gets one point per month in the same order, with 0 where that
        ' building received nothing that month.
        For Each Bld As String In bldgTypes
            Dim s As New Series(Bld)
            s.ChartType = SeriesChartType.Column
            s.IsValueShownAsLabel = True
            chart5MonthsBldg.Series.Add(s)
            For Each Row As DataRow In dtMonths.Rows
                Dim monthYear As String = Row("MonthYear").ToString()
                Dim rows() As DataRow = dtBldg.Select("MonthYear = '" & monthYear & "' AND Building = '" & Bld & "'")
                Dim pallets As Double = 0
                If rows.Length > 0 Then pallets = Val(rows(0)("TotalPallets").ToString())
                s.Points.AddXY(monthYear, pallets)
            Next
        Next
    End Sub

    ' TAB 4: LAST 5 MONTHS OUTBOUND
    Private Sub LoadLast5MonthsOutbound()
        ' Outbound months come from posted shipments only, with the same first-of-month cutoff
        ' four months back as the inbound tab. A month with shipments that are not posted does not
        ' appear.
        Dim sqlMonths As String = "SELECT DISTINCT FORMAT(S.Ship_Date, 'M/yyyy') AS MonthYear, YEAR(S.Ship_Date) AS Yr, MONTH(S.Ship_Date) AS Mon " &
                                  "FROM Shipping S " &
                                  "WHERE S.Ship_Date >= DATEADD(month, DATEDIFF(month, 0, DATEADD(month, -4, GETDATE())), 0) " &
                                  "AND S.Status = 'Posted' " &
                                  "ORDER BY Yr, Mon"

        Dim dtMonths As New DataTable()
        Using da As New SqlClient.SqlDataAdapter(sqlMonths, CONN)
            da.Fill(dtMonths)
        End Using

        ' CHART 1: TOTAL Outbound per Month
        Dim sqlTotal As String = "SELECT FORMAT(S.Ship_Date, 'M/yyyy') AS MonthYear, SUM(SI.Pallets) AS TotalPallets " &
                                 "FROM Ship_Item SI " &
                                 "INNER JOIN Shipping S ON SI.Pronumber = S.Pronumber " &
                                 "WHERE S.Ship_Date >= DATEADD(month, DATEDIFF(month, 0, DATEADD(month, -4, GETDATE())), 0) " &
                                 "AND S.Status = 'Posted' " &
                                 "GROUP BY FORMAT(S.Ship_Date, 'M/yyyy')"

        ' Pallet counts come from Ship_Item rows joined to their Shipping header by Pronumber, so
        ' a shipment contributes the sum of its items' pallets. The Status filter matches the
        ' month query, so every month in dtMonths should have a total.
        Dim dtTotal As New DataTable()
        Using da As New SqlClient.SqlDataAdapter(sqlTotal, CONN)
            da.Fill(dtTotal)
        End Using

        SetupBarChart(chartOut5MonthsTotal, "Sum of Pallets / Ship_Date (Last 5 Months)", "Ship_Date", "Sum of Pallets")
        Dim sTotal As New Series("Pallets")
        sTotal.ChartType = SeriesChartType.Column
        sTotal.IsValueShownAsLabel = True
        chartOut5MonthsTotal.Series.Add(sTotal)

        For Each Row As DataRow In dtMonths.Rows
            Dim monthYear As String = Row("MonthYear").ToString()
            Dim rows() As DataRow = dtTotal.Select("MonthYear = '" & monthYear & "'")
            Dim pallets As Double = 0
            If rows.Length > 0 Then pallets = Val(rows(0)("TotalPallets").ToString())
            sTotal.Points.AddXY(monthYear, pallets)
        Next

        ' CHART 2: BY LOCATION per Month
        Dim sqlLoc As String = "SELECT FORMAT(S.Ship_Date, 'M/yyyy') AS MonthYear, " &
                               "CASE " &
                               "    WHEN I.Location LIKE '%CALGARY%' THEN 'CALGARY CENTRE' " &
                               "    WHEN I.Location LIKE '%FRASERWOOD%' THEN 'FRASERWOOD CENTRE' " &
                               "    WHEN I.Location LIKE '%ROY%' THEN 'ROY CENTRE' " &
                               "    ELSE 'OTHER' " &
                               "END AS LocationGroup, " &
                               "SUM(SI.Pallets) AS TotalPallets " &
                               "FROM Ship_Item SI " &
                               "INNER JOIN Shipping S ON SI.Pronumber = S.Pronumber " &
                               "LEFT JOIN Inventory I ON SI.Inventory_ID = I.ID " &
                               "WHERE S.Ship_Date >= DATEADD(month, DATEDIFF(month, 0, DATEADD(month, -4, GETDATE())), 0) " &
                               "AND S.Status = 'Posted' " &
                               "GROUP BY FORMAT(S.Ship_Date, 'M/yyyy'), " &
                               "CASE " &
                               "    WHEN I.Location LIKE '%CALGARY%' THEN 'CALGARY CENTRE' " &
                               "    WHEN I.Location LIKE '%FRASERWOOD%' THEN 'FRASERWOOD CENTRE' " &
                               "    WHEN I.Location LIKE '%ROY%' THEN 'ROY CENTRE' " &
                               "    ELSE 'OTHER' " &
                               "END"

        ' The location comes from the inventory row each shipped item points to. With the LEFT
        ' JOIN, an item whose Inventory_ID matches no row gets a NULL Location, falls into OTHER,
        ' and so shows in the total chart but not in the three location series.
        Dim dtLoc As New DataTable()
        Using da As New SqlClient.SqlDataAdapter(sqlLoc, CONN)
            da.Fill(dtLoc)
        End Using

        ' Titles and categories mirror the inbound location chart, but with Ship_Date months as
        ' the x axis.
        SetupBarChart(chartOut5MonthsLoc, "Sum of Pallets / Ship_Date & Location", "Ship_Date & Location", "Sum of Pallets", True)
        Dim locGroups As String() = {"CALGARY CENTRE", "FRASERWOOD CENTRE", "ROY CENTRE"}
        For Each Loc As String In locGroups
            Dim s As New Series(Loc)
            s.ChartType = SeriesChartType.Column
            s.IsValueShownAsLabel = True
            chartOut5MonthsLoc.Series.Add(s)
            For Each Row As DataRow In dtMonths.Rows
                Dim monthYear As String = Row("MonthYear").ToString()
                Dim rows() As DataRow = dtLoc.Select("MonthYear = '" & monthYear & "' AND LocationGroup = '" & Loc & "'")
                Dim pallets As Double = 0
                If rows.Length > 0 Then pallets = Val(rows(0)("TotalPallets").ToString())
                s.Points.AddXY(monthYear, pallets)
            Next
        Next

        ' CHART 3: BY BUILDING per Month
        Dim sqlBldg As String = "SELECT FORMAT(S.Ship_Date, 'M/yyyy') AS MonthYear, I.Building, SUM(SI.Pallets) AS TotalPallets " &
                                "FROM Ship_Item SI " &
                                "INNER JOIN Shipping S ON SI.Pronumber = S.Pronumber " &
                                "LEFT JOIN Inventory I ON SI.Inventory_ID = I.ID " &
                                "WHERE S.Ship_Date >= DATEADD(month, DATEDIFF(month, 0, DATEADD(month, -4, GETDATE())), 0) " &
                                "AND S.Status = 'Posted' " &
                                "GROUP BY FORMAT(S.Ship_Date, 'M/yyyy'), I.Building"

        ' Building also comes through the LEFT JOIN, so unmatched items group under a NULL
        ' Building. That group is counted in the total chart and never drawn here, because only
        ' CL, DRY and FZ become series.
        Dim dtBldg As New DataTable()
        Using da As New SqlClient.SqlDataAdapter(sqlBldg, CONN)
            da.Fill(dtBldg)
        End Using

        SetupBarChart(chartOut5MonthsBldg, "Sum of Pallets / Ship_Date & Building", "Ship_Date & Building", "Sum of Pallets", True)
        Dim bldgTypes As String() = {"CL", "DRY", "FZ"}
        For Each Bld As String In bldgTypes
            Dim s As New Series(Bld)
            s.ChartType = SeriesChartType.Column
            s.IsValueShownAsLabel = True
            chartOut5MonthsBldg.Series.Add(s)
            For Each Row As DataRow In dtMonths.Rows
                Dim monthYear As String = Row("MonthYear").ToString()
                Dim rows() As DataRow = dtBldg.Select("MonthYear = '" & monthYear & "' AND Building = '" & Bld & "'")
                Dim pallets As Double = 0
                If rows.Length > 0 Then pallets = Val(rows(0)("TotalPallets").ToString())
                s.Points.AddXY(monthYear, pallets)
            Next
        Next
    End Sub

    ' TAB 5: WEEKLY LAST 3 MONTHS INBOUND
    Private Sub LoadLast3MonthsWeeklyInbound()
        ' A fixed W1 to W5 category list built in code, so every line has five points even when a
        ' week has no receipts. Five is enough: the SQL week number is ((day - 1) / 7) + 1 with
        ' integer division, so days 1-7 are W1, day 15 gives 14/7 + 1 = W3, and days 29-31 give
        ' 28/7 + 1 = W5.
        Dim weeks As New DataTable()
        weeks.Columns.Add("Wk", GetType(String))
        For i As Integer = 1 To 5
            weeks.Rows.Add("W" & i.ToString())
        Next

        ' The window starts on the first day of the month two months back, so up to three months
        ' are listed, oldest first, ordered by the numeric Yr and Mon.
        Dim sqlMonths As String = "SELECT DISTINCT FORMAT(Received_Date, 'M/yyyy') AS MonthName, YEAR(Received_Date) AS Yr, MONTH(Received_Date) AS Mon " &
                                  "FROM Inventory " &
                                  "WHERE Received_Date >= DATEADD(month, DATEDIFF(month, 0, DATEADD(month, -2, GETDATE())), 0) " &
                                  "ORDER BY Yr, Mon"

        Dim dtMonths As New DataTable()
        Using da As New SqlClient.SqlDataAdapter(sqlMonths, CONN)
            da.Fill(dtMonths)
        End Using

        ' CHART 1: TOTAL WEEKLY (one line per month)
        Dim sqlTotal As String = "SELECT FORMAT(Received_Date, 'M/yyyy') AS MonthName, " &
                                 "'W' + CAST(((DAY(Received_Date) - 1) / 7) + 1 AS VARCHAR) AS Wk, " &
                                 "SUM(Pallets) AS TotalPallets " &
                                 "FROM Inventory " &
                                 "WHERE Received_Date >= DATEADD(month, DATEDIFF(month, 0, DATEADD(month, -2, GETDATE())), 0) " &
                                 "GROUP BY FORMAT(Received_Date, 'M/yyyy'), 'W' + CAST(((DAY(Received_Date) - 1) / 7) + 1 AS VARCHAR)"

        ' Each row is one month and week-of-month pair. The W-label is built in SQL exactly as the
        ' weeks table spells it, so the Select below can match the two strings directly.
        Dim dtTotal As New DataTable()
        Using da As New SqlClient.SqlDataAdapter(sqlTotal, CONN)
            da.Fill(dtTotal)
        End Using

        ' The legend is turned on here because this chart has one line per month rather than a
        ' single series.
        SetupBarChart(chartWeekly3MonthsTotal, "Sum of Pallets / Received_Date (Weekly by Month)", "Week of Month", "Sum of Pallets", True)
        ' One line series per month, named by its M/yyyy text, so the legend shows which month
        ' each line is.
        For Each Row As DataRow In dtMonths.Rows
            Dim mn As String = Row("MonthName").ToString()
            Dim mSeries As New Series(mn)
            mSeries.ChartType = SeriesChartType.Line
            mSeries.BorderWidth = 3
            mSeries.MarkerStyle = MarkerStyle.Circle
            mSeries.MarkerSize = 8
            mSeries.IsValueShownAsLabel = True
            chartWeekly3MonthsTotal.Series.Add(mSeries)

            ' Adds W1 to W5 in order with 0 for missing weeks; in a month with no day 29 or later,
            ' W5 is always 0.
            For Each wRow As DataRow In weeks.Rows
                Dim w As String = wRow("Wk").ToString()
                Dim rows() As DataRow = dtTotal.Select("MonthName = '" & mn & "' AND Wk = '" & w & "'")
                Dim pallets As Double = 0
                If rows.Length > 0 Then pallets = Val(rows(0)("TotalPallets").ToString())
                mSeries.Points.AddXY(w, pallets)
            Next
        Next

        ' CHART 2: BY LOCATION WEEKLY (one line per location and month)
        Dim sqlLoc As String = "SELECT FORMAT(Received_Date, 'M/yyyy') AS MonthName, " &
                               "'W' + CAST(((DAY(Received_Date) - 1) / 7) + 1 AS VARCHAR) AS Wk, " &
                               "CASE " &
                               "    WHEN Location LIKE '%CALGARY%' THEN 'CALGARY' " &
                               "    WHEN Location LIKE '%FRASERWOOD%' THEN 'FRASERWOOD' " &
                               "    WHEN Location LIKE '%ROY%' THEN 'ROY' " &
                               "    ELSE 'OTHER' " &
                               "END AS LocationGroup, " &
                               "SUM(Pallets) AS TotalPallets " &
                               "FROM Inventory " &
                               "WHERE Received_Date >= DATEADD(month, DATEDIFF(month, 0, DATEADD(month, -2, GETDATE())), 0) " &
                               "GROUP BY FORMAT(Received_Date, 'M/yyyy'), 'W' + CAST(((DAY(Received_Date) - 1) / 7) + 1 AS VARCHAR), " &
                               "CASE " &
                               "    WHEN Location LIKE '%CALGARY%' THEN 'CALGARY' " &
                               "    WHEN Location LIKE '%FRASERWOOD%' THEN 'FRASERWOOD' " &
                               "    WHEN Location LIKE '%ROY%' THEN 'ROY' " &
                               "    ELSE 'OTHER' " &
                               "END"

        ' This query buckets locations as CALGARY, FRASERWOOD and ROY without the CENTRE suffix,
        ' and locVals below must use the same spellings or every lookup would return 0.
        Dim dtLoc As New DataTable()
        Using da As New SqlClient.SqlDataAdapter(sqlLoc, CONN)
            da.Fill(dtLoc)
        End Using

        SetupBarChart(chartWeekly3MonthsLoc, "Weekly Pallets by Location & Month", "Week of Month", "Sum of Pallets", True)
        ' Builds one series for each location and month, so three locations over three months give
        ' nine lines. OTHER is not plotted.
        Dim locVals As String() = {"CALGARY", "FRASERWOOD", "ROY"}
        For Each L As String In locVals
            For Each Row As DataRow In dtMonths.Rows
                Dim mn As String = Row("MonthName").ToString()
                ' Series names combine location and month, for example "ROY (" plus the M/yyyy
                ' text plus ")", which keeps them distinct within the chart.
                Dim sName As String = L & " (" & mn & ")"
                Dim lSeries As New Series(sName)
                lSeries.ChartType = SeriesChartType.Line
                lSeries.BorderWidth = 3
                lSeries.MarkerStyle = MarkerStyle.Circle
                lSeries.MarkerSize = 8
                lSeries.IsValueShownAsLabel = True
                chartWeekly3MonthsLoc.Series.Add(lSeries)

                For Each wRow As DataRow In weeks.Rows
                    Dim w As String = wRow("Wk").ToString()
                    Dim rows() As DataRow = dtLoc.Select("MonthName = '" & mn & "' AND Wk = '" & w & "' AND LocationGroup = '" & L & "'")
                    Dim pallets As Double = 0
                    If rows.Length > 0 Then pallets = Val(rows(0)("TotalPallets").ToString())
                    lSeries.Points.AddXY(w, pallets)
                Next
            Next
        Next

        ' CHART 3: BY BUILDING WEEKLY (one line per building and month)
        Dim sqlBldg As String = "SELECT FORMAT(Received_Date, 'M/yyyy') AS MonthName, " &
                                "'W' + CAST(((DAY(Received_Date) - 1) / 7) + 1 AS VARCHAR) AS Wk, " &
                                "Building, SUM(Pallets) AS TotalPallets " &
                                "FROM Inventory " &
                                "WHERE Received_Date >= DATEADD(month, DATEDIFF(month, 0, DATEADD(month, -2, GETDATE())), 0) " &
                                "GROUP BY FORMAT(Received_Date, 'M/yyyy'), 'W' + CAST(((DAY(Received_Date) - 1) / 7) + 1 AS VARCHAR), Building"

        ' Weekly buckets per building use the same month and week expressions as the other two
        ' weekly queries, so the lookups below line up.
        Dim dtBldg As New DataTable()
        Using da As New SqlClient.SqlDataAdapter(sqlBldg, CONN)
            da.Fill(dtBldg)
        End Using

        SetupBarChart(chartWeekly3MonthsBldg, "Weekly Pallets by Building & Month", "Week of Month", "Sum of Pallets", True)
        ' One line per building and month. Building values other than CL, DRY and FZ are summed
        ' here but never plotted.
        Dim bldgs As String() = {"CL", "DRY", "FZ"}
        For Each B As String In bldgs
            For Each Row As DataRow In dtMonths.Rows
                Dim mn As String = Row("MonthName").ToString()
                Dim sName As String = B & " (" & mn & ")"
                Dim bSeries As New Series(sName)
                bSeries.ChartType = SeriesChartType.Line
                bSeries.BorderWidth = 3
                bSeries.MarkerStyle = MarkerStyle.Circle
                bSeries.MarkerSize = 8
                bSeries.IsValueShownAsLabel = True
                chartWeekly3MonthsBldg.Series.Add(bSeries)

                For Each wRow As DataRow In weeks.Rows
                    Dim w As String = wRow("Wk").ToString()
                    Dim rows() As DataRow = dtBldg.Select("MonthName = '" & mn & "' AND Wk = '" & w & "' AND Building = '" & B & "'")
                    Dim pallets As Double = 0
                    If rows.Length > 0 Then pallets = Val(rows(0)("TotalPallets").ToString())
                    bSeries.Points.AddXY(w, pallets)
                Next
            Next
        Next
    End Sub

#End Region

#Region "Utility Styling Implementations"

    ''' <summary>
    ''' Applies the shared grid look and highlights the total row in the given accent colour. It
    ''' must be called after the grid is bound, because the highlight loop scans the rows present at
    ''' call time.
    ''' </summary>
    Private Sub StyleGrid(dgv As DataGridView, accentColor As Color)
        ' Header BackColor and ForeColor set below only take effect on a DataGridView when visual
        ' styles for headers are turned off.
        dgv.EnableHeadersVisualStyles = False
        dgv.ColumnHeadersDefaultCellStyle.BackColor = Color.FromArgb(240, 244, 248)
        dgv.ColumnHeadersDefaultCellStyle.ForeColor = Color.Black
        dgv.ColumnHeadersDefaultCellStyle.Font = New Font("Segoe UI", 9.5!, FontStyle.Bold)
        dgv.ColumnHeadersHeight = 28
        dgv.DefaultCellStyle.Font = New Font("Segoe UI", 9.0!, FontStyle.Regular)
        dgv.DefaultCellStyle.ForeColor = Color.Black
        dgv.DefaultCellStyle.SelectionBackColor = Color.FromArgb(215, 230, 245)
        dgv.DefaultCellStyle.SelectionForeColor = Color.Black
        dgv.AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(248, 250, 252)
        dgv.GridColor = Color.FromArgb(226, 232, 240)
        dgv.BorderStyle = BorderStyle.None
        dgv.CellBorderStyle = DataGridViewCellBorderStyle.SingleHorizontal
        dgv.ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.None
        dgv.SelectionMode = DataGridViewSelectionMode.FullRowSelect

        ' Highlight Total row
        For Each Row As DataGridViewRow In dgv.Rows
            ' Matches on the first column's text. That column is LocationGroup in the summary grid
            ' and Owner in the detail grids, and both loaders put "Total" there in the appended
            ' row.
            If Row.Cells(0).Value IsNot Nothing AndAlso Row.Cells(0).Value.ToString() = "Total" Then
                Row.DefaultCellStyle.BackColor = accentColor
                Row.DefaultCellStyle.Font = New Font("Segoe UI", 9.5!, FontStyle.Bold)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Resets a chart and gives it a title, one area with titled axes and, optionally, a
    ''' right-docked legend. The weekly tabs also use it for line charts, since it sets no chart
    ''' type itself.
    ''' </summary>
    Private Sub SetupBarChart(chart As Chart, titleText As String, xAxisTitle As String, yAxisTitle As String, Optional showLegend As Boolean = False)
        ' Clearing every collection first lets a chart be rebuilt without series or areas from an
        ' earlier call piling up. Callers add their series only after this returns.
        chart.Series.Clear()
        chart.Titles.Clear()
        chart.Legends.Clear()
        chart.ChartAreas.Clear()

        Dim t As New Title(titleText)
        t.Font = New Font("Segoe UI", 11.25!, FontStyle.Bold)
        chart.Titles.Add(t)

        Dim ca As New ChartArea("MainArea")
        ca.AxisX.Title = xAxisTitle
        ca.AxisX.TitleFont = New Font("Segoe UI", 8.5!, FontStyle.Bold)
        ca.AxisX.LabelStyle.Font = New Font("Segoe UI", 8.0!)
        ca.AxisX.MajorGrid.LineColor = Color.FromArgb(235, 235, 235)

        ca.AxisY.Title = yAxisTitle
        ca.AxisY.TitleFont = New Font("Segoe UI", 8.5!, FontStyle.Bold)
        ca.AxisY.LabelStyle.Font = New Font("Segoe UI", 8.0!)
        ca.AxisY.MajorGrid.LineColor = Color.FromArgb(235, 235, 235)

        chart.ChartAreas.Add(ca)

        ' A legend is shown only when the caller asks for one; single-series charts leave it out.
        If showLegend Then
            Dim leg As New Legend("MainLegend")
            leg.Docking = Docking.Right
            leg.Font = New Font("Segoe UI", 8.0!)
            chart.Legends.Add(leg)
        End If

        ' Series that the callers add without an explicit colour are drawn from this palette.
        chart.Palette = ChartColorPalette.Pastel
    End Sub

#End Region

End Class
