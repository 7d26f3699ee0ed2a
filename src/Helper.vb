Imports System.Drawing.Imaging

''' <summary>
''' Small shared helpers for the storage screens.
''' </summary>
Public Module Helper

    ' 1536 gives "1.5 KB"; GB is the largest unit.
    Public Function FormatBytes(bytes As Long) As String
        Dim units As String() = {"B", "KB", "MB", "GB"}
        Dim size As Double = bytes
        Dim i As Integer = 0
        While size >= 1024 AndAlso i < units.Length - 1
            size /= 1024
            i += 1
        End While
        Return String.Format("{0:0.##} {1}", size, units(i))
    End Function

    ' The installed image encoder for a format, or Nothing when there is none.
    Public Function GetEncoder(format As ImageFormat) As ImageCodecInfo
        Return ImageCodecInfo.GetImageEncoders().FirstOrDefault(Function(c) c.FormatID = format.Guid)
    End Function

End Module
