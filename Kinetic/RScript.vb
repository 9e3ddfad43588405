Option Compare Text

''' <summary>
''' One generated R script: its file name without extension and its lines.
''' </summary>
Public Class RScript
    Public Property FileName As String
    Public Property Lines As New List(Of String)

    Public Sub New(ByVal FileName As String)
        Me.FileName = FileName
    End Sub
End Class
