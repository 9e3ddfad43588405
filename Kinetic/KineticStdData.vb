' Provides base data shared by kinetic models: a Used flag that raises UsedChange on every
' assignment, a grid-read-only Equation excluded from XML, and the M0 state variable, created with
' initial value 100.
Imports ToolBox.Common
Imports System.ComponentModel
Imports System.Xml.Serialization

Public Class KineticStdData
    Inherits ToolBox.Common.PGridDesciption
    <Browsable(True)> Property Used() As Boolean
        Get
            Return m_Used
        End Get
        Set(ByVal value As Boolean)
            m_Used = value
            RaiseEvent UsedChange()
        End Set
    End Property
    <Browsable(True), XmlIgnore(), [ReadOnly](True)> Public Property Equation As String

    Private m_Used As Boolean = False
    <DisplayName("State variable"), Description("Total amount of chemical" & vbCrLf & "present at time t=0"), Browsable(False)> Property M0 As KineticParameter

    Sub New()
        M0 = New KineticParameter("100", "M0")
        System.Windows.Forms.Application.CurrentCulture = New System.Globalization.CultureInfo("en-US")
    End Sub
    Public Event UsedChange()
End Class
