' An admin screen for bug reports: it lists them in a grid, shows the selected report's message,
' notes, status and screenshot, and saves a new status and notes through DatabaseManager. On load
' it builds the status context menu, then moves the picture box into a scrolling panel so the
' wheel zooms and a left-drag pans, and then binds the grid. Selecting a row fills the detail
' fields, records currentReportID and starts an asynchronous screenshot fetch. Both status paths
' save, refresh the parent window's badge, reload the grid and restore its scroll and selection by
' position.
Imports System.ComponentModel

Partial Public Class frmBugReportAdmin
    Private db As New DatabaseManager()
    Private dtReports As DataTable
    ''' <summary>
    ''' -1 means no report is selected: both save paths return early on it, and LoadScreenshot
    ''' compares it after its await to spot a newer selection.
    ''' </summary>
    Private currentReportID As Integer = -1

    ' Context menu for status change
    Private WithEvents cmsStatus As ContextMenuStrip
    Private WithEvents tsmiNew As ToolStripMenuItem
    Private WithEvents tsmiAck As ToolStripMenuItem
    Private WithEvents tsmiSolved As ToolStripMenuItem

    ' Zoom/Pan state
    Private pnlScroll As Panel
    ''' <summary>
    ''' Recorded before the picture box is moved, so the new panel can take over its exact place on
    ''' the form.
    ''' </summary>
    Private originalPbSize As Size
    Private originalPbLocation As Point
    ''' <summary>
    ''' Drag state: the screen point at mouse-down and the scroll offset at that moment, stored as
    ''' positive numbers.
    ''' </summary>
    Private isDragging As Boolean = False
    Private dragStartScreen As Point
    Private initialScroll As Point

    Private Sub frmBugReportAdmin_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitializeContextMenu()
        SetupZoomableScreenshot()
        LoadReports()
    End Sub

    Private Sub SetupZoomableScreenshot()
        ' Store original positioning
        originalPbSize = pbScreenshot.Size
        originalPbLocation = pbScreenshot.Location

        ' Create container panel
        pnlScroll = New Panel()
        pnlScroll.Location = originalPbLocation
        pnlScroll.Size = originalPbSize
        pnlScroll.BorderStyle = BorderStyle.FixedSingle
        pnlScroll.AutoScroll = True
        pnlScroll.BackColor = Color.FromArgb(240, 244, 248)

        ' Move pbScreenshot into panel
        pbScreenshot.BorderStyle = BorderStyle.None ' Panel has border
        pbScreenshot.Location = New Point(0, 0)
        ' ClientSize excludes the panel's border, so at the fit size no scrollbars appear.
        pbScreenshot.Size = pnlScroll.ClientSize
        ' Default to fitting, typical for screenshot
        pbScreenshot.SizeMode = PictureBoxSizeMode.Zoom

        ' Remove from form, add to panel (which is added to form)
        Me.Controls.Remove(pbScreenshot)
        pnlScroll.Controls.Add(pbScreenshot)
        Me.Controls.Add(pnlScroll)

        ' Ensure label is on top
        If lblNoImage IsNot Nothing Then
            ' Keeps the label above the panel that now sits where the picture box used to be.
            lblNoImage.BringToFront()
        End If

        ' Attach Events
        AddHandler pnlScroll.MouseWheel, AddressOf pbScreenshot_MouseWheel
        AddHandler pbScreenshot.MouseWheel, AddressOf pbScreenshot_MouseWheel
        AddHandler pbScreenshot.MouseDown, AddressOf pbScreenshot_MouseDown
        AddHandler pbScreenshot.MouseMove, AddressOf pbScreenshot_MouseMove
        AddHandler pbScreenshot.MouseUp, AddressOf pbScreenshot_MouseUp
    End Sub

    ''' <summary>
    ''' Returns to the fitted view: scroll at the origin and the box filling the panel in Zoom mode.
    ''' Does nothing when no image is loaded.
    ''' </summary>
    Private Sub ResetZoom()
        If pbScreenshot.Image Is Nothing Then Return
        pnlScroll.AutoScrollPosition = New Point(0, 0)
        pbScreenshot.Size = pnlScroll.ClientSize
        pbScreenshot.Location = New Point(0, 0)
        pbScreenshot.SizeMode = PictureBoxSizeMode.Zoom
    End Sub

    ''' <summary>
    ''' Only a load that succeeded resets the zoom; a failed or cancelled load leaves the current
    ''' size as it is.
    ''' </summary>
    Private Sub pbScreenshot_LoadCompleted(sender As Object, e As AsyncCompletedEventArgs) Handles pbScreenshot.LoadCompleted
        If e.Error Is Nothing AndAlso Not e.Cancelled AndAlso pbScreenshot.Image IsNot Nothing Then
            ResetZoom()
        End If
    End Sub

    Private Sub pbScreenshot_MouseWheel(sender As Object, e As MouseEventArgs)
        If pbScreenshot.Image Is Nothing Then Return
        ' Marking the wheel event handled stops the panel from also scrolling on the same notch.
        If TypeOf e Is HandledMouseEventArgs Then CType(e, HandledMouseEventArgs).Handled = True

        ' Each notch scales the box: 1000x600 becomes 1200x720 going up, or 833x500 going down
        ' (1000/1.2 = 833.3, rounded by CInt).
        Dim zoomFactor As Double = If(e.Delta > 0, 1.2, 1 / 1.2)
        Dim currentW As Integer = pbScreenshot.Width
        Dim currentH As Integer = pbScreenshot.Height
        Dim newW As Integer = CInt(currentW * zoomFactor)
        Dim newH As Integer = CInt(currentH * zoomFactor)

        ' Only the width is bounded: at least half the panel's client width, at most ten times the
        ' image's pixel width. The height just follows the same factor.
        If newW < pnlScroll.ClientSize.Width / 2 Then Return
        If newW > pbScreenshot.Image.Width * 10 Then Return

        ' The picture's Location already includes the scroll offset (it is negative when
        ' scrolled), so subtracting it gives the cursor's position on the picture itself, then as
        ' a fraction of its size.
        Dim mousePos As Point = pnlScroll.PointToClient(Control.MousePosition)
        Dim pointXonPic As Integer = mousePos.X - pbScreenshot.Location.X
        Dim pointYonPic As Integer = mousePos.Y - pbScreenshot.Location.Y
        Dim percX As Double = CDbl(pointXonPic) / CDbl(currentW)
        Dim percY As Double = CDbl(pointYonPic) / CDbl(currentH)

        pnlScroll.SuspendLayout()
        pbScreenshot.Size = New Size(newW, newH)

        Dim newScrollX As Integer = 0, newScrollY As Integer = 0
        Dim newPicX As Integer = 0, newPicY As Integer = 0
        Dim centeredX As Boolean = False, centeredY As Boolean = False

        ' Calc scroll X first
        If newW < pnlScroll.ClientSize.Width Then
            newPicX = (pnlScroll.ClientSize.Width - newW) \ 2
            centeredX = True
        Else
            newScrollX = CInt(percX * newW) - mousePos.X
            If newScrollX < 0 Then newScrollX = 0
            ' The scroll is clamped to the range 0 to newW minus the client width.
            If newScrollX > newW - pnlScroll.ClientSize.Width Then newScrollX = newW - pnlScroll.ClientSize.Width
        End If

        ' Calc scroll Y
        If newH < pnlScroll.ClientSize.Height Then
            newPicY = (pnlScroll.ClientSize.Height - newH) \ 2
            centeredY = True
        Else
            newScrollY = CInt(percY * newH) - mousePos.Y
            If newScrollY < 0 Then newScrollY = 0
            If newScrollY > newH - pnlScroll.ClientSize.Height Then newScrollY = newH - pnlScroll.ClientSize.Height
        End If

        ' The setter takes positive offsets, while the getter returns them negated.
        pnlScroll.AutoScrollPosition = New Point(newScrollX, newScrollY)

        ' Only a centred axis overrides the location; on a scrolled axis the location comes from
        ' AutoScrollPosition.
        Dim locToSet As Point = pbScreenshot.Location
        If centeredX Then locToSet.X = newPicX
        If centeredY Then locToSet.Y = newPicY
        pbScreenshot.Location = locToSet
        pnlScroll.ResumeLayout()
    End Sub

    ' Starts a drag that pans the zoomed screenshot; MouseMove scrolls, MouseUp ends it.
    Private Sub pbScreenshot_MouseDown(sender As Object, e As MouseEventArgs)
        If e.Button <> MouseButtons.Left Then Return
        isDragging = True
        dragStartScreen = Control.MousePosition
        ' The getter's negative values are flipped so they match the positive form the setter
        ' expects during the drag.
        initialScroll = New Point(-pnlScroll.AutoScrollPosition.X, -pnlScroll.AutoScrollPosition.Y)
        pbScreenshot.Cursor = Cursors.Hand
    End Sub

    Private Sub pbScreenshot_MouseMove(sender As Object, e As MouseEventArgs)
        If isDragging Then
            Dim currentScreen As Point = Control.MousePosition
            Dim deltaX As Integer = currentScreen.X - dragStartScreen.X
            Dim deltaY As Integer = currentScreen.Y - dragStartScreen.Y

            ' Content follows the mouse, so the scroll moves the other way: a start scroll of 200
            ' and a 50-pixel drag to the right give 150.
            Dim newX As Integer = initialScroll.X - deltaX
            Dim newY As Integer = initialScroll.Y - deltaY

            ' Simple bounds check:
            If newX < 0 Then newX = 0
            If newY < 0 Then newY = 0

            pnlScroll.AutoScrollPosition = New Point(newX, newY)
        End If
    End Sub

    Private Sub pbScreenshot_MouseUp(sender As Object, e As MouseEventArgs)
        isDragging = False
        pbScreenshot.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Each menu item passes a fixed status string, and the same strings pick the row colours in
    ''' FormatGrid.
    ''' </summary>
    Private Sub InitializeContextMenu()
        cmsStatus = New ContextMenuStrip()
        tsmiNew = New ToolStripMenuItem("Set Status: New")
        tsmiAck = New ToolStripMenuItem("Set Status: Acknowledged")
        tsmiSolved = New ToolStripMenuItem("Set Status: Solved")
        cmsStatus.Items.AddRange(New ToolStripItem() {tsmiNew, tsmiAck, tsmiSolved})

        AddHandler tsmiNew.Click, Sub(s, ev) ChangeStatusFromContextMenu("New")
        AddHandler tsmiAck.Click, Sub(s, ev) ChangeStatusFromContextMenu("Acknowledged")
        AddHandler tsmiSolved.Click, Sub(s, ev) ChangeStatusFromContextMenu("Solved")
    End Sub

    ''' <summary>
    ''' Rebinds the whole table each time. On failure it shows the message and the grid keeps its
    ''' previous data.
    ''' </summary>
    Private Sub LoadReports()
        Try
            dtReports = db.GetBugReports()
            dgvReports.DataSource = dtReports
            FormatGrid()
        Catch ex As Exception
            MessageBox.Show("Error loading reports: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The five sized columns are looked up by name without a check; ImagePath and AdminNotes are
    ''' hidden only when present.
    ''' </summary>
    Private Sub FormatGrid()
        If dgvReports.Columns.Count > 0 Then
            dgvReports.Columns("ReportID").Width = 60
            dgvReports.Columns("ReportDate").Width = 120
            dgvReports.Columns("ReportUser").Width = 100
            dgvReports.Columns("Status").Width = 80
            dgvReports.Columns("Message").Width = 200
            If dgvReports.Columns.Contains("ImagePath") Then dgvReports.Columns("ImagePath").Visible = False
            If dgvReports.Columns.Contains("AdminNotes") Then dgvReports.Columns("AdminNotes").Visible = False

            ' Rows whose status is null or DBNull keep whatever style they had; any other unknown
            ' text gets white and black.
            For Each row As DataGridViewRow In dgvReports.Rows
                If row.Cells("Status").Value IsNot Nothing AndAlso row.Cells("Status").Value IsNot DBNull.Value Then
                    Dim status As String = row.Cells("Status").Value.ToString()
                    Select Case status
                        Case "New"
                            row.DefaultCellStyle.BackColor = Color.MistyRose
                            row.DefaultCellStyle.ForeColor = Color.DarkRed
                        Case "Acknowledged"
                            row.DefaultCellStyle.BackColor = Color.LightYellow
                            row.DefaultCellStyle.ForeColor = Color.DarkGoldenrod
                        Case "Solved"
                            row.DefaultCellStyle.BackColor = Color.Honeydew
                            row.DefaultCellStyle.ForeColor = Color.DarkGreen
                        Case Else
                            row.DefaultCellStyle.BackColor = Color.White
                            row.DefaultCellStyle.ForeColor = Color.Black
                    End Select
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Fires on every change of the current row, including the one caused by rebinding the grid.
    ''' </summary>
    Private Sub dgvReports_SelectionChanged(sender As Object, e As EventArgs) Handles dgvReports.SelectionChanged
        If dgvReports.CurrentRow IsNot Nothing Then
            Dim row As DataRowView = CType(dgvReports.CurrentRow.DataBoundItem, DataRowView)
            currentReportID = Convert.ToInt32(row("ReportID"))
            txtMessage.Text = row("Message").ToString()
            txtNotes.Text = row("AdminNotes").ToString()
            cmbStatus.Text = row("Status").ToString()
            Dim blobPath As String = row("ImagePath").ToString()
            ' The screenshot fetch runs in the background; the rest of this handler finishes
            ' first.
            If Not String.IsNullOrEmpty(blobPath) Then
                LoadScreenshot(blobPath)
            Else
                ' Cancelling stops a pending download from an earlier row from filling the box
                ' after this one is shown.
                pbScreenshot.CancelAsync()
                pbScreenshot.Image = Nothing
                lblNoImage.Visible = True
            End If
        Else
            currentReportID = -1
            txtMessage.Clear()
            txtNotes.Clear()
            cmbStatus.SelectedIndex = -1
            pbScreenshot.Image = Nothing
            lblNoImage.Visible = True
        End If
    End Sub

    Private Sub dgvReports_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvReports.CellMouseDown
        If e.Button = MouseButtons.Right AndAlso e.RowIndex >= 0 Then
            ' Moving the current cell to the right-clicked row triggers SelectionChanged, so
            ' currentReportID matches the row the menu acts on. A click on the row header (column
            ' -1) uses the first column.
            dgvReports.CurrentCell = dgvReports.Rows(e.RowIndex).Cells(If(e.ColumnIndex >= 0, e.ColumnIndex, 0))
            cmsStatus.Show(dgvReports, dgvReports.PointToClient(Cursor.Position))
        End If
    End Sub

    Private Sub ChangeStatusFromContextMenu(status As String)
        ' The status comes from the menu item, not the combo box, but the notes box text is saved
        ' along with it.
        If currentReportID = -1 Then Return
        Try
            Dim notes As String = txtNotes.Text.Trim()
            db.UpdateBugReportStatus(currentReportID, status, notes)

            If MdiParent IsNot Nothing AndAlso TypeOf MdiParent Is frmMain Then
                CType(MdiParent, frmMain).RefreshBugReportBadge()
            End If

            ' Rebinding resets the scroll and the selection, so both are captured first and
            ' restored by row position, not by ReportID.
            Dim currentScrollRow As Integer = dgvReports.FirstDisplayedScrollingRowIndex
            Dim currentSelectedRow As Integer = dgvReports.CurrentRow.Index
            LoadReports()
            If currentScrollRow >= 0 AndAlso currentScrollRow < dgvReports.Rows.Count Then
                dgvReports.FirstDisplayedScrollingRowIndex = currentScrollRow
            End If
            If currentSelectedRow >= 0 AndAlso currentSelectedRow < dgvReports.Rows.Count Then
                dgvReports.CurrentCell = dgvReports.Rows(currentSelectedRow).Cells("ReportID")
            End If
        Catch ex As Exception
            MessageBox.Show("Error updating status: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' An Async Sub: callers do not wait for it, and any exception inside ends in the Catch below.
    ''' </summary>
    Private Async Sub LoadScreenshot(blobPath As String)
        lblNoImage.Visible = False
        Try
            ' Captured before the await, because the user may pick another row while the address
            ' is fetched.
            Dim reportID As Integer = currentReportID
            Dim sasUrl As String = Await AzureBlobHelper.GetSasUrlAsync(blobPath, 168)
            ' A report selected while the address was fetched keeps its own screenshot.
            If reportID <> currentReportID Then Return
            ' When this finishes, LoadCompleted calls ResetZoom so the new image starts in the
            ' fitted view.
            pbScreenshot.LoadAsync(sasUrl)
        Catch ex As Exception
            lblNoImage.Text = "Error loading image."
            lblNoImage.Visible = True
        End Try
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If currentReportID = -1 Then Return
        Try
            ' The combo box's Text is saved as it stands, so typed text that is not one of the
            ' three statuses is passed on too.
            Dim status As String = cmbStatus.Text
            Dim notes As String = txtNotes.Text.Trim()
            db.UpdateBugReportStatus(currentReportID, status, notes)
            MessageBox.Show("Report updated.", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)

            If MdiParent IsNot Nothing AndAlso TypeOf MdiParent Is frmMain Then CType(MdiParent, frmMain).RefreshBugReportBadge()

            Dim currentScrollRow As Integer = dgvReports.FirstDisplayedScrollingRowIndex
            Dim currentSelectedRow As Integer = dgvReports.CurrentRow.Index
            LoadReports()
            If currentScrollRow >= 0 AndAlso currentScrollRow < dgvReports.Rows.Count Then dgvReports.FirstDisplayedScrollingRowIndex = currentScrollRow
            If currentSelectedRow >= 0 AndAlso currentSelectedRow < dgvReports.Rows.Count Then dgvReports.CurrentCell = dgvReports.Rows(currentSelectedRow).Cells("ReportID")
        Catch ex As Exception
            MessageBox.Show("Error updating report: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Public, so other code can reload the list; it only rebinds the grid and does not restore the
    ''' scroll or selection.
    ''' </summary>
    Public Sub btnRefresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click
        LoadReports()
    End Sub
End Class
