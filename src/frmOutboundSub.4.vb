' Handles the outbound shipment screen's line items, reports and lookups. Case lines reserve
' inventory, order-only lines carry no inventory, and merging collapses selected lines into one
' unfilled line that reopens the fill panel. Each report menu fills shared report settings
' (CR_Param, CR_Name, pdfFile, PDFExport, SQLLOGIN, EmailCustomer) and then opens a new frmPrint.
' The three handlers that write line data first run the same invoice-lock confirmation on the
' pronumber in txtOutboudNo. The handlers share the module-level CONN, cmd and strSQL, opened
' through DBopen(False), as well as rownumber and Customer_Search.
Imports iTextSharp.text.pdf.PdfDocument
Imports Microsoft.ReportingServices.RdlExpressions.ExpressionHostObjectModel
Imports Microsoft.Reporting.WinForms

Partial Public Class frmOutboundSub
    Inherits Form

    Private Sub txtCQty_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCQty.KeyDown
        ' Enter commits the quantity typed in txtCQty against the inventory row shown in the case
        ' panel labels (lblCID, lblCCode, lblCLot, lblCExt, with the available quantity in
        ' lblCQty).
        If e.KeyCode = Keys.Enter Then
            ' Check if invoiced
            If txtOutboudNo.Text <> "0" Then
                Dim db As New DatabaseManager()
                Dim invoiceNum As String = db.GetShippingInvoiceLock(txtOutboudNo.Text)
                If invoiceNum <> "" Then
                    Dim result = MessageBox.Show("⚠ This Shipping record is included in Invoice #" & invoiceNum & "." & vbCrLf & vbCrLf & "Modifying it may cause data inconsistency. Continue anyway?",
                                                 "Invoice Locked",
                                                 MessageBoxButtons.YesNo,
                                                 MessageBoxIcon.Warning,
                                                 MessageBoxDefaultButton.Button2)
                    If result = DialogResult.No Then Exit Sub
                End If
            End If

            ' The quantity must satisfy 0 < qty <= available. Val reads only the leading number,
            ' so text like "abc" gives 0 and is rejected. With 40 available, an entry of 50 is
            ' rejected and 25 is accepted.
            If Val(txtCQty.Text) > 0 AndAlso Val(txtCQty.Text) <= Val(lblCQty.Text) Then

                DBopen(False)
                strSQL = "INSERT INTO Ship_Item (Pronumber, Inventory_ID, Owner, QTY_ORDER, QTY, Item_Code, Lot_Num, Lot_Ext, Pallets, Enter_By, TimeStamp, Last_ModBy, Last_Mod)"
                strSQL = strSQL & "VALUES (@Pronumber, @Inventory_ID, @Owner, @QTY_ORDER, @QTY, @Item_Code, @Lot_Num, @Lot_Ext, @Pallets, @Enter_By, @TimeStamp, @Last_ModBy, @Last_Mod)"
                cmd = New SqlClient.SqlCommand(strSQL, CONN)
                cmd.CommandType = CommandType.Text

                cmd.Parameters.Add("@Pronumber", SqlDbType.Int).Value = txtOutboudNo.Text
                cmd.Parameters.Add("@Inventory_ID", SqlDbType.Int).Value = lblCID.Text
                cmd.Parameters.Add("@Owner", SqlDbType.NVarChar, 50).Value = lblCName.Text
                ' Ordered and picked quantity are both set to the entered amount, so the new line
                ' is created already filled.
                cmd.Parameters.Add("@Qty_Order", SqlDbType.Float).Value = txtCQty.Text
                cmd.Parameters.Add("@Qty", SqlDbType.Float).Value = txtCQty.Text
                cmd.Parameters.Add("@Item_Code", SqlDbType.NVarChar, 50).Value = lblCCode.Text
                cmd.Parameters.Add("@Lot_Num", SqlDbType.NVarChar, 50).Value = lblCLot.Text
                cmd.Parameters.Add("@Lot_Ext", SqlDbType.NVarChar, 50).Value = lblCExt.Text
                ' One pallet is recorded only when the whole available quantity is taken. With 40
                ' available, taking 40 gives 1 and taking 25 gives 0.
                cmd.Parameters.Add("@Pallets", SqlDbType.Float).Value = If(Val(txtCQty.Text) < Val(lblCQty.Text), 0, 1)
                cmd.Parameters.Add("@Enter_By", SqlDbType.NVarChar, 50).Value = Username
                cmd.Parameters.Add("@TimeStamp", SqlDbType.SmallDateTime).Value = Now
                cmd.Parameters.Add("@Last_ModBy", SqlDbType.NVarChar, 50).Value = Username
                cmd.Parameters.Add("@Last_Mod", SqlDbType.SmallDateTime).Value = Now

                ' The Ship_Item row is written before the inventory row is adjusted.
                cmd.ExecuteNonQuery()

                'Update INVENTORY---------------------------------------------
                cmd = New SqlClient.SqlCommand("UPDATE Inventory SET Reserve_Qty = Reserve_Qty + @CQty, Current_Qty = Current_QTY - @CQty, SShip_ID = @SShip_ID WHERE ID = @ID ", CONN)
                ' The entered quantity moves from Current_Qty to Reserve_Qty, and SShip_ID is
                ' stamped with this pronumber. For example, current 40 and reserve 0 become 15 and
                ' 25 after taking 25. CMFill_Click applies the reverse update.
                cmd.Parameters.AddWithValue("@CQty", txtCQty.Text)
                cmd.Parameters.AddWithValue("@SShip_ID", txtOutboudNo.Text)
                cmd.Parameters.AddWithValue("@ID", lblCID.Text)
                ' The statement is run only for its effect, and the returned value is ignored.
                cmd.ExecuteScalar()

                ' The audit entry carries the inventory ID, the lot and the quantity, tied to this
                ' pronumber.
                User_History(lblCID.Text, "OUTBOUND", "CASE ADD-" & lblCLot.Text & "- " & txtCQty.Text, Nothing, txtOutboudNo.Text)

                ' The case panel is hidden and ds2 emptied before RefreshOutbound reloads the
                ' shipment lines.
                Panel2.Visible = False
                ds2.Clear()
                RefreshOutbound()
            Else
                MsgBox("PLEASE ENTER QTY AVAILABLE")

            End If
        End If
    End Sub

    Private Sub DTPickerShip_ValueChanged(sender As Object, e As EventArgs) Handles DTPickerShip.ValueChanged
        ' Only this direction is linked. Changing the ship date resets the pick date, but the pick
        ' date can still be changed on its own afterwards.
        DTPickerPick.Value = DTPickerShip.Value

    End Sub

    ''' <summary>
    ''' Adds an order-only line: an ordered quantity with no inventory row, zero picked quantity and
    ''' a blank lot, left to be filled later.
    ''' </summary>
    Private Sub btnAddOQty_Click(sender As Object, e As EventArgs) Handles btnAddOQty.Click

        ' Check if invoiced
        If txtOutboudNo.Text <> "0" Then
            Dim db As New DatabaseManager()
            Dim invoiceNum As String = db.GetShippingInvoiceLock(txtOutboudNo.Text)
            If invoiceNum <> "" Then
                Dim result = MessageBox.Show("⚠ This Shipping record is included in Invoice #" & invoiceNum & "." & vbCrLf & vbCrLf & "Modifying it may cause data inconsistency. Continue anyway?",
                                             "Invoice Locked",
                                             MessageBoxButtons.YesNo,
                                             MessageBoxIcon.Warning,
                                             MessageBoxDefaultButton.Button2)
                If result = DialogResult.No Then Exit Sub
            End If
        End If

        ' The line is written only when the quantity is positive and an item code is entered.
        ' Otherwise the click just refocuses the item box.
        If Val(txtOQty.Text) > 0 And txtItemcode.Text <> "" Then
            Dim DESC As String = ""
            DBopen(False)
            cmd = New SqlClient.SqlCommand("SELECT Description FROM TSProduct WHERE Item_Num = @Item_Num AND OWNER = @Owner ", CONN)
            cmd.Parameters.AddWithValue("@Item_Num", txtItemcode.Text)
            cmd.Parameters.AddWithValue("@Owner", cmbOwner.Text)
            DESC = cmd.ExecuteScalar()

            strSQL = "INSERT INTO Ship_Item (Pronumber, Inventory_ID, Owner, QTY_ORDER, QTY, Item_Code, Lot_Num, Lot_Ext, Pallets, Enter_By, TimeStamp, Last_ModBy, Last_Mod)"
            strSQL = strSQL & "VALUES (@Pronumber, @Inventory_ID, @Owner, @QTY_ORDER, @QTY, @Item_Code, @Lot_Num, @Lot_Ext, @Pallets, @Enter_By, @TimeStamp, @Last_ModBy, @Last_Mod)"
            cmd = New SqlClient.SqlCommand(strSQL, CONN)
            cmd.CommandType = CommandType.Text

            cmd.Parameters.Add("@Pronumber", SqlDbType.Int).Value = txtOutboudNo.Text
            ' Inventory_ID 0 with Qty 0 marks the line as unfilled. This is the same shape
            ' CMFill_Click gives to a merged line.
            cmd.Parameters.Add("@Inventory_ID", SqlDbType.Int).Value = 0
            cmd.Parameters.Add("@Owner", SqlDbType.NVarChar, 50).Value = cmbOwner.Text
            cmd.Parameters.Add("@Qty_Order", SqlDbType.Float).Value = txtOQty.Text
            cmd.Parameters.Add("@Qty", SqlDbType.Float).Value = 0
            cmd.Parameters.Add("@Item_Code", SqlDbType.NVarChar, 50).Value = txtItemcode.Text
            cmd.Parameters.Add("@Lot_Num", SqlDbType.NVarChar, 50).Value = ""
            cmd.Parameters.Add("@Lot_Ext", SqlDbType.NVarChar, 50).Value = ""
            ' Order-only lines are always recorded as one pallet.
            cmd.Parameters.Add("@Pallets", SqlDbType.Float).Value = 1
            cmd.Parameters.Add("@Enter_By", SqlDbType.NVarChar, 50).Value = Username
            cmd.Parameters.Add("@TimeStamp", SqlDbType.SmallDateTime).Value = Now
            cmd.Parameters.Add("@Last_ModBy", SqlDbType.NVarChar, 50).Value = Username
            cmd.Parameters.Add("@Last_Mod", SqlDbType.SmallDateTime).Value = Now

            cmd.ExecuteNonQuery()

            ' Order-only lines have no inventory row, so the audit entry uses ID 0.
            User_History(0, "OUTBOUND", "ADD ORDER QTY", Nothing, txtOutboudNo.Text)
            RefreshOutbound()
        End If
        ' Focus returns to the item code box whether or not a line was added, ready for the next
        ' entry.
        txtItemcode.Select()
    End Sub

    ''' <summary>
    ''' Merges the selected grid lines into a single unfilled order line, returns any reserved stock
    ''' to inventory, and opens the fill panel on the merged line.
    ''' </summary>
    Private Sub CMFill_Click(sender As Object, e As EventArgs) Handles CMFill.Click

        If txtOutboudNo.Text <> "0" Then
            Dim db As New DatabaseManager()
            Dim invoiceNum As String = db.GetShippingInvoiceLock(txtOutboudNo.Text)
            If invoiceNum <> "" Then
                Dim result = MessageBox.Show("⚠ This Shipping record is included in Invoice #" & invoiceNum & "." & vbCrLf & vbCrLf & "Modifying it may cause data inconsistency. Continue anyway?",
                                             "Invoice Locked",
                                             MessageBoxButtons.YesNo,
                                             MessageBoxIcon.Warning,
                                             MessageBoxDefaultButton.Button2)
                If result = DialogResult.No Then Exit Sub
            End If
        End If

        ' With nothing selected the handler does nothing.
        If DataGridView1.SelectedRows.Count = 0 Then


        Else
            ' Validation: all selected rows must have same Item Code, Lot Number, and Order Qty
            Dim selectedItemCode As String = ""
            Dim selectedLot As String = ""
            Dim selectedOrderQty As Integer = 0
            Dim isFirstRow As Boolean = True

            ' Every selected row must match the first in column 2 (item code), column 0 (lot) and
            ' column 6. Any mismatch exits before the database is touched.
            For Each row As DataGridViewRow In DataGridView1.SelectedRows
                Dim itemCode As String = row.Cells(2).Value.ToString()
                Dim lot As String = row.Cells(0).Value.ToString()
                ' Column 6 goes through implicit String-to-Integer conversion, so a value that is
                ' not numeric throws here.
                Dim orderQty As Integer = row.Cells(6).Value.ToString()

                If isFirstRow Then
                    selectedItemCode = itemCode
                    selectedLot = lot
                    selectedOrderQty = orderQty
                    isFirstRow = False
                Else
                    If itemCode <> selectedItemCode Then
                        MsgBox("DIFFERENT ITEM CODES SELECTED! PLEASE SELECT SAME ITEMS ONLY.")
                        Exit Sub
                    End If
                    If lot <> selectedLot Then
                        MsgBox("DIFFERENT LOT NUMBER SELECTED! PLEASE SELECT SAME LOT ONLY.")
                        Exit Sub
                    End If
                    If orderQty <> selectedOrderQty Then
                        MsgBox("DIFFERENT ORDER QTY SELECTED! PLEASE SELECT SAME ORDER QTY ONLY.")
                        Exit Sub
                    End If
                End If
            Next

            ' Total Qty make empty for merging----------------------------------------------
            Dim totOQty As Double = 0
            ' SPICKID keeps the Ship_Item ID that survives the merge, and PpickID records that
            ' row's grid index.
            Dim SPICKID As Integer = 0
            Dim PpickID As Integer = -1
            DBopen(False)

            For Each row As DataGridViewRow In DataGridView1.SelectedRows
                ' Column 8 holds the Ship_Item ID and column 7 the inventory ID. Column 5 is the
                ' quantity given back to inventory.
                Dim strSPID As Integer = Val(row.Cells(8).Value)
                Dim strpID As Integer = Val(row.Cells(7).Value)
                Dim ORDERQTY As Double = Val(row.Cells(5).Value)
                ' The merged total uses column 6, falling back to column 5 when column 6 is zero.
                ' A row with 10 and 0 adds 10, and a row with 10 and 8 adds 8.
                Dim Qyanh As Double = If(Val(row.Cells(6).Value) = 0, ORDERQTY, Val(row.Cells(6).Value))

                'Update INVENTORY---------------------------------------------
                If strpID <> 0 And ORDERQTY > 0 Then
                    ' Update INVENTORY
                    strSQL = "UPDATE Inventory SET Current_Qty = Current_Qty + " & ORDERQTY &
                             ", Reserve_Qty = Reserve_Qty - " & ORDERQTY & ", "
                    ' Lines tied to an inventory row with a positive column-5 quantity release it:
                    ' Current_Qty rises, Reserve_Qty falls by the same amount, and SShip_ID is
                    ' cleared to 0.
                    strSQL = strSQL & "SShip_ID = 0 WHERE ID = " & strpID
                    cmd = New SqlClient.SqlCommand(strSQL, CONN)
                    cmd.ExecuteNonQuery()
                    User_History(strpID, "OUTBOUND", "FILL MERGE RETURN - " & ORDERQTY, Nothing, txtOutboudNo.Text)
                End If

                ' Every selected row adds to the total, including rows with no inventory ID.
                totOQty += Qyanh

                ' The first row in SelectedRows order with a non-zero Ship_Item ID is kept. A row
                ' with ID 0 before it leaves SPICKID at 0, so the next row is considered as the
                ' keeper. Every Ship_Item row after the keeper is deleted.
                If SPICKID = 0 Then
                    SPICKID = strSPID
                    PpickID = row.Index

                Else
                    'DELETE MERGER SHIP_ITEM----------------------------------------------
                    cmd = New SqlClient.SqlCommand("DELETE FROM Ship_Item WHERE ID = " & strSPID, CONN)
                    cmd.ExecuteNonQuery()

                End If
            Next

            ' The surviving line is reset to unfilled with the summed quantity. For example,
            ' selected rows of 8 and 10 become one line with QTY_ORDER 18.
            If SPICKID <> 0 Then
                strSQL = "UPDATE Ship_Item SET Inventory_ID = 0, Qty = 0, QTY_ORDER = " & totOQty & ", "
                strSQL = strSQL & "Lot_Num = '', Lot_Ext = '' WHERE ID = " & SPICKID
                cmd = New SqlClient.SqlCommand(strSQL, CONN)
                cmd.ExecuteNonQuery()

                ' The fill panel is loaded with the surviving line's ID, the total, and the shared
                ' item and lot, then brought to the front at the form's origin.
                lblShipItemID.Text = SPICKID
                txtOQty.Text = totOQty
                txtItemcode.Text = selectedItemCode
                txtLotSearch.Text = selectedLot
                Panel1.Visible = True
                Panel1.BringToFront()

                Panel1.Location = New Point(0, 0)

                ' An Enter keystroke is sent to whichever box just got focus: the item code box
                ' when the lot is blank, otherwise the lot search box.
                If txtLotSearch.Text = "" Then
                    txtItemcode.Focus()
                    SendKeys.Send("{ENTER}")
                Else
                    txtLotSearch.Focus()

                    SendKeys.Send("{ENTER}")
                End If
            End If

            ' In this file only this handler calls DBClose.
            DBClose()
        End If
    End Sub
    Private Sub txtItemcode_LostFocus(sender As Object, e As EventArgs) Handles txtItemcode.LostFocus
        ' The item code is stored in upper case once the box loses focus.
        txtItemcode.Text = UCase(txtItemcode.Text)
    End Sub

    Private Sub btnPrint_MouseDown(sender As Object, e As MouseEventArgs) Handles btnPrint.MouseDown
        If e.Button = MouseButtons.Left Then
            ' A left mouse press opens the report menu at the pointer position, relative to the
            ' button.
            ContextMenuStrip1.Show(btnPrint, e.Location)
        End If
    End Sub


    Private Sub OUTBOUNDToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OUTBOUNDToolStripMenuItem.Click
        Dim Customer As String = cmbOwner.Text
        ' The pronumber text is converted implicitly to Integer, so text that is not numeric
        ' throws before any setting is changed.
        Dim ProNumber As Integer = txtOutboudNo.Text
        ' rownumber, also set in DataGridView4_CellMouseDown, must be 0 or more for the report to
        ' open.
        If rownumber > -1 Then
            CR_Param = ProNumber
            SQLLOGIN = True
            CR_Name = "\Report\TSOutbound_byEnter.rpt"
            ' The PDF name is ShippingDetail_<owner>_<ship date as yyyyMMdd>, followed by _(PO)
            ' and then _carrier. Each of those two parts is left out when its box is empty.
            pdfFile = "ShippingDetail_" & Customer & "_" & Format(DTPickerShip.Value, "yyyyMMdd") & If(txtPoNo.Text = "", "", "_(" & txtPoNo.Text & ")") & If(txtCarrierNo.Text = "", "", "_" & txtCarrierNo.Text)
            PDFExport = True
            SQLLOGIN = True
            EmailCustomer = cmbOwner.Text
            Dim frm As New frmPrint
            frm.Show()
        End If

    End Sub
    Private Sub PICKINGBYLOCATIONToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PICKINGBYLOCATIONToolStripMenuItem.Click
        Dim Customer As String = cmbOwner.Text
        Dim ProNumber As Integer = txtOutboudNo.Text
        If rownumber > -1 Then
            CR_Param = ProNumber

            ' The picking file name is built in two steps, for example owner ACME with pronumber
            ' 1234 gives "ACME-#1234- TSPicking_byLoc.pdf".
            pdfFile = Customer & "-#" & ProNumber & "-"
            SQLLOGIN = True
            CR_Name = "\Report\TSPicking_byLoc.rpt"
            pdfFile = pdfFile & " TSPicking_byLoc.pdf"
            PDFExport = True
            SQLLOGIN = True
            EmailCustomer = cmbOwner.Text
            Dim frm As New frmPrint
            frm.Show()
        End If
    End Sub

    Private Sub PICKINGBYLOTNUMBERToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PICKINGBYLOTNUMBERToolStripMenuItem.Click
        Dim Customer As String = cmbOwner.Text
        Dim ProNumber As Integer = txtOutboudNo.Text
        If rownumber > -1 Then
            CR_Param = ProNumber

            ' This follows the same naming as the location picking report, ending in "
            ' TSPicking_byLoT.pdf".
            pdfFile = Customer & "-#" & ProNumber & "-"
            SQLLOGIN = True
            CR_Name = "\Report\TSPicking_byLoT.rpt"
            pdfFile = pdfFile & " TSPicking_byLoT.pdf"
            PDFExport = True
            SQLLOGIN = True
            EmailCustomer = cmbOwner.Text
            Dim frm As New frmPrint
            frm.Show()
        End If
    End Sub

    Private Sub PICKINGSHORTToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PICKINGSHORTToolStripMenuItem.Click
        Dim Customer As String = cmbOwner.Text
        Dim ProNumber As Integer = txtOutboudNo.Text
        If rownumber > -1 Then
            CR_Param = ProNumber

            ' The short-picking report reuses the picking naming pattern, ending in "
            ' TSSPicking_byLoT.pdf".
            pdfFile = Customer & "-#" & ProNumber & "-"
            SQLLOGIN = True
            CR_Name = "\Report\TSSPicking_byLoT.rpt"
            pdfFile = pdfFile & " TSSPicking_byLoT.pdf"
            PDFExport = True
            SQLLOGIN = True
            EmailCustomer = cmbOwner.Text
            Dim frm As New frmPrint
            frm.Show()
        End If
    End Sub

    Private Sub OUTBOUNDBYLOCATIONToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OUTBOUNDBYLOCATIONToolStripMenuItem.Click
        Dim Customer As String = cmbOwner.Text
        Dim ProNumber As Integer = txtOutboudNo.Text
        If rownumber > -1 Then
            CR_Param = ProNumber
            SQLLOGIN = True
            CR_Name = "\Report\TSOutbound_byLoc.rpt"
            ' This uses the same ShippingDetail file name as the enter-order outbound report, so
            ' only CR_Name differs.
            pdfFile = "ShippingDetail_" & Customer & "_" & Format(DTPickerShip.Value, "yyyyMMdd") & If(txtPoNo.Text = "", "", "_(" & txtPoNo.Text & ")") & If(txtCarrierNo.Text = "", "", "_" & txtCarrierNo.Text)
            PDFExport = True
            SQLLOGIN = True
            EmailCustomer = cmbOwner.Text
            Dim frm As New frmPrint
            frm.Show()
        End If
    End Sub

    Private Sub OUTBOUNDBYITEMGROUPToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OUTBOUNDBYITEMGROUPToolStripMenuItem.Click
        Dim Customer As String = cmbOwner.Text
        Dim ProNumber As Integer = txtOutboudNo.Text
        If rownumber > -1 Then
            CR_Param = ProNumber
            SQLLOGIN = True
            CR_Name = "\Report\TSOutbound_byLocGroupBy.rpt"
            ' This again shares the ShippingDetail file name, with the grouped report layout
            ' selected through CR_Name.
            pdfFile = "ShippingDetail_" & Customer & "_" & Format(DTPickerShip.Value, "yyyyMMdd") & If(txtPoNo.Text = "", "", "_(" & txtPoNo.Text & ")") & If(txtCarrierNo.Text = "", "", "_" & txtCarrierNo.Text)
            PDFExport = True
            SQLLOGIN = True
            EmailCustomer = cmbOwner.Text
            Dim frm As New frmPrint
            frm.Show()
        End If
    End Sub

    Private Sub txtPoNo_Leave(sender As Object, e As EventArgs) Handles txtPoNo.Leave
        DBopen(False)
        If txtPoNo.Text <> "" Then
            ' Counts other shipments for the same owner that use this PO number, excluding the
            ' current pronumber.
            cmd = New SqlClient.SqlCommand("SELECT Count(PONumber) FROM Shipping WHERE PONumber = @PONumber AND OWNER = @Owner AND Pronumber <> @Pronumber ", CONN)
            cmd.Parameters.AddWithValue("@PONumber", txtPoNo.Text)
            cmd.Parameters.AddWithValue("@Owner", cmbOwner.Text)
            cmd.Parameters.AddWithValue("@Pronumber", txtOutboudNo.Text)
            ' Any match colours the box light coral as a duplicate warning. Nothing is blocked,
            ' and a blank PO simply resets the box to white.
            If cmd.ExecuteScalar > 0 Then
                txtPoNo.BackColor = Color.LightCoral
            Else
                txtPoNo.BackColor = Color.White
            End If
        Else
            txtPoNo.BackColor = Color.White
        End If
    End Sub

    Private Sub DataGridView1_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridView1.SelectionChanged
        ' The label shows how many rows are selected, followed by " -SELECTED".
        lblSelected.Text = DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) & " -SELECTED"
    End Sub

    Private Sub DataGridView4_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView4.CellMouseDown
        If e.Button = MouseButtons.Left AndAlso e.RowIndex > -1 Then
            rownumber = e.RowIndex
            ' Customer_Search, set by the four lookup buttons, chooses which combo receives the
            ' clicked row's first-column value. That combo's Leave handler then runs as if the
            ' user had typed the value.
            Select Case Customer_Search
                Case "Owner"
                    cmbOwner.Text = DataGridView4.Rows(rownumber).Cells(0).Value
                    cmbOwner_Leave(sender, e)
                Case "Consign"
                    cmbConsign.Text = DataGridView4.Rows(rownumber).Cells(0).Value
                    cmbConsign_Leave(sender, e)
                Case "Payor"
                    cmbPayor.Text = DataGridView4.Rows(rownumber).Cells(0).Value
                    cmbPayor_Leave(sender, e)
                Case "Carrier"
                    cmbCarrier.Text = DataGridView4.Rows(rownumber).Cells(0).Value
                    cmbCarrier_Leave(sender, e)
            End Select
            Panel3.Visible = False
        End If

    End Sub

    Private Sub btnOwnerS_Click(sender As Object, e As EventArgs) Handles btnOwnerS.Click
        Customer_Search = "Owner"
        Panel3.Visible = True
        ' The lookup grid shares the owner combo's DataSource, so it lists the same rows. It
        ' assumes at least two columns, sizing the first to its content and letting the second
        ' fill the rest.
        DataGridView4.DataSource = cmbOwner.DataSource
        DataGridView4.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView4.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
    End Sub

    Private Sub btnConsignS_Click(sender As Object, e As EventArgs) Handles btnConsignS.Click
        Customer_Search = "Consign"
        Panel3.Visible = True
        ' Same lookup setup as for owner, bound to the consignee combo's source.
        DataGridView4.DataSource = cmbConsign.DataSource
        DataGridView4.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView4.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
    End Sub

    Private Sub btnPayorS_Click(sender As Object, e As EventArgs) Handles btnPayorS.Click
        Customer_Search = "Payor"
        Panel3.Visible = True
        ' Same lookup setup, bound to the payor combo's source.
        DataGridView4.DataSource = cmbPayor.DataSource
        DataGridView4.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView4.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
    End Sub

    Private Sub btnCarrierS_Click(sender As Object, e As EventArgs) Handles btnCarrierS.Click
        Customer_Search = "Carrier"
        Panel3.Visible = True
        ' Same lookup setup, bound to the carrier combo's source.
        DataGridView4.DataSource = cmbCarrier.DataSource
        DataGridView4.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridView4.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
    End Sub
End Class
