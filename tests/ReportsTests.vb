Imports System.IO
Imports System.Net

''' <summary>Reports, PDF export, e-mail and the Excel export through the program's forms and the stand-ins.</summary>
<Collection("StandIns")>
Public Class ReportsTests
    Private ReadOnly S As StandIns

    Public Sub New(s As StandIns)
        Me.S = s
    End Sub

    <Fact>
    Public Sub Print_ExportsPdfOfTheReportAndParameter()
        CR_Name = "\Report\TSInboundN.rpt" : CR_Param = 4321
        Dim pdf = Path.Combine(S.DataDir, "notice.pdf")
        Using watch As New DialogWatch(), f As New frmPrint()
            f.Show()
            Application.DoEvents()
            f.ExportToPDF(pdf)
            Assert.Empty(watch.Messages)
        End Using
        Dim text = File.ReadAllText(pdf)
        Assert.StartsWith("%PDF", text)
        Assert.Contains("Report: TSInboundN.rpt", text)
        Assert.Contains("ShippingID = 4321", text)
    End Sub

    <Fact>
    Public Sub Email_SendReachesSmtp4devWithAttachment()
        Dim att = Path.Combine(S.DataDir, "order-77.pdf")
        File.WriteAllText(att, "%PDF-1.4 order")
        Using watch As New DialogWatch(), f As New frmEmail()
            f.Show()
            f.SetEmailData("customer@example.com", "Order 77", "Hello" & vbLf & "Team", New List(Of String) From {att})
            f.btnSend.PerformClick()
            Assert.EndsWith(": Email Sent Successfully!", Assert.Single(watch.Messages))
        End Using
        Using web As New WebClient()
            Dim api = $"http://127.0.0.1:{S.Ports("SMTP_WEB_PORT")}/api/messages"
            Dim list = web.DownloadString(api)
            Dim id = Text.RegularExpressions.Regex.Match(list, """id"":""([^""]+)""[^}]*""subject"":""Order 77""").Groups(1).Value
            Dim source = web.DownloadString($"{api}/{id}/raw")
            Assert.Contains("order-77.pdf", source)
            Assert.Contains("customer@example.com", source)
        End Using
    End Sub

    <Fact>
    Public Sub PalletTrans_ExcelExportRoundTrips()
        S.Scalar("INSERT INTO Pallet_Trans (Owner, PONumber, Description, Regular, Chep, TDate) VALUES ('RPX', 'XPO1', 'IN', 7, 2, @p0)", Today)
        Dim before = Now.AddSeconds(-1)
        Using watch As New DialogWatch(), f As New frmPallet_Trans()
            f.Show()
            f.cmbOwner.Text = "RPX"
            f.dtpExportFrom.Value = Today : f.dtpExportTo.Value = Today
            f.btnExportExcel.PerformClick()
            Assert.Empty(watch.Messages)
        End Using
        Dim book = New DirectoryInfo(Path.GetTempPath()).GetFiles("Book*.xlsx").Where(Function(x) x.LastWriteTime >= before).OrderBy(Function(x) x.LastWriteTime).Last()
        Using wb As New ClosedXML.Excel.XLWorkbook(book.FullName)
            Dim ws = wb.Worksheet(1)
            Assert.Equal("PONumber", ws.Cell(1, 5).GetString())
            Assert.Equal({"RPX", "XPO1"}, {ws.Cell(2, 4).GetString(), ws.Cell(2, 5).GetString()})
            Assert.Equal(7.0, ws.Cell(2, 7).GetDouble())
        End Using
    End Sub

    <Fact>
    Public Sub Report_ShowsTheNamedReport()
        Report_Name = "Loc_Change"
        Using f As New frmReport()
            f.Show()
            Assert.Contains("Report: Loc_Change.rpt", f.CrystalReportViewer1.Controls(0).Text)
        End Using
    End Sub

    <Fact>
    Public Sub Print_EmailsTheExportedPdfToTheOwner_AndPrints()
        S.Scalar("INSERT INTO TSCustomer (CCode, CType, CName, Email, Email_Out) VALUES ('RPM', 'O', 'Mail Owner', 'in@rpm.example', 'out@rpm.example')")
        CR_Name = "\Report\TSInboundN.rpt" : CR_Param = 5150
        pdfFile = "C:\TelroTro\PDF\N5150.pdf" : EmailCustomer = "RPM"
        Dim pdf = Path.Combine(S.DataDir, "N5150-mail.pdf")
        Using f As New frmPrint()
            f.Show()
            Application.DoEvents()
            f.PDFEMAILToolStripMenuItem.PerformClick()
            Raise(f.cmbOwner, "Leave", EventArgs.Empty)
            Assert.Equal("out@rpm.example", f.txtTo.Text)
            Using Answer(pdf)
                f.btnSend.PerformClick()
            End Using
            Assert.True(f.IsDisposed, f.lblstatus.Text)
        End Using
        Assert.Contains("ShippingID = 5150", File.ReadAllText(pdf))
        Using web As New WebClient()
            Dim api = $"http://127.0.0.1:{S.Ports("SMTP_WEB_PORT")}/api/messages"
            Dim id = Text.RegularExpressions.Regex.Match(web.DownloadString(api), """id"":""([^""]+)""[^}]*""subject"":""N5150.pdf""").Groups(1).Value
            Dim mail = MimeKit.MimeMessage.Load(New MemoryStream(web.DownloadData($"{api}/{id}/raw")))
            Assert.Equal("out@rpm.example", mail.To.Mailboxes.Single().Address)
            Dim part = CType(mail.Attachments.Single(), MimeKit.MimePart)
            Assert.Equal("N5150-mail.pdf", part.FileName)
            Using body As New MemoryStream()
                part.Content.DecodeTo(body)
                Assert.Equal(File.ReadAllBytes(pdf), body.ToArray())
            End Using
        End Using

        Dim before = Now.AddSeconds(-1)
        Using watch As New DialogWatch(), f As New frmPrint()
            f.Show()
            Application.DoEvents()
            f.PRINTToolStripMenuItem.PerformClick()
            Assert.True(f.IsDisposed, String.Join(";", watch.Messages))
        End Using
        Dim printed = New DirectoryInfo(Path.GetTempPath()).GetFiles("TSInboundN_print_*.pdf").Where(Function(x) x.LastWriteTime >= before).
            Select(Function(x) File.ReadAllText(x.FullName)).Single(Function(t) t.Contains("ShippingID = 5150"))
        Assert.Contains("Printed: 1 copies, duplex Simplex", printed)
    End Sub
End Class
