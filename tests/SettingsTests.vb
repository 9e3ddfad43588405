Imports System.Xml.Serialization
Imports KinGUIIv21

Public Class SettingsTests

    <Fact>
    Public Sub Optimizer_EditReachesSettingsAndScript()
        UI.Run(Sub()
                   Dim main = MainWithPathway()
                   UI.OnOpen(Of frmSettings)(Sub(f)
                                                 Grid.Edit(f.PGridSettings, "Used optimizer", Settings.eOptimizer.NLLS, "General")
                                                 Grid.Edit(f.PGridSettings, "Max. no of iterations", 7, "General")
                                                 f.Close()
                                             End Sub)
                   main.tsmiOptimizer.PerformClick()
                   Assert.Equal(Settings.eOptimizer.NLLS, main.MySettings.GeneralOptimizerSettings.UsedOptimizer)
                   main.MySettings.ProjectSettings.TrialPath = NewFolder()
                   main.MySettings.ProjectSettings.TrialName = "Trial1"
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
                   KinGUIIv21.My.MySettingsProperty.Settings.myRPath = ""
                   UI.OnOpen(Of frmSettings)(Sub(f)
                                                 Grid.Edit(f.PGridSettings, "Trial path", folder)
                                                 Assert.False(Grid.Edit(f.PGridSettings, "Trial path", Path.Combine(folder, "missing")))
                                                 Assert.True(Grid.Edit(f.PGridSettings, "Path to R", RHost.Folder()))
                                                 f.Close()
                                             End Sub)
                   main.tsmiProject.PerformClick()
                   Assert.Equal(folder, main.MySettings.ProjectSettings.TrialPath)
                   Assert.StartsWith(Path.GetFileName(folder), main.MySettings.ProjectSettings.TrialName)
                   Assert.Equal(RHost.Folder(), main.MySettings.RPaths.RPath)
                   KinGUIIv21.My.MySettingsProperty.Settings.Reload()
                   Assert.Equal(RHost.Folder(), KinGUIIv21.My.MySettingsProperty.Settings.myRPath)

                   Dim fresh = NewMain()
                   UI.Answer = DialogResult.Yes
                   fresh.MySettings.ProjectSettings.TrialPath = "*"
                   Assert.Equal(folder, fresh.MySettings.ProjectSettings.TrialPath)
                   Assert.Contains("Use last trial path?" & vbNewLine & folder, UI.Messages)
               End Sub)
    End Sub

    <Fact>
    Public Sub GeneralSettings_XmlRoundTripKeepsOptimizerChoice()
        Dim general As New Settings.GeneralSettings
        general.GeneralOptimizerSettings.UsedOptimizer = Settings.eOptimizer.MCMC
        general.MCMCSettings.NIter = 1234
        Dim serializer As New XmlSerializer(GetType(Settings.GeneralSettings))
        Dim text As New StringWriter
        serializer.Serialize(text, general)
        Dim copy = CType(serializer.Deserialize(New StringReader(text.ToString)), Settings.GeneralSettings)
        Assert.Equal(Settings.eOptimizer.MCMC, copy.GeneralOptimizerSettings.UsedOptimizer)
        Assert.Equal(1234, copy.MCMCSettings.NIter)
    End Sub
End Class
