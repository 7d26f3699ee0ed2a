Imports System.Threading

''' <summary>Warehouse screens (L1-L8, D1-D3, G3) run through their own handlers on the SQL stand-in.</summary>
<Collection("StandIns")>
Public Class WarehouseTests
    Implements IDisposable
    Private ReadOnly db As StandIns
    Private ReadOnly answer As New System.Windows.Forms.Timer With {.Interval = 50}
    ''' <summary>Fills a modal dialog before it is answered (Yes for message boxes, OK otherwise).</summary>
    Private fill As Action(Of Form)

    Public Sub New(fixture As StandIns)
        db = fixture
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        AddHandler answer.Tick, Sub()
                                    For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToArray()
                                        fill?.Invoke(f)
                                        f.DialogResult = If(f.GetType().Name = "MessageBoxForm", DialogResult.Yes, DialogResult.OK)
                                    Next
                                End Sub
        answer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        answer.Dispose()
    End Sub

    Private Function Open(Of T As {Form, New})() As T
        Dim f As New T
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Private Shared Sub Await(busy As Func(Of Boolean))
        WaitFor(Function() Not busy())
    End Sub

    <Fact>
    Public Sub Relocation_ApplyAll_MovesPalletAndLogs_CheckInventoryShowsIt()
        db.Scalar("INSERT INTO Inventory (Lot_No, Lot_Ext, Item_Name, Qty, Current_Qty, Reserve_Qty, Barcode, Location, Aisle, Bay) VALUES ('WHL1', '00', 'RICE', 10, 10, 0, 'WHL1-00', 'ROY CENTRE', 'D11', '0001')")
        Dim locId = db.Scalar("INSERT INTO Location (Barcode, New_Location, Date, ZENMEZO_Check, Old_Location, Input_Check) VALUES ('WHL1-00', 'D120034', GETDATE(), 1, 'D110001', 0); SELECT SCOPE_IDENTITY()")
        Using f = Open(Of frmLocation)()
            f.UPDATEToolStripMenuItem.PerformClick()
            Await(Function() f.BGW1.IsBusy OrElse f.Panel1.Visible)
        End Using
        Assert.Equal("D120034", db.Scalar("SELECT Aisle + Bay FROM Inventory WHERE Barcode = 'WHL1-00'"))
        Assert.Equal("SAME EXT #1", db.Scalar("SELECT Action FROM Location_Log WHERE Loc_ID = @p0", locId))
        Assert.Equal(0, CInt(db.Scalar("SELECT COUNT(*) FROM Location WHERE Loc_ID = @p0 AND ZENMEZO_Check = 1", locId)))
        Selected_Lot = "WHL1"
        Using m = Open(Of frmMLocation)()
            Assert.Equal("D12", m.DataGridView1.Rows(0).Cells("Aisle").Value)
        End Using
    End Sub

    <Fact>
    Public Sub LocationFinder_PastedLot_FoundWhereStocked()
        db.Scalar("INSERT INTO Inventory (Lot_No, Item_Code, Qty, Current_Qty, Reserve_Qty, Barcode, Location) VALUES ('WHF1', 'IT9', 5, 5, 0, 'WHF1-00', 'CALGARY CENTRE')")
        Using f = Open(Of frmLocationFinder)()
            f.cmbOwner.SelectedIndex = -1
            Clipboard.SetText("IT9" & vbTab & "WHF1" & vbTab & "Rice" & vbCrLf)
            Raise(f.dgvInput, "KeyDown", New KeyEventArgs(Keys.Control Or Keys.V))
            f.btnFindLocation.PerformClick()
            Assert.Equal("CALGARY CENTRE", f.dgvResult.Rows(0).Cells(6).Value)
            Assert.Equal("Matched by Lot", f.dgvResult.Rows(0).Cells(8).Value)
        End Using
    End Sub

    <Fact>
    Public Sub PalletLedger_BalanceAfterMovementsAndRecovery()
        db.Scalar("INSERT INTO TSCustomer (CCode, CName, CType) VALUES ('WHP', 'Pallet Owner', 'O')")
        db.Scalar("INSERT INTO Inbound (Owner, Ponumber, Recv_Date, Pallets, NofRPallet, NofCPallet, IsCancel) VALUES ('WHP', 'PO1', GETDATE(), 4, 4, 1, 0)")
        Using f = Open(Of frmPallet_Trans)()
            f.cmbOwner.Text = "WHP"
            For Each m In {({"5", "2"}), ({"-3", "0"})}
                f.txtnofRPallet.Text = m(0) : f.txtCPallet.Text = m(1)
                f.btnSave.PerformClick()
            Next
            Assert.Equal("Total REGULAR Pallets - [ 2 ] CHEP Pallets - [ 2 ]", f.lblPCount.Text)
            f.btnRecoverMissing.PerformClick()
            Assert.Equal("Total REGULAR Pallets - [ 6 ] CHEP Pallets - [ 3 ]", f.lblPCount.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Unloader_ImportContainer_AssignWorkerReleasesIt()
        db.Scalar("INSERT INTO Login (Username) VALUES ('WHWORKER')")
        Dim pro = db.Scalar("INSERT INTO Inbound (Owner, Carrier_no, Recv_Date, Pallets) VALUES ('WHU', 'MSCU1234567', GETDATE(), 20); SELECT SCOPE_IDENTITY()")
        Using f = Open(Of frmCUnloader)()
            f.IMPORTToolStripMenuItem.PerformClick()
            Dim row = f.DataGrid1.Rows.Cast(Of DataGridViewRow).Single(Function(r) CInt(r.Cells("PRONUMBER").Value) = CInt(pro))
            f.DataGrid1.ClearSelection() : row.Selected = True
            f.TSMEdit.PerformClick()
            f.ChkList.SetItemChecked(f.ChkList.Items.IndexOf("WHWORKER"), True)
            f.btnUpdate.PerformClick()
        End Using
        Assert.Equal("WHWORKER", db.Scalar("SELECT Worker_Name FROM IN_Unloader WHERE Pronumber = @p0", pro))
        Assert.True(CBool(db.Scalar("SELECT Active FROM IN_Container WHERE Pronumber = @p0", pro)))
    End Sub

    <Fact>
    Public Sub Ageing_AgesByReceiveDate_AndFiltersOver30Days()
        Dim asOf = Date.Today.AddDays(-1)
        db.Scalar("INSERT INTO Inventory (Lot_No, Qty, Current_Qty, Reserve_Qty, Pallets, Customer_ID, Received_Date) VALUES ('WHA1', 1, 1, 0, 1, 'WHA', @p0), ('WHA2', 1, 1, 0, 2, 'WHA', @p1)", asOf.AddDays(-10), asOf.AddDays(-40))
        Using f = Open(Of frmAgeing)()
            f.dtpfromDate.Value = asOf
            f.NEWSEARCHToolStripMenuItem.PerformClick()
            Dim ages = CType(f.DataGridView1.DataSource, DataTable).Select("OWNER = 'WHA'", "LOT_NUM").Select(Function(r) r("AGE_DATE").ToString())
            Assert.Equal({"10", "40"}, ages)
            f.tsCboDays.SelectedItem = "> 30 Days"
            Assert.Contains(f.DataGridView1.Rows.Cast(Of DataGridViewRow), Function(r) r.Cells("LOT_NUM").Value = "WHA2")
            Assert.DoesNotContain(f.DataGridView1.Rows.Cast(Of DataGridViewRow), Function(r) r.Cells("LOT_NUM").Value = "WHA1")
        End Using
    End Sub

    <Fact>
    Public Sub Chart_TopFrozenOwnersOfLatestSnapshot()
        db.Scalar("INSERT INTO HISTORY_INVENTORY (DATE, OWNER, BUILDING, PALLETS) VALUES ('2099-01-01', 'WHC', 'FZ', 900), ('2099-01-01', 'WHD', 'DRY', 950), ('2098-01-01', 'WHE', 'FZ', 990)")
        Using f = Open(Of frmChart)()
            Dim top = CType(f.Chart1.DataSource, DataTable)
            Assert.Equal("WHC", top.Rows(0)("OWNER"))
            Assert.Equal(1, top.Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub Dashboard_StockByCentreAndBuilding()
        db.Scalar("INSERT INTO Inventory (Lot_No, Qty, Current_Qty, Pallets, Customer_ID, Location, Building, Received_Date) VALUES ('WHR1', 1, 1, 3, 'WHR', 'ROY CENTRE', 'FZ', GETDATE()), ('WHR2', 1, 1, 2, 'WHR', 'ROY CENTRE', 'CL', GETDATE())")
        Using f = Open(Of frmReportDashboard)()
            Dim roy = CType(f.dgvRoy.DataSource, DataTable).Select("Owner = 'WHR'")(0)
            Assert.Equal({3.0, 2.0, 5.0}, {CDbl(roy("FZ")), CDbl(roy("CL")), CDbl(roy("Total"))})
            Assert.True(f.chart7DaysTotal.Series("Pallets").Points.Count > 0)
        End Using
    End Sub

    <Fact>
    Public Sub DailyReceiving_ListsLastReceipts()
        Dim pro = db.Scalar("INSERT INTO Inbound (Owner, Ponumber, Recv_Date, Pallets) VALUES ('TNT', 'WHPO8', GETDATE(), 2); SELECT SCOPE_IDENTITY()")
        db.Scalar("INSERT INTO Inventory (Lot_No, Qty, Current_Qty, Receive_ID) VALUES ('WHD1', 7, 7, @p0)", pro)
        Using f = Open(Of frmDReceiving)()
            Await(Function() f.BGW1.IsBusy OrElse f.DataGridView1.DataSource Is Nothing)
            Dim r = CType(f.DataGridView1.DataSource, DataTable).Select("PONumber = 'WHPO8'")(0)
            Assert.Equal(7.0, CDbl(r("QTY")))
        End Using
    End Sub

    <Fact>
    Public Sub Customer_AddedThenFound_ThenDeleted()
        Using f = Open(Of frmCustomer)()
            f.cmbOwner.Text = "WHCUS" : f.txtOwnerN.Text = "Warehouse Customer"
            f.chkOwner.Checked = True : f.chkPayor.Checked = True : f.chkEOM.Checked = True
            f.txtTemplateIn.Text = "Dear {Owner}"
            f.btnSave.PerformClick()
            f.txtSearchCCode.Text = "WHCUS"
            Assert.Equal(1, f.DataGridView1.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
            Assert.Equal("OP", db.Scalar("SELECT CType FROM TSCustomer WHERE CCode = 'WHCUS' AND EOMReport = 1 AND EmailTemplate_In = 'Dear {Owner}'"))
            f.cmbOwner.Text = "WHCUS"
            f.btnDelete.PerformClick()
        End Using
        Assert.Equal(0, CInt(db.Scalar("SELECT COUNT(*) FROM TSCustomer WHERE CCode = 'WHCUS'")))
    End Sub

    <Fact>
    Public Sub FeeSchedule_RevisedFromDate_RatesOnBothSides()
        db.Scalar("INSERT INTO TSCustomer (CCode, CName, CType) VALUES ('WHFEE', 'Fee Owner', 'O')")
        Using f = Open(Of frmFeeSchedule)()
            f.cmbCustomer.SelectedValue = "WHFEE"
            f.cmbFeeType.Text = "LabourHour" : f.txtRate.Text = "40" : f.cmbUnit.Text = "Hour"
            f.dtpEffectiveDate.Value = #1/1/2025#
            f.btnSave.PerformClick()
            f.dgvFees.Rows(0).Selected = True
            fill = Sub(d)
                       For Each c In d.Controls.OfType(Of DateTimePicker) : c.Value = #3/1/2025# : Next
                       For Each c In d.Controls.OfType(Of TextBox) : c.Text = "45.50" : Next
                   End Sub
            Raise(f.dgvFees, "CellMouseDown", New DataGridViewCellMouseEventArgs(0, 0, 0, 0, New MouseEventArgs(MouseButtons.Right, 1, 0, 0, 0)))
        End Using
        Dim dm As New DatabaseManager()
        Assert.Equal(40D, dm.GetFeeRate("WHFEE", "LabourHour", #2/28/2025#))
        Assert.Equal(45.5D, dm.GetFeeRate("WHFEE", "LabourHour", #3/1/2025#))
    End Sub

    <Fact>
    Public Sub PendingCharge_AddedListedThenDeleted()
        db.Scalar("INSERT INTO TSCustomer (CCode, CName, CType) VALUES ('WHPC', 'AAA Pending Owner', 'O')")
        Using f = Open(Of frmAddPendingCharge)()
            f.cmbCustomer.SelectedValue = "WHPC"
            f.txtDesc.Text = "Relabel" : f.txtQty.Text = "3" : f.txtRate.Text = "4.5"
            f.btnSave.PerformClick()
            Dim rows = f.dgvPending.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).ToList()
            Assert.Equal(13.5D, CDec(Assert.Single(rows).Cells("Amount").Value))
            rows(0).Selected = True
            f.btnDelete.PerformClick()
            Assert.Equal(0, f.dgvPending.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
        End Using
    End Sub

    <Fact>
    Public Sub UserHistory_SearchPurgeTableSizesAndUserLog()
        db.Scalar("INSERT INTO User_History (User_Name, Module, Action, Date) VALUES ('whuser', 'WH', 'recent', GETDATE()), ('whuser', 'WH', 'old', DATEADD(month, -13, GETDATE()))")
        Using f = Open(Of frmUserHistory)()
            f.dtpStart.Value = Date.Today.AddYears(-2)
            f.txtSearch.Text = "whuser" : f.btnSearch.PerformClick()
            Assert.Equal(2, f.DataGridView1.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
            f.REMOVEOLDDATAToolStripMenuItem.PerformClick()
            Assert.Equal("recent", Assert.Single(f.DataGridView1.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow)).Cells("Action").Value)
            f.LOADDATABASESIZEToolStripMenuItem.PerformClick()
            Assert.Contains(CType(f.DataGridView1.DataSource, DataTable).Rows.Cast(Of DataRow), Function(r) r("TableName") = "User_History")
            User_Log("WH scan")
            f.USERLOGToolStripMenuItem.PerformClick()
            Dim log = CType(f.DataGridView1.DataSource, DataTable)
            Assert.Equal("WH scan", log.Rows(0)("Action"))
            Assert.False(log.Columns.Contains("TableName"))
            Raise(f.DataGridView1, "CellDoubleClick", New DataGridViewCellEventArgs(0, 0)) ' no details in this view
        End Using
    End Sub

    Private Shared Sub RightClick(grid As DataGridView, row As Integer)
        Raise(grid, "CellMouseDown", New DataGridViewCellMouseEventArgs(0, row, 0, 0, New MouseEventArgs(MouseButtons.Right, 1, 0, 0, 0)))
    End Sub

    Private Shared Function ReportShown(name As String) As Boolean
        Using r = Application.OpenForms.OfType(Of frmReport)().Single()
            Return r.CrystalReportViewer1.Controls(0).Text.Contains($"Report: {name}.rpt")
        End Using
    End Function

    <Fact>
    Public Sub Location_LotLookup_ForceUpdate_DayLookup_History_PrintNonUpdated()
        db.Scalar("INSERT INTO Inventory (Lot_No, Lot_Ext, Qty, Current_Qty, Reserve_Qty, Barcode, Location) VALUES ('WHL2', '00', 4, 4, 0, 'WHL2-00', 'ROY CENTRE')")
        Dim locId = CInt(db.Scalar("INSERT INTO Location (Barcode, New_Location, Date, ZENMEZO_Check) VALUES ('WHL2-00', 'F130002', GETDATE(), 1); SELECT SCOPE_IDENTITY()"))
        Using f = Open(Of frmLocation)()
            f.TSTextBox2.Text = "WHL2"
            Raise(f.TSTextBox2, "KeyDown", New KeyEventArgs(Keys.Enter))
            f.DataGrid1.Rows(Assert.Single(f.DataGrid1.Rows.Cast(Of DataGridViewRow)).Index).Selected = True
            f.FORCEUPDATEToolStripMenuItem.PerformClick()
            Assert.Equal("F130002FZ", db.Scalar("SELECT Aisle + Bay + Building FROM Inventory WHERE Barcode = 'WHL2-00'"))
            f.DateTimePicker1.Value = Today.AddDays(-1) : f.DateTimePicker1.Value = Today
            Dim row = f.DataGrid1.Rows.Cast(Of DataGridViewRow).Single(Function(r) r.Cells("Loc_ID").Value = locId)
            Assert.Equal("FORCE UPDATE", row.Cells("Action").Value)
            RightClick(f.DataGrid1, row.Index) : f.CMSRightClick.Close()
            f.HISTORYToolStripMenuItem.PerformClick()
            Assert.Equal({"WHL2-00", "F130002", "FORCE UPDATE"}, Enumerable.Range(0, 3).Select(Function(i) f.DataGridView1.Rows(0).Cells(i).Value))
            f.BYNONUPDATEDToolStripMenuItem.PerformClick()
            Assert.True(ReportShown("Loc_Change"))
        End Using
    End Sub

    <Fact>
    Public Sub Location_SetDonePendingRestore_DifferentExt_Delete()
        db.Scalar("INSERT INTO Inventory (Lot_No, Lot_Ext, Qty, Current_Qty, Reserve_Qty, Barcode, Location, Aisle, Bay) VALUES ('WHL3', '00', 6, 6, 0, 'WHL3-00', 'ROY CENTRE', '', ''), ('WHL3', '05', 6, 6, 0, 'WHL3-05', 'ROY CENTRE', 'D11', '0001')")
        Dim locId = db.Scalar("INSERT INTO Location (Barcode, New_Location, Date, ZENMEZO_Check) VALUES ('WHL3-00', 'D120005', GETDATE(), 1); SELECT SCOPE_IDENTITY()")
        Dim state = Function() db.Scalar("SELECT CAST(ZENMEZO_Check AS VARCHAR(1)) + ISNULL(Job_Number, '') FROM Location WHERE Loc_ID = @p0", locId)
        Using f = Open(Of frmLocation)()
            Dim pick = Sub()
                           f.TSTextBox2.Text = "WHL3"
                           Raise(f.TSTextBox2, "KeyDown", New KeyEventArgs(Keys.Enter))
                           f.DataGrid1.ClearSelection() : f.DataGrid1.Rows(0).Selected = True
                       End Sub
            Dim states As New List(Of Object)
            For Each item In {f.NEWUPDATEToolStripMenuItem, f.RESTOREToolStripMenuItem, f.NEWUPDATEToolStripMenuItem, f.NEWUPDATEToolStripMenuItem}
                pick() : item.PerformClick() : states.Add(state())
            Next
            Dim done = "0" & Format(Now, "yyyyMMdd")
            Assert.Equal({done, "1", done, "1"}, states)
            Assert.Equal("Manual RESTORE", db.Scalar("SELECT Action FROM Location_Log WHERE Loc_ID = @p0 AND Action LIKE '%RESTORE'", locId))
            pick() : RightClick(f.DataGrid1, 0) : f.CMSRightClick.Close()
            fill = Sub(d)
                       For Each c In d.Controls.OfType(Of TextBox) : c.Text = "5" : Next
                   End Sub
            f.SETDIFFEXTToolStripMenuItem.PerformClick()
            fill = Nothing
            Assert.Equal("D120005", db.Scalar("SELECT Aisle + Bay FROM Inventory WHERE Barcode = 'WHL3-05'"))
            Assert.Equal("05", db.Scalar("SELECT Diff_Ext FROM Inventory WHERE Barcode = 'WHL3-00'"))
            Assert.Equal(done, state())
            pick() : f.TSMDelete.PerformClick()
        End Using
        Assert.Null(state())
    End Sub

    <Fact>
    Public Sub PalletLedger_DeleteEntry_InvoiceEntryBlocked()
        Dim manual = db.Scalar("INSERT INTO Pallet_Trans (Inbound_No, Owner, PONumber, Regular, TDate) VALUES (99, 'WHDL', '', 3, '2024-01-02'); SELECT SCOPE_IDENTITY()")
        db.Scalar("INSERT INTO Pallet_Trans (Inbound_No, Owner, PONumber, Regular, TDate) VALUES (99, 'WHDL', 'INV-9', 5, '2024-01-01')")
        Using f = Open(Of frmPallet_Trans)()
            f.cmbOwner.Text = "WHDL"
            Raise(f.cmbOwner, "Leave", EventArgs.Empty)
            RightClick(f.DataGridView1, 1)
            RightClick(f.DataGridView1, 0)
            Assert.Equal("Total REGULAR Pallets - [ 5 ] CHEP Pallets - [ 0 ]", f.lblPCount.Text)
            ' Editing the invoice entry keeps its invoice number.
            Raise(f.DataGridView1, "CellMouseDown", New DataGridViewCellMouseEventArgs(0, 0, 0, 0, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)))
            f.txtnofRPallet.Text = "6"
            f.btnSave.PerformClick()
        End Using
        Assert.Equal(0, CInt(db.Scalar("SELECT COUNT(*) FROM Pallet_Trans WHERE ID = @p0", manual)))
        Assert.Equal("INV-9", db.Scalar("SELECT PONumber FROM Pallet_Trans WHERE Owner = 'WHDL' AND Regular = 6"))
    End Sub

    <Fact>
    Public Sub Unloader_PartTime_Search_Delete_WorkerChart_Report()
        db.Scalar("INSERT INTO IN_Container (PRONUMBER, OWNER, CARRIER_NO, RECV_DATE, ACTIVE, Location) VALUES (990001, 'WHU2', 'WHCU1', '2001-03-05 14:00', 0, NULL), (990002, 'WHU2', 'WHCU2', '2001-03-05', 0, '')")
        Using f = Open(Of frmCUnloader)()
            Dim pick = Sub(pro As Integer)
                           f.TSTextBox1.Text = pro.ToString()
                           Raise(f.TSTextBox1, "KeyDown", New KeyEventArgs(Keys.Enter))
                           f.DataGrid1.ClearSelection() : f.DataGrid1.Rows(0).Selected = True
                       End Sub
            pick(990001) : f.PARTTIMEToolStripMenuItem.PerformClick()
            pick(990002) : f.DELETEToolStripMenuItem.PerformClick()
            CType(f.MenuStrip1.Items.OfType(Of ToolStripControlHost)().Last().Control, DateTimePicker).Value = #3/5/2001#
            f.SEARCHToolStripMenuItem.PerformClick()
            Dim row = Assert.Single(f.DataGrid1.Rows.Cast(Of DataGridViewRow))
            Assert.Equal({990001, "PART TIME", True}, {row.Cells("PRONUMBER").Value, row.Cells("Assigned_Workers").Value, row.Cells("ACTIVE").Value})
            f.CHARTToolStripMenuItem.PerformClick()
            f.DTPicker1.Value = #3/1/2001# : f.DTPicker2.Value = #3/5/2001#
            f.btnShow.PerformClick()
            Dim p = Assert.Single(f.Chart1.Series("WorkCount").Points)
            Assert.Equal(("PART TIME", 1.0), (p.AxisLabel, p.YValues(0)))
            f.REPORTToolStripMenuItem.PerformClick()
            Assert.True(ReportShown("CNTR_Unloader"))
        End Using
    End Sub

    Private Shared Function Y(c As DataVisualization.Charting.Chart, series As String, x As String) As Double
        Return c.Series.Where(Function(s) s.Name = series).SelectMany(Function(s) s.Points).Where(Function(p) p.AxisLabel = x).Sum(Function(p) p.YValues(0))
    End Function

    <Fact>
    Public Sub Dashboard_InboundAndOutboundCharts_CountNewPallets()
        Dim day = Format(Today, "yyyy-MM-dd"), mon = $"{Today.Month}/{Today.Year}", wk = "W" & ((Today.Day - 1) \ 7 + 1)
        Dim read = Function(f As frmReportDashboard) {
            Y(f.chart7DaysTotal, "Pallets", day), Y(f.chart7DaysLoc, "FRASERWOOD CENTRE", day), Y(f.chart7DaysBldg, "CL", day),
            Y(f.chart5MonthsTotal, "Pallets", mon), Y(f.chart5MonthsLoc, "FRASERWOOD CENTRE", mon), Y(f.chart5MonthsBldg, "CL", mon),
            Y(f.chartWeekly3MonthsTotal, mon, wk), Y(f.chartWeekly3MonthsLoc, $"FRASERWOOD ({mon})", wk), Y(f.chartWeekly3MonthsBldg, $"CL ({mon})", wk),
            Y(f.chartOut5MonthsTotal, "Pallets", mon), Y(f.chartOut5MonthsLoc, "FRASERWOOD CENTRE", mon), Y(f.chartOut5MonthsBldg, "CL", mon)}
        Dim before As Double()
        Using f = Open(Of frmReportDashboard)()
            before = read(f)
        End Using
        Dim inv = db.Scalar("INSERT INTO Inventory (Lot_No, Qty, Current_Qty, Pallets, Customer_ID, Location, Building, Received_Date) VALUES ('WHO7', 9, 9, 7, 'WHO', 'FRASERWOOD CENTRE', 'CL', GETDATE()); SELECT SCOPE_IDENTITY()")
        Dim pro = db.Scalar("INSERT INTO Shipping (Owner, Ship_Date, Status) VALUES ('WHO', GETDATE(), 'Posted'); SELECT SCOPE_IDENTITY()")
        db.Scalar("INSERT INTO Ship_Item (Pronumber, Inventory_ID, Pallets) VALUES (@p0, @p1, 2)", pro, inv)
        Using f = Open(Of frmReportDashboard)() ' its load reads the dashboard again
            Assert.Equal({7.0, 7, 7, 7, 7, 7, 7, 7, 7, 2, 2, 2}, read(f).Zip(before, Function(a, b) a - b))
        End Using
    End Sub

    <Fact>
    Public Sub DailyReceiving_ReportOpensPrintPreview()
        Using f = Open(Of frmDReceiving)()
            Await(Function() f.BGW1.IsBusy)
            Dim before = Application.OpenForms.OfType(Of frmPrint)().ToList()
            f.REPORTToolStripMenuItem.PerformClick()
            Using p = Application.OpenForms.OfType(Of frmPrint)().Except(before).Single()
                Assert.Equal({"\Report\TSDaily_Receiving.rpt", $"Client-DailyReceiving-{Now:yyyyMMdd}.pdf"}, {CR_Name, pdfFile})
                Dim pdf = IO.Path.Combine(db.DataDir, "daily.pdf")
                p.ExportToPDF(pdf)
                Assert.Contains("Report: TSDaily_Receiving.rpt", IO.File.ReadAllText(pdf))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub FeeSchedule_HelpOpensTheGuide()
        Dim shown As New List(Of String)
        fill = Sub(d) shown.Add(d.Text)
        Using f = Open(Of frmFeeSchedule)()
            f.pnlTop.Controls.OfType(Of Button)().Single(Function(b) b.Text = "HELP").PerformClick()
        End Using
        Assert.Contains("Fee Schedule Settings Help", shown)
    End Sub
End Class
