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
        Run(f, "txtItemcode_KeyDown", f.txtItemcode, New KeyEventArgs(Keys.Enter))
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
        Dim me1 = Username
        Try
            Username = "userA"
            f.btnSave.PerformClick()
            Username = "userB"
            Using w As New DialogWatch()
                b.btnSave.PerformClick()
                Assert.Single(w.Messages)
            End Using
        Finally
            Username = me1
        End Try
        Assert.Equal("Reserved", b.lblStatus.Text)
        Assert.Equal("userA", S.Scalar("SELECT Last_Modby FROM Shipping WHERE Pronumber = @p0", pro))
    End Sub

    <Fact>
    Public Sub EOrderImport_CreatesTheShipment()
        S.Scalar("INSERT INTO OnOrder_Item (OrderID, QTY, Item_Code, Lot_Num) VALUES (1002, 5, 'CT-300', 'A77')")
        Dim f As New frmEOrder()
        f.Show()
        Dim grid = CType(f.Controls.Find("DataGridView1", True)(0), DataGridView)
        WaitFor(Function() grid.Rows.Count > 0)
        grid.ClearSelection()
        grid.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells("OrderID").Value.ToString() = "1002").Selected = True
        Using w As New DialogWatch()
            Run(f, "btnImport_Click", f, EventArgs.Empty)
            WaitFor(Function() w.Messages.Count > 0)
        End Using
        Dim pro = CInt(S.Scalar("SELECT Pronumber FROM Shipping WHERE Release_Num = 'ONLINE-1002'"))
        Assert.Equal("E-Order", S.Scalar("SELECT Status FROM Shipping WHERE Pronumber = @p0", pro))
        Assert.Equal("CT-300", S.Scalar("SELECT Item_Code FROM Ship_Item WHERE Pronumber = @p0", pro))
    End Sub

    <Fact>
    Public Sub OrderButton_ShowsThePendingCountFromTheApi()
        Dim count = Task.Run(Function() ApiClient.GetOrderCountAsync()).Result
        Dim f As New frmOutbound()
        Dim t = CType(Run(f, "UpdateOrderButtonAsync"), Task)
        WaitFor(Function() t.IsCompleted)
        Assert.EndsWith(count & " pending orders.", f.lblStatus.Text)
        Assert.Equal(If(count > 0, Drawing.Color.Red, Drawing.SystemColors.Control), f.btnEorder.BackColor)
    End Sub
End Class
