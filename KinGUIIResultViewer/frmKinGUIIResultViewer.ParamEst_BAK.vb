' Builds the text lines of a "Parameter estimation" report from the lines of a kinetic model's
' output, appends them to stdOut and returns them. The routine reads several sections of the
' output through getChapter and pads each value to the width of its column heading so the columns
' line up. It also changes shared form state along the way: it trims ParamNames, adds to
' paramwocorr, sets MCMC and shows or hides controls. Rows for parameters whose name contains
' "_to_" get a placeholder in the Estimate column. That placeholder is later replaced with a value
' from the formation fractions section.
Option Compare Text

Imports System.text.RegularExpressions

Imports ZedGraph

Partial Public Class frmKinGUIIResultViewer
    Inherits System.Windows.Forms.Form

    Private Function getDetailedOUT_ParamEst_BAK(OutputFile As String()) As List(Of String)
        'extracts specified chapter from Output of a kinectic model 
        Dim ParamEst As New List(Of String)
        Dim FixedVal As New List(Of String)
        Dim ParamValues As New List(Of String)
        Dim FormationVal As New List(Of String)
        Dim Line As String = ""
        Dim CurrentParam As String = ""
        Dim words() As String = {}

        Dim LineRank As String = ""
        Dim linestr As String = ""

        FixedVal.Clear()

        ' The number of rows in the fixed-parameter section decides how many names are dropped
        ' from the end of ParamNames just below.
        FixedVal = getChapter(OutputFile, "Fixed parameter values:", 2, "")
        'remove params from list that are not fitted! 
        If OutputFile.Contains("Methods:MCMC") Then
            MCMC = True
            tsmiMCMCGraphs.Visible = True
        End If
        If Not FixedVal.Count = 0 Then
            For j As Integer = 0 To FixedVal.Count - 1
                ' One name is removed per fixed row, on the rule that fixed parameters come last
                ' in ParamNames; ParamNames must hold at least as many names as there are fixed
                ' rows.
                ParamNames.RemoveAt(ParamNames.Count - 1)  'params at end of file are fixed
                Replace(FixedVal.Item(j), vbTab, "")
            Next

        End If
        'find and display equations
        rtfEquations.Text = Join(Filter(OutputFile, "[1]"), VbNewLine)

        'now ParamNames and FixedVal should be in same order!

        'first removes fixed parameters from paramname, then adds param values and stuff!
        With ParamEst
            .Add("# ---------------------------------")
            .Add("# Parameter estimation")
            .Add("# ---------------------------------")
            .Add("")
        End With

        FixedVal = getChapter(OutputFile, "Residual standard error:", 0, "")
        ' For "Residual standard error: 2.1 on 12 degrees of freedom", token 5 is "12".
        words = FixedVal.First.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)

        ParamEst.Add("  Degrees of Freedom : " & words(5))

        FixedVal = getChapter(OutputFile, "Optimised parameters:", 2, "")

        For Each Line In FixedVal
            If Line.StartsWith("---") Then Exit For
            ' A line such as "f_parent_to_m1 1.0 NA NA NA" qualifies and is stored in paramwocorr
            ' as "parent -> m1".
            If Line.StartsWith("f") And Line.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)(1).StartsWith("1.0") And _
                        (Filter(Line.Split({" "c}, StringSplitOptions.RemoveEmptyEntries), "NA", True, CompareMethod.Text).Length = 4 _
                        Or Filter(Line.Split({" "c}, StringSplitOptions.RemoveEmptyEntries), "NA", True, CompareMethod.Text).Length = 3) Then
                'fraction's are at end of file
                linestr = Line.Split({" "c}, StringSplitOptions.RemoveEmptyEntries).First
                linestr = Replace(linestr, "f_", "", , , CompareMethod.Text)
                linestr = Replace(linestr, "_to_", " -> ", , , CompareMethod.Text)

                paramwocorr.Add(linestr)

            End If
        Next

        'make heading
        If MCMC Then
            ' The heading strings set the column widths; the value columns below are padded with
            ' the lengths of those same strings.
            ParamEst.Add("  Parameter".PadRight(MaxLen + 2) & "      Estimate" & "       St.Dev")

        Else
            ParamEst.Add("  Parameter".PadRight(MaxLen + 2) & "      Estimate" & "     Lower 95% CI" & "     Upper 95% CI" & "       St.Dev" & "        Prob > t")

        End If

        ParamValues.AddRange(ParamEst)

        ' Rows are taken by position, so the optimised rows must be in the same order as
        ' ParamNames and be at least as many. Joining "< " into "<" keeps a p-value such as "<
        ' 2e-16" in a single token.
        For i As Integer = 0 To ParamNames.Count - 1
            FixedVal(i) = Replace(FixedVal(i), vbTab, "", , , CompareMethod.Text)
            FixedVal(i) = Replace(FixedVal.Item(i), "< ", "<", , , CompareMethod.Text)
            CurrentParam = ParamNames(i)
            LineRank = CurrentParam

            words = Replace(FixedVal(i), "*", "", , , CompareMethod.Text).Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
            If FixedVal.Item(i).Contains("NA") Then

                CurrentParam = ""

                words(3) = "-Inf"
                words(4) = "+Inf"
                words(2) = "+Inf"
                words(5) = "0.5"

            End If

            If words(0).Contains("_to_") AndAlso Not words(0).StartsWith("k") Then
                'more than one data-set (!!f_, so only one set not enough)

                CurrentParam = CurrentParam & "XXXXXXXXXXXXX"
                LineRank = LineRank & "XXXXXXXXXXXXX"

                CurrentParam = CurrentParam & "                 "
                CurrentParam = CurrentParam & "                 "
                CurrentParam = CurrentParam & words(2).PadLeft("       St.Dev".Length)

            Else
                CurrentParam = CurrentParam & words(1).PadLeft("     Estimate".Length)
                CurrentParam = CurrentParam & words(3).PadLeft("     Lower 95% CI".Length)
                CurrentParam = CurrentParam & words(4).PadLeft("     Upper 95% CI".Length)
                CurrentParam = CurrentParam & words(2).PadLeft("       St.Dev".Length)


                ' For rate parameters the LineRank row leaves both CI columns blank.
                If words(0).StartsWith("k") Then
                    LineRank = LineRank & words(1).PadLeft("     Estimate".Length)
                    LineRank = LineRank & " ".PadLeft("     Lower 95% CI".Length)
                    LineRank = LineRank & " ".PadLeft("     Upper 95% CI".Length)
                    LineRank = LineRank & words(2).PadLeft("       St.Dev".Length)
                Else
                    'same in two lines!? 
                    LineRank = CurrentParam
                End If
                If Not MCMC Then
                    If FixedVal.Item(i).Contains("<") Then
                        linestr = Replace(FixedVal.Item(i), "*", "", , , CompareMethod.Text)
                        linestr = Replace(linestr, " .", "", , , CompareMethod.Text)

                        ' For "k_parent 0.05 0.01 0.03 0.07 <2e-16 ***", the text after the last
                        ' "<" gives " < 2e-16".
                        linestr = linestr.Split({"<"c}, StringSplitOptions.RemoveEmptyEntries).Last()
                        linestr = " < " & Trim(linestr)
                        CurrentParam = CurrentParam & linestr.PadLeft("        Prob > t".Length)
                    Else

                        CurrentParam = CurrentParam & Trim(words(5)).PadLeft("        Prob > t".Length)
                        If Not words(0).StartsWith("k") Then
                            LineRank = LineRank & Trim(words(5)).PadLeft("        Prob > t".Length)
                        End If
                    End If

                End If

            End If
            ParamEst.Add(CurrentParam)


            ParamValues.Add(LineRank)

        Next

        If MCMC Then
            ' MCMC output has no t statistic, so the T and Rank columns would stay empty.
            dgvSummary.Columns(dgvT.Name).Visible = False
            dgvSummary.Columns(dgvRank.Name).Visible = False
        End If

        FixedVal.Clear()

        FixedVal = getChapter(OutputFile, "Estimated formation fractions:", 2, "")
        '1th line is empty, 2nd line is header, 3rd line should be first value.
        'then fractions f_kab
        'first match paramname with value. while order stays the same, just take first part of value

        FormationVal.Clear()
        For Each Line In FixedVal
            ' Routes to sink and fractions printed as 0.00000 are left out.
            If Not Line.Contains("_to_sink") And Not Line.Contains("0.00000") Then FormationVal.Add(Line)
        Next
        FixedVal.Clear()

        FixedVal.AddRange(FormationVal)
        ' Lines naming "_sink" (but not "_to_sink") become new " FF" rows whose value is the last
        ' space-separated token.
        words = Filter(FixedVal.ToArray, "_sink", True)

        For Each line In words

            line = Replace(line, "_to_", "->", , , CompareMethod.Text)
            CurrentParam = (" FF    " & Replace(Split(line, " ", , CompareMethod.Text).First, "->", " -> ", , , CompareMethod.Text)).PadRight(ParamNames(0).Length - 2) & ": " & _
                (Split(line, " ", , CompareMethod.Text).Last).PadLeft("     Estimate".Length)
            ParamEst.Add(CurrentParam)
        Next
        ' The remaining fractions do not add rows. They replace the placeholder in any report line
        ' that starts with the same padded " FF" label. The label width comes from
        ' ParamNames(0).Length - 2, so ParamNames must not be empty by this point.
        words = Filter(FixedVal.ToArray, "_sink", False)

        For Each line In words

            line = Replace(line, "_to_", "->", , , CompareMethod.Text)

            For j As Integer = 0 To ParamEst.Count - 1
                linestr = (" FF    " & Replace(Split(line, " ", , CompareMethod.Text).First, "->", " -> ", , , CompareMethod.Text)).PadRight(ParamNames(0).Length - 2) & ": "
                If ParamEst.Item(j).StartsWith(linestr) Then
                    ParamEst.Item(j) = Replace(ParamEst.Item(j), "XXXXXXXXXXXXX", (Split(line, " ", , CompareMethod.Text).Last).PadLeft("     Estimate".Length), , , CompareMethod.Text)
                End If
            Next


        Next

        ParamEst.Add("")

        ' A blank line separates this block from whatever stdOut already holds.
        stdOut.Add("")


        stdOut.AddRange(ParamEst)
        Return ParamEst
    End Function
End Class
