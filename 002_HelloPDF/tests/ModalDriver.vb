Imports System.Reflection

''' <summary>
''' Runs a handler of a program's form the way a click does, and answers in turn each form that
''' it shows, from a timer of the UI thread: an answer acts on the form, Nothing leaves it alone,
''' and a form with no answer left is closed. Captions holds the caption of each form met.
''' </summary>
Public Class ModalDriver
    Private ReadOnly _timer As New Timer With {.Interval = 20}
    Private ReadOnly _met As New HashSet(Of Form)
    Private ReadOnly _answers As Queue(Of Action(Of Form))
    Public ReadOnly Captions As New List(Of String)

    Public Sub New(ByVal ParamArray answers As Action(Of Form)())
        _answers = New Queue(Of Action(Of Form))(answers)
        AddHandler _timer.Tick, AddressOf Answer
    End Sub

    Public Sub Click(ByVal target As Object, ByVal handler As String)
        _met.UnionWith(Application.OpenForms.Cast(Of Form))
        _timer.Start()
        Try
            target.GetType().GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {target, EventArgs.Empty})
        Finally
            _timer.Stop()
        End Try
    End Sub

    ''' <summary>The save dialog: types the file name and presses Save.</summary>
    Public Shared Function SaveAs(ByVal fileName As String) As Action(Of Form)
        Return Sub(dialog)
                   Controls(dialog).OfType(Of ComboBox).First(Function(box) box.DropDownStyle = ComboBoxStyle.DropDown).Text = fileName
                   Press("Save")(dialog)
               End Sub
    End Function

    Public Shared Function Press(ByVal text As String) As Action(Of Form)
        Return Sub(dialog) Controls(dialog).OfType(Of Button).First(Function(button) button.Text.Replace("&", "") = text).PerformClick()
    End Function

    Public Shared Function Controls(ByVal parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control).SelectMany(Function(child) {child}.Concat(Controls(child)))
    End Function

    Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs)
        For Each dialog As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not dialog.Visible OrElse Not _met.Add(dialog) Then Continue For
            Captions.Add(dialog.Text)
            If _answers.Count = 0 Then
                dialog.Close()
            ElseIf _answers.Peek() Is Nothing Then
                _answers.Dequeue()
            Else
                _answers.Dequeue()(dialog)
            End If
        Next
    End Sub
End Class
