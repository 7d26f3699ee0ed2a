Partial Public Class frmMain
    ''' <summary>
    ''' The last sync time is fetched on every toggle, including when the bar is being hidden.
    ''' </summary>
    Private Async Sub ToggleSyncStatus(sender As Object, e As EventArgs)
        Dim checker As New AzureDataSyncChecker()
        Dim lastSync As String = Await checker.GetLastSyncTimeAsync()
        TSSlblSync.Text = "Azure " & lastSync.ToString()
        If Not StatusStrip1.Visible Then
            ' Runs the timer handler once before showing, so the bar appears with fresh values.
            Timer1_Tick(sender, e)
            StatusStrip1.Visible = True
        Else
            StatusStrip1.Visible = False
        End If
    End Sub
End Class
