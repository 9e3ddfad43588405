Option Compare Text

Imports System.Globalization
Imports KinGUIIControls
Imports ToolBox.Common

''' <summary>
''' Properties of one compartment: its kinetics, its formation fractions and its residue data with
''' the weight settings. Edits go straight into the compartment, so the next R script carries them.
''' </summary>
Public Class frmModelProperties

    Public MyCompartment As KinGUIICompartment

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub New(ByVal model As KinGUIICompartment)
        InitializeComponent()
        MyCompartment = model
        If model.Comp_Parents.Length = 0 Then isParent() Else showCompartment(False)
    End Sub

    ''' <summary>Sets the dialog up for the pathway start, which may take all four kinetics.</summary>
    Public Sub isParent()
        showCompartment(True)
    End Sub

    ''' <summary>Metabolites are fitted with SFO or DFOP only, the parent with all four kinetics.</summary>
    Private Sub showCompartment(ByVal parent As Boolean)
        Text = MyCompartment.CompartmentName & " (" & MyCompartment.PathwayPosition.ToString & ")"
        initPGrid(pgOverview, Font)
        initPGrid(pgDetail, Font)
        initPGrid(pgData, Font)
        With MyCompartment.Kinetic
            .SFO.add2PGridOverview(pgOverview)
            .SFO.add2PGridDetail(pgDetail)
            .DFOP.add2PGridOverview(pgOverview)
            .DFOP.add2PGridDetail(pgDetail)
            If parent Then
                .HS.add2PGridOverview(pgOverview)
                .HS.add2PGridDetail(pgDetail)
                .FOMC.add2PGridOverview(pgOverview)
                .FOMC.add2PGridDetail(pgDetail)
            End If
        End With
        For Each formationFraction In MyCompartment.MetaboliteFFArray
            AddClass2PGrid(formationFraction, pgData, "Formation fractions", formationFraction.MetabolitePosition.ToString & " " & formationFraction.MetaboliteName,
                           "Formation fraction to this metabolite", True, False, True, eBowserStyle.Expandable)
        Next
        AddClass2PGrid(MyCompartment.CompartmentResidueData, pgData, "Residue data", MyCompartment.CompartmentResidueData.CompartmentName,
                       "Residue data and weights (InverseWeights, Digits, GroupWeights)", True, False, True, eBowserStyle.Expandable)
    End Sub

    ''' <summary>
    ''' M0 of SFO, DFOP, HS and FOMC becomes the mean of the residues at the first time point, NA
    ''' left out.
    ''' </summary>
    Public Sub setM0ForAllKinetics(ByVal sender As Object, ByVal e As EventArgs) Handles btnM0.Click
        Dim data = MyCompartment.CompartmentResidueData
        If data Is Nothing OrElse data.TimePoints.Length = 0 Then Exit Sub
        Dim firstTime = data.TimePoints.Min
        Dim values As New List(Of Double)
        For i As Integer = 0 To data.TimePoints.Length - 1
            Dim value As Double
            If data.TimePoints(i) = firstTime AndAlso Double.TryParse(data.ResidueData(i), NumberStyles.Float, CultureInfo.InvariantCulture, value) Then values.Add(value)
        Next
        If values.Count = 0 Then Exit Sub
        Dim M0 As String = Math.Round(values.Average, 4).ToString(CultureInfo.InvariantCulture)
        With MyCompartment.Kinetic
            .SFO.M0.InitialValue = M0
            .DFOP.M0.InitialValue = M0
            .HS.M0.InitialValue = M0
            .FOMC.M0.InitialValue = M0
        End With
        pgOverview.Refresh()
        pgDetail.Refresh()
    End Sub
End Class
