' Records per-customer pending charges and shows the ones not yet applied. Loading the form fills
' the customer list and then the grid for the selected customer. Quantity or rate edits refresh an
' amount preview. Saving or deleting writes straight to the PendingCharges table and then reloads
' the grid, so it always reflects the database rather than local edits.
Imports System.Data.SqlClient
Imports System.Windows.Forms

Public Class frmAddPendingCharge
    Private dbMgr As New DatabaseManager()

    Private Sub frmAddPendingCharge_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Dim dt As New DataTable()
            ' Only customers whose CType contains the letter O are listed, ordered by name; CCode
            ' becomes the selected value passed to later queries.
            Dim query As String = "SELECT CCode, CName FROM TSCustomer WHERE CType LIKE '%O%' ORDER BY CName"

            Using conn As New SqlConnection(My.Settings.TORTEVANConnectionString),
                  da As New SqlDataAdapter(query, conn)
                da.Fill(dt)
            End Using

            cmbCustomer.DataSource = dt
            cmbCustomer.DisplayMember = "CName"
            cmbCustomer.ValueMember = "CCode"

            dtpChargeDate.Value = DateTime.Today

        Catch ex As Exception
            MsgBox("Error loading customers: " & ex.Message)
        End Try

        ' Runs even when the customer query failed; LoadPendingCharges then exits early because
        ' nothing is selected.
        LoadPendingCharges()
    End Sub

    Private Sub LoadPendingCharges()
        ' Guards against an empty or unbound customer list, which would otherwise make
        ' SelectedValue.ToString() throw.
        If cmbCustomer.SelectedValue Is Nothing Then Exit Sub

        Try
            Dim dt As New DataTable()
            ' Only charges with IsApplied = 0 are shown, newest first.
            Dim query As String = "SELECT ID, ChargeDate, Description, Quantity, Rate, Amount FROM PendingCharges WHERE CustomerID = @CId AND IsApplied = 0 ORDER BY ChargeDate DESC"

            Using conn As New SqlConnection(My.Settings.TORTEVANConnectionString),
                  cmd As New SqlCommand(query, conn)
                cmd.Parameters.AddWithValue("@CId", cmbCustomer.SelectedValue.ToString())
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dt)
                End Using
            End Using

            dgvPending.DataSource = dt

            ' The grid columns are generated from the DataTable, so formatting is applied only
            ' when the column actually exists.
            If dgvPending.Columns.Contains("ChargeDate") Then dgvPending.Columns("ChargeDate").DefaultCellStyle.Format = "yyyy-MM-dd"
            If dgvPending.Columns.Contains("Amount") Then dgvPending.Columns("Amount").DefaultCellStyle.Format = "N2"

        Catch ex As Exception
            ' Clearing the grid on failure keeps it from showing the previous customer's charges.
            dgvPending.DataSource = Nothing
            MsgBox("Error loading pending charges: " & ex.Message)
        End Try
    End Sub

    Private Sub cmbCustomer_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCustomer.SelectedIndexChanged
        LoadPendingCharges()
    End Sub

    Private Sub txtQty_TextChanged(sender As Object, e As EventArgs) Handles txtQty.TextChanged, txtRate.TextChanged
        CalculateAmount()
    End Sub

    ''' <summary>
    ''' The label is a preview only; saving recomputes the amount itself. For example, quantity 2.5
    ''' and rate 4 show 10.00, and any unparseable field shows 0.00.
    ''' </summary>
    Private Sub CalculateAmount()
        Dim qty As Decimal, rate As Decimal
        If Decimal.TryParse(txtQty.Text, qty) AndAlso Decimal.TryParse(txtRate.Text, rate) Then
            Dim total As Decimal = qty * rate
            lblAmount.Text = total.ToString("N2")
        Else
            lblAmount.Text = "0.00"
        End If
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If cmbCustomer.SelectedValue Is Nothing Then Exit Sub
        If String.IsNullOrWhiteSpace(txtDesc.Text) Then
            MsgBox("Please enter a description.")
            Exit Sub
        End If

        Dim qty As Decimal, rate As Decimal
        If Not Decimal.TryParse(txtQty.Text, qty) OrElse Not Decimal.TryParse(txtRate.Text, rate) Then
            MsgBox("Please enter valid numbers for Quantity and Rate.")
            Exit Sub
        End If

        Try
            Dim custId As String = cmbCustomer.SelectedValue.ToString()
            ' Only the date part is stored, so the time of day from the picker is dropped.
            Dim chargeDate As Date = dtpChargeDate.Value.Date
            Dim desc As String = txtDesc.Text.Trim()
            ' The stored Amount is qty times rate computed here, not the label text, so it always
            ' matches the saved Quantity and Rate.
            Dim total As Decimal = qty * rate

            Dim query As String = "INSERT INTO PendingCharges (CustomerID, ChargeDate, Description, Quantity, Rate, Amount) VALUES (@CId, @CDate, @Desc, @Qty, @Rate, @Amt)"

            Using conn As New SqlConnection(My.Settings.TORTEVANConnectionString)
                conn.Open()
                Using cmd As New SqlCommand(query, conn)
                    cmd.Parameters.AddWithValue("@CId", custId)
                    cmd.Parameters.AddWithValue("@CDate", chargeDate)
                    cmd.Parameters.AddWithValue("@Desc", desc)
                    cmd.Parameters.AddWithValue("@Qty", qty)
                    cmd.Parameters.AddWithValue("@Rate", rate)
                    cmd.Parameters.AddWithValue("@Amt", total)
                    cmd.ExecuteNonQuery()
                End Using
            End Using

            MsgBox("Pending charge added successfully!", MsgBoxStyle.Information)

            txtDesc.Clear()
            ' Clearing these boxes raises TextChanged, which resets the amount preview to 0.00.
            txtQty.Clear()
            txtRate.Clear()
            txtDesc.Focus()

            LoadPendingCharges()

        Catch ex As Exception
            MsgBox("Error adding charge: " & ex.Message)
        End Try
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        If dgvPending.SelectedRows.Count = 0 Then Exit Sub

        If MsgBox("Delete the selected pending charge?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub

        Try
            ' Only the first selected row is deleted; a null or non-numeric ID throws and is
            ' reported by the Catch below.
            Dim id As Integer = CInt(dgvPending.SelectedRows(0).Cells("ID").Value)

            ' The IsApplied = 0 condition means a charge applied in the meantime is left
            ' untouched, and in that case no error is shown.
            Dim query As String = "DELETE FROM PendingCharges WHERE ID = @Id AND IsApplied = 0"

            Using conn As New SqlConnection(My.Settings.TORTEVANConnectionString)
                conn.Open()
                Using cmd As New SqlCommand(query, conn)
                    cmd.Parameters.AddWithValue("@Id", id)
                    cmd.ExecuteNonQuery()
                End Using
            End Using

            LoadPendingCharges()

        Catch ex As Exception
            MsgBox("Error deleting: " & ex.Message)
        End Try
    End Sub
End Class
