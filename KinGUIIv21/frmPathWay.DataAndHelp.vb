' Reads fitted parameter values from a KinGUII/R result file and writes them back as initial
' values of the pathway's compartments. It also reloads residue data, opens the about and
' changelog dialogs, and runs a batch scan that writes one batch file per text file in the model's
' folder. getChapter cuts the result lines into sections, and the import handler matches those
' lines against the compartments on frmStart.Main. Option Compare Text makes = and Select Case
' string tests case-insensitive here, so compartment, metabolite and model names match regardless
' of case.
Option Compare Text
Imports KinGUIIControls
Imports System.IO
Imports System.Xml
Imports System.Xml.XPath
Imports System.Xml.XmlDocument
Imports Settings
Partial Public Class frmPathWay
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Button to read initial residues from KinGUII/R result file
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tsmiGetinitialValues_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiGetInitialValues.Click
        Dim myFileDialog As New OpenFileDialog
        With myFileDialog
            .Reset()
            .Multiselect = False
            .Filter = "R-Script files (*.r)|*.r|All files (*.*)|*.*"
            Dim resultLines As String() = New String() {}

            Dim DependenciesArray As String() = New String() {}
            Dim DependenciesList As New List(Of String)
            Dim disappearanceTimes As List(Of String) = New List(Of String)

            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                ' Only the result file next to the chosen script is read, with the extension
                ' swapped, e.g. "run1.r" gives "run1.kgo"; the script itself is never opened.
                If Not File.Exists(Path.ChangeExtension(.FileName, "kgo")) Then
                    MsgBox("No results found for script " & .FileName, MsgBoxStyle.Exclamation)
                    Exit Sub
                End If
                Try
                    resultLines = File.ReadAllLines(Path.ChangeExtension(.FileName, "kgo"))
                Catch ex As Exception
                    MsgBox("IO Error reading R result file " & .FileName & vbNewLine & ex.Message)
                    Exit Sub
                End Try
            End If

            Try
                Dim CmpName As String
                ' If the dialog is cancelled, resultLines stays empty, both chapters come back empty
                ' and no value is changed.
                DependenciesList = getChapter(resultLines, "Optimised parameters:", 2, "Chi2")

                ' Filter with Include False keeps the lines that do not contain " sink". The list
                ' is then rebuilt from that array, so every later lookup sees only non-sink
                ' parameters.
                DependenciesArray = Filter(DependenciesList.ToArray, " sink", False)
                DependenciesList.Clear()
                DependenciesList.AddRange(DependenciesArray)


                ' No EndString is given, so this section runs from two lines below its heading to
                ' the first blank line.
                disappearanceTimes = getChapter(resultLines, "Estimated disappearance times:", 2)
                CmpName = ""
                Dim modelName$ = ""
                Dim TempCmp As KinGUIICompartment
                Dim LastCmp As New KinGUIICompartment

                For Each element In disappearanceTimes
                    'it's an item from DTxx
                    Dim Temp = element.Split(New String() {" "}, StringSplitOptions.RemoveEmptyEntries)
                    CmpName = Temp.First
                    modelName = Temp.Last

                    Try
                        Dim SourceCompartement = From control As KinGUIIControls.KinGUIICompartment In My.Forms.frmStart.Main.Controls.OfType(Of KinGUIIControls.KinGUIICompartment)() _
                        Where control.Connected AndAlso control.CompartmentName = CmpName _
                        Order By control.PathwayPosition Ascending _
                        Select control
                        ' With zero or several matches, LastCmp keeps the compartment from an
                        ' earlier line, or the new KinGUIICompartment made before the loop.
                        ' Kinetic values for this line then go to that object.
                        If SourceCompartement.Count = 0 Then

                        ElseIf SourceCompartement.Count > 1 Then
                            Exit Try
                        Else
                            LastCmp = SourceCompartement.First
                        End If
                    Catch ex As Exception

                    End Try
                    'Now i've got the last compartment reference.

                    ' Find all k_M0Source_to_M0Dest and also its initial value
                    DependenciesArray = Filter(DependenciesList.ToArray, CmpName, True)

                    ' The Filter above keeps every parameter line containing CmpName anywhere in
                    ' it, so flow lines naming this compartment as destination are included too.
                    ' An empty result skips the line.
                    If DependenciesArray.Length = 0 Then
                        ' No number
                    Else

                        Dim Source$ = ""
                        Dim Dest$ = ""
                        Dim FromCmpName$ = ""
                        Dim InitValue$ = ""
                        For Each Dependency In DependenciesArray
                            ' Lines starting with "f_" are matched but deliberately left
                            ' untouched.
                            If Dependency.StartsWith("f_") Then

                            ElseIf Dependency.Contains("_to_") Then

                                ' For "Parent_to_M1 0.4 ...", Source is "Parent_to_M1",
                                ' FromCmpName is "Parent", Dest is "M1" and InitValue is the
                                ' second token, "0.4".
                                Source = Split(Dependency, " ").First
                                FromCmpName = Split(Source, "_to_").First
                                Dest = Split(Source, "_to_").Last

                                Temp = Dependency.Split(New String() {" "}, StringSplitOptions.RemoveEmptyEntries)
                                InitValue = Temp(1)
                                Try
                                    Dim FromCompartment = From control As KinGUIIControls.KinGUIICompartment In My.Forms.frmStart.Main.Controls.OfType(Of KinGUIIControls.KinGUIICompartment)() _
                                    Where control.Connected AndAlso control.CompartmentName = FromCmpName _
                                    Order By control.PathwayPosition Ascending _
                                    Select control
                                    ' First throws when no connected compartment has that name. A
                                    ' bad number in Double.Parse also throws. Both land in the
                                    ' catch below, which only logs to the console and moves on to
                                    ' the next parameter line.
                                    TempCmp = FromCompartment.First

                                    For i = 0 To TempCmp.MetaboliteFFArray.Count - 1
                                        ' Only the first metabolite entry whose name equals Dest
                                        ' is updated.
                                        If TempCmp.MetaboliteFFArray(i).MetaboliteName = Dest Then
                                            ' Parsing and then calling ToString rewrites the
                                            ' number in the current culture's default format
                                            ' rather than copying the text.
                                            TempCmp.MetaboliteFFArray(i).InitialValue = Double.Parse(InitValue).ToString
                                            Exit For
                                        End If
                                    Next

                                Catch ex As Exception
                                    System.Console.WriteLine("Nothing to do")
                                End Try
                            Else
                                ' This is a kinetic
                                Dependency = Replace(Dependency, CmpName, "", 1)
                                ' Replace removes every occurrence of CmpName. For example,
                                ' "k_Parent 0.07 ..." becomes "k_ 0.07 ...", so Source is "k_" and
                                ' InitValue is "0.07".
                                Temp = Dependency.Split(New String() {" "}, StringSplitOptions.RemoveEmptyEntries)
                                Source = Temp.First
                                InitValue = Temp(1)
                                ' An unknown model name or parameter prefix is ignored. A parse
                                ' failure here has no inner handler: it reaches the outer catch
                                ' and stops the remaining lines.
                                Select Case modelName
                                    Case "SFO"
                                        With LastCmp.Kinetic.SFO
                                            Select Case Source
                                                Case "M0_"
                                                    .M0.InitialValue = Double.Parse(InitValue).ToString
                                                Case "k_"
                                                    .RateConstant.InitialValue = Double.Parse(InitValue).ToString
                                            End Select
                                        End With
                                    Case "DFOP"
                                        With LastCmp.Kinetic.DFOP
                                            Select Case Source
                                                Case "M0_"
                                                    .M0.InitialValue = Double.Parse(InitValue).ToString
                                                Case "g_"
                                                    .g.InitialValue = Double.Parse(InitValue).ToString
                                                Case "k1_"
                                                    .k1.InitialValue = Double.Parse(InitValue).ToString
                                                Case "k2_"
                                                    .k2.InitialValue = Double.Parse(InitValue).ToString
                                            End Select
                                        End With
                                    Case "HS"
                                        With LastCmp.Kinetic.HS
                                            Select Case Source
                                                Case "M0_"
                                                    .M0.InitialValue = Double.Parse(InitValue).ToString
                                                Case "k1_"
                                                    ' For HS the result file's k1_ and k2_ are stored in
                                                    ' kFast and kSlow.
                                                    .kFast.InitialValue = Double.Parse(InitValue).ToString
                                                Case "k2_"
                                                    .kSlow.InitialValue = Double.Parse(InitValue).ToString
                                                Case "tb_"
                                                    .tb.InitialValue = Double.Parse(InitValue).ToString
                                            End Select
                                        End With
                                    Case "FOMC"
                                        With LastCmp.Kinetic.FOMC
                                            Select Case Source
                                                Case "M0_"
                                                    .M0.InitialValue = Double.Parse(InitValue).ToString
                                                Case "alpha_"
                                                    .alpha.InitialValue = Double.Parse(InitValue).ToString
                                                Case "beta_"
                                                    .beta.InitialValue = Double.Parse(InitValue).ToString
                                            End Select
                                        End With
                                End Select
                            End If
                        Next

                    End If

                Next ' element in path 
            Catch ex As Exception
                ' Values already written before the error are not rolled back.
                MsgBox("Can't read data from file" & vbNewLine & .FileName, MsgBoxStyle.Critical, "Unknown Error")
                Exit Sub
            End Try
        End With ' available File-Dialogs
    End Sub

    ''' <summary>
    ''' Reassigns the residue table from both residuefile and xml file
    ''' </summary>
    ''' <param name="ResFile"></param>
    ''' <remarks></remarks>
    Sub ReassignCompleteFile(Optional ByVal ResFile$ = "")
        ' Residue data is passed on to the model only when loadResidueData reports success.
        If My.Forms.frmResidueData.loadResidueData(ResFile) Then
            My.Forms.frmResidueData.ReassignResidueData()
        End If
    End Sub

    ''' <summary>
    ''' Returns Array(Of string) of a kgo file 
    ''' </summary>
    ''' <param name="TargetArray">The scanned Array</param>
    ''' <param name="StartString">The beginning Identifier</param>
    ''' <param name="Offset">Offset from the StartString </param>
    ''' <param name="EndString">Until End of array or EndString is found</param>
    ''' <returns>A string list containing the values</returns>
    ''' <remarks></remarks>
    <DebuggerStepThrough()> _
    Private Function getChapter(ByVal TargetArray As String(), ByVal StartString$, Optional ByVal Offset% = 0, Optional ByVal EndString$ = "") As List(Of String)
        Dim myStringList As New List(Of String)
        Dim line$ = ""
        ' StartIndex starts equal to Offset so the check below can tell whether a heading was
        ' found.
        Dim StartIndex = Offset
        For i = 0 To TargetArray.Length - 1
            line = TargetArray(i)
            If line.Contains(StartString) Then
                ' Only the first line containing StartString counts, and String.Contains is
                ' case-sensitive despite Option Compare Text. For example, a heading at index 5
                ' with Offset 2 starts the section at index 7.
                StartIndex = i + Offset
                Exit For
            End If
        Next
        ' A heading on the first line or no heading at all leaves StartIndex at Offset: no chapter.
        If StartIndex = Offset Then
            Return myStringList
        End If
        ' If StartIndex lies past the end of the array, the loop does not run and an empty list is
        ' returned.
        For i = StartIndex To TargetArray.Length - 1
            line = TargetArray(i)
            ' With no EndString, a blank line ends the section. Otherwise blank lines are kept and
            ' the first line containing EndString ends it. The ending line is never added.
            If EndString = "" Then
                If line = "" Then
                    Exit For
                End If
            ElseIf line.Contains(EndString) Then
                Exit For
            End If
            myStringList.Add(TargetArray(i))
        Next
        Return myStringList
    End Function

    ''' <summary>
    ''' Pass residue data to Control/Modell
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tsmiReassignResidueData_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiReassignResidueData.Click
        Try
            ' Residue data that is already present is only shown again, without a modal dialog and
            ' without reloading.
            If Not IsNothing(My.Forms.frmResidueData.ResidueData.CompartmentResidueData) Then
                ' Residuedata where loaded from file
                My.Forms.frmResidueData.Visible = True
            ElseIf MsgBox("No residue data available or model was loaded via xml" & vbNewLine & "Load residue data from file?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' A new ResidueData object replaces the old one before loading, so a failed load
                ' leaves it empty, not stale.
                My.Forms.frmResidueData.ResidueData = New ResidueData.ResidueData
                If My.Forms.frmResidueData.loadResidueData("") Then
                    My.Forms.frmResidueData.ShowDialog()
                End If
                ' The status text reads MyResidueData, not the form's ResidueData, and is only set
                ' when that file name is not empty.
                If Not (MyResidueData.FileName = "") Then
                    Me.tsStatusLabel.Text = "Load residue data from " & MyResidueData.FileName
                End If
            End If
        Catch ex As Exception
            MsgBox("Fatal error reading / reassigning residue data!", MsgBoxStyle.Exclamation)
            ' Retry is set before Close, so a caller that opened this form modally receives Retry
            ' as its result.
            Me.DialogResult = Windows.Forms.DialogResult.Retry
            Me.Close()
        End Try
    End Sub


    ''' <summary>
    ''' Reassignes residuedata based on a PAL file
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tsmiReassignresiduesFromFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiReassignresiduesFromFile.Click
        ReassignCompleteFile("")
    End Sub

    ''' <summary>
    ''' Let user see aout Dialog
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub AboutToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        ' Calling BringToFront before and after Show keeps the splash form on top whether or not
        ' it was already open.
        My.Forms.SplashScreen1.BringToFront()
        My.Forms.SplashScreen1.Show()
        My.Forms.SplashScreen1.BringToFront()
    End Sub

    ''' <summary>
    ''' Show information kGUII ChangeLog
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tsmiShowchangelog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiShowchangelog.Click
        My.Forms.AboutBox1.ShowDialog()
    End Sub
    Private Sub tsmiScan_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiScan.Click

        Dim FileNames As String() = New String() {}
        Dim PathName As String = ""
        ' The scan aborts when loadKinGUIIModel leaves KinGUIIModellFileName empty.
        loadKinGUIIModel()
        If KinGUIIModellFileName = "" Then
            Exit Sub
        End If
        Try
            PathName = Path.GetDirectoryName(KinGUIIModellFileName)
            ' Every *.txt file directly in the model's folder is taken, without subfolders, in the
            ' order GetFiles returns them. That order sets the scan numbers.
            FileNames = Directory.GetFiles(PathName, "*.txt")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Exit Sub
        End Try
        Dim frm As frmModelProperties
        Dim frmViewBatch As frmViewScript
        My.Forms.frmStart.Main.MySettings.ProjectSettings.TrialPath = PathName
        For i = 0 To FileNames.Count - 1
            ' The trial name comes from the file's index in the list: index 7 gives "Scan07" and
            ' index 123 gives "Scan123".
            My.Forms.frmStart.Main.MySettings.ProjectSettings.TrialName = "Scan" & i.ToString("00")
            ' The loop does not check whether the load succeeded. The model and batch steps run
            ' for every file either way.
            ReassignCompleteFile(FileNames(i))
            frm = New frmModelProperties
            ' Each pass uses a fresh properties form bound to CmpA0. It calls setM0ForAllKinetics
            ' on that form before the batch file is written, then closes the form.
            frm.MyCompartment = CmpA0
            frm.isParent()
            frm.setM0ForAllKinetics(Me, Nothing)
            frm.Close()
            frm = Nothing
            frmViewBatch = New frmViewScript
            ' The batch file takes the text file's path with its extension swapped, e.g.
            ' "trial3.txt" gives "trial3.bat".
            frmViewBatch.BatchFilename = Path.ChangeExtension(FileNames(i), ".bat")
            frmViewBatch.tsmiSaveBatchFile_Click(Me, Nothing)
            frmViewBatch.Close()
            frmViewBatch = Nothing
        Next
    End Sub
End Class
