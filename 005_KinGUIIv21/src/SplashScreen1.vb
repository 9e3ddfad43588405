''' <summary>
''' Splash shown at start (frmStart closes it) and again by About: title and version. A click
''' closes it.
''' </summary>
Public NotInheritable Class SplashScreen1
    Inherits Form

    Public Sub New()
        Dim title As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter, .Font = New Font(Font.FontFamily, 20, FontStyle.Bold),
                                     .Text = My.Application.Info.Title}
        Dim version As New Label With {.Dock = DockStyle.Bottom, .Height = 40, .TextAlign = ContentAlignment.MiddleCenter,
                                       .Text = "Version " & My.Application.Info.Version.ToString & vbNewLine & My.Application.Info.Copyright}
        Controls.Add(title)
        Controls.Add(version)
        AddHandler title.Click, Sub() Close()
        AddHandler version.Click, Sub() Close()
        FormBorderStyle = FormBorderStyle.None
        StartPosition = FormStartPosition.CenterScreen
        BackColor = Color.WhiteSmoke
        ClientSize = New Size(420, 220)
        ShowInTaskbar = False
    End Sub
End Class
