Public Class LocationInfo
    ''' <summary>
    ''' Each property starts as an empty string rather than Nothing.
    ''' </summary>
    Public Sub New()
        Name = ""
        Address = ""
        City = ""
    End Sub
    Public Property Name As String
    Public Property Address As String
    Public Property City As String
End Class
