Option Compare Text

''' <summary>
''' A saved pathway model: its settings and the state of every compartment and arrow.
''' </summary>
Public Class KinGUIIXMLInfo
    Public Property Settings As Settings.GeneralSettings = New Settings.GeneralSettings
    Public Property Compartments As CompartmentXML_Info() = New CompartmentXML_Info(-1) {}
    Public Property Arrows As ArrowXML_Info() = New ArrowXML_Info(-1) {}
End Class
