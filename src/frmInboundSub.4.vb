' Runs the photo preview pane of the inbound form and sets which controls are enabled for the
' record's status. UpdatePhotoPreview collects image attachments that match a lot number or item
' code into currentPreviewPhotos, and ShowCurrentPreviewPhoto displays the entry at
' currentPreviewIndex. The Prev/Next buttons move that index, the mouse wheel zooms around the
' cursor inside the scrolling panel, and dragging pans it. The rotate buttons record the displayed
' image and its paths on MouseDown, before their Click handlers run. The rest binds cached lookup
' tables to combo boxes and enables or locks controls based on the status label text.
Imports System.Data.OleDb
Imports System.IO
Imports MailKit.Net.Smtp
Imports MimeKit
Imports MimeKit.Utils
Imports SimpleSoft.Gs1Parser
Imports System.Data.SQLite

Partial Public Class frmInboundSub
    Inherits Form

    ''' <summary>
    ''' Searches two sources: lstAttachments items and the lvAttachments rows. A photo matches when
    ''' its file name or storage path contains either key, compared without regard to case. Each
    ''' local path is added only once. If nothing matches, it falls back to every image
    ''' AttachmentItem in lstAttachments. Any exception is written to debug output and the preview
    ''' stays in its cleared state.
    ''' </summary>
    Private Sub UpdatePhotoPreview(lotNo As String, itemCode As String, commentText As String)
        Try
            If lblPreviewNote IsNot Nothing Then
                If Not String.IsNullOrEmpty(commentText) Then
                    ' CRLF is replaced before LF so that one Windows line break becomes a single
                    ' separator. For example, "a" CRLF "b" becomes " a | b", not " a |  | b".
                    lblPreviewNote.Text = " " & commentText.Replace(vbCrLf, " | ").Replace(vbLf, " | ")
                Else
                    lblPreviewNote.Text = ""
                End If
            End If
            ' Resets the shared list and index before searching, so an early return or an
            ' exception never leaves a stale photo selected.
            If pbPanelPreview IsNot Nothing Then pbPanelPreview.ImageLocation = Nothing
            currentPreviewPhotos.Clear()
            currentPreviewIndex = 0

            ' With both keys blank, ShowCurrentPreviewPhoto takes its empty branch, which clears
            ' the box and disables Prev/Next.
            If String.IsNullOrWhiteSpace(lotNo) AndAlso String.IsNullOrWhiteSpace(itemCode) Then
                ShowCurrentPreviewPhoto()
                Return
            End If

            ' The keys are lowercased to match the lowercased names, which makes Contains
            ' case-insensitive.
            lotNo = If(lotNo, "").Trim().ToLower()
            itemCode = If(itemCode, "").Trim().ToLower()

            Dim photos As New List(Of Tuple(Of String, String))()

            For i As Integer = 0 To lstAttachments.Items.Count - 1
                Dim item As Object = lstAttachments.Items(i)
                Dim fileName As String = ""
                Dim blobPath As String = ""
                ' Only an AttachmentItem supplies a storage path. Any other item keeps blobPath as
                ' "" and can match only by its display text.
                If TypeOf item Is AttachmentItem Then
                    Dim att As AttachmentItem = CType(item, AttachmentItem)
                    fileName = att.FileName.ToLower()
                    blobPath = att.FullBlobPath
                Else
                    fileName = item.ToString().ToLower()
                End If

                Dim ext As String = Path.GetExtension(fileName).ToLower()
                ' The same five image extensions appear in all three loops. Keep the lists
                ' identical when adding a format.
                If Not (ext = ".jpg" OrElse ext = ".jpeg" OrElse ext = ".png" OrElse ext = ".bmp" OrElse ext = ".gif") Then Continue For

                Dim isMatch As Boolean = False
                ' Empty keys are skipped because String.Contains("") is always True and would
                ' match every attachment.
                If Not String.IsNullOrEmpty(lotNo) AndAlso (fileName.Contains(lotNo) OrElse blobPath.ToLower().Contains(lotNo)) Then isMatch = True
                If Not String.IsNullOrEmpty(itemCode) AndAlso (fileName.Contains(itemCode) OrElse blobPath.ToLower().Contains(itemCode)) Then isMatch = True

                If isMatch Then
                    ' A photo is kept only if a file already exists at the path GetSafeTempPath
                    ' returns. The Any check drops a second entry for the same local path.
                    Dim tempPath As String = GetSafeTempPath(blobPath, fileName)
                    If File.Exists(tempPath) AndAlso Not photos.Any(Function(t) t.Item1 = tempPath) Then photos.Add(New Tuple(Of String, String)(tempPath, blobPath))
                End If
            Next

            If lvAttachments IsNot Nothing Then
                For Each lvi As ListViewItem In lvAttachments.Items
                    Dim lvName As String = lvi.Text.ToLower()
                    Dim lvExt As String = Path.GetExtension(lvName).ToLower()
                    If Not (lvExt = ".jpg" OrElse lvExt = ".jpeg" OrElse lvExt = ".png" OrElse lvExt = ".bmp" OrElse lvExt = ".gif") Then Continue For

                    ' The row's Tag is read as its storage path. A missing Tag becomes "", so only
                    ' the row text can match.
                    Dim tagPath As String = If(lvi.Tag IsNot Nothing, lvi.Tag.ToString(), "")
                    Dim lvMatch As Boolean = False
                    If Not String.IsNullOrEmpty(lotNo) AndAlso (lvName.Contains(lotNo) OrElse tagPath.ToLower().Contains(lotNo)) Then lvMatch = True
                    If Not String.IsNullOrEmpty(itemCode) AndAlso (lvName.Contains(itemCode) OrElse tagPath.ToLower().Contains(itemCode)) Then lvMatch = True

                    If lvMatch Then
                        Dim lvTempPath As String = GetSafeTempPath(tagPath, lvName)
                        If File.Exists(lvTempPath) AndAlso Not photos.Any(Function(t) t.Item1 = lvTempPath) Then photos.Add(New Tuple(Of String, String)(lvTempPath, tagPath))
                    End If
                Next
            End If

            ' The fallback runs only when no keyed match was found. It ignores the keys and the
            ' lvAttachments rows.
            If photos.Count = 0 Then
                For j As Integer = 0 To lstAttachments.Items.Count - 1
                    Dim obj As Object = lstAttachments.Items(j)
                    If TypeOf obj Is AttachmentItem Then
                        Dim fallbackItem As AttachmentItem = CType(obj, AttachmentItem)
                        Dim fallbackExt As String = Path.GetExtension(fallbackItem.FileName).ToLower()
                        If fallbackExt = ".jpg" OrElse fallbackExt = ".jpeg" OrElse fallbackExt = ".png" OrElse fallbackExt = ".bmp" OrElse fallbackExt = ".gif" Then
                            Dim fallbackPath As String = GetSafeTempPath(fallbackItem.FullBlobPath, fallbackItem.FileName)
                            If File.Exists(fallbackPath) AndAlso Not photos.Any(Function(t) t.Item1 = fallbackPath) Then photos.Add(New Tuple(Of String, String)(fallbackPath, fallbackItem.FullBlobPath))
                        End If
                    End If
                Next
            End If

            ' currentPreviewIndex is already 0 here, so the first collected photo is shown.
            currentPreviewPhotos = photos
            ShowCurrentPreviewPhoto()
        Catch ex As Exception
            Debug.WriteLine("UpdatePhotoPreview Error: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Displays currentPreviewPhotos(currentPreviewIndex) and records its paths for the rotate and
    ''' full-preview handlers. An empty list or an out-of-range index clears the box and all
    ''' displayed-path state.
    ''' </summary>
    Private Sub ShowCurrentPreviewPhoto()
        ' The previous bitmap is released before a new one is loaded, so switching photos does not
        ' hold on to GDI+ images.
        If pbPanelPreview IsNot Nothing AndAlso pbPanelPreview.Image IsNot Nothing AndAlso originalPreviewImage IsNot Nothing Then
            pbPanelPreview.Image = Nothing
            originalPreviewImage.Dispose()
            originalPreviewImage = Nothing
        End If

        If currentPreviewPhotos.Count > 0 AndAlso currentPreviewIndex >= 0 AndAlso currentPreviewIndex < currentPreviewPhotos.Count Then
            Dim localPath As String = currentPreviewPhotos(currentPreviewIndex).Item1
            Dim blobPath As String = currentPreviewPhotos(currentPreviewIndex).Item2

            If File.Exists(localPath) AndAlso pbPanelPreview IsNot Nothing Then
                Try
                    ' Copying into a new Bitmap and disposing the one loaded from the file
                    ' releases the file lock that a file-based Bitmap keeps. The file can then be
                    ' overwritten, for example after a rotation.
                    Using tempBmp As New Bitmap(localPath)
                        originalPreviewImage = New Bitmap(tempBmp)
                    End Using
                    pbPanelPreview.Image = originalPreviewImage
                    pbPanelPreview.ImageLocation = Nothing
                    ' Tag and currentDisplayedBlobPath keep the storage path, which
                    ' btnPreviewRotate_MouseDown reads. currentDisplayedLocalPath is used by
                    ' OpenFullPreview.
                    pbPanelPreview.Tag = blobPath
                    currentDisplayedBlobPath = blobPath
                    currentDisplayedLocalPath = localPath

                    If pnlPreviewScroll IsNot Nothing Then
                        ' Each newly shown photo starts fitted to the panel in Zoom mode, which
                        ' undoes any earlier wheel zoom.
                        pbPanelPreview.Size = pnlPreviewScroll.ClientSize
                        pbPanelPreview.Location = New Point(0, 0)
                    End If
                    pbPanelPreview.SizeMode = PictureBoxSizeMode.Zoom
                Catch ex As Exception
                    ' On a load failure the displayed paths are cleared, so the rotate and preview
                    ' handlers cannot act on the previous photo.
                    pbPanelPreview.Image = Nothing
                    pbPanelPreview.Tag = Nothing
                    currentDisplayedBlobPath = ""
                    currentDisplayedLocalPath = ""
                    Debug.WriteLine("ShowCurrentPreviewPhoto Error: " & ex.Message)
                End Try
            End If

            ' Prev/Next are enabled only where a neighbouring index exists. With one photo, both
            ' are disabled.
            btnPreviewPrev.Enabled = currentPreviewIndex > 0
            btnPreviewNext.Enabled = currentPreviewIndex < currentPreviewPhotos.Count - 1
        Else
            If pbPanelPreview IsNot Nothing Then
                pbPanelPreview.Image = Nothing
                pbPanelPreview.ImageLocation = Nothing
                pbPanelPreview.Tag = Nothing
            End If
            btnPreviewPrev.Enabled = False
            btnPreviewNext.Enabled = False
            currentDisplayedBlobPath = ""
            currentDisplayedLocalPath = ""
        End If
    End Sub

    ''' <summary>
    ''' Zooms by resizing the picture box, not the bitmap. A wheel step scales by 1.2 or by 1/1.2,
    ''' so in-then-out returns to roughly the same size, for example 500 to 600 to 500. Marking the
    ''' event handled stops the panel from also scrolling.
    ''' </summary>
    Private Sub pnlPreviewScroll_MouseWheel(sender As Object, e As MouseEventArgs) Handles pnlPreviewScroll.MouseWheel, pbPanelPreview.MouseWheel
        If pbPanelPreview.Image Is Nothing OrElse originalPreviewImage Is Nothing Then Return
        If TypeOf e Is HandledMouseEventArgs Then CType(e, HandledMouseEventArgs).Handled = True


        Dim scaleFactor As Double = If(e.Delta > 0, 1.2, 0.8333333333333334)
        Dim curW As Integer = pbPanelPreview.Width
        Dim curH As Integer = pbPanelPreview.Height


        Dim newW As Integer = CInt(curW * scaleFactor)
        Dim newH As Integer = CInt(curH * scaleFactor)


        ' Zoom is limited to between half the panel width and ten times the image's pixel width. A
        ' step that would cross either limit is ignored entirely.
        If newW < pnlPreviewScroll.ClientSize.Width / 2 Then Return
        If newW > originalPreviewImage.Width * 10 Then Return


        ' Finds the cursor's fractional position on the box so that the same image point stays
        ' under the cursor after resizing. Example: cursor at x=100, box at x=0, width 400 gives
        ' 0.25. At width 480 that point is at 120, so the horizontal scroll becomes 120-100=20.
        Dim mouseInPanel As Point = pnlPreviewScroll.PointToClient(MousePosition)
        Dim locOnImgX As Integer = mouseInPanel.X - pbPanelPreview.Location.X
        Dim locOnImgY As Integer = mouseInPanel.Y - pbPanelPreview.Location.Y


        Dim rtImgX As Double = CDbl(locOnImgX) / CDbl(curW)
        Dim rtImgY As Double = CDbl(locOnImgY) / CDbl(curH)


        ' Layout is suspended so the resize, scroll and relocation are applied together rather
        ' than drawn in between.
        pnlPreviewScroll.SuspendLayout()

        pbPanelPreview.Size = New Size(newW, newH)

        Dim sHS As Integer = 0
        Dim sVS As Integer = 0
        Dim cL As Integer = 0
        Dim cT As Integer = 0
        Dim cH As Boolean = False
        Dim cV As Boolean = False

        ' A box narrower than the panel is centred and not scrolled. Example: panel 600, box 400
        ' gives left 100. Otherwise the scroll is clamped to the range 0 to box width minus panel
        ' width.
        If newW < pnlPreviewScroll.ClientSize.Width Then
            cL = (pnlPreviewScroll.ClientSize.Width - newW) \ 2
            cH = True
        Else
            sHS = CInt(rtImgX * newW) - mouseInPanel.X
            If sHS < 0 Then sHS = 0
            Dim mH As Integer = newW - pnlPreviewScroll.ClientSize.Width
            If sHS > mH Then sHS = mH
        End If

        If newH < pnlPreviewScroll.ClientSize.Height Then
            cT = (pnlPreviewScroll.ClientSize.Height - newH) \ 2
            cV = True
        Else
            sVS = CInt(rtImgY * newH) - mouseInPanel.Y
            If sVS < 0 Then sVS = 0
            Dim mV As Integer = newH - pnlPreviewScroll.ClientSize.Height
            If sVS > mV Then sVS = mV
        End If

        ' move scr
        pnlPreviewScroll.AutoScrollPosition = New Point(sHS, sVS)


        ' The location is read after scrolling, and only the axes that were centred are
        ' overwritten.
        Dim nPos As Point = pbPanelPreview.Location


        If cH Then nPos.X = cL
        If cV Then nPos.Y = cT


        pbPanelPreview.Location = nPos

        pnlPreviewScroll.ResumeLayout()
    End Sub


    ''' <summary>
    ''' While isPreviewDragging is set, the mouse's screen offset from previewDragStartScreen is
    ''' subtracted from initialScrollPos. Moving right by 30 pixels lowers the horizontal scroll by
    ''' 30, which makes the image follow the mouse. Negative values are clamped to 0.
    ''' </summary>
    Private Sub pbPanelPreview_MouseMove(sender As Object, e As MouseEventArgs) Handles pbPanelPreview.MouseMove
        If isPreviewDragging Then

            Dim cP As Point = MousePosition
            Dim odX As Integer = cP.X - previewDragStartScreen.X
            Dim odY As Integer = cP.Y - previewDragStartScreen.Y

            Dim newH As Integer = initialScrollPos.X - odX
            Dim newV As Integer = initialScrollPos.Y - odY

            If newH < 0 Then newH = 0
            If newV < 0 Then newV = 0

            pnlPreviewScroll.AutoScrollPosition = New Point(newH, newV)
        End If
    End Sub

    ''' <summary>
    ''' Releasing the button ends panning and restores the cursor.
    ''' </summary>
    Private Sub pbPanelPreview_MouseUp(sender As Object, e As MouseEventArgs) Handles pbPanelPreview.MouseUp
        isPreviewDragging = False
        pbPanelPreview.Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' The guard keeps the index in range even if the button is clicked while it should be
    ''' disabled.
    ''' </summary>
    Private Sub btnPreviewPrev_Click(sender As Object, e As EventArgs) Handles btnPreviewPrev.Click
        If currentPreviewIndex > 0 Then
            currentPreviewIndex -= 1
            ShowCurrentPreviewPhoto()
        End If
    End Sub

    Private Sub btnPreviewNext_Click(sender As Object, e As EventArgs) Handles btnPreviewNext.Click
        If currentPreviewIndex < currentPreviewPhotos.Count - 1 Then
            currentPreviewIndex += 1
            ShowCurrentPreviewPhoto()
        End If
    End Sub

    ''' <summary>
    ''' Appends a timestamped line to a fixed trace file. Any I/O error is ignored, so tracing can
    ''' never break the UI.
    ''' </summary>
    Private Sub LogTrace(msg As String)
        Try
            File.AppendAllText("C:\Users\jdoe\OneDrive\Desktop\ZENMEZO_TraceLog.txt", DateTime.Now.ToString("HH:mm:ss.fff") & " - " & msg & vbCrLf)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' isPreviewing is True while the pointer is over the preview box or any of its buttons.
    ''' </summary>
    Private Sub btnPreviewRotate_MouseEnter(sender As Object, e As EventArgs) Handles pbPanelPreview.MouseEnter, btnPreviewRotate90.MouseEnter, btnPreviewRotate180.MouseEnter, btnPreviewRotate270.MouseEnter, btnPreviewPrev.MouseEnter, btnPreviewNext.MouseEnter
        LogTrace("btnPreview_MouseEnter - Setting isPreviewing = True")
        isPreviewing = True
    End Sub

    Private Sub btnPreviewRotate_MouseLeave(sender As Object, e As EventArgs) Handles pbPanelPreview.MouseLeave, btnPreviewRotate90.MouseLeave, btnPreviewRotate180.MouseLeave, btnPreviewRotate270.MouseLeave, btnPreviewPrev.MouseLeave, btnPreviewNext.MouseLeave
        LogTrace("btnPreview_MouseLeave - Setting isPreviewing = False")
        ' Leaving does not clear isPreviewing while isCurrentlyRotating is set, so a rotation in
        ' progress keeps the preview marked active.
        If Not isCurrentlyRotating Then isPreviewing = False
    End Sub

    ''' <summary>
    ''' Runs before Click, so it records the image, storage path and local path that were displayed
    ''' when the button was pressed. The image falls back to originalPreviewImage if the box holds
    ''' none.
    ''' </summary>
    Private Sub btnPreviewRotate_MouseDown(sender As Object, e As MouseEventArgs) Handles btnPreviewRotate90.MouseDown, btnPreviewRotate180.MouseDown, btnPreviewRotate270.MouseDown
        LogTrace("btnPreviewRotate_MouseDown START")
        If pbPanelPreview IsNot Nothing AndAlso pbPanelPreview.Tag IsNot Nothing Then
            rotateTargetBlobPath = pbPanelPreview.Tag.ToString()
        Else
            rotateTargetBlobPath = ""
        End If
        rotateTargetLocalPath = currentDisplayedLocalPath
        If pbPanelPreview IsNot Nothing AndAlso pbPanelPreview.Image IsNot Nothing Then
            rotateTargetImage = pbPanelPreview.Image
        Else
            rotateTargetImage = originalPreviewImage
        End If
        LogTrace("btnPreviewRotate_MouseDown END. Captured: " & rotateTargetBlobPath)
    End Sub

    ''' <summary>
    ''' Each rotate button passes its own RotateFlipType and itself to the shared
    ''' RotateAndSaveImage. The captured rotate targets were set in MouseDown.
    ''' </summary>
    Private Sub btnPreviewRotate90_Click(sender As Object, e As EventArgs) Handles btnPreviewRotate90.Click
        LogTrace("btnPreviewRotate90_Click")
        RotateAndSaveImage(RotateFlipType.Rotate90FlipNone, btnPreviewRotate90)
    End Sub

    Private Sub btnPreviewRotate180_Click(sender As Object, e As EventArgs) Handles btnPreviewRotate180.Click
        LogTrace("btnPreviewRotate180_Click")
        RotateAndSaveImage(RotateFlipType.Rotate180FlipNone, btnPreviewRotate180)
    End Sub

    Private Sub btnPreviewRotate270_Click(sender As Object, e As EventArgs) Handles btnPreviewRotate270.Click
        LogTrace("btnPreviewRotate270_Click")
        RotateAndSaveImage(RotateFlipType.Rotate270FlipNone, btnPreviewRotate270)
    End Sub

    Private Sub pbPanelPreview_DoubleClick(sender As Object, e As EventArgs) Handles pbPanelPreview.DoubleClick
        OpenFullPreview(pbPanelPreview)
    End Sub

    ''' <summary>
    ''' The main preview shows its photo through Image with ImageLocation cleared, so it falls back
    ''' to currentDisplayedLocalPath. The method does nothing if no path or file exists, and any
    ''' exception is swallowed. The dialog is modal.
    ''' </summary>
    Private Sub OpenFullPreview(pb As PictureBox)
        Try
            If pb Is Nothing Then Return
            Dim imgPath As String = pb.ImageLocation
            If String.IsNullOrEmpty(imgPath) AndAlso pb Is pbPanelPreview Then imgPath = currentDisplayedLocalPath
            If String.IsNullOrEmpty(imgPath) Then Return
            If Not File.Exists(imgPath) Then Return
            Dim previewForm As New frmImagePreview(imgPath)
            previewForm.ShowDialog()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The panel preview is refreshed only while the checklist panel is visible.
    ''' </summary>
    Private Sub lvAttachments_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvAttachments.SelectedIndexChanged
        If PanelChklist.Visible Then UpdatePanelPreview()
    End Sub

    Private Sub lstAttachments_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstAttachments.SelectedIndexChanged
        If PanelChklist.Visible Then UpdatePanelPreview()
    End Sub

    ''' <summary>
    ''' Binds combos only when InboundDataCache is loaded; otherwise the combos are left untouched.
    ''' cmbDLocation receives a copy of dtLocation because two combos bound to the same table share
    ''' one currency position, and selecting in one would change the other.
    ''' </summary>
    Public Sub PrebindData()
        If InboundDataCache.IsCacheLoaded Then
            cmbLocation.DisplayMember = "Note"
            cmbLocation.ValueMember = "Note"
            cmbLocation.DataSource = InboundDataCache.dtLocation
            cmbDLocation.DisplayMember = "Note"
            cmbDLocation.ValueMember = "Note"
            cmbDLocation.DataSource = InboundDataCache.dtLocation.Copy()
            cmbConSize.DisplayMember = "Note"
            cmbConSize.ValueMember = "Note"
            cmbConSize.DataSource = InboundDataCache.dtConSize
            cmbOwner.DisplayMember = "CCode"
            cmbOwner.ValueMember = "CCode"
            cmbOwner.DataSource = InboundDataCache.dtOwner
            cmbShipper.DisplayMember = "CCode"
            cmbShipper.ValueMember = "CCode"
            cmbShipper.DataSource = InboundDataCache.dtShipper
            cmbCarrier.DisplayMember = "CCode"
            cmbCarrier.ValueMember = "CCode"
            cmbCarrier.DataSource = InboundDataCache.dtCarrier
            cmbILocation.DisplayMember = "Location"
            cmbILocation.ValueMember = "Location"
            cmbILocation.DataSource = InboundDataCache.dtBranchLoc
        End If
    End Sub

    ''' <summary>
    ''' Accepts ordinary file drops and shell virtual-file descriptors, and offers Copy for both.
    ''' </summary>
    Private Sub frmInboundSub_DragEnter(sender As Object, e As DragEventArgs) Handles Me.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) OrElse e.Data.GetDataPresent("FileGroupDescriptorW") Then e.Effect = DragDropEffects.Copy
    End Sub

    ''' <summary>
    ''' Affects only text boxes and combo boxes placed directly on the form, not those inside
    ''' containers. btnNote and btnChkList are always enabled and txtInboudNo is always disabled,
    ''' whatever Enabled is.
    ''' </summary>
    Private Sub Lock_Control(Enabled As Boolean)
        For Each ctrl As Control In Me.Controls
            If TypeOf ctrl Is TextBox Then ctrl.Enabled = Enabled
        Next
        For Each ctrl As Control In Me.Controls
            If TypeOf ctrl Is ComboBox Then ctrl.Enabled = Enabled
        Next
        CMEdit.Enabled = Enabled
        CMDelete.Enabled = Enabled
        CMSetCrossD.Enabled = Enabled
        CMUnsetCrossD.Enabled = Enabled
        btnAdd.Enabled = Enabled
        TSTComment.Enabled = Enabled
        btnAddChkList.Enabled = Enabled
        btnNoPAdd.Enabled = Enabled
        btnNote.Enabled = True
        btnChkList.Enabled = True
        btnCrossD.Enabled = Enabled
        DTPickerRecv.Enabled = Enabled
        btnTemprature.Enabled = Enabled
        chkCancel.Enabled = Enabled
        txtInboudNo.Enabled = False
    End Sub

    ''' <summary>
    ''' Maps lblStatus text to button states. "Posted" allows only Un_Post. "Reserved" allows Post
    ''' with Save relabelled Edit. "E-Order", "NEW" and the owner's "In-Work" unlock editing with
    ''' Post disabled. Any other text only enables Save.
    ''' </summary>
    Private Sub CheckStatus()
        ' Save is enabled first, and each branch that disallows it turns it off again.
        btnSave.Enabled = True
        If lblStatus.Text = "Posted" Then
            btnRPOST.Enabled = True
            btnRPOST.Text = "Un_Post"
            btnSave.Enabled = False
            Lock_Control(False)
        ElseIf lblStatus.Text = "Reserved" Then
            btnRPOST.Enabled = True
            btnRPOST.Text = "Post"
            btnSave.Text = "Edit"
            Lock_Control(False)
        ElseIf lblStatus.Text = "E-Order" Then
            btnRPOST.Enabled = False
            btnSave.Text = "Save"
            btnRPOST.Text = "Post"
            Lock_Control(True)
        ElseIf lblStatus.Text = "In-Work" Then
            ' An In-Work record is editable only by the user in lblUser. In the grid only the
            ' IsCrossD column can be changed, and other users get everything locked.
            If lblUser.Text = Module1.Username Then
                btnRPOST.Enabled = False
                btnSave.Text = "Save"
                btnRPOST.Text = "Post"
                Lock_Control(True)
                DataGridView1.ReadOnly = False
                For Each col As DataGridViewColumn In DataGridView1.Columns
                    If col.Name = "IsCrossD" Then
                        col.ReadOnly = False
                    Else
                        col.ReadOnly = True
                    End If
                Next
            Else
                btnRPOST.Enabled = False
                btnSave.Enabled = False
                btnSave.Text = "Save"
                btnRPOST.Text = "Post"
                Lock_Control(False)
            End If
        ElseIf lblStatus.Text = "NEW" Then
            btnSave.Text = "Save"
            btnRPOST.Text = "Post"
            btnRPOST.Enabled = False
            Lock_Control(True)
        End If
    End Sub

    ''' <summary>
    ''' Clears only the top-level text boxes and then the combo boxes of the given form. The Text
    ''' assignments are late-bound because ctrl is typed Object.
    ''' </summary>
    Public Sub ClearTextBoxes(frm As Form)
        For Each ctrl As Object In frm.Controls
            If TypeOf ctrl Is TextBox Then ctrl.Text = ""
        Next
        For Each ctrl As Object In frm.Controls
            If TypeOf ctrl Is ComboBox Then ctrl.Text = ""
        Next
    End Sub

End Class
