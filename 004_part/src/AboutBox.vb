''' <summary>
''' Help › About Report: the program's title and version, and an OK button.
''' </summary>
Public Class AboutBox
    Inherits Form

    Public Sub New()
        Dim info As New Label()
        info.AutoSize = True
        info.Location = New Point(20, 20)
        ' ControlChars.NewLine puts the title and the version on separate lines of the auto-sized
        ' label.
        info.Text = String.Format("{0}{1}Version {2}", My.Application.Info.Title, ControlChars.NewLine, My.Application.Info.Version)

        Dim okButton As New Button()
        ' When the box is shown modally, this DialogResult closes it and returns OK to the caller.
        ' AcceptButton below lets Enter do the same.
        okButton.DialogResult = DialogResult.OK
        okButton.Location = New Point(120, 80)
        okButton.Text = "OK"

        Me.AcceptButton = okButton
        Me.ClientSize = New Size(210, 115)
        Me.Controls.Add(info)
        Me.Controls.Add(okButton)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        ' CenterParent centres the box over its owner when it is opened with ShowDialog.
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = String.Format("About {0}", My.Application.Info.Title)
    End Sub
End Class
