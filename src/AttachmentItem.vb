''' <summary>
''' One cloud attachment in frmInboundSub's list: the file name shown and the blob it stands for.
''' </summary>
Public Class AttachmentItem
    Public Property FileName As String
    Public Property FullBlobPath As String

    Public Sub New(fileName As String, fullBlobPath As String)
        Me.FileName = fileName
        Me.FullBlobPath = fullBlobPath
    End Sub

    Public Overrides Function ToString() As String
        Return FileName
    End Function
End Class
