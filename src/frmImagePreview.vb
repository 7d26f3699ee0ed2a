Imports System.Drawing
Imports System.Windows.Forms

''' <summary>
''' Shows one image file scaled to the window, with wheel zoom around the cursor, drag to scroll and
''' Escape to close.
''' </summary>
Public Class frmImagePreview
    Inherits Form

    ''' <summary>
    ''' Same object as picPreview.Image, which Dispose releases. Its pixel width sets the zoom-in
    ''' cap.
    ''' </summary>
    Private originalImage As Image
    Private isDragging As Boolean = False
    Private dragStartPoint As Point
    Private dragStartScreen As Point
    Private initialScrollPos As Point

    Public Sub New(imagePath As String)
        InitializeComponent()

        Try
            ' WHY: Copy image data to memory so file handle is released immediately.
            ' Prevents "image in use by another process" if user edits and saves while preview is open.
            Dim imageBytes As Byte() = IO.File.ReadAllBytes(imagePath)
            Using ms As New IO.MemoryStream(imageBytes)
                Using decoded As Image = Image.FromStream(ms)
                    originalImage = New Bitmap(decoded)
                End Using
                picPreview.Image = originalImage
            End Using

            Me.Text = "Image Preview - " & IO.Path.GetFileName(imagePath)
            picPreview.SizeMode = PictureBoxSizeMode.Zoom
        Catch ex As Exception
            MsgBox("Error loading image: " & ex.Message)
        End Try
    End Sub

    Private Sub frmImagePreview_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Starting at the panel's client size makes the whole image fit. Zoom mode keeps its
        ' aspect ratio inside that box.
        If picPreview.Image IsNot Nothing Then
            ' Set initial size to panel's client area
            picPreview.Size = pnlScroll.ClientSize
        Else
            Me.Close()
        End If
    End Sub

    Private Sub pnlScroll_MouseWheel(sender As Object, e As MouseEventArgs) Handles pnlScroll.MouseWheel, picPreview.MouseWheel
        If picPreview.Image Is Nothing OrElse originalImage Is Nothing Then Return

        ' Marking the event handled stops the panel from also scrolling, so the wheel only zooms.
        If TypeOf e Is HandledMouseEventArgs Then
            CType(e, HandledMouseEventArgs).Handled = True
        End If

        ' One step per event, whatever the Delta. Zooming out divides by the same factor, so in
        ' then out takes 800 to 960 and back to 800, give or take rounding.
        Dim zoomFactor As Double = If(e.Delta > 0, 1.2, 1.0 / 1.2)

        ' The limits below test width only. Height follows through the same factor.
        Dim currentW As Integer = picPreview.Width
        Dim currentH As Integer = picPreview.Height
        Dim newW As Integer = CInt(currentW * zoomFactor)
        Dim newH As Integer = CInt(currentH * zoomFactor)

        ' Prevent excessive zooming out
        If newW < pnlScroll.ClientSize.Width / 2 Then Return
        ' Prevent excessive zooming in (limit to 10x original size to prevent memory issues)
        If newW > originalImage.Width * 10 Then Return

        ' Calculate zoom focal point (where mouse cursor is)
        Dim mousePos As Point = pnlScroll.PointToClient(MousePosition)
        ' When scrolled, the picture's Location is negative, so subtracting it gives the cursor's
        ' position on the picture itself.
        Dim preMouseX As Integer = mousePos.X - picPreview.Location.X
        Dim preMouseY As Integer = mousePos.Y - picPreview.Location.Y

        ' Share of the picture left of the cursor. A cursor 300 pixels into a 1200-wide picture
        ' gives 0.25.
        Dim fracX As Double = preMouseX / currentW
        Dim fracY As Double = preMouseY / currentH

        ' Suspend layout to prevent flickering during resize and movement
        pnlScroll.SuspendLayout()

        picPreview.Size = New Size(newW, newH)

        Dim centerX As Integer = 0
        Dim centerY As Integer = 0
        Dim scrollX As Integer = 0
        Dim scrollY As Integer = 0
        Dim centeredX As Boolean = False
        Dim centeredY As Boolean = False

        ' If the image is smaller than the viewing panel, center it on that axis
        If newW < pnlScroll.ClientSize.Width Then
            ' pnlScroll.ClientSize.Width - newW gives available horizontal space
            centerX = (pnlScroll.ClientSize.Width - newW) \ 2
            ' Marks the axis so Location is overwritten after scrolling. For example, a 1600-wide
            ' panel and a 1000-wide picture give X = 300.
            centeredX = True
        Else
            ' Otherwise, calculate scroll position based on zoom origin focal point
            scrollX = CInt(fracX * newW) - mousePos.X
            ' After zooming to 1440, the 0.25 point lies at 360. With the cursor 100 pixels into
            ' the panel, a scroll of 260 keeps it under the cursor. The result is clamped to 0
            ' through newW minus the client width.
            If scrollX < 0 Then scrollX = 0
            Dim maxScrollX As Integer = newW - pnlScroll.ClientSize.Width
            If scrollX > maxScrollX Then scrollX = maxScrollX
        End If

        If newH < pnlScroll.ClientSize.Height Then
            centerY = (pnlScroll.ClientSize.Height - newH) \ 2
            centeredY = True
        Else
            scrollY = CInt(fracY * newH) - mousePos.Y
            If scrollY < 0 Then scrollY = 0
            Dim maxScrollY As Integer = newH - pnlScroll.ClientSize.Height
            If scrollY > maxScrollY Then scrollY = maxScrollY
        End If

        ' Apply scroll FIRST, then center picture afterwards to avoid WinForms automatic scroll interference
        pnlScroll.AutoScrollPosition = New Point(scrollX, scrollY)

        ' Axes that were not centered keep the location the scroll produced.
        Dim newLoc As Point = picPreview.Location
        If centeredX Then newLoc.X = centerX
        If centeredY Then newLoc.Y = centerY
        picPreview.Location = newLoc

        pnlScroll.ResumeLayout()
    End Sub

    Private Sub picPreview_MouseDown(sender As Object, e As MouseEventArgs) Handles picPreview.MouseDown
        ' Always allow dragging to navigate zoomed-in images
        isDragging = True
        dragStartPoint = e.Location
        dragStartScreen = MousePosition
        initialScrollPos = New Point(-pnlScroll.AutoScrollPosition.X, -pnlScroll.AutoScrollPosition.Y)
        picPreview.Cursor = Cursors.Hand
    End Sub

    Private Sub picPreview_MouseMove(sender As Object, e As MouseEventArgs) Handles picPreview.MouseMove
        If isDragging Then
            Dim currentMousePos As Point = MousePosition
            ' Delta is taken in screen coordinates because e.Location is relative to the picture,
            ' which moves as the panel scrolls and would skew the delta.
            Dim deltaX As Integer = currentMousePos.X - dragStartScreen.X
            Dim deltaY As Integer = currentMousePos.Y - dragStartScreen.Y

            Dim newScrollX As Integer = initialScrollPos.X - deltaX
            Dim newScrollY As Integer = initialScrollPos.Y - deltaY

            If newScrollX < 0 Then newScrollX = 0
            If newScrollY < 0 Then newScrollY = 0

            pnlScroll.AutoScrollPosition = New Point(newScrollX, newScrollY)
        End If
    End Sub

    Private Sub picPreview_MouseUp(sender As Object, e As MouseEventArgs) Handles picPreview.MouseUp
        isDragging = False
        picPreview.Cursor = Cursors.Default
    End Sub

    Private Sub frmImagePreview_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' KeyPreview is set in the designer, so Escape reaches the form even while a child control
        ' has focus.
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub
End Class
