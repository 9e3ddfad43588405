' Designer-maintained part of the frmPathWay window, holding its menu bar, status strip and error
' provider as WithEvents fields, plus public fields for scripts, controls, residue data, settings,
' dates and flags. Because they are WithEvents, any method with a Handles clause on one of these
' controls is wired to its events automatically. Dispose frees the components container before
' letting the base form release the window.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPathWay
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even when disposing the container throws,
        ' so the form's window handle is still released.
        Try
            ' Managed components are released only on an explicit Dispose (disposing True), not
            ' from the finalizer path; components stays Nothing when no container-based component
            ' was created, hence the check.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Assigning a new control to any of these WithEvents fields moves the Handles-bound event
    ''' handlers to the new instance and detaches them from the old one.
    ''' </summary>
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents tsStatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents tsmiFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiLoad As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiLoadResidueData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiLoadKinGUIIModel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiSwitchView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiReset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiSaveKinGUIIModel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiViewRScript As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiProject As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiPreferences As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiPath As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiUpdatePackages As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiResults As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiRun As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents tsmiOptimizer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiRScript As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RunInclBatchScriptToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiAppendBatch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiNewBatchFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiReassignResidueData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiGetInitialValues As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiReassignresiduesFromFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiShowchangelog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiScan As System.Windows.Forms.ToolStripMenuItem

#Region "Variables"

    ''' <summary>
    ''' These fields have no initializers, so they hold Nothing, Date.MinValue or False until some
    ''' code assigns them.
    ''' </summary>
    Public RScripts As List(Of Kinetic.RScript)
    Public MyKinGUIIControls As KinGUIIControls.KinGUIIControls
    Public MyResidueData As ResidueData.ResidueData
    Public MySettings As Settings.GeneralSettings
    ''' <summary>
    ''' Dim at class level makes this field Private, unlike the Public fields around it.
    ''' </summary>
    Dim KinGUIIModellFileName As String
    Public TODate As Date
    Public EDate As Date
    Public myCaller As frmStart
    Public ProVersion As Boolean
    Public isNetworkDeployed As Boolean

#End Region

End Class
