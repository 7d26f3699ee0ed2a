''' <summary>A small "please wait" window shown around a long step (Show, work, Hide).</summary>
Public Class SplashScreen
    Inherits System.Windows.Forms.Form

    Private lblWait As New Label With {.Text = "Working, please wait...", .Dock = DockStyle.Top, .TextAlign = ContentAlignment.MiddleCenter, .Height = 40}
    Private pbProgress As New ProgressBar With {.Style = ProgressBarStyle.Marquee, .Dock = DockStyle.Bottom}

    Public Sub New()
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(300, 70)
        ControlBox = False
        TopMost = True
        Controls.Add(lblWait)
        Controls.Add(pbProgress)
    End Sub

    ' The work after Show runs on this same thread, so the window is painted before it starts.
    Private Sub SplashScreen_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Refresh()
    End Sub
End Class
