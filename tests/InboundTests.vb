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
End Class
