' Designer-side half of the result viewer form: it releases the form's component container on
' disposal and declares grid and menu controls, public fields for project, trial, working folder,
' calling start form and version, and private output and graph-data file names with matching
' string arrays.
Imports ZedGraph

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmKinGUIIResultViewer
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Managed components are released only on an explicit Dispose, not during
            ' finalization, when disposing is False.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base form is still disposed if releasing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents dgvRank As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SaveAppendixToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiStdAppendix As System.Windows.Forms.ToolStripMenuItem

    Public ProjectName As String
    Public TrialName As String
    Public WorkingDir As String
    Public myCaller As KinGUIIResultViewer.frmStart
    Public VersionNumber As String

    ' Command line switches


    Private m_OutputFilename As String
    Private m_GraphDataFileName As String

    Private m_OutputFile() As String
    Private m_GraphDataFile() As String

    ' Standard Output Folder

    ' Optimization with MCMC?

End Class
