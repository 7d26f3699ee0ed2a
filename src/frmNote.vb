Imports System.Data.SqlClient

''' <summary>
''' The saved notes of the Note table (Type Inbound: comment texts; Location, ConSize: pick lists).
''' </summary>
Public Class frmNote

    Private Sub frmNote_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        cmbType.SelectedIndex = 0
        LoadNotes()
    End Sub

    Private Sub LoadNotes()
        Dim dt As New DataTable()
        Using da As New SqlDataAdapter("SELECT Type, Note FROM Note ORDER BY Type, Note", My.Settings.TORTEVANConnectionString)
            da.Fill(dt)
        End Using
        DataGridView1.DataSource = dt
    End Sub

    Private Sub Execute(sql As String, type As String, note As String)
        Using conn As New SqlConnection(My.Settings.TORTEVANConnectionString), cmd As New SqlCommand(sql, conn)
            cmd.Parameters.AddWithValue("@Type", type)
            cmd.Parameters.AddWithValue("@Note", note)
            conn.Open()
            cmd.ExecuteNonQuery()
        End Using
        LoadNotes()
    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        If txtNote.Text.Trim() = "" Then Return
        Execute("INSERT INTO Note (Type, Note) VALUES (@Type, @Note)", cmbType.Text, txtNote.Text.Trim())
        txtNote.Text = ""
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        If DataGridView1.CurrentRow Is Nothing Then Return
        Dim row As DataGridViewRow = DataGridView1.CurrentRow
        If MsgBox("Delete this note?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Return
        Execute("DELETE FROM Note WHERE Type = @Type AND Note = @Note", row.Cells("Type").Value.ToString(), row.Cells("Note").Value.ToString())
    End Sub
End Class
