Imports System.Reflection

''' <summary>
''' Answers the modal dialogs that the code under test opens, as a user would: on each tick the
''' next button in the list is clicked on the open modal form that shows it. What each answered
''' form said (a message box's text, or a form's labels) is kept in Messages.
''' </summary>
Friend Class DialogAnswers
    Implements IDisposable

    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly _buttons As Queue(Of String)
    Private ReadOnly _timer As New Timer With {.Interval = 50}

    Public Sub New(ParamArray buttons As String())
        _buttons = New Queue(Of String)(buttons)
        AddHandler _timer.Tick, AddressOf Answer
        _timer.Start()
    End Sub

    Public ReadOnly Property Unanswered As Integer
        Get
            Return _buttons.Count
        End Get
    End Property

    Private Sub Answer(sender As Object, e As EventArgs)
        If _buttons.Count = 0 Then Return
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            Dim button = f.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Text = _buttons.Peek())
            If Not f.Modal OrElse button Is Nothing Then Continue For
            ' Mono draws a message box's text itself and keeps it in this field.
            Dim text = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            Messages.Add(If(text IsNot Nothing, CStr(text.GetValue(f)),
                            String.Join(" ", f.Controls.OfType(Of Label)().Select(Function(l) l.Text))))
            _buttons.Dequeue()
            button.PerformClick()
            Return
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Dispose()
    End Sub
End Class
