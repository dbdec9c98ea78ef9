<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Answers the modal windows that a job opens, while it is alive. On Mono a message box is a form
''' in Application.OpenForms: its text is kept in Messages and it is answered with Reply. Any other
''' modal window is handed to Work, and closed if Work leaves it open; what Work throws is
''' thrown again at Dispose.
''' </summary>
Public Class Dialogs
    Implements IDisposable

    Public ReadOnly Messages As New List(Of String)
    Public Reply As DialogResult = DialogResult.OK
    Public Work As Action(Of Form)
    Private ReadOnly handled As New List(Of Form)
    Private failure As Exception
    Private WithEvents timer As New Timer With {.Interval = 50, .Enabled = True}

    Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs) Handles timer.Tick
        For Each form As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not form.Modal OrElse Not form.Visible OrElse handled.Contains(form) Then Continue For
            handled.Add(form)
            RemoveHandler form.VisibleChanged, AddressOf Forget
            AddHandler form.VisibleChanged, AddressOf Forget
            Dim text As Reflection.FieldInfo = form.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            If text IsNot Nothing Then
                Messages.Add(CStr(text.GetValue(form)))
                form.DialogResult = Reply
            Else
                ' Work runs after this tick, so that the timer answers the windows it opens.
                form.BeginInvoke(Sub()
                                     Try
                                         If Work IsNot Nothing Then Work(form)
                                     Catch ex As Exception
                                         failure = ex
                                     End Try
                                     If Not form.IsDisposed AndAlso form.Visible Then form.Close()
                                 End Sub)
            End If
        Next
    End Sub

    ''' <summary>A window that is hidden is answered again when it is shown again, as Dialog1 is.</summary>
    Private Sub Forget(ByVal sender As Object, ByVal e As EventArgs)
        If Not DirectCast(sender, Form).Visible Then handled.Remove(DirectCast(sender, Form))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Dispose()
        If failure IsNot Nothing Then Throw New Exception("A window's work failed", failure)
    End Sub

    ''' <summary>Raises a control's protected event method, such as OnClick, as a user's action does.</summary>
    Public Shared Sub Raise(ByVal control As Control, ByVal method As String, ByVal e As EventArgs)
        control.GetType().GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {e.GetType()}, Nothing).Invoke(control, {e})
    End Sub
End Class
