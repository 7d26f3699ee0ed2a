''' <summary>
''' Closes every message box that a screen opens while a test runs (a WinForms timer ticks inside the
''' modal loop) and keeps their texts, so that a test can assert that none appeared.
''' </summary>
Public Class DialogWatch
    Implements IDisposable

    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly timer As New Timer With {.Interval = 200}

    Public Sub New()
        AddHandler timer.Tick, Sub()
                                   For Each f In Application.OpenForms.Cast(Of Form)().ToList()
                                       If f.GetType().FullName.Contains("MessageBox") Then
                                           ' Mono's message box draws its text, kept in a private field.
                                           Dim field = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                           Messages.Add(f.Text & ": " & If(field?.GetValue(f), ""))
                                           f.Close()
                                       End If
                                   Next
                               End Sub
        timer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Dispose()
    End Sub
End Class
