Imports System.IO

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
        Dim pro = CInt(f.txtInboudNo.Text)
        S.Scalar("INSERT INTO Inventory (LOT_No, LOT_Ext, Item_Code, Qty, Receive_ID, Pallets) VALUES ('L21', '00', 'X2', 1, @p0, 1)", pro)
        f.btnSave.PerformClick()
        Assert.Equal("Reserved", f.lblStatus.Text)
        Assert.Equal("Edit", f.btnSave.Text)
        Dim b = Open(pro)
        f.btnSave.PerformClick()
        Assert.Equal("In-Work", f.lblStatus.Text)
        Assert.Equal("In-Work", S.Scalar("SELECT Status FROM Inbound WHERE Pronumber = @p0", pro))
        ' A claim refused while another user works on the receipt writes none of its pallet lines.
        S.Scalar("UPDATE Inventory SET IsCrossD = 1 WHERE Receive_ID = @p0", pro)
        Assert.Single(ClickAs("userB", b.btnSave))
        Assert.True(CBool(S.Scalar("SELECT IsCrossD FROM Inventory WHERE Receive_ID = @p0", pro)))
    End Sub

    <Fact>
    Public Sub Pallets_AddedWithAndWithoutLabel_BecomeInventoryOfTheReceipt()
        S.Scalar("DELETE FROM LOT") ' as on a new database: the first no-label lot starts the job numbers
        S.Scalar("INSERT INTO TSProduct (Owner, Item_Num, Description, Aisle, Bay, Rack) VALUES ('INB3', 'ITEM1', 'W', 'F1', '2', 'A')")
        S.Scalar("INSERT INTO Inventory (LOT_No, LOT_Ext, Item_Code, Qty, Receive_ID, Pallets) VALUES ('LBL9', '00', 'X1', 5, 0, 1)")
        Dim f = NewReceipt("INB3")
        Dim pro = CInt(f.txtInboudNo.Text)
        f.btnNoPAdd.PerformClick()
        f.txt_Lot.Text = "L100" : f.txt_Code.Text = "ITEM1" : f.txt_PName.Text = "Widget" : f.txt_UQTY.Text = "40" : f.cmbLocation.Text = "DOCK"
        f.btnAddNoLabel.PerformClick()
        Assert.Equal({1, 1}, {"Inventory WHERE LOT_No", "LOT WHERE LOT_Code"}.Select(Function(t) CInt(S.Scalar($"SELECT JobID FROM {t} = 'L100'"))))
        f.txtLotSearch.Text = "LBL9"
        f.btnRefresh.PerformClick()
        f.DataGridView2.SelectAll()
        f.btnAdd.PerformClick()
        Assert.Equal(2, f.DataGridView1.Rows.Count)
        Assert.Equal(2, CInt(S.Scalar("SELECT COUNT(*) FROM Inventory WHERE Receive_ID = @p0 AND Building = 'FZ'", pro)))
        Assert.Equal("L100-00", S.Scalar("SELECT Barcode FROM Inventory WHERE Receive_ID = @p0 AND LOT_No = 'L100'", pro))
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
        Raise(f, "DragDrop", New DragEventArgs(data, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
        WaitFor(Function() f.lblFileCount.Text = "1 Files")
        Assert.Equal("1 Files", f.lblFileCount.Text)
        Assert.Equal("photo_L5.png", f.lstAttachments.Items(0).ToString())
        Assert.Equal("photo_L5.png", f.lvAttachments.Items(0).Text)
    End Sub

    <Fact>
    Public Sub ContainerNumber_NeedsIso6346CheckDigit()
        Dim f As New frmInboundSub()
        Dim green = Function(carrierNo As String)
                        f.txtCarrierNo.Text = carrierNo
                        Return f.txtCarrierNo.BackColor = Drawing.Color.LightGreen
                    End Function
        Assert.True(green("CSQU 305438-3"))
        Assert.False(green("CSQU3054384"))
        Assert.False(green("TRUCK12"))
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
            Raise(f, "DragDrop", New DragEventArgs(data, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
            Assert.Empty(watch.Messages)
            Dim header = CType(f.dgvInbound.DataSource, DataTable).Rows(0)
            Assert.Equal({"900001 (Simulated)", "TNT", "5512", "4", "+4.0 C"}, header.ItemArray.Take(6).Where(Function(v, i) i <> 3).Select(Function(v) v.ToString()))
            Dim line = CType(f.dgvCheckList.DataSource, DataTable).Rows(0)
            Assert.Equal({"SM0042", "130", "10x5"}, {line("Simulated_Lot").ToString(), line("Qty_Expected").ToString(), line("TiHi").ToString()})
            Assert.EndsWith("5512_simulated.xlsx", header("Local_SimPath").ToString()) ' the copy keeps the workbook's format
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

    Private Shared Function LeftClick(row As Integer) As DataGridViewCellMouseEventArgs
        Return New DataGridViewCellMouseEventArgs(0, row, 0, 0, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
    End Function

    <Fact>
    Public Sub ReceiptList_KeepsOneReceiptWindow_WhichPostsTheReceivingDetailUnderItsOwnNumberAndOwner()
        Dim a = CInt(NewReceipt("INB11").txtInboudNo.Text)
        Dim b = CInt(NewReceipt("INB4").txtInboudNo.Text)
        Dim folder = $"INB4/{Now:yyyy}/Inbound/{b}/"
        Dim blobs = Function() Task.Run(Function() AzureBlobHelper.ListFilesAsync(folder)).Result
        Using main = TelroTro.My.MyProject.Forms.frmMain
            main.Show()
            main.mnuInbound.PerformClick()
            Dim list = main.MdiChildren.OfType(Of frmInbound).Single()
            Dim rowOf = Function(pro As Integer) list.DataGridView1.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CInt(r.Cells("Pronumber").Value) = pro)
            Assert.Equal({"INB11", "PO-7", "In-Work"}, {"Owner", "Ponumber", "Status"}.Select(Function(c) rowOf(a).Cells(c).Value.ToString()))
            For Each pro In {a, b}
                Raise(list.DataGridView1, "CellDoubleClick", New DataGridViewCellEventArgs(0, rowOf(pro).Index))
            Next
            Dim f = Assert.Single(Application.OpenForms.OfType(Of frmInboundSub)())
            Assert.Equal({b.ToString(), "INB4", "Reserved"}, {f.txtInboudNo.Text, f.cmbOwner.Text, f.lblStatus.Text})
            Using Answer()
                f.btnRPOST.PerformClick()
                WaitFor(Function() blobs().Any())
            End Using
            Assert.Equal(folder & $"ReceivingDetail_INB4_{Now:yyyyMMdd}_PO-7_{b}.pdf", Assert.Single(blobs()))
            Assert.True(CBool(S.Scalar("SELECT Posted FROM Inbound WHERE Pronumber = @p0", b)))
            list.btnNew.PerformClick()
            Dim n = Assert.Single(Application.OpenForms.OfType(Of frmInboundSub)())
            Assert.Equal({"0", "NEW"}, {n.txtInboudNo.Text, n.lblStatus.Text})
        End Using
    End Sub

    <Fact>
    Public Sub NextAndPrev_StepBetweenReceipts_SavingTheOneLeft()
        Dim a = CInt(NewReceipt("INB31").txtInboudNo.Text)
        Dim b = CInt(NewReceipt("INB32").txtInboudNo.Text)
        Dim f = Open(a)
        f.btnNext.PerformClick()
        Assert.Equal({b.ToString(), "INB32", "In-Work"}, {f.txtInboudNo.Text, f.cmbOwner.Text, f.lblStatus.Text})
        f.btnPrev.PerformClick()
        Assert.Equal({a.ToString(), "INB31", "Reserved"}, {f.txtInboudNo.Text, f.cmbOwner.Text, f.lblStatus.Text})
        Assert.Equal("Reserved", S.Scalar("SELECT Status FROM Inbound WHERE Pronumber = @p0", b))
    End Sub

    <Fact>
    Public Sub OwnerSearchGrid_FindsByName_AndFillsTheLookups()
        S.Scalar("INSERT INTO TSCustomer (CCode, CType, CName, Lot_Code) VALUES ('INB51', 'O', 'Fifteen Foods', 'FF')")
        S.Scalar("INSERT INTO TSCustomer (CCode, CType, CName) VALUES ('INB52', 'C', 'Fifteen Freight')")
        Dim f = Open(0)
        ' M4: the lookups are bound from the warmed-up cache.
        Assert.True(InboundDataCache.IsCacheLoaded)
        Assert.Same(InboundDataCache.dtOwner, f.cmbOwner.DataSource)
        f.btnOwnerS.PerformClick()
        Assert.True(f.Panel3.Visible)
        WaitFor(Function() f.DataGridView4.Controls.ContainsKey("txtHeaderSearch")) ' the box the grid's header paints
        f.DataGridView4.Controls("txtHeaderSearch").Text = "Fifteen"
        Assert.Equal("INB51", Assert.Single(f.DataGridView4.Rows.Cast(Of DataGridViewRow)()).Cells(0).Value)
        Raise(f.DataGridView4, "CellMouseDown", LeftClick(0))
        Assert.Equal({"INB51", "Fifteen Foods", "FF"}, {f.cmbOwner.Text, f.txtOwnerN.Text, f.txtLotSearch.Text})
        Assert.False(f.Panel3.Visible)
        f.cmbCarrier.Text = "inb52"
        Raise(f.cmbCarrier, "Leave", EventArgs.Empty)
        Assert.Equal({"INB52", "Fifteen Freight"}, {f.cmbCarrier.Text, f.txtCarrierN.Text})
    End Sub

    <Fact>
    Public Sub PalletLines_EditCrossDockDelete_AndMoveForTheTemperature()
        Dim pro = CInt(NewReceipt("INB6").txtInboudNo.Text)
        Dim q = Function(sql As String) S.Scalar(sql & " FROM Inventory WHERE Receive_ID = @p0", pro)
        For Each lot In {"L61", "L62"}
            S.Scalar("INSERT INTO Inventory (LOT_No, LOT_Ext, Item_Code, Qty, Current_Qty, Receive_ID, Pallets, Building) VALUES (@p0, '00', 'X6', 10, 10, @p1, 1, 'FZ')", lot, pro)
        Next
        Dim f = Open(pro)
        Raise(f.DataGridView1, "CellMouseDown", LeftClick(0))
        f.CMEdit.PerformClick()
        Assert.Equal({"L61", "10"}, {f.txtLotno.Text, f.txtQty.Text})
        f.txtQty.Text = "8" : f.txtComment.Text = "wet"
        f.btnUpdate.PerformClick()
        Assert.Equal("wet", q("SELECT MAX(Comment)"))
        Assert.Equal(18.0, CDbl(q("SELECT SUM(Qty)")))
        f.btnCrossD.PerformClick()
        Assert.Equal(2, CInt(q("SELECT SUM(CAST(IsCrossD AS INT))")))
        f.btnCrossD.PerformClick()
        Assert.Equal(0, CInt(q("SELECT SUM(CAST(IsCrossD AS INT))")))
        f.DataGridView1.ClearSelection()
        f.DataGridView1.Rows(1).Selected = True
        Using Answer()
            f.CMSetCrossD.PerformClick()
            Assert.Equal("L62", S.Scalar("SELECT MIN(LOT_No) FROM Inventory WHERE Receive_ID = @p0 AND IsCrossD = 1", pro))
            f.CMDelete.PerformClick()
        End Using
        Assert.Equal(1, CInt(q("SELECT COUNT(*)")))
        f.cmbTemp.Text = "COOLER"
        f.btnTemprature.PerformClick()
        Assert.Equal("L61|CL", q("SELECT LOT_No + '|' + Building"))
    End Sub

    <Fact>
    Public Sub NoteAdd_OpensFrmNoteInTheMainWindow_AndThePickedNoteIsSavedAsComment()
        Dim pro = CInt(NewReceipt("INB7").txtInboudNo.Text)
        S.Scalar("UPDATE Inbound SET Posted = 1 WHERE Pronumber = @p0", pro)
        Using main = TelroTro.My.MyProject.Forms.frmMain
            main.Show()
            Dim f = Open(pro)
            Assert.Equal("Posted", f.lblStatus.Text)
            f.btnNote.PerformClick()
            f.btnNoteAdd.PerformClick()
            Dim note = main.MdiChildren.OfType(Of frmNote)().Single()
            note.txtNote.Text = "Dented cases INB7"
            note.btnAdd.PerformClick()
            Assert.Equal(1, CInt(S.Scalar("SELECT COUNT(*) FROM Note WHERE Type = 'Inbound' AND Note = 'Dented cases INB7'")))
            f.btnNote.PerformClick()
            Dim row = f.DataGridView3.Rows.Cast(Of DataGridViewRow)().Single(Function(r) r.Cells(0).Value.ToString() = "Dented cases INB7")
            Raise(f.DataGridView3, "CellMouseDoubleClick", LeftClick(row.Index))
            f.btnPHide.PerformClick()
            Assert.False(f.PanNote.Visible)
            f.btnChkList.PerformClick()
            f.btnInstruction.PerformClick()
            Assert.True(f.RTBInstruction.Visible)
            f.RTBInstruction.Text = "Keep at -18"
            f.BtnAddList.PerformClick()
            Assert.False(f.RTBInstruction.Visible)
        End Using
        Assert.Equal("Dented cases INB7|Keep at -18", S.Scalar("SELECT Comments + '|' + Instruction FROM Inbound WHERE Pronumber = @p0", pro))
    End Sub

    <Fact>
    Public Sub CheckList_AddEditPasteSyncDelete_AndPrint()
        S.Scalar("INSERT INTO TSCustomer (CCode, CType, Lot_Code) VALUES ('INB8', 'O', 'KB')")
        S.Scalar("INSERT INTO TSProduct (Owner, Item_Num, Description, TiHi) VALUES ('INB8', 'CK2', 'Crackers', '5x5')")
        S.Scalar("INSERT INTO TSProduct (Owner, Item_Num, Description) VALUES ('INB8', 'CK3', 'Crumbs')") ' no TiHi
        Dim f = NewReceipt("INB8")
        Dim pro = CInt(f.txtInboudNo.Text)
        Dim q = Function(sql As String, lot As String) S.Scalar(sql & " FROM Inbound_ChkList WHERE Pronumber = @p0 AND Lot_No = @p1", pro, lot)
        f.btnChkList.PerformClick()
        f.txtckItemCode.Text = "ck1"
        Raise(f.txtckItemCode, "Leave", EventArgs.Empty)
        f.txtckItemName.Text = "Cheese d'Or" : f.txtckQty.Text = "12" : f.txtTIHI.Text = "4x3"
        f.BtnAddList.PerformClick()
        Assert.Equal("CK1|Cheese d'Or|4x3", q("SELECT Item_Code + '|' + Item_Name + '|' + TiHi", "KB0001"))
        Assert.Equal("Cheese d'Or", S.Scalar("SELECT Description FROM TSProduct WHERE Owner = 'INB8' AND Item_Num = 'CK1'"))
        Assert.Equal(1, CInt(S.Scalar("SELECT COUNT(*) FROM LOT WHERE LOT_Code = 'KB0001' AND Lot_PName = 'Cheese d''Or'")))
        Raise(f.DGVChkList, "CellMouseDown", LeftClick(0))
        f.EDITToolStripMenuItem.PerformClick()
        f.txtckQty.Text = "20"
        f.BtnAddList.PerformClick()
        Assert.Equal(20.0, CDbl(q("SELECT Qty", "KB0001")))
        f.btnNoPAdd.PerformClick() ' a new item first received through the no-label add
        f.txt_Lot.Text = "L800" : f.txt_Code.Text = "CK4" : f.txt_PName.Text = "Zucchini's" : f.txt_UQTY.Text = "30" : f.cmbLocation.Text = "DOCK"
        f.btnAddNoLabel.PerformClick()
        ' Sheet rows: item code first, quantity in the 11th column; a row of ten columns has none.
        Clipboard.SetText("CK2" & New String(CChar(vbTab), 10) & "30" & vbCrLf & "CK4" & New String(CChar(vbTab), 10) & "12" & vbCrLf & "CK2" & New String(CChar(vbTab), 9) & "x")
        Using w As New DialogWatch()
            f.btnPaste.PerformClick()
            Assert.Empty(w.Messages)
        End Using
        Assert.Equal("CK2|5x5", q("SELECT Item_Code + '|' + TiHi", "KB0002"))
        Assert.Equal("Zucchini's", S.Scalar("SELECT Item_Name FROM Inventory WHERE LOT_No = 'L800'"))
        Assert.Equal("CK4|Zucchini's|", q("SELECT Item_Code + '|' + Item_Name + '|' + TiHi", "KB0003"))
        Assert.Equal(30.0, CDbl(q("SELECT Qty", "KB0002")))
        Assert.Equal(0.0, CDbl(q("SELECT Qty", "KB0004")))
        S.Scalar("INSERT INTO Inventory (LOT_No, LOT_Ext, Item_Code, Qty, Receive_ID, Comment) VALUES ('KB0002', '00', 'CK2', 24, @p0, 'crushed')", pro)
        f.SYNCToolStripMenuItem.PerformClick()
        Assert.Equal("crushed", q("SELECT Comment", "KB0002"))
        Assert.Equal(24.0, CDbl(q("SELECT AQty", "KB0002")))
        f.DGVChkList.ClearSelection()
        f.DGVChkList.Rows(1).Selected = True
        Using Answer()
            f.DELETEToolStripMenuItem1.PerformClick()
        End Using
        Assert.Equal(0, CInt(q("SELECT COUNT(*)", "KB0002")))
        Assert.Equal(0, CInt(S.Scalar("SELECT COUNT(*) FROM LOT WHERE LOT_Code = 'KB0002'")))
        Assert.Equal(3, f.DGVChkList.Rows.Count)
        f.txtckItemCode.Text = "ck3"
        Raise(f.txtckItemCode, "Leave", EventArgs.Empty)
        Assert.Equal({"Crumbs", ""}, {f.txtckItemName.Text, f.txtTIHI.Text})
        f.txtckQty.Text = "7"
        f.BtnAddList.PerformClick()
        Assert.Equal("CK3|Crumbs", q("SELECT Item_Code + '|' + Item_Name", "KB0005"))
        f.txtckItemCode.Text = "CK1" : f.txtckLot_No.Text = "KB0001" : f.txtckQty.Text = "5"
        Using Answer()
            f.BtnAddList.PerformClick() ' the same lot again for the same item, answered Yes
        End Using
        Assert.Equal(2, CInt(q("SELECT COUNT(*)", "KB0001")))
        Dim before = Application.OpenForms.OfType(Of frmPrint)().ToList()
        f.CHECKLISTToolStripMenuItem.PerformClick()
        Using p = Application.OpenForms.OfType(Of frmPrint)().Except(before).Single()
            Assert.Equal({"\Report\Inbound_CheckList.rpt", pro.ToString(), $"CheckListINB8_{Now:yyyyMMdd}_(PO-7)"}, {CR_Name, CR_Param, pdfFile})
        End Using
    End Sub

    <Fact>
    Public Sub ReceivingDetail_PrintsPlainAndWithWeights_OnlyWithPallets()
        Dim f = NewReceipt("INB12")
        Dim pro = CInt(f.txtInboudNo.Text)
        Dim before = Application.OpenForms.OfType(Of frmPrint)().ToList()
        Using watch As New DialogWatch()
            f.NEWINBOUNDToolStripMenuItem.PerformClick()
            Assert.Contains("No inventory details found", Assert.Single(watch.Messages))
        End Using
        Assert.Empty(Application.OpenForms.OfType(Of frmPrint)().Except(before))
        S.Scalar("INSERT INTO Inventory (LOT_No, LOT_Ext, Item_Code, Qty, Receive_ID, Pallets) VALUES ('L12', '00', 'X', 5, @p0, 1)", pro)
        f = Open(pro)
        f.txtCarrierNo.Text = "C/9"
        For Each c In {(f.NEWINBOUNDToolStripMenuItem, "TSInboundN"), (f.INBOUNDWEIGHTToolStripMenuItem, "TSInboundWeight")}
            c.Item1.PerformClick()
            Using p = Application.OpenForms.OfType(Of frmPrint)().Except(before).Single()
                Assert.Equal({$"ReceivingDetail_INB12_{Now:yyyyMMdd}_PO-7_(C-9)", "INB12"}, {pdfFile, EmailCustomer})
                Dim pdf = Path.Combine(S.DataDir, "rd.pdf")
                p.ExportToPDF(pdf)
                Dim text = File.ReadAllText(pdf)
                Assert.Contains($"Report: {c.Item2}.rpt", text)
                Assert.Contains($"ShippingID = {pro}", text)
            End Using
        Next
    End Sub

    <Fact>
    Public Sub Attachments_DownloadRenameDelete()
        Dim pro = CInt(NewReceipt("INB13").txtInboudNo.Text)
        Dim prefix = $"INB13/{Now:yyyy}/Inbound/{pro}/"
        Upload(prefix & "a.txt", "a.txt")
        Dim f = Open(pro) ' a receipt with files shows their list
        WaitFor(Function() f.lblFileCount.Text = "1 Files")
        Upload(prefix & "b.txt", "b.txt")
        f.btnRefreshAttachments.PerformClick()
        WaitFor(Function() f.lblFileCount.Text = "2 Files")
        Dim target = Path.Combine(S.DataDir, "a-copy.txt")
        f.lvAttachments.Items(0).Selected = True
        Using Answer(target)
            f.btnDownload.PerformClick()
            WaitFor(Function() File.Exists(target) AndAlso New FileInfo(target).Length = 5)
        End Using
        Assert.Equal("a.txt", File.ReadAllText(target))
        Using Answer("c.txt")
            f.lvAttachments.ContextMenuStrip.Items.Cast(Of ToolStripItem)().Single(Function(i) i.Text = "Rename File").PerformClick()
            WaitFor(Function() f.lvAttachments.Items.Count = 2 AndAlso f.lvAttachments.Items(1).Text = "c.txt")
        End Using
        f.lvAttachments.Items(0).Selected = True
        Using Answer()
            Raise(f.lvAttachments, "KeyDown", New KeyEventArgs(Keys.Delete))
            WaitFor(Function() f.lblFileCount.Text = "1 Files")
        End Using
        Assert.Equal({prefix & "c.txt"}, Task.Run(Function() AzureBlobHelper.ListFilesAsync(prefix)).Result)
        Using w As New DialogWatch()
            f.btnZipLink.PerformClick() ' no zip downloaded yet
            Assert.Single(w.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub Resend_OpensTheEmailWithTheReceivingDetail_FromTheListAndFromTheReceipt()
        S.Scalar("INSERT INTO TSCustomer (CCode, CType, CName, Lot_Code, Email, Email_In, EmailSubject_In) VALUES ('INB14', 'O', 'N', 'NK', 'all@x.example', 'in@x.example', 'RD {ProNumber} {PONumber}')")
        Dim f = NewReceipt("INB14")
        Dim pro = CInt(f.txtInboudNo.Text)
        S.Scalar("UPDATE Inbound SET Posted = 1 WHERE Pronumber = @p0", pro)
        Dim pdf = $"ReceivingDetail_INB14_{Now:yyyyMMdd}_PO-7_{pro}.pdf"
        Upload($"INB14/{Now:yyyy}/Inbound/{pro}/{pdf}", pdf)
        Dim mails As New List(Of String)
        Using w As New DialogWatch(), t As New Timer With {.Interval = 200}
            AddHandler t.Tick, Sub()
                                   For Each m In Application.OpenForms.OfType(Of frmEmail)().ToList()
                                       mails.Add(String.Join("|", m.txtTo.Text, m.txtSubject.Text, String.Join(",", m.lstAttachments.Items.Cast(Of Object)())))
                                       m.Close()
                                   Next
                               End Sub
            t.Start()
            Using list As New frmInbound()
                list.Show()
                list.DataGridView1.CurrentCell = list.DataGridView1.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CInt(r.Cells("Pronumber").Value) = pro).Cells(0)
                list.cmdResendEmail.PerformClick()
                WaitFor(Function() mails.Count = 1)
            End Using
            Open(pro).ResendEmailToolStripMenuItem.PerformClick()
            WaitFor(Function() mails.Count = 2)
            Assert.Equal("", String.Join(";", w.Messages))
        End Using
        Dim expected = $"in@x.example|RD {pro} PO-7|{pdf}"
        Assert.Equal({expected, expected}, mails)
    End Sub
End Class
