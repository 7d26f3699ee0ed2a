Imports System.Data.SqlClient

Partial Public Class frmOutboundSub
    Inherits Form

    ' --- DATA FETCHING LOGIC (on BACKGROUND Thread) ---
    ' This method contains all database code and runs safely in the background.
    Private Function GetShippingRecordAsync(pNum As String) As Task(Of ShippingRecord?)
        Return Task.Run(Function() As ShippingRecord?
                            Dim rec As New ShippingRecord()
                            Module1.DBopen()
                            Dim sql As String = "SELECT Status, Enter_By, Last_ModBy FROM Shipping WHERE Pronumber = @Pronumber"
                            Using cmd As New SqlCommand(sql, CONN)
                                cmd.Parameters.AddWithValue("@Pronumber", pNum)
                                Using reader = cmd.ExecuteReader()
                                    If reader.Read() Then
                                        rec.Status = reader("Status").ToString()
                                        rec.EnterBy = reader("Enter_by").ToString()
                                        rec.LastModBy = reader("Last_ModBy").ToString()
                                        reader.Close()
                                        ReadShippingHeader(rec, pNum)
                                        Module1.DBClose()
                                        Return rec
                                    End If
                                End Using
                            End Using
                            Module1.DBClose()
                            Return Nothing
                        End Function)
    End Function

    Private Function GetGridDataAsync(pNum As String) As Task(Of DataTable)
        Return Task.Run(Function()
                            ' --- UPDATED SQL Query to get Max_Ship_ID ---
                            Dim sql As String = "SELECT A.Lot_Num, A.Lot_Ext, A.Item_Code, B.Item_Name, B.Comment, A.Qty, A.QTY_ORDER, A.Inventory_ID, A.ID, B.Location, B.Building, B.Aisle, B.Bay, B.Recv_Qty, B.Current_Qty, " &
                            "(SELECT ISNULL(MAX(ID), 0) FROM Ship_Item S2 WHERE S2.Inventory_ID = B.ID) AS Max_Ship_ID " &
                            "FROM Ship_Item AS A LEFT JOIN Inventory AS B ON A.Inventory_ID = B.ID WHERE pronumber = @Pronumber ORDER BY A.Item_Code"
                            Dim ds As New DataSet()
                            ' Own connection: this runs at the same time as the record fetch on CONN.
                            Dim adapter As SqlDataAdapter = New SqlDataAdapter(sql, My.Settings.TORTEVANConnectionString)
                            adapter.SelectCommand.Parameters.AddWithValue("@Pronumber", pNum)
                            adapter.Fill(ds)
                            Return ds.Tables(0)
                        End Function)
    End Function

    ' --- DATA FETCHING LOGIC (on BACKGROUND Thread) ---
    ' This method contains all database code and runs safely in the background.
    Private Function GetDataAsync(query As String) As Task(Of DataTable)
        Return Task.Run(Function()
                            Dim ds As New DataSet()
                            Dim da As SqlDataAdapter = New SqlDataAdapter(query, My.Settings.TORTEVANConnectionString)
                            da.Fill(ds)
                            Return ds.Tables(0)
                        End Function)
    End Function

    Sub ClearBoxes(frm As Form)
        Dim CTL As Object
        For Each CTL In frm.Controls
            If TypeOf CTL Is TextBox Then CTL.Text = ""
        Next

        For Each CTL In frm.Controls
            If TypeOf CTL Is ComboBox Then CTL.Text = ""
        Next
    End Sub

    Private Sub RefreshOutbound()
        ds.Clear()
        DBopen(False)

        strSQL = "SELECT A.Lot_Num, A.Lot_Ext, A.Item_Code, B.Item_Name, B.Comment, A.Qty, A.QTY_ORDER, A.Inventory_ID, A.ID, B.Location, B.Building, B.Aisle, B.Bay, B.Recv_Qty, B.Current_Qty, "
        strSQL += "(SELECT ISNULL(MAX(ID), 0) FROM Ship_Item S2 WHERE S2.Inventory_ID = B.ID) AS Max_Ship_ID "
        strSQL += "FROM Ship_Item AS A LEFT JOIN Inventory AS B ON A.Inventory_ID = B.ID WHERE pronumber = @Pronumber ORDER BY A.Item_Code"

        sqladapter = New SqlDataAdapter(strSQL, CONN)
        sqladapter.SelectCommand.Parameters.AddWithValue("@Pronumber", txtOutboudNo.Text)
        sqladapter.Fill(ds)

        ' Call the new helper subroutine
        ProcessGridData(ds.Tables(0))

        DBClose()

    End Sub

    Private Sub ProcessGridData(dt As DataTable)
        DataGridView1.DataSource = dt

        DataGridView1.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView1.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

        Dim iSumProNbr As Integer
        Dim dSumQordr As Double
        Dim oSumQordr As Object
        Dim dSumCase As Object = dt.Compute("SUM(Qty)", String.Empty)

        If IsDBNull(dSumCase) Then
            SumCase = 0.00
        Else
            SumCase = Convert.ToDouble(dSumCase)
        End If

        oSumQordr = dt.Compute("SUM(QTY_ORDER)", String.Empty)
        dSumQordr = 0

        If Not IsDBNull(oSumQordr) Then dSumQordr = Convert.ToDouble(oSumQordr)

        iSumProNbr = dt.Rows.Count

        If dSumQordr <> SumCase Then
            lblPCount.ForeColor = System.Drawing.Color.Red
        Else
            lblPCount.ForeColor = System.Drawing.Color.Black
        End If

        lblPCount.Text = "[Total Pallet-" & iSumProNbr & "] " & "Order: " & dSumQordr & " / " & "Pick: " & SumCase
        lblShipItemID.Text = ""

    End Sub

    Private Function CalculateCasePickAmount() As Double
        Dim casePickAmount As Double = 0.0
        Dim casePickMethod As Integer = 1
        Dim casePickThreshold As Integer = 10

        Try
            DBopen(False)

            ' ✅ Get Case Pick Method from FeeSchedule
            Dim methodSql As String = "SELECT TOP 1 Rate FROM FeeSchedule WHERE CustomerID = @Owner AND FeeType = 'CasePickMethod' ORDER BY EffectiveDate DESC"
            Using cmd As New SqlCommand(methodSql, CONN)
                cmd.Parameters.AddWithValue("@Owner", cmbOwner.Text)
                Dim result = cmd.ExecuteScalar()
                If result IsNot Nothing AndAlso Not DBNull.Value.Equals(result) Then
                    casePickMethod = CInt(Convert.ToDecimal(result))
                End If
            End Using

            ' ✅ Get Case Pick Threshold from FeeSchedule
            Dim threshSql As String = "SELECT TOP 1 Rate FROM FeeSchedule WHERE CustomerID = @Owner AND FeeType = 'CasePickThreshold' ORDER BY EffectiveDate DESC"
            Using cmd As New SqlCommand(threshSql, CONN)
                cmd.Parameters.AddWithValue("@Owner", cmbOwner.Text)
                Dim result = cmd.ExecuteScalar()
                If result IsNot Nothing AndAlso Not DBNull.Value.Equals(result) Then
                    casePickThreshold = CInt(Convert.ToDecimal(result))
                End If
            End Using

        Catch ex As Exception
            MsgBox("Unable to read case pick settings: " & ex.Message, MsgBoxStyle.Exclamation, "Case Pick Validation")
            Return Val(txtCasePick.Text)
        End Try

        ' ✅ Proceed to calculation
        If DataGridView1.DataSource IsNot Nothing Then
            Dim dt As DataTable = DirectCast(DataGridView1.DataSource, DataTable)

            For Each row As DataRow In dt.Rows
                Dim shipQty As Double = If(IsDBNull(row("Qty")), 0, Convert.ToDouble(row("Qty")))
                Dim orderQty As Double = If(IsDBNull(row("Recv_Qty")), 0, Convert.ToDouble(row("Recv_Qty")))
                Dim currentQty As Double = If(IsDBNull(row("Current_Qty")), 0, Convert.ToDouble(row("Current_Qty")))
                Dim shipItemID As Integer = If(IsDBNull(row("ID")), 0, Convert.ToInt32(row("ID")))
                Dim maxShipID As Integer = If(IsDBNull(row("Max_Ship_ID")), 0, Convert.ToInt32(row("Max_Ship_ID")))

                Select Case casePickMethod
                    Case 2
                        If shipQty < orderQty Then
                            casePickAmount += shipQty
                        End If
                    Case 3
                        If shipQty < orderQty AndAlso (currentQty > 0 OrElse shipItemID < maxShipID OrElse shipQty < casePickThreshold) Then
                            casePickAmount += shipQty
                        End If
                    Case Else
                        If shipQty < orderQty AndAlso (currentQty > 0 OrElse shipItemID < maxShipID) Then
                            casePickAmount += shipQty
                        End If
                End Select
            Next
        End If

        Return casePickAmount
    End Function

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        If lblStatus.Text = "In-Work" And lblUser.Text = Username Then btnSave_Click(sender, e)
        chk_Exit = True
        Me.Close()
        frmMain.BeginInvoke(Sub()
                            End Sub)
    End Sub

    Private Sub cmbOwner_Leave(sender As Object, e As EventArgs) Handles cmbOwner.Leave
        DBopen(False)
        If Not cmbOwner.Text = "" Then
            cmbOwner.Text = UCase(cmbOwner.Text)
            cmd = New SqlClient.SqlCommand("SELECT CName from TSCustomer WHERE CCode = @CCode", CONN)
            cmd.Parameters.AddWithValue("@CCode", cmbOwner.Text)
            txtOwnerN.Text = cmd.ExecuteScalar
            cmbPayor.Text = cmbOwner.Text
        End If
        DBClose()
    End Sub

    Private Sub cmbConsign_Leave(sender As Object, e As EventArgs) Handles cmbConsign.Leave
        DBopen(False)
        If Not cmbConsign.Text = "" Then
            cmbConsign.Text = UCase(cmbConsign.Text)
            cmd = New SqlClient.SqlCommand("SELECT CName from TSCustomer WHERE CCode = @CCode", CONN)
            cmd.Parameters.AddWithValue("@CCode", cmbConsign.Text)
            txtConsignN.Text = cmd.ExecuteScalar
        End If
        DBClose()
    End Sub

    Private Sub cmbPayor_Leave(sender As Object, e As EventArgs) Handles cmbPayor.Leave
        DBopen(False)
        If Not cmbPayor.Text = "" Then
            cmbPayor.Text = UCase(cmbPayor.Text)
            cmd = New SqlClient.SqlCommand("SELECT CName from TSCustomer WHERE CCode = @CCode", CONN)
            cmd.Parameters.AddWithValue("@CCode", cmbPayor.Text)
            txtPayorN.Text = cmd.ExecuteScalar
        End If
        DBClose()
    End Sub

    Private Sub cmbCarrier_Leave(sender As Object, e As EventArgs) Handles cmbCarrier.Leave
        DBopen(False)
        If Not cmbCarrier.Text = "" Then
            cmbCarrier.Text = UCase(cmbCarrier.Text)
            cmd = New SqlClient.SqlCommand("SELECT CName from TSCustomer WHERE CCode = @CCode", CONN)
            cmd.Parameters.AddWithValue("@CCode", cmbCarrier.Text)
            txtCarrierN.Text = cmd.ExecuteScalar
        End If
        DBClose()
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' 🚩 CHECK FOR INVOICE LOCK BEFORE PROCEEDING
        If Not txtOutboudNo.Text = "0" Then
            ' --- NEW CLEANER CODE ---
            Dim dbManager As New DatabaseManager()
            Dim lockingInvoiceNo = dbManager.GetShippingInvoiceLock(txtOutboudNo.Text)

            If Not lockingInvoiceNo = "" Then
                Dim warningMessage = $"⚠ This Shipping record is included in Invoice #{lockingInvoiceNo}." & vbCrLf & vbCrLf &
                                         "Modifying it may cause data inconsistency. Continue anyway?"

                Dim result = MessageBox.Show(warningMessage, "Invoice Locked",
                                                 MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)

                If result = DialogResult.No Then
                    Exit Sub ' ❌ Cancel the save/edit attempt
                End If
            End If
        End If

        ' The rest of the original button logic remains unchanged
        DBopen(False)

        If btnSave.Text = "Edit" Then
            Using cmd As New SqlCommand("UpdateShippingStatus", CONN)
                cmd.CommandType = CommandType.StoredProcedure
                cmd.Parameters.AddWithValue("@Pronumber", txtOutboudNo.Text)
                cmd.Parameters.AddWithValue("@Username", Username)
                cmd.Parameters.AddWithValue("@LastMod", Now())
                Dim outputParam As New SqlParameter("@ReturnVal", SqlDbType.Int)
                outputParam.Direction = ParameterDirection.ReturnValue
                cmd.Parameters.Add(outputParam)
                cmd.ExecuteNonQuery()
                Dim returnValue As Integer = outputParam.Value
                If returnValue = 0 Then ' Proceed with update
                    lblStatus.Text = "In-Work"
                    lblUser.Text = Username
                    CheckStatus()
                    User_History(0, "OUTBOUND", "In-Work", 0, txtOutboudNo.Text)
                Else ' Handle error (e.g., load existing data)
                    Using reader As SqlDataReader = cmd.ExecuteReader()
                        If reader.Read() Then
                            Dim enterby = reader("LastModBy").ToString()
                            MsgBox(enterby & "Is working on it.")
                        Else
                            MsgBox("Other user working.")
                        End If
                    End Using
                End If
            End Using

        Else ' Update or Insert

            ' 🚩 RE-CALCULATE CASE PICK BEFORE SAVING
            Dim calculatedCasePick As Double = CalculateCasePickAmount()

            ' Validation before save: check if user-modified txtCasePick matches the calculated value
            If Val(txtCasePick.Text) <> calculatedCasePick Then
                Dim promptMsg = $"Calculated Case Pick ({calculatedCasePick}) does not match current value ({txtCasePick.Text}).{vbCrLf}Do you want to update it and set Case Pick to Checked?"
                If MsgBox(promptMsg, MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Case Pick Validation") = vbYes Then
                    txtCasePick.Text = calculatedCasePick.ToString()
                    chkCasePick.Checked = True
                End If
            End If


            If txtOutboudNo.Text = 0 Then

                strSQL = "INSERT INTO Shipping (Owner, Consignee, Ship_Date, Carrier, Payor, Destination, Release_Num, Order_Date, PONumber, Cross_Dock, Enter_by, "
                strSQL += "Status, Carrier_No, Owner_No, Sales_No, Payment, Pickdate, Comments, Temperature, Last_Modby, Last_Mod, NofRpallet, NofCpallet, IsUrgent, NofCase, LabourHr, IsCancel, CancelCharge )  "
                strSQL += "VALUES (@Owner, @Consignee, @Ship_Date, @Carrier, @Payor, @Destination, @Release_Num, @Order_Date, @PONumber, @Cross_Dock, @Enter_by, "
                strSQL += "@Status, @Carrier_No, @Owner_No, @Sales_No, @Payment, @Pickdate, @Comments, @Temperature, @Last_Modby, @Last_Mod, @NofRpallet, @NofCpallet, @IsUrgent, @NofCase, @LabourHr, @IsCancel, @CancelCharge)"
                strSQL += "; SELECT SCOPE_IDENTITY()"

                cmd = New SqlClient.SqlCommand(strSQL, CONN)
                cmd.CommandType = CommandType.Text
                cmd.Parameters.Add("@Owner", SqlDbType.NVarChar, 50).Value = cmbOwner.Text
                cmd.Parameters.Add("@Consignee", SqlDbType.NVarChar, 50).Value = cmbConsign.Text
                cmd.Parameters.Add("@Ship_Date", SqlDbType.SmallDateTime).Value = DTPickerShip.Value.ToString("yyyy-MM-dd HH:mm:ss")
                cmd.Parameters.Add("@Carrier", SqlDbType.NVarChar, 50).Value = cmbCarrier.Text
                cmd.Parameters.Add("@Payor", SqlDbType.NVarChar, 50).Value = cmbPayor.Text
                cmd.Parameters.Add("@Destination", SqlDbType.NVarChar, 50).Value = ""
                cmd.Parameters.Add("@Release_Num", SqlDbType.NVarChar, 50).Value = ""
                cmd.Parameters.Add("@Order_Date", SqlDbType.SmallDateTime).Value = Now()
                cmd.Parameters.Add("@PONumber", SqlDbType.NVarChar, 50).Value = txtPoNo.Text
                cmd.Parameters.Add("@Cross_Dock", SqlDbType.Bit).Value = IIf(CkbCrossD.Checked, 1, 0)
                cmd.Parameters.Add("@Enter_by", SqlDbType.NVarChar, 50).Value = Username
                cmd.Parameters.Add("@Status", SqlDbType.NVarChar, 50).Value = "In-Work"
                cmd.Parameters.Add("@Carrier_No", SqlDbType.NVarChar, 50).Value = txtCarrierNo.Text
                cmd.Parameters.Add("@Owner_No", SqlDbType.NVarChar, 50).Value = txtShipperNo.Text
                cmd.Parameters.Add("@Sales_No", SqlDbType.NVarChar, 50).Value = ""
                cmd.Parameters.Add("@Payment", SqlDbType.NVarChar, 50).Value = cmbPayment.Text
                cmd.Parameters.Add("@Pickdate", SqlDbType.SmallDateTime).Value = DTPickerPick.Value.ToString("yyyy-MM-dd HH:mm:ss")
                cmd.Parameters.Add("@Temperature", SqlDbType.NVarChar, 50).Value = cmbTemp.Text
                cmd.Parameters.Add("@Comments", SqlDbType.NVarChar, 500).Value = RtxtComments.Text
                cmd.Parameters.Add("@Last_Modby", SqlDbType.NVarChar, 50).Value = Username
                cmd.Parameters.Add("@Last_Mod", SqlDbType.SmallDateTime).Value = Now.ToString("yyyy-MM-dd HH:mm:ss")
                cmd.Parameters.Add("@NofRpallet", SqlDbType.Int).Value = Val(txtNofRPallet.Text)
                cmd.Parameters.Add("@NofCpallet", SqlDbType.Int).Value = Val(txtNofCPallet.Text)
                cmd.Parameters.Add("@IsUrgent", SqlDbType.Bit).Value = IIf(chkUrgent.Checked, 1, 0)
                cmd.Parameters.Add("@NofCase", SqlDbType.Int).Value = Val(txtCasePick.Text)
                cmd.Parameters.Add("@LabourHr", SqlDbType.Decimal).Value = Val(txtLabourhr.Text)
                cmd.Parameters.Add("@IsCancel", SqlDbType.Bit).Value = IIf(chkCancel.Checked, 1, 0)
                cmd.Parameters.Add("@CancelCharge", SqlDbType.Int).Value = Val(txtCancel.Text)

                txtOutboudNo.Text = cmd.ExecuteScalar
                ProNumber = txtOutboudNo.Text

                lblStatus.Text = "In-Work"
                lblUser.Text = Username

                btnAddItem.Enabled = True
                User_History(0, "OUTBOUND", "OUTBOUND INSERT", 0, txtOutboudNo.Text)
            Else 'Update
                lblStatus.Text = "Reserved"
                Dim r_Location As String = ""
                '  GRID Location Change to Shipping Location
                cmd = New SqlClient.SqlCommand("SELECT MAX(Location) FROM Inventory WHERE Sship_ID = @Pronumber", CONN)
                cmd.Parameters.AddWithValue("@Pronumber", txtOutboudNo.Text)
                Dim obj = cmd.ExecuteScalar
                If obj IsNot DBNull.Value AndAlso obj IsNot Nothing Then
                    r_Location = obj.ToString
                End If

                Dim PalletCount As Integer
                cmd = New SqlClient.SqlCommand("SELECT COUNT(Pallets) FROM Ship_Item WHERE Pronumber = @Pronumber", CONN)
                cmd.Parameters.AddWithValue("@Pronumber", txtOutboudNo.Text)
                PalletCount = cmd.ExecuteScalar

                strSQL = "UPDATE Shipping SET Owner = @Owner, Consignee = @Consignee, Ship_Date = @Ship_Date, Carrier = @Carrier, Payor = @Payor, "
                strSQL += "PONumber = @PONumber, Cross_Dock = @Cross_Dock, Status = @Status, Carrier_No = @Carrier_No, Owner_NO = @Owner_No, "
                strSQL += "Payment = @Payment, Pickdate = @Pickdate, Temperature = @Temperature, Comments = @Comments, "
                strSQL += "Last_Modby = @Last_Modby, Last_Mod = @Last_Mod, Pallets = @Pallets, Location = @Location, "
                strSQL += "NofRpallet = @NofRpallet, NofCpallet = @NofCpallet, IsUrgent = @IsUrgent, NofCase = @NofCase, "
                strSQL += "LabourHr = @LabourHr, IsCancel = @IsCancel, CancelCharge = @CancelCharge "
                strSQL += "WHERE Pronumber = @Pronumber"

                cmd = New SqlClient.SqlCommand(strSQL, CONN)

                cmd.Parameters.AddWithValue("@Owner", cmbOwner.Text)
                cmd.Parameters.AddWithValue("@Consignee", cmbConsign.Text)
                cmd.Parameters.AddWithValue("@Ship_Date", DTPickerShip.Value.ToString("yyyy-MM-dd HH:mm:ss"))
                cmd.Parameters.AddWithValue("@Carrier", cmbCarrier.Text)
                cmd.Parameters.AddWithValue("@Payor", cmbPayor.Text)
                cmd.Parameters.AddWithValue("@PONumber", txtPoNo.Text)
                cmd.Parameters.AddWithValue("@Cross_Dock", IIf(CkbCrossD.Checked, 1, 0))
                cmd.Parameters.AddWithValue("@Status", lblStatus.Text)
                cmd.Parameters.AddWithValue("@Carrier_No", txtCarrierNo.Text)
                cmd.Parameters.AddWithValue("@Owner_No", txtShipperNo.Text)
                cmd.Parameters.AddWithValue("@Payment", cmbPayment.Text)
                cmd.Parameters.AddWithValue("@Pickdate", DTPickerPick.Value.ToString("yyyy-MM-dd HH:mm:ss"))
                cmd.Parameters.AddWithValue("@Temperature", cmbTemp.Text)
                cmd.Parameters.AddWithValue("@Comments", RtxtComments.Text)
                cmd.Parameters.AddWithValue("@Last_Modby", Username)
                cmd.Parameters.AddWithValue("@Last_Mod", Now.ToString("yyyy-MM-dd HH:mm:ss"))
                cmd.Parameters.AddWithValue("@Pallets", PalletCount)
                cmd.Parameters.AddWithValue("@Location", r_Location)
                cmd.Parameters.AddWithValue("@NofRpallet", Val(txtNofRPallet.Text)) ' Add new value
                cmd.Parameters.AddWithValue("@NofCpallet", Val(txtNofCPallet.Text)) ' Add new value
                cmd.Parameters.AddWithValue("@IsUrgent", If(chkUrgent.Checked, 1, 0)) ' Add new value
                cmd.Parameters.AddWithValue("@NofCase", Val(txtCasePick.Text)) ' Add new value
                cmd.Parameters.AddWithValue("@LabourHr", Val(txtLabourhr.Text)) ' Add new value
                cmd.Parameters.AddWithValue("@IsCancel", If(chkCancel.Checked, 1, 0)) ' Add new value
                cmd.Parameters.AddWithValue("@CancelCharge", Val(txtCancel.Text)) ' Add new value
                cmd.Parameters.AddWithValue("@Pronumber", txtOutboudNo.Text) ' Add Pronumber to the WHERE clause
                cmd.ExecuteNonQuery()
                User_History(0, "OUTBOUND", "OUTBOUND UPDATE", 0, txtOutboudNo.Text)

            End If

            CheckStatus()

        End If

        DBClose()
    End Sub
End Class
