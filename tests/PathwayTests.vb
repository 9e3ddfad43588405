Imports KinGUIIControls
Imports KinGUIIv21

Public Class PathwayTests

    <Fact>
    Public Sub Start_OpensPathwayWindowWithAllControls()
        UI.Run(Sub()
                   Dim counts As Integer() = Nothing
                   UI.OnOpen(Of frmPathWay)(Sub(f)
                                                counts = {f.Controls.OfType(Of KinGUIICompartment).Count(Function(c) c.PathwayPosition <> ePosition.Sink),
                                                          f.Controls.OfType(Of KinGUIICompartment).Count(Function(c) c.PathwayPosition = ePosition.Sink),
                                                          f.Controls.OfType(Of KinGUIIArrow).Count}
                                                f.Close()
                                            End Sub)
                   Dim start As New frmStart
                   start.Show()
                   start.btnStart.PerformClick()
                   Assert.Equal({13, 13, 40}, counts)
                   Assert.True(start.IsDisposed)
               End Sub)
    End Sub

    <Fact>
    Public Sub ArrowClick_ConnectsAndDisconnects()
        UI.Run(Sub()
                   Dim main = NewMain()
                   Dim toA1 = Arrow(main, ePosition.A0, ePosition.A1)
                   Click(toA1)
                   Click(Arrow(main, ePosition.A1, ePosition.Sink))
                   Assert.Equal(Color.Black, toA1.ArrowColor)
                   Assert.Equal({"A1"}, Compartment(main, ePosition.A0).Comp_Metabolites)
                   Assert.Equal({"A0"}, Compartment(main, ePosition.A1).Comp_Parents)
                   Assert.Equal({"Sink"}, Compartment(main, ePosition.A1).Comp_Metabolites)
                   Assert.True(Sink(main, ePosition.A1).Connected)
                   Assert.True(Compartment(main, ePosition.A0).Font.Bold)

                   Click(toA1)
                   Assert.Equal(Color.Gray, toA1.ArrowColor)
                   Assert.False(Compartment(main, ePosition.A0).Connected)
                   Assert.Empty(Compartment(main, ePosition.A1).Comp_Parents)
                   Assert.True(Compartment(main, ePosition.A1).Connected)
               End Sub)
    End Sub

    <Fact>
    Public Sub SwitchView_HidesUnusedControls()
        UI.Run(Sub()
                   Dim main = MainWithPathway()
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
    Public Sub SaveAndLoadModel_RestoresPathwayAndSettings()
        UI.Run(Sub()
                   Dim main = MainWithPathway()
                   main.MySettings.GeneralOptimizerSettings.UsedOptimizer = Settings.eOptimizer.NLLS
                   Compartment(main, ePosition.A0).Kinetic.DFOP.Used = True
                   Dim file = Path.Combine(NewFolder(), "model.xml")
                   KinGUIIControls.KinGUIIControls.saveKinGUII2XML(main, file, main.MySettings)
                   Dim residues = Compartment(main, ePosition.A1).CompartmentResidueData.ResidueData

                   Dim fresh = NewMain()
                   Dim model = KinGUIIControls.KinGUIIControls.loadKinGUIIControlsFromXML(fresh, file)
                   Assert.Equal(Settings.eOptimizer.NLLS, model.Settings.GeneralOptimizerSettings.UsedOptimizer)
                   Assert.Equal("Parent", Compartment(fresh, ePosition.A0).CompartmentName)
                   Assert.True(Compartment(fresh, ePosition.A0).Kinetic.DFOP.Used)
                   Assert.Equal({"A0"}, Compartment(fresh, ePosition.A1).Comp_Parents)
                   Assert.Equal(KinGUIIArrow.eState.Connected, Arrow(fresh, ePosition.A0, ePosition.A1).State)
                   Assert.Equal(Color.Black, Arrow(fresh, ePosition.A0, ePosition.A1).ArrowColor)
                   Assert.True(Sink(fresh, ePosition.A1).Connected)
                   Assert.Equal(residues, Compartment(fresh, ePosition.A1).CompartmentResidueData.ResidueData)

                   IO.File.WriteAllText(file, "not a model")
                   Assert.ThrowsAny(Of InvalidOperationException)(Sub() KinGUIIControls.KinGUIIControls.loadKinGUIIControlsFromXML(fresh, file))
               End Sub)
    End Sub
End Class
