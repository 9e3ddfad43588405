Option Compare Text
Imports ZedGraph
Imports System.ComponentModel
Imports System.Xml.Serialization

''' <summary>
''' Lets a property grid expand this object into its member properties.
''' </summary>
<TypeConverterAttribute(GetType(ExpandableObjectConverter))> _
Public Class CompartmentResidueData
    Public Sub New()
        NameFromFile = ""
    End Sub
    ''' <summary>
    ''' This data is loaded as text string from file and later parsed to usable data if selected.
    ''' </summary>

    Public Property NameFromFile As String

    ''' <summary>
    ''' Arrays start empty rather than Nothing, so TimePoints.Length can be read before any data is
    ''' loaded.
    ''' </summary>
    Private m_TimePoints() As Decimal = New Decimal() {}
    ''' <summary>
    ''' Array containing all loaded timepoints.
    ''' </summary>
    <Browsable(True), Description("Measurement times in" & vbCrLf & _
   "days after 1st measurement, decimal"), [ReadOnly](True), DisplayName("Measurement times")> _
    Public Property TimePoints() As Decimal()
        Get
            Return m_TimePoints
        End Get
        Set(ByVal value() As Decimal)
            m_TimePoints = value
        End Set
    End Property
    ''' <summary>
    ''' Residues are kept as text and parsed only when the point list is built.
    ''' </summary>
    Private m_ResidueData() As String = New String() {}
    ''' <summary>
    ''' Array containing all loaded residues counts
    ''' </summary>
    <Browsable(True), Description(""), [ReadOnly](False)> _
    Public Property ResidueData() As String()
        Get
            Return m_ResidueData
        End Get
        Set(ByVal value() As String)
            m_ResidueData = value
        End Set
    End Property
    Private m_Weights() As String = New String() {}
    ''' <summary>
    ''' Array containing weights of the Residue counts
    ''' </summary>
    <[ReadOnly](False), Browsable(True), Description("")> _
    Public Property Weights() As String()
        Get
            Return m_Weights
        End Get
        Set(ByVal value() As String)
            m_Weights = value
        End Set
    End Property
    ''' <summary>
    ''' Converter that represents the timepoints and ResidueData values as 
    ''' ZedGraph compatible type
    ''' </summary>
    <[ReadOnly](True), XmlIgnore(), Browsable(False)> _
    Public Property ZEDGraphPointList() As PointPairList
        Get


            ' Rebuilt on every read and excluded from XML, so it always reflects the current
            ' arrays and is never saved.
            Dim myList As New PointPairList
            Dim cnt As Integer
            For cnt = 0 To TimePoints.Length - 1
                Try
                    ' The count follows TimePoints. A residue that fails to parse, or is missing
                    ' because ResidueData is shorter, throws and that point is skipped. The list
                    ' can therefore hold fewer points than TimePoints. Double.Parse uses the
                    ' current culture.
                    myList.Add(Convert.ToDouble(TimePoints(cnt)), Double.Parse(ResidueData(cnt)))
                Catch ex As Exception

                End Try
            Next
            Return myList
        End Get
        Set(ByVal value As PointPairList)

        End Set
    End Property
    ''' <summary>
    ''' Arrayobject for interface purposes
    ''' </summary>
    <[ReadOnly](True), Browsable(True)> _
    Public Property ScriptOut() As String()
        Get
            Return m_ScriptOut
        End Get
        Set(ByVal value As String())
            m_ScriptOut = value
        End Set
    End Property
    ''' <summary>
    ''' No initializer, so this is Nothing until assigned, unlike the other arrays.
    ''' </summary>
    Private m_ScriptOut() As String
End Class
