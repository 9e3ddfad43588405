' Holds an arrow's positions, connection state and parent-to-metabolite direction as settable
' values, with a constructor that copies each of them from another instance.
Imports System.ComponentModel

<Browsable(False), _
 DebuggerStepThrough()> _
Public Class ArrowXML_Info
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Copies the five properties one at a time, so the argument must not be Nothing.
    ''' </summary>
    Public Sub New(ByVal XML_Info As ArrowXML_Info)
        With XML_Info
            Me.ParentPosition = .ParentPosition
            Me.MetabolitePosition = .MetabolitePosition
            Me.SinkParentPosition = .SinkParentPosition
            Me.State = .State
            Me.Par2MetDirection = .Par2MetDirection
        End With
    End Sub

    ''' <summary>
    ''' All three positions start as NotDefined until they are set.
    ''' </summary>
    Public Property ParentPosition As ePosition = ePosition.NotDefined
    Public Property MetabolitePosition As ePosition = ePosition.NotDefined
    Public Property SinkParentPosition As ePosition = ePosition.NotDefined

    Public Property State As KinGUIIArrow.eState = KinGUIIArrow.eState.NotConnected

    Public Property Par2MetDirection As Arrow.eArrowDirection = Arrow.eArrowDirection.UpLeft_to_DownRight
End Class
