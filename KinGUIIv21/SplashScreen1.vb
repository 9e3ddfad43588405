Option Compare Text

''' <summary>
''' Splash shown at start (frmStart closes it) and again by About: title and version. A click
''' closes it.
''' </summary>
Public NotInheritable Class SplashScreen1

    Private Sub SplashScreen1_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        lblTitle.Text = My.Application.Info.Title
        lblVersion.Text = "Version " & My.Application.Info.Version.ToString & vbNewLine & My.Application.Info.Copyright
    End Sub

    Private Sub SplashScreen1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblTitle.Click, lblVersion.Click
        Me.Close()
    End Sub
End Class
