Imports System
Imports System.Data
Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Data.Sql
Imports System.Data.OleDb
Public Class frmAgeing
    Dim adapter As SqlDataAdapter
    Dim reader As SqlDataReader
    Dim cmd As SqlCommand
    Dim ds As New DataSet
    Dim strSQL As String
    Dim Olecmd As OleDb.OleDbCommand
    Dim RowNumber As Integer
    Private Sub frmShipList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Set the default to All
        tsCboDays.SelectedIndex = 0

        ' ***** Populate the Customer Combo Prior To Connecting to the Database
        Try
            DBopen(False)
            ' ***** Populate the Customer Combo
            Dim adp As New SqlDataAdapter("SELECT CCode, CName FROM TSCustomer WHERE CType = 'COPRS' ORDER BY CCode", CONN)
            Dim ds As New DataSet()
            Dim dt As DataTable
            Dim dr As DataRow

            ' Fill all rows from the TSCustomer Table to a new DataTable in the DataSet
            adp.Fill(ds, "Customer")
            dt = ds.Tables("Customer")

            ' Add a temporary record as the first record for All Pallets
            dr = dt.NewRow
            dr("CCode") = "ALL CUSTOMERS"
            dr("CName") = ""
            dt.Rows.InsertAt(dr, 0)

            ' Populate Customer Combo List
            tsCboOwner.ComboBox.DisplayMember = "CCode"
            tsCboOwner.ComboBox.ValueMember = "CName"
            tsCboOwner.ComboBox.DataSource = dt
            tsCboOwner.SelectedIndex = 0

            DBClose()
        Catch ex As Exception
            MsgBox("Error loading customers: " & ex.Message)
        End Try
        ' ***** Populate the Customer Combo Prior To Connecting to the Database

        '  Click NEW SEARCH to DO CUSTOMER SELECTED SEARCH
        NEWSEARCHToolStripMenuItem_Click(sender, e)

    End Sub

    Private Sub REFRESHToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles REFRESHToolStripMenuItem.Click
        ' Fill adds rows to the existing table, so the old rows are cleared first.
        ds.Clear()
        ' NOW GET THE DATA
        ' SELECT CUSTOMER  
        Dim sql As String = "SELECT * FROM AGEING "

        ' Index 0 is the inserted ALL CUSTOMERS row.
        If tsCboOwner.SelectedIndex > 0 Then
            sql &= " WHERE OWNER = '" & tsCboOwner.Text.Replace("'", "''") & "' " ' skip the temp ALL record
        End If

        sql &= " ORDER BY OWNER"

        adapter = New SqlDataAdapter(sql, CONN)
        adapter.Fill(ds)
        DataGridView1.DataSource = ds.Tables(0)
        ApplyDaysFilter()
    End Sub


    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub DataGridView1_CellContentDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentDoubleClick
    End Sub

    Private Sub tsCboOwner_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tsCboOwner.SelectedIndexChanged
        If Me.IsHandleCreated Then REFRESHToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub EXITToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EXITToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub NEWSEARCHToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NEWSEARCHToolStripMenuItem.Click
        ' The cutoff is the end of the picked day. It is used both as every row's SHIP_DATE and as
        ' the shipped-after test.
        Dim fixDate As String = dtpfromDate.Value.ToString("yyyy-MM-dd 23:59:59")
        ' Initial Database Connection
        DBopen(False)

        ' DROP AGEING TABLE SINCE EACH SEARCH CREATES A NEW AGEING TABLE
        cmd = New SqlCommand("IF OBJECT_ID('AGEING', 'U') IS NOT NULL DROP TABLE AGEING", CONN)
        ' Each search rebuilds AGEING from scratch, and SELECT INTO below needs the table name to
        ' be free.
        cmd.ExecuteNonQuery()

        ' THEN CREATE THE NEW AGEING TABLE
        ' Create the report data table here
        ' ONLY GET WHAT WAS ON THE SHIPPED AND HASN'T BEEN BROUGHT BACK
        strSQL = "SELECT B.PRONUMBER, B.ITEM_Code, B.LOT_NUM, B.LOT_EXT, B.QTY, B.PALLETS, B.OWNER, CAST('" & fixDate & "' AS DATETIME) AS SHIP_DATE "
        strSQL &= "INTO AGEING "
        strSQL &= "FROM Ship_Item B "
        strSQL &= "INNER JOIN Shipping A ON A.PRONUMBER  = B.PRONUMBER "
        ' Lines shipped after the cutoff were still in stock on the chosen date.
        strSQL &= "WHERE A.SHIP_DATE > '" & fixDate & "' "

        cmd = New SqlCommand(strSQL, CONN)
        cmd.ExecuteNonQuery()

        ' NOW ADD WHAT IS IN INVENTORY
        strSQL = "INSERT INTO AGEING(Pronumber,Item_Code,Lot_Num,Lot_Ext,Qty,Pallets,Owner,Ship_Date) "
        ' Inventory rows get Pronumber '0'. CellFormatting relies on that value to shade them
        ' yellow.
        strSQL &= "SELECT '0' AS Pronumber, Item_Code, Lot_No, Lot_Ext, Qty, Pallets, Customer_ID AS OWNER, CAST('" & fixDate & "' AS DATETIME) AS Ship_DATE "
        strSQL &= "FROM Inventory WHERE Current_Qty > 0 OR Reserve_Qty > 0"

        cmd = New SqlCommand(strSQL, CONN)
        cmd.ExecuteNonQuery()

        ' ***************************************************************************************************************
        '       NOW MODIFY THE AGEING TABLE TO INCLUDE RECEIVE DATE, AGE (DAYS) AND AGE (MOS)
        ' ***************************************************************************************************************

        ' ADD RECEIVE DATE COLUMNS AND AGING COLUMNS TO THE REPORTING TABLE AGEING
        strSQL = "ALTER TABLE AGEING "
        ' These columns are added after SELECT INTO because SELECT INTO takes its columns from the
        ' select list. They stay NULL until the two updates below fill them.
        strSQL &= "ADD RECV_DATE Smalldatetime, AGE_DATE nVarchar(50), AGE_MONTH nVarchar(50)"

        cmd = New SqlCommand(strSQL, CONN)
        cmd.ExecuteNonQuery()

        ' Updates RECV_DATE IN AGEING TABLE WITH THE DATE INFORMATION FROM INVENTORY
        strSQL = "UPDATE AGEING SET RECV_DATE = "
        ' Each row takes the latest received date of any inventory row with the same lot. A lot
        ' with no match gets the current time, so the delete below drops it unless the chosen date
        ' is today.
        strSQL &= "ISNULL((SELECT MAX(RECEIVED_DATE) FROM Inventory WHERE LOT_NO = AGEING.LOT_NUM), getdate())"

        cmd = New SqlCommand(strSQL, CONN)
        cmd.ExecuteNonQuery()

        'UPDATES THE AGE COLUMNS
        strSQL = "UPDATE AGEING SET AGE_DATE = DATEDIFF(DAY, CONVERT(DATETIME, RECV_DATE, 103), CONVERT(DATETIME, SHIP_DATE, 103)), AGE_MONTH = DATEDIFF(MONTH, CONVERT(DATETIME, RECV_DATE, 103), CONVERT(DATETIME, SHIP_DATE, 103)) "

        ' DATEDIFF counts calendar boundaries crossed. For example, received on the 31st and cut
        ' off on the 1st of the next month gives 1 day and 1 month. The ages are stored as text,
        ' so the day filter converts AGE_DATE back to a number.
        cmd = New SqlCommand(strSQL, CONN)
        cmd.ExecuteNonQuery()

        ' Delete Lots Received After the selected date
        strSQL = "DELETE AGEING " & _
                 "WHERE RECV_DATE > '" & dtpfromDate.Value.ToString("yyyy-MM-dd 23:59:59") & "'"

        ' This runs after the age update, so lots received after the cutoff are removed even
        ' though they already have negative ages.
        cmd = New SqlCommand(strSQL, CONN)
        cmd.ExecuteNonQuery()

        ' DISPLAY THE DATA
        ds.Clear()
        adapter = New SqlDataAdapter("SELECT * FROM AGEING ORDER BY OWNER", CONN)
        adapter.Fill(ds)
        DataGridView1.DataSource = ds.Tables(0)
        ApplyDaysFilter()
    End Sub

    Private Sub ApplyDaysFilter()
        ' With no rows, the pallet total is shown as zero and this returns.
        If ds.Tables.Count = 0 OrElse ds.Tables(0).Rows.Count = 0 Then
            tsLblTotalPallets.Text = "Total Pallets: 0"
            Exit Sub
        End If
        Dim dv As DataView = ds.Tables(0).DefaultView
        Dim rowFilter As String = ""

        ' owner filtresi (varsa) koru
        If tsCboOwner.SelectedIndex > 0 Then
            ' NEW SEARCH loads every owner, so the owner choice has to be applied here as well.
            rowFilter = "OWNER = '" & tsCboOwner.Text.Replace("'", "''") & "'"
        End If

        ' Gün bazlı filtre (tsCboDays) — AGE_DATE sayısal hale getiriliyor
        If tsCboDays.SelectedIndex > 0 Then
            Dim days As Integer = 0
            ' This matches the item text set in the designer. The two lists must change together,
            ' or days stays 0 and no age filter is applied.
            Select Case tsCboDays.Text
                Case "> 7 Days" : days = 7
                Case "> 14 Days" : days = 14
                Case "> 21 Days" : days = 21
                Case "> 30 Days" : days = 30
            End Select

            If days > 0 Then
                ' AGE_DATE sayı olarak: gün olarak kontrol
                Dim daysFilter As String = "Convert(AGE_DATE, 'System.Int32') > " & days
                If rowFilter <> "" Then rowFilter &= " AND " & daysFilter Else rowFilter = daysFilter
            End If
        End If

        dv.RowFilter = rowFilter

        ' Total pallets hesapla (PALLETS kolonu kullanılıyor)
        Dim totalPallets As Integer = 0
        ' If there is no PALLETS column, QTY is summed instead.
        If ds.Tables(0).Columns.Contains("PALLETS") Then
            For Each rv As DataRowView In dv
                If Not IsDBNull(rv("PALLETS")) Then
                    totalPallets += Convert.ToInt32(rv("PALLETS"))
                End If
            Next
        Else
            ' PALLETS yoksa QTY alanını kullan
            For Each rv As DataRowView In dv
                If Not IsDBNull(rv("QTY")) Then
                    totalPallets += Convert.ToInt32(rv("QTY"))
                End If
            Next
        End If

        ' For example, 1234 shows as "1,234".
        tsLblTotalPallets.Text = "Total Pallets: " & totalPallets.ToString("#,##0")
    End Sub
    Private Sub tsCboDays_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tsCboDays.SelectedIndexChanged
        ApplyDaysFilter()
    End Sub
    Private Sub DataGridView1_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DataGridView1.CellFormatting
        ' Grid için PRONUMBER '0' olan satırları sarı yap
        If e.RowIndex < 0 OrElse e.RowIndex >= DataGridView1.Rows.Count Then Exit Sub
        Dim row = DataGridView1.Rows(e.RowIndex)
        If Not IsDBNull(row.Cells("PRONUMBER").Value) AndAlso row.Cells("PRONUMBER").Value.ToString() = "0" Then
            row.DefaultCellStyle.BackColor = Color.LightYellow
        Else
            row.DefaultCellStyle.BackColor = Color.White
        End If
    End Sub

End Class
