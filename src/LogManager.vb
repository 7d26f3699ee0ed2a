''' <summary>
''' Activity log of the inventory screens: each entry is appended, off the UI thread, to
''' ActivityLog.txt beside the program.
''' </summary>
Public Class LogManager
    Private Shared ReadOnly fileLock As New Object()

    Public Shared Function SendLogAsync(appName As String, section As String, message As String, user As String) As Task
        Return AppendAsync($"{appName}|{section}|{user}|{message}")
    End Function

    ''' <summary>Logs the duplicate rows that a clean-up is about to remove, one line a row.</summary>
    Public Shared Function SendDuplicateDataAsync(rows As List(Of Dictionary(Of String, String))) As Task
        Return AppendAsync(String.Join(Environment.NewLine,
                           rows.Select(Function(r) "Duplicate|" & String.Join("|", r.Select(Function(kv) kv.Key & "=" & kv.Value)))))
    End Function

    Private Shared Function AppendAsync(text As String) As Task
        If String.IsNullOrEmpty(text) Then Return Task.CompletedTask
        Return Task.Run(Sub()
                            SyncLock fileLock
                                System.IO.File.AppendAllText(System.IO.Path.Combine(Application.StartupPath, "ActivityLog.txt"),
                                                             $"{Now:yyyy-MM-dd HH:mm:ss}|{text}{Environment.NewLine}")
                            End SyncLock
                        End Sub)
    End Function
End Class
