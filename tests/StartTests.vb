<Collection("StandIns")>
Public Class StartTests
    Private ReadOnly standIns As StandIns

    Public Sub New(s As StandIns)
        standIns = s
    End Sub

    <Fact>
    Public Sub MainWindowMenuOpensEveryScreen()
        Using watch As New DialogWatch(), main = TelroTro.My.MyProject.Forms.frmMain
            main.Show()
            Assert.True(main.IsMdiContainer)
            Dim items = main.MainMenuStrip.Items.Cast(Of ToolStripMenuItem)().
                SelectMany(Function(top) top.DropDownItems.Cast(Of ToolStripMenuItem)()).
                Where(Function(i) i.Name <> "mnuSyncStatus").ToList()
            For Each item In items
                item.PerformClick()
                Application.DoEvents()
            Next
            Assert.Equal(items.Count, main.MdiChildren.Length)
            Assert.Empty(watch.Messages)
            For Each child In main.MdiChildren
                child.Close()
            Next
        End Using
    End Sub

    <Fact>
    Public Sub SyncToggleShowsTheLastSyncTimeInCentralTime()
        Using main = TelroTro.My.MyProject.Forms.frmMain
            main.Show()
            main.mnuSyncStatus.PerformClick()
            Dim deadline = Now.AddSeconds(20)
            Do While Not main.StatusStrip1.Visible AndAlso Now < deadline
                Threading.Thread.Sleep(50)
                Application.DoEvents()
            Loop
            Assert.True(main.StatusStrip1.Visible)
            Dim shown = Date.Parse(main.TSSlblSync.Text.Substring("Azure ".Length))
            Dim central = TimeZoneInfo.ConvertTimeFromUtc(Date.UtcNow, TimeZoneInfo.FindSystemTimeZoneById("America/Chicago"))
            Assert.InRange((central - shown).TotalMinutes, -1, 30)
        End Using
    End Sub

    <Fact>
    Public Sub SyncToggleAfterAFailedSignInRaisesTheServiceErrorAndShowsNoTime()
        ' The inventory stand-in has no token endpoint: the sign-in answers 404, the code goes on
        ' with an empty token, and the sync read's 401 is raised to the window's thread.
        Dim settings = TelroTro.My.Settings.Default
        Dim login = settings.SyncLoginUrl
        settings("SyncLoginUrl") = $"http://127.0.0.1:{standIns.Ports("INVENTORY_PORT")}"
        Dim previous = Threading.SynchronizationContext.Current
        Dim context As New PostedWork()
        Using main = TelroTro.My.MyProject.Forms.frmMain
            main.Show()
            Dim label = main.TSSlblSync.Text
            Threading.SynchronizationContext.SetSynchronizationContext(context)
            Try
                main.mnuSyncStatus.PerformClick()
                Assert.True(WaitFor(AddressOf context.RunPosted))
            Finally
                Threading.SynchronizationContext.SetSynchronizationContext(previous)
                settings("SyncLoginUrl") = login
            End Try
            Assert.IsType(Of Net.Http.HttpRequestException)(context.Thrown)
            Assert.Contains("401", context.Thrown.Message)
            Assert.False(main.StatusStrip1.Visible)
            Assert.Equal(label, main.TSSlblSync.Text)
        End Using
    End Sub

    ''' <summary>
    ''' Runs what an Async Sub posts back on the test thread and keeps what it throws, as WinForms on
    ''' .NET Framework raises it to Application.ThreadException (Mono's context drops it).
    ''' </summary>
    Private Class PostedWork
        Inherits Threading.SynchronizationContext
        Private ReadOnly queue As New Concurrent.ConcurrentQueue(Of Action)
        Public Thrown As Exception

        Public Overrides Sub Post(d As Threading.SendOrPostCallback, state As Object)
            queue.Enqueue(Sub() d(state))
        End Sub

        ''' <summary>Runs the work posted so far; True once some of it has thrown.</summary>
        Public Function RunPosted() As Boolean
            Dim work As Action = Nothing
            While queue.TryDequeue(work)
                Try
                    work()
                Catch ex As Exception
                    Thrown = ex
                End Try
            End While
            Return Thrown IsNot Nothing
        End Function
    End Class
End Class
