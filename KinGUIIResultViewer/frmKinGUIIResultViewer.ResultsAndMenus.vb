' Loads and displays the results of one kinetic fit run. Given an R script path, showResults reads
' the script, then the .kgo output and .kgg graph data files with the same base name, and builds a
' report header from the script's opening block plus version, algorithm, method and run-comment
' lines found in the output. getResults then fills the text panes and graph data, and the run's
' curves and summary rows are added to the shared frmOverview. The shared state is Header,
' OutputFile, GraphDataFile, RFiles and stdOut; OutputFile and GraphDataFile must be loaded before
' getResults reads them. The remaining handlers switch the visible compound, collapse split
' panels, copy text on right-click and accept dropped script files. Option Compare Text makes
' every string comparison here, Select Case included, case-insensitive.
Option Compare Text
Imports System.IO
Imports ZedGraph
Imports System.Windows.Forms
Imports System.Deployment.Application

Partial Public Class frmKinGUIIResultViewer
    Inherits Form

    ''' <summary>
    ''' Returns True only when the script, .kgo and .kgg files were all found and parsed; every
    ''' failure path shows a message box and returns False. Unqualified members belong to this
    ''' instance, while MyForm receives the loaded data and is the form that is shown.
    ''' </summary>
    Public Function showResults(ByVal MyForm As frmKinGUIIResultViewer, ByVal Filename As String) As Boolean
        Dim mycaption As String = ""
        Dim modelLabel As String = ""
        Dim myString() As String = New String() {}
        Dim myColor As Color = Nothing
        Dim lineIndex As Integer = 0

        Header.Clear()
        Try
            ' Get the filename (only) and the kinetic compartment from the filename itself if there was one running to this output
            Filename = Replace(Filename, "/", "\")      'Make it a bit more general, use \ only
            ' The model name is taken from the space-separated file name, e.g. "C:\runs\Parent SFO
            ' Soil.r" splits into three tokens and the second-to-last, "SFO", is used.
            myString = Filename.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            Try
                ' Padding to five characters makes the labels match the Case strings below, so
                ' "HS" becomes "HS   ". A name with fewer than two tokens throws here.
                modelLabel = myString(myString.Count - 2).PadRight(5)
            Catch ex As Exception
                MsgBox("Can't parse filename '" & Filename & "'", MsgBoxStyle.Exclamation)
                Return False
            End Try
            ' An unlisted model keeps myColor as Nothing, which for a Color structure is
            ' Color.Empty.
            Select Case modelLabel
                Case "SFO  "
                    myColor = Color.Black
                Case "DFOP "
                    myColor = Color.Red
                Case "HS   "
                    myColor = Color.Blue
                Case "FOMC "
                    myColor = Color.Green
            End Select
            ' From here modelLabel is " (DFOP)" style text, used as the curve label prefix and the
            ' overview model column.
            modelLabel = " (" & Trim(modelLabel) & ")"

            myString = IO.File.ReadAllLines(Filename)
            ' Scripts shorter than 10 lines are rejected before the header scan, which also relies
            ' on this margin.
            If myString.Length < 10 Then
                MsgBox("Can't parse '" & Filename & "'", MsgBoxStyle.Exclamation)
                showResults = False
                Exit Function
            End If
            'Get all lines of the script, then find the first emty line (eg. having "")
            'from start to end of header
            Dim x As Integer = 0
            ' The header is every line up to the first empty one; a blank line that appears only
            ' within the last 10 lines counts as not found.
            While myString(x) <> ""
                Header.Add(myString(x))
                x += 1
                If x > myString.Length - 10 Then
                    '10 is an arbitrary number, just to be sure that it was found before the end of the file is reached
                    MsgBox("Can't find Header in '" & Filename & "'", MsgBoxStyle.Exclamation)
                    showResults = False
                    Exit Function
                End If
            End While
            ' Add rtbRScript
            MyForm.rtbRScript.Lines = myString
            ' The results file has the script's base name with a .kgo extension.
            mycaption = System.IO.Path.ChangeExtension(Filename, ".kgo")
            If Not System.IO.File.Exists(mycaption) Then
                MsgBox("No results (*.kgo) available for script '" & Filename & "'", MsgBoxStyle.Exclamation)
                showResults = False
                Exit Function
            End If
            MyForm.OutputFilename = mycaption
            MyForm.OutputFile = IO.File.ReadAllLines(MyForm.OutputFilename)
            ' Each Insert at index 7 pushes the earlier inserts down, so the final order from
            ' index 7 is Viewer version, R version, then the later index-9 inserts, then
            ' Sourcefunctions. The header must already hold at least 7 lines. If no "Version:" or
            ' "R version" line exists, First throws and the user is asked whether to continue.
            Try
                'Insert the first found line containing Version: as source version info
                myString = Filter(MyForm.OutputFile, "Version:", True, CompareMethod.Text)
                Header.Insert(7, "# Sourcefunctions : " & Trim(Replace(myString.First, "Version:", "", 1, -1, CompareMethod.Text)))
                myString = Filter(MyForm.OutputFile, "R version", True, CompareMethod.Text)
                Header.Insert(7, "# R version       : " & Trim(Replace(myString.First, "R version ", "", 1, -1, CompareMethod.Text)))
                Header.Insert(7, "# Viewer version  : " & VersionNumber)
                Try
                    ' The first R print of a quoted string names the algorithm(s), e.g. [1] "Marq"
                    ' loses "[1]" and the quotes, is rejoined and split on spaces to give one
                    ' token, "Marq". Failures are ignored, so the line is simply left out.
                    myString = Filter(MyForm.OutputFile, "[1] """, True, CompareMethod.Text)
                    myString = Replace(myString.First, "[1]", "", 1, -1, CompareMethod.Text).Split(New Char() {""""c}, StringSplitOptions.RemoveEmptyEntries)
                    myString = Join(myString).Split(New String() {" "}, StringSplitOptions.RemoveEmptyEntries)
                    If myString.Count = 1 Then
                        Header.Insert(9, "# Opt. Algorithm  : " & Join(myString, "; "))
                    Else
                        Header.Insert(9, "# Opt. Algorithms : ???" & Join(myString, "; "))
                    End If
                Catch ex As Exception
                End Try
                Try
                    ' Takes the text after the last colon of the first "Method: " line. It is
                    ' inserted at 9 after the algorithm, so it ends up above it.
                    myString = Filter(MyForm.OutputFile, "Method: ", True, CompareMethod.Text)
                    Header.Insert(9, "# Opt. Method     :" & myString.First.Split(":"c).Last)
                Catch ex As Exception
                End Try

            Catch ex As Exception
                'maybe find a better place to put this line...
                If MsgBox("Can't find sf version or used opt. algoriths, continue anyway ?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    Throw New ArgumentException("Can't find sf version or used opt. algoriths")
                End If
            End Try

            'Get comments for header if any
            If Filter(MyForm.OutputFile, "##Comment:", True, CompareMethod.Text).Count <> 0 Then
                While MyForm.OutputFile(lineIndex) <> "##Comment:"
                    lineIndex += 1
                End While
                lineIndex += 1 'Skip the "##comment:" line
                ' An R print of an empty string means no comment was given, so no block is added.
                ' Otherwise the comment lines up to the next empty line are framed by star rules.
                If MyForm.OutputFile(lineIndex) <> "[1] """"" Then
                    Header.Add("")
                    Header.Add("# ***********************************************************")
                    Header.Add("#    Run comments ")
                    While MyForm.OutputFile(lineIndex) <> ""  'Find the first emty line (eg. having ""), end of the comments
                        Header.Add("# " & MyForm.OutputFile(lineIndex))
                        lineIndex += 1
                    End While
                    Header.Add("# ***********************************************************")
                End If

            End If
            ' The graph data file is the .kgg file with the same base name. It is only loaded here
            ' and is parsed later through getResults.
            mycaption = System.IO.Path.ChangeExtension(Filename, ".kgg")
            If Not System.IO.File.Exists(mycaption) Then
                MsgBox("No results (*.kgg) available for script '" & Filename & "'", MsgBoxStyle.Exclamation)
                showResults = False
                Exit Function
            End If
            MyForm.GraphDataFileName = mycaption
            'Parsing of the *.kgg file will be done in the function getCalcGraph
            MyForm.GraphDataFile = IO.File.ReadAllLines(MyForm.GraphDataFileName)

            ' This call needs OutputFile and GraphDataFile from the steps above. Clearing Header
            ' afterwards, like the Clear at the start, keeps lines from accumulating across runs.
            MyForm.getResults(Header.ToArray)
            Header.Clear()

            MyForm.Text = "KinGUII Viewer v" & VersionNumber & "   " & Filename
            'Initialize the graphs
            Dim ThisItem As LineItem
            For i = 0 To tscbxShowCompounds.Items.Count - 1
                ' Curve i on the overview pairs compound i of the combo box with
                ' GraphListPredictedCurve(i), so both lists must share the same order. The run's
                ' model label prefixes the curve name and its colour marks the model.
                ThisItem = frmOverview.myPaneOverview.AddCurve(modelLabel & tscbxShowCompounds.Items(i).ToString, MyForm.GraphListPredictedCurve(i), myColor)
                With ThisItem
                    .Symbol.Type = SymbolType.None
                    .Line.IsVisible = True
                    .Line.Width = 4
                End With
            Next
            'Insert values to overview form
            ' i.e. kinetic model, compartment, DT50, chi2, r2, T-test, rank
            For j = 0 To MyForm.dgvSummary.Rows.Count - 2
                ' The loop stops at Count - 2, which leaves out the last summary row. A new
                ' overview row is added first, then filled from the matching summary cells.
                frmOverview.dgvOverview.Rows.Add(1)
                Try
                    With frmOverview.dgvOverview.Rows(frmOverview.dgvOverview.Rows.Count - 1)
                        mycaption = MyForm.dgvSummary.Rows(j).Cells(dgvDT50.Name).Value.ToString
                        .Cells(frmOverview.dgvKinetic.Name).Value = modelLabel
                        .Cells(frmOverview.dgvOVCompartment.Name).Value = MyForm.dgvSummary.Rows(j).Cells(dgvCompartment.Name).Value.ToString
                        .Cells(frmOverview.dgvOVDT50.Name).Value = MyForm.dgvSummary.Rows(j).Cells(dgvDT50.Name).Value.ToString
                        .Cells(frmOverview.dgvOVChi2.Name).Value = MyForm.dgvSummary.Rows(j).Cells(dgvChi2.Name).Value.ToString
                        .Cells(frmOverview.dgvOVr2.Name).Value = MyForm.dgvSummary.Rows(j).Cells(dgvr2.Name).Value.ToString
                        ' FOMC runs leave the T-test and rank cells empty.
                        If Not modelLabel.ToUpper.Contains("FOMC") Then
                            .Cells(frmOverview.dgvOVT.Name).Value = MyForm.dgvSummary.Rows(j).Cells(dgvT.Name).Value.ToString
                            .Cells(frmOverview.dgvRank.Name).Value = MyForm.dgvSummary.Rows(j).Cells(dgvRank.Name).Value.ToString
                        End If
                    End With
                Catch ex As Exception
                    'Remove the row becasue "soething" is wrong.
                    frmOverview.dgvOverview.Rows.RemoveAt(frmOverview.dgvOverview.Rows.Count - 1)
                End Try
            Next
            MyForm.Show()
        Catch MyException As Exception
            MsgBox(MyException.Message, MsgBoxStyle.Exclamation)
            showResults = False
            Exit Function
        End Try
        'Insert the title into the graphs
        MyForm.myPaneFit.Title.Text = txtFitTitle.Text & vbCr & vbLf & tscbxShowCompounds.Items(0).ToString & modelLabel
        MyForm.myPaneResidue.Title.Text = txtResidualsTitle.Text & vbCr & vbLf & tscbxShowCompounds.Items(0).ToString & modelLabel
        ' AxisChange recomputes the axis ranges from the curves just loaded so that they fit the
        ' panes.
        MyForm.zedPlot.AxisChange()
        MyForm.zedResidues.AxisChange()
        MyForm.Refresh()
        Try
            ' Appendix runs only on machines whose upper-cased name starts with BSearch or
            ' USSearch; any error it raises is ignored.
            If Environment.MachineName.ToUpper.StartsWith(BSearch) OrElse Environment.MachineName.ToUpper.StartsWith(USSearch) Then
                MyForm.Appendix(MyForm) 'Only the first time a script is loaded
            End If
        Catch myexception As Exception
        End Try

        frmOverview.myPaneOverview.AxisChange()

        frmOverview.Refresh()
        showResults = True
    End Function

    ''' <summary>
    ''' Builds the detailed report from the output lines and the header, then computes the plotted
    ''' points. A graph error only shows a message, so both text panes are still filled.
    ''' </summary>
    Public Sub getResults(ByVal Header As String())
        Dim detailedresults As New List(Of String)
        detailedresults.AddRange(getdetailedOUT(OutputFile, Header))
        ' 2. Calculates the points to draw the ideal compound concentration graph 
        Try
            getPredictedAndResidualPoints(OutputFile)
            getCalcGraph(GraphDataFile)
        Catch ex As Exception
            MsgBox("Error while getting graph data" & vbCr & vbLf & ex.Message, MsgBoxStyle.OkOnly)
        End Try

        rtfResultDetailed.Multiline = True
        rtfResultDetailed.Text = Join(detailedresults.ToArray, vbCr & vbLf)

        rtfResultStd.Multiline = True
        ' stdOut is shown as it stands after the calls above, one entry per line.
        rtfResultStd.Text = Join(stdOut.ToArray, vbCr & vbLf)

    End Sub
    ''' <summary>
    ''' Cuts the confidence interval columns out of the parameter table in stdOut, keeping the text
    ''' through the "Estimate" column and everything after "Upper CI". The column positions come
    ''' from the heading line and are applied to every row below it.
    ''' </summary>
    Public Sub delCIs()
        'First, do not show parameter CIs.
        Dim parameterheadingIndex As Integer = 0
        Dim easpos As Integer = 0
        Dim ucipos As Integer = 0
        Dim strStart As String = ""
        Dim strEnd As String = ""
        ' Finds the heading row; the bound stops the search at the second-to-last line if none is
        ' found.
        While Not stdOut(parameterheadingIndex).StartsWith("  Parameter   ") And parameterheadingIndex < stdOut.Count - 1
            parameterheadingIndex += 1
        End While
        'Go through every estimate and upper ci line and remove the CI because it is irrelevant
        easpos = InStr(stdOut(parameterheadingIndex), "Estimate", CompareMethod.Text) - 1 + ("Estimate").Length
        ' Example: in "  Parameter   Estimate  Lower CI  Upper CI" "Estimate" starts at 1-based
        ' position 15, so easpos = 15 - 1 + 8 = 22, the 0-based end of that word. "Upper CI"
        ' starts at 35, so ucipos = 43, and Substring(ucipos - 1) starts right after it.
        ucipos = InStr(stdOut(parameterheadingIndex), "Upper CI", CompareMethod.Text) + ("Upper CI").Length
        ' Rows are cut from the heading down to the first empty line, and the last line of stdOut
        ' is never processed.
        While Not stdOut(parameterheadingIndex) = "" And parameterheadingIndex < stdOut.Count - 1
            strStart = stdOut(parameterheadingIndex).Substring(0, easpos)
            strEnd = stdOut(parameterheadingIndex).Substring(ucipos - 1, stdOut(parameterheadingIndex).Length - ucipos + 1)
            stdOut(parameterheadingIndex) = strStart & strEnd
            parameterheadingIndex += 1
        End While
    End Sub


    ''' <summary>
    ''' Shows only the selected compound's fitted curve, its residual curve and its "GR" curve, and
    ''' retitles both panes. Any exception leaves the panes as they were before the axes are
    ''' refreshed.
    ''' </summary>
    Private Sub tscbxShowCompounds_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tscbxShowCompounds.SelectedIndexChanged
        Try
            Dim myString(-1) As String
            ' Hiding every fit curve first also hides the previous compound's "GR" curve, which
            ' the per-index loop below never reaches by position.
            For Each item As CurveItem In myPaneFit.CurveList
                item.IsVisible = False
            Next
            For i = 0 To tscbxShowCompounds.Items.Count - 1
                If i = tscbxShowCompounds.SelectedIndex Then
                    myPaneFit.CurveList(i).IsVisible = True
                    myPaneResidue.CurveList(i).IsVisible = True
                    ' The extra curve is found by its label, "GR" plus the compound name, not by
                    ' its index.
                    myPaneFit.CurveList("GR" & tscbxShowCompounds.Items(i).ToString).IsVisible = True
                    myPaneFit.Title.Text = txtFitTitle.Text & vbCr & vbLf & tscbxShowCompounds.Text   'You can define a completely new title like myPaneFit.Title.Text = "Hurz" & vbCrLf & tscbxShowCompounds.Text
                    myPaneResidue.Title.Text = txtResidualsTitle.Text & vbCr & vbLf & tscbxShowCompounds.Text

                    ' The kinetic model is read back from the window caption, which ends with the
                    ' script path; its second-to-last token is the same one showResults took from
                    ' the file name.
                    myString = Text.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                    Try
                        KineticComp = " (" & myString(myString.Count - 2) & ")"
                    Catch ex As Exception
                        MsgBox("Can't parse filename '" & OutputFilename & "'", MsgBoxStyle.Exclamation)
                        Exit Sub
                    End Try
                    ' Only the first compound's titles get the model suffix, matching the titles
                    ' set in showResults.
                    If i = 0 Then
                        myPaneFit.Title.Text &= KineticComp
                        myPaneResidue.Title.Text &= KineticComp
                    End If
                Else
                    myPaneFit.CurveList(i).IsVisible = False
                    Try
                        ' The residual list may hold fewer curves than there are compounds, so a
                        ' missing index is ignored.
                        myPaneResidue.CurveList(i).IsVisible = False
                    Catch ex As Exception
                        'nothing to do
                    End Try
                End If
            Next

        Catch ex As Exception
            'nothing, just not avtivate the function
        End Try
        ' Both graphs are rescaled and redrawn even when the selection code failed.
        zedPlot.AxisChange()
        zedPlot.Refresh()
        zedResidues.AxisChange()
        zedResidues.Refresh()
    End Sub

    ''' <summary>
    ''' Shows every panel of both split containers.
    ''' </summary>
    Private Sub AllToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AllToolStripMenuItem.Click
        SplitContainer1.Panel1Collapsed = False
        SplitContainer1.Panel2Collapsed = False
        SplitContainer3.Panel1Collapsed = False
        SplitContainer3.Panel2Collapsed = False
    End Sub

    ''' <summary>
    ''' Keeps the first panel of SplitContainer1 and both graph panels of SplitContainer3.
    ''' </summary>
    Private Sub BothToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BothToolStripMenuItem.Click
        SplitContainer1.Panel1Collapsed = False
        SplitContainer1.Panel2Collapsed = True
        SplitContainer3.Panel1Collapsed = False
        SplitContainer3.Panel2Collapsed = False
    End Sub

    ''' <summary>
    ''' Like the previous layout, but SplitContainer3 shows only its first panel.
    ''' </summary>
    Private Sub FitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FitToolStripMenuItem.Click
        SplitContainer1.Panel1Collapsed = False
        SplitContainer1.Panel2Collapsed = True
        SplitContainer3.Panel1Collapsed = False
        SplitContainer3.Panel2Collapsed = True
    End Sub

    ''' <summary>
    ''' Like the fit layout, but SplitContainer3 shows only its second panel.
    ''' </summary>
    Private Sub ResidualsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResidualsToolStripMenuItem.Click
        SplitContainer1.Panel1Collapsed = False
        SplitContainer1.Panel2Collapsed = True
        SplitContainer3.Panel1Collapsed = True
        SplitContainer3.Panel2Collapsed = False
    End Sub

    ''' <summary>
    ''' Collapses the first panel of SplitContainer1 and shows everything else. Each layout handler
    ''' here leaves at most one panel of each container collapsed.
    ''' </summary>
    Private Sub ReportToolStripMenuItem_Click(sender As Object, e As EventArgs)
        SplitContainer1.Panel1Collapsed = True
        SplitContainer1.Panel2Collapsed = False
        SplitContainer3.Panel1Collapsed = False
        SplitContainer3.Panel2Collapsed = False
    End Sub

    ''' <summary>
    ''' Same layout as the report view.
    ''' </summary>
    Private Sub BothToolStripMenuItem1_Click(sender As Object, e As EventArgs)
        SplitContainer1.Panel1Collapsed = True
        SplitContainer1.Panel2Collapsed = False
        SplitContainer3.Panel1Collapsed = False
        SplitContainer3.Panel2Collapsed = False
    End Sub

    ''' <summary>
    ''' Same layout as the report view.
    ''' </summary>
    Private Sub OverviewToolStripMenuItem1_Click(sender As Object, e As EventArgs)
        SplitContainer1.Panel1Collapsed = True
        SplitContainer1.Panel2Collapsed = False
        SplitContainer3.Panel1Collapsed = False
        SplitContainer3.Panel2Collapsed = False
    End Sub

    ''' <summary>
    ''' Report view: only the second panel of SplitContainer1 stays visible, with SplitContainer3
    ''' fully expanded.
    ''' </summary>
    Private Sub ReportToolStripMenuItem_Click_1(sender As Object, e As EventArgs) Handles ReportToolStripMenuItem.Click
        SplitContainer1.Panel1Collapsed = True
        SplitContainer1.Panel2Collapsed = False
        SplitContainer3.Panel1Collapsed = False
        SplitContainer3.Panel2Collapsed = False
    End Sub

    ''' <summary>
    ''' End stops the whole program at once and runs no further Visual Basic code, so form closing
    ''' handlers do not run.
    ''' </summary>
    Private Sub ExitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExitToolStripMenuItem.Click
        End
    End Sub

    ''' <summary>
    ''' Delegates to resetForm.
    ''' </summary>
    Private Sub tsmiReset_Click(sender As Object, e As EventArgs)
        resetForm()

    End Sub

    Private Sub tsmiMCMCGraphs_Click(sender As Object, e As EventArgs) Handles tsmiMCMCGraphs.Click
        Dim CCorrelationFileWMF As String = ""
        Dim CDensityFileWMF As String = ""
        'This name will be overwritten but it makes the code from here on easier
        CDensityFileWMF = IO.Path.ChangeExtension(GraphDataFileName, ".Density.wmf")
        CCorrelationFileWMF = IO.Path.ChangeExtension(GraphDataFileName, ".Correlation.wmf")
        Dim CGraphForm As New frmMCMCGraphs(CDensityFileWMF, CCorrelationFileWMF)
        ' The dialog is modal, so it is disposed only after the user closes it.
        CGraphForm.ShowDialog()
        CGraphForm.Dispose()
    End Sub

    ''' <summary>
    ''' Handles MouseDown for four text boxes, so the cast to MouseEventArgs holds. A right click
    ''' copies the whole text of the clicked box, not only the selection.
    ''' </summary>
    Private Sub rtfResultDetailed_Click(sender As Object, e As EventArgs) Handles rtfResultDetailed.MouseDown, rtfResultStd.MouseDown, rtbRScript.MouseDown, rtfEquations.MouseDown
        Dim myrtb As RichTextBox
        myrtb = CType(sender, RichTextBox)
        If CType(e, MouseEventArgs).Button = Windows.Forms.MouseButtons.Right Then
            Try
                ' Clipboard errors are ignored, and no confirmation appears.
                Clipboard.SetText(myrtb.Text)
                MsgBox("Copied to clipboard", MsgBoxStyle.Information)
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' A viewer instance shows only one set of scripts; once RFiles holds entries, a drop is
    ''' refused.
    ''' </summary>
    Private Sub frmKinGUIIResultViewer_DragDrop(sender As Object, e As DragEventArgs) Handles zedPlot.DragDrop, zedResidues.DragDrop, TabControl.DragDrop, MyBase.DragDrop
        Dim myRFiles(-1) As String
        If RFiles.Count <> 0 Then
            MsgBox("Open a new instance of the viewer!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            ' The dropped paths replace RFiles in drop order before startshow displays them.
            myRFiles = CType(e.Data.GetData(DataFormats.FileDrop), String())
            RFiles.Clear()
            For i = 0 To myRFiles.Length - 1
                RFiles.Add(myRFiles(i))

            Next
            startshow()
        End If

    End Sub

    Private Sub frmKinGUIIResultViewer_DragEnter(sender As Object, e As DragEventArgs) Handles zedPlot.DragEnter, zedResidues.DragEnter, TabControl.DragEnter, MyBase.DragEnter
        ' Only file drops get a drop effect, so other dragged data is not accepted.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then e.Effect = DragDropEffects.All
    End Sub


End Class
