' Drives the pathway form outside its designer code. The constructor builds fresh settings and
' residue data objects, and the Load event fills in the stored working and R directories by
' searching a parent folder. Menu handlers route model saving and loading through shared XML
' helpers and report results in the status label. A successful load replaces MySettings.
' Compartment clicks open a property dialog. The switch-view item's own caption holds the toggle
' state. Option Compare Text makes the string comparisons below case-insensitive.
Option Compare Text

Imports System.IO
Imports KinGUIIControls
Partial Public Class frmPathWay
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent must run first so the controls exist. MySettings is later replaced by
    ''' loadKinGUIIModel.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        MySettings = New Settings.GeneralSettings
        MyResidueData = New ResidueData.ResidueData
    End Sub

    ''' <summary>
    ''' Runs on every load of the form, before any menu item can be used.
    ''' </summary>
    Private Sub frmPathWay_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        checkPaths()
    End Sub

    ''' <summary>
    ''' Setting working directories etc...
    ''' </summary>
    Private Sub checkPaths()
        Dim dirPath As String = ""
        Dim directories() As String = {}
        Dim messages As New List(Of String)
        ' Directory searching happens only when the application is not network deployed; otherwise
        ' the stored settings are kept unchanged.
        If isNetworkDeployed Then
        Else
            ' mypath is the parent of the application folder and dirPath is one level higher. For
            ' an application in A\B\C, mypath is A\B and dirPath is A.
            Dim mypath As String = Directory.GetParent(My.Application.Info.DirectoryPath).FullName
            dirPath = My.Computer.FileSystem.GetParentPath(mypath)
            ' Try binaries
            If mypath.EndsWith("bin") Then
                dirPath = "D:\VS201Projects\KinGUII\Release\KinGUII"
            End If
            '
            If My.Settings.myWorkingDir = "" OrElse Not IO.Directory.Exists(My.Settings.myWorkingDir) Then
                Try
                    ' The array is reset first, so if GetDirectories throws (for example, dirPath
                    ' is missing), the swallowed exception leaves zero entries.
                    directories = {}
                    directories = IO.Directory.GetDirectories(dirPath)
                    ' Keeps only subfolder paths containing WorkingDir, compared
                    ' case-insensitively.
                    directories = Filter(directories, "WorkingDir", True, CompareMethod.Text)
                Catch ex As Exception
                End Try
                ' Accepted only when exactly one folder matches; zero or several matches leave the
                ' setting as it was.
                If directories.Length = 1 Then
                    My.Settings.myWorkingDir = directories.First
                    messages.Add("'Working directory' set to " & My.Settings.myWorkingDir)
                Else
                End If
            End If
            ' Unlike the working directory, only existence is tested, so an empty stored R path
            ' also triggers the search for folders containing R-.
            If Not IO.Directory.Exists(My.Settings.myRPath) Then
                Try
                    directories = {}
                    directories = IO.Directory.GetDirectories(dirPath)
                    directories = Filter(directories, "R-", True, CompareMethod.Text)
                Catch ex As Exception
                End Try
                ' Same rule as above: a unique match is required.
                If directories.Length = 1 Then
                    My.Settings.myRPath = directories.First
                    messages.Add("'R' installation directory' set to " & My.Settings.myRPath)
                Else
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns the chosen path on success, or an empty string when the dialog is cancelled or the
    ''' save throws.
    ''' </summary>
    Private Function saveKinGUIIModel() As String
        Dim saveDialog As New SaveFileDialog
        Dim fileName As String = ""
        With saveDialog
            ' Reset clears any earlier dialog state before the options below are applied.
            .Reset()
            .AutoUpgradeEnabled = True
            .RestoreDirectory = True
            .InitialDirectory = My.Settings.myWorkingDir
            .CheckPathExists = True
            .AddExtension = True
            .DefaultExt = "xml"
            .Filter = "KinGUII model xml files (*.xml)|*.xml"
        End With
        If saveDialog.ShowDialog = DialogResult.OK Then
            fileName = saveDialog.FileName
        Else
            With tsStatusLabel
                .ForeColor = Color.Black
                .Text = "IO dialog aborted by user"
            End With
            Return ""
        End If
        '
        ' Save Model as KinGUII XML file
        '
        Try
            ' The form's controls and MySettings are written together to the chosen file.
            saveKinGUII2XML(Me, fileName, MySettings)
            With tsStatusLabel
                .ForeColor = Color.Black
                .Text = "KinGUII model saved as '" & fileName & "'"
            End With
            Return fileName
        Catch ex As Exception
            With tsStatusLabel
                .ForeColor = Color.Red
                .Text = ex.Message
            End With
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Sets the form-level KinGUIIModellFileName, which ends up empty whenever no model was loaded.
    ''' </summary>
    Private Sub loadKinGUIIModel()
        Dim openDialog As New OpenFileDialog
        Dim loadedModel As KinGUIIXMLInfo
        With openDialog
            .Reset()
            .AutoUpgradeEnabled = True
            .RestoreDirectory = True
            .InitialDirectory = My.Settings.myWorkingDir
            ' CheckFileExists makes the dialog return only paths of existing files.
            .CheckFileExists = True
            .AddExtension = True
            .DefaultExt = "xml"
            .Filter = "KinGUII xml files (*.xml)|*.xml"
        End With
        If openDialog.ShowDialog = DialogResult.OK Then
            KinGUIIModellFileName = openDialog.FileName
        Else
            With tsStatusLabel
                .ForeColor = Color.Black
                .Text = "IO dialog aborted by user"
            End With
            KinGUIIModellFileName = ""
            Exit Sub
        End If
        '
        ' Load Model from KinGUIIAPP file
        '
        Try
            loadedModel = loadKinGUIIControlsFromXML(Me, KinGUIIModellFileName)
            With tsStatusLabel
                .ForeColor = Color.Black
                .Text = "Load KinGUII model from '" & KinGUIIModellFileName & "'"
            End With
        Catch ex As Exception
            With tsStatusLabel
                .ForeColor = Color.Red
                .Text = ex.Message
            End With
            ' This is cleared so that a failed load leaves no file name for a model that was not
            ' loaded. The current settings stay as they are.
            KinGUIIModellFileName = ""
            Exit Sub
        End Try
        ' Reached only after a successful load, so the settings change together with the controls.
        MySettings = loadedModel.Settings
    End Sub

    Private Sub resetPathway()
        Try
            ' Any exception from the reset appears in red in the status label instead of
            ' propagating.
            resetKinGUII(Me)
            With tsStatusLabel
                .ForeColor = Color.Black
                .Text = "Reset KinGUII Pathway OK"
            End With
        Catch ex As Exception
            With tsStatusLabel
                .ForeColor = Color.Red
                .Text = ex.Message
            End With
        End Try
    End Sub
    ''' <summary>
    ''' Shared handler for the thirteen compartment controls. The dialog opens only when the
    ''' compartment has non-empty residue data. An exception raised during that check is ignored,
    ''' and the dialog still opens.
    ''' </summary>
    Private Sub Compartment_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmpA0.Click, CmpA1.Click, CmpB1.Click, CmpC1.Click, CmpD1.Click, CmpA2.Click, CmpA3.Click, CmpB2.Click, CmpB3.Click, CmpC2.Click, CmpC3.Click, CmpD2.Click, CmpD3.Click
        Dim model As KinGUIICompartment
        model = CType(sender, KinGUIICompartment)
        Try
            If Not IsNothing(model.CompartmentResidueData) AndAlso model.CompartmentResidueData.ResidueData.Length <> 0 Then
            Else
                Exit Sub
            End If
        Catch ex As Exception
        End Try
        Dim pForm As New frmModelProperties(model)
        pForm.ShowDialog()
        ' The modal dialog is disposed as soon as it closes, and focus then returns to the pathway
        ' form.
        pForm.Dispose()
        Me.Focus()
    End Sub
    ''' <summary>
    ''' Once residue data has been assigned, a second load is refused. The dialog opens only when
    ''' loadResidueData reports success.
    ''' </summary>
    Private Sub tsmiLoadResidueData_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiLoadResidueData.Click
        Try
            If Not IsNothing(frmResidueData.ResidueData.CompartmentResidueData) Then
                MsgBox("Please restart KinGUII v2.1 to clean up before reading new data", MsgBoxStyle.Exclamation, "Restart KinGUII v2.1")
                Exit Sub
            End If
            If frmResidueData.loadResidueData("") Then frmResidueData.ShowDialog()
            If MyResidueData.FileName <> "" Then
                tsStatusLabel.Text = "Load residue data from " & MyResidueData.FileName
            End If
        Catch ex As Exception
            MsgBox("Fatal error reading / reassigning residue data!", MsgBoxStyle.Exclamation)
            ' On any failure, this form closes with DialogResult set to Retry.
            DialogResult = DialogResult.Retry
            Me.Close()
        End Try
    End Sub
    Private Sub tsmiSaveKinGUIIModel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiSaveKinGUIIModel.Click
        saveKinGUIIModel()
    End Sub

    Private Sub tsmiLoadKinGUIIModel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiLoadKinGUIIModel.Click
        loadKinGUIIModel()
    End Sub
    ''' <summary>
    ''' The viewer is shown only when its RScripts is set. Finally disposes it on every path,
    ''' including the early exit.
    ''' </summary>
    Private Sub tsmiViewRScript_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiViewRScript.Click
        Dim viewRScriptsForm As New frmViewScript
        Try
            If IsNothing(viewRScriptsForm.RScripts) Then
                Exit Sub
            End If
            viewRScriptsForm.ShowDialog()
        Catch ex As Exception
        Finally
            viewRScriptsForm.Dispose()
        End Try
    End Sub
    Private Sub tsmiSwitchView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiSwitchView.Click
        Dim tsmi As ToolStripMenuItem
        tsmi = CType(sender, ToolStripMenuItem)
        ' The caption is the toggle state. A caption reading All compartments passes True and
        ' relabels the item; any other caption passes False and restores that label.
        Select Case tsmi.Text
            Case Is = "All compartments"
                tsmi.Text = "Used compartments only"
                switchOnOffNotusedControls(Me, True)
            Case Else
                tsmi.Text = "All compartments"
                switchOnOffNotusedControls(Me, False)
        End Select
    End Sub
End Class
