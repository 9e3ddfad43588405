Option Compare Text

Imports System.IO
Imports KinGUIIControls

''' <summary>
''' Reads a residue data file and gives its columns to the pathway compartments of frmStart.Main.
''' The file: a first line naming the columns, time first; then one line per sample; columns
''' separated by tabs or spaces; NA or NaN for a missing value.
''' </summary>
Public Class frmResidueData

    Public Property ResidueData As New ResidueData.ResidueData

    ''' <summary>
    ''' Reads fileName (an empty name opens a file dialog in the working directory) into
    ''' ResidueData and frmStart.Main.MyResidueData. False when cancelled or unreadable.
    ''' </summary>
    Public Function loadResidueData(ByVal fileName As String) As Boolean
        If fileName = "" Then
            Using dialog As New OpenFileDialog With {.InitialDirectory = My.Settings.myWorkingDir, .CheckFileExists = True,
                                                     .Filter = "Residue data (*.txt)|*.txt|All files (*.*)|*.*"}
                If dialog.ShowDialog <> DialogResult.OK Then Return False
                fileName = dialog.FileName
            End Using
        End If

        Dim data As New ResidueData.ResidueData With {.FileName = fileName}
        Try
            Dim separators As Char() = {ControlChars.Tab, " "c}
            Dim lines = File.ReadAllLines(fileName).Where(Function(line) line.Trim <> "").ToList
            Dim columns As New List(Of ResidueData.CompartmentResidueData)
            For Each columnName In lines.First.Split(separators, StringSplitOptions.RemoveEmptyEntries).Skip(1)
                columns.Add(New ResidueData.CompartmentResidueData(columnName))
            Next
            For Each line In lines.Skip(1)
                Dim values = line.Split(separators, StringSplitOptions.RemoveEmptyEntries)
                Dim time = Decimal.Parse(values(0), Globalization.CultureInfo.InvariantCulture)
                For i As Integer = 0 To columns.Count - 1
                    columns(i).add(time, values(i + 1), "1")
                Next
            Next
            If columns.Count = 0 Then Throw New InvalidDataException("No data columns found")
            data.CompartmentResidueData = columns
        Catch ex As Exception
            MsgBox("Can't read residue data from '" & fileName & "'" & vbNewLine & ex.Message, MsgBoxStyle.Exclamation)
            Return False
        End Try

        ResidueData = data
        frmStart.Main.MyResidueData = data
        showColumns()
        Return True
    End Function

    ''' <summary>Gives every named compartment of frmStart.Main the column of the same name.</summary>
    Public Sub ReassignResidueData()
        For Each compartment In pathwayCompartments()
            If compartment.CompartmentName = "" Then Continue For
            Dim column = ResidueData.CompartmentResidueData.FirstOrDefault(Function(data) data.CompartmentName = compartment.CompartmentName)
            If column IsNot Nothing Then compartment.CompartmentResidueData = column
        Next
    End Sub

    Private Function pathwayCompartments() As IEnumerable(Of KinGUIICompartment)
        Return frmStart.Main.Controls.OfType(Of KinGUIICompartment).Where(Function(control) control.SinkParentPosition = ePosition.NotDefined)
    End Function

    ''' <summary>One row per column: its name, its values and the compartment chosen for it.</summary>
    Private Sub showColumns()
        colCompartment.Items.Clear()
        colCompartment.Items.Add("")
        For Each compartment In pathwayCompartments().OrderBy(Function(control) control.PathwayPosition)
            colCompartment.Items.Add(compartment.PathwayPosition.ToString)
        Next
        dgvColumns.Rows.Clear()
        For Each column In ResidueData.CompartmentResidueData
            Dim named = pathwayCompartments().FirstOrDefault(Function(control) control.CompartmentName <> "" AndAlso control.CompartmentName = column.CompartmentName)
            dgvColumns.Rows.Add(column.CompartmentName, Join(column.TimePoints.Select(Function(t, i) t & ": " & column.ResidueData(i)).ToArray, "; "),
                                If(named Is Nothing, "", named.PathwayPosition.ToString))
        Next
        Text = "Residue data: " & ResidueData.FileName
    End Sub

    ''' <summary>Each chosen compartment gets the column's name and data.</summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        For i As Integer = 0 To dgvColumns.Rows.Count - 1
            Dim position As String = CStr(dgvColumns.Rows(i).Cells(colCompartment.Index).Value)
            If position = "" Then Continue For
            Dim column = ResidueData.CompartmentResidueData(i)
            Dim compartment = pathwayCompartments().First(Function(control) control.PathwayPosition.ToString = position)
            compartment.CompartmentName = column.CompartmentName
            compartment.CompartmentResidueData = column
        Next
        If Modal Then DialogResult = DialogResult.OK Else Hide()
    End Sub
End Class
