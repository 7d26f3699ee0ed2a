Imports System.IO

''' <summary>Cloud storage screens and bug reports (AzureBlobHelper, frmAzureStorageManager, frmStorageAnalysis,
''' frmStorageCleanup, frmBugReport, frmBugReportAdmin) against Azurite and the SQL stand-in.</summary>
<Collection("StandIns")>
Public Class CloudTests
    Private ReadOnly S As StandIns

    Public Sub New(s As StandIns)
        Me.S = s
    End Sub

    Private Shared Function Sync(Of T)(work As Func(Of Task(Of T))) As T
        Return Task.Run(work).Result
    End Function

    <Fact>
    Public Sub StorageManager_BrowsesAndRenamesDownloadsDeletes()
        Upload("C1/a/x.txt", "hello")
        Using f As New frmAzureStorageManager()
            f.Show()
            WaitFor(Function() f.lblUsage.Text.Contains("/ 10 GB"))
            Dim c1 = f.tvFolders.Nodes(0).Nodes.Cast(Of TreeNode)().Single(Function(n) n.Text = "C1/")
            Assert.Equal("C1/a/", c1.Nodes(0).Text)
            f.tvFolders.SelectedNode = c1.Nodes(0)
            WaitFor(Function() f.lvFiles.Items.Count > 0)
            Assert.Equal("x.txt", f.lvFiles.Items(0).Text)
        End Using
        Assert.True(Sync(Function() AzureBlobStorage.RenameFileEx("C1/a/x.txt", "C1/b/y.txt")))
        Assert.Equal({"C1/b/y.txt"}, Sync(Function() AzureBlobHelper.ListBlobsAsync("C1/")))
        Dim local = Path.GetTempFileName()
        Assert.True(Sync(Function() AzureBlobStorage.DownloadFileAsync("C1/b/y.txt", local)))
        Assert.Equal("hello", File.ReadAllText(local))
        Assert.True(Sync(Function() AzureBlobStorage.DeleteFileAsync("C1/b/y.txt")))
        Assert.Empty(Sync(Function() AzureBlobHelper.ListBlobsAsync("C1/")))
    End Sub

    <Fact>
    Public Sub StorageAnalysis_TotalsFolders_AndRecompressesJpegs_LeavingOtherImages()
        Upload("C2/img/p.png")
        Upload("C2/t.txt", "12345")
        Dim jpg = Path.GetTempFileName()
        Using b As New System.Drawing.Bitmap(120, 80)
            b.Save(jpg, System.Drawing.Imaging.ImageFormat.Jpeg)
        End Using
        Task.Run(Function() AzureBlobHelper.UploadFileAsync(jpg, "C2/img/q.jpg")).Wait()
        Dim download = Function(blob As String)
                           Dim local = Path.GetTempFileName()
                           Sync(Function() AzureBlobHelper.DownloadFileAsync(blob, local))
                           Return File.ReadAllBytes(local)
                       End Function
        Dim png = download("C2/img/p.png")
        Using f As New frmStorageAnalysis(), w As New DialogWatch()
            f.Show()
            WaitFor(Function() f.lblStatus.Text.StartsWith("Analysis Complete"))
            Dim row = Function(p As String) f.lvAnalysis.Items.Cast(Of ListViewItem)().Single(Function(i) i.Text = p)
            Dim size = Function(p As String) CType(row(p).Tag, AzureBlobHelper.StorageItemAnalysis).SizeBytes
            Assert.Equal("3 items", row("C2/").SubItems(2).Text)
            Assert.Equal(Helper.FormatBytes(size("C2/img/p.png") + size("C2/img/q.jpg") + 5), row("C2/").SubItems(1).Text)
            row("C2/img/p.png").Selected = True
            row("C2/img/q.jpg").Selected = True
            f.btnCompress50.PerformClick()
            WaitFor(Function() f.lblStatus.Text.StartsWith("Analysis Complete"))
            Assert.Empty(w.Messages)
        End Using
        Assert.Equal(png, download("C2/img/p.png"))
        Dim recompressed = download("C2/img/q.jpg")
        Assert.Equal({&HFF, &HD8}, recompressed.Take(2).Select(Function(b) CInt(b)))
        Assert.NotEqual(File.ReadAllBytes(jpg), recompressed)
    End Sub

    <Fact>
    Public Sub StorageCleanup_FindsOlderFiles_AndDeletesTickedWithBackup()
        Upload("C3/old.txt", "old")
        Upload("C4/old.txt", "old too")
        Using f As New frmStorageCleanup(), yes = Answer()
            f.Show()
            f.dtpCutoff.Value = Now.AddDays(-1)
            f.btnSearch.PerformClick()
            WaitFor(Function() f.lblStatus.Text.StartsWith("Ready"))
            Assert.Equal("Ready (no junk found)", f.lblStatus.Text)
            f.dtpCutoff.Value = Now.AddDays(2)
            f.btnSearch.PerformClick()
            WaitFor(Function() f.lblStatus.Text = "Ready" AndAlso f.lvFiles.Items.Count > 0)
            ' Two ticked files of one name: each keeps its own backup.
            For Each item In f.lvFiles.Items.Cast(Of ListViewItem)().Where(Function(i) i.SubItems(1).Text.EndsWith("/old.txt"))
                item.Checked = True
            Next
            f.chkBackup.Checked = True
            f.btnDelete.PerformClick()
            WaitFor(Function() f.lblStatus.Text.StartsWith("Ready") AndAlso f.btnSearch.Enabled AndAlso
                        Not Sync(Function() AzureBlobHelper.BlobExistsAsync("C4/old.txt")))
        End Using
        Assert.False(Sync(Function() AzureBlobHelper.BlobExistsAsync("C3/old.txt")))
        Dim backup = Directory.GetDirectories("C:/Backups", "Delete_*").Max()
        Assert.Equal({"old", "old too"}, Directory.GetFiles(backup).Select(Function(b) File.ReadAllText(b)).OrderBy(Function(t) t))
    End Sub

    <Fact>
    Public Sub BugReport_UploadsTheScreenshot_AndWritesTheRow()
        Using w As New DialogWatch(), f As New frmBugReport()
            f.Show()
            f.txtMessage.Text = "cloud test report"
            f.pbScreenshot.Image = New System.Drawing.Bitmap(60, 40)
            f.btnSubmit.PerformClick()
            WaitFor(Function() f.IsDisposed)
            Assert.True(f.IsDisposed, String.Join(";", w.Messages))
        End Using
        Dim blob = CStr(S.Scalar("SELECT ImagePath FROM BugReports WHERE Message = @p0 AND Status = 'New'", "cloud test report"))
        Assert.StartsWith("BugReports/", blob)
        Assert.True(Sync(Function() AzureBlobHelper.BlobExistsAsync(blob)))
    End Sub

    <Fact>
    Public Sub BugReportAdmin_ShowsTheScreenshot_SavesStatus_AndRefreshesTheBadge()
        Upload("BugReports/admin.png")
        S.Scalar("INSERT INTO BugReports (ReportUser, Message, ImagePath, Status) VALUES ('u', 'admin test', 'BugReports/admin.png', 'New')")
        Dim id = CInt(S.Scalar("SELECT ReportID FROM BugReports WHERE Message = 'admin test'"))
        Using w As New DialogWatch(), main As New frmMain()
            main.Show()
            main.mnuBugReportAdmin.PerformClick()
            Dim f = main.MdiChildren.OfType(Of frmBugReportAdmin)().Single()
            Dim row = f.dgvReports.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CInt(r.Cells("ReportID").Value) = id)
            If f.dgvReports.CurrentRow.Index <> row.Index Then f.dgvReports.CurrentCell = row.Cells("ReportID")
            WaitFor(Function() f.pbScreenshot.Image IsNot Nothing AndAlso f.pbScreenshot.Image.Width = 120)
            Assert.Equal(120, f.pbScreenshot.Image.Width)
            f.cmbStatus.Text = "Solved"
            f.txtNotes.Text = "fixed"
            f.btnSave.PerformClick()
            Assert.Equal("fixed", S.Scalar("SELECT AdminNotes FROM BugReports WHERE ReportID = @p0 AND Status = 'Solved'", id))
            Dim n = CInt(S.Scalar("SELECT COUNT(*) FROM BugReports WHERE Status = 'New'"))
            Assert.Equal(If(n > 0, $"Bug Reports ({n})", "Bug Reports"), main.mnuBugReportAdmin.Text)
        End Using
    End Sub

    <Fact>
    Public Sub StorageManager_UploadsMovesAndDeletesThroughItsButtons()
        Upload("MgrA/seed.txt", "seed")
        Dim local = Path.Combine(Path.GetTempPath(), "c1-up.txt")
        File.WriteAllText(local, "up")
        Using f As New frmAzureStorageManager()
            f.Show()
            WaitFor(Function() f.lblUsage.Text.Contains("/ 10 GB"))
            f.tvFolders.SelectedNode = f.tvFolders.Nodes(0).Nodes.Cast(Of TreeNode)().Single(Function(n) n.Text = "MgrA/")
            WaitFor(Function() f.lvFiles.Items.Count = 1)
            Using Answer(local)
                f.btnUpload.PerformClick()
                WaitFor(Function() f.lvFiles.Items.Count = 2)
            End Using
            Dim files = Function() Sync(Function() AzureBlobHelper.ListBlobsAsync("Mgr"))
            Assert.Equal({"MgrA/c1-up.txt", "MgrA/seed.txt"}, files())
            ' A file moved to the folder it is in stays.
            f.lvFiles.Items.Cast(Of ListViewItem)().Single(Function(i) i.Text = "seed.txt").Selected = True
            Using Answer("MgrA")
                f.btnMove.PerformClick()
                WaitFor(Function() f.tssStatus.Text = "2 items")
            End Using
            Assert.Equal({"MgrA/c1-up.txt", "MgrA/seed.txt"}, files())
            f.lvFiles.Items.Cast(Of ListViewItem)().Single(Function(i) i.Text = "c1-up.txt").Selected = True
            Using Answer("MgrB")
                f.btnMove.PerformClick()
                WaitFor(Function() f.lvFiles.Items.Count = 1)
            End Using
            Assert.Equal({"MgrA/seed.txt", "MgrB/c1-up.txt"}, files())
            f.lvFiles.Items(0).Checked = True
            Using Answer()
                f.btnDelete.PerformClick()
                WaitFor(Function() f.lvFiles.Items.Count = 0)
            End Using
            Assert.Equal({"MgrB/c1-up.txt"}, files())
        End Using
        Dim back = Path.GetTempFileName()
        Sync(Function() AzureBlobHelper.DownloadFileAsync("MgrB/c1-up.txt", back))
        Assert.Equal("up", File.ReadAllText(back))
    End Sub

    <Fact>
    Public Sub StorageAnalysis_DeletesTheSelectedFile()
        Upload("C2d/gone.txt", "x")
        Using f As New frmStorageAnalysis(), yes = Answer()
            f.Show()
            WaitFor(Function() f.lblStatus.Text.StartsWith("Analysis Complete"))
            f.lvAnalysis.Items.Cast(Of ListViewItem)().Single(Function(i) i.Text = "C2d/gone.txt").Selected = True
            f.btnDelete.PerformClick()
            WaitFor(Function() f.lblStatus.Text.StartsWith("Analysis Complete") AndAlso Not f.lvAnalysis.Items.Cast(Of ListViewItem)().Any(Function(i) i.Text.StartsWith("C2d/")))
            Assert.DoesNotContain(f.lvAnalysis.Items.Cast(Of ListViewItem)(), Function(i) i.Text = "C2d/gone.txt")
        End Using
        Assert.False(Sync(Function() AzureBlobHelper.BlobExistsAsync("C2d/gone.txt")))
    End Sub

    <Fact>
    Public Sub StorageCleanup_DownloadsTheTickedFiles()
        Upload("C3d/keep.txt", "kept")
        Dim dir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "c3-" & Guid.NewGuid().ToString("N")))
        Using f As New frmStorageCleanup(), ok = Answer()
            f.Show()
            f.dtpCutoff.Value = Now.AddDays(2)
            f.btnSearch.PerformClick()
            WaitFor(Function() f.lblStatus.Text = "Ready" AndAlso f.lvFiles.Items.Count > 0)
            f.lvFiles.Items.Cast(Of ListViewItem)().Single(Function(i) i.SubItems(1).Text = "C3d/keep.txt").Checked = True
            f.FolderBrowserDialog1.SelectedPath = dir.FullName
            f.btnDownload.PerformClick()
            WaitFor(Function() f.btnSearch.Enabled)
        End Using
        Dim saved = dir.GetDirectories("ManualDownload_*").Single().GetFiles().Single()
        Assert.Equal({"keep.txt", "kept"}, {saved.Name, File.ReadAllText(saved.FullName)})
        Assert.True(Sync(Function() AzureBlobHelper.BlobExistsAsync("C3d/keep.txt")))
    End Sub
End Class
