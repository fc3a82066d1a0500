Imports System.Reflection

''' <summary>
''' Runs a handler of a program's form the way a click does, and answers in turn each modal
''' dialog that it opens, from a timer of the UI thread: the save dialog gets a file name, any
''' other dialog is closed. Captions holds the caption of each dialog answered.
''' </summary>
Public Class ModalDriver
    Private ReadOnly _timer As New Timer With {.Interval = 100}
    Private ReadOnly _answered As New HashSet(Of Form)
    Private ReadOnly _fileName As String
    Public ReadOnly Captions As New List(Of String)

    Public Sub New(ByVal fileName As String)
        _fileName = fileName
        AddHandler _timer.Tick, AddressOf Answer
    End Sub

    Public Sub Click(ByVal target As Object, ByVal handler As String)
        _timer.Start()
        Try
            target.GetType().GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {target, EventArgs.Empty})
        Finally
            _timer.Stop()
        End Try
    End Sub

    Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs)
        For Each dialog As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not dialog.Modal OrElse Not dialog.Visible OrElse Not _answered.Add(dialog) Then Continue For
            Captions.Add(dialog.Text)
            Dim fileName = Controls(dialog).OfType(Of ComboBox).FirstOrDefault(Function(box) box.DropDownStyle = ComboBoxStyle.DropDown)
            If _fileName IsNot Nothing AndAlso fileName IsNot Nothing Then
                fileName.Text = _fileName
                Controls(dialog).OfType(Of Button).First(Function(button) button.Text.Replace("&", "") = "Save").PerformClick()
            Else
                dialog.Close()
            End If
        Next
    End Sub

    Private Shared Function Controls(ByVal parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control).SelectMany(Function(child) {child}.Concat(Controls(child)))
    End Function
End Class
