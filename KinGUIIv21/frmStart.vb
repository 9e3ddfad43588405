Option Compare Text

Public Class frmStart

    Public Main As frmPathWay

    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        If Main IsNot Nothing Then
            Main.Hide()
            Main.Dispose()
            Main = Nothing
        End If
        ' Any earlier main window is disposed first, so only one exists at a time.
        Main = New frmPathWay
        Main.myCaller = Me
        Main.ShowDialog()
        ' Retry keeps the start window open.
        If Main.DialogResult = Windows.Forms.DialogResult.Retry Then Exit Sub
        Me.Close()
    End Sub

    Private Sub StartForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Dim Run As Boolean = True
        ' Activated fires again when a closed main window hands the focus back, while the loop
        ' below still runs; that call leaves the loop to the first one.
        Static Running As Boolean
        If Running Then Exit Sub
        Running = True
        Try
            ' Activated can fire more than once, so errors from closing the splash screen are
            ' ignored.
            SplashScreen1.Close()
        Catch ex As Exception

        End Try
        ' The main window is reopened for as long as it closes with Retry.
        While Run
            If Main IsNot Nothing Then
                Main.Hide()
                Main.Dispose()
                Main = Nothing
            End If
            Main = New frmPathWay
            Main.myCaller = Me
            Main.ShowDialog()
            If Main.DialogResult = Windows.Forms.DialogResult.Retry Then
            Else
                Run = False
            End If
        End While
        Running = False
        Me.Close()
    End Sub

End Class
