Imports System.Reflection

''' <summary>Calls into the forms shared by the test classes.</summary>
Public Module TestUtil
    ''' <summary>Raises a control's own event through its protected On… method, so that only a joined handler runs.</summary>
    Public Sub Raise(control As Object, eventName As String, e As EventArgs)
        control.GetType().GetMethod("On" & eventName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {e.GetType()}, Nothing).Invoke(control, {e})
    End Sub

    ''' <summary>Pumps the message loop until cond holds or 30 s pass; returns cond.</summary>
    Public Function WaitFor(cond As Func(Of Boolean)) As Boolean
        Dim limit = Now.AddSeconds(30)
        While Not cond() AndAlso Now < limit
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Return cond()
    End Function

    ''' <summary>
    ''' Answers the toolkit's own modal dialogs (message, input and file boxes) while a job runs: types
    ''' text, when given, into the input or file-name box, then presses Yes, OK, Save or Open.
    ''' </summary>
    Public Function Answer(Optional text As String = Nothing) As Timer
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each d In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.GetType().Assembly Is GetType(Form).Assembly).ToList()
                                   Dim all As New List(Of Control)
                                   Dim walk As Action(Of Control) = Nothing
                                   walk = Sub(c)
                                              all.Add(c)
                                              For Each k As Control In c.Controls
                                                  walk(k)
                                              Next
                                          End Sub
                                   walk(d)
                                   Dim box = all.FirstOrDefault(Function(c) c.GetType() Is GetType(TextBox) OrElse
                                       (c.GetType() Is GetType(ComboBox) AndAlso CType(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDown))
                                   If text IsNot Nothing AndAlso box IsNot Nothing Then box.Text = text
                                   all.OfType(Of Button)().FirstOrDefault(Function(b) {"Yes", "OK", "Save", "Open"}.Contains(b.Text.Replace("&", "")))?.PerformClick()
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    ''' <summary>Presses the button as the given user, then restores the user; returns the messages it showed.</summary>
    Public Function ClickAs(user As String, button As Button) As List(Of String)
        Dim own = Username
        Try
            Username = user
            Using w As New DialogWatch()
                button.PerformClick()
                Return w.Messages
            End Using
        Finally
            Username = own
        End Try
    End Function

    ''' <summary>Uploads a file (text, or a PNG when content is Nothing) through the program's upload.</summary>
    Public Sub Upload(blobName As String, Optional content As String = Nothing)
        Dim tmp = IO.Path.GetTempFileName()
        If content Is Nothing Then
            Using b As New System.Drawing.Bitmap(120, 80)
                b.Save(tmp, System.Drawing.Imaging.ImageFormat.Png)
            End Using
        Else
            IO.File.WriteAllText(tmp, content)
        End If
        Task.Run(Function() AzureBlobHelper.UploadFileAsync(tmp, blobName)).Wait()
    End Sub
End Module
