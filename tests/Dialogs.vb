Imports System.Reflection

''' <summary>
''' Answers the modal dialogs that a job opens while it runs (message boxes and forms shown with
''' ShowDialog) and keeps what each said, as a user reading and closing them would.
''' </summary>
Public Class Dialogs
    Implements IDisposable

    Private ReadOnly timer As New Timer With {.Interval = 50}
    Private ReadOnly answer As Func(Of Form, String, DialogResult)

    ''' <summary>The text of each dialog answered: a message box's message, or a form's Name.</summary>
    Public ReadOnly Property Seen As New List(Of String)

    ''' <param name="answer">Picks the answer from the dialog and its text; by default Yes.</param>
    Public Sub New(Optional ByVal answer As Func(Of Form, String, DialogResult) = Nothing)
        Me.answer = If(answer, Function(f, s) DialogResult.Yes)
        AddHandler timer.Tick, AddressOf Answer_Open
        timer.Start()
    End Sub

    Private Sub Answer_Open(ByVal sender As Object, ByVal e As EventArgs)
        For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal AndAlso Not x.IsDisposed).ToList()
            Dim msg = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            Dim text = If(msg IsNot Nothing, CStr(msg.GetValue(f)), f.Name)
            Seen.Add(text)
            f.DialogResult = answer(f, text)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Dispose()
    End Sub
End Class
