' Represents a double first-order (bi-exponential) decay model, in which M0 is split between two
' compartments that decay at rates k1 and k2 in the fraction g to 1-g. String properties wrap the
' InitialValue of each KineticParameter so a property grid can edit a rate directly or through its
' half-life, where DT50 = ln(2)/k. add2PGridDetail adds the parameters and derived half-lives to a
' PropertyGridEx. createScript joins the script fragments of k1, k2, g and M0 in that order, and
' ScriptOut exposes the result.
Option Compare Text
Imports System.Globalization
<System.ComponentModel.Description("Double First Order" & vbNewLine & "M(t)= M0*(g*exp(-k1*t) + (1-g)*exp(-k2*t))")>
Public Class DFOP
   Inherits KineticStdData
#Region "non-browsable Properties"
   Public Sub New()
      MyBase.New()
      ' Switches the current culture to en-US on every construction, so the Double.Parse calls in
      ' these properties read "." as the decimal separator.
      System.Windows.Forms.Application.CurrentCulture = New CultureInfo("en-US")
      Category = "Kinetic"
      Name = "DFOP"
      Description = "Double First Order" & vbNewLine & "Bi-exponential"
      Equation = "M(t)= M0*(g*exp(-k1*t) + (1-g)*exp(-k2*t))"
      Used = False
   End Sub
   <System.ComponentModel.DisplayName("Rate constant 1 (k1)")> _
   <System.Xml.Serialization.XmlIgnore()> _
   <System.ComponentModel.Description("k in compartment 1 in 1/day")> _
   Public Property mk1() As String
      Get
         Return k1.InitialValue
      End Get
      Set(ByVal value As String)
         k1.InitialValue = value
      End Set
   End Property
   <System.ComponentModel.ReadOnly(False)> _
   <System.ComponentModel.DisplayName("DT50 1")> _
   <System.Xml.Serialization.XmlIgnore()> _
   <System.ComponentModel.Browsable(True)> _
   <System.ComponentModel.Description("DT50 = ln(2)/k")> _
   Public Property DT501() As String
      Get
         ' Parses k1 with the current culture and returns ln(2)/k1 rounded to 3 decimals,
         ' converted to a string. For the default k1 of "0.1" this is 6.931. A k1 of "0" yields
         ' Infinity, and a non-numeric k1 throws.
         Return System.Math.Round(System.Math.Log(2) / Double.Parse(k1.InitialValue), 3)
      End Get
      Set(ByVal value As String)
         ' The string value is converted to Double implicitly. For a DT50 of 10, ln(2)/10 =
         ' 0.0693147 is stored as "0.06931". A DT50 of 0 gives Infinity rather than an exception.
         k1.InitialValue = (System.Math.Log(2) / value).ToString("G4")
      End Set
   End Property
   <System.ComponentModel.DisplayName("Rate constant 2 (k2)")> _
   <System.Xml.Serialization.XmlIgnore()> _
   <System.ComponentModel.Description("k in compartment 2 in 1/day")> _
   Public Property mk2() As String
      Get
         Return k2.InitialValue
      End Get
      Set(ByVal value As String)
         k2.InitialValue = value
      End Set
   End Property

   <System.ComponentModel.ReadOnly(False)> _
   <System.ComponentModel.DisplayName("DT50 2")> _
   <System.Xml.Serialization.XmlIgnore()> _
   <System.ComponentModel.Browsable(True)> _
   <System.ComponentModel.Description("DT50 = ln(2)/k")> _
   Public Property DT502() As String
      Get
         ' Works like DT501 for k2. The default k2 of "0.01" gives 69.315.
         Return System.Math.Round(System.Math.Log(2) / Double.Parse(k2.InitialValue), 3)
      End Get
      Set(ByVal value As String)
         ' Converts the half-life back into a rate in G4 format, so a DT50 of 100 stores
         ' "0.006931".
         k2.InitialValue = (System.Math.Log(2) / value).ToString("G4")
      End Set
   End Property
   <System.ComponentModel.DisplayName("g")> _
   <System.ComponentModel.Description("Fraction of M0 applied" & vbNewLine & "to compartment 1")> _
   <System.Xml.Serialization.XmlIgnore()> _
   Public Property mg() As String
      Get
         Return g.InitialValue
      End Get
      Set(ByVal value As String)
         ' Any parse failure is swallowed, so non-numeric input leaves g unchanged without a
         ' message.
         Try
            If Double.Parse(value) > 1 OrElse _
                Double.Parse(value) < 0 Then
               MsgBox("'g' as a Fraction of" & vbNewLine & _
                      " M0 applied to compartment 1" & vbNewLine & _
                      " MUST be between 0 and 1" & vbNewLine & _
                      "Value : " & value, MsgBoxStyle.Exclamation)
               ' A value outside 0 to 1 is replaced by 0.01 rather than clamped to the nearest
               ' bound. For example, 1.5 becomes "0.01", not "1".
               g.InitialValue = "0.01"
            Else
               g.InitialValue = value
            End If
         Catch ex As System.Exception
         End Try
      End Set
   End Property


   Public Overloads Sub add2PGridOverview(ByVal PGrid As PropertyGridEx.PropertyGridEx)
      ToolBox.Common.AddClass2PGrid(Me, PGrid, Me.Category, Me.Name, Me.Description, True, False, True, ToolBox.Common.eBowserStyle.ComboBox)
   End Sub
   Public Overloads Sub add2PGridDetail(ByVal PGrid As PropertyGridEx.PropertyGridEx)
      ToolBox.Common.AddClass2PGrid(k1, PGrid, Me.Name, "Rate constant 1 (k1)", "k in compartment 1 in 1/day", True, False, True, ToolBox.Common.eBowserStyle.ComboBox)
      ToolBox.Common.AddProperty2PGrid(Me, "DT501", PGrid, Me.Name, "DT50 1", "Halflive for compartment 1" & vbNewLine & "in days; DT50 = ln(2)/k", True, False, True, ToolBox.Common.eBowserStyle.Description)
      ToolBox.Common.AddClass2PGrid(k2, PGrid, Me.Name, "Rate constant 2 (k2)", "k in compartment 2 in 1/day", True, False, True, ToolBox.Common.eBowserStyle.ComboBox)
      ToolBox.Common.AddProperty2PGrid(Me, "DT502", PGrid, Me.Name, "DT50 2", "Halflive for compartment 2" & vbNewLine & "in days; DT50 = ln(2)/k", True, False, True, ToolBox.Common.eBowserStyle.Description)
      ' The check is case-insensitive, so an unbounded upper limit on g is shown and kept as 1.
      ' This matches the rule that g is a fraction.
      If g.UpperBound.ToUpper = "INF" Then g.UpperBound = "1"
      ToolBox.Common.AddClass2PGrid(g, PGrid, Me.Name, "g", "Fraction of M0 applied" & vbNewLine & "to compartment 1", True, False, True, ToolBox.Common.eBowserStyle.ComboBox)
      ToolBox.Common.AddClass2PGrid(M0, PGrid, Me.Name, "State variable (M0)", "Total amount of chemical present at" & vbNewLine & "time t=0 in compartment 1 and 2", True, False, True, ToolBox.Common.eBowserStyle.ComboBox)
      ' The R script fragment is added as a read-only entry. Its content is rebuilt from
      ' createScript each time the grid reads ScriptOut.
      ToolBox.Common.AddProperty2PGrid(Me, "ScriptOut", PGrid, Me.Name, "R-Script", "Kinetic fragmentof the 'R' script", True, True, True, ToolBox.Common.eBowserStyle.Description)
      ToolBox.Common.AddProperty2PGrid(Me, "Used", PGrid, Me.Name, "Used", "'True' if model is used for optimisation", True, False, True, ToolBox.Common.eBowserStyle.Description)
      ToolBox.Common.AddProperty2PGrid(Me, "Equation", PGrid, Me.Name, "Equation", "", True, True, True, ToolBox.Common.eBowserStyle.Description)
   End Sub

#End Region
#Region "browsable Properties"
   <System.ComponentModel.Browsable(False)> _
   Public Property k1() As KineticParameter = New KineticParameter("0.1", "k1")
   <System.ComponentModel.Browsable(False)> _
   Public Property k2() As KineticParameter = New KineticParameter("0.01", "k2")
   <System.ComponentModel.Browsable(False)> _
   Public Property g() As KineticParameter = New KineticParameter(False, "0.5", "0", "1", "g")
#End Region

#Region "ScriptOutput"
   <System.ComponentModel.Browsable(True)> _
   <System.Xml.Serialization.XmlIgnore()> _
   <System.ComponentModel.ReadOnly(True)> _
   <ComponentModel.Description("")> _
   Public Property ScriptOut() As String()
      Get
         ' Each read rebuilds the script and does not return the stored m_ScriptOut. If
         ' createScript throws, the getter returns an empty array instead.
         Dim rtn As String() = {}
         Try
            rtn = createScript()
         Catch ex As System.Exception
         End Try
         Return rtn
      End Get
      Set(ByVal value As String())
         m_ScriptOut = value
      End Set
   End Property
   Private m_ScriptOut As String()
   Public Function createScript() As String()
      Dim script As New List(Of String)
      ' Each parameter adds its own lines with the same second argument of 7, and the calls run in
      ' the order k1, k2, g, M0. Reordering these calls changes the order of the output lines.
      script.AddRange(k1.createScript("k1", 7))
      script.AddRange(k2.createScript("k2", 7))
      script.AddRange(g.createScript("g", 7))
      script.AddRange(M0.createScript("M0", 7))
      Return script.ToArray
   End Function
#End Region
End Class
