Option Compare Text
Imports System.ComponentModel

''' <summary>
''' Arrow from a parent compartment to a metabolite or to the parent's sink. Its state lives in
''' XML_Info; a click connects or disconnects the two compartments on the same form.
''' </summary>
Public Class KinGUIIArrow
    Inherits Arrow

    ''' <summary>
    ''' A click on the arrow flips it between these two values, and the State setter colours it to
    ''' match.
    ''' </summary>
    Public Enum eState
        NotConnected
        Connected
    End Enum

    ''' <summary>
    ''' Every position, direction and state property below reads and writes this object, so
    ''' replacing it swaps all of them at once.
    ''' </summary>
    <Browsable(False)> Property XML_Info As New ArrowXML_Info

    Property ParentPosition As ePosition
        Get
            Return XML_Info.ParentPosition
        End Get
        Set(value As ePosition)
            XML_Info.ParentPosition = value
        End Set
    End Property

    Property MetabolitePosition As ePosition
        Get
            Return XML_Info.MetabolitePosition
        End Get
        Set(value As ePosition)
            XML_Info.MetabolitePosition = value
        End Set
    End Property

    Property SinkParentPosition As ePosition
        Get
            Return XML_Info.SinkParentPosition
        End Get
        Set(value As ePosition)
            XML_Info.SinkParentPosition = value
        End Set
    End Property

    Property Par2MetDirection As eArrowDirection
        Get
            Return XML_Info.Par2MetDirection
        End Get
        Set(value As eArrowDirection)
            XML_Info.Par2MetDirection = value
            ' The base Direction is set as well, so the drawn arrowhead follows the stored
            ' direction.
            Direction = value
        End Set
    End Property

    ''' <summary>Connected arrows are black, the others gray.</summary>
    Property State As eState
        Get
            Return XML_Info.State
        End Get
        Set(value As eState)
            XML_Info.State = value
            ArrowColor = If(value = eState.Connected, Color.Black, Color.Gray)
        End Set
    End Property

    Private Sub KinGUIIArrow_Click(sender As Object, e As EventArgs) Handles Me.Click
        ' A click toggles: a connected arrow disconnects and any other arrow connects.
        Dim connect As Boolean = State <> eState.Connected
        Dim parentCmp As KinGUIICompartment = findCompartment(ParentPosition, ePosition.NotDefined)
        Dim metCmp As KinGUIICompartment
        Dim metName As String

        If MetabolitePosition = ePosition.Sink Then
            ' All sinks share the Sink position, so SinkParentPosition is what picks out this
            ' parent's own sink.
            metCmp = findCompartment(ePosition.Sink, SinkParentPosition)
            metName = ePosition.Sink.ToString
        Else
            metCmp = findCompartment(MetabolitePosition, ePosition.NotDefined)
            metName = MetabolitePosition.ToString
        End If
        ' If either compartment is missing from the form, the click does nothing and State stays
        ' as it was.
        If parentCmp Is Nothing OrElse metCmp Is Nothing Then Exit Sub

        parentCmp.Comp_Metabolites = changeList(parentCmp.Comp_Metabolites, metName, connect)
        If MetabolitePosition = ePosition.Sink Then
            ' A sink keeps no parent list, so its Connected flag follows the click directly, and
            ' Invalidate repaints its custom-drawn circle.
            metCmp.Connected = connect
            metCmp.Invalidate()
        Else
            metCmp.Comp_Parents = changeList(metCmp.Comp_Parents, ParentPosition.ToString, connect)
            ' Disconnecting leaves Connected alone here; the Comp_Parents setter clears it once
            ' both lists are empty.
            If connect Then metCmp.Connected = True
        End If
        If connect Then parentCmp.Connected = True
        State = If(connect, eState.Connected, eState.NotConnected)
    End Sub

    ''' <summary>
    ''' The item is removed before it is re-added, so connecting twice keeps one copy; for example
    ''' {"B1"} with B1 added stays {"B1"}.
    ''' </summary>
    Private Shared Function changeList(ByVal list As String(), ByVal item As String, ByVal add As Boolean) As String()
        Dim result As New List(Of String)(list)
        result.Remove(item)
        If add Then result.Add(item)
        Return result.ToArray
    End Function

    ''' <summary>
    ''' Only controls on the same parent are searched, and the first match wins.
    ''' </summary>
    Private Function findCompartment(ByVal position As ePosition, ByVal sinkParent As ePosition) As KinGUIICompartment
        If Parent Is Nothing Then Return Nothing
        Return Parent.Controls.OfType(Of KinGUIICompartment).FirstOrDefault(Function(control) control.PathwayPosition = position AndAlso control.SinkParentPosition = sinkParent)
    End Function
End Class
