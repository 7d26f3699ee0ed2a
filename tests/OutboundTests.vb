Imports System.IO
Imports System.Reflection

''' <summary>Shipping (frmOutbound, frmOutboundSub, frmEOrder) through the forms' own handlers, against the stand-ins.</summary>
<Collection("StandIns")>
Public Class OutboundTests
    Private ReadOnly S As StandIns

    Public Sub New(s As StandIns)
        Me.S = s
    End Sub

    Private Shared Sub WaitFor(cond As Func(Of Boolean))
        Assert.True(TestUtil.WaitFor(cond))
    End Sub

    ''' <summary>Opens order pro (0 = new) as frmOutbound does; the load ends by adding the e-mail item to the print menu.</summary>
    Private Shared Function Open(pro As Integer) As frmOutboundSub
        ProNumber = pro
        Dim f As New frmOutboundSub()
        f.Show()
        WaitFor(Function() f.ContextMenuStrip1.Items.Count = 8)
        Return f
    End Function

    Private Shared Function NewOrder(owner As String) As frmOutboundSub
        Dim f = Open(0)
        f.cmbOwner.Text = owner
        f.txtPoNo.Text = "PO-9"
        f.txtNofRPallet.Text = "3"
        f.btnSave.PerformClick()
        Return f
    End Function

    ''' <summary>An order with one whole lot of 40 picked through the item search (Panel1).</summary>
    Private Function OrderWithLot(owner As String) As (f As frmOutboundSub, inv As Integer)
        Dim inv = CInt(S.Scalar("INSERT INTO Inventory (LOT_No, LOT_Ext, Item_Code, Item_Name, Qty, Current_Qty, Reserve_Qty, Ship_Qty, Customer_ID, Received_Date) " &
                                "VALUES ('L7', '01', 'IT-1', 'Widget', 40, 40, 0, 0, @p0, GETDATE()); SELECT SCOPE_IDENTITY()", owner))
        Dim f = NewOrder(owner)
        f.btnAddItem.PerformClick()
        f.txtItemcode.Text = "IT-1"
        Raise(f.txtItemcode, "KeyDown", New KeyEventArgs(Keys.Enter))
        Assert.Equal(1, f.DataGridView2.Rows.Count)
        f.DataGridView2.Rows(0).Selected = True
        f.btnAdd.PerformClick()
        Return (f, inv)
    End Function

    <Fact>
    Public Sub NewOrder_IsSaved_AndLoadsBack()
        Dim pro = CInt(NewOrder("OUT1").txtOutboudNo.Text)
        Assert.True(pro > 0)
        Dim g = Open(pro)
        Assert.Equal("OUT1", g.cmbOwner.Text)
        Assert.Equal("PO-9", g.txtPoNo.Text)
        Assert.Equal("3", g.txtNofRPallet.Text)
        Assert.Equal("In-Work", g.lblStatus.Text)
    End Sub

    <Fact>
    Public Sub NewOrderFromTheMainWindow_ListsTheCustomersOfEachType_AndTheTemperatures()
        S.Scalar("INSERT INTO LSTemperature (Temperature) VALUES ('FRZ-15')")
        Using main = TelroTro.My.MyProject.Forms.frmMain
            main.Show()
            ' as a user who opens the order once the start's background loads are done (none, for orders)
            Dim prefetch = GetType(OutboundDataCache).GetField("_loadingTask", BindingFlags.NonPublic Or BindingFlags.Static)
            WaitFor(Function() If(CType(prefetch.GetValue(Nothing), Task)?.IsCompleted, True))
            main.mnuCustomer.PerformClick()
            Dim c = main.MdiChildren.OfType(Of frmCustomer).Single()
            For Each t In {(c.chkOwner, "OWN15"), (c.chkReceiver, "REC15"), (c.chkPayor, "PAY15"), (c.chkCarrier, "CAR15")}
                c.cmbOwner.Text = t.Item2 : c.txtOwnerN.Text = t.Item2
                For Each k In {c.chkOwner, c.chkReceiver, c.chkPayor, c.chkCarrier} : k.Checked = k Is t.Item1 : Next
                c.btnSave.PerformClick()
            Next
            main.mnuOutbound.PerformClick()
            main.MdiChildren.OfType(Of frmOutbound).Single().btnNew.PerformClick()
            Dim f = Application.OpenForms.OfType(Of frmOutboundSub).Last()
            WaitFor(Function() f.ContextMenuStrip1.Items.Count = 8)
            Dim ours = Function(b As ComboBox) b.Items.Cast(Of Object).Select(Function(i) b.GetItemText(i)).Where(Function(x) x.EndsWith("15"))
            Assert.Equal({"OWN15"}, ours(f.cmbOwner))
            Assert.Equal({"REC15"}, ours(f.cmbConsign))
            Assert.Equal({"PAY15"}, ours(f.cmbPayor))
            Assert.Equal({"CAR15"}, ours(f.cmbCarrier))
            Assert.Equal({"FRZ-15"}, ours(f.cmbTemp))
            ' The owner search grid gets one search box however often it paints.
            f.btnOwnerS.PerformClick()
            For i = 1 To 20 : f.DataGridView4.Refresh() : Application.DoEvents() : Next
            Dim box = Assert.Single(f.DataGridView4.Controls.OfType(Of TextBox)())
            box.Text = "OWN15"
            Assert.Equal({"OWN15"}, f.DataGridView4.Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.Cells(0).Value.ToString()))
        End Using
    End Sub

    <Fact>
    Public Sub LotLine_ReservesInventory()
        Dim o = OrderWithLot("OUT2")
        Assert.Equal(40.0, CDbl(S.Scalar("SELECT Reserve_Qty FROM Inventory WHERE ID = @p0", o.inv)))
        Assert.Equal(0.0, CDbl(S.Scalar("SELECT Current_Qty FROM Inventory WHERE ID = @p0", o.inv)))
        Assert.Equal(o.f.txtOutboudNo.Text, S.Scalar("SELECT SShip_ID FROM Inventory WHERE ID = @p0", o.inv).ToString())
        Assert.Equal(1, o.f.DataGridView1.Rows.Count)
    End Sub

    <Fact>
    Public Sub Post_ShipsTheReservedStock()
        Dim o = OrderWithLot("OUT3")
        o.f.btnSave.PerformClick()
        Assert.Equal("Reserved", o.f.lblStatus.Text)
        o.f.btnRPost.PerformClick()
        Assert.Equal("Posted", S.Scalar("SELECT Status FROM Shipping WHERE Pronumber = @p0", CInt(o.f.txtOutboudNo.Text)))
        Assert.Equal(40.0, CDbl(S.Scalar("SELECT Ship_Qty FROM Inventory WHERE ID = @p0", o.inv)))
        Assert.Equal(0.0, CDbl(S.Scalar("SELECT Reserve_Qty FROM Inventory WHERE ID = @p0", o.inv)))
        Assert.Equal("Un_Post", o.f.btnRPost.Text)
    End Sub

    <Fact>
    Public Sub Claim_IsRefusedWhileAnotherUserWorksOnTheOrder()
        Dim f = NewOrder("OUT4")
        f.btnSave.PerformClick()
        Dim pro = CInt(f.txtOutboudNo.Text)
        Dim b = Open(pro)
        Assert.Empty(ClickAs("userA", f.btnSave))
        Assert.Single(ClickAs("userB", b.btnSave))
        Assert.Equal("Reserved", b.lblStatus.Text)
        Assert.Equal("userA", S.Scalar("SELECT Last_Modby FROM Shipping WHERE Pronumber = @p0", pro))
    End Sub

    ''' <summary>Ticks one online order in frmEOrder (in the completed list when asked) and presses Import; returns the shipment made.</summary>
    Private Function ImportEOrder(orderId As Integer, completed As Boolean) As Integer
        Using f As New frmEOrder(), w As New DialogWatch()
            f.Show()
            Dim find = Function(name As String) f.Controls.Find(name, True)(0)
            Dim grid = CType(find("DataGridView1"), DataGridView)
            WaitFor(Function() find("lblStatus").Text.StartsWith("Successfully"))
            If completed Then CType(find("btnCompleted"), Button).PerformClick()
            Dim row = Function() grid.Rows.Cast(Of DataGridViewRow).FirstOrDefault(Function(r) $"{r.Cells("OrderID").Value}" = orderId.ToString())
            WaitFor(Function() row() IsNot Nothing)
            grid.ClearSelection()
            row().Selected = True
            CType(find("btnImport"), Button).PerformClick()
            WaitFor(Function() w.Messages.Count > 0)
            Assert.Equal({"Import Complete."}, w.Messages.Select(Function(m) m.Split({": "}, 2, StringSplitOptions.None).Last()))
        End Using
        Return CInt(S.Scalar("SELECT Pronumber FROM Shipping WHERE Release_Num = @p0", "ONLINE-" & orderId))
    End Function

    <Fact>
    Public Sub EOrderImport_TakesTheLinesFromWhereTheOrderIsActive()
        Dim line = Function(pro As Integer) {"Item_Code", "Lot_Num", "QTY_ORDER"}.Select(Function(c) $"{S.Scalar($"SELECT {c} FROM Ship_Item WHERE Pronumber = @p0", pro)}")
        Dim api = ImportEOrder(1002, False) ' active at the inventory API: its lines come from there
        Assert.Equal("E-Order", S.Scalar("SELECT Status FROM Shipping WHERE Pronumber = @p0", api))
        Assert.Equal({"CT-300", "A77", "5"}, line(api))
        Assert.False(Task.Run(Function() ApiClient.GetOnOrderStatusAsync(1002)).Result)
        ' inactive at the API but active in the local OnOrder copy: its lines come from OnOrder_Item
        S.Scalar("INSERT INTO OnOrder (OrderID, Active) VALUES (1003, 1); INSERT INTO OnOrder_Item (OrderID, QTY, Item_Code, Lot_Num) VALUES (1003, 9, 'LOC-9', 'LL9')")
        Dim local = ImportEOrder(1003, True)
        Assert.Equal({"LOC-9", "LL9", "9"}, line(local))
        Assert.False(CBool(S.Scalar("SELECT Active FROM OnOrder WHERE OrderID = 1003")))
    End Sub

    <Fact>
    Public Sub OrderButton_ShowsThePendingCountFromTheApi()
        Dim count = Task.Run(Function() ApiClient.GetOrderCountAsync()).Result
        Using f As New frmOutbound()
            f.Show()
            WaitFor(Function() f.lblStatus.Text.EndsWith(" pending orders."))
            Assert.EndsWith(count & " pending orders.", f.lblStatus.Text)
            Assert.Equal(If(count > 0, Drawing.Color.Red, Drawing.SystemColors.Control), f.btnEorder.BackColor)
        End Using
    End Sub

    <Fact>
    Public Sub OutboundList_ListsShipments_AndKeepsOneOrderWindow()
        Dim a = CInt(NewOrder("OUT5").txtOutboudNo.Text)
        Dim b = CInt(NewOrder("OUT14").txtOutboudNo.Text)
        Using main = TelroTro.My.MyProject.Forms.frmMain
            main.Show()
            main.mnuOutbound.PerformClick()
            Dim f = main.MdiChildren.OfType(Of frmOutbound).Single()
            Dim rowOf = Function(pro As Integer) f.DataGridView1.Rows.Cast(Of DataGridViewRow).Single(Function(r) CInt(r.Cells(0).Value) = pro)
            Assert.Equal({"OUT5", "PO-9", "In-Work"}, {1, 4, 8}.Select(Function(c) rowOf(a).Cells(c).Value))
            Dim g As frmOutboundSub = Nothing
            For Each pro In {a, b} ' each opened once the one before has loaded
                Raise(f.DataGridView1, "CellDoubleClick", New DataGridViewCellEventArgs(1, rowOf(pro).Index))
                g = Assert.Single(Application.OpenForms.OfType(Of frmOutboundSub))
                WaitFor(Function() g.ContextMenuStrip1.Items.Count = 8)
            Next
            Assert.Equal("OUT14", g.cmbOwner.Text)
            Assert.Equal(b.ToString(), g.txtOutboudNo.Text)
            f.btnNew.PerformClick()
            Dim n = Assert.Single(Application.OpenForms.OfType(Of frmOutboundSub))
            WaitFor(Function() n.ContextMenuStrip1.Items.Count = 8)
            Assert.Equal({"0", "NEW"}, {n.txtOutboudNo.Text, n.lblStatus.Text})
        End Using
    End Sub

    <Fact>
    Public Sub PrevAndNext_SaveTheOrder_AndLoadTheNeighbouringOne()
        Dim a = CInt(NewOrder("OUT11").txtOutboudNo.Text)
        Dim f = NewOrder("OUT12")
        Dim b = CInt(f.txtOutboudNo.Text)
        f.btnPrev.PerformClick()
        WaitFor(Function() f.cmbOwner.Text = "OUT11" AndAlso f.lblStatus.Text = "In-Work")
        Assert.Equal(a.ToString(), f.txtOutboudNo.Text)
        Assert.Equal("Reserved", S.Scalar("SELECT Status FROM Shipping WHERE Pronumber = @p0", b))
        f.btnNext.PerformClick()
        WaitFor(Function() f.cmbOwner.Text = "OUT12" AndAlso f.lblStatus.Text = "Reserved")
        Assert.Equal(b.ToString(), f.txtOutboudNo.Text)
        Assert.Equal("Reserved", S.Scalar("SELECT Status FROM Shipping WHERE Pronumber = @p0", a))
    End Sub

    <Fact>
    Public Sub Lines_OrderOnly_MergeRepick_AndDelete()
        Dim inv = CInt(S.Scalar("INSERT INTO Inventory (LOT_No, LOT_Ext, Item_Code, Item_Name, Qty, Current_Qty, Reserve_Qty, Ship_Qty, Customer_ID, Received_Date) " &
                                "VALUES ('L8', '01', 'IT-2', 'Gadget', 40, 40, 0, 0, 'OUT13', GETDATE()); SELECT SCOPE_IDENTITY()"))
        Dim f = NewOrder("OUT13")
        Dim pro = CInt(f.txtOutboudNo.Text)
        Dim qty = Function(col As String) CDbl(S.Scalar($"SELECT {col} FROM Inventory WHERE ID = @p0", inv))
        f.btnAddItem.PerformClick()
        f.txtItemcode.Text = "IT-2" : f.txtOQty.Text = "5"
        f.btnAddOQty.PerformClick()
        Assert.Equal(5.0, CDbl(S.Scalar("SELECT QTY_ORDER FROM Ship_Item WHERE Pronumber = @p0 AND Inventory_ID = 0", pro)))
        For i = 1 To 2 ' two part picks of 10 from the lot (right click, Panel2)
            Raise(f.txtItemcode, "KeyDown", New KeyEventArgs(Keys.Enter))
            Raise(f.DataGridView2, "CellMouseDown", New DataGridViewCellMouseEventArgs(0, 0, 0, 0, New MouseEventArgs(MouseButtons.Right, 1, 0, 0, 0)))
            f.txtCQty.Text = "10"
            Raise(f.txtCQty, "KeyDown", New KeyEventArgs(Keys.Enter))
        Next
        Assert.Equal(20.0, qty("Reserve_Qty"))
        f.DataGridView1.ClearSelection()
        For Each r In f.DataGridView1.Rows.Cast(Of DataGridViewRow).Where(Function(x) x.Cells(0).Value.ToString() = "L8")
            r.Selected = True
        Next
        f.CMFill.PerformClick()
        Assert.Equal({40.0, 0.0}, {qty("Current_Qty"), qty("Reserve_Qty")})
        Assert.Equal(20.0, CDbl(S.Scalar("SELECT QTY_ORDER FROM Ship_Item WHERE Pronumber = @p0 AND ID = @p1 AND Inventory_ID = 0", pro, CInt(f.lblShipItemID.Text))))
        Assert.Equal(2, CInt(S.Scalar("SELECT COUNT(*) FROM Ship_Item WHERE Pronumber = @p0", pro)))
        Raise(f.txtLotSearch, "KeyDown", New KeyEventArgs(Keys.Enter))
        f.DataGridView2.Rows(0).Selected = True
        f.btnAdd.PerformClick() ' the merged line is picked again
        Assert.Equal(inv, CInt(S.Scalar("SELECT Inventory_ID FROM Ship_Item WHERE Pronumber = @p0 AND QTY_ORDER = 20", pro)))
        Assert.Equal(40.0, qty("Reserve_Qty"))
        For Each r As DataGridViewRow In f.DataGridView1.Rows
            r.Selected = True
        Next
        Using a = Answer()
            f.CMDelete.PerformClick()
        End Using
        Assert.Equal(0, CInt(S.Scalar("SELECT COUNT(*) FROM Ship_Item WHERE Pronumber = @p0", pro)))
        Assert.Equal({40.0, 0.0}, {qty("Current_Qty"), qty("Reserve_Qty")})
    End Sub

    <Fact>
    Public Sub UnPost_ReturnsStockToReserve_AndCancelPostsTheOrderAsCancelled()
        Dim o = OrderWithLot("OUT8")
        o.f.btnSave.PerformClick()
        o.f.btnRPost.PerformClick()
        o.f.btnRPost.PerformClick()
        Assert.Equal("Reserved", S.Scalar("SELECT Status FROM Shipping WHERE Pronumber = @p0", CInt(o.f.txtOutboudNo.Text)))
        Assert.Equal({40.0, 0.0}, {CDbl(S.Scalar("SELECT Reserve_Qty FROM Inventory WHERE ID = @p0", o.inv)), CDbl(S.Scalar("SELECT Ship_Qty FROM Inventory WHERE ID = @p0", o.inv))})
        Assert.Equal({"Reserved", "Post"}, {o.f.lblStatus.Text, o.f.btnRPost.Text})

        Dim c = NewOrder("OUT9")
        Using a = Answer()
            c.chkCancel.Checked = True
        End Using
        Dim pro = CInt(c.txtOutboudNo.Text)
        Assert.Equal("Posted", S.Scalar("SELECT Status FROM Shipping WHERE Pronumber = @p0", pro))
        Assert.Equal("CANCEL", S.Scalar("SELECT PONumber FROM Shipping WHERE Pronumber = @p0", pro))
        Assert.True(CBool(S.Scalar("SELECT IsCancel FROM Shipping WHERE Pronumber = @p0", pro)))
        Assert.Equal("Posted", c.lblStatus.Text)
    End Sub

    <Fact>
    Public Sub PrintMenu_OpensTheShippingAndPickingReportsOfTheOrder()
        Dim f = NewOrder("OUT6")
        Dim pro = CInt(f.txtOutboudNo.Text)
        Dim pdf = Path.Combine(S.DataDir, "out6.pdf")
        Dim check = Sub(item As ToolStripMenuItem, report As String, name As String)
                        Using w As New DialogWatch()
                            item.PerformClick()
                            Dim p = Application.OpenForms.OfType(Of frmPrint).Single()
                            WaitFor(Function() p.btnSend.Enabled)
                            p.ExportToPDF(pdf)
                            p.Close()
                            Assert.Empty(w.Messages)
                        End Using
                        Assert.Equal(name, pdfFile)
                        Assert.Contains("Report: " & report, File.ReadAllText(pdf))
                        Assert.Contains("ShippingID = " & pro, File.ReadAllText(pdf))
                    End Sub
        check(f.OUTBOUNDToolStripMenuItem, "TSOutbound_byEnter.rpt", $"ShippingDetail_OUT6_{f.DTPickerShip.Value:yyyyMMdd}_(PO-9)")
        check(f.PICKINGBYLOTNUMBERToolStripMenuItem, "TSPicking_byLoT.rpt", $"OUT6-#{pro}- TSPicking_byLoT.pdf")
    End Sub

    <Fact>
    Public Sub Attachments_DropRenameDelete_AndEmailTheOrderWithThem()
        S.Scalar("INSERT INTO TSCustomer (CCode, CType, CName, Email, Email_Out, EmailSubject_Out) VALUES ('OUT7', 'O', 'Out Seven', 'a@out7.example', 'ship@out7.example', 'Order {ProNumber}')")
        Dim f = NewOrder("OUT7")
        Dim pro = f.txtOutboudNo.Text
        Dim folder = $"OUT7/{f.DTPickerShip.Value:yyyy}/Outbound/{pro}/"
        Dim files = {"bol.pdf", "b.txt", "c.txt"}.Select(Function(n) Path.Combine(S.DataDir, n)).ToArray()
        Array.ForEach(files, Sub(x) File.WriteAllText(x, "doc"))
        Raise(f.lstAttachments, "DragDrop", New DragEventArgs(New DataObject(DataFormats.FileDrop, files), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
        WaitFor(Function() f.lblAttachmentCount.Text = "Attachments: 3")
        f.lstAttachments.SelectedItem = "b.txt"
        Using a = Answer("memo.txt")
            f.lstAttachments.ContextMenuStrip.Items.Cast(Of ToolStripItem).Single(Function(i) i.Text = "Rename File").PerformClick()
            WaitFor(Function() f.lstAttachments.Items.Contains("memo.txt"))
        End Using
        f.lstAttachments.SelectedItem = "c.txt"
        Using a = Answer()
            f.btnDeleteFile.PerformClick()
            WaitFor(Function() f.lblAttachmentCount.Text = "Attachments: 2")
        End Using
        Assert.Equal({folder & "bol.pdf", folder & "memo.txt"}, Task.Run(Function() AzureBlobHelper.ListBlobsAsync(folder)).Result.OrderBy(Function(x) x))
        f.ContextMenuStrip1.Items.Cast(Of ToolStripItem).Single(Function(i) i.Text = "SEND EMAIL").PerformClick()
        Using m = Application.OpenForms.OfType(Of frmEmail).Single()
            WaitFor(Function() m.lblStatus.Text = "Ready to Send.")
            Assert.Equal({"ship@out7.example", "Order " & pro}, {m.txtTo.Text, m.txtSubject.Text})
            Assert.Equal({"bol.pdf"}, m.lstAttachments.Items.Cast(Of String))
        End Using
    End Sub

    <Fact>
    Public Sub Notes_ASavedNoteGoesIntoTheComments_AndNoteAddOpensTheNoteList()
        S.Scalar("INSERT INTO Note (Type, Note) VALUES ('Outbound', 'Call before delivery O8')")
        Dim f = NewOrder("OUT10")
        f.btnNote.PerformClick()
        Assert.True(f.PanNote.Visible)
        Using w As New DialogWatch(), main = TelroTro.My.MyProject.Forms.frmMain
            main.Show()
            f.btnNoteAdd.PerformClick()
            Assert.Single(main.MdiChildren.OfType(Of frmNote))
        End Using
        Dim row = f.DataGridView3.Rows.Cast(Of DataGridViewRow).Single(Function(r) r.Cells(0).Value.ToString() = "Call before delivery O8")
        Raise(f.DataGridView3, "CellMouseDoubleClick", New DataGridViewCellMouseEventArgs(0, row.Index, 0, 0, New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0)))
        f.btnPHide.PerformClick()
        Assert.False(f.PanNote.Visible)
        f.btnSave.PerformClick()
        Assert.Equal("Call before delivery O8", S.Scalar("SELECT Comments FROM Shipping WHERE Pronumber = @p0", CInt(f.txtOutboudNo.Text)))
    End Sub

    <Fact>
    Public Sub EOrder_ListExportsToExcel_AndCancelRemovesTheOrder()
        Dim before = Now.AddSeconds(-1)
        Using f As New frmEOrder(), a = Answer()
            f.Show()
            Dim grid = CType(f.Controls.Find("DataGridView1", True)(0), DataGridView)
            Dim row1001 = Function() grid.Rows.Cast(Of DataGridViewRow).FirstOrDefault(Function(r) $"{r.Cells("OrderID").Value}" = "1001")
            WaitFor(Function() row1001() IsNot Nothing)
            CType(f.Controls.Find("btnCreateExcel", True)(0), Button).PerformClick()
            Dim book = New DirectoryInfo(Path.GetTempPath()).GetFiles("Book*.xlsx").Where(Function(x) x.LastWriteTime >= before).OrderBy(Function(x) x.LastWriteTime).Last()
            Using wb As New ClosedXML.Excel.XLWorkbook(book.FullName)
                Dim ws = wb.Worksheet(1)
                Dim col = ws.Row(1).CellsUsed().Single(Function(c) c.GetString() = "OrderID").Address.ColumnNumber
                Assert.Contains("1001", ws.Column(col).CellsUsed().Select(Function(c) c.GetString()))
            End Using
            grid.ClearSelection()
            row1001().Selected = True
            CType(f.Controls.Find("btnDelete", True)(0), Button).PerformClick()
            WaitFor(Function() row1001() Is Nothing)
        End Using
        Assert.False(Task.Run(Function() ApiClient.GetOnOrderStatusAsync(1001)).Result)
    End Sub
End Class
