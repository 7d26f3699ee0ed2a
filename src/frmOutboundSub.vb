' Declares the controls and form-level state for an outbound entry form, including grid,
' attachment, carrier, payor and quantity inputs plus shared SQL objects and datasets used by the
' form's methods. The constructor builds the visual tree through InitializeComponent, and Dispose
' releases the component container before handing off to the base form.
Imports System.IO
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Security.Cryptography

Imports System.Data.SqlClient
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmOutboundSub
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cmbPayor As ComboBox
    Friend WithEvents cmbCarrier As ComboBox
    Friend WithEvents lblPCount As Label
    Friend WithEvents txtOQty As TextBox
    Friend WithEvents Label16 As Label
    Friend WithEvents btnAddOQty As Button
    Friend WithEvents lblShipItemID As Label
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents OUTBOUNDToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PICKINGBYLOCATIONToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PICKINGBYLOTNUMBERToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PICKINGSHORTToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents lblSelected As Label
    Friend WithEvents OUTBOUNDBYLOCATIONToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents btnOwnerS As Button
    Friend WithEvents btnConsignS As Button
    Friend WithEvents btnPayorS As Button
    Friend WithEvents Panel3 As Panel
    Friend WithEvents DataGridView4 As DataGridView
    Friend WithEvents btnCarrierS As Button
    Friend WithEvents btnPrev As Button
    Friend WithEvents btnNext As Button
    Friend WithEvents btnRPost As Button
    Friend WithEvents lblUser As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents txtNofRPallet As TextBox
    Friend WithEvents Label17 As Label
    Friend WithEvents txtNofCPallet As TextBox
    Friend WithEvents OUTBOUNDBYITEMGROUPToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents lblOnline_No As Label
    Friend WithEvents chkUrgent As CheckBox
    Friend WithEvents txtCasePick As TextBox
    Friend WithEvents chkCasePick As CheckBox
    Friend WithEvents OUTBOUNDBYITEMToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Label18 As Label
    Friend WithEvents txtLabourhr As TextBox
    Friend WithEvents btnCross As Button
    Friend WithEvents lstAttachments As ListBox
    Friend WithEvents btnUploadDoc As Button
    Friend WithEvents btnDownloadAll As Button
    Friend WithEvents btnDeleteFile As Button
    Friend WithEvents lblAttachmentCount As Label
    Friend WithEvents chkCancel As CheckBox
    Friend WithEvents Label19 As Label
    Friend WithEvents txtCancel As TextBox

    ''' <summary>
    ''' A HashSet, so adding the same integer twice keeps a single entry and membership checks stay
    ''' cheap; it starts empty for every new form instance.
    ''' </summary>
    Private _qtyOutlierRows As New HashSet(Of Integer)

    ''' <summary>
    ''' These data objects live at form level and are shared by every method in the class, so a
    ''' method reusing ds, ds2 or ds3 may find tables left by an earlier call; the adapters, reader
    ''' and command start as Nothing until assigned.
    ''' </summary>
    Dim sqladapter As SqlDataAdapter
    Dim sqladapter2 As SqlDataAdapter
    Dim reader As SqlDataReader
    Dim cmd As SqlCommand
    Dim ds As New DataSet
    Dim ds2 As New DataSet
    Dim ds3 As New DataSet

    Dim strSQL As String
    Dim rownumber As Integer



    Dim Customer_Search As String
    ''' <summary>
    ''' Starts as an empty string rather than Nothing, unlike Customer_Search above, so string
    ''' operations on it work before any assignment.
    ''' </summary>
    Dim CName As String = ""

    Dim chk_Exit As Boolean = False
    Dim SumCase As Double
    ''' <summary>
    ''' These menus are built by field initializers, which run before the constructor body, and are
    ''' WithEvents so Handles clauses can attach to them.
    ''' </summary>
    Private WithEvents cmsAttachments As ContextMenuStrip = New ContextMenuStrip
    Private WithEvents tsmiRenameFile As ToolStripMenuItem = New ToolStripMenuItem("Rename File")

    Private WithEvents SendEmailToolStripMenuItem As ToolStripMenuItem = New ToolStripMenuItem("SEND EMAIL")

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally guarantees the base form is disposed even if disposing the component
        ' container throws.
        Try
            ' When disposing is False the call comes from finalization, so the managed container
            ' is left alone; components is Nothing if nothing was registered in it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
