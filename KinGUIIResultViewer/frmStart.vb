Option Compare Text

''' <summary>
''' Opener of viewers: a viewer's reset asks it for a fresh one.
''' </summary>
Public Class frmStart
    Inherits Form

    Public Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim viewer As New frmKinGUIIResultViewer(Nothing, False)
        viewer.myCaller = Me
        viewer.Show()
    End Sub
End Class
