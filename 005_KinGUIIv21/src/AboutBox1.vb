''' <summary>
''' About box: title, version, copyright and description of the program.
''' </summary>
Public NotInheritable Class AboutBox1
    Inherits Form

    Public Sub New()
        Dim info As New Label With {.Dock = DockStyle.Fill, .Padding = New Padding(12),
                                    .Text = My.Application.Info.Title & vbNewLine &
                                            "Version " & My.Application.Info.Version.ToString & vbNewLine &
                                            My.Application.Info.Copyright & vbNewLine & vbNewLine &
                                            My.Application.Info.Description}
        Dim ok As New Button With {.Dock = DockStyle.Bottom, .Text = "OK", .DialogResult = DialogResult.OK}
        Controls.Add(info)
        Controls.Add(ok)
        AcceptButton = ok
        Text = "About " & My.Application.Info.Title
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(420, 220)
    End Sub
End Class
