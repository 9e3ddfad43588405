' Holds the editable settings of two decay models: a hockey-stick model with a breakpoint, and a
' first order multi-compartment model. It also holds a container that owns one instance each of
' four models. Each model keeps its parameters as KineticParameter objects whose InitialValue is a
' string, and the public string properties read and write that value directly or convert it to and
' from half-lives. The property-grid methods register the model, its parameters and its derived
' values as grid rows. The ScriptOut getter rebuilds the model's R script fragment from the
' current parameters on every read, and parsing relies on the en-US culture that each model
' constructor sets.
Option Compare Text
Imports System.ComponentModel
Imports ToolBox.Common
''' <summary>
''' Decay runs at kFast up to the breakpoint tb and at kSlow after it, so the two exponentials
''' multiply into one continuous curve.
''' </summary>
<Description("Hockey Stick" & vbNewLine & "M(t)=M(0)*exp(-kFast*min(t,tb))*exp(-kSlow*max(0,t-tb))")> Public Class HS
    Inherits KineticStdData

    Private m_ScriptOut As String()

    Sub New()
        ' Sets the current thread's culture, not just this object's, so that the "0.1"-style
        ' parameter strings parse with a dot as decimal separator in Double.Parse and CType; every
        ' new model resets it again.
        System.Windows.Forms.Application.CurrentCulture = New System.Globalization.CultureInfo("en-US")
        Me.Category = "Kinetic"
        Me.Name = "HS"
        Me.Description = "Hockey Stick"
        Me.Equation = "M(t)=M(0)*exp(-kFast*min(t,tb))*exp(-kSlow*max(0,t-tb))"
        ' Starts unselected; the detail grid exposes Used as the switch that puts the model into
        ' optimisation.
        Me.Used = False
    End Sub
    ''' <summary>
    ''' String wrapper over kFast's initial value for the grid; XmlIgnore keeps it out of
    ''' serialization because the kFast parameter itself is serialized.
    ''' </summary>
    <DisplayName("Rate constant (kFast)")> <Description("in 1/day")> <Xml.Serialization.XmlIgnore()> Public Property mkFast() As String
        Get
            Return kFast.InitialValue
        End Get
        Set(ByVal value As String)
            kFast.InitialValue = value
        End Set
    End Property
    <DisplayName("DT50 Fast")> <Description("DT50 Fast = ln(2)/kFast")> <Xml.Serialization.XmlIgnore()> <Browsable(True)> <[ReadOnly](False)> Public Property DT50Fast() As String
        Get
            ' With the default kFast of "0.1" this reads ln(2)/0.1 = 6.931. A kFast of "0" gives a
            ' division by zero in doubles, so the result is Infinity rather than an exception,
            ' while a non-numeric string makes Double.Parse throw.
            Return Math.Round(Math.Log(2) / (Double.Parse(kFast.InitialValue)), 3)
        End Get
        Set(ByVal value As String)
            ' The getter rounds to 3 places and the setter to 4 significant digits, so a typed
            ' DT50 does not round-trip. Entering 10 stores k = 0.06931, which reads back as 10.001.
            kFast.InitialValue = (Math.Log(2) / (CType(value, Double))).ToString("G4")
        End Set
    End Property
    <DisplayName("Rate constant (kSlow)")> <Description("in 1/day")> <Xml.Serialization.XmlIgnore()> Public Property mkSlow() As String
        Get
            Return kSlow.InitialValue
        End Get
        Set(ByVal value As String)
            kSlow.InitialValue = value
        End Set
    End Property
    <DisplayName("DT50 Slow")> <Description("DT50 Slow = ln(2)/kFast")> <Xml.Serialization.XmlIgnore()> <Browsable(True)> <[ReadOnly](False)> Public Property DT50Slow() As String
        Get
            ' With the default kSlow of "0.01" this reads ln(2)/0.01 = 69.315.
            Return Math.Round(Math.Log(2) / (Double.Parse(kSlow.InitialValue)), 3)
        End Get
        Set(ByVal value As String)
            ' Entering a DT50 of 100 stores ln(2)/100 = 0.00693147 formatted as "0.006931".
            kSlow.InitialValue = (Math.Log(2) / (CType(value, Double))).ToString("G4")
        End Set
    End Property
    <DisplayName("Breakpoint (tb)")> <Description("in days")> <Xml.Serialization.XmlIgnore()> Public Property mtb() As String
        Get
            Return tb.InitialValue
        End Get
        Set(ByVal value As String)
            tb.InitialValue = value
        End Set
    End Property

    Public Sub add2PGridOverview(ByVal PGrid As PropertyGridEx.PropertyGridEx)
        ' The overview lists the whole model object as one expandable row under its Category,
        ' while add2PGridDetail breaks it into parameter rows.
        AddClass2PGrid(Me, PGrid, Category, Name, Description, True, False, True, ToolBox.Common.eBowserStyle.bsPlusMinusPlus)
    End Sub

    Public Sub add2PGridDetail(ByVal PGrid As PropertyGridEx.PropertyGridEx)
        ' Rows are added in this order, so the grid shows each rate constant directly followed by
        ' its half-life; M0 is inherited from KineticStdData.
        AddClass2PGrid(kFast, PGrid, Name, "Rate constant (kFast)", "in 1/day", True, False, True, ToolBox.Common.eBowserStyle.bsPlusMinusPlus)
        AddProperty2PGrid(Me, "DT50Fast", PGrid, Name, "DT50 Fast", "Halflive for fast compartment" & vbNewLine & "in days; DT50 Fast = ln(2)/k", True, False, True, ToolBox.Common.eBowserStyle.bsText)
        AddClass2PGrid(kSlow, PGrid, Name, "Rate constant (kSlow)", "in 1/day", True, False, True, ToolBox.Common.eBowserStyle.bsPlusMinusPlus)
        AddProperty2PGrid(Me, "DT50Slow", PGrid, Name, "DT50 Slow", "Halflive for slow compartment" & vbNewLine & "in days; DT50 Slow = ln(2)/k", True, False, True, ToolBox.Common.eBowserStyle.bsText)
        AddClass2PGrid(tb, PGrid, Name, "Breakpoint (tb)", "in days", True, False, True, ToolBox.Common.eBowserStyle.bsPlusMinusPlus)
        AddClass2PGrid(M0, PGrid, Name, "State variable (M0)", "Total amount of chemical" & vbLf & "present at time t=0", True, False, True, ToolBox.Common.eBowserStyle.bsPlusMinusPlus)
        AddProperty2PGrid(Me, "ScriptOut", PGrid, Name, "R-Script", "Kinetic fragment of the 'R' script", True, True, True, ToolBox.Common.eBowserStyle.bsText)
        AddProperty2PGrid(Me, "Used", PGrid, Name, "Used", "'True' if model is used for optimisation", True, False, True, ToolBox.Common.eBowserStyle.bsText)
        AddProperty2PGrid(Me, "Equation", PGrid, Name, "Equation", "", True, True, True, ToolBox.Common.eBowserStyle.bsText)
    End Sub

    ''' <summary>
    ''' The three parameters are hidden from reflection-based browsing and reach the grid only
    ''' through add2PGridDetail and the string wrappers; their constructors take the initial value
    ''' string and a name.
    ''' </summary>
    <Browsable(False)> Public Property kFast As KineticParameter = New KineticParameter("0.1", "kFast")
    <Browsable(False)> Public Property kSlow As KineticParameter = New KineticParameter("0.01", "kSlow")
    <Browsable(False)> Public Property tb As KineticParameter = New KineticParameter("3", "tb")

    <Browsable(True)> <Xml.Serialization.XmlIgnore()> <Description("")> <[ReadOnly](True)> Public Property ScriptOut() As String()
        Get
            Dim retval As String() = New String() {}
            ' The script is regenerated from the current parameter values on each read, and any
            ' exception is swallowed so the grid receives an empty array instead of an error.
            Try
                retval = createScript()
            Catch ex As Exception
            End Try
            Return retval
        End Get
        Set(ByVal value As String())
            m_ScriptOut = value
        End Set
    End Property

    ''' <summary>
    ''' Fragments are appended in the fixed order kFast, kSlow, tb, M0, and kFast and kSlow are
    ''' emitted under the script names k1 and k2 rather than their property names.
    ''' </summary>
    Public Function createScript() As String()
        Dim script As New List(Of String)
        script.AddRange(kFast.createScript("k1", 7))
        script.AddRange(kSlow.createScript("k2", 7))
        script.AddRange(tb.createScript("tb", 7))
        script.AddRange(M0.createScript("M0", 7))
        Return script.ToArray
    End Function
End Class

''' <summary>
''' Models decay whose rate constants vary across the chemical, with alpha as shape and beta as
''' location; the curve slows as t grows.
''' </summary>
<Description("First Order Multi Compartment" & vbNewLine & "M(t)=M(0)/(((t/beta)+1)^alpha)")> Public Class FOMC
    Inherits KineticStdData

    Private m_ScriptOut As String()

    Sub New()
        System.Windows.Forms.Application.CurrentCulture = New System.Globalization.CultureInfo("en-US")
        Me.Category = "Kinetic"
        Me.Name = "FOMC"
        Me.Description = "First Order Multi Compartment" & vbNewLine & "Gustafson and Holden"
        Me.Equation = "M(t)=M(0)/(((t/beta)+1)^alpha)"
        Me.Used = False
    End Sub

    <DisplayName("alpha"), Description("Shape parameter determined by" & vbNewLine & "coefficient of variation of k values")> <Xml.Serialization.XmlIgnore()> Public Property mAlpha() As String
        Get
            Return alpha.InitialValue
        End Get
        Set(ByVal value As String)
            alpha.InitialValue = value
        End Set
    End Property

    <DisplayName("beta"), Description("Location parameter")> <Xml.Serialization.XmlIgnore()> Public Property mBeta() As String
        Get
            Return beta.InitialValue
        End Get
        Set(ByVal value As String)
            beta.InitialValue = value
        End Set
    End Property

    <DisplayName("DT50"), Description("DT50 = beta * (2^(1/alpha)-1)")> <Browsable(True)> <Xml.Serialization.XmlIgnore()> Public ReadOnly Property DT50() As String
        Get
            Dim retval As Double = 0
            ' The defaults alpha = 0.1 and beta = 0.1 give 0.1*(2^10-1) = 102.3; with alpha = 1
            ' and beta = 10 it is 10*(2-1) = 10. Results above 1000 return the text " > 1000", and
            ' other values are converted to a string implicitly.
            retval = Math.Round((Double.Parse(beta.InitialValue) * ((2 ^ (1 / (Double.Parse(alpha.InitialValue)))) - 1)), 3)
            If retval > 1000 Then Return " > 1000" Else Return retval
        End Get
    End Property
    <DisplayName("DT90"), Description("DT90 = beta * (10^(1/alpha)-1)")> <Browsable(True)> <Xml.Serialization.XmlIgnore()> Public ReadOnly Property DT90() As String
        Get
            Dim retval As Double = 0
            ' With alpha = 1 and beta = 10 this gives 10*(10-1) = 90, but the defaults give
            ' 0.1*(10^10-1), far above 1000, so they read " > 1000".
            retval = Math.Round((Double.Parse(beta.InitialValue) * ((10 ^ (1 / (Double.Parse(alpha.InitialValue)))) - 1)), 3)
            If retval > 1000 Then Return " > 1000" Else Return retval
        End Get
    End Property
    <DisplayName("EndPoint"), Description("EndPoint = DT90 *  ln(2) / ln(10)")> <Browsable(True)> <Xml.Serialization.XmlIgnore()> Public ReadOnly Property EndPoint() As String
        Get
            Dim retval As Double = 0
            Dim DT90 As Double = 0
            ' The local DT90 shadows the property and stays unrounded, so the 3-place rounding of
            ' the DT90 property does not carry into this result.
            DT90 = (Double.Parse(beta.InitialValue) * ((10 ^ (1 / (Double.Parse(alpha.InitialValue)))) - 1))
            ' Multiplying by ln(2)/ln(10) ≈ 0.30103 rescales DT90 to a first-order DT50; DT90 = 90
            ' gives 27.0927, rounded to 4 places.
            retval = Math.Round((DT90 * Math.Log(2) / Math.Log(10)), 4)
            If retval > 1000 Then Return " > 1000" Else Return retval
        End Get
    End Property

    Public Sub add2PGridOverview(ByVal PGrid As PropertyGridEx.PropertyGridEx)
        AddClass2PGrid(Me, PGrid, Category, Name, Description, True, False, True, ToolBox.Common.eBowserStyle.bsPlusMinusPlus)
    End Sub

    Public Sub add2PGridDetail(ByVal PGrid As PropertyGridEx.PropertyGridEx)
        AddClass2PGrid(alpha, PGrid, Name, "alpha", "Shape parameter determined by" & vbNewLine & "coefficient of variation of k values", True, False, True, ToolBox.Common.eBowserStyle.bsPlusMinusPlus)
        AddClass2PGrid(beta, PGrid, Name, "beta", "Location parameter", True, False, True, ToolBox.Common.eBowserStyle.bsPlusMinusPlus)
        AddProperty2PGrid(Me, "DT50", PGrid, Name, "DT50", "Halflive in days" & vbNewLine & "DT50 = beta * (2^(1/alpha)-1)", True, False, True, ToolBox.Common.eBowserStyle.bsText)
        AddProperty2PGrid(Me, "DT90", PGrid, Name, "DT90", "DT90 in days" & vbNewLine & "DT90 = beta * (10^(1/alpha)-1)", True, False, True, ToolBox.Common.eBowserStyle.bsText)
        ' EndPoint is shown in the grid under the label "Modelling DT50", not under its property
        ' name.
        AddProperty2PGrid(Me, "EndPoint", PGrid, Name, "Modelling DT50", "Modelling DT50 in days" & vbNewLine & "Modelling DT50 = DT90 * ln(2)/ln(10)", True, False, True, ToolBox.Common.eBowserStyle.bsText)
        AddClass2PGrid(M0, PGrid, Name, "State variable (M0)", "Total amount of chemical" & vbNewLine & "present at time t=0", True, False, True, ToolBox.Common.eBowserStyle.bsPlusMinusPlus)
        AddProperty2PGrid(Me, "ScriptOut", PGrid, Name, "R-Script", "Kinetic fragmentof the 'R' script", True, True, True, ToolBox.Common.eBowserStyle.bsText)
        AddProperty2PGrid(Me, "Used", PGrid, Name, "Used", "'True' if model is used for optimisation", True, False, True, ToolBox.Common.eBowserStyle.bsText)
        AddProperty2PGrid(Me, "Equation", PGrid, Name, "Equation", "", True, True, True, ToolBox.Common.eBowserStyle.bsText)
    End Sub

    <Browsable(False)> Public Property alpha As KineticParameter = New KineticParameter("0.1", "alpha")
    <Browsable(False)> Public Property beta As KineticParameter = New KineticParameter("0.1", "beta")

    <[ReadOnly](True)> <Description("")> <Browsable(True)> <Xml.Serialization.XmlIgnore()> Public Property ScriptOut() As String()
        Get
            Dim retval As String() = New String() {}
            Try
                retval = createScript()
            Catch ex As Exception
            End Try
            Return retval
        End Get
        Set(ByVal value As String())
            m_ScriptOut = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike HS, the script names here match the property names, and M0 is appended last.
    ''' </summary>
    Public Function createScript() As String()
        Dim script As New List(Of String)
        script.AddRange(alpha.createScript("alpha", 7))
        script.AddRange(beta.createScript("beta", 7))
        script.AddRange(M0.createScript("M0", 7))
        Return script.ToArray
    End Function
End Class
''' <summary>
''' Groups one instance of each kinetic model so a single object can be shown and serialized with
''' all four.
''' </summary>
Public Class Kinetic
    ''' <summary>
    ''' Field initializers run before the empty constructor body, so a new Kinetic already holds one
    ''' instance of each model, and the HS and FOMC constructors set the thread culture while doing
    ''' so.
    ''' </summary>
    Private m_SFO As SFO = New SFO
    Private m_HS As HS = New HS
    Private m_FOMC As FOMC = New FOMC
    Private m_DFOP As DFOP = New DFOP

    Sub New()

    End Sub

    <Description("Double First Order" & vbNewLine & "M(t)= M0*(g*(exp(-k1*t) + (1-g)*exp(-k2*t)")>
    <[ReadOnly](False)>
    <Browsable(True)>
    Public Property DFOP As DFOP
        Get
            Return m_DFOP
        End Get
        Set(ByVal value As DFOP)
            ' The setter replaces the whole model instance, so grid rows built from the previous
            ' instance no longer reflect this property.
            m_DFOP = value
        End Set
    End Property

    ''' <summary>
    ''' These Description texts repeat each model's equation so the grid can show it beside the
    ''' property.
    ''' </summary>
    <Description("First Order Multi Compartment" & vbNewLine & "M(t)=M(0)/(t/beta+1)^alpha")>
    <Browsable(True)>
    <[ReadOnly](False)>
    Public Property FOMC As FOMC
        Get
            Return m_FOMC
        End Get
        Set(ByVal value As FOMC)
            m_FOMC = value
        End Set
    End Property

    <Description("Hockey Stick" & vbNewLine & "M(t)=M(0)*exp(-kFast*min(t,tb))*exp(-kSlow*max(0,t-tb))")>
    <Browsable(True)>
    <[ReadOnly](False)>
    Public Property HS As HS
        Get
            Return m_HS
        End Get
        Set(ByVal value As HS)
            m_HS = value
        End Set
    End Property

    <Description("Single First Order" & vbNewLine & "M(t)=M0*(-k*t)")>
    <Browsable(True)>
    <[ReadOnly](False)>
    Public Property SFO As SFO
        Get
            Return m_SFO
        End Get
        Set(ByVal value As SFO)
            m_SFO = value
        End Set
    End Property
End Class
