''' <summary>
''' Fixed program limits.
''' </summary>
Public Class clsConfig
    ' Cloud storage allowance the usage bar measures against (10 GB).
    Public Const AzureStorageLimitBytes As Long = 10L * 1024 * 1024 * 1024
End Class
