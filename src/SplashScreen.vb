''' <summary>
''' Shown by the application framework while the main form loads: the program's title and version
''' over the splash bitmap.
''' </summary>
Public NotInheritable Class SplashScreen
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Dim lblTitle As New Label With {.Text = My.Application.Info.Title, .AutoSize = True, .Location = New Point(16, 16), .BackColor = Color.Transparent, .Font = New Font(Font.FontFamily, 14, FontStyle.Bold)}
        Dim lblVersion As New Label With {.Text = String.Format(My.Resources.VersionX0, My.Application.Info.Version), .AutoSize = True, .Location = New Point(16, 56), .BackColor = Color.Transparent}
        Me.FormBorderStyle = FormBorderStyle.FixedSingle
        Me.ControlBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ClientSize = New Size(420, 200)
        Me.BackgroundImage = My.Resources.splash_kc_support
        Me.BackgroundImageLayout = ImageLayout.Stretch
        Me.Controls.AddRange({lblTitle, lblVersion})
    End Sub

End Class
