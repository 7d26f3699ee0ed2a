' Saves the inbound receipt shown on the form to SQL Server and keeps the lookup boxes and
' attachment selection in step with what the user picks. The save handler takes one of four paths:
' claim an existing receipt for editing through a stored procedure, insert a new Inbound row and
' take back its identity, update an unposted row, or update a posted one. Each save also rewrites
' related Inventory rows. Leaving the owner, shipper or carrier combo fills in the matching name
' from TSCustomer. Changing the selection in either grid highlights the first attachment whose
' name contains the row's lot or item code.
Imports System.Data.SqlClient
Imports Gs1Parser
Imports System.IO
Imports MimeKit
Imports MailKit.Net.Smtp
Imports MailKit.Search
Imports Newtonsoft.Json


Partial Public Class frmInboundSub
    Inherits Form


    ''' <summary>
    ''' Saves or claims the current receipt. Every command runs on the shared CONN and reuses the
    ''' shared cmd and strSQL fields, so DBopen(False) must come first. lblStatus and btnSave.Text
    ''' decide the path: Posted receipts go to the last branch, "Edit" claims the record, and
    ''' otherwise txtInboudNo decides between insert and update.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Dim I As Integer
        DBopen(False)

        ' The pallet count is read once and written as Pallets on the insert and on both updates.
        I = GetPalletCount()
        ' Duration() makes the span positive whichever picker is earlier. For example, 08:00 to
        ' 10:30 and 10:30 to 08:00 both give 2.5 hours.
        Dim UnloadingHR As TimeSpan = (ETime.Value - Stime.Value).Duration()

        If lblStatus.Text <> "Posted" Then
            If btnSave.Text = "Edit" Then
                ' Edit mode asks the stored procedure to hand this receipt to the current user and
                ' stamp the time. No row is changed from this form until that call returns.
                Using cmd1 As New SqlCommand("UpdateInboundStatus", CONN)
                    With cmd1
                        .CommandType = CommandType.StoredProcedure
                        .Parameters.AddWithValue("@Pronumber", txtInboudNo.Text)
                        .Parameters.AddWithValue("@Username", Username)
                        .Parameters.AddWithValue("@LastMod", Now)

                        'Return Value
                        Dim paramRet As New SqlParameter("@ReturnVal", SqlDbType.Int)
                        ' A ReturnValue parameter receives the procedure's RETURN code, not a
                        ' result set. This is how the code tells whether the claim succeeded.
                        paramRet.Direction = ParameterDirection.ReturnValue
                        .Parameters.Add(paramRet)

                        'Execute Command
                        .ExecuteNonQuery()

                        'Get Return Value
                        Dim Result As Integer = CInt(paramRet.Value)
                        ' A return of 0 means the claim succeeded. The labels then show In-Work
                        ' and the current user, and CheckStatus refreshes the form from them.
                        If Result = 0 Then
                            lblStatus.Text = "In-Work"
                            lblUser.Text = Username
                            CheckStatus()
                        Else
                            ' On any other return, the same procedure runs again as a reader. If
                            ' the first row it yields has LastModBy, that user is named in the
                            ' message.
                            Using dr As SqlDataReader = .ExecuteReader()
                                If dr.Read() Then
                                    MsgBox(dr("LastModBy").ToString & "is working on it.")

                                Else
                                    MsgBox("Other user workingo on it.")

                                End If
                            End Using
                            ' Leaving here skips CheckStatus and the IsCrossD loop, so nothing
                            ' else is written when another user holds the receipt.
                            Exit Sub
                        End If
                    End With
                End Using

            Else
                ' A receipt number of 0 marks a receipt that has not been saved yet, so the row is
                ' inserted.
                If txtInboudNo.Text = 0 Then
                    strSQL = "INSERT INTO Inbound (Owner, Shipper, Carrier, Ponumber, Ship_no, Carrier_no, Memo, Post_Date, Recv_Date, Temperature, Pallets, Status, Enter_By, Comments, Timestamp, Last_Modby, Last_Mod "
                    strSQL += ", ConSize, Stime, ETime, UnloadingHR, NofRPallet, NofCPallet, NofPicture, SealNo, NofSample, ISTempTale, Location, ISContainer, IsCancel) "
                    strSQL += "VALUES (@Owner, @Shipper, @Carrier, @Ponumber, @Ship_no, @Carrier_no, @Memo, @Post_Date, @Recv_Date, @Temperature, @Pallets, @Status, @Enter_By, @Comments, @Timestamp, @Last_Modby, @Last_Mod "
                    strSQL += ", @ConSize, @Stime, @ETime, @UnloadingHR, @NofRPallet, @NofCPallet, @NofPicture, @SealNo, @NofSample, @ISTempTale, @Location, @ISContainer, @IsCancel)"
                    ' SCOPE_IDENTITY runs in the same batch as the INSERT. ExecuteScalar therefore
                    ' returns the identity of the row just added.
                    strSQL += "; SELECT SCOPE_IDENTITY()"
                    cmd = New SqlCommand(strSQL, CONN)
                    cmd.CommandType = CommandType.Text

                    cmd.Parameters.Add("@Owner", SqlDbType.NVarChar, 50).Value = cmbOwner.Text
                    cmd.Parameters.Add("@Shipper", SqlDbType.NVarChar, 50).Value = cmbShipper.Text
                    cmd.Parameters.Add("@Carrier", SqlDbType.NVarChar, 50).Value = cmbCarrier.Text
                    cmd.Parameters.Add("@Ponumber", SqlDbType.NVarChar, 50).Value = txtPoNo.Text
                    cmd.Parameters.Add("@Ship_no", SqlDbType.NVarChar, 50).Value = txtShipperNo.Text
                    cmd.Parameters.Add("@Carrier_no", SqlDbType.NVarChar, 50).Value = txtCarrierNo.Text
                    cmd.Parameters.Add("@Memo", SqlDbType.NVarChar, 50).Value = txtMemo.Text
                    ' Dates are passed as formatted strings on SmallDateTime parameters, and the
                    ' parameter converts them when the command runs.
                    cmd.Parameters.Add("@Post_Date", SqlDbType.SmallDateTime).Value = Now.ToString("yyyy-MM-dd HH:mm:ss")
                    cmd.Parameters.Add("@Recv_Date", SqlDbType.SmallDateTime).Value = DTPickerRDate.Value.ToString("yyyy-MM-dd HH:mm:ss")
                    cmd.Parameters.Add("@Temperature", SqlDbType.NVarChar, 50).Value = cmbTemp.Text
                    cmd.Parameters.Add("@Pallets", SqlDbType.Int).Value = I
                    cmd.Parameters.Add("@Status", SqlDbType.NVarChar, 50).Value = "In-Work"
                    cmd.Parameters.Add("@Enter_By", SqlDbType.NVarChar, 50).Value = Username
                    cmd.Parameters.Add("@Comments", SqlDbType.NVarChar, 500).Value = RtxtInComment.Text
                    cmd.Parameters.Add("@Timestamp", SqlDbType.SmallDateTime).Value = Now.ToString("yyyy-MM-dd HH:mm:ss")
                    cmd.Parameters.Add("@Last_Modby", SqlDbType.NVarChar, 50).Value = Username
                    cmd.Parameters.Add("@Last_Mod", SqlDbType.SmallDateTime).Value = Now.ToString("yyyy-MM-dd HH:mm:ss")

                    cmd.Parameters.Add("@ConSize", SqlDbType.NVarChar, 50).Value = cmbConSize.Text
                    ' A checked start-time picker means an unloading window was recorded.
                    ' Otherwise both times are stored as NULL and the hours as 0.
                    If Stime.Checked = True Then

                        cmd.Parameters.Add("@Stime", SqlDbType.SmallDateTime).Value = Stime.Value
                        cmd.Parameters.Add("@ETime", SqlDbType.SmallDateTime).Value = ETime.Value
                        cmd.Parameters.Add("@UnloadingHR", SqlDbType.Float).Value = UnloadingHR.TotalHours.ToString

                    Else
                        cmd.Parameters.Add("@Stime", SqlDbType.SmallDateTime).Value = DBNull.Value
                        cmd.Parameters.Add("@ETime", SqlDbType.SmallDateTime).Value = DBNull.Value
                        cmd.Parameters.Add("@UnloadingHR", SqlDbType.Float).Value = 0

                    End If

                    ' Val reads the leading number of the text and gives 0 when there is none. For
                    ' example, "12 pcs" becomes 12 and "" becomes 0.
                    cmd.Parameters.Add("@NofRPallet", SqlDbType.Int).Value = Val(txtNofRPallet.Text)
                    cmd.Parameters.Add("@NofCPallet", SqlDbType.Int).Value = Val(txtNofCPallet.Text)
                    cmd.Parameters.Add("@NofPicture", SqlDbType.Int).Value = Val(txtNofPicture.Text)
                    cmd.Parameters.Add("@SealNo", SqlDbType.NVarChar, 50).Value = txtSeal.Text
                    cmd.Parameters.Add("@NofSample", SqlDbType.Int).Value = Val(txtNofSample.Text)
                    cmd.Parameters.Add("@ISTempTale", SqlDbType.Bit).Value = chkTempTale.Checked
                    cmd.Parameters.Add("@Location", SqlDbType.NVarChar).Value = cmbILocation.Text

                    ' The carrier number is passed through IsBICContainer, and its result is
                    ' stored as the ISContainer bit.
                    cmd.Parameters.Add("@ISContainer", SqlDbType.Bit).Value = IsBICContainer(txtCarrierNo.Text)

                    cmd.Parameters.Add("@IsCancel", SqlDbType.Bit).Value = If(chkCancel.Checked, 1, 0)

                    ' Writing the new identity back into the box makes the next save take the
                    ' update branch instead of inserting again.
                    txtInboudNo.Text = cmd.ExecuteScalar()

                    ProNumber = CInt(txtInboudNo.Text)

                    lblStatus.Text = "In-Work"
                    lblUser.Text = Username

                    User_History(0, "INBOUND", "INSERT", CInt(txtInboudNo.Text), 0)

                Else
                    ' The SET list is built in pieces. Every optional fragment starts with a
                    ' comma, so the pieces join in any combination before WHERE is added last.
                    strSQL = "UPDATE Inbound SET Owner = @Owner, Shipper = @Shipper, Carrier = @Carrier, Ponumber = @Ponumber, Ship_no = @Ship_no, "
                    strSQL += "Carrier_no = @Carrier_no, Memo = @Memo, Recv_Date = @Recv_Date, Status = @Status, "
                    strSQL += "Temperature = @Temperature, Pallets = @Pallets, Comments = @Comments, Instruction = @Instruction, "
                    strSQL += "Last_Modby = @Username, Last_Mod = @LastMod, Location = @Location "

                    ' The invoice flag is read before the SQL is finished. An invoiced receipt
                    ' must not have its unloading, count and seal columns rewritten.
                    cmd = New SqlCommand("SELECT ISInvoice FROM Inbound WHERE Pronumber = @Pronumber", CONN)
                    cmd.Parameters.AddWithValue("@Pronumber", txtInboudNo.Text)
                    Dim ISInvoice As Boolean = cmd.ExecuteScalar()

                    If Not ISInvoice Then
                        If Stime.Checked = True Then
                            strSQL += ", Stime = @Stime, ETime = @ETime, UnloadingHR = @UnloadingHR "
                        Else
                            ' Literal NULLs and 0 are written into the SQL here. That is why the
                            ' matching parameters are only added when Stime is checked.
                            strSQL += ", Stime = NULL, ETime = NULL, UnloadingHR = 0 "
                        End If

                        strSQL += ", Consize = @Consize, NofRPallet = @NofRPallet, NofCPallet = @NofCPallet, NofPicture = @NofPicture, "
                        strSQL += "SealNo = @SealNo, NofSample = @NofSample, ISTempTale = @ISTempTale "

                    End If

                    strSQL += ", ISContainer = @ISContainer "
                    strSQL += ", IsCancel = @IsCancel "
                    strSQL += "WHERE Pronumber = @Pronumber "

                    cmd = New SqlCommand(strSQL, CONN)
                    cmd.Parameters.AddWithValue("@Owner", cmbOwner.Text)
                    cmd.Parameters.AddWithValue("@Shipper", cmbShipper.Text)
                    cmd.Parameters.AddWithValue("@Carrier", cmbCarrier.Text)
                    cmd.Parameters.AddWithValue("@Ponumber", txtPoNo.Text)
                    cmd.Parameters.AddWithValue("@Ship_no", txtShipperNo.Text)
                    cmd.Parameters.AddWithValue("@Carrier_no", txtCarrierNo.Text)
                    cmd.Parameters.AddWithValue("@Memo", txtMemo.Text)
                    cmd.Parameters.AddWithValue("@Recv_Date", DTPickerRecv.Value.ToString("yyyy-MM-dd HH:mm:ss"))
                    ' Saving an existing unposted receipt sets it back to Reserved, which gives up
                    ' the In-Work claim. btnExit relies on this when it saves on the way out.
                    cmd.Parameters.AddWithValue("@Status", "Reserved")
                    cmd.Parameters.AddWithValue("@Temperature", cmbTemp.Text)
                    cmd.Parameters.AddWithValue("@Pallets", I)
                    cmd.Parameters.AddWithValue("@Comments", RtxtInComment.Text)
                    cmd.Parameters.AddWithValue("@Instruction", RTBInstruction.Text)
                    cmd.Parameters.AddWithValue("@Username", Username)
                    cmd.Parameters.AddWithValue("@LastMod", Now.ToString("yyyy-MM-dd HH:mm:ss"))
                    cmd.Parameters.AddWithValue("@Location", cmbILocation.Text)
                    cmd.Parameters.AddWithValue("@Pronumber", txtInboudNo.Text)
                    cmd.Parameters.AddWithValue("@ISContainer", If(IsBICContainer(txtCarrierNo.Text), 1, 0))
                    cmd.Parameters.AddWithValue("@IsCancel", If(chkCancel.Checked, 1, 0))

                    ' Parameters are added under the same two conditions that put their names into
                    ' strSQL above, so every name the statement uses is supplied. Keep the two
                    ' blocks in step when editing either one.
                    If Not ISInvoice Then
                        If Stime.Checked Then
                            cmd.Parameters.AddWithValue("@Stime", Stime.Value)
                            cmd.Parameters.AddWithValue("@ETime", ETime.Value)
                            cmd.Parameters.AddWithValue("@UnloadingHR", UnloadingHR.TotalHours)
                        End If

                        cmd.Parameters.AddWithValue("@Consize", cmbConSize.Text)
                        cmd.Parameters.AddWithValue("@NofRPallet", Val(txtNofRPallet.Text))
                        cmd.Parameters.AddWithValue("@NofCPallet", Val(txtNofCPallet.Text))
                        cmd.Parameters.AddWithValue("@NofPicture", Val(txtNofPicture.Text))
                        cmd.Parameters.AddWithValue("@SealNo", txtSeal.Text)
                        cmd.Parameters.AddWithValue("@NofSample", txtNofSample.Text)
                        cmd.Parameters.AddWithValue("@ISTempTale", chkTempTale.Checked)

                    End If


                    cmd.ExecuteNonQuery()

                    ' The history entry is written after the Inbound update succeeds and before
                    ' the Inventory owner sync.
                    User_History(0, "INBOUND", "UPDATE", CInt(txtInboudNo.Text), 0)

                    ' Inventory rows received under this receipt take on the owner code from the
                    ' form, so changing the owner here moves those rows as well.
                    cmd = New SqlCommand("UPDATE Inventory SET Customer_ID = @Owner WHERE Receive_ID = @Pronumber", CONN)
                    cmd.Parameters.AddWithValue("@Owner", cmbOwner.Text)
                    cmd.Parameters.AddWithValue("@Pronumber", txtInboudNo.Text)
                    cmd.ExecuteNonQuery()

                    lblStatus.Text = "Reserved"

                End If

                ' CheckStatus runs after both the insert and the update, once the labels hold the
                ' new status.
                CheckStatus()
            End If

            ' For any receipt not Posted, every grid row's cross-dock flag is written back to its
            ' Inventory row by ID, one UPDATE per row.
            If lblStatus.Text <> "Posted" Then
                Dim RID As Integer
                Dim ISCrossD As Boolean
                For Each c As DataGridViewRow In DataGridView1.Rows
                    RID = c.Cells("ID").Value
                    ISCrossD = False
                    ' An empty IsCrossD cell is stored as False, not NULL.
                    If Not IsDBNull(c.Cells("IsCrossD").Value) Then
                        ISCrossD = c.Cells("IsCrossD").Value
                    End If

                    cmd = New SqlCommand("UPDATE Inventory SET IsCrossD = @IsCrossD WHERE ID = @ID", CONN)
                    cmd.Parameters.AddWithValue("@IsCrossD", ISCrossD)
                    cmd.Parameters.AddWithValue("@ID", RID)
                    cmd.ExecuteNonQuery()

                Next
            End If

        Else
            ' A Posted receipt keeps Status "Posted". This statement leaves out ISContainer, so
            ' that column keeps its stored value, and the IsCrossD loop is not run for it.
            strSQL = "UPDATE Inbound SET Owner = @Owner, Shipper = @Shipper, Carrier = @Carrier, Ponumber = @Ponumber, Ship_no = @Ship_no, "
            strSQL += "Carrier_no = @Carrier_no, Memo = @Memo, Recv_Date = @Recv_Date, Status = @Status, "
            strSQL += "Temperature = @Temperature, Pallets = @Pallets, Comments = @Comments, Instruction = @Instruction, "
            strSQL += "Last_Modby = @Username, Last_Mod = @LastMod, Location = @Location "

            cmd = New SqlCommand("SELECT ISInvoice FROM Inbound WHERE Pronumber = @Pronumber", CONN)
            cmd.Parameters.AddWithValue("@Pronumber", txtInboudNo.Text)
            Dim ISInvoice As Boolean = cmd.ExecuteScalar()

            If Not ISInvoice Then
                If Stime.Checked = True Then
                    strSQL += ", Stime = @Stime, ETime = @ETime, UnloadingHR = @UnloadingHR "
                Else
                    strSQL += ", Stime = NULL, ETime = NULL, UnloadingHR = 0 "
                End If
                strSQL += ", Consize = @Consize, NofRPallet = @NofRPallet, NofCPallet = @NofCPallet, NofPicture = @NofPicture, "
                strSQL += "SealNo = @SealNo, NofSample = @NofSample, ISTempTale = @ISTempTale "

            End If

            strSQL += ", IsCancel = @IsCancel "
            strSQL += "WHERE Pronumber = @Pronumber "

            cmd = New SqlCommand(strSQL, CONN)
            cmd.Parameters.AddWithValue("@Owner", cmbOwner.Text)
            cmd.Parameters.AddWithValue("@Shipper", cmbShipper.Text)
            cmd.Parameters.AddWithValue("@Carrier", cmbCarrier.Text)
            cmd.Parameters.AddWithValue("@Ponumber", txtPoNo.Text)
            cmd.Parameters.AddWithValue("@Ship_no", txtShipperNo.Text)
            cmd.Parameters.AddWithValue("@Carrier_no", txtCarrierNo.Text)
            cmd.Parameters.AddWithValue("@Memo", txtMemo.Text)
            cmd.Parameters.AddWithValue("@Recv_Date", DTPickerRecv.Value.ToString("yyyy-MM-dd HH:mm:ss"))
            cmd.Parameters.AddWithValue("@Status", "Posted")
            cmd.Parameters.AddWithValue("@Temperature", cmbTemp.Text)
            cmd.Parameters.AddWithValue("@Pallets", I)
            cmd.Parameters.AddWithValue("@Comments", RtxtInComment.Text)
            cmd.Parameters.AddWithValue("@Instruction", RTBInstruction.Text)
            cmd.Parameters.AddWithValue("@Username", Username)
            cmd.Parameters.AddWithValue("@LastMod", Now.ToString("yyyy-MM-dd HH:mm:ss"))
            cmd.Parameters.AddWithValue("@Location", cmbILocation.Text)
            cmd.Parameters.AddWithValue("@Pronumber", txtInboudNo.Text)

            If Not ISInvoice Then
                If Stime.Checked Then
                    cmd.Parameters.AddWithValue("@Stime", Stime.Value)
                    cmd.Parameters.AddWithValue("@ETime", ETime.Value)
                    cmd.Parameters.AddWithValue("@UnloadingHR", UnloadingHR.TotalHours)
                End If

                cmd.Parameters.AddWithValue("@Consize", cmbConSize.Text)
                cmd.Parameters.AddWithValue("@NofRPallet", Val(txtNofRPallet.Text))
                cmd.Parameters.AddWithValue("@NofCPallet", Val(txtNofCPallet.Text))
                cmd.Parameters.AddWithValue("@NofPicture", Val(txtNofPicture.Text))
                cmd.Parameters.AddWithValue("@SealNo", txtSeal.Text)
                cmd.Parameters.AddWithValue("@NofSample", txtNofSample.Text)
                cmd.Parameters.AddWithValue("@ISTempTale", chkTempTale.Checked)

            End If


            ' IsCancel is added after the optional block. Its placement does not matter, because
            ' SQL Server matches parameters by name.
            cmd.Parameters.AddWithValue("@IsCancel", If(chkCancel.Checked, 1, 0))

            cmd.ExecuteNonQuery()

        End If

    End Sub

    Private Async Sub chkCancel_CheckedChanged(sender As Object, e As EventArgs) Handles chkCancel.CheckedChanged


    End Sub

    Private Sub cmbOwner_Leave(sender As Object, e As EventArgs) Handles cmbOwner.Leave
        If cmbOwner.Text <> "" Then
            cmbOwner.Text = UCase(cmbOwner.Text)
            DBopen(False)
            cmd = New SqlCommand("SELECT CName from TSCustomer WHERE CCode = @CCode ", CONN)
            cmd.Parameters.AddWithValue("@CCode", cmbOwner.Text)
            txtOwnerN.Text = cmd.ExecuteScalar()
            cmd = New SqlCommand("SELECT Lot_Code from TSCustomer WHERE CCode = @CCode ", CONN)
            cmd.Parameters.AddWithValue("@CCode", cmbOwner.Text)
            txtLotSearch.Text = cmd.ExecuteScalar()

            DBClose()
        End If
    End Sub

    ''' <summary>
    ''' This does the same as the owner lookup but fills only the shipper name.
    ''' </summary>
    Private Sub cmbShipper_Leave(sender As Object, e As EventArgs) Handles cmbShipper.Leave
        If cmbShipper.Text <> "" Then
            cmbShipper.Text = UCase(cmbShipper.Text)
            DBopen(False)
            cmd = New SqlCommand("SELECT CName from TSCustomer WHERE CCode = @CCode ", CONN)
            cmd.Parameters.AddWithValue("@CCode", cmbShipper.Text)
            txtShipperN.Text = cmd.ExecuteScalar()
            DBClose()
        End If
    End Sub

    ''' <summary>
    ''' This does the same as the owner lookup but fills only the carrier name.
    ''' </summary>
    Private Sub cmbCarrier_Leave(sender As Object, e As EventArgs) Handles cmbCarrier.Leave
        If cmbCarrier.Text <> "" Then
            cmbCarrier.Text = UCase(cmbCarrier.Text)
            DBopen(False)
            cmd = New SqlCommand("SELECT CName from TSCustomer WHERE CCode = @CCode ", CONN)
            cmd.Parameters.AddWithValue("@CCode", cmbCarrier.Text)
            txtCarrierN.Text = cmd.ExecuteScalar()
            DBClose()
        End If
    End Sub

    ''' <summary>
    ''' If this user holds a saved receipt In-Work, the save handler runs first, so the receipt is
    ''' left Reserved, not claimed. Posted or unclaimed receipts close without saving.
    ''' </summary>
    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        If txtInboudNo.Text <> 0 Then
            If lblStatus.Text = "In-Work" And lblUser.Text = Username Then
                btnSave_Click(sender, e)
            End If
        End If
        ' The flag is set before Close is called, so it already holds True while the form is
        ' closing.
        chk_Exit = True
        Me.Close()

        ' BeginInvoke queues a DoEvents call on the main form's thread to run after this handler
        ' returns.
        TelroTro.frmMain.BeginInvoke(New MethodInvoker(AddressOf Application.DoEvents))

    End Sub

    Private Sub DataGridView1_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridView1.SelectionChanged
        ' The label shows how many rows are selected, for example "3 -SELECTED" when three rows
        ' are highlighted.
        lblGCount.Text = DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) & " -SELECTED"

        Try
            ' Column 1 holds the lot and column 3 the item. Nothing or DBNull becomes "", so a row
            ' with neither value selects no attachment.
            If (DataGridView1.CurrentRow IsNot Nothing AndAlso DataGridView1.CurrentRow.Index > -1) Then
                Dim currentLot As String = If(
            DataGridView1.CurrentRow.Cells(1).Value Is Nothing OrElse DataGridView1.CurrentRow.Cells(1).Value Is DBNull.Value,
            "",
            DataGridView1.CurrentRow.Cells(1).Value.ToString()
        ) ' LOT# column

                Dim currentItem As String = If(
            DataGridView1.CurrentRow.Cells(3).Value Is Nothing OrElse DataGridView1.CurrentRow.Cells(3).Value Is DBNull.Value,
            "",
            DataGridView1.CurrentRow.Cells(3).Value.ToString()
        ) ' ITEM# column
                SelectMatchingAttachment(currentLot, currentItem)
            End If

        Catch ex As Exception
            'Do nothing
        End Try

    End Sub

    ''' <summary>
    ''' Finds the first attachment whose name contains the lot or the item code, ignoring case. The
    ''' ListView is searched first and wins. The list box is searched only when no ListView item
    ''' matches.
    ''' </summary>
    Private Sub SelectMatchingAttachment(ByVal lotNo As String, ByVal itemCode As String)
        ' Return early if both values are null or empty
        If String.IsNullOrWhiteSpace(lotNo) AndAlso String.IsNullOrWhiteSpace(itemCode) Then
            ' Both values are null or empty - do not select anything
            Return
        End If

        ' Trimming means a lot of only spaces becomes "". The IsNullOrEmpty checks below then stop
        ' an empty value, which Contains would match against every name, from selecting the first
        ' attachment.
        lotNo = lotNo.Trim().ToLower()
        itemCode = itemCode.Trim().ToLower()

        ' Try to find matching ListViewItem in lvAttachments
        For Each item As ListViewItem In lvAttachments.Items
            Dim itemText As String = item.Text.ToLower()

            ' For example, lot " L123 " becomes "l123" and matches "Photo_L123.jpg". The earlier
            ' selection is cleared so only this item stays highlighted.
            If (Not String.IsNullOrEmpty(lotNo) AndAlso itemText.Contains(lotNo)) OrElse
               (Not String.IsNullOrEmpty(itemCode) AndAlso itemText.Contains(itemCode)) Then
                lvAttachments.SelectedItems.Clear()
                item.Selected = True
                lvAttachments.EnsureVisible(item.Index)
                Return
            End If
        Next

        ' Loop through lstAttachments (AttachmentItem or string) for matching file names
        Dim fileName As String
        ' List entries may be AttachmentItem objects or plain strings. For AttachmentItem objects
        ' only the FileName is compared, and any other entry is compared through ToString.
        For i As Integer = 0 To lstAttachments.Items.Count - 1
            Dim raw As Object = lstAttachments.Items(i)

            fileName = ""

            If TypeOf raw Is AttachmentItem Then
                fileName = DirectCast(raw, AttachmentItem).FileName.ToLower()
            Else
                fileName = raw.ToString().ToLower()
            End If

            If (Not String.IsNullOrEmpty(lotNo) AndAlso fileName.Contains(lotNo)) OrElse
           (Not String.IsNullOrEmpty(itemCode) AndAlso fileName.Contains(itemCode)) Then
                lstAttachments.SelectedIndex = i
                Return
            End If
        Next
    End Sub

    ''' <summary>
    ''' Keeps the attachment selection and photo preview in step with the current checklist row. Any
    ''' exception is swallowed, so a failure here leaves the previous preview in place.
    ''' </summary>
    Private Sub DGVChkList_SelectionChanged(sender As Object, e As EventArgs) Handles DGVChkList.SelectionChanged
        Try
            ' Get current lot and item number
            Dim currentLot As String = If(DGVChkList.CurrentRow Is Nothing OrElse DGVChkList.CurrentRow.Cells(1).Value Is Nothing OrElse DGVChkList.CurrentRow.Cells(1).Value Is DBNull.Value, "", DGVChkList.CurrentRow.Cells(1).Value.ToString())

            LogTrace("DGVChkList_SelectionChanged START for " & currentLot & ". isPreviewing=" & isPreviewing.ToString())

            ' If we are already updating the preview, exit early.
            If isPreviewing Then Return

            If (DGVChkList.CurrentRow IsNot Nothing AndAlso DGVChkList.CurrentRow.Index > -1) Then

                ' Column 2 holds the item code here, not column 3 as in DataGridView1. Column 8 is
                ' passed to UpdatePhotoPreview as its third argument.
                Dim DetailITEM As String = If(DGVChkList.CurrentRow.Cells(2).Value Is Nothing OrElse DGVChkList.CurrentRow.Cells(2).Value Is DBNull.Value, "", DGVChkList.CurrentRow.Cells(2).Value.ToString())

                Dim detailProID As String = If(DGVChkList.CurrentRow.Cells(8).Value Is Nothing OrElse DGVChkList.CurrentRow.Cells(8).Value Is DBNull.Value, "", DGVChkList.CurrentRow.Cells(8).Value.ToString())

                ' The attachment is selected first, then UpdatePhotoPreview is called with the
                ' same lot and item.
                SelectMatchingAttachment(currentLot, DetailITEM)

                ' Now update the photo preview in the RichTextBox and picbox
                UpdatePhotoPreview(currentLot, DetailITEM, detailProID)
            End If

            LogTrace("DGVChkList_SelectionChanged END for " & currentLot)

        Catch ex As Exception
            'Do nothing
        End Try
    End Sub
End Class
