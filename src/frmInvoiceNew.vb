' Declares the controls and working fields of a Windows Forms form. Its constructor builds the
' controls through InitializeComponent, and its Dispose releases the component container before
' the base form cleans up. Fee-detail lists kept beside the controls hold per-form state shared by
' the class's other members.
Imports System.Data.SqlClient
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmInvoiceNew
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods of this class handle these controls' events through Handles clauses,
    ''' and each field is Nothing until InitializeComponent assigns it.
    ''' </summary>
    Friend WithEvents pnlTop As Panel
    Friend WithEvents grpSearch As GroupBox
    Friend WithEvents DTPicker2 As DateTimePicker
    Friend WithEvents Label4 As Label
    Friend WithEvents DTPicker1 As DateTimePicker
    Friend WithEvents Label3 As Label
    Friend WithEvents lblCustomer As Label
    Friend WithEvents cmbCustomer As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents btnPrint As Button
    Friend WithEvents btnShow As Button
    Friend WithEvents btnSearch As Button
    Friend WithEvents ProgressBar1 As ProgressBar
    Friend WithEvents lblProgress As Label
    Friend WithEvents pnlSummary As Panel
    Friend WithEvents grpSummary As GroupBox
    Friend WithEvents tlpSummary As TableLayoutPanel
    Friend WithEvents Label5 As Label
    Friend WithEvents txtReceivingFee As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents txtStorageFee As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents txtShippingFee As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents txtUnloadingFee As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents txtOtherFee As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents txtTotalAmount As TextBox
    Friend WithEvents splitContainerMain As SplitContainer
    Friend WithEvents grpDetails As GroupBox
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents grpExceptions As GroupBox
    Friend WithEvents DataGridView2 As DataGridView
    Friend WithEvents grpManualEntry As GroupBox
    Friend WithEvents txtManualDesc As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents txtManualQty As TextBox
    Friend WithEvents Label12 As Label
    Friend WithEvents txtManualRate As TextBox
    Friend WithEvents Label13 As Label
    Friend WithEvents btnAddManual As Button
    Friend WithEvents txtInvoiceNo As TextBox
    Friend WithEvents Label14 As Label
    Friend WithEvents btnSaveInvoice As Button
    Friend WithEvents lblSummery As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents btnLoadInvoiceList As Button
    Friend WithEvents lblInvoiceDate As Label
    Friend WithEvents DTPicker3 As DateTimePicker
    Friend WithEvents Label15 As Label
    Friend WithEvents btnPrintHtml As Button
    Friend WithEvents chkReady As CheckBox
    Friend WithEvents cboInvoiceView As ComboBox
    Friend WithEvents lblViewMode As Label
    Friend WithEvents btnSettings As Button
    Friend WithEvents btnNext As Button
    Friend WithEvents btnPrev As Button
    Friend WithEvents btnMonthlySummary As Button
    Friend WithEvents btnHtmlPreview As Button

    ''' <summary>
    ''' These class-level fields have no initializer, so both start as Nothing and then hold
    ''' whatever a method last assigned.
    ''' </summary>
    Dim cmd As SqlCommand
    Dim strSQL As String

    ' Billing Engine Instances
    Private calculator As BillingCalculator
    ''' <summary>
    ''' Like calculator above, this starts as Nothing and must be assigned before any method calls
    ''' through it.
    ''' </summary>
    Private dbManager As DatabaseManager

    ' Current Calculation Results
    Private currentFeeDetails As List(Of CalculatedFeeDetail)

    ' Separate lists for manual entries (per fee type per spec)
    Private manualFeeDetails As List(Of CalculatedFeeDetail)
    ''' <summary>
    ''' Unlike currentFeeDetails and manualFeeDetails, this list and the next are created with the
    ''' form, so code can add to them without a Nothing check.
    ''' </summary>
    Private manualFeeDetailsMain As New List(Of CalculatedFeeDetail)       ' 入庫料
    Private manualFeeDetailsUnloading As New List(Of CalculatedFeeDetail)  ' 荷下ろし料

    ' Manual Entry Type Selector and Label
    Private cboManualType As ComboBox
    ''' <summary>
    ''' These are declared without WithEvents, so any event handlers for this selector and label
    ''' must be attached with AddHandler rather than Handles.
    ''' </summary>
    Private lblManualType As Label

    ' Storage calculation results panel
    Private grpStorageCalc As GroupBox
    ''' <summary>
    ''' This field also lacks WithEvents and stays Nothing until code creates the control.
    ''' </summary>
    Private lblStorageCalc As Label

    ''' <summary>
    ''' InitializeComponent must run before any code touches the control fields, because it is what
    ''' assigns them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even if disposing the container throws.
        Try
            ' Components are released only on an explicit Dispose call, where disposing is True,
            ' and the Nothing check skips a container that was never created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
