' Builds the parameter-estimation section of the result viewer from the lines of a text output
' file. It produces two parallel tables. The returned list is the detailed view, which stars
' values that stand in for missing statistics and carries a Hessian footnote. The second table is
' appended to the class-level stdOut list. Along the way it updates shared form state: MCMC,
' ParamNames, paramwocorr and the equations text box. ParamNames must already hold one padded row
' label per parameter, in the same order as the rows of the "Optimised parameters:" chapter.
Option Compare Text

Imports ZedGraph

Partial Public Class frmKinGUIIResultViewer
    Inherits System.Windows.Forms.Form

   ''' <summary>
   ''' Returns the detailed rows; the standard rows go only into stdOut. Formation-fraction rows
   ''' first get a 13-character placeholder in the Estimate column, which is later replaced from the
   ''' "Estimated formation fractions:" chapter.
   ''' </summary>
   Private Function getDetailedOUT_ParamEst(OutputFile As String()) As List(Of String)
      Dim DetailedOut As New List(Of String)
      Dim ChapterFileContent2 As New List(Of String)
      Dim ChapterFileContent As New List(Of String)
      Dim ChapterFileContent1 As New List(Of String)
      Dim CalculatedFF As New List(Of String)
      Dim FixedParameters As List(Of String)

      Dim CurrentLine As String = ""
      Dim CurrentLine2 As String = ""
      Dim hasNonInvertableHessian As Boolean = False
      ' The footnote is added to the detailed rows only, and only when some optimised row holds "
      ' NA ".
      Dim HessianText As String = "* Hessian not invertible – NA was calculated for standard deviation, confidence interval and t-test."
      Dim parm1 As String = ""
      Dim Sy() As String = {}

      ChapterFileContent.Clear()
      ' One trailing entry of ParamNames is removed for each line of the fixed-parameter chapter.
      ' This keeps the main loop, which runs to ParamNames.Count, within the optimised rows.
      ChapterFileContent = getChapter(OutputFile, "Fixed parameter values:", 2, "")

      ' The test matches a whole line that equals "Methods:MCMC", not a substring. Once MCMC is
      ' set, the table uses the two-column layout.
      If OutputFile.Contains("Methods:MCMC") Then
         MCMC = True
         tsmiMCMCGraphs.Visible = True
      End If

      If Not ChapterFileContent.Count = 0 Then
            For Num2 As Integer = 0 To ChapterFileContent.Count - 1
               ParamNames.RemoveAt(ParamNames.Count - 1)
               Replace(ChapterFileContent(Num2), vbTab, "")
            Next
      End If

      Try
         ChapterFileContent.Clear()
         ' Filter keeps every line that contains "[1]". The first match is dropped, the rest are
         ' joined with "[1]" removed, and the result becomes the equations text.
         ChapterFileContent.AddRange(Filter(OutputFile, "[1]"))
         ChapterFileContent.RemoveAt(0)
            rtfEquations.Text = Replace(Join(ChapterFileContent.ToArray, vbCrLf), "[1]", "")
            ChapterFileContent.Clear()
      Catch ex As Exception
         ' Any failure here, such as no "[1]" line making RemoveAt(0) throw, shows the message and
         ' then End terminates the whole application.
         MsgBox(ex.Message, MsgBoxStyle.Critical)
         End
      End Try


      With DetailedOut
         .Add("# ---------------------------------")
         .Add("# Parameter estimation")
         .Add("# ---------------------------------")
         .Add("")
      End With

      ChapterFileContent = getChapter(OutputFile, "Residual standard error:", 0, "")
      ' The first line is split on runs of spaces, so token 5 is the sixth word. For "Residual
      ' standard error: 2.5 on 12 degrees of freedom", Sy(5) is "12".
      Sy = ChapterFileContent.First.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)

      ' "Degrees of Freedom " is 19 characters. The label is padded to the first row label's width
      ' minus two only when that width is larger, so the colon lines up with wider labels.
      If (ParamNames(0).Length - 2) > "Degrees of Freedom ".Length Then
            DetailedOut.Add(" Degrees of Freedom ".PadRight(ParamNames(0).Length - 2) & ": " & Sy(5))
      Else
            DetailedOut.Add(" Degrees of Freedom " & Sy(5))
      End If

      ChapterFileContent = getChapter(OutputFile, "Optimised parameters:", 2, "")
      For Each Line As String In ChapterFileContent
            If Line.StartsWith("---") Then
               Exit For
            ElseIf Line.StartsWith("f") And Line.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)(1).StartsWith("1.0") And ((Filter(Line.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries), "NA").Length = 4) Or (Filter(Line.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries), "NA").Length = 3)) Then
               parm1 = Line.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries).First
               parm1 = Replace(parm1, "f_", "")
               parm1 = Replace(parm1, "_to_", " -> ")
               paramwocorr.Add(parm1)
            End If
      Next

      If MCMC Then
            DetailedOut.Add(" Parameter".PadRight(MaxLen + 2) & "      Estimate     Std. Err")
      Else : DetailedOut.Add(" Parameter".PadRight(MaxLen + 2) & "      Estimate     Lower 95% CI     Upper 95% CI     Std. Err        Prob > t")
      End If
      ' The standard table starts as a copy of the header rows. This keeps its indices aligned
      ' with DetailedOut for the lookup that runs after the formation-fraction chapter is read.
      ChapterFileContent2.AddRange(DetailedOut)

      ' Row i of the optimised chapter is assumed to belong to ParamNames(i); a shorter chapter
      ' throws an index error.
      For i = 0 To ParamNames.Count - 1
            ChapterFileContent(i) = Replace(ChapterFileContent(i), vbTab, "")
            ' Joining "< " turns a value such as "< 2e-16" into a single token, so the column
            ' positions below stay fixed.
            ChapterFileContent(i) = Replace(ChapterFileContent(i), "< ", "<")
            CurrentLine = ParamNames(i)
            CurrentLine2 = CurrentLine
            ' After stars are removed, the tokens are read as 0 name, 1 estimate, 2 std. error, 3
            ' lower CI, 4 upper CI, 5 probability. Each value is right-aligned to the width of its
            ' header text.
            Sy = Replace(ChapterFileContent(i), "*", "").Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            If MCMC Then
               CurrentLine = CurrentLine & Sy(1).PadLeft("     Estimate".Length)

               If ChapterFileContent(i).Contains(" NA ") Then
                  CurrentLine = CurrentLine & "+Inf".PadLeft("     Std. Err".Length)
               Else : CurrentLine = CurrentLine & Sy(2).PadLeft("     Std. Err".Length)
               End If
               CurrentLine2 = CurrentLine
            Else
               ' A " NA " anywhere in the row is treated as a non-invertible Hessian. The detailed
               ' row gets starred infinite bounds and 0.5 for the probability, matching the
               ' footnote.
               If ChapterFileContent(i).Contains(" NA ") Then
                  hasNonInvertableHessian = True
                  ' Names starting with "k" get blank confidence columns in the standard table but
                  ' keep the probability column. Other names in the standard table never get a
                  ' probability column.
                  If Sy(0).StartsWith("k") Then
                     CurrentLine2 = CurrentLine2 & Sy(1).PadLeft("     Estimate".Length)
                     CurrentLine2 = CurrentLine2 & " ".PadLeft("     Lower 95% CI".Length)
                     CurrentLine2 = CurrentLine2 & " ".PadLeft("     Upper 95% CI".Length)
                     CurrentLine2 = CurrentLine2 & "+Inf".PadLeft("     Std. Err".Length)
                     CurrentLine2 = CurrentLine2 & "0.5".PadLeft("        Prob > t".Length)

                     CurrentLine = CurrentLine & Sy(1).PadLeft("     Estimate".Length)
                     CurrentLine = CurrentLine & "-Inf*".PadLeft("     Lower 95% CI".Length)
                     CurrentLine = CurrentLine & "+Inf*".PadLeft("     Upper 95% CI".Length)
                     CurrentLine = CurrentLine & "+Inf*".PadLeft("     Std. Err".Length)
                     CurrentLine = CurrentLine & "0.5*".PadLeft("        Prob > t".Length)
                  Else
                     ' For other names in an NA row, the standard table shows unstarred infinite
                     ' bounds and error and has no probability column.
                     CurrentLine2 = CurrentLine2 & Sy(1).PadLeft("     Estimate".Length)
                     CurrentLine2 = CurrentLine2 & "-Inf".PadLeft("     Lower 95% CI".Length)
                     CurrentLine2 = CurrentLine2 & "+Inf".PadLeft("     Upper 95% CI".Length)
                     CurrentLine2 = CurrentLine2 & "+Inf".PadLeft("     Std. Err".Length)

                     CurrentLine = CurrentLine & Sy(1).PadLeft("     Estimate".Length)
                     CurrentLine = CurrentLine & "-Inf*".PadLeft("     Lower 95% CI".Length)
                     CurrentLine = CurrentLine & "+Inf*".PadLeft("     Upper 95% CI".Length)
                     CurrentLine = CurrentLine & "+Inf*".PadLeft("     Std. Err".Length)
                     CurrentLine = CurrentLine & "0.5*".PadLeft("        Prob > t".Length)
                  End If
               Else
                  ' When there is no NA, only the standard table blanks the CI of "k" names; the
                  ' detailed table always shows tokens 3 and 4.
                  If Sy(0).StartsWith("k") Then
                     CurrentLine2 = CurrentLine2 & Sy(1).PadLeft("     Estimate".Length)
                     CurrentLine2 = CurrentLine2 & " ".PadLeft("     Lower 95% CI".Length)
                     CurrentLine2 = CurrentLine2 & " ".PadLeft("     Upper 95% CI".Length)
                     CurrentLine2 = CurrentLine2 & Sy(2).PadLeft("     Std. Err".Length)
                     CurrentLine2 = CurrentLine2 & Sy(5).PadLeft("        Prob > t".Length)

                     CurrentLine = CurrentLine & Sy(1).PadLeft("     Estimate".Length)
                     CurrentLine = CurrentLine & Sy(3).PadLeft("     Lower 95% CI".Length)
                     CurrentLine = CurrentLine & Sy(4).PadLeft("     Upper 95% CI".Length)
                     CurrentLine = CurrentLine & Sy(2).PadLeft("     Std. Err".Length)
                     CurrentLine = CurrentLine & Sy(5).PadLeft("        Prob > t".Length)
                  Else
                     CurrentLine2 = CurrentLine2 & Sy(1).PadLeft("     Estimate".Length)
                     CurrentLine2 = CurrentLine2 & Sy(3).PadLeft("     Lower 95% CI".Length)
                     CurrentLine2 = CurrentLine2 & Sy(4).PadLeft("     Upper 95% CI".Length)
                     CurrentLine2 = CurrentLine2 & Sy(2).PadLeft("     Std. Err".Length)

                     CurrentLine = CurrentLine & Sy(1).PadLeft("     Estimate".Length)
                     CurrentLine = CurrentLine & Sy(3).PadLeft("     Lower 95% CI".Length)
                     CurrentLine = CurrentLine & Sy(4).PadLeft("     Upper 95% CI".Length)
                     CurrentLine = CurrentLine & Sy(2).PadLeft("     Std. Err".Length)
                     CurrentLine = CurrentLine & Sy(5).PadLeft("        Prob > t".Length)
                  End If
               End If

            End If

            ' Rows for "_to_" names other than "k" names are rebuilt. The Estimate column becomes
            ' the 13-character placeholder, the width of "     Estimate", and the non-MCMC layout
            ' gets blank CI columns.
            If Sy(0).Contains("_to_") AndAlso Not Sy(0).StartsWith("k") Then
               CurrentLine = ParamNames(i)
               CurrentLine = CurrentLine & "XXXXXXXXXXXXX"

               If Not MCMC Then
                  CurrentLine = CurrentLine & " ".PadLeft("     Lower 95% CI".Length)
                  CurrentLine = CurrentLine & " ".PadLeft("     Upper 95% CI".Length)
               End If

               ' In an NA row the standard copy is taken before the error is added, so only the
               ' detailed row gets the "*" marker.
               If ChapterFileContent(i).Contains(" NA ") Then
                  CurrentLine2 = CurrentLine
                  CurrentLine = CurrentLine & "*".PadLeft("     Std. Err".Length)
               Else
                  CurrentLine = CurrentLine & Sy(2).PadLeft("     Std. Err".Length)
                  CurrentLine2 = CurrentLine
               End If
            End If

            DetailedOut.Add(CurrentLine)
            ChapterFileContent2.Add(CurrentLine2)
      Next

      If hasNonInvertableHessian Then
            DetailedOut.Add(" ")
            DetailedOut.Add(HessianText)
      End If

      If MCMC Then
            ' The t-test and rank columns of the summary grid are hidden when MCMC results are
            ' shown.
            dgvSummary.Columns(dgvT.Name).Visible = False
            dgvSummary.Columns(dgvRank.Name).Visible = False
      End If

      ChapterFileContent.Clear()
      ChapterFileContent = getChapter(OutputFile, "Estimated formation fractions:", 2, "")
      ChapterFileContent1.Clear()
      For Each line As String In ChapterFileContent
            ' Lines containing "_to_sink" or the text "0.00000" are dropped before either
            ' formation-fraction pass.
            If Not line.Contains("_to_sink") And Not line.Contains("0.00000") Then ChapterFileContent1.Add(line)
      Next
      ChapterFileContent.Clear()
      ChapterFileContent.AddRange(ChapterFileContent1)

      ' Lines containing "_sink" become new FF rows at the end of DetailedOut, showing their last
      ' token as the estimate.
      Sy = Filter(ChapterFileContent.ToArray, "_sink", True)
      For Each line As String In Sy
            line = Replace(line, "_to_", "->")
            CurrentLine = (" FF    " & Replace(Split(line, " ").First, "->", " -> ")).PadRight(ParamNames(0).Length - 2) & ": " & Split(line, " ").Last.PadLeft("     Estimate".Length)
            DetailedOut.Add(CurrentLine)
      Next
      Sy = Filter(ChapterFileContent.ToArray, "_sink", False)
      ' The For Each keeps the array it captured at the start, so reassigning Sy inside the loop
      ' does not change which lines are visited.
      For Each line As String In Sy
            line = Replace(line, "_to_", "->")
            parm1 = (" FF    " & Replace(Split(line, " ").First, "->", " -> ")).PadRight(ParamNames(0).Length - 2) & ": "

            For index = 0 To DetailedOut.Count - 1
               If DetailedOut(index).StartsWith(parm1) Then
                  ' Existing rows whose text starts with the FF prefix are rewritten, but only
                  ' when the line splits into more than two pieces on single spaces. Tokens 1 and
                  ' 2 each take a 13-wide column, with blank CI columns when not MCMC.
                  If Split(line, " ").Count > 2 Then
                     Sy = line.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)

                     If MCMC Then
                        DetailedOut(index) = Split(DetailedOut(index), ":").First & ": " & line.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)(1).PadLeft("     Estimate".Length) & line.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)(2).PadLeft("     Estimate".Length)
                     Else
                        DetailedOut(index) = Split(DetailedOut(index), ":").First & ": " & line.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)(1).PadLeft("     Estimate".Length) & " ".PadLeft("     Lower 95% CI".Length) & " ".PadLeft("     Upper 95% CI".Length) & line.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)(2).PadLeft("     Estimate".Length)
                     End If
                  End If
               End If
            Next
            ' DetailedOut is indexed with the standard table's indices. This works because both
            ' lists hold the same rows up to the standard table's length. The matching detailed
            ' row, with its placeholder filled and stars removed, replaces the standard row.
            For ChapterFileContent2Index = 0 To ChapterFileContent2.Count - 1
                  parm1 = (" FF    " & Replace(Split(line, " ").First, "->", " -> ")).PadRight(ParamNames(0).Length - 2) & ": "
                  If DetailedOut(ChapterFileContent2Index).StartsWith(parm1) Then
                     ChapterFileContent2(ChapterFileContent2Index) = Replace(DetailedOut(ChapterFileContent2Index), "XXXXXXXXXXXXX", Split(line, " ")(1).PadLeft("     Estimate".Length))
                     ChapterFileContent2(ChapterFileContent2Index) = Replace(ChapterFileContent2(ChapterFileContent2Index), "*", "")
                  End If
            Next
      Next

      DetailedOut.Add(" ")
      FixedParameters = getChapter(OutputFile, "Fixed parameter values:", 0, "")
      ChapterFileContent = getChapter(OutputFile, "Estimated formation fractions:", 2, "")
      ChapterFileContent1.Clear()

      For Each line As String In FixedParameters
            ' Fixed parameters that start with "f_" and end with "KinGUII" are listed as
            ' calculated formation fractions.
            If line.StartsWith("f_") AndAlso line.EndsWith("KinGUII") Then ChapterFileContent1.Add(line)
      Next

      If Not ChapterFileContent1.Count = 0 Then
            FixedParameters.Clear()
            FixedParameters.AddRange(ChapterFileContent1)
            CalculatedFF.Clear()
            CalculatedFF.Add(" Calculated")
            For Each line As String In FixedParameters
                  Sy = line.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                  parm1 = Sy.First
                  ' Substring(2) drops the "f_" prefix. For each name, the first estimated
                  ' formation-fraction line that starts with it supplies the value in token 1.
                  parm1 = parm1.Substring(2, parm1.Length - 2)

                  For Each line2 As String In ChapterFileContent
                        If line2.StartsWith(parm1) Then
                           parm1 = (" FF    " & Replace(parm1, "_to_", " -> ")).PadRight(ParamNames(0).Length - 2) & ": "
                           parm1 = parm1 & line2.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)(1).PadLeft("XXXXXXXXXXXXX".Length)
                           CalculatedFF.Add(parm1)
                           Exit For
                        End If
                  Next
            Next
            ' The calculated block, with its " Calculated" heading, goes into both tables between
            ' blank rows. Without such rows, the standard table only gets a trailing blank.
            ChapterFileContent2.Add(" ")
            ChapterFileContent2.AddRange(CalculatedFF)
            ChapterFileContent2.Add(" ")

            DetailedOut.AddRange(CalculatedFF)
            DetailedOut.Add(" ")
      Else
            ChapterFileContent2.Add(" ")
      End If

      ' A leading blank row is added before the standard table is appended to stdOut, which this
      ' method extends and never clears.
      ChapterFileContent2.Insert(0, " ")
      stdOut.AddRange(ChapterFileContent2)

      Return DetailedOut


   End Function

End Class
