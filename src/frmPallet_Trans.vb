' A Windows form that keeps a pallet ledger (the Pallet_Trans table) for each owner. Choosing an
' owner in cmbOwner looks up its name and calls RefreshList, which fills the grid and the
' Regular/CHEP totals. A left click on a grid row loads it into the entry fields so Save updates
' it, and a right click deletes it. Save inserts a manual row whenever lblID is empty. Export
' copies a date range to Excel, and Recover copies Inbound rows that have no ledger row into
' Pallet_Trans; most database handlers open the connection with DBopen and close it with DBClose
' in a Finally block.
Imports System.Data.SqlClient
Public Class frmPallet_Trans
    ''' <summary>
    ''' Adapter that RefreshList rebuilds on every call to fill ds.
    ''' </summary>
    Dim sqladapter As SqlDataAdapter
    Dim sqladapter2 As SqlDataAdapter
    ''' <summary>
    ''' Reader that RefreshList uses for the totals query; it is closed before DBClose runs.
    ''' </summary>
    Dim reader As SqlDataReader
    ''' <summary>
    ''' Shared command object, replaced with a new SqlCommand by each handler before use.
    ''' </summary>
    Dim cmd As SqlCommand

    ''' <summary>
    ''' Holds the grid's rows; RefreshList clears and refills it, and DataGridView1 stays bound to
    ''' its first table.
    ''' </summary>
    Dim ds As New DataSet
    Dim ds2 As New DataSet
    Dim ds3 As New DataSet
    ''' <summary>
    ''' SQL text built piece by piece by RefreshList and btnSave_Click.
    ''' </summary>
    Dim strSQL As String
    ''' <summary>
    ''' Index of the grid row last pressed, set by DataGridView1_CellMouseDown and used for every
    ''' cell read in that handler.
    ''' </summary>
    Dim rownumber As Integer
    Dim CName As String
    Dim strSearch As String

    Dim adapter As SqlDataAdapter
    Dim cmdBuilder As SqlCommandBuilder
    Dim changes As DataSet

    ' Flag to prevent recursive calls
    Private isProcessingOwner As Boolean = False

    Private Sub frmPallet_Trans_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Binds the owner list. The local ds below is separate from the field of the same name, so
        ' the combo's data is never cleared by RefreshList.
        ApplyCustomFormatToAllDatePickers(Me, "yyyy-MM-dd")

        ' Load Customer for owner ComboBox
        Dim AFS As New SqlDataAdapter("SELECT CCode,CName from TSCustomer WHERE CType LIKE '%O%' order by CCode", Module1.CONN)
        Dim ds As New DataSet
        AFS.Fill(ds, "CCode")
        cmbOwner.DisplayMember = "CCode"
        cmbOwner.ValueMember = "CCode"
        ' DataSource is assigned last, after both member names are set. The binding can raise
        ' SelectedIndexChanged, which runs cmbOwner_Leave for the first owner.
        cmbOwner.DataSource = ds.Tables(0)
    End Sub

    Private Sub cmbOwner_Leave(sender As Object, e As EventArgs) Handles cmbOwner.Leave
        ' Prevent recursive calls
        If isProcessingOwner Then Exit Sub

        ' The flag is raised before the Try and lowered in Finally, so an exception cannot leave
        ' it set and block later owner changes.
        isProcessingOwner = True

        Try
            DBopen(False)
            If cmbOwner.Text <> "" Then
                ' Writing Text back in upper case can itself raise SelectedIndexChanged and
                ' re-enter this handler; the flag makes that inner call return at once.
                cmbOwner.Text = UCase(cmbOwner.Text)
                cmd = New SqlCommand("SELECT CName from TSCustomer WHERE CCode = @CCode", CONN)
                cmd.Parameters.AddWithValue("@CCode", cmbOwner.Text)
                ' ExecuteScalar gives Nothing when no customer row matches and DBNull when CName
                ' is NULL; both cases blank the name box.
                Dim result = cmd.ExecuteScalar()
                If result IsNot Nothing AndAlso Not IsDBNull(result) Then
                    txtOwnerN.Text = result.ToString
                Else
                    txtOwnerN.Text = ""
                End If

                ' Refresh the DataGridView when Owner is selected
                strSearch = "OWNER"
                RefreshList()
            End If
        Catch ex As Exception
            MessageBox.Show("Error loading Owner info: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            DBClose()
            isProcessingOwner = False
        End Try
    End Sub

    Private Sub RefreshList()
        ' Clear empties the rows but keeps the table, so Fill reloads the same table 0 that the
        ' grid is bound to.
        ds.Clear()
        Try
            DBopen(False)

            ' Pallet_Trans table has Owner and PONumber directly
            strSQL = "SELECT ID, Inbound_No, Outbound_No, Owner, PONumber, Description, Regular, Chep, Note, TDate, Username, Station, Trans_Time "
            strSQL &= "FROM Pallet_Trans WHERE OWNER = @Owner "
            If chkManualOnly.Checked = True Then
                ' Manual entries are the rows saved with Inbound_No 99 by btnSave_Click.
                strSQL &= "AND Inbound_No = 99 "
            End If
            strSQL &= "ORDER BY TDate DESC"

            cmd = New SqlCommand(strSQL, CONN)
            cmd.Parameters.AddWithValue("@Owner", cmbOwner.Text)
            sqladapter = New SqlDataAdapter(cmd)
            sqladapter.Fill(ds)
            Me.DataGridView1.DataSource = ds.Tables(0)

            ' Sum the CHEP and Regular Pallets for the selected owner
            cmd = New SqlCommand("SELECT ISNULL(SUM(Regular), 0), ISNULL(SUM(CHEP), 0) FROM Pallet_Trans WHERE Owner = @Owner", CONN)
            cmd.Parameters.AddWithValue("@Owner", cmbOwner.Text)
            reader = cmd.ExecuteReader()

            Dim Reg As Integer = 0
            Dim Chep As Integer = 0

            If reader.Read Then
                If Not IsDBNull(reader(0)) Then Reg = Convert.ToInt32(reader(0))
                If Not IsDBNull(reader(1)) Then Chep = Convert.ToInt32(reader(1))
            End If
            reader.Close()

            lblPCount.Text = "Total REGULAR Pallets - [ " & Reg & " ] CHEP Pallets - [ " & Chep & " ]"

            ' Clear entry fields after refresh
            lblID.Text = ""
            txtCPallet.Text = ""
            txtDescription.Text = ""
            txtnofRPallet.Text = ""
            txtNote.Text = ""

        Catch ex As Exception
            MessageBox.Show("Error refreshing list: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            DBClose()
        End Try
    End Sub

    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        If e.RowIndex > -1 Then
            DataGridView1.ClearSelection()
            DataGridView1.Rows(e.RowIndex).Selected = True
            ' Sends a synthetic left-button event with a click count of 2, so a double-click takes
            ' the same load-for-edit path as a left click.
            DataGridView1_CellMouseDown(sender, New DataGridViewCellMouseEventArgs(
                e.ColumnIndex, e.RowIndex, 0, 0,
                New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0)))
        End If
    End Sub

    Private Sub DataGridView1_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseDown
        ' RowIndex -1 is the header row, which is ignored.
        If e.RowIndex > -1 Then
            rownumber = e.RowIndex
            If e.Button = Windows.Forms.MouseButtons.Right OrElse e.Button = MouseButtons.Left Then
                DataGridView1.ClearSelection()
                DataGridView1.Rows(rownumber).Selected = True
            End If

            ' Rows whose TDate is DBNull are skipped for both edit and delete.
            If Not DataGridView1.Rows(rownumber).Cells("TDate").Value Is DBNull.Value Then

                If e.Button = MouseButtons.Left Then
                    ' A non-empty lblID switches btnSave_Click from INSERT to UPDATE for this ID.
                    lblID.Text = DataGridView1.Rows(rownumber).Cells("ID").Value.ToString
                    cmbOwner.Text = DataGridView1.Rows(rownumber).Cells("Owner").Value.ToString
                    txtDescription.Text = DataGridView1.Rows(rownumber).Cells("Description").Value.ToString
                    txtnofRPallet.Text = DataGridView1.Rows(rownumber).Cells("Regular").Value.ToString
                    txtCPallet.Text = DataGridView1.Rows(rownumber).Cells("Chep").Value.ToString
                    txtNote.Text = DataGridView1.Rows(rownumber).Cells("Note").Value.ToString
                    DTPicker.Value = Convert.ToDateTime(DataGridView1.Rows(rownumber).Cells("TDate").Value)
                    txtnofRPallet.Focus()
                ElseIf e.Button = MouseButtons.Right Then
                    ' Delete functionality - prevent deletion of auto-generated invoice records
                    Dim inboundNoVal = DataGridView1.Rows(rownumber).Cells("Inbound_No").Value
                    Dim pallNumVal = DataGridView1.Rows(rownumber).Cells("PoNumber").Value
                    ' Only rows with Inbound_No 99 and a non-blank PONumber are blocked. Manual
                    ' saves write an empty PoNumber, so they pass to the confirmation. Recovered
                    ' rows carry the Inbound Pronumber rather than 99, so this check does not stop
                    ' them either.
                    If inboundNoVal IsNot DBNull.Value AndAlso Convert.ToInt32(inboundNoVal) = 99 AndAlso
                       pallNumVal IsNot DBNull.Value AndAlso pallNumVal.ToString.Trim <> "" Then
                        MessageBox.Show("This record was automatically generated by an invoice (" & pallNumVal.ToString & ") and cannot be deleted here.",
                                        "Delete Blocked", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If

                    Dim result As DialogResult
                    ' Button2 (No) is the default, so pressing Enter does not delete.
                    result = MessageBox.Show("ARE YOU SURE YOU WANT TO DELETE DATA? " & DataGridView1.Rows(rownumber).Cells("ID").Value.ToString, "Pallet Trans DELETE", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)
                    If result = DialogResult.Yes Then
                        Try
                            DBopen(False)
                            cmd = New SqlCommand("DELETE FROM Pallet_Trans WHERE ID = @ID", CONN)
                            cmd.Parameters.AddWithValue("@ID", DataGridView1.Rows(rownumber).Cells("ID").Value)
                            cmd.ExecuteNonQuery()
                            User_Log("DEL PT ID: " & DataGridView1.Rows(rownumber).Cells("ID").Value.ToString)
                        Catch ex As Exception
                            MessageBox.Show("Delete Error: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Finally
                            DBClose()
                        End Try
                        ' Runs after the Finally whether or not the delete worked, so the grid
                        ' shows what the table now holds.
                        RefreshList()
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub btnExportExcel_Click(sender As Object, e As EventArgs) Handles btnExportExcel.Click
        If cmbOwner.Text.Trim() = "" Then
            MessageBox.Show("Please select an Owner.", "Validation", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' The button stays off until the Finally, so a second click cannot start another Excel
        ' export during this one.
        btnExportExcel.Enabled = False

        Dim cReport As Object = Nothing
        Dim cWorkbook As Object = Nothing
        Dim cSheet As Object = Nothing

        Try
            ' Excel is driven through late-bound COM objects held as Object, so there is no
            ' compile-time reference to the Excel library.
            cReport = CreateObject("Excel.Application")

            If cReport Is Nothing Then
                MessageBox.Show("Excel is not properly installed!!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            cWorkbook = cReport.Workbooks.Add
            cSheet = cWorkbook.Sheets(1)

            ' Add headers
            Dim headers() As String = {"ID", "Inbound_No", "Outbound_No", "Owner", "PONumber", "Description", "Regular", "Chep", "Note", "Date", "Username", "Station", "Trans_Time"}
            For i As Integer = 0 To headers.Length - 1
                cSheet.Cells(1, i + 1) = headers(i)
            Next

            ' Fetch data with date filter
            Call DBopen(False)

            ' Query filters by Owner (direct column) and TDate range
            Dim exportSQL As String = "SELECT ID, Inbound_No, Outbound_No, Owner, PONumber, Description, Regular, Chep, Note, TDate, Username, Station, Trans_Time " & _
                "FROM Pallet_Trans WHERE OWNER = @Owner " & _
                "AND CONVERT(date, TDate) >= @FromDate AND CONVERT(date, TDate) <= @ToDate " & _
                "ORDER BY TDate DESC"

            Using exportCmd As New SqlCommand(exportSQL, CONN)
                exportCmd.Parameters.AddWithValue("@Owner", cmbOwner.Text)
                exportCmd.Parameters.AddWithValue("@FromDate", dtpExportFrom.Value.Date)
                exportCmd.Parameters.AddWithValue("@ToDate", dtpExportTo.Value.Date)

                Using exportReader As SqlDataReader = exportCmd.ExecuteReader()
                    ' Row 1 holds the headers, so data starts on row 2.
                    Dim row As Integer = 2

                    While exportReader.Read()
                        For col As Integer = 0 To headers.Length - 1
                            ' Every value goes to Excel as text, one COM call per cell;
                            ' DBNull.ToString gives an empty string, so NULL fields become blank
                            ' cells.
                            cSheet.Cells(row, col + 1) = exportReader(col).ToString()
                        Next
                        row += 1
                    End While
                End Using
            End Using

            ' Excel is shown and left running for the user; the Finally only drops this form's COM
            ' references.
            cReport.Visible = True

        Catch ex As Exception
            MessageBox.Show("Export Error: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

            If Not cReport Is Nothing Then
                Try
                    ' On failure the hidden Excel instance is told to quit; any error from Quit is
                    ' ignored so the original message stays the one reported.
                    cReport.Quit()
                Catch ex2 As Exception
                End Try
            End If
        Finally
            Call DBClose()
            btnExportExcel.Enabled = True
            ' References are released child first: sheet, then workbook, then application.
            ReleaseObject(cSheet)
            ReleaseObject(cWorkbook)
            ReleaseObject(cReport)
        End Try
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' Disabled for the whole save; the outer Finally re-enables it, including on the
        ' validation Exit Sub paths.
        btnSave.Enabled = False
        Try
            If cmbOwner.Text.Trim() = "" Then
                MessageBox.Show("Please select an Owner.", "Validation", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' Val reads the leading number and gives 0 for non-numeric text. A save needs a
            ' non-zero Regular or CHEP count, or a description. Example: "0", "" and a blank
            ' description are rejected; "12abc" counts as 12.
            If Val(txtnofRPallet.Text) = 0 AndAlso Val(txtCPallet.Text) = 0 AndAlso txtDescription.Text.Trim() = "" Then
                MessageBox.Show("Please enter pallet quantities or description.", "Validation", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            Try
                DBopen(False)

                If lblID.Text = "" Then
                    ' Insert new record
                    strSQL = "INSERT INTO Pallet_Trans (Inbound_No, Owner, PoNumber, Description, Regular, Chep, Note, TDate, Username, Station, Trans_Time) "
                    strSQL &= "VALUES (@Inbound_No, @Owner, @PoNumber, @Description, @Regular, @Chep, @Note, @TDate, @Username, @Station, @Trans_Time)"
                    cmd = New SqlCommand(strSQL, CONN)
                    ' 99 marks a manual row; the Manual Only filter and the delete check both test
                    ' for it.
                    cmd.Parameters.Add("@Inbound_No", SqlDbType.Int).Value = 99  ' Manual entry
                    cmd.Parameters.Add("@Owner", SqlDbType.NVarChar, 50).Value = Me.cmbOwner.Text
                    cmd.Parameters.Add("@PoNumber", SqlDbType.NVarChar, 50).Value = ""  ' No PO for manual
                    cmd.Parameters.Add("@Description", SqlDbType.NVarChar, 50).Value = Me.txtDescription.Text
                    cmd.Parameters.Add("@Regular", SqlDbType.Int).Value = Val(Me.txtnofRPallet.Text)
                    cmd.Parameters.Add("@Chep", SqlDbType.Int).Value = Val(Me.txtCPallet.Text)
                    cmd.Parameters.Add("@Note", SqlDbType.NVarChar, 50).Value = Me.txtNote.Text
                    ' SmallDateTime keeps only minute precision, so the picker's seconds are not
                    ' stored.
                    cmd.Parameters.Add("@TDate", SqlDbType.SmallDateTime).Value = Me.DTPicker.Value
                    cmd.Parameters.Add("@Username", SqlDbType.NVarChar, 50).Value = Module1.Username
                    cmd.Parameters.Add("@Station", SqlDbType.NVarChar, 50).Value = Environment.MachineName.ToString()
                    cmd.Parameters.Add("@Trans_Time", SqlDbType.SmallDateTime).Value = Now()
                    cmd.ExecuteNonQuery()

                    ' Only the first 20 characters of the description go into the log entry.
                    Dim vDesc = If(Me.txtDescription.Text.Length > 20, Me.txtDescription.Text.Substring(0, 20), Me.txtDescription.Text)
                    User_Log("INS PT: " & Me.cmbOwner.Text & " / " & vDesc)
                Else
                    ' Update existing record
                    strSQL = "UPDATE Pallet_Trans SET Owner = @Owner, PoNumber = ISNULL(PoNumber, @PoNumber), Description = @Description, "
                    strSQL &= "Regular = @Regular, Chep = @Chep, Note = @Note, TDate = @TDate, "
                    strSQL &= "Username = @Username, Station = @Station, Trans_Time = @Trans_Time "
                    strSQL &= "WHERE ID = @ID"
                    cmd = New SqlCommand(strSQL, CONN)
                    cmd.Parameters.Add("@Owner", SqlDbType.NVarChar, 50).Value = Me.cmbOwner.Text
                    ' An update keeps the stored PoNumber, writing an empty one only where it is NULL,
                    ' and never changes Inbound_No.
                    cmd.Parameters.Add("@PoNumber", SqlDbType.NVarChar, 50).Value = ""  ' No PO for manual
                    cmd.Parameters.Add("@Description", SqlDbType.NVarChar, 50).Value = Me.txtDescription.Text
                    cmd.Parameters.Add("@Regular", SqlDbType.Int).Value = Val(Me.txtnofRPallet.Text)
                    cmd.Parameters.Add("@Chep", SqlDbType.Int).Value = Val(Me.txtCPallet.Text)
                    cmd.Parameters.Add("@Note", SqlDbType.NVarChar, 50).Value = Me.txtNote.Text
                    cmd.Parameters.Add("@TDate", SqlDbType.SmallDateTime).Value = Me.DTPicker.Value
                    cmd.Parameters.Add("@Username", SqlDbType.NVarChar, 50).Value = Module1.Username
                    cmd.Parameters.Add("@Station", SqlDbType.NVarChar, 50).Value = Environment.MachineName.ToString()
                    cmd.Parameters.Add("@Trans_Time", SqlDbType.SmallDateTime).Value = Now()
                    ' lblID holds the ID that the grid loaded; its text is converted to an int
                    ' when the command runs, and a conversion error lands in the Catch below.
                    cmd.Parameters.Add("@ID", SqlDbType.Int).Value = lblID.Text
                    cmd.ExecuteNonQuery()
                    User_Log("UPD PT ID: " & lblID.Text)
                End If

            Catch ex As Exception
                MessageBox.Show("Save Error: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                DBClose()
            End Try

            ' Runs whether or not the save worked, so the entry fields are cleared in both cases.
            RefreshList()
        Finally
            btnSave.Enabled = True
        End Try
    End Sub

    Private Sub cmbOwner_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbOwner.SelectedIndexChanged
        ' Choosing from the list takes the same path as leaving the box; isProcessingOwner keeps
        ' the two events from nesting.
        cmbOwner_Leave(sender, e)
    End Sub

    ' Manual Only checkbox handler
    Private Sub chkManualOnly_CheckedChanged(sender As Object, e As EventArgs) Handles chkManualOnly.CheckedChanged
        ' Refresh the list whenever the checkbox state changes
        If cmbOwner.Text <> "" Then
            ' With no owner there is nothing to query, so the list is left as it is.
            RefreshList()
        End If
    End Sub

    ' Recover Missing Records - Insert ALL missing Inbound records directly into Pallet_Trans
    Private Sub btnRecoverMissing_Click(sender As Object, e As EventArgs) Handles btnRecoverMissing.Click
        If cmbOwner.Text.Trim() = "" Then
            MessageBox.Show("Please select an Owner first.", "Validation", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' Re-enabled in the Finally, which also runs on each early Exit Sub below.
        btnRecoverMissing.Enabled = False
        Try
            DBopen(False)

            ' Step 1: Count missing records (Inbound exists but no Pallet_Trans entry)
            ' Match by Inbound.Pronumber = Pallet_Trans.Inbound_No
            Dim countSQL As String = "SELECT COUNT(*) FROM Inbound i " & _
                "WHERE i.Owner = @Owner " & _
                "AND ISNULL(i.IsCancel, 0) = 0 " & _
                "AND i.Pallets > 0 " & _
                "AND (ISNULL(i.NofRPallet, 0) > 0 OR ISNULL(i.NofCPallet, 0) > 0) " & _
                "AND NOT EXISTS ( " & _
                "    SELECT 1 FROM Pallet_Trans pt " & _
                "    WHERE pt.Inbound_No = i.Pronumber AND pt.Owner = i.Owner " & _
                ")"

            Dim countCmd As New SqlCommand(countSQL, CONN)
            countCmd.Parameters.AddWithValue("@Owner", cmbOwner.Text)
            Dim missingCount As Integer = Convert.ToInt32(countCmd.ExecuteScalar())

            If missingCount = 0 Then
                MessageBox.Show("No missing records found. All Inbound records are already in the ledger.", "Recover Missing", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' Step 2: Calculate total pallets to be recovered
            Dim sumSQL As String = "SELECT SUM(ISNULL(i.NofRPallet, 0)) AS TotalReg, " & _
                "SUM(ISNULL(i.NofCPallet, 0)) AS TotalChep " & _
                "FROM Inbound i " & _
                "WHERE i.Owner = @Owner " & _
                "AND ISNULL(i.IsCancel, 0) = 0 " & _
                "AND i.Pallets > 0 " & _
                "AND (ISNULL(i.NofRPallet, 0) > 0 OR ISNULL(i.NofCPallet, 0) > 0) " & _
                "AND NOT EXISTS ( " & _
                "    SELECT 1 FROM Pallet_Trans pt " & _
                "    WHERE pt.Inbound_No = i.Pronumber AND pt.Owner = i.Owner " & _
                ")"

            Dim sumCmd As New SqlCommand(sumSQL, CONN)
            sumCmd.Parameters.AddWithValue("@Owner", cmbOwner.Text)
            Dim sumReader As SqlDataReader = sumCmd.ExecuteReader()

            Dim totalReg As Integer = 0
            Dim totalChep As Integer = 0
            If sumReader.Read() Then
                ' These values are read without a DBNull check; a non-zero count means the sums
                ' cover at least one row, so SUM returns a number.
                totalReg = Convert.ToInt32(sumReader("TotalReg"))
                totalChep = Convert.ToInt32(sumReader("TotalChep"))
            End If
            sumReader.Close()

            ' Confirm recovery with user
            Dim findMsg As String = String.Format("Found {0} missing Inbound records for [{1}]." & vbCrLf & vbCrLf &
                "Total pallets to recover:" & vbCrLf &
                "  Regular: {2}" & vbCrLf &
                "  CHEP: {3}" & vbCrLf & vbCrLf &
                "Do you want to insert them into the ledger?", missingCount, cmbOwner.Text, totalReg, totalChep)

            Dim ans As DialogResult = MessageBox.Show(findMsg, "Recover Missing Records",
                MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

            ' No is the default button, so nothing is inserted unless Yes is chosen explicitly.
            If ans <> DialogResult.Yes Then Exit Sub

            ' Step 3: Get all missing records and insert into Pallet_Trans
            Dim selectSQL As String = "SELECT i.Pronumber, i.Owner, i.PoNumber, i.MEMO, " & _
                "ISNULL(i.NofRPallet, 0) AS RegularVal, " & _
                "ISNULL(i.NofCPallet, 0) AS ChepVal, " & _
                "i.Recv_Date " & _
                "FROM Inbound i " & _
                "WHERE i.Owner = @Owner " & _
                "AND ISNULL(i.IsCancel, 0) = 0 " & _
                "AND i.Pallets > 0 " & _
                "AND (ISNULL(i.NofRPallet, 0) > 0 OR ISNULL(i.NofCPallet, 0) > 0) " & _
                "AND NOT EXISTS ( " & _
                "    SELECT 1 FROM Pallet_Trans pt " & _
                "    WHERE pt.Inbound_No = i.Pronumber AND pt.Owner = i.Owner " & _
                ")"

            Dim selectCmd As New SqlCommand(selectSQL, CONN)
            selectCmd.Parameters.AddWithValue("@Owner", cmbOwner.Text)
            Dim rdr As SqlDataReader = selectCmd.ExecuteReader()

            Dim dt As New DataTable()
            ' Loading every row into a DataTable first means the reader is no longer in use when
            ' the inserts below run on the same connection.
            dt.Load(rdr)

            Dim insertOK As Integer = 0
            Dim insertErr As Integer = 0

            For Each dtRow As DataRow In dt.Rows
                ' Each row has its own Try, so a failed insert is only counted and the loop
                ' carries on. There is no transaction, so rows already inserted stay in place.
                Try
                    Dim insertSQL As String = "INSERT INTO Pallet_Trans " & _
                        "(Inbound_No, Outbound_No, Owner, PoNumber, Description, Regular, Chep, Note, TDate, " & _
                        "Username, Station, Trans_Time) " & _
                        "VALUES (@Inbound_No, 0, @Owner, @PoNumber, @Description, @Regular, @Chep, @Note, @TDate, " & _
                        "@Username, @Station, @Trans_Time)"

                    Dim insertCmd As New SqlCommand(insertSQL, CONN)
                    ' Storing the Pronumber in Inbound_No is what the NOT EXISTS test matches, so
                    ' a recovered row is not found as missing again; a second run reports none.
                    insertCmd.Parameters.Add("@Inbound_No", SqlDbType.Int).Value = dtRow("Pronumber")
                    insertCmd.Parameters.Add("@Owner", SqlDbType.NVarChar, 50).Value = dtRow("Owner").ToString()
                    insertCmd.Parameters.Add("@PoNumber", SqlDbType.NVarChar, 50).Value = If(IsDBNull(dtRow("PoNumber")), "", dtRow("PoNumber").ToString())
                    insertCmd.Parameters.Add("@Description", SqlDbType.NVarChar, 50).Value = If(IsDBNull(dtRow("MEMO")), "", dtRow("MEMO").ToString())
                    insertCmd.Parameters.Add("@Regular", SqlDbType.Int).Value = Convert.ToInt32(dtRow("RegularVal"))
                    insertCmd.Parameters.Add("@Chep", SqlDbType.Int).Value = Convert.ToInt32(dtRow("ChepVal"))
                    insertCmd.Parameters.Add("@Note", SqlDbType.NVarChar, 50).Value = "RECOVERED"
                    ' A NULL Recv_Date makes Convert.ToDateTime throw, and that row is counted
                    ' under Errors.
                    insertCmd.Parameters.Add("@TDate", SqlDbType.SmallDateTime).Value = Convert.ToDateTime(dtRow("Recv_Date"))
                    insertCmd.Parameters.Add("@Username", SqlDbType.NVarChar, 50).Value = Module1.Username
                    insertCmd.Parameters.Add("@Station", SqlDbType.NVarChar, 50).Value = Environment.MachineName.ToString()
                    insertCmd.Parameters.Add("@Trans_Time", SqlDbType.SmallDateTime).Value = Now()
                    insertCmd.ExecuteNonQuery()
                    insertOK += 1
                Catch ex As Exception
                    insertErr += 1
                End Try
            Next

            Dim resMsg As String = String.Format("Recovery Complete!" & vbCrLf & vbCrLf &
                "Successfully inserted: {0} records" & vbCrLf &
                "Errors: {1}", insertOK, insertErr)
            MessageBox.Show(resMsg, "Recover Missing", MessageBoxButtons.OK, MessageBoxIcon.Information)

            ' Refresh the DataGridView
            RefreshList()

        Catch ex As Exception
            MessageBox.Show("Recovery Error: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            DBClose()
            btnRecoverMissing.Enabled = True
        End Try
    End Sub

    Private Sub ReleaseObject(ByVal obj As Object)
        Try
            If obj IsNot Nothing Then
                ' ReleaseComObject drops this runtime's reference to the COM object. Because obj
                ' is passed ByVal, setting it to Nothing changes only the parameter, not the
                ' caller's variable.
                System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
                obj = Nothing
            End If
        Catch ex As Exception
            obj = Nothing
        Finally
            ' GC.Collect runs on every call, so the three releases after an export each start a
            ' collection.
            GC.Collect()
        End Try
    End Sub

End Class
