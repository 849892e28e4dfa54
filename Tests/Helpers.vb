Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Calls into the forms as the programs join them, and answers their dialogs.
''' </summary>
Module Helpers

    Public ReadOnly Srv As String = If(Environment.GetEnvironmentVariable("FILEROUTER_SRV"), "/tmp/filerouter-srv")
    Public ReadOnly StubLog As String = If(Environment.GetEnvironmentVariable("FILEROUTER_STUB_LOG"), "/tmp/filerouter-stubs.log")

    ''' <summary>Calls a member that the form keeps to itself (an event handler).</summary>
    Public Function CallPrivate(ByVal obj As Object, ByVal name As String, ParamArray args As Object()) As Object
        Dim m As MethodInfo = obj.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
        Try
            Return m.Invoke(obj, args)
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Function

    Public Function GetField(ByVal obj As Object, ByVal name As String) As Object
        Return obj.GetType().GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(obj)
    End Function

    ''' <summary>
    ''' Answers each modal dialog that opens while the returned timer runs, in order; a message box
    ''' is recorded in Shown and closed with its answer.
    ''' </summary>
    Public Function Answer(ByVal shown As List(Of String), ParamArray actions As Action(Of Form)()) As Timer
        Dim known As New HashSet(Of Form)(Application.OpenForms.Cast(Of Form)())
        Dim queue As New Queue(Of Action(Of Form))(actions)
        Dim t As New Timer() With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                   If known.Contains(f) OrElse Not f.Visible Then Continue For
                                   known.Add(f)
                                   shown.Add(f.GetType().Name & ":" & String.Join("|", AllText(f)))
                                   Dim act As Action(Of Form) = If(queue.Count > 0, queue.Dequeue(), Sub(x) x.Close())
                                   ' Run after the tick, so that a dialog the action opens is answered too.
                                   f.BeginInvoke(act, f)
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    Public Function Reply(ByVal result As DialogResult) As Action(Of Form)
        Return Sub(f) f.DialogResult = result
    End Function

    Private Function AllText(ByVal c As Control) As List(Of String)
        Dim l As New List(Of String) From {c.Text}
        For Each ch As Control In c.Controls
            l.AddRange(AllText(ch))
        Next
        Return l
    End Function

    Public Function StubCalls() As String
        Return If(File.Exists(StubLog), File.ReadAllText(StubLog), "")
    End Function

    Public Function NewDir(ByVal name As String) As String
        Dim d As String = Path.Combine(Path.GetTempPath(), "frtest-" & name & "-" & Guid.NewGuid().ToString("N").Substring(0, 6))
        Directory.CreateDirectory(d)
        Return d
    End Function

    ''' <summary>Waits until the condition holds (at most 15 s), pumping the form's messages.</summary>
    Public Function WaitFor(ByVal cond As Func(Of Boolean)) As Boolean
        Dim limit As DateTime = Now.AddSeconds(15)
        While Not cond() AndAlso Now < limit
            Application.DoEvents()
            Threading.Thread.Sleep(100)
        End While
        Return cond()
    End Function

End Module
