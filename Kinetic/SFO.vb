' Implements the single first-order decay model on top of KineticStdData, adding a rate constant k
' (initial 0.1) beside the inherited M0. k can be edited directly through mRateConstant, or
' indirectly through DT50 and DT90, which derive from k's initial value and write back to it. The
' add2PGrid methods place the model and its parts on a PropertyGridEx grid, and createScript joins
' the R list fragments of k and M0.
Imports ToolBox.Common
Imports System.Linq
Imports System.ComponentModel
Imports System.Xml.Serialization

<Description("Single First Order" & vbCrLf & "M(t)=M0*exp(-k*t)")> Public Class SFO
    Inherits KineticStdData
    <Browsable(False)> Property RateConstant As KineticParameter

    Sub New()
        RateConstant = New KineticParameter("0.1", "k")
        System.Windows.Forms.Application.CurrentCulture = New System.Globalization.CultureInfo("en-US")
        MyBase.Category = "Kinetic"
        MyBase.Name = "SFO"
        MyBase.Description = "Single First Order"
        MyBase.Equation = "M(t)=M0*exp(-k*t)"
        MyBase.Used = True
        MyBase.M0.ParameterName = "M0"
        MyBase.M0.InitialValue = "100"
    End Sub

    ''' <summary>
    ''' Passes straight through to the InitialValue setter of k, so its parsing and its message box
    ''' for negative values apply here.
    ''' </summary>
    <XmlIgnore(), Description("in 1/day"), DisplayName("Rate Constant")> Public Property mRateConstant As String
        Get
            Return RateConstant.InitialValue
        End Get
        Set(value As String)
            RateConstant.InitialValue = value
        End Set
    End Property

    <Browsable(True), DisplayName("DT50"), XmlIgnore(), [ReadOnly](False), Description("DT50 = ln(2)/k")> Public Property DT50 As String
        Get
            ' Computes ln(2)/k, rounds it to 3 decimals and returns it as text: k = 0.1 gives
            ' 6.931.
            Return Math.Round(Math.Log(2) / Double.Parse(RateConstant.InitialValue), 3)
        End Get
        Set(value As String)
            ' This sets k rather than DT50, rounded to 4 significant digits, so the round trip
            ' drifts a little: DT50 10 stores k = 0.06931, which reads back as 10.001.
            RateConstant.InitialValue = (Math.Log(2) / CDbl(value)).ToString("G4")
        End Set
    End Property
    <XmlIgnore(), Browsable(True), Description("DT90 = ln(10)/k"), [ReadOnly](False), DisplayName("DT90")> Public Property DT90 As String
        Get
            ' Computes ln(10)/k the same way: k = 0.1 gives 23.026.
            Return Math.Round(Math.Log(10) / Double.Parse(RateConstant.InitialValue), 3)
        End Get
        Set(value As String)
            ' Same as DT50: DT90 100 stores k = 0.02303, which reads back as 99.982.
            RateConstant.InitialValue = (Math.Log(10) / CDbl(value)).ToString("G4")
        End Set
    End Property


    Public Overloads Sub add2PGridOverview(ByVal PGrid As PropertyGridEx.PropertyGridEx)
        ' Adds the whole model as one expandable entry under the category, name and description
        ' set in the constructor.
        AddClass2PGrid(Me, PGrid, MyBase.Category, MyBase.Name, MyBase.Description, True, False, True, eBowserStyle.Expandable)
    End Sub

    Public Overloads Sub add2PGridDetail(ByVal PGrid As PropertyGridEx.PropertyGridEx)
        ' Both parameters go under the model name as expandable sub-objects, followed by single
        ' properties of this object.
        AddClass2PGrid(RateConstant, PGrid, MyBase.Name, "Rate constant (k)", "in 1/day", True, False, True, eBowserStyle.Expandable)
        AddClass2PGrid(M0, PGrid, MyBase.Name, "State variable (M0)", "Total amount of chemical" & vbCrLf & "present at time t=0", True, False, True, eBowserStyle.Expandable)

        AddProperty2PGrid(Me, "ScriptOut", PGrid, MyBase.Name, "R-Script", "Kinetic fragment of the 'R' script", True, True, True, eBowserStyle.Standard)
        AddProperty2PGrid(Me, "Used", PGrid, MyBase.Name, "Used", "'True' if model is used for optimisation", True, False, True, eBowserStyle.Standard)
        AddProperty2PGrid(Me, "Equation", PGrid, MyBase.Name, "Equation", "", True, True, True, eBowserStyle.Standard)
        AddProperty2PGrid(Me, "DT50", PGrid, MyBase.Name, "DT50", "DT50 = ln(2)/k", True, False, True, eBowserStyle.Standard)
        AddProperty2PGrid(Me, "DT90", PGrid, MyBase.Name, "DT90", "DT90 = ln(10)/k", True, False, True, eBowserStyle.Standard)

    End Sub

    <Browsable(True), Description(""), [ReadOnly](True), XmlIgnore()> Public Property ScriptOut() As String()
        Get
            Dim outStr(-1) As String
            Try
                ' Rebuilt on every read. A failure shows a message box and returns an empty array.
                outStr = createScript()
            Catch ex As Exception
                MsgBox("Error creating script")
            End Try
            Return outStr
        End Get
        Set(value As String())
            m_ScriptOut = value
        End Set
    End Property
    Private m_ScriptOut() As String

    Public Function createScript() As String()
        Dim Script As New List(Of String)

        ' Both fragments use offset 7, so "    k = list(" and "   M0 = list(" are each 13
        ' characters wide and their columns line up.
        Script.AddRange(RateConstant.createScript("k", 7))
        Script.AddRange(M0.createScript("M0", 7))
        Return Script.ToArray
    End Function


End Class
