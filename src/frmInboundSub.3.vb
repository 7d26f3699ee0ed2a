' Drives several pieces of the inbound form's UI. Closing runs the exit handler once, and a
' checked list acts as a multi-select dropdown for cmbTemp. Context-menu items write the IsCrossD
' flag of the Inventory table for the selected grid rows. Mouse events move and resize
' PanelChklist through the isDraggingPanel, isResizingPanel, resizeDir and dragOffset fields,
' which MouseUp clears. UpdatePanelPreview loads the selected attachment's local temp file into
' pbPanelPreview.
Imports System.Collections.Generic
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Net.Http
Imports System.Net.NetworkInformation
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.Web.Script.Serialization
Imports System.Windows.Forms.ComponentModel.com2Interop
Imports System.Windows.Forms.DataVisualization.Charting

Partial Public Class frmInboundSub
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' chk_Exit keeps the exit logic from running again when the form closes. When it is False,
    ''' btnExit_Click runs with the FormClosingEventArgs as its event args.
    ''' </summary>
    Private Sub frmInboundSub_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Not chk_Exit Then
            btnExit_Click(sender, e)
        End If
    End Sub

    Private Sub cmbTemp_DropDown(sender As Object, e As EventArgs) Handles cmbTemp.DropDown
        CheckedListBox1.Visible = True
    End Sub
    ''' <summary>
    ''' Checked items are joined with commas, so checking "A" and "B" gives "A,B" and checking
    ''' nothing gives empty text. The list is then hidden again.
    ''' </summary>
    Private Sub CheckedListBox1_MouseLeave(sender As Object, e As EventArgs) Handles CheckedListBox1.MouseLeave
        Dim selectedValues As New List(Of String)
        For Each item In CheckedListBox1.CheckedItems
            selectedValues.Add(item.ToString())
        Next
        cmbTemp.Text = String.Join(",", selectedValues)
        CheckedListBox1.Visible = False
    End Sub

    Private Sub CMSetCrossD_Click(sender As Object, e As EventArgs) Handles CMSetCrossD.Click
        SetIsCrossDForSelectedRows(True)
    End Sub

    Private Sub CMUnsetCrossD_Click(sender As Object, e As EventArgs) Handles CMUnsetCrossD.Click
        SetIsCrossDForSelectedRows(False)
    End Sub

    ''' <summary>
    ''' Both IsCrossD menu handlers use this method. It runs one UPDATE per selected row over a
    ''' single connection opened before the loop. No transaction is used, so if a row fails, the
    ''' rows updated before it stay changed and the rest are skipped.
    ''' </summary>
    Private Sub SetIsCrossDForSelectedRows(value As Boolean)
        If DataGridView1.SelectedRows.Count = 0 Then
            MsgBox("Please select at least one row.", vbExclamation)
            Exit Sub
        End If
        ' The text is only shown in the confirmation prompt; the value written to the database is
        ' chosen separately below.
        Dim actionText As String = If(value, "SET IsCrossD = 1", "UNSET IsCrossD = 0")
        Dim confirmMessage As String =
            String.Format("Are you sure you want to {0} for {1} selected row(s)?", actionText, DataGridView1.SelectedRows.Count)
        If MsgBox(confirmMessage, MsgBoxStyle.Question + vbYesNo, "IsCrossD") = vbNo Then
            Exit Sub
        End If
        Try
            DBopen(False)
            For Each dgRow As DataGridViewRow In DataGridView1.SelectedRows
                ' CInt throws if the ID cell is empty or not numeric. The Catch below then reports
                ' the error and stops at that row.
                Dim inventoryID As Integer = CInt(dgRow.Cells("ID").Value)
                cmd = New SqlCommand("UPDATE Inventory SET IsCrossD = @Val WHERE ID = @ID", CONN)
                cmd.Parameters.AddWithValue("@Val", If(value, 1, 0))
                cmd.Parameters.AddWithValue("@ID", inventoryID)
                cmd.ExecuteNonQuery()
                ' Updating the cell keeps the grid in step with the database without reloading it,
                ' but only when the grid actually has an IsCrossD column.
                If DataGridView1.Columns.Contains("IsCrossD") Then
                    dgRow.Cells("IsCrossD").Value = value
                End If
            Next
            DBClose()
            DataGridView1.Refresh()
            MsgBox(String.Format("{0} row(s) updated.", DataGridView1.SelectedRows.Count), vbInformation)
        Catch ex As Exception
            MsgBox("Error updating IsCrossD: " & ex.Message, vbCritical)
        Finally
            DBClose()
        End Try
    End Sub

    Private Sub tsmiDownloadFile_Click(sender As Object, e As EventArgs) Handles tsmiDownloadFile.Click
        btnDownload_Click(sender, e)
    End Sub

    Private Sub btnZipLink_Click_Old()
        MsgBox("Deprecated.", MsgBoxStyle.OkOnly)
    End Sub

    ''' <summary>
    ''' Both list controls accept ordinary file drops and FileGroupDescriptorW data as copies. Any
    ''' other payload gets the no-drop cursor.
    ''' </summary>
    Private Sub lstAttachments_DragEnter(sender As Object, e As DragEventArgs) Handles lstAttachments.DragEnter, lvAttachments.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) OrElse e.Data.GetDataPresent("FileGroupDescriptorW") Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' Mouse coordinates are relative to the panel. When resizing, setting Width to e.X therefore
    ''' puts the right edge under the cursor. When dragging, the panel shifts by the cursor's offset
    ''' from dragOffset: with an offset of (5,5) and the mouse at (12,8), it moves by (7,3).
    ''' Otherwise the cursor shows a resize shape within 10 px of the edges, so with Width 200 that
    ''' means X ≥ 190.
    ''' </summary>
    Private Sub PanelChklist_MouseMove(sender As Object, e As MouseEventArgs) Handles PanelChklist.MouseMove
        Dim edgeSize As Integer = 10
        If isResizingPanel Then
            If resizeDir = "NWSE" Then
                PanelChklist.Width = e.X
                PanelChklist.Height = e.Y
            ElseIf resizeDir = "WE" Then
                PanelChklist.Width = e.X
            ElseIf resizeDir = "NS" Then
                PanelChklist.Height = e.Y
            End If
        ElseIf isDraggingPanel Then
            Dim newLocation As New Point(PanelChklist.Left + e.X - dragOffset.X, PanelChklist.Top + e.Y - dragOffset.Y)
            PanelChklist.Location = newLocation
        Else
            Dim nearRight As Boolean = e.X >= PanelChklist.Width - edgeSize
            Dim nearBottom As Boolean = e.Y >= PanelChklist.Height - edgeSize
            If nearRight AndAlso nearBottom Then
                PanelChklist.Cursor = Cursors.SizeNWSE
            ElseIf nearRight Then
                PanelChklist.Cursor = Cursors.SizeWE
            ElseIf nearBottom Then
                PanelChklist.Cursor = Cursors.SizeNS
            Else
                PanelChklist.Cursor = Cursors.Default
            End If
        End If
    End Sub

    Private Sub PanelChklist_MouseUp(sender As Object, e As MouseEventArgs) Handles PanelChklist.MouseUp
        isDraggingPanel = False
        isResizingPanel = False
    End Sub

    ''' <summary>
    ''' An item selected in lvAttachments takes precedence over one selected in lstAttachments. Any
    ''' failure or missing file leaves the preview empty, except that the outer Catch swallows
    ''' errors silently and leaves the image as it was.
    ''' </summary>
    Private Sub UpdatePanelPreview()
        Try
            If pbPanelPreview Is Nothing Then
                Exit Sub
            End If
            Dim blobPath As String = ""
            If lvAttachments.SelectedItems.Count > 0 Then
                blobPath = lvAttachments.SelectedItems(0).Tag.ToString()
            ElseIf lstAttachments.SelectedIndex >= 0 Then
                Dim item As AttachmentItem = TryCast(lstAttachments.SelectedItem, AttachmentItem)
                If item IsNot Nothing Then
                    blobPath = item.FullBlobPath
                End If
            End If
            If Not String.IsNullOrEmpty(blobPath) Then
                Dim fileName As String = Path.GetFileName(blobPath)
                Dim localPath As String = GetSafeTempPath(blobPath, fileName)
                If File.Exists(localPath) Then
                    Try
                        Using bmp As New Bitmap(localPath)
                            Dim oldImage As Image = pbPanelPreview.Image
                            ' Copying the bitmap frees the file once Using disposes bmp. The
                            ' previous image is disposed unless it is originalPreviewImage, which
                            ' must stay alive.
                            pbPanelPreview.Image = New Bitmap(bmp)
                            If oldImage IsNot Nothing AndAlso oldImage IsNot originalPreviewImage Then oldImage.Dispose()
                        End Using
                        pbPanelPreview.ImageLocation = Nothing
                        currentDisplayedLocalPath = localPath
                    Catch ex As Exception
                        pbPanelPreview.Image = Nothing
                    End Try
                Else
                    pbPanelPreview.Image = Nothing
                End If
            Else
                pbPanelPreview.Image = Nothing
            End If
        Catch ex As Exception
        End Try
    End Sub
End Class
