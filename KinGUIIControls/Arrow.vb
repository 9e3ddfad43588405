' Draws an arrow panel: a straight line with configurable caps between two points taken from the
' panel size, an inset Offset and one of eight directions. Each property setter stores its value
' and calls the Paint handler at once to redraw. The Paint event calls the same handler. DrawArrow
' reads the StartPoint and EndPoint properties for a single line, or works out two parallel lines
' with opposite caps when DoubleArrow is set. The line is drawn on a Graphics from CreateGraphics
' after the panel is cleared to BackColor.
#Region "Namespaces"
Imports System.ComponentModel
Imports System.Globalization
Imports System.Drawing
Imports System.Drawing.Drawing2D
#End Region

''' <summary>
''' MustInherit, so only derived controls can be placed. Browsable(False) keeps the class out of
''' property browsing.
''' </summary>
<Serializable(), DebuggerStepThrough(), Browsable(False)> _
Public MustInherit Class Arrow
    Inherits Panel
#Region "Declarations"
    Private Const Category = "Arrow"

#End Region

#Region "Sub New"
    Public Sub New()
        MyBase.New()

        ' Sets the culture of the current UI thread to en-US each time an instance is built, which
        ' affects formatting everywhere on that thread, not only in this control.
        System.Windows.Forms.Application.CurrentCulture = New CultureInfo("en-US")
    End Sub



#End Region

#Region "Properties"
    ''' <summary>
    ''' Sized to the maximized-window size of the primary monitor at construction; DrawArrow draws
    ''' it before clearing.
    ''' </summary>
    Private WithEvents MyBitmap As New Bitmap(SystemInformation.PrimaryMonitorMaximizedWindowSize.Width, SystemInformation.PrimaryMonitorMaximizedWindowSize.Height)
    Private m_Offset As Integer = 7
    Private m_ArrowWidth As Integer = 5
    Private m_ArrowColor As Color = Color.Gray
    Private m_StartCap As LineCap = Drawing2D.LineCap.Flat
    Private m_EndCap As LineCap = Drawing2D.LineCap.ArrowAnchor
    Private m_DoubleArrow As Boolean = False
    ''' <summary>
    ''' The default direction matches the DefaultValue attribute on Direction, so the designer does
    ''' not serialize it unless changed.
    ''' </summary>
    Private m_Direction As eArrowDirection = eArrowDirection.UpRight_to_DownLeft

    Public Enum eArrowDirection
        UpLeft_to_DownRight
        UpMid_to_DownMid
        UpRight_to_DownLeft
        MidLeft_to_MidRight
        MidRight_to_MidLeft
        DownLeft_to_UpRight
        DownMid_to_UpMid
        DownRight_to_UpLeft
    End Enum


    <Category(Category), DefaultValue(7), _
    Description("Offset from the panel edges, must be >=0 (std.  =7)"), DisplayName("Offset")> _
    Public Property Offset() As Integer
        Get
            Offset = m_Offset
        End Get
        Set(ByVal Value As Integer)
            ' Negative offsets are ignored silently, and the old value and drawing stay as they
            ' were.
            If Value >= 0 Then
                m_Offset = Value
                Arrow_Paint(Me, Nothing)
            End If
        End Set
    End Property


    <Category(Category), DisplayName("Width"), _
    Description("Arrow line width"), DefaultValue(5)> _
    Public Property ArrowWidth() As Integer
        Get
            ArrowWidth = m_ArrowWidth
        End Get
        Set(ByVal Value As Integer)
            ' Only widths of 2 or more are accepted; 1, 0 and negatives leave the width unchanged.
            If Value > 1 Then
                m_ArrowWidth = Value
                Arrow_Paint(Me, Nothing)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Has no DefaultValue attribute, so the designer always serializes the colour.
    ''' </summary>
    <Category(Category), _
    Description("Arrow color, gray=not connected, else black"), DisplayName("Color")> _
    Public Property ArrowColor() As Color
        Get
            ArrowColor = m_ArrowColor
        End Get
        Set(ByVal Value As Color)
            m_ArrowColor = Value
            Arrow_Paint(Me, Nothing)
        End Set
    End Property


    <Category(Category)> _
    Public Property StartCap() As LineCap
        Get
            StartCap = m_StartCap
        End Get
        Set(ByVal Value As LineCap)
            m_StartCap = Value
            Arrow_Paint(Me, Nothing)
        End Set
    End Property


    <Category(Category)> _
    Public Property EndCap() As LineCap
        Get
            EndCap = m_EndCap
        End Get
        Set(ByVal Value As LineCap)
            m_EndCap = Value
            Arrow_Paint(Me, Nothing)
        End Set
    End Property


    <Category(Category), DefaultValue(False), DisplayName("Double arrow"), _
    Description("Arrows in both directions")> _
    Public Property DoubleArrow() As Boolean
        Get
            DoubleArrow = m_DoubleArrow
        End Get
        Set(ByVal Value As Boolean)
            m_DoubleArrow = Value
            Arrow_Paint(Me, Nothing)
        End Set
    End Property


    <Category(Category), DisplayName("Arrow direction"), DefaultValue(eArrowDirection.UpRight_to_DownLeft)> _
    Public Property Direction() As eArrowDirection
        Get
            Direction = m_Direction
        End Get
        Set(ByVal Value As eArrowDirection)
            m_Direction = Value
            Arrow_Paint(Me, Nothing)
        End Set
    End Property


    Private m_StartPoint As Point = New Point
    ''' <summary>
    ''' Each direction falls into exactly one of the three Y tests and one of the three X tests, so
    ''' both coordinates are always set. For a 100x60 panel with Offset 7, UpLeft_to_DownRight gives
    ''' (7,7) and MidLeft_to_MidRight gives (7,30).
    ''' </summary>
    <Category(Category)> _
    Private ReadOnly Property StartPoint() As Point
        Get
            Dim myPoint As Point = New Point
            If Direction = eArrowDirection.UpLeft_to_DownRight OrElse _
            Direction = eArrowDirection.UpMid_to_DownMid OrElse _
            Direction = eArrowDirection.UpRight_to_DownLeft Then myPoint.Y = 0 + Offset
            If Direction = eArrowDirection.DownLeft_to_UpRight OrElse _
            Direction = eArrowDirection.DownMid_to_UpMid OrElse _
            Direction = eArrowDirection.DownRight_to_UpLeft _
            Then myPoint.Y = Me.Size.Height - Offset
            If Direction = eArrowDirection.MidLeft_to_MidRight OrElse _
            Direction = eArrowDirection.MidRight_to_MidLeft Then myPoint.Y = CInt(Math.Round(Me.Size.Height / 2, 0))

            If Direction = eArrowDirection.UpLeft_to_DownRight OrElse _
            Direction = eArrowDirection.MidLeft_to_MidRight OrElse _
            Direction = eArrowDirection.DownLeft_to_UpRight Then myPoint.X = 0 + Offset
            If Direction = eArrowDirection.UpRight_to_DownLeft OrElse _
            Direction = eArrowDirection.MidRight_to_MidLeft OrElse _
            Direction = eArrowDirection.DownRight_to_UpLeft _
            Then myPoint.X = Me.Size.Width - Offset
            If Direction = eArrowDirection.UpMid_to_DownMid OrElse _
            Direction = eArrowDirection.DownMid_to_UpMid Then myPoint.X = CInt(Math.Round(Me.Size.Width / 2, 0))
            m_StartPoint = myPoint
            Return m_StartPoint
        End Get
    End Property

    Private m_EndPoint As Point = New Point
    ''' <summary>
    ''' Mirrors StartPoint: the top and bottom rows swap, and left and right swap. For a 100x60
    ''' panel with Offset 7, UpLeft_to_DownRight ends at (93,53), and mid directions keep the same
    ''' mid row or column.
    ''' </summary>
    <Category(Category)> _
    Private ReadOnly Property EndPoint() As Point
        Get
            Dim myPoint As Point = New Point
            If Direction = eArrowDirection.DownLeft_to_UpRight OrElse _
            Direction = eArrowDirection.DownMid_to_UpMid OrElse _
            Direction = eArrowDirection.DownRight_to_UpLeft Then myPoint.Y = 0 + Offset
            If Direction = eArrowDirection.UpLeft_to_DownRight OrElse _
            Direction = eArrowDirection.UpMid_to_DownMid OrElse _
            Direction = eArrowDirection.UpRight_to_DownLeft _
            Then myPoint.Y = Me.Size.Height - Offset
            If Direction = eArrowDirection.MidLeft_to_MidRight OrElse _
            Direction = eArrowDirection.MidRight_to_MidLeft Then myPoint.Y = CInt(Math.Round(Me.Size.Height / 2, 0))

            If Direction = eArrowDirection.UpLeft_to_DownRight OrElse _
            Direction = eArrowDirection.MidLeft_to_MidRight OrElse _
            Direction = eArrowDirection.DownLeft_to_UpRight Then myPoint.X = Me.Size.Width - Offset
            If Direction = eArrowDirection.UpRight_to_DownLeft OrElse _
            Direction = eArrowDirection.MidRight_to_MidLeft OrElse _
            Direction = eArrowDirection.DownRight_to_UpLeft _
            Then myPoint.X = 0 + Offset
            If Direction = eArrowDirection.UpMid_to_DownMid OrElse _
            Direction = eArrowDirection.DownMid_to_UpMid Then myPoint.X = CInt(Math.Round(Me.Size.Width / 2, 0))
            m_StartPoint = myPoint
            Return m_StartPoint
        End Get
    End Property

#End Region

#Region "Functions and Subs"
    ' Draw a line between start and end
    Private Sub DrawArrow()
        Dim myGraphic As Graphics = Me.CreateGraphics
        Dim myPen As New Pen(ArrowColor, ArrowWidth)
        ' Same colour and width as myPen but with the caps swapped, so a line drawn with it points
        ' the other way.
        Dim invPen As New Pen(ArrowColor, ArrowWidth)
        With myPen
            .StartCap = StartCap
            .EndCap = EndCap
        End With
        With invPen
            .StartCap = EndCap
            .EndCap = StartCap
        End With
        With myGraphic
            .DrawImage(MyBitmap, SystemInformation.PrimaryMonitorMaximizedWindowSize.Width, SystemInformation.PrimaryMonitorMaximizedWindowSize.Height)
            ' Erases the whole surface first, so after a change of direction or offset the old
            ' line does not remain.
            .Clear(Me.BackColor)
            If Not DoubleArrow Then
                .DrawLine(myPen, StartPoint, EndPoint)
            Else
                Dim x1 As Integer = 0
                Dim y1 As Integer = 0
                Dim x2 As Integer = 0
                Dim y2 As Integer = 0
                Dim x3 As Integer = 0
                Dim y3 As Integer = 0
                Dim x4 As Integer = 0
                Dim y4 As Integer = 0

                ' Each pair of opposite directions shares one case, so in double mode the
                ' direction only picks the axis; the caps decide which way each head points.
                Select Case Direction
                    Case eArrowDirection.UpLeft_to_DownRight, eArrowDirection.DownRight_to_UpLeft
                        ' The two diagonals are shifted by Offset in opposite directions. For
                        ' 100x60 and Offset 7: (7,14) to (86,53) and (14,7) to (93,46).
                        x1 = Offset : y1 = (2 * Offset) : x2 = Me.Width - (2 * Offset) : y2 = Me.Height - Offset
                        x3 = (2 * Offset) : y3 = Offset : x4 = Me.Width - Offset : y4 = Me.Height - (Offset * 2)
                    Case eArrowDirection.UpRight_to_DownLeft, eArrowDirection.DownLeft_to_UpRight
                        x1 = Me.Width - (2 * Offset) : y1 = Offset : x2 = Offset : y2 = Me.Height - (2 * Offset)
                        x3 = Me.Width - Offset : y3 = (2 * Offset) : x4 = (2 * Offset) : y4 = Me.Height - Offset
                    Case eArrowDirection.MidLeft_to_MidRight, eArrowDirection.MidRight_to_MidLeft
                        ' Both lines run from right to left at Height/2 minus and plus Offset. For
                        ' height 60 and Offset 7 they lie at y=23 and y=37, and the swapped caps
                        ' of invPen make the heads face each other's tails.
                        x1 = Me.Width - Offset : y1 = CInt(Me.Height / 2) - Offset : x2 = Offset : y2 = CInt(Me.Height / 2) - Offset
                        x3 = Me.Width - Offset : y3 = CInt(Me.Height / 2) + Offset : x4 = Offset : y4 = CInt(Me.Height / 2) + Offset
                    Case eArrowDirection.UpMid_to_DownMid, eArrowDirection.DownMid_to_UpMid
                        ' Vertical pair at Width/2 minus and plus Offset, both running from bottom
                        ' to top. CInt rounds halves to even, so Width 61 gives a centre of 30.
                        x1 = CInt(Me.Width / 2) - Offset : y1 = Me.Height - Offset : x2 = CInt(Me.Width / 2) - Offset : y2 = Offset
                        x3 = CInt(Me.Width / 2) + Offset : y3 = Me.Height - Offset : x4 = CInt(Me.Width / 2) + Offset : y4 = Offset
                End Select
                .DrawLine(myPen, New Point(x1, y1), New Point(x2, y2))
                .DrawLine(invPen, New Point(x3, y3), New Point(x4, y4))
            End If
            ' Disposes the Graphics created above. The pens are released after it, once no more
            ' drawing is done.
            .Dispose()
        End With
        myPen.Dispose()
        invPen.Dispose()
    End Sub
#End Region

#Region "Form Events"
    ''' <summary>
    ''' Besides handling Paint, it is called straight from every property setter with e as Nothing;
    ''' e is never read, so that works.
    ''' </summary>
    <DebuggerStepThrough()> _
    Private Sub Arrow_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) _
    Handles MyBase.Paint
        ' Any exception from drawing, for example while the handle is not yet created, is caught
        ' and dropped, so the control shows nothing rather than failing.
        Try
            DrawArrow()
        Catch ex As Exception

        End Try
    End Sub
#End Region

End Class
