Imports KinGUIIControls
Imports KinGUIIResultViewer

Public Class ViewerTests

    Private Shared results As String

    ''' <summary>SFO and DFOP fits of the example data, run once through Run.</summary>
    Private Shared Function script(ByVal model As String) As String
        If results Is Nothing Then
            Dim main = MainWithPathway()
            Compartment(main, ePosition.A0).Kinetic.DFOP.Used = True
            results = RunScripts(main)
        End If
        Return Path.Combine(results, "Trial1 LM " & model.PadRight(5) & "Parent.R")
    End Function

    Private Shared Function Overview() As frmOverview
        Return KinGUIIResultViewer.My.MyProject.Forms.frmOverview
    End Function

    <Fact>
    Public Sub OneResult_ShowsReportGraphsAndSummary()
        UI.Run(Sub()
                   Dim viewer As New frmKinGUIIResultViewer(Nothing, False)
                   viewer.RFiles.Add(script("SFO"))
                   viewer.startshow()
                   Dim dt50 = File.ReadAllLines(Path.ChangeExtension(script("SFO"), "kgo")).SkipWhile(Function(l) l <> "Estimated disappearance times:").First(Function(l) l.StartsWith("Parent ")).Split(" "c)(1)
                   Assert.Empty(UI.Messages)
                   Assert.Contains(dt50, viewer.rtfResultStd.Text)
                   Assert.Contains("Parent", viewer.rtfResultDetailed.Text)
                   Assert.Equal({"Parent", "M1"}, viewer.tscbxShowCompounds.Items.Cast(Of String))
                   Assert.Equal("Parent SFO", viewer.dgvSummary.Rows(0).Cells(0).Value)
                   Assert.Contains("KinEval", viewer.rtbRScript.Text)
                   Assert.True(viewer.myPaneFit.CurveList("GRParent").IsVisible)
                   Assert.True(viewer.myPaneResidue.CurveList(0).Points.Count > 0)

                   viewer.tscbxShowCompounds.SelectedIndex = 1
                   Assert.True(viewer.myPaneFit.CurveList("GRM1").IsVisible)
                   Assert.False(viewer.myPaneFit.CurveList("GRParent").IsVisible)
                   Assert.Contains("M1", viewer.myPaneFit.Title.Text)
                   viewer.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub TwoResults_FillTheOverview()
        UI.Run(Sub()
                   Dim viewer As New frmKinGUIIResultViewer(Nothing, False)
                   viewer.RFiles.AddRange({script("SFO"), script("DFOP")})
                   viewer.startshow()
                   Assert.Empty(UI.Messages)
                   Assert.True(Overview.Visible)
                   Assert.Equal(4, Overview.dgvOverview.Rows.Count)
                   Assert.Contains(" (DFOP)", Overview.dgvOverview.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)))
                   Overview.tscmbCompartment.SelectedIndex = 1
                   Assert.True(Overview.myPaneOverview.CurveList.Where(Function(c) c.IsVisible).All(Function(c) c.Label.Text.EndsWith("M1")))
                   Assert.Contains(Overview.myPaneOverview.CurveList, Function(c) c.IsVisible AndAlso c.Label.Text = " (SFO)M1")
               End Sub)
    End Sub
End Class
