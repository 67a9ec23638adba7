''' <summary>
''' Answers the modal dialogs that a tested action opens. Each answer is applied, in order, to the
''' next form that appears; a dialog with no answer left is closed and reported as unexpected.
''' Calls nest: an answer may itself call Answering for the dialogs its own action opens.
''' </summary>
Public Module UiTestHelpers
    Private Class Context
        Public ReadOnly Pending As New Queue(Of Action(Of Form))
        Public ReadOnly Seen As New HashSet(Of Form)
        Public ReadOnly Failures As New List(Of String)
        Public ReadOnly Waits As New List(Of Form)
    End Class

    Private Current As Context

    ''' <summary>Runs action, answering the dialogs it opens; fails if an answer failed or was not used, or a dialog was not expected.</summary>
    Public Sub Answering(ByVal action As Action, ByVal ParamArray answers As Action(Of Form)())
        Dim outer = Current
        Dim ctx As New Context
        For Each f As Form In Application.OpenForms : ctx.Seen.Add(f) : Next
        For Each answer In answers : ctx.Pending.Enqueue(answer) : Next
        Current = ctx
        Try
            Using timer As New Timer With {.Interval = 100}
                AddHandler timer.Tick, Sub() OnTick(ctx)
                timer.Start()
                action()
            End Using
        Finally
            Current = outer
        End Try
        Assert.True(ctx.Failures.Count = 0, String.Join("; ", ctx.Failures))
        Assert.True(ctx.Pending.Count = 0, ctx.Pending.Count & " expected dialog(s) did not open")
    End Sub

    Private Sub OnTick(ByVal ctx As Context)
        If ctx IsNot Current Then Exit Sub
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If ctx.Seen.Contains(f) OrElse Not f.Visible Then Continue For
            ' A dialog is answered once it is active (2 s at most), and its Activated handler has run.
            If Form.ActiveForm IsNot f AndAlso ctx.Waits.Where(Function(w) w Is f).Count() < 20 Then
                ctx.Waits.Add(f)
                Continue For
            End If
            ctx.Seen.Add(f)
            Application.DoEvents()
            If ctx.Pending.Count = 0 Then
                ctx.Failures.Add("unexpected " & f.GetType().Name & ": " & f.Text & " " & MessageText(f))
                f.Close()
                Continue For
            End If
            Try
                ctx.Pending.Dequeue()(f)
            Catch ex As Exception
                ctx.Failures.Add(f.GetType().Name & ": " & ex.Message)
                f.Close()
            End Try
        Next
    End Sub

    ''' <summary>The message of a message box (Mono keeps it in a private field), else "".</summary>
    Public Function MessageText(ByVal f As Form) As String
        Dim field = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Return If(field Is Nothing, "", CStr(field.GetValue(f)))
    End Function

    ''' <summary>An answer that checks the dialog is a T, then acts on it.</summary>
    Public Function Expect(Of T As Form)(ByVal act As Action(Of T)) As Action(Of Form)
        Return Sub(f)
                   Assert.IsType(Of T)(f)
                   act(DirectCast(f, T))
               End Sub
    End Function

    ''' <summary>An answer for a message box: checks its text contains part, then gives result.</summary>
    Public Function Message(ByVal part As String, Optional ByVal result As DialogResult = DialogResult.OK) As Action(Of Form)
        Return Sub(f)
                   f.DialogResult = result
                   Assert.Contains(part, MessageText(f))
               End Sub
    End Function
End Module
