' Declares the Windows Forms controls, data-access objects and native interop functions for the
' rest of this partial form class. SQL Server and OLE DB objects are form-level fields, so an
' adapter or command can outlive a single call, and the preview fields keep image and position
' state between calls.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports SimpleSoft.Gs1Parser
Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Blob
Imports System.Net.Http
Imports System.Net.Mime
Imports MimeKit
Imports MailKit.Net.Imap
Imports MailKit

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmInboundSub
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TORTEVANDataSetBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents INBOUNDWEIGHTToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ResendEmailToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Label33 As Label
    Friend WithEvents cmbILocation As ComboBox
    Friend WithEvents grpAttachments As GroupBox
    Friend WithEvents lstAttachments As ListBox
    Friend WithEvents btnRefreshAttachments As Button
    Friend WithEvents btnAttachFile As Button
    Friend WithEvents btnOpenFile As Button
    Friend WithEvents btnAttfile As Button
    Friend WithEvents btnAttHide As Button
    Friend WithEvents lblFileCount As Label
    Friend WithEvents btnDownloadAll As Button
    Friend WithEvents btnZipLink As Button
    Friend WithEvents ilThumbnails As ImageList
    Friend WithEvents lvAttachments As ListView
    Friend WithEvents btnDownload As Button
    Friend WithEvents chkCancel As CheckBox

    ''' <summary>
    ''' In VB.NET a Dim listing several names before one As clause gives each the same type, so all
    ''' three are SqlDataAdapter fields, Nothing until assigned.
    ''' </summary>
    Dim sqladapter, sqladapter2, sqladapterChkList As SqlDataAdapter
    Dim reader As SqlDataReader
    Dim cmd As SqlCommand
    Dim strSQL As String
    Dim Olecmd As OleDbCommand
    Dim rownumber As Integer
    Dim Customer_Search As String

    ''' <summary>
    ''' A SqlCommandBuilder derives insert, update and delete commands from its adapter's select
    ''' command, which needs the selected table to return a primary or unique key.
    ''' </summary>
    Dim cmdBuilder As SqlCommandBuilder
    Dim changes As DataSet

    Private chk_NewItem As Boolean
    ''' <summary>
    ''' Declare Unicode marshals the name as UTF-16; the same name yields the same format id within
    ''' a session, and zero means failure.
    ''' </summary>
    Private Declare Unicode Function RegisterClipboardFormatW Lib "user32.dll" (ByVal lpszFormat As String) As UShort
    ''' <summary>
    ''' The pointer from GlobalLock is valid only until the matching GlobalUnlock, so each lock
    ''' needs one unlock; GlobalSize may exceed the requested size.
    ''' </summary>
    Private Declare Function GlobalLock Lib "kernel32.dll" (ByVal hMem As IntPtr) As IntPtr
    Private Declare Function GlobalUnlock Lib "kernel32.dll" (ByVal hMem As IntPtr) As Boolean
    Private Declare Function GlobalSize Lib "kernel32.dll" (ByVal hMem As IntPtr) As IntPtr
    ''' <summary>
    ''' ByRef passes the structure's address, since the native function takes a pointer to the
    ''' medium it frees.
    ''' </summary>
    Private Declare Sub ReleaseStgMedium Lib "ole32.dll" (ByRef pmedium As System.Runtime.InteropServices.ComTypes.STGMEDIUM)

    Private dragOffset As Point

    ' Preview slider state
    ''' <summary>
    ''' An Image holds unmanaged GDI+ resources. One created with Image.FromFile keeps its file
    ''' locked until it is disposed, so the old instance should be disposed when this field is
    ''' replaced.
    ''' </summary>
    Private originalPreviewImage As Image
    Private previewDragStartScreen As Point
    Private initialScrollPos As Point

    ' Preview rotate state
    Private rotateTargetImage As Image

#Region "Excel Table Import and Paste Code"

#End Region

End Class
