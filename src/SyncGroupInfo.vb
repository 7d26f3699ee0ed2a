''' <summary>
''' The sync group as the Azure management API returns it; only what GetLastSyncTimeAsync reads.
''' </summary>
Public Class SyncGroupInfo
    Public Property properties As SyncGroupProperties

    Public Class SyncGroupProperties
        ' Kept as the sent text: the caller appends "Z" before parsing it as UTC.
        Public Property LastSyncTime As String
    End Class
End Class
