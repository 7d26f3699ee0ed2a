''' <summary>
''' Invoice page settings shared by the HTML generators (one instance). The logo is Logo.png in
''' the program folder, handed out as a data URI; without that file there is no logo.
''' </summary>
Public Class InvoiceConfig
    Private Shared _instance As InvoiceConfig

    Public Shared Function GetInstance() As InvoiceConfig
        If _instance Is Nothing Then _instance = New InvoiceConfig()
        Return _instance
    End Function

    Public Function GetLogoBase64() As String
        Dim path = System.IO.Path.Combine(Application.StartupPath, "Logo.png")
        If Not System.IO.File.Exists(path) Then Return ""
        Return "data:image/png;base64," & Convert.ToBase64String(System.IO.File.ReadAllBytes(path))
    End Function
End Class
