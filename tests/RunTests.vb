Imports KinGUIIControls
Imports KinGUIIResultViewer
Imports KinGUIIv21

Public Class RunTests

    Private Shared Function kgo(ByVal folder As String, ByVal script As String) As String()
        Return File.ReadAllLines(Path.Combine(folder, script & ".kgo"))
    End Function

    <Fact>
    Public Sub Run_FitsEveryScriptThroughRscript()
        UI.Run(Sub()
                   Dim main = MainWithPathway()
                   Dim folder = RunScripts(main)
                   Dim report = kgo(folder, "Trial1 LM SFO  Parent")
                   Assert.True(File.Exists(Path.Combine(folder, "Trial1 LM SFO  Parent.kgg")))
                   Assert.True(File.Exists(Path.Combine(folder, "Trial1 LM SFO  Parent.log")))
                   Dim dt50 = report.SkipWhile(Function(l) l <> "Estimated disappearance times:").First(Function(l) l.StartsWith("Parent "))
                   Assert.InRange(Double.Parse(dt50.Split(" "c)(1), Globalization.CultureInfo.InvariantCulture), 9.0, 11.0)
               End Sub)
    End Sub

    <Fact>
    Public Sub GetInitialValues_TakesFittedValuesIntoCompartments()
        UI.Run(Sub()
                   Dim main = MainWithPathway()
                   Dim folder = RunScripts(main)
                   Dim fitted = kgo(folder, "Trial1 LM SFO  Parent").SkipWhile(Function(l) l <> "Optimised parameters:").ToArray
                   Dim value = Function(name As String) fitted.First(Function(l) l.StartsWith(name & " ")).Split(" "c)(1)
                   UI.Files.Enqueue(Path.Combine(folder, "Trial1 LM SFO  Parent.R"))
                   main.tsmiGetInitialValues.PerformClick()
                   Dim parent = Compartment(main, ePosition.A0)
                   Assert.Equal(Double.Parse(value("k_Parent")).ToString, parent.Kinetic.SFO.RateConstant.InitialValue)
                   Assert.Equal(Double.Parse(value("k_M1")).ToString, Compartment(main, ePosition.A1).Kinetic.SFO.RateConstant.InitialValue)
                   Assert.Equal(Double.Parse(value("Parent_to_M1")).ToString, parent.MetaboliteFFArray.Single.InitialValue)
               End Sub)
    End Sub

    <Fact>
    Public Sub ReassignAndScan_GiveDataByNameAndWriteBatches()
        UI.Run(Sub()
                   Dim main = MainWithPathway()
                   Dim folder = NewFolder()
                   KinGUIIControls.KinGUIIControls.saveKinGUII2XML(main, Path.Combine(folder, "model.xml"), main.MySettings)
                   File.WriteAllLines(Path.Combine(folder, "first.txt"), File.ReadAllLines(DataFile("residues.txt")))
                   File.WriteAllLines(Path.Combine(folder, "second.txt"), File.ReadAllLines(DataFile("residues.txt")).Select(Function(l) l.Replace("100.2", "120.2")))

                   Dim fresh = NewMain()
                   KinGUIIControls.KinGUIIControls.loadKinGUIIControlsFromXML(fresh, Path.Combine(folder, "model.xml"))
                   UI.Files.Enqueue(Path.Combine(folder, "first.txt"))
                   fresh.tsmiReassignresiduesFromFile.PerformClick()
                   Assert.Equal("7.6", Compartment(fresh, ePosition.A1).CompartmentResidueData.ResidueData.Last)

                   KinGUIIv21.My.MySettingsProperty.Settings.myRPath = RHost.Folder()
                   UI.Files.Enqueue(Path.Combine(folder, "model.xml"))
                   fresh.tsmiScan.PerformClick()
                   Assert.True(File.Exists(Path.Combine(folder, "Scan00 LM SFO  Parent.R")))
                   Dim last = Directory.GetFiles(folder, "*.txt").Last
                   Assert.Contains("Scan01 LM SFO  Parent.R", File.ReadAllText(Path.ChangeExtension(last, "bat")))
                   Assert.Equal(If(last.EndsWith("second.txt"), "110", "100"), Compartment(fresh, ePosition.A0).Kinetic.SFO.M0.InitialValue)
               End Sub)
    End Sub

    <Fact>
    Public Sub UpdatePackages_WritesScriptAndBatchForTheRHost()
        UI.Run(Sub()
                   Dim main = NewMain()
                   Dim working = NewFolder()
                   Dim archive = Path.Combine(working, "KineticEval_0.1.tar.gz")
                   File.WriteAllText(archive, "")
                   KinGUIIv21.My.MySettingsProperty.Settings.myRPath = RHost.Folder()
                   KinGUIIv21.My.MySettingsProperty.Settings.myWorkingDir = working
                   UI.Files.Enqueue(archive)
                   ' Starting the .bat through the Windows shell is host work that Mono refuses.
                   Assert.ThrowsAny(Of Exception)(Sub() main.tsmiUpdatePackages.PerformClick())
                   Dim library = Path.Combine(RHost.Folder(), "library")
                   Assert.Contains("install.packages(""" & archive & """,type=""source"",lib=""" & library & """)", File.ReadAllLines(Path.Combine(working, "UpdatePackages.r")))
                   Assert.Contains("""" & Path.Combine(RHost.Folder(), "bin/i386/Rscript.exe") & """ UpdatePackages.r >> UpdatePackages.log", File.ReadAllLines(Path.Combine(working, "UpdatePackages.bat")))
               End Sub)
    End Sub
End Class
