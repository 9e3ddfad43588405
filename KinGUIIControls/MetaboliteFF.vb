' Describes one metabolite's pathway position and name plus a fit parameter: a fixed flag and an
' initial value, lower bound and upper bound held as text. The constructors that take values
' assign through the public properties, so the setters' checks also apply at construction. The
' numeric setters accept only text that parses as a decimal from 0 to 1 (the upper bound also
' takes "inf"). Out-of-range input raises a message box, other failures are swallowed, and either
' way the previous value stays.
Option Compare Text
Imports System.ComponentModel

Public Class MetaboliteFF
    Public Sub New()
    End Sub
    ''' <summary>
    ''' An initial value that is not numeric or lies outside 0 to 1 leaves the default "0.1".
    ''' </summary>
    Public Sub New(ByVal InitialValue As String)
        Me.InitialValue = InitialValue
    End Sub

    ''' <summary>
    ''' Fixed is stored as given; each text goes through its setter, so a rejected one keeps its
    ''' default, e.g. UpperBound "2" shows a message and stays "1.0".
    ''' </summary>
    Public Sub New(ByVal Fixed As Boolean, ByVal InitialValue As String, ByVal LowerBound As String, ByVal UpperBound As String)
        Me.Fixed = Fixed : Me.InitialValue = InitialValue : Me.LowerBound = LowerBound : Me.UpperBound = UpperBound
    End Sub
    ''' <summary>
    ''' Leaves the fixed flag and the three numeric texts at their field defaults.
    ''' </summary>
    Public Sub New(ByVal MetabolitePosition As ePosition, MetaboliteName As String)
        Me.MetabolitePosition = MetabolitePosition
        Me.MetaboliteName = MetaboliteName
    End Sub


    Private m_MetabolitePosition As ePosition = ePosition.NotDefined
    <[ReadOnly](False), Browsable(True), [Description]("Metabolite pathway position" & vbCrLf & _
   "A0-F5"), DisplayName("Pathway position")> _
    Public Property MetabolitePosition As ePosition
        Get
            Return m_MetabolitePosition
        End Get
        Set(value As ePosition)
            m_MetabolitePosition = value
        End Set
    End Property
    Private m_MetaboliteName As String = ""
    <[ReadOnly](False), Browsable(True), [Description]("Metabolite Name"), DisplayName("Metabolite Name")> _
    Public Property MetaboliteName As String
        Get
            Return m_MetaboliteName
        End Get
        Set(value As String)
            m_MetaboliteName = value
        End Set
    End Property

    'Valid comb. of [Fixed == False and Initial+Range Valus]
    'Valid comb. of [Fixed == True and only Initial Value]

    Private m_Fixed As Boolean = False
    <Browsable(True), [Description](""), [ReadOnly](False), DisplayName("Fixed")> _
    Public Property Fixed As Boolean
        Get
            Return m_Fixed
        End Get
        Set(ByVal value As Boolean)
            m_Fixed = value
        End Set
    End Property
    Private m_InitialValue As String = "0.1"
    <Browsable(True), [Description](""), [ReadOnly](False), DisplayName("Initial value")> _
    Public Property InitialValue As String
        Get
            Return m_InitialValue
        End Get
        Set(value As String)
            Try
                ' The String is converted to a number for this comparison, so text such as "abc"
                ' throws here and lands in the Catch, keeping the old value without a message.
                If value < 0 Then MsgBox("Initial value can't be negative :" & value, vbExclamation) : Exit Property
                If value > 1 Then MsgBox("Initial value can't be > 1 :" & value, vbExclamation) : Exit Property
                ' Parsed only for its exception; the original text is stored, so "0.50" stays
                ' "0.50".
                Decimal.Parse(value)
                m_InitialValue = value
            Catch es As Exception
                'Not a double
            End Try
        End Set


    End Property
    Private m_LowerBound As String = "0.0"
    <Browsable(True), [Description](""), [ReadOnly](False), DisplayName("Lower bound")> _
    Public Property LowerBound As String
        Get
            Return m_LowerBound
        End Get
        Set(value As String)
            Try
                ' Only strictly negative values or values above 1 are rejected, so 0 and 1
                ' themselves are accepted.
                If value < 0 Then MsgBox("Lower boundary value can't be negative :" & value, vbExclamation) : Exit Property
                If value > 1 Then MsgBox("Lower boundary value can't be > 1 :" & value, vbExclamation) : Exit Property
                Decimal.Parse(value)
                m_LowerBound = value
            Catch es As Exception
                'Not a double
            End Try

        End Set
    End Property
    Private m_UpperBound As String = "1.0"
    <[ReadOnly](False), Browsable(True), [Description](" 'inf' for infinite "), DisplayName("Upper bound")> _
    Public Property UpperBound As String
        Get
            Return m_UpperBound
        End Get
        Set(value As String)
            ' A Nothing value fails at ToLower and is discarded by the Catch.
            Try
                ' "inf" in any letter case is stored as typed, without the range checks. Any other
                ' text must parse before the range checks run.
                If value.ToLower <> "inf" Then Decimal.Parse(value) Else m_UpperBound = value : Exit Property
                ' Reached only for text that parsed, so "1.5" shows the message and keeps the old
                ' bound, while "1" is stored.
                If value < 0 Then MsgBox("Upper boundary value can't be negative :" & value, vbExclamation) : Exit Property
                If value > 1 Then MsgBox("Upper boundary value can't be > 1 :" & value, vbExclamation) : Exit Property
                m_UpperBound = value
            Catch es As Exception
            End Try
        End Set
    End Property

End Class
