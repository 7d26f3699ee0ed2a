' Manages container unloading: a grid lists IN_Container rows still marked inactive, each with a
' comma-separated list of workers from IN_Unloader, and the user can assign workers, release
' containers, import new containers from Inbound, delete rows and chart unload counts per worker.
' REFRESH_Data, the Pronumber search and the date filter all refill the shared ds through the
' Adapter field, and each clears ds first so the grid shows only the latest query. Editing runs
' through TSMEdit_Click, which loads the selected row and its workers into Panel1, and then
' btnUpdate_Click, which rewrites the assignments and sets Active = 1 so the row leaves the
' default list on refresh. Load must fill ChkList from Login before any edit, because assigned
' workers are matched against its items by name.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Data
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Windows.Forms.DataVisualization.Charting
Public Class frmCUnloader
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Reassigned by every grid query; Adapter in the methods below is this same field, since
    ''' Visual Basic names ignore case.
    ''' </summary>
    Private adapter As SqlDataAdapter
    Private cmdBuilder As SqlCommandBuilder
    ''' <summary>
    ''' Shared by the grid queries; each clears it before Fill so rows from an earlier query are not
    ''' kept alongside the new ones.
    ''' </summary>
    Private ds As New DataSet
    Private changes As DataSet
    ''' <summary>
    ''' Scratch query text that each method overwrites before use, so no query text carries over
    ''' between methods.
    ''' </summary>
    Private strSQL As String
    '==========================================
    ' INITIALIZATION
    '==========================================
    Private Sub frmCUnloader_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ApplyCustomFormatToAllDatePickers(Me, "yyyy-MM-dd")
        HostedDateTimePicker.Width = 140
        HostedDateTimePicker.Format = DateTimePickerFormat.Custom
        HostedDateTimePicker.CustomFormat = "MM/dd/yyyy"
        ' The picker is wrapped in a ToolStripControlHost because a menu strip accepts only
        ' ToolStrip items; its ValueChanged handler drives the date filter.
        MenuStrip1.Items.Add(New ToolStripControlHost(HostedDateTimePicker))
        ' The chart period pickers show month/day/year, and btnShow_Click pastes their Text
        ' directly into its query.
        DTPicker1.Format = DateTimePickerFormat.Custom
        DTPicker2.Format = DateTimePickerFormat.Custom
        DTPicker1.CustomFormat = "MM/dd/yyyy"
        DTPicker2.CustomFormat = "MM/dd/yyyy"
        Chart1.Dock = DockStyle.None
        Chart1.Location = New Point(15, 75)
        ' Sizes the chart inside Panel2 with a 75-pixel top offset. For example, Width - 30 leaves
        ' 15 pixels on each side, and Height - 95 leaves 20 pixels below. The anchors keep these
        ' margins when the panel resizes.
        Chart1.Size = New Size(Panel2.Width - 30, Panel2.Height - 95)
        Chart1.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right

        DBopen(False)
        ' Login usernames, sorted alphabetically, become the checklist items. TSMEdit_Click
        ' matches IN_Unloader names against them, and btnUpdate_Click writes the checked item text
        ' back as Worker_Name.
        strSQL = "SELECT Username FROM Login ORDER BY Username"
        Dim cmd As SqlCommand = New SqlCommand(strSQL, CONN)
        Dim dr As SqlDataReader = cmd.ExecuteReader()
        While dr.Read()
            ChkList.Items.Add(dr("Username"))
        End While
        dr.Close()
        ' The grid is filled only after the checklist exists, so a double-click edit can find
        ' workers right away.
        REFRESH_Data()
    End Sub
    '==========================================
    ' LOAD DATAGRID
    '==========================================
    Private Sub REFRESH_Data()
        ds.Clear()
        strSQL = "SELECT *, "
        ' Builds ", A, B" for workers A and B, and STUFF removes the first two characters to give
        ' "A, B". A container with no workers gets NULL.
        strSQL += "(SELECT STUFF((SELECT ', ' + Worker_Name FROM IN_Unloader WHERE Pronumber = IN_Container.Pronumber FOR XML PATH('')), 1, 2, '')) AS Assigned_Workers "
        ' Only ACTIVE = 0 rows appear here, so a container released by an update or a part-time
        ' run drops out on the next refresh.
        strSQL += "FROM IN_Container WHERE ACTIVE = 0 ORDER BY RECV_DATE,PRONUMBER "

        Adapter = New SqlDataAdapter(strSQL, CONN)
        Adapter.Fill(ds)
        DataGrid1.DataSource = ds.Tables(0)
        TSSLabel1.Text = DataGrid1.Rows.Count
    End Sub
    '==========================================
    ' MOUSE CLICK
    '==========================================
    Private Sub DataGrid1_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGrid1.CellMouseDown
        ' Header clicks have RowIndex -1 and are ignored, so the menu opens only over a data row.
        If e.Button = Windows.Forms.MouseButtons.Right AndAlso e.RowIndex > -1 Then
            Dim hti As DataGridView.HitTestInfo = DataGrid1.HitTest(e.Location.X, e.Location.Y)
            ' The row is selected before the menu opens, because Edit, Delete and the update
            ' handlers all act on the current selection.
            DataGrid1.Rows(e.RowIndex).Selected = True
            ' MousePosition is in screen coordinates and is converted to form coordinates so the
            ' menu appears at the cursor.
            CMSRightClick.Show(Me, PointToClient(MousePosition))
        End If
    End Sub
    '==========================================
    ' ROW DOUBLECLICK
    '==========================================
    Private Sub DataGrid1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGrid1.CellDoubleClick
        If e.RowIndex >= 0 Then
            ' Clearing first leaves exactly one selected row, which is the row btnUpdate_Click
            ' will rewrite.
            DataGrid1.ClearSelection()
            DataGrid1.Rows(e.RowIndex).Selected = True
            TSMEdit_Click(sender, e)
        End If
    End Sub
    '==========================================
    ' EDIT DETAILS ON SELECTED ROW
    '==========================================
    Private Sub TSMEdit_Click(sender As Object, e As EventArgs) Handles TSMEdit.Click
        Try
            Dim strPronumber As String = ""
            Dim strCNTRNumber As String = ""
            Dim cRdate As String = ""
            Dim Loc As String = ""

            ' Uses the row of the first selected cell. With no selection the fields stay empty,
            ' and the worker query then runs with an empty Pronumber.
            If DataGrid1.SelectedCells.Count > 0 Then
                Dim selectedRowIndex = DataGrid1.SelectedCells(0).RowIndex
                Dim selectedRow = DataGrid1.Rows(selectedRowIndex)

                ' Only Nothing is tested; a DBNull value becomes "" through ToString anyway.
                strPronumber = If(selectedRow.Cells("PRONUMBER").Value Is Nothing, "", selectedRow.Cells("PRONUMBER").Value.ToString())
                strCNTRNumber = If(selectedRow.Cells("CARRIER_NO").Value Is Nothing, "", selectedRow.Cells("CARRIER_NO").Value.ToString())
                cRdate = If(selectedRow.Cells("RECV_DATE").Value Is Nothing, "", selectedRow.Cells("RECV_DATE").Value.ToString())
                Loc = If(selectedRow.Cells("Location").Value Is Nothing, "", selectedRow.Cells("Location").Value.ToString())
            End If

            lblPronumber.Text = strPronumber
            lblCNTRNumber.Text = strCNTRNumber
            lblRDate.Text = cRdate
            cmbLocation.Text = Loc

            ' --- CLEAR ALL CHECKS first ---
            For i = 0 To ChkList.Items.Count - 1
                ChkList.SetItemChecked(i, False)
            Next

            DBopen(False)
            Dim query As String = "SELECT Worker_Name FROM IN_Unloader WHERE Pronumber = @Pronumber"
            Using cmd As New SqlCommand(query, CONN)
                cmd.Parameters.AddWithValue("@Pronumber", strPronumber)
                Using dr = cmd.ExecuteReader()
                    While dr.Read()
                        Dim workerName As String = dr("Worker_Name").ToString()
                        ' IndexOf needs an exact match with a Login username. A stored name with
                        ' no matching item is skipped and stays unchecked, so saving from this
                        ' panel drops it.
                        Dim itemIndex As Integer = ChkList.Items.IndexOf(workerName)
                        If itemIndex >= 0 Then
                            ChkList.SetItemChecked(itemIndex, True)
                        End If
                    End While
                End Using
            End Using
            ' The panel is shown only after labels and checks are filled, so it never displays a
            ' previous row's workers.
            Panel1.Visible = True
        Catch ex As Exception
            MsgBox("Error loading edit details: " & ex.Message)
        Finally
        End Try
    End Sub
    '==========================================
    ' CLOSE PANEL
    '==========================================
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Panel1.Visible = False
    End Sub
    '==========================================
    ' UPDATE LIST COMMAND
    '==========================================
    Private Sub btnUpdate_Click(sender As Object, e As EventArgs) Handles btnUpdate.Click
        ' SelectedRows counts only fully selected rows. The right-click and double-click paths
        ' both select whole rows.
        If DataGrid1.SelectedRows.Count = 0 Then
            Return
        End If
        DBopen(False)
        ' --- BEGIN TRANSACTION ---
        Dim tran As SqlTransaction = CONN.BeginTransaction()
        Try
            Dim query As String = ""

            ' The same checked set is applied to every selected row. For example, two rows with
            ' three workers checked produce six inserts.
            For Each row As DataGridViewRow In DataGrid1.SelectedRows
                Dim currentPronumber As String = row.Cells("Pronumber").Value.ToString()
                Dim currentLocation As String = ""

                ' The stored location is read and written back unchanged; the panel's cmbLocation
                ' text is not used here. ExecuteScalar gives Nothing when no row matches, which
                ' leaves the location empty.
                query = "SELECT Location FROM IN_Container WHERE Pronumber = @Pro"
                ' Each command is given tran, because SqlClient will not run a command on a
                ' connection with a pending local transaction unless the command carries that
                ' transaction.
                Using cmd As New SqlCommand(query, CONN, tran)
                    cmd.Parameters.AddWithValue("@Pro", currentPronumber)
                    Dim locObj = cmd.ExecuteScalar()
                    If locObj IsNot Nothing Then currentLocation = locObj.ToString()
                End Using

                ' Delete-then-insert replaces the assignment list. If no workers are checked, the
                ' container ends with none but is still released below.
                query = "DELETE FROM IN_Unloader WHERE Pronumber = @Pro"
                Using cmd As New SqlCommand(query, CONN, tran)
                    cmd.Parameters.AddWithValue("@Pro", currentPronumber)
                    cmd.ExecuteNonQuery()
                End Using

                For i = 0 To ChkList.Items.Count - 1
                    If ChkList.GetItemChecked(i) Then
                        query = "INSERT INTO IN_Unloader (Worker_Name, Pronumber) VALUES (@Worker, @Pro)"
                        Using cmd As New SqlCommand(query, CONN, tran)
                            cmd.Parameters.AddWithValue("@Worker", ChkList.Items(i).ToString())
                            cmd.Parameters.AddWithValue("@Pro", currentPronumber)
                            cmd.ExecuteNonQuery()
                        End Using
                    End If
                Next

                ' Setting Active = 1 removes the container from the ACTIVE = 0 list that
                ' REFRESH_Data shows.
                query = "UPDATE IN_Container SET Active = 1, Last_Modby = @User, Last_Mod = GETDATE(), Location = @Loc WHERE Pronumber = @Pro"
                Using cmd As New SqlCommand(query, CONN, tran)
                    cmd.Parameters.AddWithValue("@User", User_ID)
                    cmd.Parameters.AddWithValue("@Loc", currentLocation)
                    cmd.Parameters.AddWithValue("@Pro", currentPronumber)
                    cmd.ExecuteNonQuery()
                End Using
            Next

            ' --- COMMIT TRANSACTION ---
            tran.Commit()
            ' Runs only after commit, so a failed update leaves the panel open with its checks
            ' intact.
            Panel1.Visible = False
            REFRESH_Data()
        Catch ex As Exception
            ' --- ROLLBACK ON ERROR ---
            tran.Rollback()
            ' The rollback undoes changes to every selected row, including rows processed before
            ' the failure.
            MsgBox("Update Failed: " & ex.Message)
        Finally
            ' The connection is closed after both commit and rollback.
            If CONN.State = ConnectionState.Open Then CONN.Close()
        End Try
    End Sub
    '==========================================
    ' SEARCH TEXT
    '==========================================
    Private Sub TSTextBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles TSTextBox1.KeyDown
        If e.KeyCode = Keys.Enter Then
            ds.Clear()
            strSQL = "SELECT *, "
            strSQL += "(SELECT STUFF((SELECT ', ' + Worker_Name FROM IN_Unloader WHERE Pronumber = IN_Container.Pronumber FOR XML PATH('')), 1, 2, '')) AS Assigned_Workers "
            ' Exact Pronumber match with no ACTIVE filter, so released containers can also be
            ' found. The row-count label is not updated on this path.
            strSQL += "FROM IN_Container WHERE Pronumber = @Pro ORDER BY RECV_DATE,PRONUMBER "
            Adapter = New SqlDataAdapter(strSQL, CONN)
            Adapter.SelectCommand.Parameters.AddWithValue("@Pro", TSTextBox1.Text)
            Adapter.Fill(ds)
            DataGrid1.DataSource = ds.Tables(0)
        End If

    End Sub

    ''' <summary>
    ''' WithEvents is required for the Handles clause on the ValueChanged handler below.
    ''' </summary>
    Private WithEvents HostedDateTimePicker As New DateTimePicker()

    Private Sub HostedDateTimePicker_ValueChanged(sender As Object, e As EventArgs) Handles HostedDateTimePicker.ValueChanged
        ds.Clear()
        ' A year-month-day string keeps the SQL literal in an unambiguous order, whatever the
        ' picker's display format.
        Dim d As String = HostedDateTimePicker.Value.ToString("yyyy-MM-dd")
        strSQL = "SELECT *, "
        strSQL += "(SELECT STUFF((SELECT ', ' + Worker_Name FROM IN_Unloader WHERE Pronumber = IN_Container.Pronumber FOR XML PATH('')), 1, 2, '')) AS Assigned_Workers "
        ' CAST to DATE drops the time part, so every container received at any time on that
        ' calendar day matches. Active and released rows are both included.
        strSQL += "FROM IN_Container WHERE CAST(RECV_DATE AS DATE) = '" & d & "' ORDER BY RECV_DATE,PRONUMBER "
        Adapter = New SqlDataAdapter(strSQL, CONN)
        Adapter.Fill(ds)
        DataGrid1.DataSource = ds.Tables(0)

        TSSLabel1.Text = DataGrid1.Rows.Count.ToString()
    End Sub


    '==========================================
    ' SEARCH VALUE 
    '==========================================

    Private Sub SEARCHToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SEARCHToolStripMenuItem.Click
        ' ValueChanged fires only when the date changes, so this reruns the filter for the date
        ' already shown.
        HostedDateTimePicker_ValueChanged(HostedDateTimePicker, EventArgs.Empty)
    End Sub

    '==========================================
    ' REPORT
    '==========================================
    Private Sub REPORTToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles REPORTToolStripMenuItem.Click
        ' Report_Name is set before the report form is shown.
        Report_Name = "CNTR_Unloader"
        frmReport.Show()
    End Sub
    '==========================================
    ' IMPORT FROM INBOUND
    '==========================================
    Private Sub IMPORTToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles IMPORTToolStripMenuItem.Click
        Try
            DBopen(False)
            ' Flags an Inbound row as a container when its first four characters are letters. For
            ' example, "ABCD123" gives 1 and "AB12345" gives 0. The statement recomputes every row
            ' on each import.
            Using cmdFlagUpdate As New SqlCommand("UPDATE Inbound SET ISCONTAINER = CASE WHEN Carrier_no LIKE '[a-zA-Z][a-zA-Z][a-zA-Z][a-zA-Z]%' THEN 1 ELSE 0 END", CONN)
                cmdFlagUpdate.ExecuteNonQuery()
            End Using
            strSQL = "INSERT INTO IN_Container (PRONUMBER, OWNER, CARRIER, PONUMBER, PALLETS, CARRIER_NO) "
            strSQL += "SELECT s.PRONUMBER, s.OWNER, s.CARRIER, s.PONUMBER, s.PALLETS, s.CARRIER_NO "
            strSQL += "FROM Inbound AS s "
            ' The LEFT JOIN with t.PRONUMBER IS NULL keeps only Pronumbers not yet in
            ' IN_Container, so running the import again adds no duplicates.
            strSQL += "LEFT OUTER JOIN IN_Container AS t ON s.PRONUMBER = t.PRONUMBER "
            strSQL += "WHERE (t.PRONUMBER IS NULL) AND (s.ISContainer = 1) AND (s.PALLETS > 0 ) "
            Using cmdInbound As New SqlCommand(strSQL, CONN)
                cmdInbound.ExecuteNonQuery()
            End Using

            ' Fills RECV_DATE only where it is still NULL. The subquery must return at most one
            ' Inbound row per Pronumber or the statement fails.
            strSQL = "UPDATE IN_Container SET RECV_DATE = "
            strSQL += "(SELECT RECV_DATE "
            strSQL += "FROM Inbound WHERE Inbound.PRONUMBER = IN_Container.PRONUMBER) "
            strSQL += "WHERE IN_Container.RECV_DATE IS NULL "
            Using cmdRecvDateUpdate As New SqlCommand(strSQL, CONN)
                Dim recvDateChanges As Integer = cmdRecvDateUpdate.ExecuteNonQuery()
                ' Appends the number of rows that received a date to the status label.
                TSSLabel1.Text = TSSLabel1.Text & " / " & recvDateChanges & " UPDATE LOCATION "
            End Using
            ' Lets the label repaint before the location query runs.
            Application.DoEvents()

            ' Takes the location from the INVENTORY row with the highest ID for that Pronumber.
            ' ISNULL turns "no inventory row" into an empty string, so such containers are retried
            ' on later imports.
            strSQL = "UPDATE IN_Container SET Location = ISNULL((SELECT TOP 1 Location FROM INVENTORY WHERE INVENTORY.Receive_ID = In_Container.Pronumber ORDER BY ID DESC),'') WHERE RECV_DATE > @DateLimit AND Active = 0 AND (Location IS NULL OR Location = '')"
            Using cmdLocation As New SqlCommand(strSQL, CONN)
                ' Limits the location lookup to containers received within the last year of the
                ' current clock.
                cmdLocation.Parameters.AddWithValue("@DateLimit", DateTime.Now.AddYears(-1))
                cmdLocation.ExecuteNonQuery()
            End Using
            TSSLabel1.Text = "IMPORT DONE!!"
            REFRESH_Data()
        Catch ex As Exception
            MsgBox("Import Error: " & ex.Message)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Both Nothing and DBNull become an empty string, so callers can store the result without
    ''' further checks.
    ''' </summary>
    Private Function GetSafeString(val As Object) As String
        If val Is Nothing OrElse IsDBNull(val) Then Return ""
        Return val.ToString()
    End Function

    ''' <summary>
    ''' When attached to a SqlBulkCopy's SqlRowsCopied event, shows the running count of copied rows
    ''' in the status label.
    ''' </summary>
    Private Sub OnSqlRowsCopied(sender As Object, args As SqlRowsCopiedEventArgs)
        TSSLabel1.Text = "Copied " & args.RowsCopied
    End Sub

    '==========================================
    ' DELETE SELECTED ROW  
    '==========================================
    Private Sub DELETEToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DELETEToolStripMenuItem.Click
        DBopen(False)
        ' Button2 makes No the default, so pressing Enter does not delete.
        Dim i As Integer = MessageBox.Show("Are you sure you want to delete ? ", " DELETE", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)
        If i = vbYes Then
            ' Only the first selected row is deleted, even when several are selected.
            lblPronumber.Text = DataGrid1.SelectedRows(0).Cells("PRONUMBER").Value.ToString
            ' Removes only the IN_Container row; this statement leaves that Pronumber's
            ' IN_Unloader rows in place.
            strSQL = "DELETE FROM IN_Container WHERE Pronumber = @Pro "
            Dim cmd As SqlCommand = New SqlCommand(strSQL, CONN)
            cmd.Parameters.AddWithValue("@Pro", lblPronumber.Text)
            cmd.ExecuteNonQuery()
            REFRESH_Data()
        End If
    End Sub
    '==========================================
    ' CHART VISIBILITY
    '==========================================
    Private Sub CHARTToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CHARTToolStripMenuItem.Click
        Panel2.Visible = True
    End Sub
    '==========================================
    ' CHART
    '==========================================
    Private Sub btnShow_Click(sender As Object, e As EventArgs) Handles btnShow.Click
        Try
            strSQL = "SELECT A.Worker_Name, Count(*) AS Count FROM IN_Unloader AS A "
            strSQL += "INNER JOIN IN_Container AS B On A.Pronumber = B.Pronumber "
            ' The range runs from midnight of the first date up to, but not including, the day
            ' after the second date, so both end days are counted in full. Choosing the same date
            ' twice covers that whole day.
            strSQL += "WHERE (B.RECV_DATE >= '" & DTPicker1.Text & "') AND "
            strSQL += "(B.RECV_DATE < DATEADD(DAY, 1, '" & DTPicker2.Text & "'))  GROUP BY A.Worker_NAME ORDER BY Count DESC"

            Dim da As New SqlDataAdapter(strSQL, CONN)
            ' This local ds shadows the form's field, so drawing the chart leaves the grid's data
            ' alone.
            Dim ds As New DataSet()
            da.Fill(ds)

            ' Clearing before the empty check means a period with no rows also removes the bars
            ' from the previous query.
            Chart1.Series.Clear()
            Chart1.Titles.Clear()
            Chart1.BackColor = Color.White
            Chart1.BorderlineColor = Color.Transparent

            If ds.Tables(0).Rows.Count = 0 Then
                Dim noDataTitle As New Title()
                noDataTitle.Text = "No record found for the selected period."
                noDataTitle.Font = New Font("Segoe UI Semibold", 13, FontStyle.Bold)
                noDataTitle.ForeColor = Color.FromArgb(231, 76, 60)
                Chart1.Titles.Add(noDataTitle)
                Return
            End If

            Dim mainTitle As New Title()
            mainTitle.Text = "Worker Statistics (Container Unload Count)"
            mainTitle.Font = New Font("Segoe UI Semibold", 14, FontStyle.Bold)
            mainTitle.ForeColor = Color.FromArgb(43, 60, 80)
            mainTitle.Alignment = ContentAlignment.TopCenter
            Chart1.Titles.Add(mainTitle)

            Dim dateTitle As New Title()
            dateTitle.Text = "Period: " & DTPicker1.Text & " ~ " & DTPicker2.Text
            dateTitle.Font = New Font("Segoe UI", 9.5, FontStyle.Regular)
            dateTitle.ForeColor = Color.FromArgb(120, 120, 120)
            dateTitle.Alignment = ContentAlignment.TopCenter
            Chart1.Titles.Add(dateTitle)

            Dim area As ChartArea = Chart1.ChartAreas("ChartArea1")
            area.BackColor = Color.White
            area.ShadowColor = Color.Transparent
            area.Area3DStyle.Enable3D = False

            area.AxisX.Title = "WORKER NAME"
            area.AxisX.TitleFont = New Font("Segoe UI Semibold", 9.5, FontStyle.Bold)
            area.AxisX.TitleForeColor = Color.FromArgb(120, 120, 120)
            area.AxisX.LabelStyle.Font = New Font("Segoe UI", 9.5)
            area.AxisX.LabelStyle.ForeColor = Color.FromArgb(64, 73, 85)
            area.AxisX.MajorGrid.Enabled = False
            area.AxisX.LineColor = Color.FromArgb(218, 224, 233)
            area.AxisX.MajorTickMark.LineColor = Color.FromArgb(218, 224, 233)
            area.AxisX.Interval = 1
            ' A Bar chart draws its first point at the bottom, so reversing the axis puts the
            ' highest count, first in the query order, at the top.
            area.AxisX.IsReversed = True

            area.AxisY.Title = "COUNT"
            area.AxisY.TitleFont = New Font("Segoe UI Semibold", 9.5, FontStyle.Bold)
            area.AxisY.TitleForeColor = Color.FromArgb(120, 120, 120)
            area.AxisY.LabelStyle.Font = New Font("Segoe UI", 9.5)
            area.AxisY.LabelStyle.ForeColor = Color.FromArgb(64, 73, 85)
            area.AxisY.MajorGrid.LineColor = Color.FromArgb(235, 238, 242)
            area.AxisY.MajorGrid.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dash
            area.AxisY.LineColor = Color.FromArgb(218, 224, 233)
            area.AxisY.MajorTickMark.LineColor = Color.FromArgb(218, 224, 233)

            Dim maxVal As Integer = 0
            For Each row As DataRow In ds.Tables(0).Rows
                Dim v As Integer = Convert.ToInt32(row("Count"))
                If v > maxVal Then maxVal = v
            Next
            If maxVal > 0 Then
                ' Adds about 15% headroom for the outside labels. For example, a top count of 20
                ' gives a maximum of 23, and 7 gives 8.05, rounded up to 9.
                area.AxisY.Maximum = Math.Ceiling(maxVal * 1.15)
            Else
                area.AxisY.Maximum = 10
            End If
            area.AxisY.Minimum = 0

            Dim workSeries As New Series()
            workSeries.Name = "WorkCount"
            workSeries.ChartArea = "ChartArea1"
            workSeries.ChartType = DataVisualization.Charting.SeriesChartType.Bar
            workSeries.Palette = ChartColorPalette.None
            workSeries.BorderColor = Color.White
            workSeries.BorderWidth = 1
            ' Bars take 65% of each category slot, which leaves gaps between workers.
            workSeries("PointWidth") = "0.65"

            workSeries.IsValueShownAsLabel = True
            ' #VALY and #VALX are chart keywords that are replaced with each point's count and
            ' worker name.
            workSeries.Label = "#VALY"
            workSeries.Font = New Font("Segoe UI Semibold", 9.5, FontStyle.Bold)
            workSeries.LabelForeColor = Color.FromArgb(64, 73, 85)
            workSeries("BarLabelStyle") = "Outside"
            workSeries.SmartLabelStyle.Enabled = True
            workSeries.ToolTip = "Worker: #VALX" & vbCrLf & "Total Unloaded: #VALY Containers"

            Chart1.Series.Add(workSeries)
            ' The series must be added before DataBind so that binding creates its points from the
            ' Worker_Name and Count columns.
            Chart1.DataSource = ds.Tables(0)
            workSeries.XValueMember = "Worker_Name"
            workSeries.YValueMembers = "Count"
            Chart1.DataBind()

            ' 1위 골드, 2위 그린, 3위 블루, 나머지 회색
            For idx As Integer = 0 To workSeries.Points.Count - 1
                ' The index follows the query's Count DESC order, so the first three points are
                ' the three highest counts; ties are ranked in whatever order the server returns
                ' them.
                Dim pt As DataPoint = workSeries.Points(idx)
                pt.BackGradientStyle = DataVisualization.Charting.GradientStyle.LeftRight
                pt.BorderColor = Color.White
                pt.BorderWidth = 1
                If idx = 0 Then
                    pt.Color = Color.FromArgb(243, 156, 18)
                    pt.BackSecondaryColor = Color.FromArgb(241, 196, 15)
                    pt.LabelForeColor = Color.FromArgb(211, 84, 0)
                ElseIf idx = 1 Then
                    pt.Color = Color.FromArgb(39, 174, 96)
                    pt.BackSecondaryColor = Color.FromArgb(46, 204, 113)
                    pt.LabelForeColor = Color.FromArgb(30, 130, 76)
                ElseIf idx = 2 Then
                    pt.Color = Color.FromArgb(41, 128, 185)
                    pt.BackSecondaryColor = Color.FromArgb(52, 152, 219)
                    pt.LabelForeColor = Color.FromArgb(41, 128, 185)
                Else
                    pt.Color = Color.FromArgb(140, 155, 170)
                    pt.BackSecondaryColor = Color.FromArgb(180, 195, 210)
                    pt.LabelForeColor = Color.FromArgb(100, 115, 130)
                End If
            Next

            ' With a single series, a legend would add no information.
            If Chart1.Legends.Count > 0 Then
                Chart1.Legends(0).Enabled = False
            End If

        Catch ex As Exception
            MsgBox("Error loading chart: " & ex.Message)
        End Try
    End Sub

    '==========================================
    ' CLOSE CHART
    '==========================================
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Panel2.Visible = False
    End Sub

    '==========================================
    ' PART TIME UPDATE
    '==========================================
    Private Sub PARTTIMEToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PARTTIMEToolStripMenuItem.Click
        DBopen(False)
        Dim reccnt As Integer = 0
        ' The prompt counts rows in the Selected state; confirming with none selected does
        ' nothing.
        Dim listResult As DialogResult = MessageBox.Show("ARE YOU SURE YOU WANT TO UPDATE " & DataGrid1.Rows.GetRowCount(DataGridViewElementStates.Selected) & " DATA?", "GROUP UPDATE", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)

        If listResult = DialogResult.Yes Then
            For Each row As DataGridViewRow In DataGrid1.SelectedRows
                reccnt += 1
            Next
            ' Sized from the first count; with zero rows, reccnt - 1 is -1, which makes an empty
            ' array and skips the loop below.
            Dim Pronumber(reccnt - 1) As Object
            reccnt = 0
            For Each row As DataGridViewRow In DataGrid1.SelectedRows
                ' CInt requires each Pronumber to be numeric, because the values are later placed
                ' unquoted into the SQL text.
                Dim IDX As Integer = CInt(row.Cells("Pronumber").Value)
                Pronumber(reccnt) = IDX
                reccnt += 1
            Next

            Dim Location As String = ""
            For Each arrayValue In Pronumber
                Dim cPnum = CStr(arrayValue)
                DBopen(False) ' RE-OPEN CONNECTION
                Dim locCmd As SqlCommand = New SqlCommand("SELECT Location FROM IN_Container WHERE Pronumber = " & cPnum & "", CONN)
                ' No matching row or a NULL location leaves Location as an empty string, which is
                ' written below.
                Location = GetSafeString(locCmd.ExecuteScalar())

                ' DELETE ORIGINAL WORKERS
                strSQL = "DELETE FROM IN_Unloader WHERE Pronumber = " & cPnum & ""
                ' No transaction is used here, so each container's delete, insert and update
                ' commit separately, and an error partway leaves earlier containers already
                ' changed.
                Dim cmd As SqlCommand = New SqlCommand(strSQL, CONN)
                cmd.ExecuteNonQuery()

                ' ADD PART TIME ENTRY
                strSQL = "INSERT INTO IN_Unloader (Worker_Name, Pronumber) "
                ' Every selected container is given the single worker 'PART TIME' in place of its
                ' earlier list.
                strSQL += "VALUES ('PART TIME' , " & cPnum & ") "
                cmd = New SqlCommand(strSQL, CONN)
                reccnt += cmd.ExecuteNonQuery()

                ' RELEASE THE CONTAINER
                strSQL = "UPDATE IN_Container SET Active = 1, Last_Modby = @User, Last_Mod = GETDATE(), Location = @Loc  "
                strSQL += " WHERE Pronumber = " & cPnum & " "
                cmd = New SqlCommand(strSQL, CONN)
                ' Last_Modby gets Username here, while btnUpdate_Click writes User_ID.
                cmd.Parameters.AddWithValue("@User", If(Username, ""))
                cmd.Parameters.AddWithValue("@Loc", If(Location, ""))
                cmd.ExecuteNonQuery()
                ' One log entry is written per container, after its release.
                User_Log(cPnum & " GROUP UPDATED")

            Next
            Panel1.Visible = False
            ' The released containers have Active = 1, so the refresh drops them from the grid.
            REFRESH_Data()
        End If
    End Sub
End Class
