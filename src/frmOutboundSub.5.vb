' Lets a user browse, lock, cancel, post and un-post an outbound shipping order, and decorates the
' form's grids. On its first paint, the customer grid gets a search box drawn over its header;
' each keystroke stores the text in CName and rebinds the grid from a filtered TSCustomer query.
' HighlightQtyOutliers2 fills _qtyOutlierRows with rows whose Master_Code differs from the usual
' one for their Desc, and CellFormatting reads that set to bold them. Navigation saves owned
' in-work edits, finds the adjacent Pronumber, reloads the form, then CheckStatus maps the status
' label to button captions and Lock_Control. Posting moves reserved inventory to shipped and may
' start a file-generation thread; un-posting reverses the quantities.
Imports System.Threading

Partial Public Class frmOutboundSub
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set once by the header paint handler; a non-Nothing value is what stops later paints from
    ''' adding a second box.
    ''' </summary>
    Private _customerSearchBox As TextBox
    ''' <summary>
    ''' Built lazily from the first outlier cell's font and reused for every later outlier cell, so
    ''' formatting does not create a Font per cell.
    ''' </summary>
    Private _boldOutlierFont As Font

    ''' <summary>
    ''' Returns at most 200 customers, ordered by name, whose name contains CName. A Customer_Search
    ''' value not in the list, including empty, adds no type filter. For example, CName "ab" with
    ''' "Payor" returns names containing "ab" whose CType contains P.
    ''' </summary>
    Private Function PopulateDataGridView() As DataTable
        strSQL = "SELECT TOP (200) CCode,CName from TSCustomer  "
        strSQL += "WHERE (CName LIKE '%' + @CName + '%' OR @CName IS NULL)"
        Select Case Customer_Search
            Case "Owner"
                strSQL += " AND CType LIKE '%O%'"
            Case "Cosign"
                strSQL += " AND CType LIKE '%R%'"
            Case "Payor"
                strSQL += " AND CType LIKE '%P%'"
            Case "Carrier"
                strSQL += " AND CType LIKE '%C%'"
        End Select
        strSQL += " ORDER BY CName "
        Using cmd As New SqlClient.SqlCommand(strSQL, CONN)
            ' An empty or Nothing CName is sent as DBNull, so the "@CName IS NULL" branch matches
            ' every row and the name filter drops out.
            cmd.Parameters.AddWithValue("@CName", If(String.IsNullOrEmpty(CName), DBNull.Value, CName))
            Using adapter As New SqlClient.SqlDataAdapter(cmd)
                Dim table As New DataTable()
                adapter.Fill(table)
                Return table
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Paint fires repeatedly, so the early return keeps exactly one box. The box sits 200 px right
    ''' of the column 0 header cell (row -1). If that header starts at x=41, the box spans 241 to
    ''' 441, the right edge of the 400-px column set below.
    ''' </summary>
    Private Sub dataGridView4_Paint(ByVal sender As Object, e As PaintEventArgs) Handles DataGridView4.Paint
        If _customerSearchBox IsNot Nothing Then Return
        Dim ColmnNumber As Integer = 0
        Dim MyPoint As Point = Me.DataGridView4.GetCellDisplayRectangle(ColmnNumber, -1, True).Location
        Dim MyTextBox As New TextBox()
        MyTextBox.Location = New Point(MyPoint.X + 200, MyPoint.Y)
        MyTextBox.Width = 200

        ' The handler is wired before the box is shown, so every text change, including the first
        ' character, runs a query.
        AddHandler MyTextBox.TextChanged, AddressOf TextBox_Changed
        _customerSearchBox = MyTextBox
        Me.DataGridView4.Controls.Add(MyTextBox)
        DataGridView4.Columns(0).Width = 400
    End Sub

    Private Sub TextBox_Changed(sender As Object, e As EventArgs)
        ' Only the search box is wired to this handler, so the sender is that box; its text
        ' becomes the shared filter read by PopulateDataGridView.
        CName = TryCast(sender, TextBox).Text
        DataGridView4.DataSource = PopulateDataGridView()
        ' The rebound grid's first column gets back the width that the search box was placed for.
        DataGridView4.Columns(0).Width = 400
        ' Rebinding replaces the grid's columns, so the read-only setting is applied again after
        ' each query.
        DataGridView4.ReadOnly = True
    End Sub

    Private Sub DataGridView3_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView3.CellMouseDown
        ' The clicked row is kept in shared rownumber, which the report menu item checks. A header
        ' click stores -1 and returns before touching the comments box.
        rownumber = e.RowIndex
        If rownumber < 0 Then Return
        RtxtComments.Text = DataGridView3.Rows(rownumber).Cells(0).Value
        PanNote.Visible = False
    End Sub

    ''' <summary>
    ''' Runs for every visible cell on each paint. Site colors are set on the row's
    ''' DefaultCellStyle, so the color chosen while formatting column 6 covers the whole row.
    ''' </summary>
    Private Sub dataGridView2_CellFormatting(sender As Object, e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DataGridView2.CellFormatting
        ' 1. Skip headers
        If e.RowIndex < 0 Then Return

        ' 2. Qty-outlier: bold entire row
        If _qtyOutlierRows.Contains(e.RowIndex) Then
            ' The flags come from HighlightQtyOutliers2; the set holds row indices, so it matches
            ' only while the grid keeps the row order it had when the set was built.
            If _boldOutlierFont Is Nothing Then _boldOutlierFont = New Font(e.CellStyle.Font, FontStyle.Bold)
            e.CellStyle.Font = _boldOutlierFont
        End If

        ' 3. Location cell (column index 6): color by site
        If e.ColumnIndex = 6 AndAlso e.Value IsNot Nothing Then
            Dim loc As String = e.Value.ToString()
            ' ROY is tested first, so a location containing both ROY and CALGARY is shown green.
            If loc.Contains("ROY") Then
                DataGridView2.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.LightGreen
            ElseIf loc.Contains("CALGARY") Then
                DataGridView2.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.MistyRose
            Else
                DataGridView2.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.White
            End If
        End If

        ' 4. Gray-item cell (column index 12): red text if True
        If e.ColumnIndex = 12 AndAlso e.Value IsNot Nothing Then
            ' CBool reads True/False text or numbers, with zero as False. Only True sets a color
            ' here, so a row already red is not turned back to black by this handler.
            Dim isGray As Boolean = CBool(e.Value)
            If isGray Then
                DataGridView2.Rows(e.RowIndex).DefaultCellStyle.ForeColor = Color.Red
            End If
        End If

    End Sub

    ''' <summary>
    ''' Flags rows whose column 5 code differs from the most common code for the same column 1 text.
    ''' For example, Widget rows with codes A, A, B give counts A=2, B=1, so the B row is flagged.
    ''' An item with a single distinct code is never flagged.
    ''' </summary>
    Private Sub HighlightQtyOutliers2()
        ' Cleared before the guard, so a grid with fewer than 6 columns or no rows ends with no
        ' flagged rows.
        _qtyOutlierRows.Clear()
        Try
            ' Ensure DataGridView2 has the Desc and Master_Code columns
            If DataGridView2.Columns.Count < 6 OrElse DataGridView2.RowCount = 0 Then Exit Sub

            Dim mapping As New Dictionary(Of String, Dictionary(Of String, Integer))
            ' Build mapping: Desc (col 1) -> Master_Code (col 5) counts
            For Each row As DataGridViewRow In DataGridView2.Rows
                If row.IsNewRow Then Continue For
                Dim item As String = If(row.Cells(1).Value IsNot Nothing, row.Cells(1).Value.ToString().Trim(), "")
                Dim code As String = If(row.Cells(5).Value IsNot Nothing, row.Cells(5).Value.ToString().Trim(), "")
                ' Rows with a blank description or code are left out of the counts here and are
                ' never flagged in the second pass.
                If item = "" OrElse code = "" Then Continue For
                If Not mapping.ContainsKey(item) Then
                    mapping(item) = New Dictionary(Of String, Integer)()
                End If
                If mapping(item).ContainsKey(code) Then
                    ' If the code already exists for the item, increment its count
                    mapping(item)(code) += 1
                Else
                    mapping(item)(code) = 1
                End If
            Next

            ' Pick the most common Master_Code for each Desc
            Dim mostCommonCode As New Dictionary(Of String, String)
            For Each kvp As KeyValuePair(Of String, Dictionary(Of String, Integer)) In mapping
                Dim codeCounts As Dictionary(Of String, Integer) = kvp.Value
                Dim total As Integer = codeCounts.Values.Sum()
                ' A code needs competition: an item with one row or one distinct code gets no
                ' majority entry, so none of its rows can be flagged.
                If total < 2 OrElse codeCounts.Count < 2 Then Continue For
                ' Find the code with the highest count
                Dim mostCommon = codeCounts.OrderByDescending(Function(v) v.Value).First()
                mostCommonCode(kvp.Key) = mostCommon.Key
            Next

            ' Compare each row to the most common mapping and highlight
            Dim outColIndex As Integer = 5 ' Master_Code column
            ' An index loop is used because the flags must be row indices, matching e.RowIndex in
            ' CellFormatting.
            For rowIndex As Integer = 0 To DataGridView2.Rows.Count - 1
                Dim row As DataGridViewRow = DataGridView2.Rows(rowIndex)
                If row.IsNewRow Then Continue For
                Dim item As String = If(row.Cells(1).Value IsNot Nothing, row.Cells(1).Value.ToString().Trim(), "")
                Dim code As String = If(row.Cells(outColIndex).Value IsNot Nothing, row.Cells(outColIndex).Value.ToString().Trim(), "")
                If item = "" OrElse code = "" Then Continue For
                If mostCommonCode.ContainsKey(item) AndAlso code <> mostCommonCode(item) Then
                    _qtyOutlierRows.Add(rowIndex)
                End If
            Next
            ' Forces a repaint so CellFormatting runs again and applies the bold font to the new
            ' set.
            DataGridView2.Invalidate()

        Catch ex As Exception
            ' Errors only reach debug output, so the set may be left partly filled without any
            ' message to the user.
            Debug.WriteLine("HighlightQtyOutliers2 Error: " & ex.Message)
        End Try
    End Sub

    ' Go Next Outbound Record
    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        Try
            ' Unsaved work owned by this user is saved before the form loads another order; the
            ' save closes CONN, so it is opened after.
            If lblStatus.Text = "In-Work" And lblUser.Text = Username Then btnSave_Click(sender, e)
            DBopen(False)

            ' Finds the smallest Pronumber greater than the one shown, within the selected
            ' customer when one is set. In VB, a Nothing Selected_Customer compares equal to "",
            ' so no owner filter is added then.
            strSQL = "SELECT TOP(1) Pronumber FROM Shipping WHERE Pronumber > @Pronumber"
            If Selected_Customer <> "" Then strSQL &= " AND OWNER = @Owner "
            cmd = New SqlClient.SqlCommand(strSQL & " ORDER BY Pronumber ASC ", CONN)
            cmd.Parameters.AddWithValue("@Pronumber", txtOutboudNo.Text)
            ' @Owner is always added, even when the SQL does not use it; If() turns Nothing into
            ' an empty string.
            cmd.Parameters.AddWithValue("@Owner", If(Selected_Customer, ""))
            ProNumber = cmd.ExecuteScalar
            ' The load reads the new ProNumber. CheckStatus runs after it, so buttons and locks
            ' reflect the newly loaded status.
            frmOutboundSub_Load(sender, e)
            CheckStatus()
        Catch ex As Exception
            MsgBox("PROBLEM LOADING NEXT OUTBOUND - " & ex.Message, vbOKOnly)
        End Try
    End Sub

    ' Go Previous Outbound Record
    Private Sub btnPrev_Click(sender As Object, e As EventArgs) Handles btnPrev.Click
        Try
            If lblStatus.Text = "In-Work" And lblUser.Text = Username Then btnSave_Click(sender, e)
            DBopen(False)

            strSQL = "SELECT TOP(1) Pronumber FROM Shipping "
            ' When the box shows "0", there is no WHERE clause at all, so the highest Pronumber
            ' overall is taken and the owner filter is not applied.
            If txtOutboudNo.Text <> "0" Then
                strSQL &= "WHERE Pronumber < @Pronumber"
                If Selected_Customer <> "" Then strSQL &= " AND OWNER = @Owner "
            End If
            cmd = New SqlClient.SqlCommand(strSQL & " ORDER BY Pronumber DESC ", CONN)
            cmd.Parameters.AddWithValue("@Pronumber", txtOutboudNo.Text)
            cmd.Parameters.AddWithValue("@Owner", If(Selected_Customer, ""))

            ProNumber = cmd.ExecuteScalar
            frmOutboundSub_Load(sender, e)
            CheckStatus()
        Catch ex As Exception
            MsgBox("PROBLEM LOADING PREVIOUS OUTBOUND - " & ex.Message, vbOKOnly)
        End Try
    End Sub

    ' Lock subform when POSTED.  Can not edit, just view
    Private Sub Lock_Control(ByVal Enabled As Boolean)
        ' Enabled=False makes the form view-only. Only direct children of the form are walked, so
        ' controls inside containers rely on the explicit list below.
        For Each ctrl As Control In Me.Controls
            If TypeOf ctrl Is TextBox Then
                ctrl.Enabled = Enabled
            End If
        Next
        For Each ctrl As Control In Me.Controls
            If TypeOf ctrl Is ComboBox Then
                ctrl.Enabled = Enabled
            End If
        Next
        CMFill.Enabled = Enabled
        CMDelete.Enabled = Enabled
        btnAddItem.Enabled = Enabled
        DTPickerPick.Enabled = Enabled
        DTPickerShip.Enabled = Enabled
        RtxtComments.Enabled = Enabled
        btnNote.Enabled = Enabled
        CMSRightClick.Enabled = Enabled
        CkbCrossD.Enabled = Enabled
        chkUrgent.Enabled = Enabled
        chkCasePick.Enabled = Enabled
        txtLabourhr.Enabled = Enabled
        chkCancel.Enabled = Enabled
        ' The cancel reason box is editable only when the form is editable and Cancel is ticked.
        txtCancel.Enabled = Enabled AndAlso chkCancel.Checked
        ' Case pick state follows the text: Val("") and "0" both give 0, which unticks it. Ticking
        ' it raises chkCasePick_CheckedChanged, which recomputes the text; Enabled is then
        ' overridden on the next line.
        If Val(txtCasePick.Text) = 0 Then
            chkCasePick.Checked = False
            txtCasePick.Enabled = False
        Else
            chkCasePick.Checked = True
            txtCasePick.Enabled = Enabled
        End If
        ' The outbound number is never editable, whatever the lock state.
        txtOutboudNo.Enabled = False
    End Sub

    ' Cancel this shipping outbound
    Private Sub chkCancel_CheckedChanged(sender As Object, e As EventArgs) Handles chkCancel.CheckedChanged
        ' The prompt and the save run only when the box is enabled. A programmatic tick while the
        ' form is locked just marks the PO and skips saving.
        If chkCancel.Checked Then
            If chkCancel.Enabled Then
                Dim Result As System.Windows.Forms.DialogResult
                Result = MessageBox.Show("Are you sure you want to cancel this Outbound order?" & vbNewLine & vbNewLine _
                                       & "This will save and post the record as CANCELLED." & vbNewLine _
                                       & "Cancelled records will be excluded from billing.",
                                       "Cancel Confirmation",
                                       MessageBoxButtons.YesNo,
                                       MessageBoxIcon.Exclamation,
                                       MessageBoxDefaultButton.Button2)
                If Result = DialogResult.No Then
                    ' Unticking re-enters this handler through the Else branch, which clears a
                    ' CANCEL PO and the reason text.
                    chkCancel.Checked = False
                    Exit Sub
                End If
            End If
            txtPoNo.Text = "CANCEL"
            txtCancel.Enabled = chkCancel.Enabled

            If txtCancel.Enabled Then txtCancel.Focus()

            ' Only an existing record (number not 0 or empty) is saved. If the save leaves it
            ' Reserved, it is posted straight away, as the prompt describes.
            If chkCancel.Enabled AndAlso txtOutboudNo.Text <> "0" AndAlso txtOutboudNo.Text <> "" Then
                btnSave_Click(sender, e)
                If lblStatus.Text = "Reserved" Then
                    btnRPost_Click(sender, e)
                End If
            End If
        Else
            If txtPoNo.Text = "CANCEL" Then txtPoNo.Text = ""
            txtCancel.Text = ""
            txtCancel.Enabled = False
        End If
    End Sub

    ' Check and lock subform when the Outbound is POSTED
    Private Sub CheckStatus()
        ' An E-Order is claimed by the current user as In-Work before the branches below. A status
        ' not listed only gets btnSave re-enabled and keeps its current locks.
        btnSave.Enabled = True
        ' convert order from E-Order to In-Work
        If lblStatus.Text = "E-Order" Then
            lblStatus.Text = "In-Work"
            lblUser.Text = Username
        End If
        If lblStatus.Text = "Posted" Then
            btnRPost.Enabled = True
            btnRPost.Text = "Un_Post"
            btnSave.Enabled = False
            Lock_Control(False)
        ElseIf lblStatus.Text = "Reserved" Then
            btnRPost.Enabled = True
            btnRPost.Text = "Post"
            btnSave.Text = "Edit"
            Lock_Control(False)
        ElseIf lblStatus.Text = "In-Work" Then
            ' In-Work held by another user locks the form and disables both Save and Post, so only
            ' the owner can change it.
            If lblUser.Text = Username Then
                btnRPost.Enabled = False
                btnSave.Text = "Save"
                btnRPost.Text = "Post"
                Lock_Control(True)
            Else
                btnRPost.Enabled = False
                btnSave.Enabled = False
                btnSave.Text = "Save"
                btnRPost.Text = "Post"
                Lock_Control(False)
            End If

        ElseIf lblStatus.Text = "NEW" Then
            btnSave.Text = "Save"
            btnRPost.Text = "Post"
            Lock_Control(True)
        End If
    End Sub

    ' RESERVED - update available quantity for both inventory and ship item
    ' POSTED - will update quantity inside inventory from reserve to shipout and change status from RESERVED to POSTED
    ' UN_POST - quantity will adj from ship to reserve and status change from POSTED back to RESERVED

    Private Sub btnRPost_Click(sender As Object, e As EventArgs) Handles btnRPost.Click
        ' The button caption set by CheckStatus decides the action: "Post" posts; any other
        ' caption un-posts.
        Try
            DBopen(False)
            If btnRPost.Text = "Post" Then
                cmd = New SqlClient.SqlCommand("SELECT Ship_Date FROM Shipping WHERE Pronumber = '" & ProNumber & "'", CONN)
                Dim dbDate As DateTime = cmd.ExecuteScalar
                ' A ship date later than today blocks posting; today or earlier passes.
                If dbDate.Date <= Now.Date Then
                    cmd = New SqlClient.SqlCommand("SELECT COUNT(Inventory_ID) FROM Ship_Item WHERE Pronumber = '" & ProNumber & "' AND Inventory_ID = 0", CONN)
                    ' Any ship line with Inventory_ID 0 blocks the post before any update runs.
                    If cmd.ExecuteScalar > 0 Then
                        MsgBox("PLEASE CHECK SHIP LIST.  THERE IS EMPTY LOT NUMBER", vbOKOnly)
                    Else
                        strSQL = "UPDATE Shipping SET  Status='Posted', Last_Modby=@User WHERE Pronumber = '" & ProNumber & "' "
                        cmd = New SqlClient.SqlCommand(strSQL, CONN)
                        cmd.Parameters.AddWithValue("@User", If(Username, ""))
                        cmd.ExecuteScalar()

                        ' Moves reserve into shipped for inventory tied to this order. For
                        ' example, Reserve 5 and Ship 2 become Ship 7 and Reserve 0. The Shipping
                        ' status is already Posted when this runs.
                        strSQL = "UPDATE Inventory SET Ship_Qty = (Reserve_Qty + Ship_Qty), Reserve_Qty = 0 WHERE SShip_ID = '" & ProNumber & "' "
                        cmd = New SqlClient.SqlCommand(strSQL, CONN)
                        cmd.ExecuteScalar()
                        lblStatus.Text = "Posted"
                        lblUser.Text = Username
                        ' Keeps the parent list in step by matching column 0 to the outbound
                        ' number and writing the new status into column 8.
                        For Each row As DataGridViewRow In frmOutbound.DataGridView1.Rows
                            If row.Cells(0).Value.ToString() = txtOutboudNo.Text Then
                                row.Cells(8).Value = "Posted"
                            End If
                        Next
                        'Insert Pallet_Trans Record Invoice POSTED
                        Pallet_Trans(0, ProNumber, cmbOwner.Text, txtPoNo.Text, txtCarrierNo.Text, CInt(Val(txtNofRPallet.Text)), CInt(Val(txtNofCPallet.Text)), "", DTPickerShip.Value)
                        User_History(0, "OUTBOUND", "POSTED", 0, ProNumber)

                        ' A file is generated only when SumCase is positive and the order is not
                        ' cancelled.
                        If SumCase > 0 AndAlso chkCancel.Checked = False Then
                            Dim outboundnum As Integer
                            If Integer.TryParse(txtOutboudNo.Text, outboundnum) Then
                                Dim customerName As String = cmbOwner.Text
                                Dim outboundDate As DateTime = DTPickerShip.Value
                                Dim poNumber As String = txtPoNo.Text
                                ' Only the number and customer name reach the thread, copied to
                                ' locals first so the worker reads no form controls. STA apartment
                                ' is set before Start, and IsBackground lets the app exit without
                                ' waiting.
                                Dim worker As New Thread(Sub()
                                                             Call Generatefile(outboundnum, customerName)
                                                         End Sub)
                                worker.SetApartmentState(ApartmentState.STA)
                                worker.IsBackground = True
                                worker.Start()
                            End If
                        End If
                    End If
                Else
                    MsgBox("YOU CAN'T POST FUTURE DATED OUTBOUND.  PLEASE CHECK SHIP DATE.  ")
                End If
            Else ' un-post
                ' Un-post first adds back to Reserve_Qty each inventory row's summed ship quantity
                ' for this order, then subtracts the same sum from Ship_Qty. ISNULL leaves rows
                ' with no matching items unchanged. For example, Reserve 0, Ship 7 and items
                ' totalling 5 become Reserve 5, Ship 2.
                strSQL = "UPDATE Inventory SET Reserve_Qty = Reserve_Qty + ISNULL((SELECT SUM(Qty) FROM Ship_Item WHERE Inventory_ID = Inventory.ID AND Pronumber = '" & ProNumber & "'),0) WHERE SShip_ID = '" & ProNumber & "' "
                cmd = New SqlClient.SqlCommand(strSQL, CONN)
                cmd.ExecuteScalar()
                strSQL = "UPDATE Inventory SET Ship_Qty = Ship_Qty - ISNULL((SELECT SUM(Qty) FROM Ship_Item WHERE Inventory_ID = Inventory.ID AND Pronumber = '" & ProNumber & "'),0) WHERE SShip_ID = '" & ProNumber & "'"
                cmd = New SqlClient.SqlCommand(strSQL, CONN)
                cmd.ExecuteScalar()
                strSQL = "UPDATE Shipping SET  Status='Reserved', Last_Modby = @User WHERE Pronumber = '" & ProNumber & "' "
                cmd = New SqlClient.SqlCommand(strSQL, CONN)
                cmd.Parameters.AddWithValue("@User", If(Username, ""))
                cmd.ExecuteScalar()
                lblStatus.Text = "Reserved"
                lblUser.Text = Username
                'Insert Pallet_Trans Record Invoice RESERVED
                Pallet_Trans(0, ProNumber, cmbOwner.Text, txtPoNo.Text, txtCarrierNo.Text, 0, 0, "", Now)
                For Each row As DataGridViewRow In frmOutbound.DataGridView1.Rows
                    If row.Cells(0).Value.ToString() = txtOutboudNo.Text Then
                        row.Cells(8).Value = "Reserved"
                    End If
                Next
            End If

            DBClose()
            CheckStatus()
        Catch ex As Exception
            ' On failure the error is logged to history and shown, but CheckStatus is skipped, so
            ' buttons keep their earlier state.
            User_History(0, "OUTBOUND", "POST ERROR ", 0, ProNumber)
            MsgBox("PROBLEM WITH UPDATE INVENTORY DATA - " & ProNumber, vbOKOnly)
        End Try
    End Sub

    Private Sub chkUrgent_CheckedChanged(sender As Object, e As EventArgs) Handles chkUrgent.CheckedChanged
        If chkUrgent.Checked Then
            chkUrgent.ForeColor = Color.Red
        Else
            chkUrgent.ForeColor = Color.Black
        End If

    End Sub

    ''' <summary>
    ''' Ticking fills the box with the computed amount; unticking disables it and resets it to "0".
    ''' </summary>
    Private Sub chkCasePick_CheckedChanged(sender As Object, e As EventArgs) Handles chkCasePick.CheckedChanged
        If chkCasePick.Checked Then
            chkCasePick.ForeColor = Color.Red
            txtCasePick.Enabled = True
            txtCasePick.Text = CalculateCasePickAmount().ToString()
        Else
            chkCasePick.ForeColor = Color.Black
            txtCasePick.Enabled = False
            txtCasePick.Text = "0"
        End If
    End Sub

    Private Sub txtCasePick_GotFocus(sender As Object, e As EventArgs) Handles txtCasePick.GotFocus
        ' An empty or zero box is prefilled with SumCase when it gets focus.
        If Val(txtCasePick.Text) = 0 Then txtCasePick.Text = SumCase
    End Sub

    Private Sub OUTBOUNDBYITEMToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OUTBOUNDBYITEMToolStripMenuItem.Click
        Dim cust As String = cmbOwner.Text
        ' Assigning the text to an Integer throws if the box is not numeric.
        Dim Outbondno As Integer = txtOutboudNo.Text
        ' The report opens only once rownumber has been set to a data row, for example by a click
        ' in DataGridView3.
        If rownumber > -1 Then
            CR_Param = Outbondno
            SQLLOGIN = True
            CR_Name = "\Report\TSOutbound_byItem.rpt"
            ' For customer Acme, PO 123 and carrier C9, the name is "ShippingDetail_Acme_" plus
            ' the ship date as yyyyMMdd plus "_(123)_C9". An empty PO or carrier drops its part.
            pdfFile = "ShippingDetail_" & cust & "_" & Format(DTPickerShip.Value, "yyyyMMdd") & If(txtPoNo.Text = "", "", "_(" & txtPoNo.Text & ")") & If((txtCarrierNo.Text = ""), "", "_" & txtCarrierNo.Text)
            PDFExport = True
            SQLLOGIN = True
            EmailCustomer = cmbOwner.Text
            Dim RPT_Name As New frmPrint()
            RPT_Name.Show()
        End If
    End Sub

End Class
