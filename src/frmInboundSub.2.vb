Imports System.Data.SqlClient
Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Auth
Imports Microsoft.WindowsAzure.Storage.Blob
Imports System.IO
Imports System.Security.Cryptography
Imports System.Drawing.Drawing2D

Partial Public Class frmInboundSub
    Inherits System.Windows.Forms.Form

    Public Sub New()
        ' 設計工具需要此呼叫。
        InitializeComponent()

        ' 在 InitializeComponent() 呼叫之後加入任何初始設定。

    End Sub

    'Form 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The container is released only when disposing is True, meaning it was called from
            ' Dispose rather than a finalizer, and only if it is not Nothing.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs in the Finally block so the base form is always disposed, even if disposing the
            ' component container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    '為 Windows Form 設計工具的必要項

    Private _isLoading As Boolean = False
    Dim ds As New DataSet
    Dim ds2 As New DataSet
    Dim ds3 As New DataSet
    Dim CName As String = ""
    Dim OldSTimeChecked As Boolean = False

    Dim chk_Exit As Boolean = False
    Dim chk_Comment As Boolean = False

    Dim isDraggingPanel As Boolean = False
    Dim isResizingPanel As Boolean = False
    Dim resizeDir As String = ""
    ''' <summary>
    ''' Each entry pairs two strings; the list starts empty and currentPreviewIndex starts at 0.
    ''' </summary>
    Private currentPreviewPhotos As New List(Of Tuple(Of String, String))()
    Private currentPreviewIndex As Integer = 0

    Dim isRotating As Boolean = False
    Dim isPreviewDragging As Boolean = False
    Dim currentDisplayedBlobPath As String = ""
    Dim currentDisplayedLocalPath As String = ""

    Dim rotateTargetBlobPath As String = ""
    Dim rotateTargetLocalPath As String = ""

    Dim isPreviewing As Boolean = False
    ' 旋轉按鈕專用標記
    Dim isCurrentlyRotating As Boolean = False

    Dim importedExcelPath As String = ""

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these objects. Field initializers run before the
    ''' constructor's InitializeComponent call, so they already exist during designer setup.
    ''' </summary>
    Private WithEvents cmsAttachments As New ContextMenuStrip()
    ''' <summary>
    ''' The captions are set here, but the item is not added to cmsAttachments in these lines.
    ''' </summary>
    Private WithEvents tsmiDeleteFile As New ToolStripMenuItem("Delete File")
    Private WithEvents tsmiRenameFile As New ToolStripMenuItem("Rename File")
    Private WithEvents tsmiDownloadFile As New ToolStripMenuItem("Download File")

End Class
