Imports System.Reflection

''' <summary>Calls into the forms shared by the test classes.</summary>
Public Module TestUtil
    ''' <summary>Calls a form's private method (a handler or a step of a job) by name.</summary>
    Public Function Run(f As Object, name As String, ParamArray args() As Object) As Object
        Return f.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, args)
    End Function

    ''' <summary>Pumps the message loop until cond holds or 30 s pass; returns cond.</summary>
    Public Function WaitFor(cond As Func(Of Boolean)) As Boolean
        Dim limit = Now.AddSeconds(30)
        While Not cond() AndAlso Now < limit
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Return cond()
    End Function
End Module
