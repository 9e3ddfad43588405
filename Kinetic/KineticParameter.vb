' Holds one model parameter as text (initial value, lower and upper bound, and a fixed flag) for
' editing in a property grid, and renders it as an R list fragment. The setters for the three text
' values parse their input, show a message box for rejected values, and raise update when they
' store a number. The class handles its own update event by rebuilding the script through
' createScript. Constructors switch the application culture to en-US before setting any value, so
' Double.Parse expects a dot as the decimal separator.
Option Compare Text
Imports System.ComponentModel
Imports System.Xml.Serialization

Public Class KineticParameter
#Region "Events"
    Delegate Sub updateEventHandler()
    Public Event update As updateEventHandler

    Delegate Sub inputErrorEventHandler(ByVal msg As String)
    Public Event inputError As inputErrorEventHandler
#End Region

    Private m_Fixed As Boolean = False
    Private m_InitialValue As String = "0.2"
    Private m_LowerBound As String = "0.0"
    Private m_UpperBound As String = "Inf"

    <Description("Is this parameter to be optimized or fix"), Browsable(True), [ReadOnly](False), DefaultValue(False), DisplayName("Fixed")> Public Property Fixed() As Boolean
        Get
            Return m_Fixed
        End Get
        Set(ByVal Value As Boolean)
            m_Fixed = Value
            RaiseEvent update()
        End Set
    End Property

    <Description("The initial parameter value" & vbCrLf & "must be => 0 "), Browsable(True), [ReadOnly](False), DisplayName("Initial value")> Public Property InitialValue() As String
        Get
            Return m_InitialValue
        End Get
        Set(ByVal Value As String)
            Try
                ' Unparsable text throws here and is caught below, so a rejected value leaves the
                ' stored text and the script unchanged.
                If (Double.Parse(Value) < 0) Then
                    MsgBox("Initial value can't be negative : " & Value, MsgBoxStyle.Exclamation, "Input Error")
                    Exit Property
                End If
                m_InitialValue = Value
                RaiseEvent update()
            Catch ex As Exception
                MsgBox("General Error in 'Initial value' : " & Value & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "General Error")
            End Try
        End Set
    End Property

    <Description("Lower boundary of the parameter" & vbCrLf & "must be >= 0 "), Browsable(True), [ReadOnly](False), DefaultValue("0.0"), DisplayName("Lower bound")> Public Property LowerBound() As String
        Get
            Return m_LowerBound
        End Get
        Set(ByVal Value As String)
            Try
                ' The text is converted to a number for this comparison, so "-1" is rejected here,
                ' while "abc" throws into the Catch before Double.Parse is reached.
                If (Value < 0) Then
                    MsgBox("Lower boundary value can't be negative : " & Value, MsgBoxStyle.Exclamation, "Input Error")
                    Exit Property
                End If
                Double.Parse(Value)
                m_LowerBound = Value
                RaiseEvent update()
            Catch ex As Exception
                MsgBox("General Error in 'Lower bound' : " & Value & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "General Error")
            End Try
        End Set
    End Property

    <Description("Upper boundary of the parameter" & vbCrLf & "'inf' for infinite, must be > 0 "), Browsable(True), [ReadOnly](False), DefaultValue("inf"), DisplayName("Upper bound")> Public Property UpperBound() As String
        Get
            Return m_UpperBound
        End Get
        Set(ByVal Value As String)
            Try
                Try
                    ' 'inf' matches in any letter case and is stored as typed, and the setter
                    ' returns without raising update. Any other text must parse as a Double; if it
                    ' does not, the inner Catch leaves the bound unchanged without a message.
                    If Not (Value.ToLower = "inf") Then Double.Parse(Value) Else m_UpperBound = Value : Exit Property
                Catch ex As Exception
                    Exit Property
                End Try
                ' Only positive numbers are stored, so "0" and "-5" are both rejected here.
                If (Value <= 0) Then
                    MsgBox("Upper boundary value can't be negative or zero : " & Value)
                    Exit Property
                End If
                m_UpperBound = Value
                RaiseEvent update()
            Catch ex As Exception
                MsgBox("General Error in 'Upper bound' : " & Value & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "General Error")
            End Try
        End Set
    End Property

    <Browsable(False), [ReadOnly](True), Description(""), XmlIgnore()> Public Property ScriptOut() As String()
        Get
            ' Built fresh on every read with offset 6. If createScript throws, the caller gets an
            ' empty array instead of an exception.
            Dim outStr(-1) As String
            Try
                outStr = createScript(ParameterName, 6).ToArray
            Catch ex As Exception
            End Try
            Return outStr
        End Get
        Set(value As String())
            m_ScriptOut = value
        End Set
    End Property

    Public Function createScript(ByVal ParameterName As String, ByVal Offset As Integer) As List(Of String)
        Dim outStr As New List(Of String)
        Dim head As String = ""
        Dim line As String = ""

        ' Option Compare Text makes this match ignore letter case, so a name still holding the
        ' constructor placeholder is replaced. The emitted text always uses the argument.
        If Me.ParameterName = "ParameterName" Then Me.ParameterName = ParameterName
        If Offset < ParameterName.Length + 2 Then Offset = ParameterName.Length + 2


        head = ParameterName & " ="
        head = head.PadLeft(Offset)
        head = head & " list("
        ' Offset becomes the column after "list(", so continuation lines line up under "ini". For
        ' "k" at offset 7 the head is "    k = list(" (13 characters), and each later line gets 13
        ' leading spaces.
        Offset = head.Length

        outStr.Add(head & "ini   = " & m_InitialValue.ToString & ",")
        If Fixed Then
            line = "fixed = 1,"
        Else
            line = "fixed = 0,"
        End If
        outStr.Add(line.PadLeft(Offset + line.Length))

        line = "lower = " & LowerBound.ToString & ","
        outStr.Add(line.PadLeft(Offset + line.Length))

        line = "upper = " & UpperBound.ToString & "),"
        outStr.Add(line.PadLeft(Offset + line.Length))
        Return outStr
    End Function
    Private m_ScriptOut() As String
    <Browsable(False), XmlIgnore()> Property ParameterName As String

    Public Sub New()
        ' The placeholder is set before any property, because every setter raises update, whose
        ' handler calls createScript, which reads ParameterName.Length.
        ParameterName = "ParameterName"
        System.Windows.Forms.Application.CurrentCulture = New System.Globalization.CultureInfo("en-US")
    End Sub
    Public Sub New(ByVal InitialValue As String)
        ParameterName = "ParameterName"
        System.Windows.Forms.Application.CurrentCulture = New System.Globalization.CultureInfo("en-US")
        Me.InitialValue = InitialValue
    End Sub
    Public Sub New(ByVal InitialValue As String, ByVal ParameterName As String)
        Me.ParameterName = "ParameterName"
        System.Windows.Forms.Application.CurrentCulture = New System.Globalization.CultureInfo("en-US")
        Me.InitialValue = InitialValue
        ' The real name is set last, after the update raised by InitialValue has already built the
        ' script under the placeholder.
        Me.ParameterName = ParameterName
    End Sub
    Public Sub New(ByVal Fixed As Boolean, ByVal InitialValue As String, ByVal LowerBound As String, ByVal UpperBound As String, ByVal ParameterName As String)
        Me.ParameterName = "ParameterName"
        System.Windows.Forms.Application.CurrentCulture = New System.Globalization.CultureInfo("en-US")
        Me.Fixed = Fixed
        Me.InitialValue = InitialValue
        Me.LowerBound = LowerBound
        Me.UpperBound = UpperBound
        Me.ParameterName = ParameterName
    End Sub
    ''' <summary>
    ''' Runs for each update raised by this instance and stores a freshly built script through the
    ''' ScriptOut setter.
    ''' </summary>
    Private Sub KineticParameter_update() Handles MyClass.update
        ScriptOut = createScript(ParameterName, 6).ToArray
    End Sub
End Class
