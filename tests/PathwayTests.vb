Imports KinGUIIControls
Imports KinGUIIv21

''' <summary>
''' The tests drive the program's forms the way a user would, with PerformClick on menu items and
''' buttons, and then check the state the forms hold. That state is the compartments' connections,
''' names, residue values and kinetics, and the texts shown. A handler given to UI.OnOpen is
''' registered before the click that is expected to bring up its form, and what it records is
''' asserted only after that click returns.
''' </summary>
Public Class PathwayTests

    <Fact>
    Public Sub Start_OpensPathwayWindowWithAllControls()
        UI.Run(Sub()
                   ' counts stays Nothing unless the handler runs, so a pathway window that never
                   ' reaches the handler makes the final assertion fail on Nothing rather than on
                   ' wrong numbers.
                   Dim counts As Integer() = Nothing
                   UI.OnOpen(Of frmPathWay)(Sub(f)
                                                ' Splits the compartments on whether PathwayPosition
                                                ' is Sink. The expected {13, 13, 40} therefore means
                                                ' 13 compartments that are not sinks, 13 sink
                                                ' compartments and 40 arrows.
                                                counts = {f.Controls.OfType(Of KinGUIICompartment).Count(Function(c) c.PathwayPosition <> ePosition.Sink),
                                                          f.Controls.OfType(Of KinGUIICompartment).Count(Function(c) c.PathwayPosition = ePosition.Sink),
                                                          f.Controls.OfType(Of KinGUIIArrow).Count}
                                                ' The window is closed once counted, so no pathway
                                                ' window is left open after the test.
                                                f.Close()
                                            End Sub)
                   Dim start As New frmStart
                   start.Show()
                   start.btnStart.PerformClick()
                   Assert.Equal({13, 13, 40}, counts)
                   ' Starting the pathway must dispose the start form, not merely hide it.
                   Assert.True(start.IsDisposed)
               End Sub)
    End Sub

    <Fact>
    Public Sub ArrowClick_ConnectsAndDisconnects()
        UI.Run(Sub()
                   Dim main = NewMain()
                   ' The arrow is kept in toA1 so the same arrow can be clicked a second time
                   ' further down.
                   Dim toA1 = Arrow(main, ePosition.A0, ePosition.A1)
                   Click(toA1)
                   Click(Arrow(main, ePosition.A1, ePosition.Sink))
                   Assert.Equal(Color.Black, toA1.ArrowColor)
                   ' A connection is recorded on both ends by position name: A1 appears in A0's
                   ' Comp_Metabolites, and A0 appears in A1's Comp_Parents.
                   Assert.Equal({"A1"}, Compartment(main, ePosition.A0).Comp_Metabolites)
                   Assert.Equal({"A0"}, Compartment(main, ePosition.A1).Comp_Parents)
                   Assert.Equal({"Sink"}, Compartment(main, ePosition.A1).Comp_Metabolites)
                   Assert.True(Sink(main, ePosition.A1).Connected)
                   ' A connected compartment is shown in bold.
                   Assert.True(Compartment(main, ePosition.A0).Font.Bold)

                   ' A second click on the same arrow disconnects it and turns the arrow gray. A0
                   ' has no other link, so it is no longer Connected. A1 stays Connected through
                   ' its arrow to Sink, but its Comp_Parents list is left empty.
                   Click(toA1)
                   Assert.Equal(Color.Gray, toA1.ArrowColor)
                   Assert.False(Compartment(main, ePosition.A0).Connected)
                   Assert.Empty(Compartment(main, ePosition.A1).Comp_Parents)
                   Assert.True(Compartment(main, ePosition.A1).Connected)
               End Sub)
    End Sub

    <Fact>
    Public Sub ArrowClick_DisconnectKeepsTheOtherFormationFractions()
        UI.Run(Sub()
                   Dim main = NewMain()
                   ' A0 gets three metabolites, A1, B1 and C1, and so holds one formation fraction
                   ' entry for each of them in MetaboliteFFArray.
                   For Each metabolite In {ePosition.A1, ePosition.B1, ePosition.C1}
                       Click(Arrow(main, ePosition.A0, metabolite))
                   Next
                   ' Gives only the C1 fraction the value 0.3, so the end of the test can tell
                   ' whether the surviving entry keeps its edited value.
                   Compartment(main, ePosition.A0).MetaboliteFFArray.Single(Function(ff) ff.MetabolitePosition = ePosition.C1).InitialValue = "0.3"
                   Click(Arrow(main, ePosition.A0, ePosition.A1))
                   Click(Arrow(main, ePosition.A0, ePosition.B1))
                   ' Single throws unless exactly one entry is left. This also checks that
                   ' disconnecting A1 and B1 removed their two entries.
                   Dim left = Compartment(main, ePosition.A0).MetaboliteFFArray.Single
                   Assert.Equal({"C1", "0.3"}, {left.MetabolitePosition.ToString, left.InitialValue})
               End Sub)
    End Sub

    <Fact>
    Public Sub SwitchView_HidesUnusedControls()
        UI.Run(Sub()
                   Dim main = MainWithPathway()
                   ' After the first click the menu item reads "Used compartments only". B1 and
                   ' its arrow from A0 are then hidden while A1 stays visible, and a second click
                   ' shows B1 again.
                   main.tsmiSwitchView.PerformClick()
                   Assert.Equal("Used compartments only", main.tsmiSwitchView.Text)
                   Assert.False(Compartment(main, ePosition.B1).Visible)
                   Assert.True(Compartment(main, ePosition.A1).Visible)
                   Assert.False(Arrow(main, ePosition.A0, ePosition.B1).Visible)
                   main.tsmiSwitchView.PerformClick()
                   Assert.True(Compartment(main, ePosition.B1).Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub LoadResidueData_AssignsColumnsOnceAndReportsBadValues()
        UI.Run(Sub()
                   Dim main = NewMain()
                   UI.Files.Enqueue(DataFile("residues.txt"))
                   UI.OnOpen(Of frmResidueData)(Sub(f)
                                                    ' Column 2 of a dgvColumns row takes the position a
                                                    ' data column goes to: row 0 goes to A0 and row 1
                                                    ' goes to B1.
                                                    f.dgvColumns.Rows(0).Cells(2).Value = "A0"
                                                    f.dgvColumns.Rows(1).Cells(2).Value = "B1"
                                                    f.btnOK.PerformClick()
                                                End Sub)
                   main.tsmiLoadResidueData.PerformClick()
                   Assert.Equal("Parent", Compartment(main, ePosition.A0).CompartmentName)
                   ' Values are compared as strings, so "61.0" must keep its trailing zero and
                   ' B1's first value must read "NA".
                   Assert.Equal({"100.2", "99.8", "81.1", "61.0", "37.4", "13.9", "2.1"}, Compartment(main, ePosition.A0).CompartmentResidueData.ResidueData)
                   Assert.Equal({"NA", "0", "8.2", "14.1", "18.3", "15.9", "7.6"}, Compartment(main, ePosition.B1).CompartmentResidueData.ResidueData)
                   Assert.EndsWith("residues.txt", main.tsStatusLabel.Text)

                   ' A second load in the same window is refused with a message asking for a
                   ' restart.
                   main.tsmiLoadResidueData.PerformClick()
                   Assert.Contains("Please restart KinGUII v2.1 to clean up before reading new data", UI.Messages)

                   Dim bad = Path.Combine(NewFolder(), "bad.txt")
                   ' A header and three data rows, two of them not plain numbers. The load still
                   ' returns True, reports 'abc', and keeps only two values, {"100", "NA"}. A
                   ' missing file returns False instead.
                   File.WriteAllLines(bad, {"time Parent", "0 100", "7 abc", "14 nan"})
                   Assert.True(ResidueDialog.loadResidueData(bad))
                   Assert.Contains(UI.Messages, Function(m) m.StartsWith("Can't parse 'abc'"))
                   Assert.Equal({"100", "NA"}, ResidueDialog.ResidueData.CompartmentResidueData(0).ResidueData)
                   Assert.False(ResidueDialog.loadResidueData(Path.Combine(NewFolder(), "missing.txt")))
               End Sub)
    End Sub

    ''' <summary>File > Load > Residue data with the example file, Parent given to A0.</summary>
    Private Shared Sub loadThroughMenu(ByVal main As frmPathWay)
        UI.Files.Enqueue(DataFile("residues.txt"))
        UI.OnOpen(Of frmResidueData)(Sub(f)
                                         f.dgvColumns.Rows(0).Cells(2).Value = "A0"
                                         ' Only row 0 is given a position, so only A0 receives
                                         ' data here.
                                         f.btnOK.PerformClick()
                                     End Sub)
        main.tsmiLoadResidueData.PerformClick()
    End Sub

    <Fact>
    Public Sub LoadResidueData_WorksAgainAfterReassignAndReset()
        UI.Run(Sub()
                   Dim loaded As String() = Nothing
                   ' The shared residue dialog is disposed first, so every load below has to work
                   ' after that dialog has been disposed.
                   ResidueDialog.Dispose()
                   UI.OnOpen(Of frmPathWay)(Sub(f)
                                                loadThroughMenu(f)
                                                f.tsmiReassignResidueData.PerformClick()
                                                ResidueDialog.btnOK.PerformClick()
                                                ' The reset comes after a load and a reassign. The
                                                ' second handler then loads again in the window that
                                                ' follows, which must not end in the fatal residue
                                                ' error message.
                                                f.tsmiReset.PerformClick()
                                            End Sub)
                   UI.OnOpen(Of frmPathWay)(Sub(f)
                                                loadThroughMenu(f)
                                                f.DialogResult = DialogResult.Cancel
                                                ' The ?. operator leaves loaded as Nothing when A0
                                                ' got no residue data, so a failed load surfaces as
                                                ' an exception at loaded.Length instead of a wrong
                                                ' count.
                                                loaded = Compartment(f, ePosition.A0).CompartmentResidueData?.ResidueData
                                            End Sub)
                   Activate(Start)
                   Assert.DoesNotContain("Fatal error reading / reassigning residue data!", UI.Messages)
                   ' Seven values are expected, the same length as the Parent column in the first
                   ' load test.
                   Assert.Equal(7, loaded.Length)
               End Sub)
    End Sub

    <Fact>
    Public Sub ReassignResidueData_ShowsTheLoadedColumnsAgain()
        UI.Run(Sub()
                   Dim main = MainWithPathway()
                   main.tsmiReassignResidueData.PerformClick()
                   Assert.True(ResidueDialog.Visible)
                   ' Reassigning reopens the residue dialog with the positions chosen at load
                   ' time, one row per data column in row order.
                   Assert.Equal({"A0", "A1"}, ResidueDialog.dgvColumns.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(2).Value)))
                   ResidueDialog.btnOK.PerformClick()
                   Assert.False(ResidueDialog.Visible)
                   ' Confirming the unchanged assignment keeps the name M1 on A1.
                   Assert.Equal("M1", Compartment(main, ePosition.A1).CompartmentName)
               End Sub)
    End Sub

    <Fact>
    Public Sub CompartmentProperties_EditKineticsAndM0()
        UI.Run(Sub()
                   Dim main = MainWithPathway()
                   ' A fresh trial folder and name are set before editing. The script view opened
                   ' at the end is expected to hold two R scripts, one of them containing type =
                   ' "DFOP".
                   main.MySettings.ProjectSettings.TrialPath = NewFolder()
                   main.MySettings.ProjectSettings.TrialName = "Trial1"
                   UI.OnOpen(Of frmModelProperties)(Sub(f)
                                                        ' Grid.Edit's result is checked as accepted or
                                                        ' refused: turning on Used for DFOP is accepted, and
                                                        ' a negative k1 initial value is refused. The
                                                        ' refusal also leaves the message "Initial value
                                                        ' can't be negative : -1".
                                                        Assert.True(Grid.Edit(f.pgDetail, "Used", True, "DFOP"))
                                                        Assert.False(Grid.Edit(f.pgDetail, "Initial value", "-1", "Rate constant 1 (k1)"))
                                                        ' DT50 is later only required to lie between 19990
                                                        ' and 20010, so a stored value that differs slightly
                                                        ' from the typed 20000 still passes.
                                                        Grid.Edit(f.pgDetail, "DT50", "20000", "SFO")
                                                        ' The upper bound set under "A1 M1" in pgData ends
                                                        ' up on A0's single formation fraction entry, the
                                                        ' one leading to A1, whose compartment is named M1.
                                                        Grid.Edit(f.pgData, "Upper bound", "Inf", "A1 M1")
                                                        f.btnM0.PerformClick()
                                                        f.Close()
                                                    End Sub)
                   ' The properties handler is registered before this click on A0, and every edit
                   ' it makes is checked only after the click returns.
                   Click(Compartment(main, ePosition.A0))
                   Assert.Contains("Initial value can't be negative : -1", UI.Messages)
                   Dim kinetic = Compartment(main, ePosition.A0).Kinetic
                   ' The M0 initial value is expected to be "100" in all four models: SFO, DFOP,
                   ' HS and FOMC.
                   Assert.Equal({"100", "100", "100", "100"}, {kinetic.SFO.M0.InitialValue, kinetic.DFOP.M0.InitialValue, kinetic.HS.M0.InitialValue, kinetic.FOMC.M0.InitialValue})
                   Assert.InRange(CDbl(kinetic.SFO.DT50), 19990.0, 20010.0)
                   Assert.Equal("Inf", Compartment(main, ePosition.A0).MetaboliteFFArray.Single.UpperBound)
                   Dim view As New frmViewScript
                   Assert.Contains("type = ""DFOP""", view.rtfDFOP.Text)
                   Assert.Equal(2, view.RScripts.Count)
               End Sub)
    End Sub

    <Fact>
    Public Sub ModelMenus_SaveAndLoadThroughFileDialogs()
        UI.Run(Sub()
                   Dim main = MainWithPathway()
                   ' NLLS and DFOP are set only so that the load into a fresh window can show both
                   ' settings were saved.
                   main.MySettings.GeneralOptimizerSettings.UsedOptimizer = Settings.eOptimizer.NLLS
                   Compartment(main, ePosition.A0).Kinetic.DFOP.Used = True
                   Dim file = Path.Combine(NewFolder(), "model.xml")
                   UI.Files.Enqueue(file)
                   main.tsmiSaveKinGUIIModel.PerformClick()
                   Assert.Equal("KinGUII model saved as '" & file & "'", main.tsStatusLabel.Text)
                   Dim residues = Compartment(main, ePosition.A1).CompartmentResidueData.ResidueData
                   ' The fresh window must get back the connections (A1 and Sink under A0, a black
                   ' arrow, a connected sink for A1) and A1's residue values, all from the saved
                   ' file.
                   Dim fresh = NewMain()
                   UI.Files.Enqueue(file)
                   fresh.tsmiLoadKinGUIIModel.PerformClick()
                   Assert.Equal(Settings.eOptimizer.NLLS, fresh.MySettings.GeneralOptimizerSettings.UsedOptimizer)
                   Assert.True(Compartment(fresh, ePosition.A0).Kinetic.DFOP.Used)
                   Assert.Equal({"A1", "Sink"}, Compartment(fresh, ePosition.A0).Comp_Metabolites)
                   Assert.Equal(Color.Black, Arrow(fresh, ePosition.A0, ePosition.A1).ArrowColor)
                   Assert.True(Sink(fresh, ePosition.A1).Connected)
                   Assert.Equal(residues, Compartment(fresh, ePosition.A1).CompartmentResidueData.ResidueData)

                   ' Loading a file that is not XML must show a red status text mentioning XML.
                   ' The optimizer stays NLLS, as left by the previous good load.
                   IO.File.WriteAllText(file, "not a model")
                   UI.Files.Enqueue(file)
                   fresh.tsmiLoadKinGUIIModel.PerformClick()
                   Assert.Equal(Color.Red, fresh.tsStatusLabel.ForeColor)
                   Assert.Contains("XML", fresh.tsStatusLabel.Text)
                   Assert.Equal(Settings.eOptimizer.NLLS, fresh.MySettings.GeneralOptimizerSettings.UsedOptimizer)
               End Sub)
    End Sub

    <Fact>
    Public Sub Reset_ReopensAnEmptyWindow()
        UI.Run(Sub()
                   Dim main = MainWithPathway()
                   Dim reopened As frmPathWay = Nothing
                   Dim resetOver As Boolean = False
                   Dim start As New frmStart
                   UI.OnOpen(Of frmPathWay)(Sub(f)
                                                ' The reset happens inside the handler, so it acts
                                                ' on the window the handler received.
                                                f.tsmiReset.PerformClick()
                                                ' The start form is activated again as the window closes.
                                                Activate(start)
                                                resetOver = True
                                            End Sub)
                   UI.OnOpen(Of frmPathWay)(Sub(f)
                                                ' The second handler asserts resetOver, so the
                                                ' window it records must come after the first
                                                ' handler has finished, that is, the window opened
                                                ' by the reset.
                                                Assert.True(resetOver)
                                                reopened = f
                                                f.Close()
                                            End Sub)
                   Activate(start)
                   Assert.NotNull(reopened)
                   ' After the reset the shared residue data is gone and A0 has an empty name, so
                   ' the reopened window starts empty.
                   Assert.Null(ResidueDialog.ResidueData.CompartmentResidueData)
                   Assert.Equal("", Compartment(reopened, ePosition.A0).CompartmentName)
               End Sub)
    End Sub

    <Fact>
    Public Sub AboutAndChangeLog_OpenTheirDialogs()
        UI.Run(Sub()
                   Dim main = NewMain()
                   Dim about As String = Nothing
                   main.AboutToolStripMenuItem.PerformClick()
                   ' The About item shows SplashScreen1, which is closed here. AboutBox1, whose
                   ' text is checked, is reached through the change log item further down.
                   Assert.True(KinGUIIv21.My.MyProject.Forms.SplashScreen1.Visible)
                   KinGUIIv21.My.MyProject.Forms.SplashScreen1.Close()
                   UI.OnOpen(Of AboutBox1)(Sub(f)
                                               about = f.lblInfo.Text
                                               f.Close()
                                           End Sub)
                   main.tsmiShowchangelog.PerformClick()
                   ' The About box text must hold a line starting with "Version " followed by the
                   ' entry assembly's version.
                   Assert.Contains(vbNewLine & "Version " & Reflection.Assembly.GetEntryAssembly.GetName.Version.ToString, about)
               End Sub)
    End Sub

    <Fact>
    Public Sub Exit_SavesSettingsAndCloses()
        UI.Run(Sub()
                   Dim main = NewMain()
                   Dim folder = NewFolder()
                   KinGUIIv21.My.MySettingsProperty.Settings.myWorkingDir = folder
                   ' The working folder is changed only in memory before Exit.
                   main.tsmiExit.PerformClick()
                   Assert.True(main.IsDisposed)
                   ' Reload discards values in memory and reads the settings back from storage.
                   ' Finding the new folder afterwards therefore shows that Exit saved the
                   ' settings.
                   KinGUIIv21.My.MySettingsProperty.Settings.Reload()
                   Assert.Equal(folder, KinGUIIv21.My.MySettingsProperty.Settings.myWorkingDir)
               End Sub)
    End Sub
End Class
