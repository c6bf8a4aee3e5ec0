Imports System.Reflection

''' <summary>
''' Drives the program's forms as a user would. Clicks go through each control's own OnClick, and the
''' modal dialogs the program opens (message boxes and its own forms) are answered from a queue by a
''' timer that runs inside their modal loops. Every message box shown is recorded in Messages; one
''' that nothing answers is closed with its first button. A form still open a minute after Reset
''' is closed, and the test fails.
''' </summary>
Public Class Ui

    Public Shared ReadOnly Messages As New List(Of String)
    Private Shared ReadOnly answers As New Queue(Of KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form)))
    Private Shared failure As Exception
    Private Shared timer As Timer
    Private Shared deadline As Date

    Public Shared Sub Reset()
        Messages.Clear()
        answers.Clear()
        failure = Nothing
        deadline = Now.AddSeconds(60)
        If timer IsNot Nothing Then timer.Dispose()
        timer = New Timer With {.Interval = 50}
        AddHandler timer.Tick, AddressOf Tick
        timer.Start()
    End Sub

    ''' <summary>The next message box or file dialog is answered with the button of this text.</summary>
    Public Shared Sub Answer(button As String)
        answers.Enqueue(New KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form))(
            Function(f) f.GetType().Namespace = "System.Windows.Forms", Sub(f) Press(f, button)))
    End Sub

    ''' <summary>The next dialog of type T, once open, is handed to act.</summary>
    Public Shared Sub Answer(Of T As Form)(act As Action(Of T))
        answers.Enqueue(New KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form))(
            Function(f) TypeOf f Is T, Sub(f) act(CType(f, T))))
    End Sub

    ''' <summary>Throws what failed inside an answer, and fails when an answer was never used.</summary>
    Public Shared Sub Check()
        If failure IsNot Nothing Then Throw New Exception("An answer to a dialog failed. Messages: " & String.Join(" | ", Messages), failure)
        Assert.True(answers.Count = 0, "A dialog the test expected never opened. Messages: " & String.Join(" | ", Messages))
    End Sub

    Public Shared Sub Click(control As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, {EventArgs.Empty})
    End Sub

    Public Shared Sub DoubleClickCell(grid As DataGridView, row As Integer, column As Integer)
        GetType(DataGridView).GetMethod("OnCellDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, {New DataGridViewCellEventArgs(column, row)})
    End Sub

    ''' <summary>Deletes a grid row as the Delete key does: UserDeletingRow, then, unless cancelled, the row's removal and UserDeletedRow.</summary>
    Public Shared Sub DeleteRow(grid As DataGridView, row As Integer)
        Dim target As DataGridViewRow = grid.Rows(row)
        Dim deleting As New DataGridViewRowCancelEventArgs(target)
        GetType(DataGridView).GetMethod("OnUserDeletingRow", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, {deleting})
        If deleting.Cancel Then Return
        grid.Rows.Remove(target)
        GetType(DataGridView).GetMethod("OnUserDeletedRow", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, {New DataGridViewRowEventArgs(target)})
    End Sub

    ''' <summary>Types a new value into a grid cell, as a user's edit does.</summary>
    Public Shared Sub EditCell(grid As DataGridView, row As Integer, column As Integer, value As Object)
        grid.CurrentCell = grid.Rows(row).Cells(column)
        grid.Rows(row).Cells(column).Value = value
    End Sub

    ''' <summary>Raises a control's Leave and Validated events, as leaving it does.</summary>
    Public Shared Sub Leave(control As Control)
        GetType(Control).GetMethod("OnLeave", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, {EventArgs.Empty})
        GetType(Control).GetMethod("OnValidated", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, {EventArgs.Empty})
    End Sub

    Private Shared Sub Press(f As Control, button As String)
        Dim all As Func(Of Control, IEnumerable(Of Control)) = Nothing
        all = Function(c) c.Controls.Cast(Of Control)().SelectMany(Function(k) {k}.Concat(all(k)))
        all(f).OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = button).PerformClick()
    End Sub

    ' Acts on the topmost open form only. An answer runs after the tick, from the message loop, so
    ' that the dialogs it opens in turn are answered by later ticks.
    Private Shared Sub Tick(sender As Object, e As EventArgs)
        Dim top As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Visible)
        If top Is Nothing Then Return
        If Now > deadline AndAlso top.Modal Then
            failure = New TimeoutException("Still open: " & top.Text)
            top.Close()
            Return
        End If
        If top.Tag Is "answered" Then Return
        Dim isMessage As Boolean = top.GetType().Name = "MessageBoxForm"

        Dim act As Action(Of Form) = Nothing
        If answers.Count > 0 AndAlso answers.Peek().Key(top) Then
            act = answers.Dequeue().Value
        ElseIf isMessage Then
            act = Sub(f) Press(f, f.Controls.OfType(Of Button)().First().Text.Replace("&", ""))
        Else
            Return
        End If
        If isMessage Then Messages.Add(CStr(top.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(top)))
        top.Tag = "answered"
        top.BeginInvoke(New MethodInvoker(
            Sub()
                Try
                    Threading.SynchronizationContext.SetSynchronizationContext(Nothing)
                    act(top)
                Catch ex As Exception
                    failure = ex
                    top.Close()
                End Try
            End Sub))
    End Sub

End Class
