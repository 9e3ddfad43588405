Imports KinGUIIControls
Imports KinGUIIv21

Public Class ScriptTests

    ''' <summary>Main with the pathway and data, a trial path and trial name.</summary>
    Private Shared Function prepared() As frmPathWay
        Dim main = MainWithPathway()
        ' Trial path and name must be set before frmViewScript is created, because the script
        ' texts and file names are read from them.
        main.MySettings.ProjectSettings.TrialPath = NewFolder()
        main.MySettings.ProjectSettings.TrialName = "Trial1"
        Return main
    End Function

    <Fact>
    Public Sub ViewScript_SavesOneScriptPerParentKinetic()
        UI.Run(Sub()
                   Dim main = prepared()
                   Compartment(main, ePosition.A0).Kinetic.FOMC.Used = True
                   ' The view is built after FOMC is switched on. Its SFO and FOMC boxes then hold
                   ' scripts, and DFOP stays empty.
                   Dim view As New frmViewScript
                   Assert.Contains("type = ""SFO""", view.rtfSFO.Text)
                   Assert.Contains("type = ""FOMC""", view.rtfFOMC.Text)
                   Assert.Equal("", view.rtfDFOP.Text)
                   view.tsmiSave_Click(Nothing, Nothing)
                   view.tsmiSaveBatchFile_Click(Nothing, Nothing)
                   Dim folder = main.MySettings.ProjectSettings.TrialPath
                   Assert.True(File.Exists(Path.Combine(folder, "Trial1 LM SFO  Parent.R")))
                   Assert.True(File.Exists(Path.Combine(folder, "Trial1 LM FOMC Parent.R")))
                   Assert.Contains("Rscript.exe ""Trial1 LM SFO  Parent.R""", File.ReadAllText(Path.Combine(folder, "StartRScript.bat")))

                   ' This click adds a B1 compartment with no data, so the next save reports
                   ' missing residue data.
                   Click(Arrow(main, ePosition.A1, ePosition.B1))
                   view.tsmiSaveScripts.PerformClick()
                   Assert.Contains("No residue data assigned!", UI.Messages)
                   ' With the trial folder gone, the next save reports a wrong trial path instead.
                   Directory.Delete(folder, True)
                   view.tsmiSaveScripts.PerformClick()
                   Assert.Contains("Wrong Trial path ", UI.Messages)
                   ' A fresh window with no assigned data still saves, and reports the OK status
                   ' with its path.
                   Dim empty = NewMain()
                   empty.MySettings.ProjectSettings.TrialPath = NewFolder()
                   empty.MySettings.ProjectSettings.TrialName = "Trial1"
                   Dim none As New frmViewScript
                   none.tsmiSaveScripts.PerformClick()
                   Assert.Equal("Writing scripts OK! Path=" & empty.MySettings.ProjectSettings.TrialPath, none.stlblViewScript.Text)
               End Sub)
    End Sub
End Class
