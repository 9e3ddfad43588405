Partial Class Arrow

    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        ' Arrow
        '
        Me.ResumeLayout(False)

    End Sub

End Class
