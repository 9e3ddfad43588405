Option Compare Text

''' <summary>
''' About box: title, version, copyright and description of the program.
''' </summary>
Public NotInheritable Class AboutBox1

    Private Sub AboutBox1_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Me.Text = "About " & My.Application.Info.Title
        lblInfo.Text = My.Application.Info.Title & vbNewLine &
                       "Version " & My.Application.Info.Version.ToString & vbNewLine &
                       My.Application.Info.Copyright & vbNewLine & vbNewLine &
                       My.Application.Info.Description
    End Sub
End Class
