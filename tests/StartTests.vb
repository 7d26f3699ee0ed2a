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
End Class
