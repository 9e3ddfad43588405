' Fills the DT50, rate-constant and rank cells of the summary grid and builds a text block with
' DT50, DT90 and kinetic model rows, one column for each line of the estimated disappearance times
' section. Each of those lines is split into tokens: name, DT50, DT90 and model. The name becomes
' the suffix for looking up the model's rate parameters, first among the fixed parameters and then
' among the optimised ones. Grid row i is written for disappearance line i, so the grid must
' already hold at least that many rows in the same order. The finished block is appended to the
' form-level stdOut list and also returned, and its kinetic row also overwrites stdOut(SFOLine).
Option Compare Text

Imports ZedGraph
Imports System.IO
Imports System.Math
Imports System.Linq.Enumerable
Imports System.Windows.Forms.TabControl
Partial Public Class frmKinGUIIResultViewer
   Inherits System.Windows.Forms.Form


   ''' <summary>
   ''' OutputFile is the result file as an array of lines. Besides it, the function reads the
   ''' form-level MaxLen, ParameterRow, stdOut and SFOLine, and it writes into dgvSummary while it
   ''' builds the text lines.
   ''' </summary>
   Private Function getDetailedOUT_DT50(OutputFile As String()) As List(Of String)

      Dim detOutStd As New List(Of String)

      Dim disappearanceTimes As New System.Collections.Generic.List(Of String)
      Dim optimisedParameters As New System.Collections.Generic.List(Of String)

      ' ResultRow holds the tokens of the current disappearance line, and ResultValues holds the
      ' tokens of the parameter line in use. Both are declared outside the loop, so ResultValues
      ' can still hold an earlier row's tokens when a catch block tests it.
      Dim ResultRow As String() = {}
      Dim ResultValues As String() = {}
      ' alpha and beta serve only the FOMC case, while DFOP_k1 and DFOP_k2 are shared by the DFOP
      ' and HS cases.
      Dim alpha As Double = 0
      Dim beta As Double = 0
      Dim DFOP_k1 As Double = 0
      Dim DFOP_k2 As Double = 0
      Dim tmpPhrase As String = ""
      ' Each pass of the loop adds one 12-character column to each of these three strings, so
      ' column n of all three text rows belongs to disappearance line n.
      Dim tmpDT50_str As String = ""
      Dim tmpDT90_Str As String = ""
      Dim tmpKinetic_Str As String = ""
      Dim DT50_Value As Double = 0.0
      Dim Fixed_k As Boolean = False
      Dim FixedParams As New List(Of String)


      detOutStd.Add("# ---------------------------------")
      detOutStd.Add("# DT50 and DT90 values")
      detOutStd.Add("# ---------------------------------")

      ' The header is indented by MaxLen + 3, the same width the row labels are padded to at the
      ' end, so the value columns line up under ParameterRow.
      detOutStd.Add("".PadLeft(MaxLen + 3) & ParameterRow)

      ' The three lists are read as lines of space-separated tokens, where token 0 is a parameter
      ' name and token 1 its value.
      FixedParams = getChapter(OutputFile, "Fixed parameter values:", 2, "")
      disappearanceTimes = getChapter(OutputFile, "Estimated disappearance times:", 2, "")
      optimisedParameters = getChapter(OutputFile, "Optimised parameters:", 2, "")

      Dim i As Integer = 0

      For i = 0 To disappearanceTimes.Count - 1    'Reads every line of the "Estimated disappearance times:" chapter and splits it in to a String array
         ' Token 0 is the name used as the parameter suffix, token 1 the DT50, token 2 the DT90
         ' and token 3 the model. A line with fewer than four tokens throws at ResultRow(3), and
         ' the outer catch then ends the program.
         ResultRow = disappearanceTimes(i).Split({" "c}, StringSplitOptions.RemoveEmptyEntries)

         Try  'Tries to set the values of the tables to the values from the result file, or to the mean values in case of replicates

            ' The model token is trimmed and upper-cased. Any other model matches no case, leaves
            ' the grid cells of this row untouched, and is labelled Kinetic? further down.
            Select Case Trim(ResultRow(3)).ToUpper

               Case "SFO"

                  Try   'Tries to print the mean value of the SFO k value, to print the value of the only SFO k value or to print that it's kinetic and doesn't exist in this case

                     ' Filter keeps every optimised line that contains k_ plus the name anywhere
                     ' in it, and only the first match is split. With no match, ResultValues stays
                     ' empty.
                     ResultValues = Filter(optimisedParameters.ToArray, "k_" & ResultRow(0), True)

                     If ResultValues.Count <> 0 Then ResultValues = First(ResultValues).Split({" "c}, StringSplitOptions.RemoveEmptyEntries)

                     Try

                        ' Fixed_k is reset for every row, so a fixed flag from an earlier row
                        ' cannot carry over.
                        Fixed_k = False

                        ' A fixed value wins over an optimised one. ResultValues is replaced by a
                        ' two-element array whose second item is the fixed value, and this array
                        ' later selects the "fixed to" case.
                        For Each EachLine As String In FixedParams
                           If EachLine.StartsWith("k_" & ResultRow(0)) Then
                              ResultValues = {"", ""}
                              ResultValues(1) = EachLine.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)(1)
                              Fixed_k = True                          'the constant is for later, when gmf gets ported to this program.
                              Exit For
                           End If
                        Next

                        ' For a finite DT50 the file's value is written first and then replaced by
                        ' ln 2 / k, so the grid shows the value recomputed from the rate constant.
                        ' For example, k = 0.0231 gives 0.693147 / 0.0231 ≈ 30.0064. If no k was
                        ' found, ResultValues(1) throws and the inner catch takes over.
                        If ResultRow(1) <> "Inf" Then
                           ' Double.Parse here and below uses the current culture, so the decimal
                           ' separator in the file must match it. A token such as NA makes it
                           ' throw into the inner catch.
                           DT50_Value = Math.Round(Double.Parse(ResultRow(1)), 4)
                           dgvSummary.Rows(i).Cells(dgvDT50.Name).Value = NumberFormat(DT50_Value, 4)

                           DT50_Value = Double.Parse(ResultValues(1))
                           DT50_Value = Log(2) / (DT50_Value)
                           If DT50_Value > 1000 Then
                              dgvSummary.Rows(i).Cells(dgvDT50.Name).Value = "> 1000"
                           Else
                              dgvSummary.Rows(i).Cells(dgvDT50.Name).Value = NumberFormat(DT50_Value, 4)
                           End If

                        Else
                           ' An Inf DT50 skips the parse entirely. So an SFO row with no k line at
                           ' all reaches the Select with an empty ResultValues and shows k :
                           ' undef.
                           dgvSummary.Rows(i).Cells(dgvDT50.Name).Value = "> 1000"
                        End If

                        ' The token count identifies the layout. Two means the fixed-value array
                        ' built above, and six puts the last token in the T column. Seven and
                        ' eight also fill the rank column with the last token, showing token 5, or
                        ' token 6 prefixed with <, as the T text.
                        Select Case ResultValues.Length
                           Case 0
                              dgvSummary.Rows(i).Cells(dgvT.Name).Value = "k : undef."

                              dgvSummary.Rows(i).Cells(dgvRank.Name).Value = " "
                           Case 2
                              dgvSummary.Rows(i).Cells(dgvT.Name).Value = "k : fixed to " & ResultValues(1)

                              dgvSummary.Rows(i).Cells(dgvRank.Name).Value = " "
                           Case 6
                              dgvSummary.Rows(i).Cells(dgvT.Name).Value = "k : " & Last(ResultValues)

                              dgvSummary.Rows(i).Cells(dgvRank.Name).Value = " "
                           Case 8
                              dgvSummary.Rows(i).Cells(dgvT.Name).Value = "k : <" & ResultValues(6)

                              dgvSummary.Rows(i).Cells(dgvRank.Name).Value = Last(ResultValues)
                           Case 7
                              dgvSummary.Rows(i).Cells(dgvT.Name).Value = "k : " & ResultValues(5)

                              dgvSummary.Rows(i).Cells(dgvRank.Name).Value = Last(ResultValues)
                        End Select

                     Catch ex As Exception

                        ' This is reached when a DT50 or k is missing or does not parse. The Inf
                        ' and NA tokens are rewritten in place so the text report below shows them
                        ' as > 1000 and NA*, and the grid cells keep whatever they already held.
                        If ResultRow(1) = "Inf" Then ResultRow(1) = "> 1000"
                        If ResultRow(2) = "Inf" Then ResultRow(2) = "> 1000"
                        If ResultRow(1) = "NA" Then ResultRow(1) = "NA*"
                        If ResultRow(2) = "NA" Then ResultRow(2) = "NA*"

                     End Try

                  Catch ex As Exception
                     ' End terminates the whole application after the message. It runs only when
                     ' ResultValues holds tokens, and these may come from this row or be left over
                     ' from an earlier one.
                     If ResultValues.Count <> 0 Then
                        MsgBox(ex.Message, MsgBoxStyle.Critical)
                        End
                     End If
                  End Try

               Case "DFOP"

                  ' tmpPhrase records which rate constant was found fixed. When both are fixed,
                  ' the k2 loop leaves it at "k2 : ".
                  tmpPhrase = ""

                  Try 'Tries to print the mean value of the DFOP k values, to try to print the values of the only DFOP k value

                     Try

                        Fixed_k = False

                        For Each EachLine As String In FixedParams
                           If EachLine.StartsWith("k1_" & ResultRow(0)) Then
                              ResultValues = {"", ""}
                              ResultValues(1) = EachLine.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)(1)
                              Fixed_k = True                          'the constant is for later, when gmf gets ported to this program.
                              tmpPhrase = "k1 : "
                              Exit For
                           End If
                        Next

                        ' First throws when no optimised line matches, which sends the row to the
                        ' inner catch.
                        If Fixed_k = False Then
                           ResultValues = Filter(optimisedParameters.ToArray, "k1_" & ResultRow(0), True)
                           ResultValues = First(ResultValues).Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
                        End If

                        DFOP_k1 = Double.Parse(ResultValues(1))

                        Fixed_k = False

                        For Each EachLine As String In FixedParams
                           If EachLine.StartsWith("k2_" & ResultRow(0)) Then
                              ResultValues = {"", ""}
                              ResultValues(1) = EachLine.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)(1)
                              Fixed_k = True                          'the constant is for later, when gmf gets ported to this program.
                              tmpPhrase = "k2 : "
                              Exit For
                           End If
                        Next


                        If Fixed_k = False Then
                           ResultValues = Filter(optimisedParameters.ToArray, "k2_" & ResultRow(0), True)
                           ResultValues = First(ResultValues).Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
                        End If

                        DFOP_k2 = Double.Parse(ResultValues(1))

                        ' The DT50 comes from the smaller of the two rate constants. For example,
                        ' k1 = 0.1 and k2 = 0.01 give ln 2 / 0.01 ≈ 69.3147. A result over 1000
                        ' shows as > 1000, and that includes a zero rate, whose division gives
                        ' positive infinity.
                        DT50_Value = Log(2) / (Math.Min(DFOP_k1, DFOP_k2))

                        If DT50_Value > 1000 Then
                           dgvSummary.Rows(i).Cells(dgvDT50.Name).Value = "> 1000"
                        Else
                           dgvSummary.Rows(i).Cells(dgvDT50.Name).Value = NumberFormat(DT50_Value, 4)
                        End If

                        ' The T column then describes that same smaller constant, and on a tie k2
                        ' is chosen. A fixed constant is shown as "value, fixed" through the
                        ' two-element case; otherwise its optimised line is looked up again.
                        If DFOP_k1 < DFOP_k2 Then
                           If tmpPhrase = "k1 : " Then
                              ResultValues = {"", DFOP_k1 & ", fixed"}
                           Else
                              ResultValues = Filter(optimisedParameters.ToArray, "k1_" & ResultRow(0), True)
                              ResultValues = First(ResultValues).Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
                           End If

                           tmpPhrase = "k1 : "

                        Else
                           If tmpPhrase = "k2 : " Then
                              ResultValues = {"", DFOP_k2 & ", fixed"}
                           Else
                              ResultValues = Filter(optimisedParameters.ToArray, "k2_" & ResultRow(0), True)
                              ResultValues = First(ResultValues).Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
                           End If

                           tmpPhrase = "k2 : "

                        End If

                        ' These are the same token-count layouts as for SFO. There is no case 0
                        ' here, because a missing constant has already thrown at First.
                        Select Case ResultValues.Length
                           Case 2

                              dgvSummary.Rows(i).Cells(dgvT.Name).Value = tmpPhrase & Last(ResultValues)

                              dgvSummary.Rows(i).Cells(dgvRank.Name).Value = " "
                           Case 6
                              dgvSummary.Rows(i).Cells(dgvT.Name).Value = tmpPhrase & Last(ResultValues)

                              dgvSummary.Rows(i).Cells(dgvRank.Name).Value = " "
                           Case 8
                              dgvSummary.Rows(i).Cells(dgvT.Name).Value = tmpPhrase & "<" & ResultValues(6)

                              dgvSummary.Rows(i).Cells(dgvRank.Name).Value = Last(ResultValues)
                           Case 7
                              dgvSummary.Rows(i).Cells(dgvT.Name).Value = tmpPhrase & ResultValues(5)

                              dgvSummary.Rows(i).Cells(dgvRank.Name).Value = Last(ResultValues)

                        End Select

                     Catch ex As Exception

                        If ResultRow(1) = "Inf" Then ResultRow(1) = "> 1000"

                        If ResultRow(2) = "Inf" Then ResultRow(2) = "> 1000"

                        If ResultRow(1) = "NA" Then ResultRow(1) = "NA*"

                        If ResultRow(2) = "NA" Then ResultRow(2) = "NA*"

                     End Try

                  Catch ex As Exception

                     If ResultValues.Count <> 0 Then

                        MsgBox(ex.Message, MsgBoxStyle.Critical)
                        End

                     End If

                  End Try

               ' HS is handled exactly like DFOP. k1 and k2 are looked up with the same prefixes,
               ' and both the DT50 and the T column use the smaller of the two.
               Case "HS"

                  tmpPhrase = ""

                  Try 'Tries to print the mean value of the parameter of the HS plots, to print the parameters of the replicates or the only parameter

                     Try

                        Fixed_k = False

                        For Each EachLine As String In FixedParams
                           If EachLine.StartsWith("k1_" & ResultRow(0)) Then
                              ResultValues = {"", ""}
                              ResultValues(1) = EachLine.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)(1)
                              Fixed_k = True                          'the constant is for later, when gmf gets ported to this program.
                              tmpPhrase = "k1 : "
                              Exit For
                           End If
                        Next

                        If Fixed_k = False Then
                           ResultValues = Filter(optimisedParameters.ToArray, "k1_" & ResultRow(0), True)
                           ResultValues = First(ResultValues).Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
                        End If

                        DFOP_k1 = Double.Parse(ResultValues(1))

                        Fixed_k = False

                        For Each EachLine As String In FixedParams
                           If EachLine.StartsWith("k2_" & ResultRow(0)) Then
                              ResultValues = {"", ""}
                              ResultValues(1) = EachLine.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)(1)
                              Fixed_k = True                          'the constant is for later, when gmf gets ported to this program.
                              tmpPhrase = "k2 : "
                              Exit For
                           End If
                        Next


                        If Fixed_k = False Then
                           ResultValues = Filter(optimisedParameters.ToArray, "k2_" & ResultRow(0), True)
                           ResultValues = First(ResultValues).Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
                        End If

                        DFOP_k2 = Double.Parse(ResultValues(1))

                        DT50_Value = Log(2) / (Math.Min(DFOP_k1, DFOP_k2))

                        If DT50_Value > 1000 Then
                           dgvSummary.Rows(i).Cells(dgvDT50.Name).Value = "> 1000"
                        Else
                           dgvSummary.Rows(i).Cells(dgvDT50.Name).Value = NumberFormat(DT50_Value, 4)
                        End If

                        ' As in DFOP, equal constants select k2 for the T and rank columns.
                        If DFOP_k1 < DFOP_k2 Then
                           If tmpPhrase = "k1 : " Then
                              ResultValues = {"", DFOP_k1 & ", fixed"}
                           Else
                              ResultValues = Filter(optimisedParameters.ToArray, "k1_" & ResultRow(0), True)
                              ResultValues = First(ResultValues).Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
                           End If

                           tmpPhrase = "k1 : "

                        Else
                           If tmpPhrase = "k2 : " Then
                              ResultValues = {"", DFOP_k2 & ", fixed"}
                           Else
                              ResultValues = Filter(optimisedParameters.ToArray, "k2_" & ResultRow(0), True)
                              ResultValues = First(ResultValues).Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
                           End If

                           tmpPhrase = "k2 : "

                        End If

                        Select Case ResultValues.Length

                           Case 2

                              dgvSummary.Rows(i).Cells(dgvT.Name).Value = tmpPhrase & Last(ResultValues)

                              dgvSummary.Rows(i).Cells(dgvRank.Name).Value = " "
                           Case 6
                              dgvSummary.Rows(i).Cells(dgvT.Name).Value = tmpPhrase & Last(ResultValues)

                              dgvSummary.Rows(i).Cells(dgvRank.Name).Value = " "
                           Case 8
                              dgvSummary.Rows(i).Cells(dgvT.Name).Value = tmpPhrase & "<" & ResultValues(6)

                              dgvSummary.Rows(i).Cells(dgvRank.Name).Value = Last(ResultValues)
                           Case 7
                              dgvSummary.Rows(i).Cells(dgvT.Name).Value = tmpPhrase & ResultValues(5)

                              dgvSummary.Rows(i).Cells(dgvRank.Name).Value = Last(ResultValues)

                        End Select

                     Catch ex As Exception

                        If ResultRow(1) = "Inf" Then ResultRow(1) = "> 1000"

                        If ResultRow(2) = "Inf" Then ResultRow(2) = "> 1000"

                        If ResultRow(1) = "NA" Then ResultRow(1) = "NA*"

                        If ResultRow(2) = "NA" Then ResultRow(2) = "NA*"

                     End Try

                  Catch ex As Exception

                     If ResultValues.Count <> 0 Then

                        MsgBox(ex.Message, MsgBoxStyle.Critical)
                        End

                     End If

                  End Try

               Case "FOMC"

                  Dim FomcLine As String = ""

                  tmpPhrase = ""

                  Try 'Similar to the DFOP

                     ' ResultValues is reused here for the tokens of the disappearance line
                     ' itself, so ResultValues(0) is the same name as ResultRow(0).
                     FomcLine = disappearanceTimes(i)
                     ResultValues = FomcLine.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)

                     Try

                        Fixed_k = False
                        ' A fixed alpha puts "alpha : fixed to" in front of the DT50 cell text. A
                        ' fixed beta replaces that phrase, so when both are fixed only beta is
                        ' named.
                        For Each EachLine As String In FixedParams
                           If EachLine.StartsWith("alpha_" & ResultValues(0)) Then
                              alpha = Double.Parse(EachLine.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)(1))
                              Fixed_k = True
                              tmpPhrase = "alpha : fixed to " & alpha & " "
                              Exit For
                           End If
                        Next
                        If Fixed_k = False Then
                           FomcLine = First(Filter(optimisedParameters.ToArray, "alpha_" & First(ResultValues), True))
                           alpha = Double.Parse(FomcLine.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)(1))
                        End If

                        Fixed_k = False
                        For Each EachLine As String In FixedParams
                           If EachLine.StartsWith("beta_" & ResultValues(0)) Then
                              beta = Double.Parse(EachLine.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)(1))
                              Fixed_k = True
                              Exit For
                           End If
                        Next

                        If Fixed_k = False Then
                           FomcLine = First(Filter(optimisedParameters.ToArray, "beta_" & First(ResultValues), True))
                           beta = Double.Parse(FomcLine.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)(1))
                        Else
                           tmpPhrase = "beta : fixed to " & beta & " "
                        End If

                        ' As a worked example, alpha = 1 and beta = 10 give 10 × (10^1 − 1) = 90,
                        ' and then 90 × ln 2 / ln 10 ≈ 27.0927. Rounding happens twice, first to 3
                        ' decimals and then to 4.
                        DT50_Value = Math.Round(beta * ((10.0 ^ (1.0 / alpha) - 1)), 3)
                        DT50_Value = Math.Round(DT50_Value * Log(2) / Log(10), 4)

                        ' For FOMC only the DT50 cell is written; the T and rank cells keep
                        ' whatever they held before.
                        If DT50_Value > 1000 Then
                           dgvSummary.Rows(i).Cells(dgvDT50.Name).Value = tmpPhrase & " > 1000"
                        Else
                           dgvSummary.Rows(i).Cells(dgvDT50.Name).Value = tmpPhrase & NumberFormat(DT50_Value, 4)
                        End If

                     Catch ex As Exception

                        ' As in the other models, a parse or lookup failure only rewrites the Inf
                        ' and NA tokens for the text report.
                        If ResultRow(1) = "Inf" Then ResultRow(1) = "> 1000"

                        If ResultRow(2) = "Inf" Then ResultRow(2) = "> 1000"

                        If ResultRow(1) = "NA" Then ResultRow(1) = "NA*"

                        If ResultRow(2) = "NA" Then ResultRow(2) = "NA*"


                     End Try

                  Catch ex As Exception

                     If ResultValues.Count <> 0 Then

                        MsgBox(ex.Message, MsgBoxStyle.Critical)
                        End

                     End If

                  End Try

            End Select


            ' The text report always uses the DT50 from the file, not the value worked out for the
            ' grid. Each value is padded to 12 characters. An NA that the catches above did not
            ' rewrite, because the rate constants parsed, is shown as NA* too.
            If ResultRow(1) = "NA" Then ResultRow(1) = "NA*"
            ' > 1000 and NA* can come only from the rewrites in the catches, so they are copied as
            ' they are.
            If (ResultRow(1) = "> 1000" OrElse ResultRow(1) = "NA*") Then
               tmpDT50_str &= ResultRow(1).PadLeft(Len("123456789012"))
            Else

               If ResultRow(1) = "Inf" Then
                  tmpDT50_str &= "> 1000".PadLeft(Len("123456789012"))

               Else
                  Try
                     ' A finite value keeps the file's own text rather than the rounded number,
                     ' and the rounded value is used only for the > 1000 test. A token that still
                     ' will not parse here shows a message and ends the program.
                     DT50_Value = Math.Round(Double.Parse(ResultRow(1)), 4)
                     If DT50_Value > 1000 Then
                        tmpDT50_str &= "> 1000".PadLeft(Len("123456789012"))

                     Else
                        tmpDT50_str &= ResultRow(1).PadLeft(Len("123456789012"))

                     End If

                  Catch ex As Exception

                     MsgBox(ex.Message, MsgBoxStyle.Critical)
                     End

                  End Try
               End If

            End If


            ' The upper-cased model is appended to whatever the compartment cell already holds, so
            ' running this again on the same grid appends it a second time. A cell with no value
            ' throws at ToString and ends the program.
            dgvSummary.Rows(i).Cells(dgvCompartment.Name).Value = dgvSummary.Rows(i).Cells(dgvCompartment.Name).Value.ToString & " " & Trim(ResultRow(3)).ToUpper

         Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical)
            End

         End Try

         Try                 'Makes the same thing as above, but for the DT90 values

            ' DT50_Value is reused for the DT90. A DT90 that will not parse, such as NA, lands in
            ' the catch, which rewrites it and still appends one padded column, so the columns of
            ' the DT90 row stay aligned with those of the DT50 row.
            DT50_Value = Math.Round(Double.Parse(ResultRow(2)), 4)
            If DT50_Value > 1000 Then

               tmpDT90_Str &= "> 1000".PadLeft(Len("123456789012"))
            Else

               tmpDT90_Str &= ResultRow(2).PadLeft(Len("123456789012"))
            End If

         Catch ex As Exception

            If ResultRow(1) = "Inf" Then ResultRow(1) = "> 1000"

            If ResultRow(2) = "Inf" Then ResultRow(2) = "> 1000"

            If ResultRow(1) = "NA" Then ResultRow(1) = "NA*"

            If ResultRow(2) = "NA" Then ResultRow(2) = "NA*"

            tmpDT90_Str &= ResultRow(2).PadLeft(Len("123456789012"))

         End Try


         ' A model outside the four handled ones is relabelled Kinetic? only for the text row;
         ' Option Compare Text would make these tests case-insensitive even without the
         ' upper-casing.
         If Trim(ResultRow(3)).ToUpper <> "SFO" AndAlso
            Trim(ResultRow(3)).ToUpper <> "DFOP" AndAlso
            Trim(ResultRow(3)).ToUpper <> "HS" AndAlso
            Trim(ResultRow(3)).ToUpper <> "FOMC" Then

            ResultRow(3) = "Kinetic?"
         End If

         ' Known models keep the token's original spelling in this row, while the compartment cell
         ' received the upper-cased form.
         tmpKinetic_Str &= ResultRow(3).PadLeft(Len("123456789012"))


      Next

      ' The labels are right-aligned into MaxLen + 3 characters, so they share the indent of the
      ' header row.
      detOutStd.Add("DT50 : ".PadLeft(MaxLen + 3) & tmpDT50_str)
      detOutStd.Add("DT90 : ".PadLeft(MaxLen + 3) & tmpDT90_Str)
      detOutStd.Add("Kinetic model : ".PadLeft(MaxLen + 3) & tmpKinetic_Str)

      ' The kinetic row also replaces the line at SFOLine in stdOut, which must already be a valid
      ' index of that list or the assignment throws.
      stdOut(SFOLine) = "Kinetic model : ".PadLeft(MaxLen + 3) & tmpKinetic_Str

      detOutStd.Add("")
      ' The block is appended to stdOut here as well as returned, so a caller that adds the result
      ' to stdOut again would list it twice.
      stdOut.AddRange(detOutStd)


      Return detOutStd

   End Function

End Class
