' Builds two plain-text protocol sections from the lines of a fit output file: a table of initial
' parameter values with their bounds and fixed status, and a Chi2 error estimation table with one
' column per compartment plus "All". Both methods locate their input blocks by heading through
' getChapter and add their result both to their return value and to the shared stdOut list.
' getDetailedOUT_InitialValues sets the shared MaxLen and ParamNames. getDetailedOUT_Chi2ErrorEst
' then pads its row labels with MaxLen, so the initial-values section should run first. Option
' Compare Text makes "=" and Select Case comparisons case-insensitive, but not StartsWith,
' EndsWith or Contains.
Option Compare Text


Partial Public Class frmKinGUIIResultViewer
    Inherits System.Windows.Forms.Form

#Region " Properties "

#End Region

#Region " Sub-Functions used to generate of protocol "

    ''' <summary>
    ''' Produces a four-line header, one aligned row per parameter, and then any model messages.
    ''' Fixed parameters marked "KinGUII" replace their entries in the starting values, so that each
    ''' parameter is listed only once.
    ''' </summary>
    Private Function getDetailedOUT_InitialValues(ByVal OutputFile() As String) As List(Of String)
        Dim rtnList As New List(Of String)
        Dim chapterLines As New List(Of String)
        Dim tmpFF As New List(Of String)
        Dim FixedParameters As New List(Of String)
        Dim lastFF As String
        Dim line As String
        Dim lastLine As String
        Dim lastName As String = ""
        Dim HelpArray2 As String()
        Dim fixedSpace As New List(Of String)

        Dim HelpParameters As String()
        Dim i As Integer

        HelpArray2 = New String() {}
        HelpParameters = New String() {}
        lastLine = ""
        lastName = ""


#Region " initial values "

        With rtnList
            .Add("# ---------------------------------")
            .Add("# Initial values")
            .Add("# ---------------------------------")
            .Add("")
        End With

        ' The optimised and fixed parameter blocks are read separately and merged below, with the
        ' optimised ones first.
        chapterLines = getChapter(OutputFile, "Starting values for optimised parameters:", 2, "")
        FixedParameters.AddRange(getChapter(OutputFile, "Fixed parameter values:", 2, ""))
        lastFF = ""

        For i = 0 To FixedParameters.Count - 1
            If Not FixedParameters(i).EndsWith("KinGUII") Then
                Continue For
            End If

            ' A fixed "f_" name gets an extra "f" so that it matches the "ff_" prefix of the
            ' starting values. For example, "f_A_to_B" becomes "ff_A_to_B".
            If FixedParameters(i).StartsWith("f_") Then
                lastFF = "f" & FixedParameters(i).Split().First
                fixedSpace.Add("* SINK for " & Replace(Replace(lastFF, "ff_", ""), "_to_", " -> ") & " is turned off " & _
                "=> formation fraction fixed to 1.")
            Else
                lastFF = FixedParameters(i).Split().First
                fixedSpace.Add("* Compartment " & Replace(lastFF, "k_", "") & " is a sink by model structure => k is fixed to 1")
            End If

            ' Rebuilds chapterLines without the lines whose name starts with lastFF, so the fixed
            ' entry added later does not sit next to a duplicate optimised one.
            tmpFF.Clear()
            For sp As Integer = 0 To chapterLines.Count - 1
                If Not chapterLines(sp).StartsWith(lastFF) Then tmpFF.Add(chapterLines(sp))
            Next
            chapterLines.Clear()
            chapterLines.AddRange(tmpFF)
        Next


        chapterLines.AddRange(FixedParameters)

        ' Each row is normalised before splitting. For example, "k_A_to_B<tab>0.1 0 Inf" becomes
        ' "k_A->B 0.1 0 Inf". Its first token then splits on "_" into {"k", "A->B"}.
        For Each line In chapterLines
            lastLine = Replace(line, vbTab, " ")
            lastLine = Replace(lastLine, "_to_", "->")
            HelpArray2 = lastLine.Split(New Char() {" "c}, _
                                        StringSplitOptions.RemoveEmptyEntries)

            HelpParameters = HelpArray2.First().Split(New Char() {"_"c}, _
                                        StringSplitOptions.RemoveEmptyEntries)

            ' Because of Option Compare Text, these cases match whatever the case. Every "k1" or
            ' "k2" spelling is written lowercase, and "ff" and "f" both become "FF".
            Select Case HelpParameters.First
                Case "M0"
                    HelpParameters(0) = "M(0)"
                Case "ff", "f"
                    HelpParameters(0) = "FF"
                Case "k1"
                    HelpParameters(0) = "k1"
                Case "k2"
                    HelpParameters(0) = "k2"
            End Select
            lastName = ""
            ' Pads the prefix to the width of "alpha ", which is six characters. For example,
            ' {"k","A->B"} gives " k     A -> B".
            lastName = " " & HelpParameters.First.PadRight("alpha ".Length()) & Replace(HelpParameters.Last, "->", " -> ")
            ' MaxLen keeps the widest label, and it sets the width of the header and of the name
            ' column for both sections.
            If lastName.Length > MaxLen Then MaxLen = lastName.Length
            ParamNames.Add(lastName)
            lastName = ""
            ' More than four tokens means the value comes with lower and upper bounds, so the
            ' parameter is optimised rather than fixed.
            If HelpArray2.Length > 4 Then
                lastName += HelpArray2(1).PadLeft("Initial Value".Length())
                lastName += HelpArray2(3).PadLeft("    Lower Bound".Length())
                lastName += HelpArray2(4).PadLeft("      Upper Bound".Length())
                lastName += "False".PadLeft("      Fixed".Length())
            ElseIf lastLine.Contains("KinGui") Then
                lastName += HelpArray2(1).PadLeft("Initial Value".Length())
                lastName += "boundary condition".PadLeft("    Lower Bound      Upper Bound      Fixed".Length())
            Else
                lastName += HelpArray2(1).PadLeft("Initial Value".Length())
                lastName += "".PadLeft("    Lower Bound".Length())
                lastName += "".PadLeft("      Upper Bound".Length())
                lastName += "True".PadLeft("      Fixed".Length())
                If HelpArray2.Last = "KinGUII" Then lastName += " (by KinGUII)"
            End If
            rtnList.Add(lastName)
        Next
        ' Index 3 is the empty line from the header block. MaxLen+3 equals the width of a padded
        ' name plus ": ", so the column titles line up with the values.
        rtnList(3) = "".PadRight(MaxLen + 3) & "Initial Value    Lower Bound      Upper Bound      Fixed"

        ' ParamNames(i) and rtnList(i + 4) were added in the same loop, so they refer to the same
        ' parameter. The Try ignores indexes that lie past the end of rtnList.
        For i = 0 To ParamNames.Count() - 1
            ParamNames(i) = ParamNames(i).PadRight(MaxLen + 1) & ": "
            Try
                rtnList(i + 4) = ParamNames(i) & rtnList(i + 4)
            Catch ex As Exception

            End Try

        Next

#End Region

#Region " model messages "

        ' Any failure while reading the messages is swallowed, so the table above is still
        ' returned.
        Try
            chapterLines = getChapter(OutputFile, "Warning: One or more compartments without sink. " & _
                                "Parameters fixed by KinGUII.", 0, "")
            If Not chapterLines.Count = 0 Then
                chapterLines(0) = " " & chapterLines(0)
                rtnList.Add("")
                rtnList.AddRange(chapterLines)
            End If
            chapterLines = getChapter(OutputFile, "Model Message:", 1, "")
            If Not chapterLines.Count = 0 Then
                For Each line In chapterLines
                    ' Removes the "[1] " prefix and double quotes from each message line.
                    rtnList.Add(" " & Replace(Replace(line, "[1] ", ""), """", ""))
                Next
            End If
        Catch ex As Exception

        End Try
#End Region

        rtnList.Add("")
        ' stdOut collects the complete initial-values section.
        stdOut.AddRange(rtnList)
        Return rtnList
    End Function

    ''' <summary>
    ''' Reads the first line of each block as the "All" total and the following lines as single
    ''' compartments, in the same order in both blocks. The first line carries one extra leading
    ''' token, so its field indexes are shifted by one. Per-compartment names and Chi2 errors also
    ''' fill dgvSummary.
    ''' </summary>
    Private Function getDetailedOUT_Chi2ErrorEst(ByVal OutputFile() As String) As List(Of String)
        Dim rtnList As New List(Of String)
        Dim ErrorLevels As New List(Of String)
        Dim AFit As New List(Of String)
        Dim ChiSigma As String
        Dim Chi2SigmaRow As String
        Dim compartmentRow As String = ""
        Dim ChiOfFit As String = ""
        Dim HelpArray As String()
        Dim noChi2Note As String = ""
        ' Sets a fixed column width of 12 characters for every value.
        Dim columnWidth As Integer = "123456789012".Length()
        Dim row As Integer
        Dim nDatasets As String = ""
        Dim Parameters As String = ""
        Dim hasNaN As Boolean


        ' ParameterRow is a shared field and is rebuilt here from the compartment names.
        ParameterRow = ""


        With rtnList
            .Add("# ---------------------------------")
            .Add("# Chi2 error estimation")
            .Add("# ---------------------------------")
        End With

        ErrorLevels = getChapter(OutputFile, "Chi2 error levels in percent", 2, "")
        AFit = getChapter(OutputFile, "Additional Statistics:", 2, "")

        ' Add datagridView-Table from FitVals (prepare rows according amount of compartments)
        dgvSummary.Rows.Add(ErrorLevels.Count - 1)

        With rtnList
            ' PadLeft leaves this 24-space label as it is unless MaxLen is larger, in which case
            ' the label widens to MaxLen.
            compartmentRow = "                        ".PadLeft(MaxLen)
            nDatasets = ""
            Parameters = ""
            Dim DoF As String = ""
            ChiOfFit = ""
            ChiSigma = ""
            Chi2SigmaRow = ""
            noChi2Note = "* Degrees of freedom <= 0, therefore no Chi2 error can be calculated "
            hasNaN = False
            ' Row 0 holds the totals, so the loop starts at 1, and grid row row-1 matches that
            ' compartment.
            For row = 1 To ErrorLevels.Count - 1
                If ErrorLevels.Item(row).Contains("NaN") Then
                    hasNaN = True
                    ' The asterisk ties the NaN value to the footnote in noChi2Note, which is only
                    ' printed when hasNaN is set.
                    ErrorLevels.Item(row) = Replace(ErrorLevels.Item(row), "NaN", "*NaN")
                End If
                ' The tokens of a compartment row are: name, Chi2 error, number of parameters,
                ' degrees of freedom.
                HelpArray = ErrorLevels.Item(row).Split(New Char() {" "c}, _
                                                StringSplitOptions.RemoveEmptyEntries)
                compartmentRow += HelpArray.First.PadLeft(columnWidth)
                ' Add detected compartment to datagridview
                dgvSummary.Rows(row - 1).Cells(dgvCompartment.Name).Value = Trim(HelpArray.First)

                ' collect parameters for multiple SFO fit warnings 
                ParameterRow += HelpArray.First.PadLeft(columnWidth)
                Parameters += HelpArray(2).PadLeft(columnWidth)
                DoF += HelpArray(3).PadLeft(columnWidth)
                ' The number of data sets is parameters plus degrees of freedom; for example, 3
                ' and 5 give 8. Integer.Parse throws if either token is not an integer.
                nDatasets += (Integer.Parse(HelpArray(2)) + Integer.Parse(HelpArray(3))).ToString.PadLeft(columnWidth)
                ChiOfFit += HelpArray(1).PadLeft(columnWidth)
                ' Add chi2 err% to datagridview
                dgvSummary.Rows(row - 1).Cells(dgvChi2.Name).Value = Trim(HelpArray(1))


                ' rmse and chi2sigma
                HelpArray = AFit(row).Split(New Char() {" "c}, _
                                                StringSplitOptions.RemoveEmptyEntries)

                ' In the statistics row, token 1 goes to Chi2Sigma and token 2 to RMSE.
                ChiSigma += HelpArray(2).PadLeft(columnWidth)
                Chi2SigmaRow += HelpArray(1).PadLeft(columnWidth)

            Next
            compartmentRow += "All".PadLeft(columnWidth)
            ' The totals row is parsed with every index one higher than in the compartment rows.
            HelpArray = ErrorLevels.First.Split(New Char() {" "c}, _
                StringSplitOptions.RemoveEmptyEntries)
            nDatasets += (Integer.Parse(HelpArray(3)) + Integer.Parse(HelpArray(4))).ToString.PadLeft(columnWidth)
            Parameters += HelpArray(3).PadLeft(columnWidth)
            DoF += HelpArray(4).PadLeft(columnWidth)
            ChiOfFit += HelpArray(2).PadLeft(columnWidth)
            ' rmse and chi2sigma
            HelpArray = AFit.First.Split(New Char() {" "c}, _
                StringSplitOptions.RemoveEmptyEntries)

            ChiSigma += HelpArray(3).PadLeft(columnWidth)
            Chi2SigmaRow += HelpArray(2).PadLeft(columnWidth)

            ' stdOut gets only the section header, the compartment line and the Chi2Err% line,
            ' whereas rtnList gets the full table.
            stdOut.AddRange(rtnList)
            .Add(compartmentRow)
            stdOut.Add("" & compartmentRow)
            .Add("  Number of data sets : ".PadLeft(MaxLen) & nDatasets)
            .Add(" Number of parameters : ".PadLeft(MaxLen) & Parameters)
            .Add("   Degrees of Freedom : ".PadLeft(MaxLen) & DoF)
            .Add(" ")
            .Add(compartmentRow)
            .Add("                 RMSE : ".PadLeft(MaxLen) & ChiSigma)
            .Add("            Chi2Sigma : ".PadLeft(MaxLen) & Chi2SigmaRow)
            .Add("             Chi2Err% : ".PadLeft(MaxLen) & ChiOfFit)
            stdOut.Add("             Chi2Err% : ".PadLeft(MaxLen + 3) & ChiOfFit)
            stdOut.Add("")
            ' Records the index of the blank line just added to stdOut.
            SFOLine = stdOut.Count - 1
            .Add("")
            ' The footnote appears only when a NaN was starred above.
            If hasNaN Then
                stdOut.Add("")
                stdOut.Add(noChi2Note)
                stdOut.Add("")
                .Add(noChi2Note)
                .Add("")
            End If

        End With
        Return rtnList
    End Function

#End Region

End Class
