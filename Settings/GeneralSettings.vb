Option Compare Text

Imports System.ComponentModel

''' <summary>
''' All settings of one model: project, optimizer and R paths. Saved inside the model XML, so it
''' keeps a parameterless constructor and public read/write members.
''' </summary>
Public Class GeneralSettings

    Public Property ProjectSettings As New ProjectSettings
    Public Property GeneralOptimizerSettings As New GeneralOptimizerSettings
    Public Property NLLSSettings As New NLLSSettings
    Public Property IRLSSettings As New IRLSSettings
    Public Property MCMCSettings As New MCMCSettings
    Public Property RPaths As New RPaths

    ''' <summary>
    ''' Folder dialog starting at start, else at current. Returns the chosen folder, or current
    ''' when the dialog is cancelled.
    ''' </summary>
    Public Shared Function selectDirectory(ByVal current As String, ByVal start As String) As String
        Using dialog As New FolderBrowserDialog
            dialog.SelectedPath = If(start <> "", start, current)
            If dialog.ShowDialog = DialogResult.OK Then Return dialog.SelectedPath
        End Using
        Return current
    End Function

End Class

Public Class RPaths

    Private myRPath As String = ""

    <DisplayName("Path to R")>
    <Description("Path to R , enter '?' for file dialog")>
    Public Property RPath() As String
        Get
            Return myRPath
        End Get
        Set(ByVal value As String)
            If value = "" Then
                Exit Property
            End If

            If value.Contains("?") Then
                myRPath = GeneralSettings.selectDirectory(RPath, "")
            Else
                myRPath = value
            End If
        End Set
    End Property

End Class
