Imports System.IO

''' <summary>
''' Shows the density and correlation pictures of an MCMC fit.
''' </summary>
Public Class frmMCMCGraphs
    Inherits Form

    Public Sub New(ByVal densityFile As String, ByVal correlationFile As String)
        Dim layout As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 2, .RowCount = 1}
        layout.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50))
        layout.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50))
        layout.Controls.Add(picture(densityFile), 0, 0)
        layout.Controls.Add(picture(correlationFile), 1, 0)
        Controls.Add(layout)
        Text = "MCMC graphs"
        ClientSize = New Size(1000, 520)
    End Sub

    ''' <summary>The picture of fileName, or its error text when it can't be read.</summary>
    Private Shared Function picture(ByVal fileName As String) As Control
        Try
            Return New PictureBox With {.Dock = DockStyle.Fill, .SizeMode = PictureBoxSizeMode.Zoom,
                                        .Image = Image.FromStream(New MemoryStream(File.ReadAllBytes(fileName)))}
        Catch ex As Exception
            Return New Label With {.Dock = DockStyle.Fill, .Text = fileName & vbNewLine & ex.Message}
        End Try
    End Function
End Class
