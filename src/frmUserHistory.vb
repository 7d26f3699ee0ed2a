' Shows a user activity history from the User_History table in a grid, with a date range, an
' optional text filter on one column or on all of them, and pages of 200 rows. Every new search
' clears the form's dataset and resets the page offset. Load More adds the next page to the same
' table. The grid can also be switched to two other views: table storage sizes and the latest
' User_Log rows. Those views are loaded into a second dataset, so the paged history stays in ds
' and a new search shows it again. Other menu actions export the grid to CSV or delete history
' rows older than twelve months.
Imports System.IO
Imports System.Data.SqlClient

Public Class frmUserHistory
    ''' <summary>
    ''' Holds the paged history. Table 0 is the grid's source after each search.
    ''' </summary>
    Dim ds As DataSet = New DataSet
    ''' <summary>
    ''' Holds the result of the table-size or user-log query. It is cleared before each fill, so
    ''' Tables(0) is always the latest query.
    ''' </summary>
    Dim ds2 As DataSet = New DataSet
    Dim strSQL As String
    ''' <summary>
    ''' Number of history rows already fetched for the current search. It is passed as the SQL
    ''' OFFSET for the next page.
    ''' </summary>
    Private CurrentOffset As Integer = 0
    Private Const PageSize As Integer = 200

    Private Sub frmUserLog_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' 모든 DatePicker 컨트롤을 찾아서 형식을 자동으로 설정합니다.
        ApplyCustomFormatToAllDatePickers(Me, "yyyy-MM-dd")

        DBopen(False)

        ' 검색 필드 콤보박스 세팅
        LoadSearchOptions()

        ' 기본 검색 설정
        dtpEnd.Value = Date.Now
        dtpStart.Value = Date.Now.AddDays(-7)
        PerformSearch(True)

        ' The user log menu item is shown for every Username except the one tested here.
        If Not Username = "AB.C" Then
            USERLOGToolStripMenuItem.Visible = True
        End If

    End Sub

    Private Sub LoadSearchOptions()
        cmbSearchField.Items.Clear()
        cmbSearchField.Items.Add("All")
        cmbSearchField.Items.Add("User_ID")
        cmbSearchField.Items.Add("User_Name")
        cmbSearchField.Items.Add("Station")
        cmbSearchField.Items.Add("Inventory_ID")
        cmbSearchField.Items.Add("Module")
        cmbSearchField.Items.Add("Action")
        cmbSearchField.Items.Add("Receive_ID")
        cmbSearchField.Items.Add("Ship_ID")
        cmbSearchField.SelectedIndex = 0
    End Sub

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        PerformSearch(True)
    End Sub

    Private Sub btnReset_Click(sender As Object, e As EventArgs) Handles btnReset.Click
        txtSearch.Text = ""
        cmbSearchField.SelectedIndex = 0
        dtpEnd.Value = Date.Now
        dtpStart.Value = Date.Now.AddDays(-7)
        PerformSearch(True)
    End Sub

    Private Sub txtSearch_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSearch.KeyDown
        If e.KeyCode = Keys.Enter Then
            PerformSearch(True)
            e.Handled = True : e.SuppressKeyPress = True
        End If
    End Sub

    Private Sub btnLoadMore_Click(sender As Object, e As EventArgs) Handles btnLoadMore.Click
        PerformSearch(False)
    End Sub
    ''' <summary>
    ''' Builds a parameterized query from the date range and filter, then fetches one page ordered
    ''' newest first. With isNewSearch it starts at offset 0 and replaces the table. Otherwise it
    ''' adds the next page to the rows already loaded.
    ''' </summary>
    Private Sub PerformSearch(Optional ByVal isNewSearch As Boolean = False)
        If isNewSearch Then
            CurrentOffset = 0
            ds.Clear()
        End If

        Dim searchTerm As String = txtSearch.Text.Trim()
        ' SelectedItem is always set, because LoadSearchOptions selects index 0 and Reset restores
        ' it.
        Dim searchField As String = cmbSearchField.SelectedItem.ToString()

        ' 전체 로그 테이블 조회
        strSQL = "SELECT User_ID, User_Name, Station, Inventory_ID, Module, Action, Receive_ID, Ship_ID, Date " &
             "FROM User_History WHERE Date BETWEEN @StartDate AND @EndDate "

        If Not String.IsNullOrEmpty(searchTerm) Then
            If searchField = "All" Then
                strSQL &= "AND (User_ID LIKE @Search OR User_Name LIKE @Search OR Station LIKE @Search OR " &
                      "Inventory_ID LIKE @Search OR Module LIKE @Search OR Action LIKE @Search OR " &
                      "Receive_ID LIKE @Search OR Ship_ID LIKE @Search) "
            Else
                ' The column name comes from the fixed combo list and is written into the SQL
                ' text. The search term itself is always bound through @Search.
                strSQL &= "AND (" & searchField & " LIKE @Search) "
            End If
        End If

        ' OFFSET/FETCH needs the ORDER BY. Date DESC keeps page boundaries stable between Load
        ' More calls, as long as no new rows arrive in the meantime.
        strSQL &= "ORDER BY Date DESC OFFSET @Offset ROWS FETCH NEXT @PageSize ROWS ONLY"

        Using cmd As New SqlCommand(strSQL, CONN)
            cmd.Parameters.AddWithValue("@StartDate", dtpStart.Value.Date)
            ' Extends the end day to its last second. For example, picking day D for both pickers
            ' covers D 00:00:00 through D 23:59:59.
            cmd.Parameters.AddWithValue("@EndDate", dtpEnd.Value.Date.AddDays(1).AddSeconds(-1))
            cmd.Parameters.AddWithValue("@Offset", CurrentOffset)
            cmd.Parameters.AddWithValue("@PageSize", PageSize)

            If Not String.IsNullOrEmpty(searchTerm) Then
                ' Wraps the term in wildcards for a contains match. For example, "ab" becomes
                ' "%ab%".
                cmd.Parameters.AddWithValue("@Search", "%" & searchTerm & "%")
            End If

            Dim adapter As New SqlDataAdapter(cmd)
            Dim dt As New DataTable()
            adapter.Fill(dt)

            If isNewSearch Then
                ds.Tables.Clear()
                ds.Tables.Add(dt)
            Else
                If ds.Tables.Count > 0 Then
                    ' The table has no primary key, so Merge just appends the new page's rows
                    ' after the existing ones.
                    ds.Tables(0).Merge(dt)
                Else
                    ds.Tables.Add(dt)
                End If
            End If

            ' Advances by the rows actually returned. For example, two full pages give an offset
            ' of 400.
            CurrentOffset += dt.Rows.Count
            ' Load More stays enabled only after a full page of 200. A result of 150 rows disables
            ' it. If the total is an exact multiple of 200, one extra click returns zero rows and
            ' then disables it.
            btnLoadMore.Enabled = (dt.Rows.Count = PageSize)
        End Using

        ' Rebinding here also switches the grid back from the size or user-log view to the
        ' history.
        DataGridView1.DataSource = ds.Tables(0)
        DataGridView1.AutoResizeColumns()

        ' 가독성을 위한 행 색상 교대 설정 (옵션)
        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.LightGray

        ' 스크롤 핸들링: 마지막 행으로 이동
        If ds.Tables(0).Rows.Count > 0 Then
            ' Scrolls to the bottom, so after Load More the newly appended, older rows are in
            ' view.
            DataGridView1.FirstDisplayedScrollingRowIndex = DataGridView1.RowCount - 1
        End If

    End Sub

    ''' <summary>
    ''' Writes whatever the grid currently shows, which may be the history, the sizes or the user
    ''' log. Headers are taken from the columns, and commas inside values are replaced with spaces
    ''' so each field stays one CSV column.
    ''' </summary>
    Private Sub btnExport_Click(sender As Object, e As EventArgs) Handles btnExport.Click
        If DataGridView1.Rows.Count = 0 Then
            MsgBox("No data to export.", vbInformation)
            Exit Sub
        End If

        Dim sfd As New SaveFileDialog()
        sfd.Filter = "CSV File|*.csv"
        sfd.FileName = "UserHistory_" & DateTime.Now.ToString("yyyyMMdd_HHmmss") & ".csv"

        If sfd.ShowDialog() = DialogResult.OK Then
            Try
                Using sw As New StreamWriter(sfd.FileName)
                    ' 헤더
                    Dim headers As New List(Of String)
                    For Each col As DataGridViewColumn In DataGridView1.Columns
                        headers.Add(col.HeaderText)
                    Next
                    sw.WriteLine(String.Join(",", headers))

                    ' 데이터
                    For Each row As DataGridViewRow In DataGridView1.Rows
                        Dim rowData As New List(Of String)
                        For Each cell As DataGridViewCell In row.Cells
                            ' 콤마 문제를 피하기 위해 공백으로 변환 또는 따옴표 처리 필요하지만 여기서는 공백으로 대체
                            Dim text As String = If(cell.Value Is Nothing, "", cell.Value.ToString().Replace(",", " "))
                            rowData.Add(text)
                        Next
                        sw.WriteLine(String.Join(",", rowData))
                    Next
                End Using
                MsgBox("Export Successful!", vbInformation)
                ' Opens the saved file with the program associated with .csv.
                Process.Start(sfd.FileName)
            Catch ex As Exception
                MsgBox("Export Failed: " & ex.Message, vbCritical)
            End Try
        End If
    End Sub

    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' The table-size and user-log views have no log details to show.
        If e.RowIndex < 0 OrElse Not DataGridView1.Columns.Contains("Module") Then Exit Sub

        ' A DBNull cell turns into an empty string through ToString. Each named column must exist,
        ' which the Module check above only partly ensures.
        Dim row As DataGridViewRow = DataGridView1.Rows(e.RowIndex)
        Dim msg As String = ""

        ' 날짜 및 시간 추가
        msg &= "Date: " & row.Cells("Date").Value.ToString() & vbCrLf

        msg &= "User: " & row.Cells("User_Name").Value.ToString() & " (" & row.Cells("User_ID").Value.ToString() & ")" & vbCrLf
        msg &= "Action: " & row.Cells("Action").Value.ToString() & vbCrLf & vbCrLf
        msg &= "Details:" & vbCrLf
        msg &= "Module: " & row.Cells("Module").Value.ToString() & vbCrLf
        msg &= "Station: " & row.Cells("Station").Value.ToString() & vbCrLf
        ' 기타 ID가 있다면 추가 표시
        msg &= "Inventory ID: " & row.Cells("Inventory_ID").Value.ToString() & vbCrLf
        msg &= "Receive ID: " & row.Cells("Receive_ID").Value.ToString() & vbCrLf
        msg &= "Ship ID: " & row.Cells("Ship_ID").Value.ToString()
        MsgBox(msg, vbInformation, "Log Details")
    End Sub

    Private Sub REMOVEOLDDATAToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles REMOVEOLDDATAToolStripMenuItem.Click
        If MsgBox("12개월 이전 데이터를 삭제하시겠습니까?", vbYesNo) = vbNo Then Exit Sub

        ' The cutoff is based on the database server's clock, not the client's. Rows exactly
        ' twelve months old are deleted as well.
        strSQL = "DELETE FROM User_History WHERE Date <= DATEADD(month, -12, GETDATE())"

        Using cmd As New SqlCommand(strSQL, CONN)
            Try
                ' ExecuteNonQuery needs an open connection, unlike the adapter fills elsewhere,
                ' which open a closed connection themselves.
                If CONN.State <> ConnectionState.Open Then CONN.Open()
                Dim affected As Integer = cmd.ExecuteNonQuery()
                MsgBox(affected.ToString() & " DATA REMOVED")
            Catch ex As Exception
                MsgBox("Error removing data: " & ex.Message)
            End Try
        End Using

        ' Reloads the first page so the grid no longer shows deleted rows.
        PerformSearch(True)
    End Sub

    Private Sub LOADDATABASESIZEToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LOADDATABASESIZEToolStripMenuItem.Click
        ' Sums allocated pages for each user table, index and row count from the catalog views.
        ' Pages are 8 KB, so 256 pages gives 2048 KB, which is 2.00 MB.
        strSQL = "SELECT " &
             "t.name AS TableName, " &
             "s.name AS SchemaName, " &
             "p.rows, " &
             "SUM(a.total_pages) * 8 AS TotalSpaceKB, " &
             "CAST(ROUND(((SUM(a.total_pages) * 8) / 1024.00), 2) AS NUMERIC(36, 2)) AS TotalSpaceMB " &
             "FROM " &
             "sys.tables t " &
             "INNER JOIN " &
             "sys.indexes i ON t.object_id = i.object_id " &
             "INNER JOIN " &
             "sys.partitions p ON i.object_id = p.object_id AND i.index_id = p.index_id " &
             "INNER JOIN " &
             "sys.allocation_units a ON p.partition_id = a.container_id " &
             "LEFT OUTER JOIN " &
             "sys.schemas s ON t.schema_id = s.schema_id " &
             "WHERE " &
             "t.name NOT LIKE 'dt%' " &
             "AND t.is_ms_shipped = 0 " &
             "AND i.object_id > 255  " &
             "GROUP BY " &
             "t.name, s.name, p.rows " &
             "ORDER BY " &
             "TotalSpaceMB DESC"

        ' Clears old tables so Fill puts the new result in Tables(0) instead of adding a second
        ' table.
        ds2.Tables.Clear()
        Using adapter As New SqlDataAdapter(strSQL, CONN)
            adapter.Fill(ds2)
            DataGridView1.DataSource = ds2.Tables(0)
        End Using
    End Sub

    Private Sub USERLOGToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles USERLOGToolStripMenuItem.Click
        ' Reads the 1000 newest User_Log rows by ID. The table is named with its database, so the
        ' query depends on that database existing on the server.
        strSQL = "SELECT TOP (1000) [ID]
,[User_ID]
,[User_Name]
,[Barcode]
,[Action]
,[Date]
,[Station] FROM [TORTEVAN].[dbo].[User_Log] ORDER BY [ID] DESC"
        ds2.Tables.Clear()
        Using adapter As New SqlDataAdapter(strSQL, CONN)
            adapter.Fill(ds2)
            DataGridView1.DataSource = ds2.Tables(0)
        End Using

    End Sub
End Class
