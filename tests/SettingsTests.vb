Imports KinGUIIv21

Public Class SettingsTests

    <Fact>
    Public Sub Optimizer_EditReachesSettingsAndScript()
        UI.Run(Sub()
                   Dim main = MainWithPathway()
                   ' The handler has to be registered before the click, because the settings form
                   ' is modal and the click returns only after the handler closes it.
                   UI.OnOpen(Of frmSettings)(Sub(f)
                                                 Grid.Edit(f.PGridSettings, "Used optimizer", Settings.eOptimizer.NLLS, "General")
                                                 Grid.Edit(f.PGridSettings, "Max. no of iterations", 7, "General")
                                                 f.Close()
                                             End Sub)
                   main.tsmiOptimizer.PerformClick()
                   Assert.Equal(Settings.eOptimizer.NLLS, main.MySettings.GeneralOptimizerSettings.UsedOptimizer)
                   main.MySettings.ProjectSettings.TrialPath = NewFolder()
                   main.MySettings.ProjectSettings.TrialName = "Trial1"
                   ' The first generated script is joined with LF so its settings can be searched
                   ' as one text.
                   Dim script = String.Join(vbLf, New frmViewScript().RScripts.First.Lines)
                   Assert.Contains("evalMethod = 'NLLS'", script)
                   Assert.Contains("maxIter = 7", script)
               End Sub)
    End Sub

    <Fact>
    Public Sub ProjectAndPaths_TrialPathRulesAndSavedPaths()
        UI.Run(Sub()
                   Dim main = NewMain()
                   Dim folder = NewFolder()
                   ' Emptying myRPath first shows that the value checked later came from the grid
                   ' edit.
                   KinGUIIv21.My.MySettingsProperty.Settings.myRPath = ""
                   UI.OnOpen(Of frmSettings)(Sub(f)
                                                 Grid.Edit(f.PGridSettings, "Trial path", folder)
                                                 ' A missing subfolder is rejected as a trial path,
                                                 ' so Edit returns False and the earlier folder
                                                 ' stays.
                                                 Assert.False(Grid.Edit(f.PGridSettings, "Trial path", Path.Combine(folder, "missing")))
                                                 Assert.True(Grid.Edit(f.PGridSettings, "Path to R", RHost.Folder()))
                                                 f.Close()
                                             End Sub)
                   main.tsmiProject.PerformClick()
                   Assert.Equal(folder, main.MySettings.ProjectSettings.TrialPath)
                   ' The trial name is expected to start with the folder's name, which here is
                   ' "kinguiitest" followed by the GUID.
                   Assert.StartsWith(Path.GetFileName(folder), main.MySettings.ProjectSettings.TrialName)
                   Assert.Equal(RHost.Folder(), main.MySettings.RPaths.RPath)
                   ' Reload rereads the stored settings, so the equality shows that "Path to R"
                   ' was saved, not just held in memory.
                   KinGUIIv21.My.MySettingsProperty.Settings.Reload()
                   Assert.Equal(RHost.Folder(), KinGUIIv21.My.MySettingsProperty.Settings.myRPath)
               End Sub)
    End Sub

    <Fact>
    Public Sub TrialPathStar_TakesTheLastPathOnlyOnYes()
        UI.Run(Sub()
                   Dim folder = NewFolder()
                   ' These settings belong to the first window. NewMain on the next line disposes
                   ' that window, but its settings object is still used.
                   Dim settings = NewMain().MySettings.ProjectSettings
                   Dim before = settings.TrialPath
                   ' A path set through another window becomes the last trial path that "*" later
                   ' offers.
                   NewMain().MySettings.ProjectSettings.TrialPath = folder
                   UI.Answer = DialogResult.No
                   ' Answering No keeps the path this object had before.
                   settings.TrialPath = "*"
                   Assert.Equal(before, settings.TrialPath)

                   NewMain().MySettings.ProjectSettings.TrialPath = folder
                   UI.Answer = DialogResult.Yes
                   settings.TrialPath = "*"
                   Assert.Equal(folder, settings.TrialPath)
                   ' The question is asked on each "*" assignment, so there are two in all with
                   ' the same text.
                   Assert.Equal(2, UI.Messages.FindAll(Function(m) m = "Use last trial path?" & vbNewLine & folder).Count)
               End Sub)
    End Sub
End Class
