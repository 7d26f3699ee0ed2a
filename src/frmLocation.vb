Imports System.ComponentModel
Imports System.Data.SqlClient

''' <summary>
''' Lists pending location entries (ZENMEZO_Check = 1), applies them to Inventory in a four-stage
''' background run and offers per-row manual actions. Cell indexes follow the pending query's column
''' order: 0 Loc_ID, 1 Lot_No, 2 Lot_Ext, 4 Item_Name, 5 Qty, 6 Current_Qty, 7 Location, 8 Aisle, 9
''' Bay, 10 Old_Location, 13 ZENMEZO_Check, 14 Barcode, 15 Diff_Ext.
''' </summary>
Public Class frmLocation
    Dim adapter As SqlDataAdapter
    Dim adapter2 As SqlDataAdapter
    Dim cmdBuilder As SqlCommandBuilder
    Dim ds As New DataSet
    Dim ds2 As New DataSet()
    Dim changes As DataSet
    ''' <summary>
    ''' RowNumber is the row last right-clicked. HISTORY and SET DIFF EXT act on this one row; the
    ''' other context actions act on every selected row.
    ''' </summary>
    Dim RowNumber As Integer

    Private Sub frmLocation_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Only cancel async work if actually running
            If BGW1.IsBusy Then BGW1.CancelAsync()

            cmdBuilder = New SqlCommandBuilder(adapter)
            ' GetChanges returns Nothing when the rows are as filled, so the prompt appears only
            ' after in-memory edits. Nothing here writes them to the database, so Yes closes
            ' without saving them.
            changes = ds.GetChanges()

            If Not changes Is Nothing Then
                If MessageBox.Show("Data Changed. Are you sure to exit?", "Exit", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    e.Cancel = False
                Else
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            LogError("frmLocation_FormClosing", ex)
        End Try
    End Sub

    Private Sub frmLocation_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            MenuStrip1.AllowMerge = False
            ApplyCustomFormatToAllDatePickers(Me, "yyyy-MM-dd")
            ' Duplicates are removed and Aisle and Bay derived before the first refresh, so the
            ' grid shows the cleaned data.
            Location_Table()
            REFRESHToolStripMenuItem_Click(sender, e)

            ' async to SQL and un-block the UI 
            Dim Lisg = New List(Of Dictionary(Of String, String))()
            LogManager.SendDuplicateDataAsync(Lisg)

        Catch ex As Exception
            MsgBox("Load Error: " & ex.Message)
            LogError("frmLocation_Load", ex)
        End Try
    End Sub

    Private Sub Location_Table()
        Try
            DBopen(False)

            ' =========================================================================
            ' 1. BACKUP: Send Duplicates to LogManager
            ' =========================================================================
            Dim dtDuplicates As New DataTable()
            ' Keeps the lowest Loc_ID of each pending Barcode + New_Location pair; every later one
            ' (RowNum > 1) counts as a duplicate. Example: pending Loc_IDs 40, 41 and 57 for the
            ' same pallet and target give 41 and 57.
            Dim sqlFetchDup As String = "SELECT [Loc_ID], [Barcode], [New_Location], [Date] FROM (SELECT *, " &
                                        "ROW_NUMBER() OVER (PARTITION BY [Barcode], [New_Location] ORDER BY [Loc_ID]) AS RowNum " &
                                        "      FROM [TORTEVAN].[dbo].[Location] WHERE [ZENMEZO_CHECK] = 1) AS T WHERE RowNum > 1"

            Using cmd As New SqlCommand(sqlFetchDup, CONN)
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dtDuplicates)
                End Using
            End Using

            If dtDuplicates.Rows.Count > 0 Then
                ' Convert DataTable to List of Dictionaries for LogManager
                Dim listData As New List(Of Dictionary(Of String, String))()
                For Each dr As DataRow In dtDuplicates.Rows
                    Dim row As New Dictionary(Of String, String)
                    row.Add("Loc_ID", dr("Loc_ID").ToString())
                    row.Add("Barcode", dr("Barcode").ToString())
                    row.Add("New_Location", dr("New_Location").ToString())

                    ' Handle Date formatting
                    Dim dateStr As String = ""
                    If Not IsDBNull(dr("Date")) Then dateStr = Convert.ToDateTime(dr("Date")).ToString("yyyy-MM-dd HH:mm:ss")
                    row.Add("Date", dateStr)

                    listData.Add(row)
                Next

                ' Send Log to LogManager / ActivityLogger
                LogManager.SendDuplicateDataAsync(listData)
                ' =========================================================================
                ' 2. CLEANUP: Delete ONLY the Duplicates (RowNum > 1)
                ' =========================================================================
                Dim sqlDeleteDup As String =
                    "DELETE FROM [TORTEVAN].[dbo].[Location] " &
                    "WHERE Loc_ID IN (" &
                    "SELECT [Loc_ID] FROM (SELECT [Loc_ID], " &
                    "ROW_NUMBER() OVER (PARTITION BY [Barcode], [New_Location] ORDER BY [Loc_ID]) AS RowNum " &
                    "FROM [TORTEVAN].[dbo].[Location] WHERE [ZENMEZO_CHECK] = 1) AS T WHERE RowNum > 1)"

                ' The delete uses the same ROW_NUMBER rule as the fetch above and is not part of
                ' the transaction below. If an aisle or bay update fails and rolls back, the
                ' duplicates stay deleted.
                Using cmd As New SqlCommand(sqlDeleteDup, CONN)
                    cmd.ExecuteNonQuery()
                End Using
            End If

            ' Start transaction for all updates for faster one time commit
            Using transaction As SqlClient.SqlTransaction = CONN.BeginTransaction()
                ' Aisle and Bay come from New_Location. When its second character is numeric,
                ' Aisle is the first 3 characters and Bay the next 4: "D120034" gives "D12" and
                ' "0034". Otherwise Aisle is 2 characters, and Bay is 4 characters for a
                ' 6-character location or 3 otherwise: "AB1234" gives "AB"/"1234", and "AB123"
                ' gives "AB"/"123". Locations ending in CENTRE are left alone.
                Try
                    ' Update Aisle
                    ExecuteNonQueryWithTransaction(
                        "UPDATE LOCATION SET Aisle = CASE ISNUMERIC(SUBSTRING(New_Location,2,1)) " &
                        "WHEN 1 THEN SUBSTRING(New_Location,1,3) ELSE SUBSTRING(NEW_LOCATION,1,2) END " &
                        "WHERE ZENMEZO_Check = 1 AND New_Location NOT LIKE '%CENTRE'",
                        transaction)

                    ' Update Bay
                    ExecuteNonQueryWithTransaction(
                        "UPDATE LOCATION SET Bay = CASE ISNUMERIC(SUBSTRING(New_Location,2,1)) " &
                        "WHEN 1 THEN SUBSTRING(New_Location,4,4) " &
                        "ELSE (CASE LEN(NEW_LOCATION) WHEN 6 THEN SUBSTRING(NEW_LOCATION,3,4) " &
                        "ELSE SUBSTRING(NEW_LOCATION,3,3) END) END " &
                        "WHERE ZENMEZO_Check = 1 And New_Location NOT LIKE '%CENTRE'",
                        transaction)

                    ' Update Centre
                    ExecuteNonQueryWithTransaction(
                        "UPDATE LOCATION SET Centre= ISNULL((SELECT A.Location FROM Inventory A WHERE A.Barcode = LOCATION.Barcode),'') " &
                        "WHERE ZENMEZO_CHECK = 1",
                        transaction)

                    ' Update Bay for CALGARY CENTRE
                    ExecuteNonQueryWithTransaction(
                        "UPDATE LOCATION SET BAY = CASE WHEN LEN(Bay) > 0 THEN LEFT(Bay, LEN(Bay)-1) ELSE Bay END " &
                        "+ CASE WHEN RIGHT(Bay,1) = 'A' THEN '1' " &
                        "     WHEN RIGHT(Bay,1) = 'B' THEN '2' " &
                        "     WHEN RIGHT(Bay,1) = 'C' THEN '3' " &
                        "     WHEN RIGHT(Bay,1) = 'D' THEN '4' " &
                        "     WHEN RIGHT(Bay,1) = 'E' THEN '5' " &
                        "     ELSE RIGHT(Bay,1) END " &
                        "WHERE ZENMEZO_CHECK = 1 " &
                        "AND Centre = 'CALGARY CENTRE' " &
                        "AND Bay <> ''",
                        transaction)

                    ' The Centre step must run before the Calgary step, because that step selects
                    ' rows by Centre. It turns a trailing bay letter A to E into 1 to 5, so "12B"
                    ' becomes "122". A trailing digit is kept, so a second run changes nothing.
                    ' All four updates commit together; any failure rolls all four back and
                    ' rethrows to the outer catch.
                    transaction.Commit()
                Catch ex As Exception
                    transaction.Rollback()
                    Throw
                End Try
            End Using

        Catch ex As Exception
            MsgBox("Location_Table Error: " & ex.Message)
            LogManager.SendLogAsync("InventorySystem", "Location_Table", ex.Message, Environment.UserName)
        Finally
            ' The connection is closed here, so REFRESH has to open it again through DBopen.
            If Not CONN Is Nothing AndAlso CONN.State = ConnectionState.Open Then CONN.Close()
        End Try
    End Sub

    ' Helper method to execute queries within a transaction
    Private Sub ExecuteNonQueryWithTransaction(query As String, transaction As SqlClient.SqlTransaction)
        Using cmd As New SqlClient.SqlCommand(query, CONN, transaction)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ' Helper method to execute parameterized queries
    Private Function ExecuteParameterizedQuery(query As String, paramName As String, paramValue As Object) As Integer
        Using cmd As New SqlCommand(query, CONN)
            If paramValue Is Nothing Then
                cmd.Parameters.AddWithValue(paramName, DBNull.Value)
            Else
                cmd.Parameters.AddWithValue(paramName, paramValue)
            End If
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    ' Helper method to execute scalar queries
    Private Function ExecuteScalarQuery(query As String, paramName As String, paramValue As Object) As Object
        Using cmd As New SqlCommand(query, CONN)
            If paramValue Is Nothing Then
                cmd.Parameters.AddWithValue(paramName, DBNull.Value)
            Else
                cmd.Parameters.AddWithValue(paramName, paramValue)
            End If
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ' Safe string conversion helper
    Private Function GetSafeString(value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then
            Return ""
        End If
        Return value.ToString()
    End Function

    ''' <summary>
    ''' Uses the first letter of the aisle, in any case: D gives DRY, C gives CL, F or M gives FZ.
    ''' Any other letter or an empty aisle gives "".
    ''' </summary>
    Public Function Find_Building(Aisle As String) As String
        If String.IsNullOrEmpty(Aisle) Then Return ""
        Dim pre As String = Aisle.Substring(0, 1).ToUpper()
        If pre = "D" Then Return "DRY"
        If pre = "C" Then Return "CL"
        If pre = "F" OrElse pre = "M" Then Return "FZ"
        Return "" ' Default case
    End Function

    Private Sub LogError(methodName As String, ex As Exception)
        Try
            ErrorLog("frmLocation", methodName & " " & ex.Message)
        Catch
            ' Fail silently if error logging fails
        End Try
    End Sub

    Private Sub UpdateStatusLabel(message As String)

        ' Invoke lets the worker thread set the label; on the UI thread it runs the lambda
        ' directly.
        Label2.Invoke(Sub() Label2.Text = message)
        Application.DoEvents() ' Ensure UI updates are immediately visible
    End Sub

    ' Update button click handler
    Private Sub UPDATEToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UPDATEToolStripMenuItem.Click
        ' RunWorkerAsync throws while the worker is busy, so a second click must not reach it.
        If BGW1.IsBusy <> True Then
            Panel1.Visible = True
            ' The job number is today's date as yyyyMMdd, the same value CompleteLocationUpdate
            ' writes to Job_Number, so the date filter finds this run's entries.
            Label1.Text = "Job Number - " & Format(Now, "yyyyMMdd")
            UpdateStatusLabel("Starting update process...")
            User_Log(Label1.Text & " Updated")
            BGW1.RunWorkerAsync()
        End If
    End Sub

    Private Sub REFRESHToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles REFRESHToolStripMenuItem.Click
        Try
            DBopen(False)
            Dim sql As String

            ' Modified SQL to perform a LEFT JOIN with a subquery that gets the latest action for each Loc_ID
            If String.IsNullOrEmpty(TSTextBox1.Text) OrElse TSTextBox1.Text = "DATE" Then
                sql = "SELECT B.Loc_ID, A.Lot_No, A.Lot_Ext, A.Item_Code, A.Item_Name, A.Qty, A.Current_Qty, A.Location, 
           B.Aisle, B.Bay, B.Old_Location, B.Date, B.Input_User, B.ZENMEZO_Check, B.Barcode, A.Diff_Ext, 
           B.Input_Check, A.Ship_Date, C.Action, B.New_Location
    FROM Location AS B 
    LEFT JOIN Inventory AS A ON B.Barcode = A.Barcode
    LEFT JOIN (
        SELECT Loc_ID, Action, ROW_NUMBER() OVER (PARTITION BY Loc_ID ORDER BY Date DESC) AS RowNum
        FROM Location_Log
    ) AS C ON B.Loc_ID = C.Loc_ID AND C.RowNum = 1
    WHERE B.ZENMEZO_Check = 1
    ORDER BY A.Location, B.Barcode"
            Else
                ' This query inserts IN_Aisle and IN_Bay at positions 10 and 11, so from
                ' Old_Location on every column sits two places later than in the pending query.
                ' The log join has no RowNum filter, so an entry with several log rows appears
                ' once per log row.
                sql = "SELECT B.Loc_ID, A.Lot_No, A.Lot_Ext, A.Item_Code, A.Item_Name, 
               A.Qty, A.Current_Qty, A.Location, B.Aisle, B.Bay, A.Aisle AS IN_Aisle, A.Bay AS IN_Bay, 
               B.Old_Location, B.Date, B.Input_User, B.ZENMEZO_Check, B.Barcode, A.Diff_Ext, B.Input_Check, A.Ship_Date,
               C.Action,
               B.New_Location
               FROM Inventory AS A 
               INNER JOIN Location AS B ON A.Barcode = B.Barcode
               LEFT JOIN Location_Log AS C ON B.Loc_ID = C.Loc_ID
               WHERE Job_Number LIKE @JobNumber"
            End If

            ds.Clear()
            Using cmd As New SqlCommand(sql, CONN)
                ' The text is a prefix, so a partial job number matches every job that starts with
                ' it; a typed % or _ also acts as a wildcard.
                If Not String.IsNullOrEmpty(TSTextBox1.Text) AndAlso TSTextBox1.Text <> "DATE" Then
                    cmd.Parameters.AddWithValue("@JobNumber", TSTextBox1.Text & "%")
                End If

                adapter = New SqlDataAdapter(cmd)
                adapter.Fill(ds)
            End Using

            DataGrid1.DataSource = ds.Tables(0)

            ' Get remaining count in a using block
            Using countCmd As New SqlCommand("SELECT COUNT(*) FROM Location WHERE ZENMEZO_Check = 1", CONN)
                ' The count always covers all pending entries, whatever filter the grid shows.
                TSSLabel1.Text = countCmd.ExecuteScalar().ToString() & " REMAINING"
            End Using

        Catch ex As Exception
            MsgBox("Refresh Error: " & ex.Message)
            LogError("REFRESHToolStripMenuItem_Click", ex)
        End Try
    End Sub

    Private Sub EXITToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EXITToolStripMenuItem.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Finds where the pallet was last placed. Only when the barcode has more than one Location
    ''' row, it takes the New_Location of the newest other entry already done (ZENMEZO_CHECK = 0)
    ''' and stores it as this entry's Old_Location. It returns "" when nothing is written, so the
    ''' caller keeps the grid value.
    ''' </summary>
    Private Function UpdateOldLocation(barcode As String, locId As String, currentLocation As String) As String
        Try
            Dim sql As String = "SELECT COUNT(Barcode) FROM LOCATION WHERE BARCODE = @Barcode"
            Dim cntBarcode As Integer = CInt(ExecuteScalarQuery(sql, "@Barcode", barcode))

            If cntBarcode > 1 Then
                sql = "SELECT TOP 1 New_Location FROM LOCATION WHERE BARCODE = @Barcode AND Loc_ID <> @LocId AND ZENMEZO_CHECK = 0 ORDER BY LOC_ID DESC"

                Using cmd As New SqlCommand(sql, CONN)
                    cmd.Parameters.AddWithValue("@Barcode", barcode)
                    cmd.Parameters.AddWithValue("@LocId", locId)

                    Dim result = cmd.ExecuteScalar()

                    If Not result Is Nothing AndAlso Not IsDBNull(result) Then
                        Dim oldLocation As String = result.ToString()

                        ' Rule 1. last location has centre or not 
                        If Not oldLocation.Contains("CENTRE") Then

                            ' Rule 2. last location has a alpha instead of digit?
                            If currentLocation = "CALGARY CENTRE" AndAlso oldLocation.Length >= 6 Then
                                Dim sbayDigit As String = oldLocation.Substring(5, 1)
                                If Not IsNumeric(sbayDigit) Then
                                    ' A letter in the sixth position becomes its alphabet
                                    ' position, the same A to E mapping used for Calgary bays:
                                    ' "AB123C" becomes "AB1233". Anything after the sixth
                                    ' character is dropped.
                                    Dim ibayDigit As Integer = Asc(Char.ToUpper(CChar(sbayDigit))) - 64
                                    oldLocation = oldLocation.Substring(0, 5) + ibayDigit.ToString()
                                End If
                            End If

                            ' Update Old_Location
                            sql = "UPDATE LOCATION SET Old_Location = @OldLocation WHERE Loc_ID = @LocId"
                            Using updateCmd As New SqlCommand(sql, CONN)
                                updateCmd.Parameters.AddWithValue("@OldLocation", oldLocation)
                                updateCmd.Parameters.AddWithValue("@LocId", locId)
                                updateCmd.ExecuteNonQuery()
                            End Using
                            Return oldLocation

                        End If
                    End If
                End Using
            End If
        Catch ex As Exception
            LogError("UpdateOldLocation", ex)
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Nulls for extension, aisle and bay become "" before binding. It returns True only when
    ''' exactly one Inventory row matches lot and extension.
    ''' </summary>
    Private Function UpdateInventoryLocation(lotNo As String, lotExt As String, aisle As String, bay As String) As Boolean
        Try
            If lotExt Is Nothing Then lotExt = ""
            If aisle Is Nothing Then aisle = ""
            If bay Is Nothing Then bay = ""
            Dim sql As String = "UPDATE Inventory SET Aisle = @Aisle, Bay = @Bay WHERE Lot_No = @LotNo AND Lot_ext = @LotExt"
            Using cmd As New SqlCommand(sql, CONN)
                cmd.Parameters.AddWithValue("@Aisle", aisle)
                cmd.Parameters.AddWithValue("@Bay", bay)
                cmd.Parameters.AddWithValue("@LotNo", lotNo)
                cmd.Parameters.AddWithValue("@LotExt", lotExt)
                Return cmd.ExecuteNonQuery() = 1
            End Using
        Catch ex As Exception
            LogError("UpdateInventoryLocation", ex)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Marks the entry done with today's job number and a timestamp string, then writes the log.
    ''' These are separate commands, so if the log write fails the entry stays done and the error is
    ''' only logged.
    ''' </summary>
    Private Sub CompleteLocationUpdate(locId As String, barcode As String, action As String, location As String)
        Try
            Dim sql As String = "UPDATE Location SET ZENMEZO_Check = 0, Job_Number = @JobNumber, Timestamp = @Timestamp WHERE Loc_ID = @LocId"
            Using cmdLoc As New SqlCommand(sql, CONN)
                cmdLoc.Parameters.AddWithValue("@JobNumber", Format(Now, "yyyyMMdd"))
                cmdLoc.Parameters.AddWithValue("@Timestamp", Now.ToString("yyyy/MM/dd HH:mm:ss"))
                cmdLoc.Parameters.AddWithValue("@LocId", locId)
                cmdLoc.ExecuteNonQuery()
            End Using
            Location_Log(CInt(locId), barcode, action, location)
        Catch ex As Exception
            LogError("CompleteLocationUpdate", ex)
        End Try
    End Sub

    Private Sub BGW1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BGW1.DoWork
        Try
            DBopen(False)

            ' === INITIALIZATION ===
            Dim i As Integer = 0
            ' This is one less than the grid's first row count. Stages 3 and 4 reload the grid but
            ' keep this figure for their progress.
            Dim totalRows As Integer = DataGrid1.RowCount - 1
            Dim cnt As Integer = 0
            Dim cnt2 As Integer = 0
            Dim cnt3 As Integer = 0
            Dim cnt4 As Integer = 0

            ' =============================================================================
            ' Stage 1: Update Old Locations
            ' =============================================================================
            BGW1.ReportProgress(0, "Stage 1: Updating Old Locations...")
            UpdateStatusLabel("Stage 1: Updating Old Locations...")

            ' Stage 1 must finish before Stage 2, because it writes each found Old_Location into
            ' column 10 and Stage 2 compares against that cell.
            For j = 0 To DataGrid1.RowCount - 1
                Dim zenmezoCheck = DataGrid1.Rows(j).Cells(16).Value
                If zenmezoCheck IsNot Nothing AndAlso CBool(zenmezoCheck) Then
                    Dim barcode As String = GetSafeString(DataGrid1.Rows(j).Cells(14).Value)
                    Dim locId As String = GetSafeString(DataGrid1.Rows(j).Cells(0).Value)
                    Dim currentLocation As String = GetSafeString(DataGrid1.Rows(j).Cells(7).Value)

                    If Not String.IsNullOrEmpty(barcode) Then
                        Dim oldLoc As String = UpdateOldLocation(barcode, locId, currentLocation)
                        If Not String.IsNullOrEmpty(oldLoc) Then
                            DataGrid1.Rows(j).Cells(10).Value = oldLoc
                        End If
                    End If
                    ' Input_Check is cleared for every row this branch visits, whether or not an
                    ' old location was found.
                    ExecuteParameterizedQuery("UPDATE LOCATION SET Input_Check = 0 WHERE Loc_ID = @LocId", "@LocId", locId)
                    cnt += 1
                End If
            Next

            UpdateStatusLabel($"Stage 1 Complete: {cnt} old locations updated")

            ' =============================================================================
            ' Stage 2: Process Normal Updates
            ' =============================================================================
            BGW1.ReportProgress(25, "Stage 2: Processing normal location updates...")
            UpdateStatusLabel("Stage 2: Processing normal location updates...")

            For j = 0 To DataGrid1.RowCount - 1
                Try
                    If ProcessLocationRow(j, i, totalRows) Then
                        cnt2 += 1
                    End If

                    ' Update progress every 10 rows

                    If totalRows > 0 AndAlso j Mod 10 = 0 Then
                        ' Each stage maps its rows onto its own band of the bar. With totalRows =
                        ' 100 and j = 50, the value is 25 + CInt(51 / 100 * 25) = 25 + 13 = 38.
                        Dim progressPercent As Integer = 25 + CInt(((j + 1) / totalRows) * 25)
                        Dim progressMessage As String = $"Stage 2: {cnt2} processed ({j + 1}/{totalRows})"
                        BGW1.ReportProgress(progressPercent, progressMessage)
                        UpdateStatusLabel(progressMessage)
                    End If
                Catch ex As Exception
                    ' Skip problematic rows to avoid error popups
                    LogError("BGW1_DoWork_Loop_Stage2", ex)
                End Try
            Next
            UpdateStatusLabel($"Stage 2 Complete: {cnt2} locations updated")

            ' =============================================================================
            ' Stage 3: Process Diff_Ext Updates
            ' =============================================================================
            BGW1.ReportProgress(50, "Stage 3: Processing Diff_Ext updates...")
            UpdateStatusLabel("Stage 3: Processing Diff_Ext updates...")

            ' Refresh DataGrid
            RefreshLocationData()

            ' The reload drops entries Stage 2 completed (ZENMEZO_Check now 0) and entries with a
            ' blank Aisle. Its inner join keeps only barcodes found in Inventory.
            For j = 0 To DataGrid1.RowCount - 1
                Try
                    If ProcessDiffExtLocationUpdate(j) Then
                        cnt3 += 1
                    End If

                    ' Update progress
                    If totalRows > 0 AndAlso j Mod 10 = 0 Then
                        Dim progressPercent As Integer = 50 + CInt(((j + 1) / totalRows) * 20)
                        Dim progressMessage As String = $"Stage 3: {cnt3} processed ({j + 1}/{totalRows})"
                        BGW1.ReportProgress(progressPercent, progressMessage)
                        UpdateStatusLabel(progressMessage)
                    End If
                Catch ex As Exception
                    LogError("BGW1_DoWork_Loop_Stage3_DiffExt", ex)
                End Try
            Next
            UpdateStatusLabel($"Stage 3 Complete: {cnt3} Diff_Ext updated")

            ' Stage 4: Process Alternative Extension Updates
            BGW1.ReportProgress(70, "Stage 4: Finding alternative extensions...")
            UpdateStatusLabel("Stage 4: Finding alternative extensions...")

            ' Reloaded again so Stage 4 does not see entries Stage 3 completed.
            RefreshLocationData()
            For j = 0 To DataGrid1.RowCount - 1
                Try
                    If ProcessAlternativeExtLocationUpdate(j) Then
                        cnt4 += 1
                    End If

                    ' BGW1 Update progress
                    If totalRows > 0 AndAlso j Mod 10 = 0 Then
                        ' On the last row j + 1 can exceed totalRows. With totalRows = 10 and j =
                        ' 10, the value is 70 + CInt(11 / 10 * 30) = 103, which
                        ' BGW1_ProgressChanged caps at 100.
                        Dim progressPercent As Integer = 70 + CInt(((j + 1) / totalRows) * 30)
                        Dim progressMessage As String = $"Stage 4: {cnt4} processed ({j + 1}/{totalRows})"

                        BGW1.ReportProgress(progressPercent, progressMessage)
                        UpdateStatusLabel(progressMessage)
                    End If
                Catch ex As Exception
                    LogError("BGW1_DoWork_Loop_Stage4_AltExt", ex)
                End Try
            Next

            ' === COMPLETION ===
            Dim completionMessage As String = $"Complete! Stage1: {cnt} | Stage2: {cnt2} | Stage3: {cnt3} | Stage4: {cnt4}"
            BGW1.ReportProgress(100, completionMessage)
            UpdateStatusLabel(completionMessage)

        Catch ex As Exception
            LogError("BGW1_DoWork", ex)
            UpdateStatusLabel("Error: " & ex.Message)
            MsgBox("Background Worker Error: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The Math.Min cap is needed because a stage band can overshoot on its last row; see DoWork.
    ''' </summary>
    Private Sub BGW1_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BGW1.ProgressChanged
        ' Update ProgressBar
        PBar.Value = Math.Min(e.ProgressPercentage, 100) ' Ensure value doesn't exceed 100

        ' Update status label with real-time status (if provided)
        If e.UserState IsNot Nothing Then
            UpdateStatusLabel(e.UserState.ToString())
        End If
    End Sub

    ''' <summary>
    ''' Reloads the pending list when the run ends, whether it finished or stopped on an error,
    ''' because DoWork catches its own errors.
    ''' </summary>
    Private Sub BGW1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BGW1.RunWorkerCompleted
        UpdateStatusLabel("Refreshing data...")
        REFRESHToolStripMenuItem_Click(sender, e)
        Panel1.Visible = False
        UpdateStatusLabel("Update completed!")
    End Sub


    ''' <summary>
    ''' Columns 0 to 17 are in the same order as the pending query, so the same cell indexes apply
    ''' here. Because ds is cleared first, a failed fill leaves the grid empty.
    ''' </summary>
    Private Sub RefreshLocationData()
        Try
            ds.Clear()
            Dim sql As String = "SELECT B.Loc_ID, A.Lot_No, A.Lot_Ext, A.Item_Code, A.Item_Name, A.Qty, A.Current_Qty, A.Location, " &
                            "B.Aisle, B.Bay, B.Old_Location, B.Date, B.Input_User, B.ZENMEZO_Check, B.Barcode, A.Diff_Ext, " &
                            "B.Input_Check, A.Ship_Date FROM Location AS B INNER JOIN Inventory AS A ON A.Barcode = B.Barcode " &
                            "WHERE B.ZENMEZO_Check = 1 AND B.Aisle IS NOT NULL AND RTRIM(B.Aisle) <> ''"

            Using cmd As New SqlCommand(sql, CONN)
                adapter = New SqlDataAdapter(cmd)
                adapter.Fill(ds)
            End Using

            ' Thread-safe DataGrid update
            If DataGrid1.InvokeRequired Then
                DataGrid1.Invoke(Sub() DataGrid1.DataSource = ds.Tables(0))
            Else
                DataGrid1.DataSource = ds.Tables(0)
            End If
        Catch ex As Exception
            LogError("RefreshLocationData", ex)

        End Try
    End Sub

    ''' <summary>
    ''' Tries three outcomes in order and stops at the first that completes the entry: centre move,
    ''' lot all out, same location. It returns True only when the entry was completed.
    ''' </summary>
    Private Function ProcessLocationRow(rowIndex As Integer, ByRef processedCount As Integer, totalRows As Integer) As Boolean
        ' Skip if not pending (ZENMEZO_Check = 1)
        Dim zenmezoCheck = DataGrid1.Rows(rowIndex).Cells(13).Value
        If zenmezoCheck Is Nothing OrElse Not CBool(zenmezoCheck) Then
            Return False
        End If

        ' Get basic data
        Dim lotNoValue = DataGrid1.Rows(rowIndex).Cells(1).Value
        If String.IsNullOrEmpty(GetSafeString(lotNoValue)) Then
            Return False
        End If

        Dim locId As String = GetSafeString(DataGrid1.Rows(rowIndex).Cells(0).Value)
        ' Column 14 holds Barcode in this column order, and the helpers below receive this value
        ' as their barcode argument.
        Dim lotExt As String = GetSafeString(DataGrid1.Rows(rowIndex).Cells(14).Value)
        ' Read from Location by Loc_ID, with one query per row.
        Dim newLocation As String = GetNewLocation(locId)
        Dim qtyValue = DataGrid1.Rows(rowIndex).Cells(6).Value
        Dim currentQty As Decimal = If(IsDBNull(qtyValue) OrElse qtyValue Is Nothing, 0, CDec(qtyValue))

        ' Process Centre moves
        Dim centreMoveResult = ProcessCentreMove(rowIndex, newLocation, lotExt, locId, currentQty)
        If centreMoveResult Then Return True

        ' Get current location for zero quantity check
        Dim currentLocation As String = GetSafeString(DataGrid1.Rows(rowIndex).Cells(7).Value)

        ' Only a pallet with no Current_Qty that still shows a Location is checked for the lot
        ' being all out.
        If currentQty = 0 AndAlso Not String.IsNullOrEmpty(currentLocation) Then
            Dim zeroQtyResult = ProcessZeroQuantity(rowIndex, locId, lotExt)
            If zeroQtyResult Then Return True
        End If

        ' Process normal location updates
        Dim normalUpdateResult = ProcessNormalLocationUpdate(rowIndex, locId, lotExt)
        If normalUpdateResult Then Return True

        Return False
    End Function

    ' Helper function: Get New_Location value
    Private Function GetNewLocation(locId As String) As String
        Dim sql As String = "SELECT New_Location FROM LOCATION WHERE Loc_ID = @LocId"
        Dim result = ExecuteScalarQuery(sql, "@LocId", locId)
        Return If(result IsNot Nothing AndAlso Not IsDBNull(result), result.ToString(), "")
    End Function

    ' Helper function: Process Centre moves
    Private Function ProcessCentreMove(rowIndex As Integer, newLocation As String, barcode As String, locId As String, currentQty As Decimal) As Boolean
        ' Only a pallet with stock left is moved to a centre. The first three letters of
        ' New_Location pick the centre; any other prefix means this is not a centre move.
        If currentQty <= 0 Then Return False

        Dim centre As String = ""
        If newLocation.StartsWith("ROY") Then
            centre = "ROY CENTRE"
        ElseIf newLocation.StartsWith("FRA") Then
            centre = "FRASERWOOD CENTRE"
        ElseIf newLocation.StartsWith("CAL") Then
            centre = "CALGARY CENTRE"
        Else
            Return False
        End If

        Dim sql As String = "UPDATE Inventory SET location = @Location, Aisle = '', Bay = '' WHERE Barcode = @Barcode"
        Using cmd As New SqlCommand(sql, CONN)
            cmd.Parameters.AddWithValue("@Location", centre)
            cmd.Parameters.AddWithValue("@Barcode", barcode)

            ' Only an update touching exactly one Inventory row completes the entry; zero or
            ' several leave it pending. Clearing cell 13 keeps this row from being picked up again
            ' before the grid is reloaded.
            If cmd.ExecuteNonQuery() = 1 Then
                DataGrid1.Rows(rowIndex).Cells(13).Value = 0
                CompleteLocationUpdate(locId, barcode, "Centre Move", newLocation)
                Return True
            End If
        End Using
        Return False
    End Function

    ' Helper function: Process zero quantity situations
    Private Function ProcessZeroQuantity(rowIndex As Integer, locId As String, barcode As String) As Boolean
        Dim lotNo As String = GetSafeString(DataGrid1.Rows(rowIndex).Cells(1).Value)

        ' Check if the lot has no remaining quantity in inventory
        Dim sql As String = "SELECT (SUM(Current_Qty)+SUM(Reserve_Qty)) As Total FROM Inventory WHERE Lot_no = @LotNo"
        Dim result = ExecuteScalarQuery(sql, "@LotNo", lotNo)

        If result IsNot Nothing AndAlso Not IsDBNull(result) AndAlso CDec(result) = 0 Then
            Dim aisle As String = GetSafeString(DataGrid1.Rows(rowIndex).Cells(8).Value)
            Dim bay As String = GetSafeString(DataGrid1.Rows(rowIndex).Cells(9).Value)

            CompleteLocationUpdate(locId, barcode, "ALL OUT #5", aisle & bay)
            Return True
        End If

        Return False
    End Function

    ' Helper function: Process normal location updates
    Private Function ProcessNormalLocationUpdate(rowIndex As Integer, locId As String, barcode As String) As Boolean
        Dim lotNo As String = GetSafeString(DataGrid1.Rows(rowIndex).Cells(1).Value)
        Dim lotExt As String = GetSafeString(DataGrid1.Rows(rowIndex).Cells(2).Value)
        Dim qtyValue = DataGrid1.Rows(rowIndex).Cells(5).Value
        Dim qty As Decimal = If(IsDBNull(qtyValue) OrElse qtyValue Is Nothing, 0, CDec(qtyValue))
        Dim oldLocation As String = GetSafeString(DataGrid1.Rows(rowIndex).Cells(10).Value)
        Dim currentAisle As String = GetSafeString(DataGrid1.Rows(rowIndex).Cells(8).Value)
        Dim currentBay As String = GetSafeString(DataGrid1.Rows(rowIndex).Cells(9).Value)

        Dim aisle As String = GetCurrentAisleBay(lotNo, lotExt, qty, "Aisle")
        Dim bay As String = GetCurrentAisleBay(lotNo, lotExt, qty, "Bay")
        Dim currentValue As String = (aisle & bay).Replace(" ", "")

        ' Check if location already matches
        If currentValue = oldLocation Then
            ' The entry's own Aisle and Bay from columns 8 and 9 are written, not the values just
            ' read from Inventory.
            If UpdateInventoryLocation(lotNo, lotExt, currentAisle, currentBay) Then
                DataGrid1.Rows(rowIndex).Cells(13).Value = 0
                CompleteLocationUpdate(locId, barcode, "SAME EXT #1", currentAisle & currentBay)
                Return True
            End If
        End If

        Return False
    End Function

    ' Helper function: Get current Aisle/Bay
    Private Function GetCurrentAisleBay(lotNo As String, lotExt As String, qty As Decimal, field As String) As String
        Dim sql As String = $"SELECT {field} FROM Inventory WHERE Lot_No = @LotNo AND Lot_ext = @LotExt AND Qty = @Qty AND (Current_Qty > 0 OR Reserve_Qty > 0)"
        Using cmd As New SqlCommand(sql, CONN)
            cmd.Parameters.AddWithValue("@LotNo", lotNo)
            cmd.Parameters.AddWithValue("@LotExt", lotExt)
            cmd.Parameters.AddWithValue("@Qty", qty)

            Dim result = cmd.ExecuteScalar()
            If result Is Nothing OrElse IsDBNull(result) Then
                Return If(field = "Aisle", "ZZ", "")
            End If

            Dim value As String = result.ToString()
            Return If(value.StartsWith(" "), "", value)
        End Using
    End Function

    ' Process Diff_Ext Update - manual updates may ignore ZENMEZO_CHECK status
    Private Function ProcessDiffExtLocationUpdate(rowIndex As Integer, Optional ignoreZenmezoCheck As Boolean = False) As Boolean
        Try
            ' Skip rows that are not pending (unless ignoring this check for manual updates)
            Dim zenmezoCheck = DataGrid1.Rows(rowIndex).Cells(13).Value
            If Not ignoreZenmezoCheck Then
                If zenmezoCheck Is Nothing OrElse Not CBool(zenmezoCheck) Then
                    Return False
                End If
            End If

            ' Get lot number
            Dim lotNoValue = DataGrid1.Rows(rowIndex).Cells(1).Value
            Dim lotNo As String = GetSafeString(lotNoValue)

            If String.IsNullOrEmpty(lotNo) Then
                Return False
            End If

            ' Get Diff_Ext and other values
            Dim diffExt As String = GetSafeString(DataGrid1.Rows(rowIndex).Cells(15).Value)

            ' Skip if Diff_Ext is empty
            If String.IsNullOrEmpty(diffExt) Then
                ' An empty Diff_Ext leaves the row for Stage 4.
                Return False
            End If

            Dim qtyValue = DataGrid1.Rows(rowIndex).Cells(5).Value
            Dim qty As Decimal = If(IsDBNull(qtyValue) OrElse qtyValue Is Nothing, 0, CDec(qtyValue))
            Dim oldLocation As String = GetSafeString(DataGrid1.Rows(rowIndex).Cells(10).Value)
            Dim aisle As String = GetSafeString(DataGrid1.Rows(rowIndex).Cells(8).Value)
            Dim bay As String = GetSafeString(DataGrid1.Rows(rowIndex).Cells(9).Value)
            Dim locId As String = GetSafeString(DataGrid1.Rows(rowIndex).Cells(0).Value)
            Dim barcode As String = GetSafeString(DataGrid1.Rows(rowIndex).Cells(14).Value)

            ' STEP 1: Get Aisle from target extension location
            Dim targetAisle As String
            Dim sql As String = "SELECT Aisle FROM Inventory WHERE Lot_No = @LotNo AND Lot_Ext = @TargetExt AND Qty = @Qty AND (Current_Qty > 0 OR Reserve_Qty > 0)"

            Using cmd As New SqlCommand(sql, CONN)
                cmd.Parameters.AddWithValue("@LotNo", lotNo)
                cmd.Parameters.AddWithValue("@TargetExt", diffExt)
                cmd.Parameters.AddWithValue("@Qty", qty)

                Dim result = cmd.ExecuteScalar()

                If result Is Nothing OrElse IsDBNull(result) Then
                    targetAisle = "ZZ"
                Else
                    targetAisle = result.ToString().TrimStart()
                End If
            End Using

            ' STEP 2: Get Bay from target extension location
            Dim targetBay As String
            sql = "SELECT Bay FROM Inventory WHERE Lot_No = @LotNo AND Lot_Ext = @TargetExt AND Qty = @Qty AND (Current_Qty > 0 OR Reserve_Qty > 0)"

            Using cmd As New SqlCommand(sql, CONN)
                cmd.Parameters.AddWithValue("@LotNo", lotNo)
                cmd.Parameters.AddWithValue("@TargetExt", diffExt)
                cmd.Parameters.AddWithValue("@Qty", qty)

                Dim result = cmd.ExecuteScalar()

                If result Is Nothing OrElse IsDBNull(result) Then
                    targetBay = ""
                Else
                    targetBay = result.ToString().TrimStart()
                End If
            End Using

            ' STEP 3: Update the target extension to the new location
            sql = "UPDATE Inventory SET Aisle = @Aisle, Bay = @Bay WHERE Lot_No = @LotNo AND Lot_Ext = @TargetExt AND Qty = @Qty AND (Current_Qty > 0 OR Reserve_Qty > 0)"

            Using cmdUpdate As New SqlCommand(sql, CONN)
                cmdUpdate.Parameters.AddWithValue("@Aisle", aisle)
                cmdUpdate.Parameters.AddWithValue("@Bay", bay)
                cmdUpdate.Parameters.AddWithValue("@LotNo", lotNo)
                cmdUpdate.Parameters.AddWithValue("@TargetExt", diffExt)
                cmdUpdate.Parameters.AddWithValue("@Qty", qty)

                Dim rowsAffected As Integer = cmdUpdate.ExecuteNonQuery()

                If rowsAffected > 0 Then

                    DataGrid1.Rows(rowIndex).Cells(13).Value = 0
                    CompleteLocationUpdate(locId, barcode, "DIFF_Ext #2", aisle & bay)

                    Return True
                End If
            End Using

        Catch ex As Exception
            LogError("ProcessDiffExtLocationUpdate", ex)
        End Try

        Return False
    End Function

    ' Process Alternative Extension Updates (Stage 4)
    Private Function ProcessAlternativeExtLocationUpdate(rowIndex As Integer) As Boolean
        Try

            ' Skip rows that are not pending
            Dim zenmezoCheck = DataGrid1.Rows(rowIndex).Cells(13).Value
            If zenmezoCheck Is Nothing OrElse Not CBool(zenmezoCheck) Then
                Return False
            End If

            ' Get lot number
            Dim lotNo As String = GetSafeString(DataGrid1.Rows(rowIndex).Cells(1).Value)

            If String.IsNullOrEmpty(lotNo) Then
                Return False
            End If

            Dim lotExtValue = DataGrid1.Rows(rowIndex).Cells(2).Value
            Dim diffExt As String = GetSafeString(DataGrid1.Rows(rowIndex).Cells(15).Value)

            ' Get qty
            Dim qtyValue = DataGrid1.Rows(rowIndex).Cells(5).Value
            Dim qty As Decimal = If(IsDBNull(qtyValue) OrElse qtyValue Is Nothing, 0, CDec(qtyValue))
            Dim oldLocation As String = GetSafeString(DataGrid1.Rows(rowIndex).Cells(10).Value)
            Dim aisle As String = GetSafeString(DataGrid1.Rows(rowIndex).Cells(8).Value)
            Dim bay As String = GetSafeString(DataGrid1.Rows(rowIndex).Cells(9).Value)
            Dim locId As String = GetSafeString(DataGrid1.Rows(rowIndex).Cells(0).Value)
            Dim barcode As String = GetSafeString(DataGrid1.Rows(rowIndex).Cells(14).Value)
            Dim currentLocation As String = GetSafeString(DataGrid1.Rows(rowIndex).Cells(7).Value)

            ' Logic: if diffExt is not empty use that value. If it's empty then use lotExt value 
            Dim actualLotExt As String

            If Not String.IsNullOrEmpty(diffExt) Then
                actualLotExt = diffExt
            Else

                ' CInt throws on a non-numeric Lot_Ext, and the catch below then leaves the row
                ' pending.
                If lotExtValue Is Nothing OrElse IsDBNull(lotExtValue) OrElse CInt(lotExtValue) = 0 Then
                    actualLotExt = "00"
                Else
                    actualLotExt = lotExtValue.ToString()
                End If
            End If

            Dim newAisle As String = GetCurrentAisleBay(lotNo, actualLotExt, qty, "Aisle")
            Dim newBay As String = GetCurrentAisleBay(lotNo, actualLotExt, qty, "Bay")

            ' Normalize values by removing all spaces for comparison
            Dim currentValue As String = (newAisle & newBay).Replace(" ", "")

            ' Check if we already have the correct location
            If currentValue = oldLocation Then
                If UpdateInventoryLocation(lotNo, actualLotExt, aisle, bay) Then

                    DataGrid1.Rows(rowIndex).Cells(13).Value = 0

                    CompleteLocationUpdate(locId, barcode, "Same Ext #3", aisle & bay)

                    Return True
                End If
            Else
                ' Different location, find available inventory
                Dim sql As String = "SELECT MAX(Lot_ext) FROM Inventory WHERE Lot_No = @LotNo AND Qty = @Qty AND (Current_Qty > 0 OR Reserve_Qty > 0) "

                ' An empty Old_Location matches extensions that have no aisle and bay yet.
                If oldLocation = "" Then
                    sql = sql & "AND (Aisle = '' OR Aisle Is Null) AND (BAY = '' OR BAY Is Null) "
                Else
                    If currentLocation.Contains("ROY") Then
                        sql = sql & "AND Aisle = @Aisle AND BAY = @Bay"
                    ElseIf currentLocation.Contains("FRASERWOOD") Then
                        sql = sql & "AND Aisle = @Aisle AND BAY = @Bay"
                    ElseIf currentLocation.Contains("CALGARY") Then
                        sql = sql & "AND Aisle = @Aisle AND BAY = @Bay"
                    Else
                        sql = sql & "AND Aisle = 'VVVV'"
                    End If
                End If

                Using cmd As New SqlCommand(sql, CONN)
                    cmd.Parameters.AddWithValue("@LotNo", lotNo)
                    cmd.Parameters.AddWithValue("@Qty", qty)
                    If Not oldLocation = "" Then
                        ' Old_Location is split by the centre's layout: ROY uses 3 + 4 characters,
                        ' FRASERWOOD 2 + 3 and CALGARY 2 + 4. For CALGARY, "AB1234" gives Aisle
                        ' "AB" and Bay "1234".
                        If currentLocation.Contains("ROY") AndAlso oldLocation.Length >= 7 Then
                            cmd.Parameters.AddWithValue("@Aisle", oldLocation.Substring(0, 3))
                            cmd.Parameters.AddWithValue("@Bay", oldLocation.Substring(3, 4))
                        ElseIf currentLocation.Contains("FRASERWOOD") AndAlso oldLocation.Length >= 5 Then
                            cmd.Parameters.AddWithValue("@Aisle", oldLocation.Substring(0, 2))
                            cmd.Parameters.AddWithValue("@Bay", oldLocation.Substring(2, 3))
                        ElseIf currentLocation.Contains("CALGARY") AndAlso oldLocation.Length >= 6 Then
                            cmd.Parameters.AddWithValue("@Aisle", oldLocation.Substring(0, 2))
                            cmd.Parameters.AddWithValue("@Bay", oldLocation.Substring(2, 4))
                        End If
                    End If

                    Dim result = cmd.ExecuteScalar()

                    If Not result Is Nothing AndAlso Not IsDBNull(result) Then
                        Dim newLotExt As String = result.ToString()

                        ' Diff_Ext is set on every Inventory row of the barcode to the extension
                        ' that was moved.
                        If UpdateInventoryLocation(lotNo, newLotExt, aisle, bay) Then
                            ' Update diffExt
                            sql = "UPDATE Inventory SET Diff_Ext = @DiffExt WHERE Barcode = @Barcode"
                            Using updateCmd As New SqlCommand(sql, CONN)
                                updateCmd.Parameters.AddWithValue("@DiffExt", newLotExt)
                                updateCmd.Parameters.AddWithValue("@Barcode", barcode)
                                updateCmd.ExecuteNonQuery()
                            End Using

                            ' Update DataGrid
                            DataGrid1.Rows(rowIndex).Cells(13).Value = 0
                            DataGrid1.Rows(rowIndex).Cells(15).Value = newLotExt

                            CompleteLocationUpdate(locId, barcode, "DIFFERENT EXT #4", aisle & bay)
                            Return True
                        End If
                    Else ' Can't find other lot_ext with same qty & with unlocated location (current_qty > 0 or reserve_qty > 0)
                        ' Column 4 is Item_Name; the note shows there until the grid is next
                        ' reloaded.
                        If DataGrid1.Rows(rowIndex).Cells.Count > 4 Then
                            DataGrid1.Rows(rowIndex).Cells(4).Value = "Can't Find different Ext"
                        End If
                    End If
                End Using

            End If

        Catch ex As Exception
            LogError("ProcessAlternativeExtLocationUpdate", ex)
        End Try

        Return False
    End Function

    Private Sub DataGrid1_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGrid1.CellMouseDown
        If e.Button = MouseButtons.Right AndAlso e.RowIndex >= 0 Then
            Try
                ' Right-clicking inside an existing selection keeps it, so multi-row actions still
                ' see every selected row; right-clicking elsewhere selects only that row.
                If Not DataGrid1.Rows(e.RowIndex).Selected Then
                    DataGrid1.ClearSelection()
                    DataGrid1.Rows(e.RowIndex).Selected = True
                End If
                RowNumber = e.RowIndex

                ' Safe way to get Selected_Lot
                Dim lotNoValue = DataGrid1.Rows(RowNumber).Cells(1).Value
                If Not IsDBNull(lotNoValue) AndAlso lotNoValue IsNot Nothing Then
                    Selected_Lot = lotNoValue.ToString()
                Else
                    Selected_Lot = ""
                End If

                CMSRightClick.Show(Cursor.Position)
            Catch ex As Exception
                LogError("DataGrid1_CellMouseDown", ex)
            End Try
        End If
    End Sub

    Private Sub DataGrid1_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DataGrid1.DataError
        ' Suppresses the grid's error dialog for values that fail to display or convert.
        e.ThrowException = False
    End Sub

    Private Sub DataGrid1_SelectionChanged(sender As Object, e As EventArgs) Handles DataGrid1.SelectionChanged
        TSSLabel2.Text = DataGrid1.Rows.GetRowCount(DataGridViewElementStates.Selected) & " -SELECTED"
    End Sub

    Private Sub TSMDelete_Click(sender As Object, e As EventArgs) Handles TSMDelete.Click
        Try
            Dim chk = MessageBox.Show("ARE YOU SURE YOU WANT TO DELETE " & DataGrid1.Rows.GetRowCount(DataGridViewElementStates.Selected) & " DATA?",
                                  "MULTI DELETE", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
            If chk = DialogResult.Yes Then
                DBopen(False)

                Dim counter As Integer = 0

                ' Process each selected row individually
                For Each row As DataGridViewRow In DataGrid1.SelectedRows

                    ' Only the Location entry is deleted; Inventory is not changed and no
                    ' Location_Log row is written.
                    Dim locId As String = GetSafeString(row.Cells(0).Value)

                    ' Single row delete - no WHERE IN clause issues
                    Dim sql As String = "DELETE FROM Location WHERE Loc_ID = @LocId"

                    If ExecuteParameterizedQuery(sql, "@LocId", locId) > 0 Then
                        counter += 1
                    End If
                Next

                MsgBox(counter & " records deleted!")
                REFRESHToolStripMenuItem_Click(sender, e)
            End If
        Catch ex As Exception
            MsgBox("Delete Error: " & ex.Message)
            LogError("TSMDelete_Click", ex)
        End Try
    End Sub

    Private Sub NEWUPDATEToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NEWUPDATEToolStripMenuItem.Click
        Try
            Dim chk = MessageBox.Show("ARE YOU SURE YOU WANT TO UPDATE " & DataGrid1.Rows.GetRowCount(DataGridViewElementStates.Selected) & " DATA?",
                                  "MULTI UPDATE", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
            If chk = DialogResult.Yes Then
                DBopen(False)

                Dim counter As Integer = 0

                ' Process each selected row individually - avoid complex SQL params
                For Each row As DataGridViewRow In DataGrid1.SelectedRows
                    Dim locId As String = GetSafeString(row.Cells(0).Value)
                    Dim barcode As String = GetSafeString(row.Cells(14).Value)
                    Dim zenmezoCheckValue = row.Cells(13).Value
                    Dim zenmezoCheck As Boolean = Not IsDBNull(zenmezoCheckValue) AndAlso zenmezoCheckValue IsNot Nothing AndAlso CBool(zenmezoCheckValue)
                    Dim sAisle As String = GetSafeString(row.Cells(8).Value)
                    Dim sBay As String = GetSafeString(row.Cells(9).Value)

                    Dim sql As String
                    If zenmezoCheck Then
                        ' Update to 0 and set job number
                        sql = "UPDATE Location SET ZENMEZO_Check = 0, Job_Number = @JobNumber, Timestamp = @Timestamp WHERE Loc_ID = @LocId"
                    Else
                        ' Update to 1 and clear job number
                        sql = "UPDATE Location SET ZENMEZO_Check = 1, Job_Number = '' WHERE Loc_ID = @LocId"
                    End If

                    ' Single operation per row - cleaner SQL
                    Using cmd As New SqlClient.SqlCommand(sql, CONN)
                        cmd.Parameters.AddWithValue("@JobNumber", Format(Now, "yyyyMMdd"))
                        cmd.Parameters.AddWithValue("@Timestamp", Now.ToString("yyyy/MM/dd HH:mm:ss"))
                        cmd.Parameters.AddWithValue("@LocId", locId)

                        If cmd.ExecuteNonQuery() > 0 Then
                            Location_Log(CInt(locId), barcode, "Manual Update " & User_ID, sAisle & sBay)
                            counter += 1
                        End If
                    End Using
                Next

                MsgBox(counter & " records updated!")
                REFRESHToolStripMenuItem_Click(sender, e)
            End If
        Catch ex As Exception
            MsgBox("Update Error: " & ex.Message)
            LogError("NEWUPDATEToolStripMenuItem_Click", ex)
        End Try
    End Sub

    Private Sub FORCEUPDATEToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FORCEUPDATEToolStripMenuItem.Click
        If DataGrid1.SelectedRows.Count = 0 Then
            MessageBox.Show("Please select rows to update.", "Notification", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return ' Exit the method if no rows are selected
        End If
        Try
            Dim chk = MessageBox.Show("IT WILL FORCE UPDATE " & DataGrid1.SelectedRows.Count & " SELECTED ITEMS." & vbCrLf & "THIS WILL OVERWRITE LOCATION/AISLE/BAY IF QTY > 0. ARE YOU SURE?",
                                      "FORCE UPDATE", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
            If chk = DialogResult.Yes Then
                DBopen(False)

                ' Use a transaction for consistency and performance
                Using transaction As SqlClient.SqlTransaction = CONN.BeginTransaction()
                    Try
                        Dim counter As Integer = 0
                        For Each row As DataGridViewRow In DataGrid1.SelectedRows
                            Dim locId As String = GetSafeString(row.Cells(0).Value)
                            Dim barcode As String = GetSafeString(row.Cells(14).Value)
                            Dim aisle As String = GetSafeString(row.Cells(8).Value)
                            Dim bay As String = GetSafeString(row.Cells(9).Value)
                            Dim location As String = GetSafeString(row.Cells(7).Value)
                            Dim building As String = Find_Building(aisle)

                            ' SQL logic:
                            ' Update all lots associated with this barcode
                            Dim sql = "UPDATE Inventory SET location = @Location, building = @Building, Aisle = @Aisle, Bay = @Bay " &
                          "WHERE Barcode = @Barcode AND (Current_Qty > 0 OR Reserve_Qty > 0)"

                            Using cmd As New SqlClient.SqlCommand(sql, CONN, transaction)
                                cmd.Parameters.AddWithValue("@Location", location)
                                cmd.Parameters.AddWithValue("@Building", building)
                                cmd.Parameters.AddWithValue("@Aisle", aisle)
                                cmd.Parameters.AddWithValue("@Bay", bay)
                                cmd.Parameters.AddWithValue("@Barcode", barcode)
                                cmd.ExecuteNonQuery()
                            End Using

                            ' Update Location table to mark as processed
                            sql = "UPDATE Location SET ZENMEZO_Check = 0, Job_Number = @JobNumber, Timestamp = @Timestamp WHERE Loc_ID = @LocId"
                            Using cmd As New SqlClient.SqlCommand(sql, CONN, transaction)
                                cmd.Parameters.AddWithValue("@JobNumber", Format(Now, "yyyyMMdd"))
                                cmd.Parameters.AddWithValue("@Timestamp", Now.ToString("yyyy/MM/dd HH:mm:ss"))
                                cmd.Parameters.AddWithValue("@LocId", locId)
                                cmd.ExecuteNonQuery()
                            End Using

                            ' Location_Log stores the barcode in its Lot_No column, and HISTORY
                            ' looks entries up the same way.
                            sql = "INSERT INTO Location_Log (Loc_ID, Lot_No, Action, Date, Location) VALUES (@LocId, @Barcode, @Action, @Date, @Location)"
                            Using cmdLog As New SqlClient.SqlCommand(sql, CONN, transaction)
                                cmdLog.Parameters.AddWithValue("@LocId", locId)
                                cmdLog.Parameters.AddWithValue("@Barcode", barcode)
                                cmdLog.Parameters.AddWithValue("@Action", "FORCE UPDATE")
                                cmdLog.Parameters.AddWithValue("@Date", Now)
                                cmdLog.Parameters.AddWithValue("@Location", aisle & bay)
                                cmdLog.ExecuteNonQuery()
                            End Using

                            counter += 1
                        Next

                        transaction.Commit()
                        MsgBox(counter & " Records Updated Successfully!")

                        ' Refresh the DataGrid
                        REFRESHToolStripMenuItem_Click(sender, e)

                    Catch ex As Exception
                        transaction.Rollback()
                        Throw ex
                    End Try
                End Using

            End If
        Catch ex As Exception
            MsgBox("Force Update Error: " & ex.Message)
            LogError("FORCEUPDATEToolStripMenuItem_Click", ex)
        Finally
            ' The refresh above has already used the connection before it is closed here.
            If Not CONN Is Nothing AndAlso CONN.State = ConnectionState.Open Then
                CONN.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Puts each selected entry back to pending with an empty job number, so the next UPDATE run
    ''' processes it again.
    ''' </summary>
    Private Sub RESTOREToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RESTOREToolStripMenuItem.Click
        Try
            Dim chk = MessageBox.Show("ARE YOU SURE YOU WANT TO RESTORE " & DataGrid1.Rows.GetRowCount(DataGridViewElementStates.Selected) & " DATA?",
                                  "MULTI RESTORE", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
            If chk = DialogResult.Yes Then
                DBopen(False)

                Dim counter As Integer = 0

                ' Process each selected row individually
                For Each row As DataGridViewRow In DataGrid1.SelectedRows
                    Dim locId As String = GetSafeString(row.Cells(0).Value)
                    Dim barcode As String = GetSafeString(row.Cells(14).Value)
                    Dim sAisle As String = GetSafeString(row.Cells(8).Value)
                    Dim sBay As String = GetSafeString(row.Cells(9).Value)

                    ' Single row operation - reliable
                    Dim sql As String = "UPDATE Location SET ZENMEZO_Check = 1, Job_Number = '' WHERE Loc_ID = @LocId"

                    Using cmd As New SqlClient.SqlCommand(sql, CONN)
                        cmd.Parameters.AddWithValue("@LocId", locId)

                        If cmd.ExecuteNonQuery() > 0 Then
                            Location_Log(CInt(locId), barcode, "Manual RESTORE", sAisle & sBay)
                            counter += 1
                        End If
                    End Using
                Next

                MsgBox(counter & " records restored!")
                REFRESHToolStripMenuItem_Click(sender, e)
            End If
        Catch ex As Exception
            MsgBox("Restore Error: " & ex.Message)
            LogError("RESTOREToolStripMenuItem_Click", ex)
        End Try
    End Sub

    Private Sub HISTORYToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HISTORYToolStripMenuItem.Click
        Try
            Panel2.Visible = True
            ds2.Clear()
            Dim barcode As String = GetSafeString(DataGrid1.Rows(RowNumber).Cells(14).Value)
            ' Shows the log for the right-clicked row's barcode, with the highest Loc_ID first.
            Dim sql As String = "SELECT Lot_No, Location, Action, Date FROM Location_Log WHERE Lot_no = @Barcode ORDER BY Loc_ID DESC"
            DBopen(False)

            Using cmd As New SqlClient.SqlCommand(sql, CONN)
                cmd.Parameters.AddWithValue("@Barcode", barcode)
                adapter2 = New SqlClient.SqlDataAdapter(cmd)
                adapter2.Fill(ds2)
            End Using

            DataGridView1.DataSource = ds2.Tables(0)
            ' Focus is needed so the panel closes through LostFocus when the user clicks
            ' elsewhere.
            DataGridView1.Focus()
        Catch ex As Exception
            MsgBox("History Error: " & ex.Message)
            LogError("HISTORYToolStripMenuItem_Click", ex)
        End Try
    End Sub

    Private Sub CHECKINVENTORYToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CHECKINVENTORYToolStripMenuItem.Click
        Try
            Dim NewList = New frmMLocation
            NewList.MdiParent = frmMain
            NewList.Show()
        Catch ex As Exception
            MsgBox("Check Inventory Error: " & ex.Message)
            LogError("CHECKINVENTORYToolStripMenuItem_Click", ex)
        End Try
    End Sub

    ' Manual update should ignore ZENMEZO_CHECK status
    Private Sub SETDIFFEXTToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SETDIFFEXTToolStripMenuItem.Click
        Try
            Dim barcode As String = GetSafeString(DataGrid1.Rows(RowNumber).Cells(14).Value)
            Dim diffExt As String = InputBox("PLEASE ENTER DIFFERENT EXTENTION (" & barcode & ")", "EDIT EXTENTION")

            ' Cancel returns an empty string, so it lands here too and nothing changes.
            If diffExt Is Nothing OrElse diffExt = "" Then
                MsgBox("CANCEL")
            ElseIf diffExt.All(AddressOf Char.IsDigit) Then
                ' Only digits are accepted, padded to two characters: "5" becomes "05" and "123"
                ' stays "123".
                diffExt = diffExt.PadLeft(2, "0"c)
                ' After Diff_Ext is saved for the barcode, the Stage 3 logic runs on this row even
                ' if it is already done.
                DBopen(False)

                ' Update Diff_Ext
                Dim sql As String = "UPDATE Inventory SET Diff_Ext = @DiffExt WHERE Barcode = @Barcode"
                Using cmd As New SqlClient.SqlCommand(sql, CONN)
                    cmd.Parameters.AddWithValue("@DiffExt", diffExt)
                    cmd.Parameters.AddWithValue("@Barcode", barcode)
                    cmd.ExecuteNonQuery()
                End Using
                ' Update DataGrid
                DataGrid1.Rows(RowNumber).Cells(15).Value = diffExt

                ' Process the target location update

                Dim success As Boolean = ProcessDiffExtLocationUpdate(RowNumber, True)

                If success Then
                    MsgBox("Target location updated successfully!")
                End If
                REFRESHToolStripMenuItem_Click(sender, e)
            Else
                MsgBox("Please enter digits only!")
            End If
        Catch ex As Exception
            MsgBox("Set Diff Ext Error: " & ex.Message)
            LogError("SETDIFFEXTToolStripMenuItem_Click", ex)
        End Try
    End Sub

    Private Sub DataGridView1_LostFocus(sender As Object, e As EventArgs) Handles DataGridView1.LostFocus
        Panel2.Visible = False
    End Sub

    Private Sub TSTextBox1_GotFocus(sender As Object, e As EventArgs) Handles TSTextBox1.GotFocus
        ' Because focus clears the box, pressing Enter without typing shows the pending list
        ' again.
        TSTextBox1.Text = ""
    End Sub

    Private Sub TSTextBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles TSTextBox1.KeyDown
        If e.KeyCode = Keys.Enter Then
            Try
                REFRESHToolStripMenuItem_Click(sender, e)
            Catch ex As Exception
                MsgBox("Search Error: " & ex.Message)
                LogError("TSTextBox1_KeyDown", ex)
            End Try
        End If
    End Sub

    Private Sub TSTextBox2_GotFocus(sender As Object, e As EventArgs) Handles TSTextBox2.GotFocus
        If TSTextBox2.Text = "LOT SEARCH" Then
            TSTextBox2.Text = ""
        End If
    End Sub

    Private Sub TSTextBox2_KeyDown(sender As Object, e As KeyEventArgs) Handles TSTextBox2.KeyDown
        If e.KeyCode = Keys.Enter Then
            Try
                DBopen(False)
                ds.Clear()
                ' The lot search includes done entries and returns only columns 0 to 15 of the
                ' pending order. The typed text is a prefix.
                Dim sql As String = "SELECT B.Loc_ID, A.Lot_No, A.Lot_Ext, A.Item_Code, A.Item_Name, A.Qty, A.Current_Qty, A.Location, " &
                                "B.Aisle, B.Bay, B.Old_Location, B.Date, B.Input_User, B.ZENMEZO_Check, B.Barcode, A.Diff_Ext " &
                                "FROM Location AS B INNER JOIN Inventory AS A ON A.Barcode = B.Barcode " &
                                "WHERE Lot_No LIKE @LotNo"

                Using cmd As New SqlClient.SqlCommand(sql, CONN)
                    cmd.Parameters.AddWithValue("@LotNo", TSTextBox2.Text & "%")
                    adapter = New SqlClient.SqlDataAdapter(cmd)
                    adapter.Fill(ds)
                End Using
                DataGrid1.DataSource = ds.Tables(0)
            Catch ex As Exception
                MsgBox("Search Error: " & ex.Message)
                LogError("TSTextBox2_KeyDown", ex)
            End Try
        End If
    End Sub

    Private Sub DateTimePicker1_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker1.ValueChanged
        ' yyyyMMdd is the Job_Number format, so picking a date shows the entries completed under
        ' that day's job number.
        TSTextBox1.Text = Format(DateTimePicker1.Value, "yyyyMMdd")
        REFRESHToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub SHOWALLToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SHOWALLToolStripMenuItem.Click
        Try
            DBopen(False)
            ds.Clear()
            ' SELECT * follows the Location table's own column order, while the cell indexes used
            ' by the context actions assume the joined query's order.
            Dim sql As String = "SELECT * FROM Location WHERE Input_Check = 1"
            Using cmd As New SqlClient.SqlCommand(sql, CONN)
                adapter = New SqlClient.SqlDataAdapter(cmd)
                adapter.Fill(ds)
            End Using
            DataGrid1.DataSource = ds.Tables(0)
        Catch ex As Exception
            MsgBox("Show All Error: " & ex.Message)
            LogError("SHOWALLToolStripMenuItem_Click", ex)
        End Try
    End Sub

    Private Sub BYNONUPDATEDToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BYNONUPDATEDToolStripMenuItem.Click
        Report_Name = "Loc_Change"
        frmReport.Show()
    End Sub

End Class
