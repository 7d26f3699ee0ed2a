Imports System.IO
Imports System.Reflection

''' <summary>Receiving (frmInboundSub) through the form's own handlers, against the stand-ins.</summary>
<Collection("StandIns")>
Public Class InboundTests
    Private ReadOnly S As StandIns

    Public Sub New(s As StandIns)
        Me.S = s
        ' Pumped, not waited: the load's continuations may need this thread's message loop.
        Dim load = InboundDataCache.LoadInboundDataAsync()
        WaitFor(Function() load.IsCompleted)
    End Sub

    ''' <summary>Opens receipt pro (0 = new) the way frmInbound does.</summary>
    Private Shared Function Open(pro As Integer) As frmInboundSub
        ProNumber = pro
        Dim f As New frmInboundSub()
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Private Shared Function NewReceipt(owner As String) As frmInboundSub
        Dim f = Open(0)
        f.cmbOwner.Text = owner
        f.txtPoNo.Text = "PO-7"
        f.cmbTemp.Text = "FROZEN"
        f.btnSave.PerformClick()
        Return f
    End Function

    <Fact>
    Public Sub NewReceipt_IsSavedInWork_AndLoadsBack()
        Dim f = NewReceipt("INB1")
        Dim pro = CInt(f.txtInboudNo.Text)
        Assert.True(pro > 0)
        Assert.Equal("In-Work", f.lblStatus.Text)
        Dim g = Open(pro)
        Assert.Equal("INB1", g.cmbOwner.Text)
        Assert.Equal("PO-7", g.txtPoNo.Text)
        Assert.Equal("In-Work", g.lblStatus.Text)
        Assert.Equal("Save", g.btnSave.Text)
    End Sub

    <Fact>
    Public Sub SavedReceipt_IsReserved_ThenClaimedThroughUpdateInboundStatus()
        Dim f = NewReceipt("INB2")
        f.btnSave.PerformClick()
        Assert.Equal("Reserved", f.lblStatus.Text)
        Assert.Equal("Edit", f.btnSave.Text)
        f.btnSave.PerformClick()
        Assert.Equal("In-Work", f.lblStatus.Text)
        Assert.Equal("In-Work", S.Scalar("SELECT Status FROM Inbound WHERE Pronumber = @p0", CInt(f.txtInboudNo.Text)))
    End Sub

    <Fact>
    Public Sub Pallets_AddedWithAndWithoutLabel_BecomeInventoryOfTheReceipt()
        S.Scalar("INSERT INTO LOT (LOT_Code, JobID) VALUES ('SEED', 5)")
        S.Scalar("INSERT INTO TSProduct (Owner, Item_Num, Description, Aisle, Bay, Rack) VALUES ('INB3', 'ITEM1', 'W', 'F1', '2', 'A')")
        S.Scalar("INSERT INTO Inventory (LOT_No, LOT_Ext, Item_Code, Qty, Receive_ID, Pallets) VALUES ('LBL9', '00', 'X1', 5, 0, 1)")
        Dim f = NewReceipt("INB3")
        Dim pro = CInt(f.txtInboudNo.Text)
        f.btnNoPAdd.PerformClick()
        f.txt_Lot.Text = "L100" : f.txt_Code.Text = "ITEM1" : f.txt_PName.Text = "Widget" : f.txt_UQTY.Text = "40" : f.cmbLocation.Text = "DOCK"
        f.btnAddNoLabel.PerformClick()
        f.txtLotSearch.Text = "LBL9"
        f.btnRefresh.PerformClick()
        f.DataGridView2.SelectAll()
        f.btnAdd.PerformClick()
        Assert.Equal(2, f.DataGridView1.Rows.Count)
        Assert.Equal(2, CInt(S.Scalar("SELECT COUNT(*) FROM Inventory WHERE Receive_ID = @p0 AND Building = 'FZ'", pro)))
        Assert.Equal("L100-00", S.Scalar("SELECT Barcode FROM Inventory WHERE Receive_ID = @p0 AND LOT_No = 'L100'", pro))
    End Sub

    <Fact>
    Public Sub Post_UploadsTheReceivingDetailPdf()
        Dim f = NewReceipt("INB4")
        Dim pro = f.txtInboudNo.Text
        Dim post = CType(Run(f, "PostInboundProcessAsync"), Task)
        WaitFor(Function() post.IsCompleted)
        Assert.Equal("", f.GetType().GetField("return_error", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
        Dim blobs = Task.Run(Function() AzureBlobHelper.ListFilesAsync($"INB4/{Now:yyyy}/Inbound/{pro}/")).Result
        Assert.Equal($"INB4/{Now:yyyy}/Inbound/{pro}/ReceivingDetail_INB4_{Now:yyyyMMdd}_PO-7_{pro}.pdf", Assert.Single(blobs))
    End Sub

    <Fact>
    Public Sub DroppedFile_IsUploadedAndListed()
        Dim f As New frmInboundSub()
        f.cmbOwner.Text = "INB5"
        f.txtInboudNo.Text = "905"
        Dim file = Path.Combine(Path.GetTempPath(), "photo_L5.png")
        Using b As New System.Drawing.Bitmap(4, 4)
            b.Save(file)
        End Using
        Dim data As New DataObject(DataFormats.FileDrop, New String() {file})
        Run(f, "Attachments_DragDrop", f, New DragEventArgs(data, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
        WaitFor(Function() f.lblFileCount.Text = "1 Files")
        Assert.Equal("1 Files", f.lblFileCount.Text)
        Assert.Equal("photo_L5.png", f.lstAttachments.Items(0).ToString())
        Assert.Equal("photo_L5.png", f.lvAttachments.Items(0).Text)
    End Sub

    <Fact>
    Public Sub ContainerNumber_NeedsIso6346CheckDigit()
        Dim f As New frmInboundSub()
        Assert.True(CBool(Run(f, "IsBICContainer", "CSQU 305438-3")))
        Assert.False(CBool(Run(f, "IsBICContainer", "CSQU3054384")))
        Assert.False(CBool(Run(f, "IsBICContainer", "TRUCK12")))
    End Sub

    <Fact>
    Public Sub SimulatorDrop_SplitsPalletsInACopyOfTheWorkbook_WithoutWritingTheDatabase()
        S.Scalar("INSERT INTO TSCustomer (CCode, Lot_Code) VALUES ('TNT', 'SM')")
        S.Scalar("INSERT INTO Inbound_ChkList (Pronumber, Lot_No, Item_Code) VALUES (1, 'SM0041', '1')")
        Dim dir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "sim_I16")).FullName
        Dim book = Path.Combine(dir, "PO 5512.xlsx")
        Using wb As New ClosedXML.Excel.XLWorkbook()
            Dim ws = wb.AddWorksheet("PO")
            ws.Cell(1, 1).Value = "Temp" : ws.Cell(1, 2).Value = "4"
            Dim headers = {"Item", "Lot", "Name", "", "", "", "", "ED/PD", "Expected", "Tier", "Height", "CPS", "Skid", "Qty Received"}
            For c = 1 To headers.Length
                If headers(c - 1) <> "" Then ws.Cell(4, c).Value = headers(c - 1)
            Next
            ws.Cell(5, 1).Value = "1001" : ws.Cell(5, 3).Value = "Peas"
            ws.Cell(5, 9).Value = "130" : ws.Cell(5, 10).Value = "10" : ws.Cell(5, 11).Value = "5"
            ws.Cell(6, 1).Value = "TOTAL"
            wb.SaveAs(book)
        End Using
        Dim inbound = S.Scalar("SELECT COUNT(*) FROM Inbound")
        Using watch As New DialogWatch(), f As New frmInboundSimulator()
            f.Show()
            Dim data As New DataObject(DataFormats.FileDrop, New String() {book})
            Run(f, "frmInboundSimulator_DragDrop", f, New DragEventArgs(data, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
            Assert.Empty(watch.Messages)
            Dim header = CType(f.dgvInbound.DataSource, DataTable).Rows(0)
            Assert.Equal({"900001 (Simulated)", "TNT", "5512", "4", "+4.0 C"}, header.ItemArray.Take(6).Where(Function(v, i) i <> 3).Select(Function(v) v.ToString()))
            Dim line = CType(f.dgvCheckList.DataSource, DataTable).Rows(0)
            Assert.Equal({"SM0042", "130", "10x5"}, {line("Simulated_Lot").ToString(), line("Qty_Expected").ToString(), line("TiHi").ToString()})
            Using wb As New ClosedXML.Excel.XLWorkbook(header("Local_SimPath").ToString())
                Dim ws = wb.Worksheet(1)
                ' Two full pallets of 10 x 5, then a pallet holding the remaining 30, then the totals.
                Assert.Equal({"SM0042", "50", "2", "100"}, {2, 12, 13, 14}.Select(Function(c) ws.Cell(5, c).GetString()))
                Assert.Equal({"30", "1", "30"}, {12, 13, 14}.Select(Function(c) ws.Cell(6, c).GetString()))
                Assert.Equal({"130", "130"}, {9, 14}.Select(Function(c) ws.Cell(7, c).GetString()))
                Assert.Equal({"Height", "Tier"}, {10, 11}.Select(Function(c) ws.Cell(4, c).GetString()))
            End Using
        End Using
        Assert.Equal(inbound, S.Scalar("SELECT COUNT(*) FROM Inbound"))
    End Sub
End Class
