Option Compare Text

Imports System.IO

''' <summary>
''' Shows the density and correlation pictures of an MCMC fit.
''' </summary>
Public Class frmMCMCGraphs

    Public Sub New(ByVal densityFile As String, ByVal correlationFile As String)
        InitializeComponent()
        loadPicture(picDensity, densityFile)
        loadPicture(picCorrelation, correlationFile)
    End Sub

    ''' <summary>Shows the picture of fileName, or in its place its error text when it can't be read.</summary>
    Private Sub loadPicture(ByVal picture As PictureBox, ByVal fileName As String)
        Try
            picture.Image = Image.FromStream(New MemoryStream(File.ReadAllBytes(fileName)))
        Catch ex As Exception
            Dim column = tlpGraphs.GetColumn(picture)
            tlpGraphs.Controls.Remove(picture)
            tlpGraphs.Controls.Add(New Label With {.Dock = DockStyle.Fill, .Text = fileName & vbNewLine & ex.Message}, column, 0)
        End Try
    End Sub
End Class
