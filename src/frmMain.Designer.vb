<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MenuStrip1 = New MenuStrip()
        Me.StatusStrip1 = New StatusStrip()
        Me.TSSlblSync = New ToolStripStatusLabel()
        Me.Timer1 = New Timer(Me.components)
        Me.mnuInboundTop = New ToolStripMenuItem()
        Me.mnuInbound = New ToolStripMenuItem()
        Me.mnuInboundSimulator = New ToolStripMenuItem()
        Me.mnuOutboundTop = New ToolStripMenuItem()
        Me.mnuOutbound = New ToolStripMenuItem()
        Me.mnuWarehouseTop = New ToolStripMenuItem()
        Me.mnuLocation = New ToolStripMenuItem()
        Me.mnuLocationFinder = New ToolStripMenuItem()
        Me.mnuPalletTrans = New ToolStripMenuItem()
        Me.mnuCUnloader = New ToolStripMenuItem()
        Me.mnuAgeing = New ToolStripMenuItem()
        Me.mnuChart = New ToolStripMenuItem()
        Me.mnuReportDashboard = New ToolStripMenuItem()
        Me.mnuDReceiving = New ToolStripMenuItem()
        Me.mnuMasterTop = New ToolStripMenuItem()
        Me.mnuCustomer = New ToolStripMenuItem()
        Me.mnuFeeSchedule = New ToolStripMenuItem()
        Me.mnuAddPendingCharge = New ToolStripMenuItem()
        Me.mnuBillingTop = New ToolStripMenuItem()
        Me.mnuInvoiceNew = New ToolStripMenuItem()
        Me.mnuInvoiceStats = New ToolStripMenuItem()
        Me.mnuInvoicing = New ToolStripMenuItem()
        Me.mnuToolsTop = New ToolStripMenuItem()
        Me.mnuAzureStorageManager = New ToolStripMenuItem()
        Me.mnuBugReport = New ToolStripMenuItem()
        Me.mnuBugReportAdmin = New ToolStripMenuItem()
        Me.mnuUserHistory = New ToolStripMenuItem()
        Me.mnuSyncStatus = New ToolStripMenuItem()
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        Me.mnuInboundTop.Text = "Inbound"
        Me.mnuInboundTop.DropDownItems.AddRange(New ToolStripItem() {Me.mnuInbound, Me.mnuInboundSimulator})
        Me.mnuInbound.Name = "mnuInbound"
        Me.mnuInbound.Text = "Receiving"
        Me.mnuInboundSimulator.Name = "mnuInboundSimulator"
        Me.mnuInboundSimulator.Text = "Inbound Simulator"
        Me.mnuOutboundTop.Text = "Outbound"
        Me.mnuOutboundTop.DropDownItems.AddRange(New ToolStripItem() {Me.mnuOutbound})
        Me.mnuOutbound.Name = "mnuOutbound"
        Me.mnuOutbound.Text = "Shipping"
        Me.mnuWarehouseTop.Text = "Warehouse"
        Me.mnuWarehouseTop.DropDownItems.AddRange(New ToolStripItem() {Me.mnuLocation, Me.mnuLocationFinder, Me.mnuPalletTrans, Me.mnuCUnloader, Me.mnuAgeing, Me.mnuChart, Me.mnuReportDashboard, Me.mnuDReceiving})
        Me.mnuLocation.Name = "mnuLocation"
        Me.mnuLocation.Text = "Locations"
        Me.mnuLocationFinder.Name = "mnuLocationFinder"
        Me.mnuLocationFinder.Text = "Location Finder"
        Me.mnuPalletTrans.Name = "mnuPalletTrans"
        Me.mnuPalletTrans.Text = "Pallet Transactions"
        Me.mnuCUnloader.Name = "mnuCUnloader"
        Me.mnuCUnloader.Text = "Container Unloading"
        Me.mnuAgeing.Name = "mnuAgeing"
        Me.mnuAgeing.Text = "Ageing"
        Me.mnuChart.Name = "mnuChart"
        Me.mnuChart.Text = "Frozen Pallets Chart"
        Me.mnuReportDashboard.Name = "mnuReportDashboard"
        Me.mnuReportDashboard.Text = "Pallet Dashboard"
        Me.mnuDReceiving.Name = "mnuDReceiving"
        Me.mnuDReceiving.Text = "Daily Receiving"
        Me.mnuMasterTop.Text = "Master"
        Me.mnuMasterTop.DropDownItems.AddRange(New ToolStripItem() {Me.mnuCustomer, Me.mnuFeeSchedule, Me.mnuAddPendingCharge})
        Me.mnuCustomer.Name = "mnuCustomer"
        Me.mnuCustomer.Text = "Customers"
        Me.mnuFeeSchedule.Name = "mnuFeeSchedule"
        Me.mnuFeeSchedule.Text = "Fee Schedule"
        Me.mnuAddPendingCharge.Name = "mnuAddPendingCharge"
        Me.mnuAddPendingCharge.Text = "Pending Charges"
        Me.mnuBillingTop.Text = "Billing"
        Me.mnuBillingTop.DropDownItems.AddRange(New ToolStripItem() {Me.mnuInvoiceNew, Me.mnuInvoiceStats, Me.mnuInvoicing})
        Me.mnuInvoiceNew.Name = "mnuInvoiceNew"
        Me.mnuInvoiceNew.Text = "Invoice"
        Me.mnuInvoiceStats.Name = "mnuInvoiceStats"
        Me.mnuInvoiceStats.Text = "Invoice Statistics"
        Me.mnuInvoicing.Name = "mnuInvoicing"
        Me.mnuInvoicing.Text = "Invoicing"
        Me.mnuToolsTop.Text = "Tools"
        Me.mnuToolsTop.DropDownItems.AddRange(New ToolStripItem() {Me.mnuAzureStorageManager, Me.mnuBugReport, Me.mnuBugReportAdmin, Me.mnuUserHistory, Me.mnuSyncStatus})
        Me.mnuAzureStorageManager.Name = "mnuAzureStorageManager"
        Me.mnuAzureStorageManager.Text = "Cloud Storage"
        Me.mnuBugReport.Name = "mnuBugReport"
        Me.mnuBugReport.Text = "Report a Bug"
        Me.mnuBugReportAdmin.Name = "mnuBugReportAdmin"
        Me.mnuBugReportAdmin.Text = "Bug Reports"
        Me.mnuUserHistory.Name = "mnuUserHistory"
        Me.mnuUserHistory.Text = "User History"
        Me.mnuSyncStatus.Name = "mnuSyncStatus"
        Me.mnuSyncStatus.Text = "Sync Status"
        Me.MenuStrip1.Items.AddRange(New ToolStripItem() {Me.mnuInboundTop, Me.mnuOutboundTop, Me.mnuWarehouseTop, Me.mnuMasterTop, Me.mnuBillingTop, Me.mnuToolsTop})
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.StatusStrip1.Items.AddRange(New ToolStripItem() {Me.TSSlblSync})
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Visible = False
        Me.TSSlblSync.Name = "TSSlblSync"
        Me.TSSlblSync.Text = "Azure"
        Me.Timer1.Interval = 60000
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1200, 760)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmMain"
        Me.Text = "TelroTro"
        Me.WindowState = FormWindowState.Maximized
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents TSSlblSync As ToolStripStatusLabel
    Friend WithEvents Timer1 As Timer
    Friend WithEvents mnuInboundTop As ToolStripMenuItem
    Friend WithEvents mnuInbound As ToolStripMenuItem
    Friend WithEvents mnuInboundSimulator As ToolStripMenuItem
    Friend WithEvents mnuOutboundTop As ToolStripMenuItem
    Friend WithEvents mnuOutbound As ToolStripMenuItem
    Friend WithEvents mnuWarehouseTop As ToolStripMenuItem
    Friend WithEvents mnuLocation As ToolStripMenuItem
    Friend WithEvents mnuLocationFinder As ToolStripMenuItem
    Friend WithEvents mnuPalletTrans As ToolStripMenuItem
    Friend WithEvents mnuCUnloader As ToolStripMenuItem
    Friend WithEvents mnuAgeing As ToolStripMenuItem
    Friend WithEvents mnuChart As ToolStripMenuItem
    Friend WithEvents mnuReportDashboard As ToolStripMenuItem
    Friend WithEvents mnuDReceiving As ToolStripMenuItem
    Friend WithEvents mnuMasterTop As ToolStripMenuItem
    Friend WithEvents mnuCustomer As ToolStripMenuItem
    Friend WithEvents mnuFeeSchedule As ToolStripMenuItem
    Friend WithEvents mnuAddPendingCharge As ToolStripMenuItem
    Friend WithEvents mnuBillingTop As ToolStripMenuItem
    Friend WithEvents mnuInvoiceNew As ToolStripMenuItem
    Friend WithEvents mnuInvoiceStats As ToolStripMenuItem
    Friend WithEvents mnuInvoicing As ToolStripMenuItem
    Friend WithEvents mnuToolsTop As ToolStripMenuItem
    Friend WithEvents mnuAzureStorageManager As ToolStripMenuItem
    Friend WithEvents mnuBugReport As ToolStripMenuItem
    Friend WithEvents mnuBugReportAdmin As ToolStripMenuItem
    Friend WithEvents mnuUserHistory As ToolStripMenuItem
    Friend WithEvents mnuSyncStatus As ToolStripMenuItem
End Class
