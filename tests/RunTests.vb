Imports KinGUIIControls
Imports KinGUIIResultViewer
Imports KinGUIIv21

Public Class RunTests

    Private Shared Function kgo(ByVal folder As String, ByVal script As String) As String()
        ' script is the base name with no extension; only the .kgo is read.
        Return File.ReadAllLines(Path.Combine(folder, script & ".kgo"))
    End Function

    ''' <summary>The estimate of parameter name in the script's .kgo, as getInitialValues writes it.</summary>
    Private Shared Function estimate(ByVal folder As String, ByVal script As String, ByVal name As String) As String
        ' The search is limited to the lines from the "Optimised parameters:" heading onward, so
        ' an earlier line with the same name cannot match.
        Dim fitted = kgo(folder, script).SkipWhile(Function(l) l <> "Optimised parameters:")
        ' The trailing space keeps, for example, "k_Parent" from matching a longer name. The value
        ' is parsed and then written back in the current culture, which normalises its form;
        ' "0.06930" becomes "0.0693". The assertions compare this string with InitialValue.
        Return Double.Parse(fitted.First(Function(l) l.StartsWith(name & " ")).Split(" "c)(1)).ToString
    End Function

    <Fact>
    Public Sub Run_FitsEveryScriptThroughRscript()
        UI.Run(Sub()
                   Dim main = MainWithPathway()
                   Dim folder = RunScripts(main)
                   ' The model name is padded to five characters, so "SFO" is followed by two
                   ' spaces before "Parent".
                   Dim report = kgo(folder, "Trial1 LM SFO  Parent")
                   Assert.True(File.Exists(Path.Combine(folder, "Trial1 LM SFO  Parent.kgg")))
                   Assert.True(File.Exists(Path.Combine(folder, "Trial1 LM SFO  Parent.log")))
                   Dim dt50 = report.SkipWhile(Function(l) l <> "Estimated disappearance times:").First(Function(l) l.StartsWith("Parent "))
                   ' The invariant culture reads "." as the decimal point whatever the machine's
                   ' culture is.
                   Assert.InRange(Double.Parse(dt50.Split(" "c)(1), Globalization.CultureInfo.InvariantCulture), 9.0, 11.0)
               End Sub)
    End Sub

    <Fact>
    Public Sub GetInitialValues_TakesFittedValuesIntoCompartments()
        UI.Run(Sub()
                   Dim main = MainWithPathway()
                   Dim folder = RunScripts(main)
                   ' The file must be queued before the click, because the UI timer hands it to
                   ' the file dialog that the menu opens.
                   UI.Files.Enqueue(Path.Combine(folder, "Trial1 LM SFO  Parent.R"))
                   main.tsmiGetInitialValues.PerformClick()
                   Dim parent = Compartment(main, ePosition.A0)
                   Assert.Equal(estimate(folder, "Trial1 LM SFO  Parent", "k_Parent"), parent.Kinetic.SFO.RateConstant.InitialValue)
                   Assert.Equal(estimate(folder, "Trial1 LM SFO  Parent", "k_M1"), Compartment(main, ePosition.A1).Kinetic.SFO.RateConstant.InitialValue)
                   ' Single requires exactly one formation fraction on the parent, the one to M1;
                   ' any other count throws.
                   Assert.Equal(estimate(folder, "Trial1 LM SFO  Parent", "Parent_to_M1"), parent.MetaboliteFFArray.Single.InitialValue)
               End Sub)
    End Sub

    <Fact>
    Public Sub GetInitialValues_TakesTheHockeyStickRates()
        UI.Run(Sub()
                   Dim main = MainWithPathway()
                   Dim parent = Compartment(main, ePosition.A0)
                   parent.Kinetic.SFO.Used = False
                   ' With SFO off and HS on, the HS script is the one that gets read back. "HS"
                   ' padded to five characters is followed by three spaces.
                   parent.Kinetic.HS.Used = True
                   Dim folder = RunScripts(main)
                   Dim script = "Trial1 LM HS   Parent"
                   UI.Files.Enqueue(Path.Combine(folder, script & ".R"))
                   main.tsmiGetInitialValues.PerformClick()
                   ' The arrays are compared element by element, so k1 must land in kFast and k2
                   ' in kSlow.
                   Assert.Equal({estimate(folder, script, "k1_Parent"), estimate(folder, script, "k2_Parent")},
                                {parent.Kinetic.HS.kFast.InitialValue, parent.Kinetic.HS.kSlow.InitialValue})
               End Sub)
    End Sub

    <Fact>
    Public Sub ReassignFromFile_GivesDataByCompartmentName()
        UI.Run(Sub()
                   Dim main = MainWithPathway()
                   Dim changed = Path.Combine(NewFolder(), "changed.txt")
                   ' Each "7.6" in a copy of the data becomes "9.9". A1's last value changes,
                   ' while A0's last value, 2.1, shows the parent column was not mixed up with it.
                   File.WriteAllLines(changed, File.ReadAllLines(DataFile("residues.txt")).Select(Function(l) l.Replace("7.6", "9.9")))
                   UI.Files.Enqueue(changed)
                   main.tsmiReassignresiduesFromFile.PerformClick()
                   Assert.Equal("9.9", Compartment(main, ePosition.A1).CompartmentResidueData.ResidueData.Last)
                   Assert.Equal("2.1", Compartment(main, ePosition.A0).CompartmentResidueData.ResidueData.Last)
               End Sub)
    End Sub

    ''' <summary>The pathway saved through its menu as model.xml, with the example data as first.txt beside it.</summary>
    Private Shared Function savedModel(ByVal main As frmPathWay) As String
        Dim model = Path.Combine(NewFolder(), "model.xml")
        UI.Files.Enqueue(model)
        main.tsmiSaveKinGUIIModel.PerformClick()
        ' first.txt is copied only after the save, so it sits beside model.xml as a data file for
        ' Scan to find.
        File.Copy(DataFile("residues.txt"), Path.Combine(Path.GetDirectoryName(model), "first.txt"))
        KinGUIIv21.My.MySettingsProperty.Settings.myRPath = RHost.Folder()
        Return model
    End Function

    <Fact>
    Public Sub Scan_WritesScriptsAndBatchForEveryDataFile()
        UI.Run(Sub()
                   Dim model = savedModel(MainWithPathway())
                   Dim folder = Path.GetDirectoryName(model)
                   ' second.txt differs from first.txt only where 100.2 becomes 120.2.
                   File.WriteAllLines(Path.Combine(folder, "second.txt"), File.ReadAllLines(DataFile("residues.txt")).Select(Function(l) l.Replace("100.2", "120.2")))
                   ' A fresh main window scans the saved model, so nothing is carried over from
                   ' the window that built it.
                   Dim fresh = NewMain()
                   UI.Files.Enqueue(model)
                   fresh.tsmiScan.PerformClick()
                   Assert.True(File.Exists(Path.Combine(folder, "Scan00 LM SFO  Parent.R")))
                   ' GetFiles gives no guaranteed order, so the last .txt may be either data file.
                   ' Its .bat still refers to Scan01, the second scan, and the expected M0 follows
                   ' from which file that was.
                   Dim last = Directory.GetFiles(folder, "*.txt").Last
                   Assert.Contains("Scan01 LM SFO  Parent.R", File.ReadAllText(Path.ChangeExtension(last, "bat")))
                   Assert.Equal(If(last.EndsWith("second.txt"), "110", "100"), Compartment(fresh, ePosition.A0).Kinetic.SFO.M0.InitialValue)
               End Sub)
    End Sub

    <Fact>
    Public Sub Scan_CancelInTheModelDialogScansNothing()
        UI.Run(Sub()
                   Dim main = MainWithPathway()
                   Dim model = savedModel(main)
                   UI.Files.Enqueue(model)
                   main.tsmiLoadKinGUIIModel.PerformClick()
                   ' Nothing presses Cancel on the next file dialog. Only the two files from
                   ' savedModel may then remain.
                   UI.Files.Enqueue(Nothing)
                   main.tsmiScan.PerformClick()
                   Assert.Equal({"first.txt", "model.xml"}, Directory.GetFiles(Path.GetDirectoryName(model)).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f))
               End Sub)
    End Sub

    <Fact>
    Public Sub UpdatePackages_WritesScriptAndBatchForTheRHost()
        UI.Run(Sub()
                   Dim main = NewMain()
                   Dim working = NewFolder()
                   Dim archive = Path.Combine(working, "KineticEval_0.1.tar.gz")
                   ' An empty file is enough here, since only the archive's path is checked in the
                   ' written script.
                   File.WriteAllText(archive, "")
                   KinGUIIv21.My.MySettingsProperty.Settings.myRPath = RHost.Folder()
                   KinGUIIv21.My.MySettingsProperty.Settings.myWorkingDir = working
                   UI.Files.Enqueue(archive)
                   Try
                       main.tsmiUpdatePackages.PerformClick()
                   Catch ex As ComponentModel.Win32Exception
                       ' The .bat is started through the Windows shell, which is host work that Mono refuses.
                   End Try
                   Dim library = Path.Combine(RHost.Folder(), "library")
                   ' Each doubled quote is a literal quote, so the expected line reads
                   ' install.packages("<archive>",type="source",lib="<R folder>/library").
                   Assert.Contains("install.packages(""" & archive & """,type=""source"",lib=""" & library & """)", File.ReadAllLines(Path.Combine(working, "UpdatePackages.r")))
                   Assert.Contains("""" & Path.Combine(RHost.Folder(), "bin/i386/Rscript.exe") & """ UpdatePackages.r >> UpdatePackages.log", File.ReadAllLines(Path.Combine(working, "UpdatePackages.bat")))
               End Sub)
    End Sub
End Class
