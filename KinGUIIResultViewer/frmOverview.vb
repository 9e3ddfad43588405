Option Compare Text

''' <summary>
''' Gathers the results of several scripts: their curves, a summary row per compartment and
''' model, and the appendix of all reports.
''' </summary>
Public Class frmOverview

    Public myPaneOverview As ZedGraph.GraphPane

    Public Sub New()
        InitializeComponent()
        myPaneOverview = zedOverview.GraphPane
        myPaneOverview.Title.Text = "Overview"
        myPaneOverview.XAxis.Title.Text = "Time"
        myPaneOverview.YAxis.Title.Text = "Residue"
    End Sub

    ''' <summary>Shows only the observed and predicted curves of the chosen compound.</summary>
    Private Sub tscmbCompartment_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tscmbCompartment.SelectedIndexChanged
        Dim compound As String = tscmbCompartment.Text
        For Each curve As ZedGraph.CurveItem In myPaneOverview.CurveList
            curve.IsVisible = curve.Label.Text = compound OrElse curve.Label.Text.EndsWith(")" & compound)
        Next
        myPaneOverview.Title.Text = "Overview" & vbNewLine & compound
        zedOverview.AxisChange()
        zedOverview.Refresh()
    End Sub
End Class
