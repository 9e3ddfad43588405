Option Compare Text
Imports System.IO
Imports System.Xml.Serialization

''' <summary>
''' Routines for a whole pathway form: save and load the model XML, reset, switch the view.
''' </summary>
Public Class KinGUIIControls

    Private Shared Function compartments(ByVal form As Form) As IEnumerable(Of KinGUIICompartment)
        Return form.Controls.OfType(Of KinGUIICompartment)()
    End Function

    Private Shared Function arrows(ByVal form As Form) As IEnumerable(Of KinGUIIArrow)
        Return form.Controls.OfType(Of KinGUIIArrow)()
    End Function

    ''' <summary>Writes the settings and the XML_Info of every compartment and arrow of form.</summary>
    Public Shared Sub saveKinGUII2XML(ByVal form As Form, ByVal fileName As String, ByVal settings As Settings.GeneralSettings)
        Dim model As New KinGUIIXMLInfo With {
            .Settings = settings,
            .Compartments = compartments(form).Select(Function(control) control.XML_Info).ToArray,
            .Arrows = arrows(form).Select(Function(control) control.XML_Info).ToArray}
        Using writer As New StreamWriter(fileName)
            Call New XmlSerializer(GetType(KinGUIIXMLInfo)).Serialize(writer, model)
        End Using
    End Sub

    ''' <summary>
    ''' Reads a model and gives each compartment and arrow of form the saved state of the same
    ''' position. Throws when the file is not a model.
    ''' </summary>
    Public Shared Function loadKinGUIIControlsFromXML(ByVal form As Form, ByVal fileName As String) As KinGUIIXMLInfo
        Dim model As KinGUIIXMLInfo
        Using reader As New StreamReader(fileName)
            model = CType(New XmlSerializer(GetType(KinGUIIXMLInfo)).Deserialize(reader), KinGUIIXMLInfo)
        End Using

        For Each control In compartments(form)
            Dim saved = model.Compartments.FirstOrDefault(Function(info) info.PathwayPosition = control.PathwayPosition AndAlso info.SinkParentPosition = control.SinkParentPosition)
            If saved IsNot Nothing Then setCompartment(control, saved)
        Next
        For Each control In arrows(form)
            Dim saved = model.Arrows.FirstOrDefault(Function(info) info.ParentPosition = control.ParentPosition AndAlso info.MetabolitePosition = control.MetabolitePosition AndAlso info.SinkParentPosition = control.SinkParentPosition)
            If saved IsNot Nothing Then
                control.XML_Info = saved
                control.State = saved.State
            End If
        Next
        Return model
    End Function

    ''' <summary>Every compartment and arrow of form back to new, not connected.</summary>
    Public Shared Sub resetKinGUII(ByVal form As Form)
        For Each control In compartments(form)
            setCompartment(control, New CompartmentXML_Info With {.PathwayPosition = control.PathwayPosition, .SinkParentPosition = control.SinkParentPosition})
        Next
        For Each control In arrows(form)
            control.State = KinGUIIArrow.eState.NotConnected
        Next
    End Sub

    ''' <summary>hide True: compartments and arrows that are not connected are hidden; False: all shown.</summary>
    Public Shared Sub switchOnOffNotusedControls(ByVal form As Form, ByVal hide As Boolean)
        For Each control In compartments(form)
            control.Visible = Not hide OrElse control.Connected
        Next
        For Each control In arrows(form)
            control.Visible = Not hide OrElse control.State = KinGUIIArrow.eState.Connected
        Next
    End Sub

    ''' <summary>Gives the compartment the state info, with the look of its connection and name.</summary>
    Private Shared Sub setCompartment(ByVal control As KinGUIICompartment, ByVal info As CompartmentXML_Info)
        Dim connected As Boolean = info.Connected
        info.Connected = control.Connected
        control.XML_Info = info
        control.Connected = connected
        control.PathwayPosition = info.PathwayPosition
        control.Invalidate()
    End Sub
End Class
