''' <summary>
''' Help > About: the program's title and version, and a button that closes the box.
''' </summary>
Public NotInheritable Class AboutBox
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' OK is both AcceptButton and CancelButton and has DialogResult OK, so Enter, Esc and a click
    ''' all close the box, and ShowDialog returns OK each time.
    ''' </summary>
    Public Sub New()
        Dim lblVersion As New Label With {.Text = My.Application.Info.Title & vbNewLine & String.Format(My.Resources.VersionX0, My.Application.Info.Version), .AutoSize = True, .Location = New Point(12, 12)}
        Dim btnOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(213, 60)}
        ' The caption is AboutX0 filled with the title; ViewHelpAndExitMenus expects the About box
        ' to show this text.
        Me.Text = String.Format(My.Resources.AboutX0, My.Application.Info.Title)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(300, 95)
        Me.AcceptButton = btnOK
        Me.CancelButton = btnOK
        Me.Controls.AddRange({lblVersion, btnOK})
    End Sub

End Class
