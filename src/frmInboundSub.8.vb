' Windows Forms event handlers for an inbound-receiving form, working against SQL Server through
' the shared conn, cmd and strSQL fields. BtnAddList_Click saves instructions, adds a checklist
' lot or edits an existing one. Each new row goes into Inbound_ChkList with a matching row in LOT.
' The delete handler removes both rows, and btnNewLotn_Click suggests the next lot number from
' both tables. The remaining handlers print the checklist through frmPrint using shared report
' settings, step to the next or previous inbound after an automatic save, and load
' not-yet-received inventory for the checklist's lots into a grid.
Imports System.Data.SqlClient
Partial Public Class frmInboundSub
    Inherits System.Windows.Forms.Form

    Private Sub BtnAddList_Click(sender As Object, e As EventArgs) Handles BtnAddList.Click
        Dim CheckItem As String
        Dim ConfirmOpration1 As DialogResult
        ' An inbound number of "0" means the header has no saved Pronumber yet; checklist rows are
        ' keyed by that Pronumber, so nothing is added until it exists.
        If txtInboudNo.Text = "0" Then
            MsgBox("PLEASE SAVE YOUR INBOUND FIRST.")
            Return
        End If
        DBopen(False)
        ' While the instruction box is shown, a click only saves its text to the inbound header
        ' and hides it. No checklist row is touched, though the entry fields are still cleared at
        ' the end.
        If RTBInstruction.Visible = True Then
            RTBInstruction.Visible = False
            strSQL = "UPDATE Inbound SET Instruction = @Instruction WHERE Pronumber = @Pronumber"
            cmd = New SqlCommand(strSQL, conn)
            cmd.Parameters.AddWithValue("@Instruction", RTBInstruction.Text)
            cmd.Parameters.AddWithValue("@Pronumber", txtInboudNo.Text)
            cmd.ExecuteNonQuery()
        ElseIf lblckID.Text = "" Then
            ' chk_NewItem is a form-level flag; it is reset after the insert so a second click
            ' does not add the product twice. Location fields start as empty strings.
            If chk_NewItem = True Then
                strSQL = "INSERT INTO TSProduct (Owner, Item_Num, Description, Location, Building, Aisle, Bay, Rack, TIHI) "
                strSQL &= " VALUES (@Owner, @ItemNo, @Description, '', '', '', '', '', @TIHI)"
                cmd = New SqlCommand(strSQL, conn)
                cmd.Parameters.AddWithValue("@Owner", cmbOwner.Text)
                cmd.Parameters.AddWithValue("@ItemNo", txtckItemCode.Text)
                cmd.Parameters.AddWithValue("@Description", txtckItemName.Text)
                cmd.Parameters.AddWithValue("@TIHI", txtTIHI.Text)
                cmd.ExecuteNonQuery()
                chk_NewItem = False
            End If

            cmd = New SqlCommand("SELECT Description FROM TSProduct WHERE Item_Num = @ItemNo AND OWNER = @Owner", conn)
            cmd.Parameters.AddWithValue("@ItemNo", txtckItemCode.Text)
            cmd.Parameters.AddWithValue("@Owner", cmbOwner.Text)
            ' CheckItem is "" when no product row matches or its Description is NULL, since DBNull
            ' converts to an empty string.
            CheckItem = If(cmd.ExecuteScalar() IsNot Nothing, cmd.ExecuteScalar().ToString(), "")

            ' A rename is offered only for an existing product whose stored name differs.
            ' Answering No leaves TSProduct unchanged, but the checklist and LOT rows below still
            ' take the typed name.
            If CheckItem <> "" AndAlso CheckItem <> txtckItemName.Text Then
                ConfirmOpration1 = MessageBox.Show("DO YOU WANT TO UPDATE PRODUCT NAME? " & vbCrLf &
                                               "FROM: " & CheckItem & vbCrLf &
                                               "TO: " & txtckItemName.Text, "UPDATE PRODUCT NAME",
                                               MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If ConfirmOpration1 = DialogResult.Yes Then
                    cmd = New SqlCommand("UPDATE TSProduct SET Description = @Description WHERE Item_Num = @ItemNo AND OWNER = @Owner", conn)
                    cmd.Parameters.AddWithValue("@Description", txtckItemName.Text)
                    cmd.Parameters.AddWithValue("@ItemNo", txtckItemCode.Text)
                    cmd.Parameters.AddWithValue("@Owner", cmbOwner.Text)
                    cmd.ExecuteNonQuery()
                End If
            End If

            'LOT NUMBER CHECK & UPDATE 
            If txtckLot_No.Text = "" Then
                ' With no lot typed, the number is generated from the owner's lot header in
                ' TSCustomer and the highest checklist lot sharing that prefix. If
                ' GetNumberFromString yields 41 for header "AB", the new lot is "AB0042".
                Dim LotHeader As String
                Dim LastNumber As String
                '' FIND LOT HEADER
                cmd = New SqlCommand("SELECT Lot_Code FROM TSCustomer WHERE CCode = @Owner", conn)
                cmd.Parameters.AddWithValue("@Owner", cmbOwner.Text)
                LotHeader = cmd.ExecuteScalar

                cmd = New SqlCommand("SELECT MAX(Lot_No) FROM Inbound_ChkList WHERE Lot_No Like @LotHeader + '%' ", conn)
                ' A missing header is passed as "", which turns the LIKE filter into a match on
                ' every lot.
                cmd.Parameters.AddWithValue("@LotHeader", If(LotHeader, ""))
                ' MAX returns NULL when no lot has this prefix yet, so "0" is substituted before
                ' the number is extracted.
                LastNumber = GetNumberFromString(If(IsDBNull(cmd.ExecuteScalar), "0", cmd.ExecuteScalar))
                ' The "0000" format pads to at least four digits but does not truncate, so 9999 +
                ' 1 gives "10000".
                txtckLot_No.Text = LotHeader & (CDbl(LastNumber) + 1).ToString("0000")

            Else
                ' For a typed lot already on a checklist, reuse is allowed only for the same item
                ' code, and only after confirmation. A different item code stops the add.
                cmd = New SqlCommand("SELECT COUNT(Lot_no) FROM Inbound_ChkList WHERE Lot_No = @Lot_No ", conn)
                cmd.Parameters.AddWithValue("@Lot_No", txtckLot_No.Text)
                If cmd.ExecuteScalar > 0 Then
                    '' CHECK ITEM CODE MATCHES OR NOT
                    Dim LotToCheck As String
                    ' When several checklist rows share this lot, only the first returned
                    ' Item_Code is compared.
                    cmd = New SqlCommand("SELECT Item_Code FROM Inbound_ChkList WHERE Lot_No = @Lot_No ", conn)
                    cmd.Parameters.AddWithValue("@Lot_No", txtckLot_No.Text)
                    LotToCheck = cmd.ExecuteScalar
                    If LotToCheck = txtckItemCode.Text Then
                        Dim ConfirmOpration As DialogResult
                        ConfirmOpration = MessageBox.Show("DUPLICATE LOT NUMBER.  DO YOU WANT TO CONTINUE?" & LotToCheck & " DATA?", "DUPLICATED",
                                                      MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)
                        ' Yes goes on to the one insert below.
                        If ConfirmOpration = Windows.Forms.DialogResult.No Then
                            ' Returning here and at the other early exits skips the field clearing
                            ' at the end, so the user's entries stay for correction.
                            Return
                        End If
                    Else
                        MsgBox("DUPLICATE LOT NUMBER WITH DIFFERENT ITEM CODE - " & LotToCheck)
                        Return
                    End If
                End If
            End If
            ' This check runs for both generated and typed lots. A lot code already in LOT is
            ' refused while Inventory holds it; otherwise it is treated as printed history the
            ' user may delete.
            cmd = New SqlCommand("SELECT COUNT(Lot_Code) FROM Lot WHERE Lot_Code = @Lot_No ", conn)
            cmd.Parameters.AddWithValue("@Lot_No", txtckLot_No.Text)
            If cmd.ExecuteScalar > 0 Then
                '' CHECK CURRENT INVENTORY LOT ONLY
                cmd = New SqlCommand("SELECT COUNT(Lot_no) FROM Inventory WHERE Lot_No = @Lot_No ", conn)
                cmd.Parameters.AddWithValue("@Lot_No", txtckLot_No.Text)
                If cmd.ExecuteScalar > 0 Then
                    MsgBox("CURRENT LOT NUMBER INVENTORY. PLEASE ENTER DIFFERENT LOT NUMBER")
                    txtckLot_No.SelectAll()
                    Return
                Else
                    Dim ConfirmOpration3 As DialogResult
                    ConfirmOpration3 = MessageBox.Show(txtckLot_No.Text & " - CURRENT LOT NUMBER PRINTED BEFORE.  YES TO DELETE HISTORY DO YOU WANT TO CONTINUE? ", "DUPLICATED LOT",
                                          MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)
                    If ConfirmOpration3 = Windows.Forms.DialogResult.No Then
                        ' Declining reloads the grid but keeps the entered values.
                        LoadChklist()
                        Return
                    End If
                    cmd = New SqlCommand("DELETE FROM Lot WHERE Lot_Code = @Lot_No ", conn)
                    cmd.Parameters.AddWithValue("@Lot_No", txtckLot_No.Text)
                    cmd.ExecuteNonQuery()
                    ' The deletion of the old LOT history row is logged against this inbound.
                    User_History("0", "INBOUND", "CheckList - " & txtckLot_No.Text & "DELETE LOT - COMMENT", txtInboudNo.Text, 0)
                End If
            End If

            ' TIHI is written back to the product only when entered, so a blank field never erases
            ' the stored value.
            If txtTIHI.Text <> "" Then
                cmd = New SqlCommand("UPDATE TSProduct SET TiHi = @TiHi WHERE Item_Num = @ItemNo and OWNER = @Owner ", conn)
                cmd.Parameters.AddWithValue("@TiHi", txtTIHI.Text)
                cmd.Parameters.AddWithValue("@ItemNo", txtckItemCode.Text)
                cmd.Parameters.AddWithValue("@Owner", cmbOwner.Text)
                cmd.ExecuteNonQuery()
            End If


            strSQL = "INSERT INTO Inbound_ChkList (Pronumber,Lot_No,Item_Code,Item_Name,Qty,TiHi,Note,CUser,Comment) "
            strSQL &= " VALUES (@Pronumber,@Lot_No,@Item_Code,@Item_Name,@Qty,@TiHi,@Note,@CUser,@Comment)"
            cmd = New SqlCommand(strSQL, conn)
            cmd.CommandType = CommandType.Text
            ' Text values go into typed parameters and are converted when the command runs. A
            ' non-numeric inbound number or quantity makes the insert throw.
            cmd.Parameters.Add("@Pronumber", SqlDbType.Int).Value = txtInboudNo.Text
            cmd.Parameters.Add("@Lot_No", SqlDbType.NVarChar, 50).Value = txtckLot_No.Text
            cmd.Parameters.Add("@Item_Code", SqlDbType.NVarChar, 50).Value = txtckItemCode.Text
            cmd.Parameters.Add("@Item_Name", SqlDbType.NVarChar, 50).Value = txtckItemName.Text
            cmd.Parameters.Add("@Qty", SqlDbType.Float).Value = txtckQty.Text
            cmd.Parameters.Add("@TiHi", SqlDbType.NVarChar, 50).Value = txtTIHI.Text
            cmd.Parameters.Add("@Note", SqlDbType.NVarChar, 200).Value = RtxtckNote.Text
            cmd.Parameters.Add("@CUser", SqlDbType.NVarChar, 50).Value = Username
            cmd.Parameters.Add("@Comment", SqlDbType.NVarChar, 50).Value = ""
            cmd.ExecuteNonQuery()

            ' Each checklist row gets a matching LOT row with the same code. JobID is set to 0,
            ' and the delete handler removes only LOT rows with JobID 0.
            strSQL = "INSERT INTO LOT (LOT_Code, Last_LotExt, LOT_PCode, Lot_PName, Lot_Qty, Lot_CustomerID, Lot_User, Lot_Page, Lot_CDate, JobID, Active, Print_Location) "
            strSQL &= "Values (@Code, @LotExt, @PCode, @PName, @Qty, @Cust, @User, @Page, @CDate, @JobID, @Active, @Print_Loc) "
            cmd = New SqlCommand(strSQL, conn)
            cmd.CommandType = CommandType.Text
            cmd.Parameters.Add("@Code", SqlDbType.NVarChar, 50).Value = txtckLot_No.Text
            cmd.Parameters.Add("@LotExt", SqlDbType.Int).Value = 0
            cmd.Parameters.Add("@PCode", SqlDbType.NVarChar, 50).Value = txtckItemCode.Text
            cmd.Parameters.Add("@PName", SqlDbType.NVarChar, 50).Value = txtckItemName.Text
            cmd.Parameters.Add("@Qty", SqlDbType.Float).Value = txtckQty.Text
            cmd.Parameters.Add("@Cust", SqlDbType.NVarChar, 50).Value = cmbOwner.Text
            cmd.Parameters.Add("@User", SqlDbType.Int).Value = User_ID
            cmd.Parameters.Add("@Page", SqlDbType.Int).Value = 0
            ' The timestamp is sent as text down to seconds, but a SmallDateTime column keeps only
            ' minute precision.
            cmd.Parameters.Add("@CDate", SqlDbType.SmallDateTime).Value = Now.ToString("yyyy-MM-dd HH:mm:ss")
            cmd.Parameters.Add("@JobID", SqlDbType.Int).Value = 0
            cmd.Parameters.Add("@Active", SqlDbType.Bit).Value = 0
            ' Print_Location records the name of the machine that created the lot.
            cmd.Parameters.Add("@Print_Loc", SqlDbType.NVarChar, 50).Value = Environment.MachineName.ToString
            cmd.ExecuteNonQuery()
        Else
            ' Editing changes only quantity, TIHI and note. Lot number, item code and name stay as
            ' first saved, and the LOT row's quantity is not updated here.
            strSQL = "UPDATE Inbound_ChkList SET Qty = @Qty,TiHi = @TiHi,Note = @Note "
            strSQL &= "WHERE ID = @ID "
            cmd = New SqlCommand(strSQL, conn)
            cmd.Parameters.AddWithValue("@Qty", txtckQty.Text)
            cmd.Parameters.AddWithValue("@TiHi", txtTIHI.Text)
            cmd.Parameters.AddWithValue("@Note", RtxtckNote.Text)
            cmd.Parameters.AddWithValue("@ID", lblckID.Text)
            cmd.ExecuteNonQuery()
            If txtTIHI.Text <> "" Then
                cmd = New SqlCommand("UPDATE TSProduct SET TiHi = @TiHi WHERE Item_Num = @ItemNo and OWNER = @Owner ", conn)
                cmd.Parameters.AddWithValue("@TiHi", txtTIHI.Text)
                cmd.Parameters.AddWithValue("@ItemNo", txtckItemCode.Text)
                cmd.Parameters.AddWithValue("@Owner", cmbOwner.Text)
                cmd.ExecuteNonQuery()
            End If

        End If
        ' Every path that reaches this point reloads the checklist and clears the entry fields,
        ' leaving focus on the item code for the next entry.
        txtckItemCode.Focus()
        LoadChklist()
        txtckLot_No.Text = ""
        txtckItemCode.Text = ""
        txtckItemName.Text = ""
        txtckQty.Text = ""
        RtxtckNote.Text = ""
        lblckID.Text = ""
        txtTIHI.Text = ""
        txtckItemCode.Focus()
    End Sub

    Private Sub DELETEToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles DELETEToolStripMenuItem1.Click
        Dim ConfirmOpration As DialogResult
        Dim DeleteSelected As String
        Dim cnt As Integer
        Dim DataGridViewRow As DataGridViewRow
        Dim arrLog As Object()
        Dim ID As Integer
        Dim Lot_No As String
        Dim LotNo As String
        Dim i As Integer

        ' The prompt shows how many grid rows are selected. Declining skips the whole delete.
        ConfirmOpration = MessageBox.Show("ARE YOU SURE YOU WANT TO REMOVE " & DGVChkList.Rows.GetRowCount(DataGridViewElementStates.Selected) & " DATA?", "MULTI DELETE",
                              MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)
        If ConfirmOpration = Windows.Forms.DialogResult.Yes Then

            For Each DataGridViewRow In DGVChkList.SelectedRows
                cnt = cnt + 1
            Next

            ' The selected rows' IDs are copied into arrLog before any delete, so the deletes do
            ' not depend on the grid's selection.
            ReDim arrLog(0 To cnt - 1)
            i = 0
            For Each DataGridViewRow In DGVChkList.SelectedRows
                ID = DataGridViewRow.Cells("ID").Value
                arrLog(i) = ID
                i = i + 1
            Next

            Lot_No = ""

            DBopen(False)
            ' Each Integer ID is converted to String by the loop variable, then joined into the
            ' SQL text.
            For Each DeleteSelected In arrLog
                '' delete From DataBase
                cmd = New SqlCommand("SELECT Lot_No FROM Inbound_ChkList WHERE ID = " & DeleteSelected & " ", conn)
                LotNo = cmd.ExecuteScalar()
                cmd = New SqlCommand("SELECT COUNT(Lot_Code) FROM LOT WHERE Lot_Code = @LotNo ", conn)
                cmd.Parameters.AddWithValue("@LotNo", If(LotNo, ""))

                '' IF just one lot remove from checklist, just delete lot from table
                If cmd.ExecuteScalar <= 1 Then
                    cmd = New SqlCommand("DELETE LOT WHERE Lot_Code = @LotNo AND JobID = 0", conn)
                    cmd.Parameters.AddWithValue("@LotNo", If(LotNo, ""))
                    cmd.ExecuteNonQuery()
                    ' The checklist row is deleted even when the LOT delete matched nothing, for
                    ' example when the lot's JobID is not 0.
                    cmd = New SqlCommand("DELETE Inbound_ChkList WHERE ID = " & DeleteSelected & " ", conn)
                    cmd.ExecuteNonQuery()
                Else
                    ConfirmOpration = MessageBox.Show("ARE YOU SURE YOU WANT TO REMOVE " & LotNo & " ?", "MULTI DELETE",
                              MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)
                    If ConfirmOpration = Windows.Forms.DialogResult.Yes Then
                        cmd = New SqlCommand("DELETE LOT WHERE Lot_Code = @LotNo AND JobID = 0", conn)
                        cmd.Parameters.AddWithValue("@LotNo", If(LotNo, ""))
                        cmd.ExecuteNonQuery()
                        cmd = New SqlCommand("DELETE Inbound_ChkList WHERE ID = " & DeleteSelected & " ", conn)
                        cmd.ExecuteNonQuery()
                    End If
                End If
            Next
            txtckItemCode.Focus()
            LoadChklist()
        End If
    End Sub

    ''' <summary>
    ''' Suggests the next lot number from the higher of the last numbers in LOT and Inbound_ChkList
    ''' for the owner's header. If those give 57 and 60, the result is header followed by "0061".
    ''' </summary>
    Private Sub btnNewLotn_Click(sender As Object, e As EventArgs) Handles btnNewLotn.Click
        Try

            Dim LotHeader As String
            Dim LastNumber As String
            Dim LastNumberCheckList As String
            '' FIND LOT HEADER
            cmd = New SqlCommand("SELECT Lot_Code FROM TSCustomer WHERE CCode = @Owner", conn)
            cmd.Parameters.AddWithValue("@Owner", cmbOwner.Text)
            LotHeader = cmd.ExecuteScalar

            '' FIND LAST NUMBER IN LOT TABLE
            cmd = New SqlCommand("SELECT MAX(Lot_Code) FROM LOT WHERE Lot_Code Like @LotHeader + '%' ", conn)
            cmd.Parameters.AddWithValue("@LotHeader", If(LotHeader, ""))
            ' Unlike the checklist query below, a NULL MAX here is not replaced. Any exception in
            ' the block shows the Catch message asking for a manual lot number.
            LastNumber = GetNumberFromString(cmd.ExecuteScalar)

            '' FIND LAST NUMBER IN CHECKLIST TABLE INBOUND
            cmd = New SqlCommand("SELECT MAX(Lot_No) FROM Inbound_ChkList WHERE Lot_no Like @LotHeader + '%' ", conn)
            cmd.Parameters.AddWithValue("@LotHeader", If(LotHeader, ""))
            LastNumberCheckList = GetNumberFromString(If(IsDBNull(cmd.ExecuteScalar), "0", cmd.ExecuteScalar))
            '' CHECK WHICH NUMBER IS BIG & SET IT
            If Val(LastNumber) > Val(LastNumberCheckList) Then
                txtckLot_No.Text = LotHeader & (CDbl(LastNumber) + 1).ToString("0000")
            Else
                txtckLot_No.Text = LotHeader & (CDbl(LastNumberCheckList) + 1).ToString("0000")
            End If
        Catch ex As Exception
            MsgBox("No History found.  Please enter Lot Number")
        End Try

    End Sub


    Private Sub CHECKLISTToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CHECKLISTToolStripMenuItem.Click
        Dim Owner As String = cmbOwner.Text
        Dim Inb_no As Integer = txtInboudNo.Text
        Dim AdditionalName As String = ""


        ' Printing runs only when rownumber is above -1. The shared report values below are set
        ' before frmPrint is created and shown.
        If rownumber > -1 Then
            CR_Param = Inb_no
            pdfFile = "C:\TelroTro\PDF\" & Owner & "-#" & Inb_no & "-"
            SQLLOGIN = True
            CR_Name = "\Report\Inbound_CheckList.rpt"

            ' A PO number takes priority; the carrier number is used only when the PO is empty,
            ' giving "_(PO)" or "_carrier".
            If txtPoNo.Text <> "" Then
                AdditionalName = "_(" & txtPoNo.Text & ")"
            ElseIf txtCarrierNo.Text <> "" Then
                AdditionalName = AdditionalName & "_" & txtCarrierNo.Text
            End If

            ' This assignment replaces the earlier pdfFile value, producing "CheckList" plus
            ' owner, "_", the current date as yyyyMMdd and the suffix.
            pdfFile = "CheckList" & Owner & "_" & Format(Now, "yyyyMMdd") & AdditionalName

            PDFExport = True
            SQLLOGIN = True
            Dim f As frmPrint
            f = New frmPrint
            f.Show()
        End If
    End Sub

    Private Sub txtckLot_No_Leave(sender As Object, e As EventArgs) Handles txtckLot_No.Leave
        ' Typed lot numbers are upper-cased when the box loses focus, so they are stored and
        ' compared in upper case.
        txtckLot_No.Text = UCase(txtckLot_No.Text)
    End Sub

    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        Try
            DBopen(False)
            ' Before moving, an inbound that is In-Work and held by the current user is saved
            ' through btnSave_Click.
            If txtInboudNo.Text <> 0 Then
                If lblStatus.Text = "In-Work" And lblUser.Text = Username Then
                    btnSave_Click(sender, e)
                End If
            End If

            ' Takes the smallest Pronumber above the current one, limited to Selected_Customer
            ' when that is set.
            strSQL = "SELECT TOP(1) Pronumber FROM Inbound WHERE Pronumber > @Pronumber"
            If Selected_Customer <> "" Then
                strSQL = strSQL & " AND OWNER = @Owner "
            End If
            cmd = New SqlCommand(strSQL & " ORDER BY Pronumber ASC ", conn)
            cmd.Parameters.AddWithValue("@Pronumber", txtInboudNo.Text)
            ' @Owner is always supplied; the query text refers to it only when a customer filter
            ' applies.
            cmd.Parameters.AddWithValue("@Owner", If(Selected_Customer, ""))
            ProNumber = cmd.ExecuteScalar
            ' The shared ProNumber drives the reload through frmInboundSub_Load, and CheckStatus
            ' runs after it.
            frmInboundSub_Load(sender, e)
            CheckStatus()
        Catch ex As Exception
            MsgBox("PROBLEM LOADING NEXT INBOUND - " & ex.Message, vbOKOnly)
        End Try
    End Sub

    Private Sub btnPrev_Click(sender As Object, e As EventArgs) Handles btnPrev.Click
        Try
            DBopen(False)
            If txtInboudNo.Text <> 0 Then
                If lblStatus.Text = "In-Work" And lblUser.Text = Username Then
                    btnSave_Click(sender, e)
                End If
            End If

            strSQL = "SELECT TOP(1) Pronumber FROM Inbound "
            ' For an unsaved inbound ("0") there is no WHERE, so DESC ordering returns the highest
            ' Pronumber overall, ignoring the customer filter.
            If txtInboudNo.Text <> "0" Then
                strSQL = strSQL & "WHERE Pronumber < @Pronumber"
                If Selected_Customer <> "" Then
                    strSQL = strSQL & " AND OWNER = @Owner "
                End If
            End If

            cmd = New SqlCommand(strSQL & " ORDER BY Pronumber DESC ", conn)
            cmd.Parameters.AddWithValue("@Pronumber", txtInboudNo.Text)
            cmd.Parameters.AddWithValue("@Owner", If(Selected_Customer, ""))
            ProNumber = cmd.ExecuteScalar
            frmInboundSub_Load(sender, e)
            CheckStatus()
        Catch ex As Exception
            MsgBox("PROBLEM LOADING PREVIOUS INBOUND - " & ex.Message, vbOKOnly)
        End Try
    End Sub

    Private Sub btnAddChkList_Click(sender As Object, e As EventArgs) Handles btnAddChkList.Click
        Try
            DBopen(False)
            ' ds2 is cleared first because each lot's Fill below appends to the same table.
            ds2.Clear()
            Dim DT As New DataTable
            Dim DTC As New SqlDataAdapter("SELECT Lot_No FROM Inbound_ChkList WHERE Pronumber = @Pronumber ", conn)
            DTC.SelectCommand.Parameters.AddWithValue("@Pronumber", txtInboudNo.Text)
            Using DTC
                DTC.Fill(DT)
            End Using

            For Each row As DataRow In DT.Rows
                ' Receive_ID = 0 limits the grid to inventory rows for this checklist's lots that
                ' have not been received yet.
                sqladapter2 = New SqlDataAdapter("SELECT ID, Lot_No, Item_Code, Item_Name, Qty, Create_Date FROM Inventory WHERE Receive_ID = 0 AND Lot_No = @LotNo  ", conn)
                sqladapter2.SelectCommand.Parameters.AddWithValue("@LotNo", row("Lot_NO").ToString())
                sqladapter2.Fill(ds2)
            Next

            DataGridView2.DataSource = ds2.Tables(0)
            ' All loaded rows start selected.
            DataGridView2.SelectAll()
            DBClose()
        Catch ex As Exception
        End Try
    End Sub

End Class
