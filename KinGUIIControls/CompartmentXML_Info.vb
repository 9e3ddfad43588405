' Holds one compartment's settings as auto-properties whose defaults are empty text, zero-length
' arrays, NotDefined positions and new Kinetic and residue-data objects, so a new instance has no
' Nothing members.
Option Compare Text
Imports Kinetic

<System.Diagnostics.DebuggerStepThrough()> _
Public Class CompartmentXML_Info
    Public Sub New()

    End Sub
    Public Property CompartmentName As String = ""
    Public Property PathwayPosition As ePosition = ePosition.NotDefined
    Public Property SinkParentPosition As ePosition = ePosition.NotDefined
    ''' <summary>
    ''' New String(-1) {} is a zero-length array, so callers can loop over it without a Nothing
    ''' check.
    ''' </summary>
    Public Property Comp_Parents() As String() = New String(-1) {}
    Public Property Connected As Boolean = False
    Public Property Comp_Metabolites() As String() = New String(-1) {}
    Public Property MetaboliteFFArray() As MetaboliteFF() = New MetaboliteFF(-1) {}
    Public Property Kinetic As Kinetic.Kinetic = New Kinetic.Kinetic
    Public Property CompartmentResidueData() As ResidueData.CompartmentResidueData = New ResidueData.CompartmentResidueData
End Class
