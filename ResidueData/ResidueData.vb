Option Compare Text

''' <summary>
''' One residue data file: its name and one CompartmentResidueData per data column.
''' </summary>
Public Class ResidueData
    Public Property FileName As String = ""
    ''' <summary>Nothing until a file has been read.</summary>
    Public Property CompartmentResidueData As List(Of CompartmentResidueData)
End Class
