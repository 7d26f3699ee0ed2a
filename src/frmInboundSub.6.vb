' Handlers for the inbound-receiving form that add inventory without printing labels, fill item
' details when fields are left, edit notes, and pick customers from a shared grid. Each database
' handler calls DBopen(False) first and then builds queries in the shared strSQL and cmd against
' CONN. txt_Code_Leave is the exception: it declares its own local cmd and strSQL. The add flow
' runs in a fixed order: lot, item code, name, quantity and location are entered through the Leave
' handlers; btnAddNoLabel then refreshes the product master, writes one Inventory row per copy,
' and writes one LOT summary row. After that, RefreshInbound reloads the view.
Imports System.Data.SqlClient

Partial Public Class frmInboundSub
    Inherits System.Windows.Forms.Form

    Private Sub btnAddNoLabel_Click(sender As Object, e As EventArgs) Handles btnAddNoLabel.Click
        ' Posted receipts cannot take new inventory, so a click does nothing on them.
        If lblStatus.Text <> "Posted" Then

            Dim Last_Lot As Integer
            Dim LotExt As Integer
            Dim Aisle As String
            Dim Bay As String
            Dim Rack As String
            Call DBopen(False)
            ' The lot, item code and location are all required. Owner, name and quantity are not
            ' checked here.
            If String.IsNullOrEmpty(txt_Lot.Text) Or String.IsNullOrEmpty(txt_Code.Text) Or String.IsNullOrEmpty(cmbLocation.Text) Then
                MsgBox("PLEASE CHECK YOUR INPUT DATA THERE IS EMPTY SPACE")

            Else
                ' Items whose name contains DAMAGE in any letter case are left out of the product
                ' master. Their inventory rows are still written below.
                If txt_PName.Text.ToUpper.Contains("DAMAGE") = False Then

                    strSQL = "SELECT Count(*) FROM TSProduct WHERE Item_Num = @ItemNo "
                    cmd = New SqlCommand(strSQL, CONN)
                    cmd.Parameters.AddWithValue("@ItemNo", txt_Code.Text)
                    Dim ItemCount As Integer = CInt(cmd.ExecuteScalar)
                    ' When the item code exists under more than one owner, only the row for the
                    ' selected owner gets the new description. When it exists once, that single
                    ' row also takes the selected owner. For example, an item held only by owner A
                    ' and received for owner B becomes B's item.
                    If ItemCount > 0 Then
                        If ItemCount > 1 Then
                            strSQL = "UPDATE TSProduct SET Description = @Description "
                            strSQL = strSQL & " WHERE Item_Num = @ItemNo AND Owner = @Owner "
                        Else
                            strSQL = "UPDATE TSProduct SET Description = @Description, Owner = @Owner"
                            strSQL = strSQL & " WHERE Item_Num = @ItemNo "

                        End If

                        cmd = New SqlCommand(strSQL, CONN)
                        cmd.Parameters.AddWithValue("@Description", txt_PName.Text)
                        cmd.Parameters.AddWithValue("@ItemNo", txt_Code.Text)
                        cmd.Parameters.AddWithValue("@Owner", cmbOwner.Text)
                        cmd.ExecuteNonQuery()
                    Else
                        strSQL = "INSERT INTO TSProduct (Owner, Item_Num, Description) "
                        strSQL = strSQL & " VALUES (@Owner, @ItemNo, @Description)"
                        cmd = New SqlCommand(strSQL, CONN)
                        cmd.Parameters.AddWithValue("@Owner", cmbOwner.Text)
                        cmd.Parameters.AddWithValue("@ItemNo", txt_Code.Text)
                        cmd.Parameters.AddWithValue("@Description", txt_PName.Text)
                        cmd.ExecuteNonQuery()
                    End If
                End If



                ' Aisle, Bay and Rack come from the product row for this item and owner. They
                ' become empty strings when no such row exists, such as for a DAMAGE item that was
                ' never added.
                cmd = New SqlCommand("SELECT Aisle FROM TSProduct WHERE Item_Num = @ItemNo AND OWNER = @Owner ", CONN)
                cmd.Parameters.AddWithValue("@ItemNo", txt_Code.Text)
                cmd.Parameters.AddWithValue("@Owner", cmbOwner.Text)
                If Not cmd.ExecuteScalar Is Nothing Then Aisle = CStr(cmd.ExecuteScalar) Else Aisle = ""

                cmd = New SqlCommand("SELECT Bay FROM TSProduct WHERE Item_Num = @ItemNo AND OWNER = @Owner ", CONN)
                cmd.Parameters.AddWithValue("@ItemNo", txt_Code.Text)
                cmd.Parameters.AddWithValue("@Owner", cmbOwner.Text)
                If Not cmd.ExecuteScalar Is Nothing Then Bay = CStr(cmd.ExecuteScalar) Else Bay = ""

                cmd = New SqlCommand("SELECT Rack FROM TSProduct WHERE Item_Num = @ItemNo AND OWNER = @Owner ", CONN)
                cmd.Parameters.AddWithValue("@ItemNo", txt_Code.Text)
                cmd.Parameters.AddWithValue("@Owner", cmbOwner.Text)
                If Not cmd.ExecuteScalar Is Nothing Then Rack = CStr(cmd.ExecuteScalar) Else Rack = ""

                ' One JobID, the current maximum plus one (1 while Lot has no rows), is shared by
                ' every row of this batch and by the LOT record written after the loop.
                cmd = New SqlCommand("SELECT MAX(JobID) FROM Lot", CONN)
                cmd.CommandType = CommandType.Text
                If cmd.ExecuteScalar Is DBNull.Value Then Last_Lot = 1 Else Last_Lot = cmd.ExecuteScalar + 1

                cmd = New SqlCommand("SELECT MAX(Lot_Ext) FROM Inventory WHERE Lot_No = @LotNo ", CONN)
                cmd.CommandType = CommandType.Text
                cmd.Parameters.AddWithValue("@LotNo", txt_Lot.Text)
                ' The next extension follows the highest one already used for this lot, so
                ' repeated receipts on one lot keep numbering upward. A lot with no inventory rows
                ' starts at 0.
                If cmd.ExecuteScalar Is DBNull.Value Then LotExt = 0 Else LotExt = cmd.ExecuteScalar + 1

                ' One Inventory row is written per copy. For example, 3 copies with LotExt
                ' starting at 0 give extensions 00, 01 and 02, and all three rows share the JobID
                ' Last_Lot.
                For i = 0 To nudCopiesU.Value - 1 Step 1
                    strSQL = "INSERT INTO Inventory (LOT_No, LOT_Ext, Item_Code, Item_Name, Qty, Current_Qty, Customer_ID, Barcode, JobID, Receive_ID, SShip_ID,  "
                    strSQL = strSQL & "Received_Date, Ship_Date, Expire_Date, Create_Date, Location, Building, Aisle, Bay, Rack, Pallets, Active, User_ID, Last_Trans, Last_Trans_Date, Print_Location) "
                    strSQL = strSQL & "VALUES (@LOT_No, @LOT_Ext, @Item_Code, @Item_Name, @Qty, @Current_Qty, @Customer_ID, @Barcode, @JobID, @Receive_ID, @SShip_ID, "
                    strSQL = strSQL & "@Received_Date, @Ship_Date, @Expire_Date, @Create_Date, @Location, @Building, @Aisle, @Bay, @Rack, @Pallets, @Active, @User_ID, @Last_Trans, @Last_Trans_Date,@Print_Loc)"
                    strSQL = strSQL & "; SELECT SCOPE_IDENTITY()"
                    cmd = New SqlCommand(strSQL, CONN)
                    cmd.CommandType = CommandType.Text
                    cmd.Parameters.Add("@LOT_No", SqlDbType.NVarChar, 50).Value = txt_Lot.Text
                    ' The extension is stored as two-digit text, so a barcode for lot 1501 reads
                    ' 1501-00, 1501-01 and so on.
                    cmd.Parameters.Add("@LOT_Ext", SqlDbType.NVarChar, 50).Value = LotExt.ToString("00")
                    cmd.Parameters.Add("@Item_Code", SqlDbType.NVarChar, 50).Value = txt_Code.Text
                    cmd.Parameters.Add("@Item_Name", SqlDbType.NVarChar, 50).Value = txt_PName.Text
                    ' The quantity text is passed to a Float parameter, so it must convert to a
                    ' number when the command runs. Qty and Current_Qty start equal at receipt.
                    cmd.Parameters.Add("@Qty", SqlDbType.Float).Value = txt_UQTY.Text
                    cmd.Parameters.Add("@Current_Qty", SqlDbType.Float).Value = txt_UQTY.Text
                    cmd.Parameters.Add("@Customer_ID", SqlDbType.NVarChar).Value = cmbOwner.Text
                    cmd.Parameters.Add("@Barcode", SqlDbType.NVarChar, 50).Value = txt_Lot.Text & "-" & LotExt.ToString("00")
                    cmd.Parameters.Add("@JobID", SqlDbType.Int).Value = Last_Lot
                    cmd.Parameters.Add("@Receive_ID", SqlDbType.Int).Value = txtInboudNo.Text
                    cmd.Parameters.Add("@SShip_ID", SqlDbType.Int).Value = 0
                    ' Received, ship, expiry and create dates all take the current time as
                    ' yyyy-MM-dd HH:mm:ss text. A SmallDateTime column keeps only minute
                    ' precision.
                    cmd.Parameters.Add("@Received_Date", SqlDbType.SmallDateTime).Value = Now.ToString("yyyy-MM-dd HH:mm:ss")
                    cmd.Parameters.Add("@Ship_Date", SqlDbType.SmallDateTime).Value = Now.ToString("yyyy-MM-dd HH:mm:ss")
                    cmd.Parameters.Add("@Expire_Date", SqlDbType.SmallDateTime).Value = Now.ToString("yyyy-MM-dd HH:mm:ss")
                    cmd.Parameters.Add("@Create_Date", SqlDbType.SmallDateTime).Value = Now.ToString("yyyy-MM-dd HH:mm:ss")
                    cmd.Parameters.Add("@Location", SqlDbType.NVarChar, 50).Value = cmbLocation.Text

                    cmd.Parameters.Add("@Building", SqlDbType.NVarChar, 50).Value = Building()
                    cmd.Parameters.Add("@Aisle", SqlDbType.NVarChar, 50).Value = Aisle
                    cmd.Parameters.Add("@Bay", SqlDbType.NVarChar, 50).Value = Bay
                    cmd.Parameters.Add("@Rack", SqlDbType.NVarChar, 50).Value = Rack

                    cmd.Parameters.Add("@Pallets", SqlDbType.Int).Value = 1
                    cmd.Parameters.Add("@Active", SqlDbType.Bit).Value = 1
                    cmd.Parameters.Add("@User_ID", SqlDbType.Int).Value = User_ID
                    cmd.Parameters.Add("@Last_Trans", SqlDbType.NVarChar, 50).Value = "Inserted"
                    cmd.Parameters.Add("@Last_Trans_Date", SqlDbType.SmallDateTime).Value = Now.ToString("yyyy-MM-dd HH:mm:ss")
                    ' Inventory rows get an empty print location here. The LOT row below records
                    ' the machine name instead.
                    cmd.Parameters.Add("@Print_Loc", SqlDbType.NVarChar, 50).Value = ""
                    cmd.Parameters.Add("@Printed", SqlDbType.Bit).Value = 0
                    ' The trailing SELECT SCOPE_IDENTITY() returns the identity generated by this
                    ' insert. That value, not the shared JobID, is what goes into the user history
                    ' entry.
                    Dim NewJobID As Integer = cmd.ExecuteScalar
                    ' Advancing the extension after each insert keeps every copy's extension and
                    ' barcode unique within the lot.
                    LotExt = LotExt + 1
                    Call User_History(NewJobID, "INBOUND", "ADD NO PRINT", txtInboudNo.Text, 0)
                Next

                strSQL = "INSERT INTO LOT (LOT_Code, Last_LotExt, LOT_PCode, Lot_PName, Lot_Qty, Lot_CustomerID, Lot_User, Lot_Page, Lot_CDate, JobID, Active, Print_Location) "
                strSQL = strSQL & "Values (@Code, @LotExt, @PCode, @PName, @Qty, @Cust, @User, @Page, @CDate, @JobID, @Active, @Print_Loc) "
                cmd = New SqlCommand(strSQL, CONN)
                cmd.CommandType = CommandType.Text
                cmd.Parameters.Add("@Code", SqlDbType.NVarChar, 50).Value = txt_Lot.Text
                ' LotExt sits one past the last extension written, so subtracting one stores the
                ' highest extension used. In the 3-copy example that value is 2.
                cmd.Parameters.Add("@LotExt", SqlDbType.Int).Value = LotExt - 1
                cmd.Parameters.Add("@PCode", SqlDbType.NVarChar, 50).Value = txt_Code.Text
                cmd.Parameters.Add("@PName", SqlDbType.NVarChar, 50).Value = txt_PName.Text
                cmd.Parameters.Add("@Qty", SqlDbType.Float).Value = txt_UQTY.Text
                cmd.Parameters.Add("@Cust", SqlDbType.NVarChar).Value = ""
                cmd.Parameters.Add("@User", SqlDbType.Int).Value = User_ID
                ' The page value is the copy count minus one, matching the zero-based extension
                ' range of a batch that started at 0.
                cmd.Parameters.Add("@Page", SqlDbType.Int).Value = nudCopiesU.Value - 1
                cmd.Parameters.Add("@CDate", SqlDbType.SmallDateTime).Value = Now.ToString("yyyy-MM-dd HH:mm:ss")
                cmd.Parameters.Add("@JobID", SqlDbType.Int).Value = Last_Lot
                ' The summary row is stored inactive and tagged with this workstation's machine
                ' name as its print location.
                cmd.Parameters.Add("@Active", SqlDbType.Bit).Value = 0
                cmd.Parameters.Add("@Print_Loc", SqlDbType.NVarChar, 50).Value = Environment.MachineName.ToString
                cmd.ExecuteNonQuery()
                Call RefreshInbound()

            End If
            ' Focus returns to the lot box whether or not validation passed, ready for the next
            ' entry.
            txt_Lot.Focus()
            txt_Lot.SelectAll()
        End If

    End Sub

    Private Sub txt_Lot_Leave(sender As Object, e As EventArgs) Handles txt_Lot.Leave
        ' The lot code is upper-cased before the lookup, so what is typed matches what is stored
        ' and later saved.
        txt_Lot.Text = txt_Lot.Text.ToUpper
        Call DBopen(False)
        strSQL = "SELECT Lot_PCode FROM LOT WHERE Lot_Code = @LotCode "
        cmd = New SqlCommand(strSQL, CONN)
        cmd.Parameters.AddWithValue("@LotCode", txt_Lot.Text)
        ' A lot that already has a product code fills in the item code and name and jumps to
        ' quantity. Otherwise the item fields are cleared and the user types the code.
        If cmd.ExecuteScalar <> "" Then
            txt_Code.Text = cmd.ExecuteScalar
            cmd = New SqlCommand("SELECT Lot_PName FROM LOT WHERE Lot_Code = @LotCode", CONN)
            cmd.Parameters.AddWithValue("@LotCode", txt_Lot.Text)
            txt_PName.Text = cmd.ExecuteScalar
            txt_UQTY.Focus()
            txt_UQTY.SelectAll()
        Else
            txt_Code.Text = ""
            txt_PName.Text = ""
            txt_Code.Focus()
            txt_Code.SelectAll()
        End If
    End Sub

    Private Sub txt_Code_Leave(sender As Object, e As EventArgs) Handles txt_Code.Leave
        txt_Code.Text = txt_Code.Text.ToUpper
        Call DBopen(False)
        Dim cmd As SqlCommand
        Dim strSQL As String = "SELECT Description FROM TSProduct WHERE Item_Num = @ItemNo "
        cmd = New SqlCommand(strSQL, CONN)
        cmd.Parameters.AddWithValue("@ItemNo", txt_Code.Text)
        ' The first lookup ignores owner. Only when it gives an empty description does a second
        ' lookup, narrowed to the selected owner, run, and only that path also fills the location.
        If cmd.ExecuteScalar = "" Then
            strSQL = "SELECT Description FROM TSProduct WHERE Item_Num = @ItemNo AND OWNER = @Owner "
            cmd = New SqlCommand(strSQL, CONN)
            cmd.Parameters.AddWithValue("@ItemNo", txt_Code.Text)
            cmd.Parameters.AddWithValue("@Owner", cmbOwner.Text)
            If cmd.ExecuteScalar = "" Then
                txt_PName.Text = ""
            Else
                txt_PName.Text = cmd.ExecuteScalar
                strSQL = "SELECT Location FROM TSProduct WHERE Item_Num = @ItemNo AND OWNER = @Owner "
                cmd = New SqlCommand(strSQL, CONN)
                cmd.Parameters.AddWithValue("@ItemNo", txt_Code.Text)
                cmd.Parameters.AddWithValue("@Owner", cmbOwner.Text)
                If cmd.ExecuteScalar <> "" Then
                    cmbLocation.Text = cmd.ExecuteScalar
                End If
            End If
        Else
            txt_PName.Text = cmd.ExecuteScalar
        End If
        ' Focus moves to the name whether or not a description was found, so it can be typed or
        ' corrected.
        txt_PName.Focus()
        txt_PName.SelectAll()
    End Sub

    Private Sub txt_PName_Leave(sender As Object, e As EventArgs) Handles txt_PName.Leave
        txt_UQTY.Focus()
        txt_UQTY.SelectAll()

    End Sub

    Private Sub btnNoPAdd_Click(sender As Object, e As EventArgs) Handles btnNoPAdd.Click
        ' This button toggles Panel2, and its caption switches between Hide and Add Print to show
        ' the next action.
        If Panel2.Visible = False Then
            Panel2.Visible = True
            btnNoPAdd.Text = "Hide"
        Else
            Panel2.Visible = False
            btnNoPAdd.Text = "Add Print"

        End If
    End Sub

    ''' <summary>
    ''' Notes of type Inbound are loaded into a fresh DataSet on each click. Notes added through
    ''' frmNote appear only after this button is clicked again.
    ''' </summary>
    Private Sub btnNote_Click(sender As Object, e As EventArgs) Handles btnNote.Click
        Dim TempDS As New DataSet
        Call DBopen(False)
        TempDS.Clear()
        sqladapter = New SqlDataAdapter("SELECT Note FROM Note WHERE Type = 'Inbound' ", CONN)
        sqladapter.Fill(TempDS)

        DataGridView3.DataSource = TempDS.Tables(0)
        DataGridView3.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        PanNote.Visible = True
    End Sub

    Private Sub btnNoteAdd_Click(sender As Object, e As EventArgs) Handles btnNoteAdd.Click

        Dim ICF As New frmNote
        ' The note editor opens as an MDI child of frmMain, beside this form rather than modal to
        ' it.
        ICF.MdiParent = frmMain
        ICF.Show()
    End Sub

    Private Sub DataGridView3_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView3.CellMouseDoubleClick
        ' Header double-clicks report row -1 and are ignored.
        If e.RowIndex < 0 Then Return
        rownumber = e.RowIndex
        ' The chosen note replaces the whole comment text; it is not appended.
        RtxtInComment.Text = DataGridView3.Rows(rownumber).Cells(0).Value
    End Sub

    Private Sub btnPHide_Click(sender As Object, e As EventArgs) Handles btnPHide.Click
        ' Only a saved receipt (number not 0) that is not In-Work is written. Posted receipts
        ' update in place here, and any other status goes through btnSave_Click.
        If txtInboudNo.Text <> 0 And lblStatus.Text <> "In-Work" Then
            If lblStatus.Text = "Posted" Then
                ''save data
                strSQL = "UPDATE Inbound SET Comments = @Comments, Instruction = @Instruction, "
                strSQL = strSQL & "Last_Modby = @Username, Last_Mod = @LastMod "
                cmd = New SqlCommand("SELECT ISInvoice FROM Inbound WHERE Pronumber = @Pronumber", CONN)
                cmd.Parameters.AddWithValue("@Pronumber", txtInboudNo.Text)
                Dim ISInvoiced As Boolean = CBool(cmd.ExecuteScalar)
                ' On an invoiced receipt, only comments, instruction and last-modified fields
                ' change. The unloading times and container or pallet details stay as they were.
                If ISInvoiced = False Then
                    ' Create TimeSpan object by subtracting two DateTimePicker.value
                    Dim Stimospan As TimeSpan
                    Dim TimeHours As TimeSpan
                    If Stime.Checked = True Then
                        ' Duration makes the hours positive even when the end time is earlier than
                        ' the start. For example, a start of 09:00 and an end of 10:30 store 1.5
                        ' hours either way. When Stime is unchecked, the times are cleared to NULL
                        ' and the hours set to 0.
                        Stimospan = ETime.Value - Stime.Value
                        TimeHours = Stimospan.Duration()
                        strSQL = strSQL & ", Stime = @Stime, ETime = @ETime, UnloadingHR = @UnloadingHR "
                    Else
                        strSQL = strSQL & ", Stime = NULL, ETime = NULL, UnloadingHR = 0 "
                    End If
                    strSQL = strSQL & ", Consize = @Consize, NofRPallet = @NofRPallet, NofCPallet = @NofCPallet, NofPicture = @NofPicture, "
                    strSQL = strSQL & "SealNo = @SealNo, NofSample = @NofSample, ISTempTale = @ISTempTale "

                End If


                strSQL = strSQL & "WHERE Pronumber = @Pronumber "
                cmd = New SqlCommand(strSQL, CONN)
                cmd.Parameters.AddWithValue("@Comments", RtxtInComment.Text)
                cmd.Parameters.AddWithValue("@Instruction", RTBInstruction.Text)
                cmd.Parameters.AddWithValue("@Username", Username)
                cmd.Parameters.AddWithValue("@LastMod", Now.ToString("yyyy-MM-dd HH:mm:ss"))
                cmd.Parameters.AddWithValue("@Pronumber", txtInboudNo.Text)

                ' This block repeats the branch that built the SQL text. Each placeholder added
                ' there needs its parameter here, so the two must change together.
                If ISInvoiced = False Then
                    ' Create TimeSpan object by subtracting two DateTimePicker.value
                    Dim Stimospan As TimeSpan
                    Dim TimeHours As TimeSpan
                    If Stime.Checked = True Then
                        Stimospan = ETime.Value - Stime.Value
                        TimeHours = Stimospan.Duration()
                        cmd.Parameters.AddWithValue("@Stime", Stime.Value)
                        cmd.Parameters.AddWithValue("@ETime", ETime.Value)
                        cmd.Parameters.AddWithValue("@UnloadingHR", TimeHours.TotalHours)

                    End If
                    cmd.Parameters.AddWithValue("@Consize", cmbConSize.Text)
                    ' Val turns blank or non-numeric pallet and picture counts into 0 instead of
                    ' raising an error.
                    cmd.Parameters.AddWithValue("@NofRPallet", Val(txtNofRPallet.Text))
                    cmd.Parameters.AddWithValue("@NofCPallet", Val(txtNofCPallet.Text))
                    cmd.Parameters.AddWithValue("@NofPicture", Val(txtNofPicture.Text))
                    cmd.Parameters.AddWithValue("@SealNo", txtSeal.Text)
                    cmd.Parameters.AddWithValue("@NofSample", txtNofSample.Text)
                    cmd.Parameters.AddWithValue("@ISTempTale", chkTempTale.Checked)
                End If

                cmd.ExecuteNonQuery()
                '''''''''  Pallet Transaction
                Call Pallet_Trans(Val(txtInboudNo.Text), 0, cmbOwner.Text, txtPoNo.Text, txtCarrierNo.Text, Val(txtNofRPallet.Text), Val(txtNofCPallet.Text), cmbConSize.Text, DTPickerRDate.Value.ToString("yyyy-MM-dd HH:mm:ss"))

                '''''''''  USER HISTORY 
                Call User_History(0, "INBOUND", "NOTE-UPDATE", txtInboudNo.Text, 0)
            Else
                Call btnSave_Click(sender, e)
            End If

        End If
        ' The note panel closes on every path, including when nothing was saved.
        PanNote.Visible = False
    End Sub


    Private Sub DataGridView2_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridView2.SelectionChanged
        ' The label shows how many rows are selected, for example "4 -SELECTED".
        lblGCount.Text = DataGridView2.Rows.GetRowCount(DataGridViewElementStates.Selected) & " -SELECTED"

    End Sub

    Private Sub btnTemprature_Click(sender As Object, e As EventArgs) Handles btnTemprature.Click
        Call DBopen(False)
        ' Every inventory row on this receipt is rewritten with the building value that Building()
        ' returns.
        cmd = New SqlCommand("UPDATE Inventory SET Building = @Building WHERE Receive_ID = @ReceiveID ", CONN)
        cmd.Parameters.AddWithValue("@Building", Building())
        cmd.Parameters.AddWithValue("@ReceiveID", txtInboudNo.Text)
        cmd.ExecuteScalar()
        Call RefreshInbound()
    End Sub

    Private Sub btnNewLot_Click(sender As Object, e As EventArgs) Handles btnNewLot.Click
        Dim CodeLot As Integer
        Call DBopen(False)
        ' The next lot code is the stored counter plus one, and that value is written back to
        ' every Last_Lot row. For example, 1500 becomes lot 1501.
        cmd = New SqlCommand("SELECT MAX(Last_Lot) FROM Last_Lot ", CONN)
        CodeLot = cmd.ExecuteScalar + 1
        cmd = New SqlCommand("UPDATE Last_Lot SET Last_Lot = " & CodeLot & "", CONN)
        cmd.ExecuteNonQuery()
        txt_Lot.Text = CodeLot
        txt_Code.SelectAll()
    End Sub

    Private Sub txtBay_KeyDown(sender As Object, e As KeyEventArgs) Handles txtBay.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Pressing Enter in the bay box runs the same update as clicking the update button.
            btnUpdate_Click(sender, e)
        End If
    End Sub

    Private Sub btnOwnerS_Click(sender As Object, e As EventArgs) Handles btnOwnerS.Click
        ' Customer_Search records which combo box the shared grid is serving, so that the click
        ' handler writes the pick back to the right field.
        Customer_Search = "Owner"
        Panel3.Visible = True
        ' The grid reuses the combo's own data source. Column 0 holds the value copied back on
        ' selection, and column 1 stretches to fill the width.
        DataGridView4.DataSource = cmbOwner.DataSource
        DataGridView4.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView4.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
    End Sub

    Private Sub btnShipperS_Click(sender As Object, e As EventArgs) Handles btnShipperS.Click
        Customer_Search = "Shipper"
        Panel3.Visible = True
        DataGridView4.DataSource = cmbShipper.DataSource
        DataGridView4.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView4.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
    End Sub

    Private Sub btnCarrierS_Click(sender As Object, e As EventArgs) Handles btnCarrierS.Click
        Customer_Search = "Carrier"
        Panel3.Visible = True
        DataGridView4.DataSource = cmbCarrier.DataSource
        DataGridView4.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView4.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
    End Sub

    Private Sub DataGridView4_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView4.CellMouseDown
        ' Only left clicks on data rows count, since the header row reports index -1.
        If e.Button = MouseButtons.Left And e.RowIndex > -1 Then
            rownumber = e.RowIndex
            Select Case Customer_Search
                Case "Owner"
                    ' After the value is copied, the combo's Leave handler is called so the same
                    ' follow-up runs as when a user types a value and tabs away.
                    cmbOwner.Text = DataGridView4.Rows(rownumber).Cells(0).Value
                    Call cmbOwner_Leave(sender, e)
                Case "Shipper"
                    cmbShipper.Text = DataGridView4.Rows(rownumber).Cells(0).Value
                    Call cmbShipper_Leave(sender, e)
                Case "Carrier"
                    cmbCarrier.Text = DataGridView4.Rows(rownumber).Cells(0).Value
                    Call cmbCarrier_Leave(sender, e)
            End Select
            ' The search panel closes after every valid pick, whichever field was filled.
            Panel3.Visible = False
        End If
    End Sub
End Class
