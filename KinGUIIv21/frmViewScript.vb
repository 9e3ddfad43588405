' Builds KineticEval R scripts from the compartments connected on the main form, shows them, saves
' them as .R files and writes a batch file that runs them with Rscript. createRScriptMain does all
' the building; on bad input it shows a message and returns Nothing. init calls it from the
' constructor to fill the text boxes, and tsmiSave_Click calls it again, so saved files follow the
' current pathway. The resulting list is kept in RScripts, which the batch writer reads only after
' tsmiSave_Click has refreshed it. Save failures reach callers as ArgumentException, and their
' message has already been shown. Option Compare Text makes VB string comparisons here
' case-insensitive, including the Select Case on kinetic names.
Option Compare Text

Imports System.IO
Imports System.Xml.Serialization
Imports ToolBox
Imports KinGUIIControls
Imports KinGUIIControls.KinGUIIControls
Imports Settings


''' <summary>
''' The public entry points are the constructor, the two save handlers and the batch handler;
''' RScripts and BatchFilename hold the state they share between calls.
''' </summary>
Public Class frmViewScript

    ''' <summary>
    ''' Scripts are built as soon as the form is created, so it opens already filled. The culture is
    ''' set to en-US before init because init produces the script text: numbers joined into the
    ''' scripts, such as tolerances, then use a dot decimal separator that R reads, and the month in
    ''' the header date is English. The setting applies to the whole UI thread, not just this form.
    ''' </summary>
    Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Application.CurrentCulture = New Globalization.CultureInfo("en-US") 'very important, don't remove
        init()
    End Sub

    '! Basic init.
    '! Called only from creator
    Public Sub init()
        Dim FirstLine As String = ""
        Dim FirstLineArgs As String() = {}
        Me.Text = frmPathWay.Text 'With the name of the trial
        ' Nothing means createRScriptMain has already shown its own error, and an empty list means
        ' no compartment is connected. Both cases end in the message below and leave the boxes
        ' empty.
        RScripts = createRScriptMain()
        If IsNothing(RScripts) OrElse RScripts.Count = 0 Then
            MsgBox("No scripts to display", MsgBoxStyle.Critical)
        Else
            ' The plain text box shows only the first script, which is the first used kinetic of
            ' the start compartment in the order SFO, DFOP, HS, FOMC.
            txtRScript.Lines = RScripts.First.Lines.ToArray 'Fill textBox
            Common.initPGrid(PGridSripts, New Font("Courier New", 12.0F))
            For i As Integer = 0 To RScripts.Count - 1
                ' By now FileName holds the trial name, method, kinetic and compartment names. For
                ' example, 'T1 M SFO  Parent DFOP Met1' splits, with empty entries dropped, into
                ' T1, M, SFO, Parent, DFOP, Met1, so element 2 is the start compartment's kinetic.
                ' This holds only while the trial name and method text are one word each;
                ' otherwise another token lands at index 2, no case matches and no box is filled.
                FirstLineArgs = RScripts.Item(i).FileName.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                FirstLine = Trim(FirstLineArgs(2))
                ' The start compartment yields at most one script per kinetic, so each box
                ' receives at most one script.
                Select Case FirstLine
                    Case "SFO"
                        rtfSFO.Text = Join(RScripts.Item(i).Lines.ToArray, ControlChars.NewLine)
                    Case "DFOP"
                        rtfDFOP.Text = Join(RScripts.Item(i).Lines.ToArray, ControlChars.NewLine)
                    Case "HS"
                        rtfHS.Text = Join(RScripts.Item(i).Lines.ToArray, ControlChars.NewLine)
                    Case "FOMC"
                        rtfFOMC.Text = Join(RScripts.Item(i).Lines.ToArray, ControlChars.NewLine)
                End Select
            Next i
        End If
    End Sub

    '! Creates the main R-script
    Public Function createRScriptMain() As List(Of RScript)

        Dim Pathway As IEnumerable(Of KinGUIICompartment) '! Holds all connected compartments, ordered by pathway position
        Dim ConnectedCompartments As New List(Of KinGUIICompartment) '! Holds all connected KinGUIIcompartments only
        Dim RelevantKinGUIICompartment As KinGUIICompartment '! Holds the starting KinGUIICompartment
        Dim RelevantKinGUIICompartments As IEnumerable(Of KinGUIICompartment) '! Just a temporary var
        ' Scratch value assigned in several places; only the assignment from the script file name
        ' near the end is read, for the .Rdata name.
        Dim TimeFinal As String = ""
        Dim scriptHeader As New List(Of String)
        ' Position in the header just after the basicConfig line; the log handler is inserted
        ' there once each script is complete.
        Dim logHandlerIndex As Integer = 0 '     Index of the logging line

        ' Each entry becomes one .R file; the list starts with one script per kinetic used by the
        ' start compartment.
        Dim RScripts As New List(Of RScript) '          Holds all R Scripts
        Dim TrialLine As String
        Dim listLine As String = "" '                     the "name = list(" line

        ' An empty trial path is stored back into the settings as '*', which names no existing
        ' directory. Both the not-found branch and the exception branch then end with the same
        ' message and Nothing.
        Try
            If frmStart.Main.MySettings.ProjectSettings.TrialPath = "" Then
                frmStart.Main.MySettings.ProjectSettings.TrialPath = "*"
            End If
            Dim TrialDir As New DirectoryInfo(frmStart.Main.MySettings.ProjectSettings.TrialPath)
            If Not TrialDir.Exists Then
                MsgBox("No valid trial path " & ControlChars.NewLine & frmStart.Main.MySettings.ProjectSettings.TrialPath, MsgBoxStyle.Exclamation)
                Return Nothing
            End If
        Catch ex As Exception
            MsgBox("No valid trial path " & ControlChars.NewLine & frmStart.Main.MySettings.ProjectSettings.TrialPath, MsgBoxStyle.Exclamation)
            Return Nothing
        End Try

        '- Get all connected nodes
        Pathway = From control As KinGUIICompartment In frmStart.Main.Controls.OfType(Of KinGUIICompartment)().Where(Function(control) control.Connected AndAlso control.PathwayPosition <> ePosition.EmptyObj AndAlso control.PathwayPosition <> ePosition.Sink) _
                  Order By control.PathwayPosition _
                  Select control

        '- Check if datainput given, e.g. compounds have residue data
        For Each MyCompartment As KinGUIICompartment In Pathway
            ' The Pathway query is deferred, so each enumeration, here and below, reads the main
            ' form's controls again. The first compartment whose residue data is empty or cannot
            ' be read stops the whole build.
            Try
                If MyCompartment.CompartmentResidueData.ResidueData.Count = 0 Then
                    MsgBox("No residue data assigned!", MsgBoxStyle.Critical, "Data input error")
                    Return Nothing
                End If
            Catch ex As Exception
                MsgBox("No residue data assigned!", MsgBoxStyle.Critical, "Data input error")
                Return Nothing
            End Try
            ' ConnectedCompartments is the materialised copy in pathway-position order; its first
            ' element is the fallback start.
            ConnectedCompartments.Add(MyCompartment)
        Next

        ' An empty list, unlike Nothing, reports no error here; callers then show or save nothing.
        If ConnectedCompartments.Count = 0 Then '- Empty pathway, return empty list
            Return RScripts

        Else ' Path has connected nodes

            '- Get starting node
            RelevantKinGUIICompartments = From control As KinGUIICompartment In Pathway.OfType(Of KinGUIICompartment)().Where(Function(control) control.Comp_Parents.Length = 0) _
                                          Select control
            ' The start is the compartment without parents. If every connected compartment has a
            ' parent, the lowest pathway position is used; two or more parentless compartments
            ' abort with Nothing.
            If RelevantKinGUIICompartments.Count = 0 Then '- Not definies, toke first in Pathway
                RelevantKinGUIICompartment = ConnectedCompartments.First
            ElseIf RelevantKinGUIICompartments.Count > 1 Then  '- Show error and return empty list
                MessageBox.Show("Only one pathway start is allowed!", "Pathway error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return Nothing
            Else '- We have it
                RelevantKinGUIICompartment = RelevantKinGUIICompartments.First
            End If
            '- Check Trial name
            With frmStart.Main.MySettings.ProjectSettings
                If .TrialName = "" Then
                    MsgBox("Please define trialname first!", MsgBoxStyle.Exclamation)
                    Return Nothing
                End If
            End With
            '- Commen line of R-script
            With scriptHeader
                ' The header is copied whole into every script; each comment line from the project
                ' settings gets a '# ' prefix.
                .Add("# Trial           : " & frmStart.Main.MySettings.ProjectSettings.TrialName)
                .Add("# Target path     : " & frmStart.Main.MySettings.ProjectSettings.TrialPath)
                .Add("# Created         : on " & Format(Now, "dd MMM yyyy"))
                .Add("#                   at " & Format(Now, "HH:mm"))
                .Add("#                   by " & System.Environment.UserName & " on " & My.Computer.Name & "(" & System.Environment.ProcessorCount & "CPUs)")
                .Add("# KinGUII version : " & My.Application.Info.Version.ToString)
                .Add("# Comments        : ")
                For Each line As String In frmStart.Main.MySettings.ProjectSettings.Comments
                    .Add("# " & line)
                Next
                .Add("")
                .Add("# Check inst. versions of 'KineticEval' and 'R'")
                ' These two generated R lines stop the script early when KineticEval cannot be
                ' loaded or the running R is older than the stated version.
                .Add("if(!require(KineticEval)) stop(""Package KineticEval is not available"")")
                .Add("if( as.numeric(version$major)<2||(as.numeric(version$major)==2 & as.numeric(version$minor)<15.1) ) stop(""Please install R version > 2.15.0"")")
                .Add("")
                .Add("")
                .Add("# Init 'R'")
                .Add("data(versioninfo)")
                .Add("require(methods)")
                .Add("require(logging)")
                .Add("")
                .Add("")
                .Add("# Create log file")
                .Add("basicConfig(level='FINEST')")
                ' With no project comment lines, 21 lines precede this point (7 fixed comment
                ' lines plus 14 setup lines), so basicConfig sits at index 20 and logHandlerIndex
                ' is 21. Each comment line adds one. The header ends 6 lines later, at 27 lines.
                logHandlerIndex = scriptHeader.Count 'Point of insertion of the logging line, don't remove
                .Add("")
                .Add("")
                .Add("#")
                .Add("# Residue data, pathway and kinetics")
                .Add("#")
                .Add("")
            End With

            '- Make sure that the TrialName is OK
            If frmStart.Main.MySettings.ProjectSettings.TrialName = "" Then frmStart.Main.MySettings.ProjectSettings.TrialName = "TestTrial"
            TrialLine = frmStart.Main.MySettings.ProjectSettings.TrialName
            ' TrialLine opens two calls, try( and mkinmod.full(, and both stay open until the
            ' closing replacement after all compartments are added. With trial name T1 it reads '
            ' T1 <- try(mkinmod.full('.
            TrialLine = " " & TrialLine & " <- try(mkinmod.full("

            '- Create all scripts
            RScripts.Clear()
            ' Names are right-aligned to 10 characters: 'Parent' gives '     Parent = list(', one
            ' leading space plus four pad spaces. Longer names are not cut.
            listLine = " " & RelevantKinGUIICompartment.CompartmentName.PadLeft(10) & " = list("
            With RelevantKinGUIICompartment.Kinetic
                If .SFO.Used Then
                    ' Each script is a full copy of the header plus TrialLine, listLine, the type
                    ' line and that kinetic's lines. The name pads the kinetic to five characters
                    ' ('SFO  ', 'HS   '), which init later splits on spaces.
                    RScripts.Add(New RScript("SFO  " & RelevantKinGUIICompartment.CompartmentName))
                    RScripts.Last.Lines.AddRange(scriptHeader) 'Add init code parent
                    With RScripts.Last.Lines 'Add parent script
                        .Add(TrialLine)
                        .Add(listLine)
                        .Add("       type = ""SFO"",")
                        For Each line As String In RelevantKinGUIICompartment.Kinetic.SFO.ScriptOut
                            .Add("      " & line)
                        Next
                    End With
                End If
                If .DFOP.Used Then
                    RScripts.Add(New RScript("DFOP " & RelevantKinGUIICompartment.CompartmentName))
                    RScripts.Last.Lines.AddRange(scriptHeader) 'Add init code parent
                    With RScripts.Last.Lines 'Add parent script
                        .Add(TrialLine)
                        .Add(listLine)
                        .Add("       type = ""DFOP"",")
                        For Each line As String In RelevantKinGUIICompartment.Kinetic.DFOP.ScriptOut
                            .Add("      " & line)
                        Next
                    End With
                End If
                If .HS.Used Then
                    RScripts.Add(New RScript("HS   " & RelevantKinGUIICompartment.CompartmentName))
                    RScripts.Last.Lines.AddRange(scriptHeader) 'Add init code parent
                    With RScripts.Last.Lines 'Add parent script
                        .Add(TrialLine)
                        .Add(listLine)
                        .Add("       type = ""HS"",")
                        For Each line As String In RelevantKinGUIICompartment.Kinetic.HS.ScriptOut
                            .Add("      " & line)
                        Next
                    End With
                End If
                If .FOMC.Used Then
                    RScripts.Add(New RScript("FOMC " & RelevantKinGUIICompartment.CompartmentName))
                    RScripts.Last.Lines.AddRange(scriptHeader) 'Add init code parent
                    With RScripts.Last.Lines 'Add parent script
                        .Add(TrialLine)
                        .Add(listLine)
                        .Add("       type = ""FOMC"",")
                        For Each line As String In RelevantKinGUIICompartment.Kinetic.FOMC.ScriptOut
                            .Add("      " & line)
                        Next
                    End With
                End If
            End With
            '- Add all residue data to all created script and set the rest
            For Each RScript As RScript In RScripts
                ' Both loops insert at the index just after listLine, that is, the header count
                ' plus TrialLine and listLine. Inserting the reversed sequences one line at a time
                ' keeps their original order. The residue block, inserted second, ends up above
                ' the compartment block, giving listLine, residue lines, compartment lines, type
                ' line, kinetic lines.
                With RelevantKinGUIICompartment
                    For Each line As String In .ScriptOut.Reverse
                        ' In lines containing 'upper', each '),' becomes ')),', closing one more
                        ' parenthesis than the compartment text itself has.
                        If line.Contains("upper") Then line = line.Replace("),", ")),")
                        RScript.Lines.Insert(2 + scriptHeader.Count, "       " & line)
                    Next
                    For Each line As String In .CompartmentResidueData.ScriptOut.Reverse
                        RScript.Lines.Insert(2 + scriptHeader.Count, "    " & line)
                    Next
                    ' Turns '),' on the script's last line, the last kinetic line, into ')),' so
                    ' the parent's list( is closed; every occurrence on that line is replaced.
                    RScript.Lines.Item(RScript.Lines.Count - 1) = RScript.Lines.Last.Replace("),", ")),") 'Last line finisher
                End With
            Next
            '- Add educt to parent scripts
            For Each control As KinGUIICompartment In ConnectedCompartments
                ' Every other connected compartment is appended to each script in pathway order;
                ' the start compartment is recognised by its pathway position.
                If control.PathwayPosition = RelevantKinGUIICompartment.PathwayPosition Then Continue For
                ' Checked before any script is touched; returning Nothing here discards the
                ' scripts built so far.
                If control.CompartmentResidueData.ResidueData.Length = 0 Then
                    MsgBox("No residue data for connceted metabolite '" & control.PathwayPosition.ToString & "'", MsgBoxStyle.Exclamation)
                    Return Nothing
                End If
                For Each RScript As RScript In RScripts
                    listLine = " " & control.CompartmentName.PadLeft(10) & " = list("
                    RScript.Lines.Add(listLine)
                    For Each line As String In control.CompartmentResidueData.ScriptOut
                        RScript.Lines.Add("    " & line)
                    Next
                    For Each line As String In control.ScriptOut
                        ' Here a line containing 'upper' loses its trailing commas and gets '),'
                        ' appended, so 'x,' and 'x' both become 'x),'.
                        If line.Contains("upper") Then
                            line = line.Trim(","c) & "),"
                        End If
                        RScript.Lines.Add("       " & line)
                    Next
                    With control.Kinetic
                        'Selectkinetic
                        If .DFOP.Used Then
                            RScript.Lines.Add("       type = ""DFOP"",")
                            For Each line As String In .DFOP.ScriptOut
                                RScript.Lines.Add("      " & line)
                            Next
                            RScript.FileName += " DFOP " & control.CompartmentName
                        ElseIf .SFO.Used Then
                            RScript.Lines.Add("       type = ""SFO"",")
                            TimeFinal = .SFO.ScriptOut.Last
                            For Each line As String In .SFO.ScriptOut
                                RScript.Lines.Add("      " & line)
                            Next
                        Else
                            MessageBox.Show("No kinetic selected for " & control.PathwayPosition.ToString, "Kinitic error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return Nothing
                        End If
                    End With
                    ' Same closing as for the parent: the metabolite's list( is closed on its last
                    ' kinetic line.
                    RScript.Lines.Item(RScript.Lines.Count - 1) = RScript.Lines.Last.Replace("),", ")),") 'Last line fisher
                Next
            Next

            For Each RScript As RScript In RScripts
                If frmStart.Main.MySettings.ProjectSettings.SwSedSoil = ProjectSettings.eSwSedSoil.Soil Then
                    ' Closes mkinmod.full and try. The Sw/Sed branch embeds CrLf, so this list
                    ' element holds three file lines.
                    RScript.Lines.Item(RScript.Lines.Count - 1) = RScript.Lines.Last.Replace(")),", "))),silent=TRUE)")
                Else
                    ' Here mkinmod.full is left open after the last list so the two partition
                    ' arguments can follow; it is closed after outpartri, and try after
                    ' silent=TRUE.
                    RScript.Lines.Item(RScript.Lines.Count - 1) = RScript.Lines.Last.Replace(")),", "))," & ControlChars.CrLf & "   inpartri = 'default'," & ControlChars.CrLf & "  outpartri = 'water-sediment'),silent=TRUE)")
                End If
                '- Add Kinetic optimizer
                With RScript.Lines
                    .Add("")
                    .Add("#")
                    .Add("# Fit and optimizer")
                    .Add("#")
                    .Add("")
                End With
                RScript.Lines.Item(RScript.Lines.Count - 1) = RScript.Lines.Last.Replace(",", ")")
                With frmStart.Main.MySettings.GeneralOptimizerSettings
                    ' KinEval is wrapped in try( like the model. Each branch below leaves its last
                    ' line open, so one final append can close the call.
                    RScript.Lines.Add("  Fit    <- try(KinEval(")
                    RScript.Lines.Add("              " & frmStart.Main.MySettings.ProjectSettings.TrialName & ",")
                    RScript.Lines.Add("              evalMethod = '" & .UsedOptimizer.ToString & "',")
                    RScript.Lines.Add("             optimMethod = '" & .UsedMethod.ToString & "',")
                    ' The prefix makes the name read trial, method, kinetic, compartment, for
                    ' example 'T1 M SFO  Parent'. It is the base for the .R, .log and report
                    ' names.
                    RScript.FileName = frmStart.Main.MySettings.ProjectSettings.TrialName & " " & .UsedMethod.ToString & " " & RScript.FileName
                    ' For MCMC, the last line stays the optimMethod line ending in a comma, which
                    ' the MCMCoptions block continues. Other optimizers end with the closed
                    ' kingui.control( call.
                    If .UsedOptimizer <> eOptimizer.MCMC Then
                        RScript.Lines.Add("               plotfit   = " & IIf(.plot, "TRUE,", "FALSE,"))
                        If .plottitle <> "" Then RScript.Lines.Add("               plottitle = '" & .plottitle & "',")
                        RScript.Lines.Add("               quiet     = " & IIf(.quiet, "TRUE", "FALSE") & ",")
                        RScript.Lines.Add("               ctr       = kingui.control(")
                        RScript.Lines.Add("                              maxIter = " & .maxIter & ",")
                        RScript.Lines.Add("                            tolerance = " & .tol & ",")
                        RScript.Lines.Add("                            odesolver = '" & .UsedSolver.ToString & "')")
                    End If
                    Select Case .UsedOptimizer
                        Case eOptimizer.NLLS
                            TimeFinal = "NLLS"
                        Case eOptimizer.IRLS
                            TimeFinal = "IRLS"
                            ' The odesolver line gets a comma so irls.control can follow as
                            ' another KinEval argument.
                            RScript.Lines.Item(RScript.Lines.Count - 1) &= ","
                            With frmStart.Main.MySettings.IRLSSettings
                                RScript.Lines.Add("            irls.control = list(")
                                RScript.Lines.Add("                              maxIter = " & .maxIter & ",")
                                RScript.Lines.Add("                            tolerance = " & .tol & ")")
                            End With
                        Case eOptimizer.MCMC
                            TimeFinal = "MCMC"
                            With frmStart.Main.MySettings.MCMCSettings
                                RScript.Lines.Add("             MCMCoptions = MCMCcontrol(")
                                RScript.Lines.Add("            niter        = " & .NIter & ",")
                                RScript.Lines.Add("            outputlength = " & .Outputlength & ",")
                                RScript.Lines.Add("            burninlength = " & .Burninlength & ")")

                            End With
                    End Select
                    ' Closes KinEval and try. For NLLS, the last line ends in odesolver = '...')
                    ' and becomes '...')),silent=TRUE)', closing kingui.control, then KinEval,
                    ' then try. For MCMC, the ')' after burninlength has already closed
                    ' MCMCcontrol.
                    RScript.Lines.Item(RScript.Lines.Count - 1) &= "),silent=TRUE)"
                    '- Save fit for OPTIM or MCMC
                    TimeFinal = Path.Combine(frmStart.Main.MySettings.ProjectSettings.ProjectPath, frmStart.Main.MySettings.ProjectSettings.TrialPath)
                    ' Only this value is used: the script name without extension, so any text
                    ' after a last dot is dropped. The .Rdata path has no directory part and is
                    ' resolved against R's working directory.
                    TimeFinal = Path.GetFileNameWithoutExtension(RScript.FileName)

                    '- Save fit'OPTIM /MCMC
                    If frmStart.Main.MySettings.GeneralOptimizerSettings.UsedOptimizer = eOptimizer.MCMC AndAlso frmStart.Main.MySettings.MCMCSettings.KeepFiles Then
                        ' Fit is saved only for MCMC runs whose settings ask to keep files.
                        RScript.Lines.Add("save(Fit,file=""" & Path.ChangeExtension(TimeFinal, ".Rdata") & """)")
                    End If
                    '- Print fit for later
                    With RScript.Lines
                        .Add("")
                        .Add("#")
                        .Add("# Output")
                        .Add("#")
                        .Add("")
                        .Add("")
                        ' KinReport receives the model object named after the trial and the Fit
                        ' result; its file name matches the script name.
                        .Add(" KinReport(" & frmStart.Main.MySettings.ProjectSettings.TrialName & ",")
                        .Add("            Fit,")
                        .Add("            version = versioninfo[1,1],")
                        .Add("            filename = """ & Path.GetFileNameWithoutExtension(RScript.FileName) & """)")
                        .Add("")
                        .Add("")
                        .Add("#")
                        .Add("# End of R-script")
                        .Add("#")
                        .Add("")
                        ' This insert must come before the one at index 1. logHandlerIndex was
                        ' counted on the unshifted list, so inserting at 1 first would put the
                        ' handler in front of basicConfig.
                        .Insert(logHandlerIndex, "addHandler(writeToFile, file=""" & Path.GetFileNameWithoutExtension(RScript.FileName) & ".log"", level='DEBUG')") 'Add logging
                        ' Inserted at 1, right after the '# Trial' line; every index used earlier
                        ' assumes this line is not yet there.
                        .Insert(1, "# File name       : " & RScript.FileName & ".r")
                    End With
                End With
            Next
        End If
        Return RScripts
    End Function

    '! The R-script list
    Public Property RScripts() As New List(Of RScript)

    ''' <summary>
    ''' Empty until the first batch save, which sets it to StartRScript.bat in the trial path. After
    ''' that it keeps its value, so a later change of trial path does not move the batch.
    ''' </summary>
    Public BatchFilename As String = ""

    '! Save scripts from the menu: a failed save has shown its message, and the exception that
    '! stops the other callers ends here.
    Private Sub tsmiSaveScripts_Click(sender As Object, e As EventArgs) Handles tsmiSaveScripts.Click
        ' Only ArgumentException is swallowed; any other exception from saving leaves this
        ' handler.
        Try
            tsmiSave_Click(sender, e)
        Catch ex As ArgumentException
        End Try
    End Sub

    '! Write R-scripts
    Public Sub tsmiSave_Click(sender As Object, e As EventArgs)
        Dim frmSettings As New frmSettings
        Dim filename As String = ""

        '- Check path and abbort if wrong
        Try
            ' Any exception here, including the one just thrown, is replaced by a plain
            ' ArgumentException, the failure signal the callers react to.
            If Not Directory.Exists(frmStart.Main.MySettings.ProjectSettings.TrialPath) Then
                MsgBox("Wrong Trial path ", MsgBoxStyle.Critical, "IO-Error")
                Throw New ArgumentException
            End If
        Catch ex As Exception
            Throw New ArgumentException
        End Try
        ' Scripts are rebuilt from the current pathway and settings, so the files can differ from
        ' what the text boxes show; only init fills the boxes.
        RScripts = createRScriptMain()
        ' Nothing means createRScriptMain failed and has shown its message.
        If IsNothing(RScripts) Then Throw New ArgumentException
        For Each RScript As RScript In RScripts
            ' Each script goes to TrialPath under its name plus '.R', for example 'T1 M SFO
            ' Parent.R'. A write failure stops at that script, and files written before it remain.
            filename = Path.Combine(frmStart.Main.MySettings.ProjectSettings.TrialPath, RScript.FileName & ".R")
            Try
                File.WriteAllLines(filename, RScript.Lines.ToArray)
                stlblViewScript.Text = filename
            Catch ex As Exception
                MsgBox("Error writing script" & ControlChars.CrLf & filename & ControlChars.CrLf & ex.Message, MsgBoxStyle.OkOnly)
                Throw New ArgumentException
            End Try
        Next
        ' Reached only when every file was written.
        stlblViewScript.Text = "Writing scripts OK! Path=" & frmStart.Main.MySettings.ProjectSettings.TrialPath
    End Sub

    ''' <summary>
    ''' Handles MouseDown of the four kinetic boxes; the cast to MouseEventArgs holds because only
    ''' MouseDown events are wired here.
    ''' </summary>
    Private Sub Copy2Clp_Click(sender As Object, e As EventArgs) Handles rtfDFOP.MouseDown, rtfFOMC.MouseDown, rtfHS.MouseDown, rtfSFO.MouseDown
        Dim SentFrom As RichTextBox
        SentFrom = sender
        If DirectCast(e, MouseEventArgs).Button = Windows.Forms.MouseButtons.Right Then
            Try
                ' A right click copies the whole box text. Any failure, such as SetText refusing
                ' an empty string, is dropped without a message.
                Clipboard.SetText(SentFrom.Text)
                MsgBox("Copied to clipboard", MsgBoxStyle.Information)
            Catch ex As Exception

            End Try
        End If
    End Sub

    '! Write a batch to start all R-scipts
    Public Sub tsmiSaveBatchFile_Click(sender As Object, e As EventArgs) Handles tsmiSaveBatchFile.Click
        Dim batchLines As New List(Of String)
        Dim rscriptFile As String = ""
        Try
            ' Saving first writes the .R files and refreshes RScripts, which the loop below turns
            ' into batch jobs; any failure ends here with its message.
            tsmiSave_Click(Me, Nothing)
        Catch ex As Exception
            MsgBox("Can't save R-scripts" & ControlChars.CrLf & ex.Message, MsgBoxStyle.Exclamation)
            Exit Sub
        End Try

        '- Find 'RSCRIPT'
        If BatchFilename = "" Then BatchFilename = Path.Combine(frmStart.Main.MySettings.ProjectSettings.TrialPath, "StartRScript.bat")
        ' The Rscript path is built from the stored R folder and the 32-bit i386 binary.
        rscriptFile = Path.Combine(My.Settings.myRPath, "bin\i386\Rscript.exe")
        ' A batch with a custom name is always extended. The default StartRScript.bat is extended
        ' only on machines whose name starts with LABPC, and only after the user agrees, in which
        ' case its last line is dropped. In every other case the file is overwritten with just the
        ' new jobs.
        If File.Exists(BatchFilename) AndAlso Not BatchFilename.EndsWith("StartRScript.bat") Then
            batchLines.AddRange(File.ReadAllLines(BatchFilename))
        ElseIf File.Exists(BatchFilename) AndAlso Environment.MachineName.ToUpper.StartsWith("LABPC") Then
            If MsgBox("Append jobs to existing batch ?" & ControlChars.CrLf & Join(File.ReadAllLines(BatchFilename), ControlChars.CrLf), MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                batchLines.AddRange(File.ReadAllLines(BatchFilename))
                batchLines.RemoveAt(batchLines.Count - 1)
            End If
        End If
        '- Write batch
        For Each RScript As RScript In RScripts
            With batchLines
                ' Each script adds three lines: switch to the batch file's drive, cd to its
                ' folder, then run Rscript on the quoted script name, as in 'D:' and 'cd D:\Work'
                ' followed by the Rscript call with "T1 M SFO  Parent.R". The script name is
                ' relative, so it resolves in the batch folder, where the default batch sits
                ' beside the scripts.
                .Add(BatchFilename.Substring(0, 1) & ":")
                .Add("cd " & System.IO.Path.GetDirectoryName(BatchFilename))
                .Add(rscriptFile & " """ & RScript.FileName & ".R""")
            End With
        Next
        Try
            ' A write failure is only reported; the .R files already saved stay in place.
            File.WriteAllLines(BatchFilename, batchLines.ToArray)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly)
        End Try
    End Sub
End Class
