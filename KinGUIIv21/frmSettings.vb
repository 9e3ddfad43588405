' Builds a property grid for editing project, optimizer, metadata and system path settings, where
' each init routine appends entries bound either to objects under frmStart.Main.MySettings or to
' My.Settings. The constructor prepares the grid and copies a saved working directory into the
' project settings before any init routine runs. Edits to the R path or working directory are
' copied between the in-memory settings and My.Settings, which is then saved. Option Compare Text
' makes the label comparisons below ignore case.
Option Compare Text

Public Class frmSettings

    Public Sub New()

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Application.CurrentCulture = New System.Globalization.CultureInfo("en-US")

        Me.Text = frmPathWay.Text
        ToolBox.Common.initPGrid(PGridSettings, New Font("Courier New", 12))
        ' An empty saved value leaves WorkingPath unchanged; only a nonempty stored directory
        ' overrides it.
        If My.Settings.myWorkingDir <> "" Then
            frmStart.Main.MySettings.ProjectSettings.WorkingPath = My.Settings.myWorkingDir
        End If

    End Sub

    Public Sub initOptimizer()
        ToolBox.Common.AddClass2PGrid(frmStart.Main.MySettings.GeneralOptimizerSettings, _
                                        PGridSettings, "Optimizer", "General", "General optimizer settings", _
                                        True, False, True, ToolBox.Common.eBowserStyle.Expandable)
        ToolBox.Common.AddClass2PGrid(frmStart.Main.MySettings.NLLSSettings, _
                                        PGridSettings, "Optimizer", "NLLS", "Non linear least square settings", _
                                        True, False, True, ToolBox.Common.eBowserStyle.Expandable)
        ToolBox.Common.AddClass2PGrid(frmStart.Main.MySettings.IRLSSettings, _
                                        PGridSettings, "Optimizer", "IRLS", "Iteratively reweighted least square settings", _
                                        True, False, True, ToolBox.Common.eBowserStyle.Expandable)
        ToolBox.Common.AddClass2PGrid(frmStart.Main.MySettings.MCMCSettings, _
                                        PGridSettings, "Optimizer", "MCMC", "Markov Chain Monte Carlo settings", _
                                        True, False, True, ToolBox.Common.eBowserStyle.Expandable)
    End Sub

    Public Sub initProjectPaths()
        ' Adds the R path and working directory entries first, so a caller of this routine also
        ' gets the system paths.
        initSystemPaths()
        ToolBox.Common.AddProperty2PGrid(frmStart.Main.MySettings.ProjectSettings, "TrialPath", _
                                        PGridSettings, "Paths", "Trial path", _
                                        "Trial path", _
                                        True, False, True, ToolBox.Common.eBowserStyle.NoBrowser)
        ' Item(Count - 1) is the entry the call above just appended, so this line must stay
        ' directly after that call.
        PGridSettings.Item(PGridSettings.Item.Count - 1).OnClick = AddressOf showBrowserDialog

        ToolBox.Common.AddProperty2PGrid(frmStart.Main.MySettings.ProjectSettings, "SwSedSoil", _
                                        PGridSettings, "Study Type", "Sw/Sed or Soil kinetics", _
                                        "Surfacewater/Sediment or Soil kinetics", _
                                        True, False, True, ToolBox.Common.eBowserStyle.NoBrowser)

    End Sub

    Private Function showBrowserDialog(ByVal sender As Object, ByVal e As EventArgs) As Object
        Return "?"
    End Function

    Public Sub initMetadata()
        ' The KeyPress handler recognises this entry by the label "Trial name", so renaming the
        ' label here stops that handler from acting on it.
        ToolBox.Common.AddProperty2PGrid(frmStart.Main.MySettings.ProjectSettings, "TrialName", _
                                        PGridSettings, "Metadata", "Trial name", _
                                        "Do not use special chars like '-', space, '?', '\' etc." & vbNewLine & _
                                        "Will be used as part of the filename", _
                                        True, False, True, ToolBox.Common.eBowserStyle.NoBrowser)

        ToolBox.Common.AddProperty2PGrid(frmStart.Main.MySettings.ProjectSettings, "Comments", _
                                        PGridSettings, "Metadata", "Trial comments", _
                                        "Comments for this trial", _
                                        True, False, True, ToolBox.Common.eBowserStyle.NoBrowser)
    End Sub

    Public Sub initSystemPaths()
        ToolBox.Common.AddProperty2PGrid(My.Settings, _
                                        "myRPath", PGridSettings, "System Paths", "Path to R", _
                                        "Path to R , looks like 'R-x.xx.x'", _
                                        True, False, True, ToolBox.Common.eBowserStyle.NoBrowser)
        ' Attaches the handler to the R path entry just added; the same pattern repeats for the
        ' working directory below.
        PGridSettings.Item(PGridSettings.Item.Count - 1).OnClick = AddressOf showBrowserDialog

        ToolBox.Common.AddProperty2PGrid(My.Settings, _
                                        "myWorkingDir", PGridSettings, "System Paths", "Working directory", _
                                        "Working directory", _
                                        True, False, True, ToolBox.Common.eBowserStyle.NoBrowser)
        PGridSettings.Item(PGridSettings.Item.Count - 1).OnClick = AddressOf showBrowserDialog
    End Sub

    Private Sub PGridSettings_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles PGridSettings.KeyPress
        ' With Option Compare Text, a label of "trial NAME" would also match.
        If PGridSettings.SelectedGridItem.Label = "Trial name" Then
            Dim s As String = ""
            ' Only ASCII letters and digits enter this branch; any other key reaches the grid
            ' unchanged.
            Select Case e.KeyChar
                Case "a"c To "z"c, "A"c To "Z"c, "0"c To "9"c
                    s &= e.KeyChar
                    If s.Length > 9 Then
                        e.Handled = True
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' The labels matched below must equal those given in initSystemPaths, or the edit is not
    ''' copied into the in-memory settings.
    ''' </summary>
    Private Sub PGridSettings_PropertyValueChanged(ByVal s As Object, ByVal e As PropertyValueChangedEventArgs) Handles PGridSettings.PropertyValueChanged
        Select Case e.ChangedItem.Label
            Case "Path to R"
                ' ChangedItem.Value is an Object and is assigned through an implicit conversion to
                ' the RPath property.
                frmStart.Main.MySettings.RPaths.RPath = e.ChangedItem.Value

                ' Reads back RPath rather than the event value, so the value saved is whatever the
                ' RPath setter stored.
                My.Settings.myRPath = frmStart.Main.MySettings.RPaths.RPath
            Case "Working directory"
                frmStart.Main.MySettings.ProjectSettings.WorkingPath = e.ChangedItem.Value
                My.Settings.myWorkingDir = frmStart.Main.MySettings.ProjectSettings.WorkingPath
        End Select
        ' Saves after every edit, including edits to entries not matched above.
        My.Settings.Save()
        ' Redraws the grid so entries showing mirrored values display the updated text.
        PGridSettings.Refresh()
    End Sub
End Class
