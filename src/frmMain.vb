Partial Public Class frmMain

    ''' <summary>
    ''' Starts the inbound prefetch and refreshes the badge before starting the timer, so the menu
    ''' shows the current count at once instead of after the first tick.
    ''' </summary>
    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InboundDataCache.StartPrefetch()
        RefreshBugReportBadge()
        Timer1.Start()
    End Sub

    ''' <summary>
    ''' MdiParent is set before Show so the child opens inside this window. Activate brings an
    ''' already open child to the front when its menu item is picked again.
    ''' </summary>
    Private Sub OpenChild(child As Form)
        child.MdiParent = Me
        child.Show()
        child.Activate()
    End Sub

    ''' <summary>Shows the number of new bug reports on the bug-report menu item.</summary>
    Public Sub RefreshBugReportBadge()
        ' Queries the database on each call, and the timer calls this on every tick. A count of 3
        ' gives "Bug Reports (3)"; zero or a negative count gives the plain caption.
        Dim count As Integer = New DatabaseManager().GetNewBugReportsCount()
        mnuBugReportAdmin.Text = If(count > 0, $"Bug Reports ({count})", "Bug Reports")
    End Sub

    ''' <summary>
    ''' The badge refreshes on every tick, but the sync label is fetched only while the status strip
    ''' is visible. A failed fetch writes the exception message into the label instead of raising it
    ''' from this Async Sub.
    ''' </summary>
    Private Async Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        RefreshBugReportBadge()
        If StatusStrip1.Visible Then
            Try
                ' Await resumes on the UI thread, so the label can be set directly after the
                ' fetch.
                TSSlblSync.Text = "Azure " & Await New AzureDataSyncChecker().GetLastSyncTimeAsync()
            Catch ex As Exception
                TSSlblSync.Text = "Azure " & ex.Message
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The menu item only forwards to the toggle, which both shows and hides the status strip.
    ''' </summary>
    Private Sub mnuSyncStatus_Click(sender As Object, e As EventArgs) Handles mnuSyncStatus.Click
        ToggleSyncStatus(sender, e)
    End Sub

    ''' <summary>
    ''' Each menu handler passes the form's default instance, so reopening a menu item reuses the
    ''' same child form.
    ''' </summary>
    Private Sub mnuInbound_Click(sender As Object, e As EventArgs) Handles mnuInbound.Click
        OpenChild(frmInbound)
    End Sub

    Private Sub mnuInboundSimulator_Click(sender As Object, e As EventArgs) Handles mnuInboundSimulator.Click
        OpenChild(frmInboundSimulator)
    End Sub

    Private Sub mnuOutbound_Click(sender As Object, e As EventArgs) Handles mnuOutbound.Click
        OpenChild(frmOutbound)
    End Sub

    Private Sub mnuLocation_Click(sender As Object, e As EventArgs) Handles mnuLocation.Click
        OpenChild(frmLocation)
    End Sub

    Private Sub mnuLocationFinder_Click(sender As Object, e As EventArgs) Handles mnuLocationFinder.Click
        OpenChild(frmLocationFinder)
    End Sub

    Private Sub mnuPalletTrans_Click(sender As Object, e As EventArgs) Handles mnuPalletTrans.Click
        OpenChild(frmPallet_Trans)
    End Sub

    Private Sub mnuCUnloader_Click(sender As Object, e As EventArgs) Handles mnuCUnloader.Click
        OpenChild(frmCUnloader)
    End Sub

    Private Sub mnuAgeing_Click(sender As Object, e As EventArgs) Handles mnuAgeing.Click
        OpenChild(frmAgeing)
    End Sub

    Private Sub mnuChart_Click(sender As Object, e As EventArgs) Handles mnuChart.Click
        OpenChild(frmChart)
    End Sub

    Private Sub mnuReportDashboard_Click(sender As Object, e As EventArgs) Handles mnuReportDashboard.Click
        OpenChild(frmReportDashboard)
    End Sub

    Private Sub mnuDReceiving_Click(sender As Object, e As EventArgs) Handles mnuDReceiving.Click
        OpenChild(frmDReceiving)
    End Sub

    Private Sub mnuCustomer_Click(sender As Object, e As EventArgs) Handles mnuCustomer.Click
        OpenChild(frmCustomer)
    End Sub

    Private Sub mnuFeeSchedule_Click(sender As Object, e As EventArgs) Handles mnuFeeSchedule.Click
        OpenChild(frmFeeSchedule)
    End Sub

    Private Sub mnuAddPendingCharge_Click(sender As Object, e As EventArgs) Handles mnuAddPendingCharge.Click
        OpenChild(frmAddPendingCharge)
    End Sub

    Private Sub mnuInvoiceNew_Click(sender As Object, e As EventArgs) Handles mnuInvoiceNew.Click
        OpenChild(frmInvoiceNew)
    End Sub

    Private Sub mnuInvoiceStats_Click(sender As Object, e As EventArgs) Handles mnuInvoiceStats.Click
        OpenChild(frmInvoiceStats)
    End Sub

    Private Sub mnuInvoicing_Click(sender As Object, e As EventArgs) Handles mnuInvoicing.Click
        OpenChild(frmInvoicing)
    End Sub

    Private Sub mnuAzureStorageManager_Click(sender As Object, e As EventArgs) Handles mnuAzureStorageManager.Click
        OpenChild(frmAzureStorageManager)
    End Sub

    Private Sub mnuBugReport_Click(sender As Object, e As EventArgs) Handles mnuBugReport.Click
        OpenChild(frmBugReport)
    End Sub

    Private Sub mnuBugReportAdmin_Click(sender As Object, e As EventArgs) Handles mnuBugReportAdmin.Click
        OpenChild(frmBugReportAdmin)
    End Sub

    Private Sub mnuUserHistory_Click(sender As Object, e As EventArgs) Handles mnuUserHistory.Click
        OpenChild(frmUserHistory)
    End Sub
    ''' <summary>
    ''' The last sync time is fetched on every toggle, including when the bar is being hidden.
    ''' </summary>
    Private Async Sub ToggleSyncStatus(sender As Object, e As EventArgs)
        Dim checker As New AzureDataSyncChecker()
        ' This fetch has no Try block, unlike the one in the timer handler.
        Dim lastSync As String = Await checker.GetLastSyncTimeAsync()
        TSSlblSync.Text = "Azure " & lastSync.ToString()
        ' When this call is made the strip is still hidden, so the tick refreshes the badge and
        ' skips its own sync fetch; the label already holds the value fetched just above.
        If Not StatusStrip1.Visible Then
            ' Runs the timer handler once before showing, so the bar appears with fresh values.
            Timer1_Tick(sender, e)
            StatusStrip1.Visible = True
        Else
            ' Once the strip is hidden, later ticks stop fetching the sync time and only refresh
            ' the badge.
            StatusStrip1.Visible = False
        End If
    End Sub
End Class
