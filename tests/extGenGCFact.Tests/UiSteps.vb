''' <summary>
''' Works the module's modal dialogs as a user would: each step waits until a form that it matches
''' is shown, then acts on it. When no step has been done for 20 seconds every open form is closed,
''' so that a step that never comes, or fails, fails the test instead of hanging it.
''' </summary>
Friend Class UiSteps

    Private ReadOnly steps As New Queue(Of KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form)))
    Private ReadOnly watch As New Stopwatch
    Private added, done As Integer
    Private WithEvents timer As New Timer With {.Interval = 50}

    Public Sub Add(Of T As Form)(action As Action(Of T))
        Add(Function(f) TypeOf f Is T, Sub(f) action(CType(f, T)))
    End Sub

    Public Sub Add(match As Func(Of Form, Boolean), action As Action(Of Form))
        steps.Enqueue(New KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form))(match, action))
        added += 1
        watch.Restart()
        timer.Start()
    End Sub

    ''' <summary>
    ''' Every step added has been done.
    ''' </summary>
    Public ReadOnly Property AllDone As Boolean
        Get
            Return done = added
        End Get
    End Property

    Public Shared Function Find(Of T As Control)(form As Form, name As String) As T
        Return CType(form.Controls.Find(name, True)(0), T)
    End Function

    Private Sub timer_Tick(sender As Object, e As EventArgs) Handles timer.Tick
        If AllDone Then
            timer.Stop()
        ElseIf watch.Elapsed.TotalSeconds > 20 Then
            timer.Stop()
            For Each open In Application.OpenForms.Cast(Of Form).Reverse().ToList()
                open.Close()
            Next
        ElseIf steps.Count > 0 Then
            Dim form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Visible AndAlso steps.Peek().Key(f))
            If form Is Nothing Then Return
            Dim action = steps.Dequeue().Value
            ' Run from the message queue, not inside this tick: the action may open a modal dialog,
            ' whose loop must go on ticking.
            form.BeginInvoke(Sub()
                                 action(form)
                                 done += 1
                                 watch.Restart()
                             End Sub)
        End If
    End Sub
End Class
