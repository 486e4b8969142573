' Answers Form1's modal dialogs as a user would: a timer on the test's own thread finds the open
' dialog and posts a click on its button, the next of the given answers ("OK" once they are used
' up), so that a dialog opened by that click is answered too.
' Each message box is noted as "caption: text".
Friend Class DialogAnswerer
    Implements IDisposable

    Public ReadOnly Seen As New List(Of String)
    Private ReadOnly answers As Queue(Of String)
    Private WithEvents timer As New Timer With {.Interval = 100}

    Public Sub New(ParamArray answers() As String)
        Me.answers = New Queue(Of String)(answers)
        timer.Start()
    End Sub

    Private Sub Answer() Handles timer.Tick
        For Each dialog As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            Dim answer As String = If(answers.Count > 0, answers.Peek(), "OK")
            Dim button As Button = FindButton(dialog, answer)
            If Not dialog.Modal OrElse button Is Nothing Then Continue For
            Dim text = dialog.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            If text IsNot Nothing Then Seen.Add(dialog.Text + ": " + text.GetValue(dialog))
            If answers.Count > 0 Then answers.Dequeue()
            dialog.BeginInvoke(New MethodInvoker(AddressOf button.PerformClick))
        Next
    End Sub

    Private Shared Function FindButton(ByVal parent As Control, ByVal caption As String) As Button
        For Each child As Control In parent.Controls
            If TypeOf child Is Button AndAlso child.Text.Replace("&", "") = caption Then Return child
            Dim found As Button = FindButton(child, caption)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Dispose()
    End Sub
End Class
