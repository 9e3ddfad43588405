Imports KinGUIIControls
Imports KinGUIIResultViewer

Public Class ViewerTests

    ''' <summary>
    ''' The folder of the one run shared by every test in this class. It stays Nothing until script
    ''' is first called.
    ''' </summary>
    Private Shared results As String

    ''' <summary>SFO and DFOP fits of the example data, run once through Run.</summary>
    Private Shared Function script(ByVal model As String) As String
        If results Is Nothing Then
            Dim main = MainWithPathway()
            ' DFOP is turned on alongside SFO, so a single run writes both scripts to the same
            ' folder.
            Compartment(main, ePosition.A0).Kinetic.DFOP.Used = True
            results = RunScripts(main)
        End If
        ' PadRight(5) turns "SFO" into "SFO  " and leaves "DFOP " with one space, giving "Trial1
        ' LM SFO  Parent.R" and "Trial1 LM DFOP Parent.R".
        Return Path.Combine(results, "Trial1 LM " & model.PadRight(5) & "Parent.R")
    End Function

    Private Shared Function Overview() As frmOverview
        ' This is the viewer project's default instance. After Dispose, the next call returns a
        ' new, empty form.
        Return KinGUIIResultViewer.My.MyProject.Forms.frmOverview
    End Function

    Private Shared Function shown(ByVal model As String) As frmKinGUIIResultViewer
        Return shownFile(script(model))
    End Function

    Private Shared Function shownFile(ByVal scriptFile As String) As frmKinGUIIResultViewer
        Dim viewer As New frmKinGUIIResultViewer(Nothing, False)
        viewer.RFiles.Add(scriptFile)
        ' startshow runs only after RFiles holds the script, and it reads that script's results.
        viewer.startshow()
        Return viewer
    End Function

    ''' <summary>The model's script and results copied to a new folder, the .kgo lines passed through edit.</summary>
    Private Shared Function changedResult(ByVal model As String, ByVal edit As Func(Of IEnumerable(Of String), IEnumerable(Of String))) As String
        ' The copy goes to a new folder, so the shared results stay unchanged for the other tests.
        ' The .R and .kgg files are copied as they are; only the .kgo passes through edit.
        Dim copy = Path.Combine(NewFolder(), Path.GetFileName(script(model)))
        File.Copy(script(model), copy)
        File.Copy(Path.ChangeExtension(script(model), "kgg"), Path.ChangeExtension(copy, "kgg"))
        File.WriteAllLines(Path.ChangeExtension(copy, "kgo"), edit(File.ReadAllLines(Path.ChangeExtension(script(model), "kgo"))))
        Return copy
    End Function

    <Fact>
    Public Sub OneResult_ShowsReportGraphsAndSummary()
        UI.Run(Sub()
                   Dim viewer = shown("SFO")
                   ' The DT50 is kept as text from the .kgo, because the report is expected to
                   ' show it verbatim.
                   Dim dt50 = File.ReadAllLines(Path.ChangeExtension(script("SFO"), "kgo")).SkipWhile(Function(l) l <> "Estimated disappearance times:").First(Function(l) l.StartsWith("Parent ")).Split(" "c)(1)
                   Assert.Empty(UI.Messages)
                   Assert.Contains(dt50, viewer.rtfResultStd.Text)
                   Assert.Contains("Parent", viewer.rtfResultDetailed.Text)
                   Assert.Equal({"Parent", "M1"}, viewer.tscbxShowCompounds.Items.Cast(Of String))
                   Assert.Equal("Parent SFO", viewer.dgvSummary.Rows(0).Cells(0).Value)
                   Assert.Contains("KinEval", viewer.rtbRScript.Text)
                   ' CurveList is indexed by curve label; "GRParent" is the parent's fit curve.
                   Assert.True(viewer.myPaneFit.CurveList("GRParent").IsVisible)
                   Assert.True(viewer.myPaneResidue.CurveList(0).Points.Count > 0)
                   viewer.Close()

                   ' Parent has one value fewer than M1, as when a parent residue is missing.
                   viewer = shownFile(changedResult("SFO", Function(lines) lines.Where(Function(l) Not l.Contains(" 99.8 "))))
                   Assert.Contains("Compartment M1", viewer.rtfResultDetailed.Text)
                   viewer.Close()
                   ' Every parent line ending in " DFOP" is replaced with an NA value, which the
                   ' standard report marks "NA*".
                   viewer = shownFile(changedResult("DFOP", Function(lines) lines.Select(Function(l) If(l.StartsWith("Parent ") AndAlso l.EndsWith(" DFOP"), "Parent NA 30 DFOP", l))))
                   Assert.Contains("NA*", viewer.rtfResultStd.Text)
                   Assert.Empty(UI.Messages)
                   viewer.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub TwoResults_FillTheOverview()
        UI.Run(Sub()
                   ' Disposing Overview gives a new default instance with no rows left from
                   ' earlier tests.
                   Overview.Dispose()
                   Dim viewer As New frmKinGUIIResultViewer(Nothing, False)
                   viewer.RFiles.AddRange({script("SFO"), script("DFOP")})
                   viewer.startshow()
                   Assert.Empty(UI.Messages)
                   Assert.True(Overview.Visible)
                   Assert.Equal(4, Overview.dgvOverview.Rows.Count)
                   Assert.Contains(" (DFOP)", Overview.dgvOverview.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)))
                   ' Index 1 picks M1, so only the curves labelled with M1 are expected to stay
                   ' visible.
                   Overview.tscmbCompartment.SelectedIndex = 1
                   Assert.True(Overview.myPaneOverview.CurveList.Where(Function(c) c.IsVisible).All(Function(c) c.Label.Text.EndsWith("M1")))
                   Assert.Contains(Overview.myPaneOverview.CurveList, Function(c) c.IsVisible AndAlso c.Label.Text = " (SFO)M1")
               End Sub)
    End Sub

    <Fact>
    Public Sub ReadOutputFile_ShowsTheChosenScript()
        UI.Run(Sub()
                   Dim viewer As New frmKinGUIIResultViewer(Nothing, False)
                   UI.Files.Enqueue(script("DFOP"))
                   viewer.tsmiReadOutputFile.PerformClick()
                   Assert.Equal("Parent DFOP", viewer.dgvSummary.Rows(0).Cells(0).Value)
                   ' The viewer already holds a result, so the second click gives a message
                   ' instead of reading another file.
                   viewer.tsmiReadOutputFile.PerformClick()
                   Assert.Contains("Open another instance of the viewer!", UI.Messages)
               End Sub)
    End Sub

    <Fact>
    Public Sub PickCompound_ShowsItsGraphs()
        UI.Run(Sub()
                   Dim viewer = shown("SFO")
                   ' Items are Parent and M1, so index 1 picks M1.
                   viewer.tscbxShowCompounds.SelectedIndex = 1
                   Assert.True(viewer.myPaneFit.CurveList("GRM1").IsVisible)
                   Assert.False(viewer.myPaneFit.CurveList("GRParent").IsVisible)
                   Assert.Contains("M1", viewer.myPaneFit.Title.Text)
                   viewer.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Layout_ShowsGraphsOrReport()
        UI.Run(Sub()
                   Dim viewer = shown("SFO")
                   ' The lambda reads the visibility again each time it is called, after each menu
                   ' click.
                   Dim layout = Function() {viewer.zedPlot.Visible, viewer.zedResidues.Visible, viewer.TabControl.Visible}
                   viewer.FitToolStripMenuItem.PerformClick()
                   Assert.Equal({True, False, False}, layout())
                   viewer.ResidualsToolStripMenuItem.PerformClick()
                   Assert.Equal({False, True, False}, layout())
                   viewer.BothToolStripMenuItem.PerformClick()
                   Assert.Equal({True, True, False}, layout())
                   viewer.ReportToolStripMenuItem.PerformClick()
                   Assert.Equal({False, False, True}, layout())
                   viewer.AllToolStripMenuItem.PerformClick()
                   Assert.Equal({True, True, True}, layout())
                   viewer.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Preferences_TitleFollowsAndIsSaved()
        UI.Run(Sub()
                   Overview.Dispose()
                   Dim viewer = shown("SFO")
                   ' A new GUID makes the title unique, so the setting checked after Reload cannot
                   ' be left over from an earlier run.
                   Dim title = "Fit " & Guid.NewGuid.ToString("N")
                   viewer.txtFitTitle.Text = title & "?"
                   ' The appendix text is taken here and must be unchanged after the title changes
                   ' again.
                   Dim appendix = Overview.rtbAppendix.Text
                   Assert.Contains("Results of the kinetic evaluation", appendix)
                   viewer.txtFitTitle.Text = title
                   Assert.Equal(appendix, Overview.rtbAppendix.Text)
                   Assert.StartsWith(title, viewer.myPaneFit.Title.Text)
                   viewer.tsmiSaveTitle2pref.PerformClick()
                   ' Reload rereads the stored settings, so FitTitle is checked as saved.
                   KinGUIIResultViewer.My.MySettingsProperty.Settings.Reload()
                   Assert.Equal(title, KinGUIIResultViewer.My.MySettingsProperty.Settings.FitTitle)
                   viewer.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub SaveAppendix_WritesTheReportAsRtf()
        UI.Run(Sub()
                   Dim viewer = shown("SFO")
                   viewer.tsmiStdAppendix.PerformClick()
                   Dim rtf = Path.Combine(NewFolder(), "appendix.rtf")
                   UI.Files.Enqueue(rtf)
                   viewer.SaveAppendixToolStripMenuItem.PerformClick()
                   ' An RTF document starts with "{\rtf".
                   Assert.StartsWith("{\rtf", File.ReadAllText(rtf))
                   Assert.Contains("Parent", File.ReadAllText(rtf))
                   viewer.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub RightClick_CopiesTheReport()
        UI.Run(Sub()
                   Dim viewer = shown("SFO")
                   ' OnMouseDown is protected and is invoked with a single right-button press at
                   ' (5, 5).
                   viewer.rtfResultStd.GetType.GetMethod("OnMouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(viewer.rtfResultStd, {New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0)})
                   Assert.Contains("Copied to clipboard", UI.Messages)
                   ' The clipboard is read on the UI thread, which runs in a single-threaded
                   ' apartment.
                   Assert.Equal(viewer.rtfResultStd.Text, Clipboard.GetText)
                   viewer.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub MCMCResult_ShowsDensityAndCorrelationPictures()
        UI.Run(Sub()
                   Dim main = MainWithPathway()
                   UI.OnOpen(Of KinGUIIv21.frmSettings)(Sub(f)
                                                            Grid.Edit(f.PGridSettings, "Used optimizer", Settings.eOptimizer.MCMC, "General")
                                                            ' The MCMC iteration count and burn-in are set
                                                            ' before the run, so the script is written with
                                                            ' them.
                                                            Grid.Edit(f.PGridSettings, "No of Iterations", 300, "MCMC")
                                                            Grid.Edit(f.PGridSettings, "Burn-in length", 100, "MCMC")
                                                            f.Close()
                                                        End Sub)
                   main.tsmiOptimizer.PerformClick()
                   Dim folder = RunScripts(main)
                   Dim viewer As New frmKinGUIIResultViewer(Nothing, False)
                   viewer.RFiles.Add(Path.Combine(folder, "Trial1 LM SFO  Parent.R"))
                   viewer.startshow()
                   Assert.True(viewer.tsmiMCMCGraphs.Available)
                   Dim pictures As Integer = 0
                   ' The handler is registered before the click, because frmMCMCGraphs opens
                   ' modally. It counts the pictures that hold an image.
                   UI.OnOpen(Of frmMCMCGraphs)(Sub(f)
                                                   pictures = {f.picDensity, f.picCorrelation}.Count(Function(p) p.Image IsNot Nothing)
                                                   f.Close()
                                               End Sub)
                   viewer.tsmiMCMCGraphs.PerformClick()
                   Assert.Equal(2, pictures)
               End Sub)
    End Sub

    <Fact>
    Public Sub ViewerProgram_ShowsTheScriptOnItsCommandLine()
        Dim exe = Path.Combine(Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly.Location), "KinGUIIResultViewer.exe")
        Dim scriptFile As String = Nothing
        ' Only script runs on the UI thread, since it may create forms; the rest of this test runs
        ' outside UI.Run.
        UI.Run(Sub() scriptFile = script("SFO"))
        Dim windows = ""
        Using viewer = Process.Start(New ProcessStartInfo("mono", """" & exe & """ """ & scriptFile & """") With {.UseShellExecute = False})
            For i = 1 To 60
                ' xdotool looks for a window whose name contains the script's base name. It polls
                ' up to 60 times, 500 ms apart, for about 30 seconds.
                Using search = Process.Start(New ProcessStartInfo("xdotool", "search --name """ & Path.GetFileNameWithoutExtension(scriptFile) & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                    windows = search.StandardOutput.ReadToEnd.Trim
                    search.WaitForExit()
                End Using
                If windows <> "" Then Exit For
                Threading.Thread.Sleep(500)
            Next
            ' The viewer is killed whether or not its window was found.
            viewer.Kill()
        End Using
        Assert.NotEqual("", windows)
    End Sub
End Class
