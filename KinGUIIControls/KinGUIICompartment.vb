' Provides a button-based designer control for one compartment of a kinetic pathway. All of its
' properties read and write a single CompartmentXML_Info object, which is exposed through
' property-grid attributes. Setting the name, position, parents or metabolites refreshes the
' button text, the connected look or the painting, and a Sink position is painted as a circle
' instead of a button. The MetaboliteFFArray getter matches the stored formation fractions to the
' metabolite list, looking up sibling compartments on the parent form, and createScript turns
' those entries into lines of an R parameter list. Clicking the control prints its state and
' script lines to the console.
Option Compare Text
Imports Kinetic
Imports System.Globalization
Imports System.Drawing.Drawing2D
Imports System.ComponentModel


Public Class KinGUIICompartment
    Inherits Button

    ''' <summary>
    ''' Groups the browsable properties below under one heading in a property grid.
    ''' </summary>
    Const Category As String = "_KinGUII_Compartment"
    ''' <summary>
    ''' Held as text but used as a number: VB converts "10" when comparing it with Length and when
    ''' passing it to Substring, so names are limited to 10 characters.
    ''' </summary>
    Const MaxNameLen As String = "10"

    ''' <summary>
    ''' Backing state for every property below, hidden from the property grid so it is edited only
    ''' through those properties.
    ''' </summary>
    <Browsable(False)> _
    Property XML_Info As New CompartmentXML_Info
    Public Sub New()
        MyBase.New()
        Me.BackColor = Drawing.Color.WhiteSmoke
        Me.ForeColor = Drawing.Color.Gray
        ' Sets the application's current culture to en-US, so culture-dependent conversions on
        ' this thread, such as numbers turned into text for the script, use en-US formats.
        Application.CurrentCulture = New CultureInfo("en-US")
    End Sub

    <DisplayName("Compartment Name")> _
    <Description("Compartment Name as string" & vbNewLine & "Max" & MaxNameLen & " chars")> _
    <DefaultValue("")> <[ReadOnly](False)> <Browsable(True)> _
    <Category(Category)> Property CompartmentName As String
        Get
            Return XML_Info.CompartmentName
        End Get
        Set(value As String)
            Dim s As String = ""
            ' The duplicate check runs on the untruncated value and against this control's own
            ' position, so a control that already holds this name does not warn about itself. The
            ' message only warns, and the name is still stored.
            s = checkDoubleCompartmentnames(value, XML_Info.PathwayPosition)
            If Not s = "" Then
                MsgBox("Compartment '" & value & "' already defined at" & vbNewLine & "Pathway position " & s, MsgBoxStyle.Exclamation)
            End If
            ' Example: "Metabolite12" (12 characters) is logged and stored as "Metabolite".
            If value.Length > MaxNameLen Then
                Console.WriteLine("Compartmentname to long (max " & MaxNameLen & " chars)")
                Console.WriteLine("Orig.: " & value)
                value = value.Substring(0, MaxNameLen)
                Console.WriteLine("Cut  : " & value)
            End If
            XML_Info.CompartmentName = value
            ' Text shows the name above the position, or only the position when the name is empty;
            ' the PathwayPosition setter builds the same layout.
            If Not value = "" Then
                Me.Text = CompartmentName & vbNewLine & XML_Info.PathwayPosition.ToString
            Else
                Me.Text = XML_Info.PathwayPosition.ToString
            End If
        End Set
    End Property

    <Browsable(True)> <[ReadOnly](False)> <DefaultValue(ePosition.NotDefined)> <DisplayName("Pathway position")> _
    <Description("Position in pathway" & vbNewLine & "A0-D3, Sink or 'Not Defined'")> _
    <Category(Category)> Property PathwayPosition As ePosition
        Get
            Return XML_Info.PathwayPosition
        End Get
        Set(value As ePosition)
            XML_Info.PathwayPosition = value
            Me.Text = XML_Info.PathwayPosition.ToString
            If Not CompartmentName = "" Then
                Me.Text = CompartmentName & vbNewLine & Me.Text
            End If
        End Set
    End Property


    <Category(Category)> <DisplayName("Connected")> <Browsable(True)> <[ReadOnly](False)> <DefaultValue(False)> <Description("Connected as Boolean")> _
    Property Connected As Boolean
        Get
            Return XML_Info.Connected
        End Get
        Set(value As Boolean)
            ' The early exit matters because the font change below is relative: without it,
            ' setting True twice would grow the font by 4 points. Example: 8.25 regular becomes
            ' 10.25 bold when connected and 8.25 regular again when disconnected.
            If XML_Info.Connected = value Then
                Exit Property
            End If
            XML_Info.Connected = value
            If value = False Then
                ' Controls with no defined position keep their font and color whichever way the
                ' flag changes.
                If PathwayPosition <> ePosition.NotDefined Then
                    Console.WriteLine(PathwayPosition.ToString & " is not connected")
                    Font = New Font(Font.FontFamily, Font.Size - 2, FontStyle.Regular) '<- do not use Object initializer (complains Change Font Me.Font = ...)
                    ForeColor = Color.Gray
                End If
            Else
                If PathwayPosition <> ePosition.NotDefined Then
                    Console.WriteLine(PathwayPosition.ToString & " is connected")
                    Font = New Font(Font.FontFamily, Font.Size + 2, FontStyle.Bold) '<- do not use Object initializer (complains Change Font Me.Font = ...)
                    ForeColor = Color.Black
                End If
            End If
        End Set
    End Property

    <Category(Category)> <DisplayName("Compartment Parents")> <Browsable(True)> <[ReadOnly](False)> <Description("Parents as Positionlist")> _
    Property Comp_Parents As String()
        Get
            Return XML_Info.Comp_Parents
        End Get
        Set(value As String())
            XML_Info.Comp_Parents = value
            ' Clearing both parents and metabolites marks the compartment disconnected; neither
            ' this setter nor the metabolite setter ever sets Connected to True.
            If value.Count = 0 And Comp_Metabolites.Count = 0 Then
                Connected = False
            End If
        End Set
    End Property


    <Category(Category)> <DisplayName("Compartment Metabolites")> <Browsable(True)> <[ReadOnly](False)> <Description("Metabolites as Positionlist")> _
    Property Comp_Metabolites As String()
        Get
            Return XML_Info.Comp_Metabolites
        End Get
        Set(value As String())
            ' Array.Sort sorts the caller's array in place. createScript emits a Sink entry in its
            ' own branch only when Sink is the last element of this sorted list.
            Array.Sort(value)
            XML_Info.Comp_Metabolites = value
            If value.Count = 0 And Comp_Parents.Count = 0 Then
                Connected = False
            End If
            ' Raises the Paint event for this control so Paint handlers see the new list.
            RaisePaintEvent(Me, Nothing)
        End Set
    End Property


    <Category(Category)> <DisplayName("Metabolite FFs")> <Browsable(True)> <[ReadOnly](False)> <Description("Metabolite(s) formation fraction(s)")> _
    Property MetaboliteFFArray As MetaboliteFF()
        Get
            ' Reading this property rewrites the stored array: entries whose position is no longer
            ' in Comp_Metabolites are dropped and missing positions are added. Example: stored B1
            ' and B2 with metabolites B1, C1 and Sink keeps B1, drops B2, adds C1 and skips Sink.
            Dim Metabolite As String = ""
            Dim ControlsCmp As IEnumerable(Of KinGUIICompartment) = Nothing
            Dim compartment As KinGUIICompartment
            Dim myForm As Form
            Dim add As Boolean = True
            Dim List As New List(Of MetaboliteFF)
            Dim FoundMetList As New List(Of String)

            ' Parent is converted to Form; if it is another kind of container the conversion
            ' throws. That case and a missing parent both return the stored array without matching
            ' it to the metabolite list.
            Try
                myForm = Parent
            Catch ex As Exception
                Return XML_Info.MetaboliteFFArray
            End Try

            If IsNothing(myForm) Then
                Return XML_Info.MetaboliteFFArray
            End If

            ' remove unused mets
            Dim i As Integer = 0
            List.Clear()

            ' List starts as a copy of the stored entries; removals happen on the copy while the
            ' loop walks the original array by index.
            List.AddRange(XML_Info.MetaboliteFFArray)
            Do Until i > XML_Info.MetaboliteFFArray.Length - 1
                For Each met As String In XML_Info.Comp_Metabolites
                    ' Under Option Compare Text this = compares case-insensitively.
                    If XML_Info.MetaboliteFFArray(i).MetabolitePosition.ToString = met Then
                        FoundMetList.Add(met)
                        Exit For
                    End If
                Next
                ' FoundMetList grows across iterations, so an entry is kept if its position was
                ' matched at this index or any earlier one.
                If Not FoundMetList.Contains(XML_Info.MetaboliteFFArray(i).MetabolitePosition.ToString) Then
                    List.Remove(XML_Info.MetaboliteFFArray(i))
                End If
                i += 1
            Loop

            'completing missing mets
            For x As Integer = 0 To Comp_Metabolites.Count - 1
                Metabolite = Comp_Metabolites(x)

                If Metabolite = ePosition.Sink.ToString Then
                    ' Skip sink
                    Continue For
                End If

                For Each MetFF As MetaboliteFF In List
                    If MetFF.MetabolitePosition.ToString = Metabolite Then
                        add = False
                        Exit For
                    End If
                Next
                ' add is reset before moving on, so the next metabolite starts from True.
                If add = False Then
                    add = True
                    Continue For
                End If

                ' Only compartments whose SinkParentPosition is NotDefined qualify, so controls
                ' tied to a sink parent never supply the name.
                ControlsCmp = myForm.Controls.OfType(Of KinGUIICompartment).Where(Function(control) control.PathwayPosition.ToString = Metabolite AndAlso
                                                                                                      control.SinkParentPosition = ePosition.NotDefined)


                ' A position with no compartment on the form gets an entry without a name, which
                ' createScript writes by its position text.
                compartment = ControlsCmp.FirstOrDefault
                If compartment Is Nothing Then
                    ' Enum.Parse needs Metabolite to be an ePosition name; any other text throws
                    ' out of the getter.
                    List.Add(New MetaboliteFF([Enum].Parse(GetType(ePosition), Metabolite), ""))
                    Continue For
                End If
                List.Add(New MetaboliteFF(compartment.PathwayPosition, compartment.CompartmentName))
            Next


            XML_Info.MetaboliteFFArray = List.ToArray

            Return XML_Info.MetaboliteFFArray

        End Get
        Set(value As MetaboliteFF())
            XML_Info.MetaboliteFFArray = value
        End Set
    End Property
    <Browsable(True)> <[ReadOnly](False)> <DefaultValue(ePosition.NotDefined)> <DisplayName("Sink parent")> _
    <Description("Position in pathway" & vbNewLine & "A0-F5 or 'Not Defined'")> _
    <Category(Category)> Property SinkParentPosition As ePosition
        Get
            Return XML_Info.SinkParentPosition
        End Get
        Set(value As ePosition)
            XML_Info.SinkParentPosition = value
        End Set
    End Property

    ''' <summary>
    ''' Draws the control as a fixed 55 by 55 circle: orange with black text when connected, dark
    ''' gray with gray text otherwise.
    ''' </summary>
    <DebuggerStepThrough()> Private Sub DrawSink(Graphs As Graphics)

        Dim bounds As Rectangle
        Dim gp As GraphicsPath
        Dim onecolor As Brush
        Dim cForeGroundColor As New Color
        Dim FGbrush As Brush = New System.Drawing.SolidBrush(cForeGroundColor)
        Dim format As StringFormat

        format = New StringFormat()
        format.Alignment = StringAlignment.Center
        format.LineAlignment = StringAlignment.Center


        FGbrush.Dispose()
        If Me.Connected = True Then
            Me.Height = 55
            Me.Width = 55

            onecolor = Brushes.Orange
            FGbrush = Brushes.Black
        Else
            Me.Height = 55
            Me.Width = 55
            onecolor = Brushes.DarkGray
            FGbrush = Brushes.Gray
        End If

        bounds = New Rectangle(0, 0, Me.Width, Me.Height)
        gp = New GraphicsPath()

        Graphs.SmoothingMode = SmoothingMode.HighSpeed
        Graphs.PixelOffsetMode = PixelOffsetMode.HighSpeed

        gp.AddEllipse(bounds)
        ' Setting Region to the ellipse clips the control to the circle, so nothing outside it is
        ' drawn or receives mouse clicks.
        Me.Region = New Region(gp)


        Graphs.FillEllipse(onecolor, bounds)
        ' The text is centered both ways inside the circle's bounds through format.
        Graphs.DrawString(Text, Font, FGbrush, bounds, format)
        gp.Dispose()
        format.Dispose()

    End Sub

    <DebuggerStepThrough()> Protected Overrides Sub OnPaint(pevent As PaintEventArgs)
        ' A Sink position bypasses the base Button painting entirely; every other position draws
        ' as a normal button.
        If PathwayPosition = ePosition.Sink Then
            DrawSink(pevent.Graphics)
            Exit Sub
        End If
        MyBase.OnPaint(pevent)
    End Sub

    <Category(Category)> <DisplayName("Kinetic inputs")> <Browsable(True)> <[ReadOnly](False)> <Description("Kinetic inputs for" & vbNewLine & "SFO ,DFOP,HS and FOMC")> _
    Property Kinetic As Kinetic.Kinetic
        Get
            Return XML_Info.Kinetic
        End Get
        Set(value As Kinetic.Kinetic)
            XML_Info.Kinetic = value
        End Set
    End Property


    <Browsable(True)> <[ReadOnly](False)> <DisplayName("CompartmentResidueData")> <Description("CompartmentResidueData as CompartmentResidueData")> Property CompartmentResidueData As ResidueData.CompartmentResidueData
        Get
            Return XML_Info.CompartmentResidueData
        End Get
        Set(value As ResidueData.CompartmentResidueData)
            XML_Info.CompartmentResidueData = value
        End Set
    End Property

    Private Sub KinGUIICompartment_Click(sender As Object, e As EventArgs) Handles Me.Click
        showStatus()
    End Sub

    ''' <summary>
    ''' Writes the name, position, metabolites, parents, residue-data lines and createScript lines
    ''' to the console as one block, followed by a blank line.
    ''' </summary>
    Private Sub showStatus()

        Dim scriptout As New List(Of String)
        Dim mets As New List(Of String)
        Dim det As String
        Dim par As String

        scriptout.Add("Name     : " & CompartmentName)
        scriptout.Add("Position : " & PathwayPosition.ToString)

        mets.Clear()
        For Each det In Comp_Metabolites
            mets.Add(det.ToString)
        Next
        scriptout.Add("*Mets    : " & Join(mets.ToArray, ", "))

        mets.Clear()
        For Each par In Comp_Parents
            mets.Add(par.ToString)
        Next
        scriptout.Add("*Pars    : " & Join(mets.ToArray, ", "))


        '============================================================================
        'add residue data if avaiable
        '============================================================================
        Try
            ' Any exception while reading residue data, including a missing CompartmentResidueData
            ' object, is reported as one line; errors from createScript below are not caught here.
            scriptout.AddRange(CompartmentResidueData.ScriptOut)
        Catch ex As Exception
            scriptout.Add("No residue data!")
        End Try
        scriptout.AddRange(createScript)

        Console.WriteLine(Join(scriptout.ToArray, vbNewLine))
        Console.WriteLine()

    End Sub


    ''' <summary>
    ''' Just to compare only
    ''' </summary>
    <Browsable(True)> <[ReadOnly](True)> <Description("Resulting 'R' script")> <Category(Category)> Property ScriptOut As String()
        Get
            ' Builds a fresh script on every read; any exception yields an empty array.
            Dim myScript() As String = {}
            Try
                myScript = createScript()
            Catch ex As Exception
            End Try
            Return myScript
        End Get
        Set(value As String())
            m_ScriptOut = value
        End Set
    End Property
    Private m_ScriptOut() As String

    ''' <summary>
    ''' Returns one sink line when there are no metabolites or only Sink. Otherwise it returns six
    ''' lines (to, ini, fixed, lower, upper, sink), each collecting one value per metabolite.
    ''' Example: metabolites B1 and Sink, with B1 named M1, initial value 0.5, not fixed and bounds
    ''' 0 and 1, give to = c("M1"), ini = c(0.5), fixed = c(0), lower = c(0), upper = c(1), and sink
    ''' = TRUE,.
    ''' </summary>
    Public Function createScript() As String()

        Dim myLine(5) As String
        Dim myMet As String = ""
        Dim Metabolite As String = ""

        Dim FormationFractionItem As MetaboliteFF
        Dim matchingFFs As IEnumerable(Of MetaboliteFF) = Nothing

        If Comp_Metabolites.Count = 0 Then
            Return {"            sink  = FALSE,"}
        ElseIf Comp_Metabolites.Count = 1 AndAlso Comp_Metabolites(0) = ePosition.Sink.ToString Then
            Return {"            sink  = TRUE,"}
        Else
            'add metabolite
            myLine(0) = "               to = c("
            myLine(1) = "  FF = list(ini   = c("
            myLine(2) = "            fixed = c("
            myLine(3) = "            lower = c("
            myLine(4) = "            upper = c("
            myLine(5) = "            sink  = "

            For i As Integer = 0 To Comp_Metabolites.Count - 1
                Metabolite = Comp_Metabolites(i)
                If Metabolite = ePosition.Sink.ToString And Not i = Comp_Metabolites.Count - 1 Then
                    ' cancel here, because sink must be last parameter
                    ' Because prepared FormationFraction file contains sink at last position (Column C)
                    Continue For
                End If

                ' With Sink as the last entry, the trailing comma left by the previous metabolite
                ' is cut and each list is closed, and the script returns at once.
                If Metabolite = ePosition.Sink.ToString Then
                    For ii As Integer = 0 To 4
                        myLine(ii) = myLine(ii).Substring(0, myLine(ii).Length - 1)
                        myLine(ii) += "),"
                    Next
                    myLine(5) += "TRUE,"
                    Return myLine
                End If


                ' Each read of MetaboliteFFArray first matches the stored entries to the
                ' metabolite list using the parent form; only the first entry for this position is
                ' used.
                matchingFFs = MetaboliteFFArray.OfType(Of MetaboliteFF)().Where(Function(FormationFraction) FormationFraction.MetabolitePosition.ToString = Metabolite AndAlso
                                                                                                          FormationFraction.MetabolitePosition <> ePosition.Sink)

                Try
                    ' If no entry exists for this position, the script ends early with the lines
                    ' built so far, their lists left unclosed.
                    FormationFractionItem = matchingFFs.First
                Catch ex As Exception
                    Return myLine
                End Try

                If FormationFractionItem.MetaboliteName = "" Then
                    myMet = FormationFractionItem.MetabolitePosition.ToString
                Else
                    myMet = FormationFractionItem.MetaboliteName
                End If

                myLine(0) += """" & myMet & """"
                myLine(1) += FormationFractionItem.InitialValue
                ' Fixed is written as 1 or 0.
                myLine(2) += CStr(IIf(FormationFractionItem.Fixed = True, 1, 0))
                myLine(3) += FormationFractionItem.LowerBound
                myLine(4) += FormationFractionItem.UpperBound

                For ii As Integer = 0 To 4
                    ' A comma is appended between metabolites; after the last one each list is
                    ' closed with "),".
                    If Not i = Comp_Metabolites.Count - 1 Then   'not the last
                        myLine(ii) += ","
                    Else
                        myLine(ii) += "),"
                    End If
                Next
            Next
            ' Reached only when Sink is absent or not last; a Sink sorted earlier was skipped in
            ' the loop but still sets the flag to TRUE.
            If Comp_Metabolites.Contains(ePosition.Sink.ToString) Then
                myLine(5) += "TRUE,"    'sink true
            Else
                myLine(5) += "FALSE,"    'no additional sink
            End If
        End If

        Return myLine

    End Function

    ''' <summary>
    ''' Returns the pathway position of another compartment on the parent form with the same name
    ''' (compared case-insensitively), or an empty string. Only the first matching control is
    ''' compared: if it sits at MyPathwayPosition the result is empty. An empty name, a parent that
    ''' is not a Form, or no parent at all also give an empty string, because the failures are
    ''' caught.
    ''' </summary>
    Private Function checkDoubleCompartmentnames(ByVal CompartmentName As String, ByVal MyPathwayPosition As ePosition) As String
        Dim ControlsCmp As IEnumerable(Of KinGUIICompartment)
        Dim myForm As Form

        If CompartmentName = "" Then
            Return ""
        End If

        Try
            myForm = Parent
            ControlsCmp = myForm.Controls.OfType(Of KinGUIICompartment).Where(Function(control) control.CompartmentName = CompartmentName)
            If Not ControlsCmp.Count = 0 Then
                If Not ControlsCmp.First.PathwayPosition = MyPathwayPosition Then
                    Return ControlsCmp.First.PathwayPosition.ToString
                Else
                    Return ""
                End If
            Else
                Return ""
            End If
        Catch ex As Exception
            Return ""
        End Try

    End Function
End Class
