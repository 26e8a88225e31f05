Imports System.Reflection

''' <summary>
''' Answers the modal dialogs that a test's steps open, from the test's own thread: a WinForms
''' timer finds each new modal window and answers it by the first unused rule whose text its
''' caption and text contain. An answer "=text" fills the dialog's text or file name box and
''' accepts it; any other answer clicks the button of that name. A dialog that no rule fits is
''' accepted. Every dialog is kept in Seen as "caption: text".
''' </summary>
Friend Class Dialogs
    Implements IDisposable

    Private ReadOnly timer As New Timer With {.Interval = 50}
    Private ReadOnly rules As New List(Of String())
    Private ReadOnly answered As New HashSet(Of Form)
    Public ReadOnly Seen As New List(Of String)

    Public Sub New(ByVal ParamArray matchesAndAnswers() As String)
        For i As Integer = 0 To matchesAndAnswers.Length - 2 Step 2
            rules.Add({matchesAndAnswers(i), matchesAndAnswers(i + 1)})
        Next
        AddHandler timer.Tick, AddressOf Answer
        timer.Start()
    End Sub

    Public Function Saw(ByVal text As String) As Boolean
        Return Seen.Any(Function(s) s.Contains(text))
    End Function

    Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs)
        For Each dialog As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not dialog.Modal OrElse Not dialog.Visible OrElse answered.Contains(dialog) Then Continue For
            answered.Add(dialog)
            AddHandler dialog.VisibleChanged, AddressOf Forget
            Dim field As FieldInfo = dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            Dim text As String = dialog.Text + ": " + If(field IsNot Nothing, CStr(field.GetValue(dialog)),
                String.Join(" ", dialog.Controls.OfType(Of Label)().Select(Function(l) l.Text)))
            Seen.Add(text)
            Dim rule As String() = rules.FirstOrDefault(Function(r) text.Contains(r(0)))
            Dim reply As String = If(rule Is Nothing, "=", rule(1))
            rules.Remove(rule)
            Dim button As IButtonControl = dialog.AcceptButton
            If reply.StartsWith("=") Then
                Dim box As Control = dialog.Controls.OfType(Of TextBox)().FirstOrDefault()
                If box Is Nothing Then box = dialog.Controls.OfType(Of ComboBox)().FirstOrDefault(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown)
                If box IsNot Nothing AndAlso reply.Length > 1 Then box.Text = reply.Substring(1)
            Else
                button = dialog.Controls.OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = reply)
            End If
            dialog.BeginInvoke(New MethodInvoker(AddressOf button.PerformClick))
        Next
    End Sub

    ' Mono shows a file dialog's window again the next time.
    Private Sub Forget(ByVal sender As Object, ByVal e As EventArgs)
        RemoveHandler CType(sender, Form).VisibleChanged, AddressOf Forget
        answered.Remove(CType(sender, Form))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Dispose()
    End Sub
End Class
