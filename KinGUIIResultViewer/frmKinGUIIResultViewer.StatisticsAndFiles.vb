' Turns the lines of a text output file into formatted report blocks, and opens result files in
' viewer windows. getChapter is the common section reader: both getDetailedOUT_ functions use it
' to find a section by its heading, then rebuild it as fixed-width columns and return the lines.
' getDetailedOUT_AddStat also writes R-square values into dgvSummary and overwrites the shared
' MaxLen. getDetailedOUT_MeasVSPred also appends its result to stdOut. The menu click fills RFiles
' and then calls startshow, which shows each file in this form or in a new viewer, and opens
' frmOverview when there is more than one file.
Option Compare Text

Imports System.Text


Partial Public Class frmKinGUIIResultViewer
    Inherits System.Windows.Forms.Form

#Region "Global Variables"
#End Region

#Region "Functions needed by other routines"

    ''' <summary>
    ''' Builds the "Additional Statistics" block: an EF row and an R-square row with one 12-wide
    ''' column per statistics entry plus a final "All" column, followed by the parameter correlation
    ''' matrix with an optional footnote.
    ''' </summary>
    Private Function getDetailedOUT_AddStat(ByVal OutputFile() As String) As List(Of String)
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        ' experimental: designed for stand-alone reading of output data
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        Dim headings As New List(Of String)

        Dim tmp As String = ""
        Dim EF As String = ""
        Dim Rsq As String = ""

        Dim Correlation As New List(Of String)
        Dim Parameters As New List(Of String)
        Dim fields() As String = {}
        Dim lineFormatted As String = ""
        Dim errFlag As Boolean = False
        Dim errorStr As String = "*Hessian not invertible"


        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        ' Get Additional Statistics
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        With headings
            .Add("# ---------------------------------")
            .Add("# Additional Statistics")
            .Add("# ---------------------------------")
            .Add("# Correlation and R-square of predicted vs. measured data")
            ' The left margin uses MaxLen as it stands before it is recomputed further down.
            .Add("".PadLeft(MaxLen + 3) + ParameterRow + "All".PadLeft(("123456789012").Length))
        End With

        'get Additional Statistics


        Parameters.Clear()
        ' Offset 2 skips the heading and the next line. The first returned line is the overall
        ' row; the later lines are per-entry rows.
        Correlation = getChapter(OutputFile, "Additional Statistics:", 2)

        'get diagonal summary
        For ii = 1 To Correlation.Count - 1
            ' Per-entry rows carry EF in token 3 and R-square in token 4. Row ii goes to summary
            ' grid row ii-1, so the grid needs at least Correlation.Count-1 rows.
            fields = Correlation(ii).Split(New Char() {" "}, StringSplitOptions.RemoveEmptyEntries)  ' Using StringSplitOptions.RemoveEmptyEntries for Compartment 1
            EF += fields(3).PadLeft(("123456789012").Length)
            Rsq += fields(4).PadLeft(("123456789012").Length)

            Me.dgvSummary.Rows(ii - 1).Cells(dgvr2.Name).Value = Trim(fields(4))
        Next

        'get the last row of the data
        fields = Correlation.First.Split(New Char() {" "}, StringSplitOptions.RemoveEmptyEntries)  ' Using StringSplitOptions.RemoveEmptyEntries for Compartment 1
        ' The overall row is read with indices shifted by one (4 and 5 instead of 3 and 4). It is
        ' appended last, so it lands under the "All" heading.
        EF += fields(4).PadLeft(("123456789012").Length)
        Rsq += fields(5).PadLeft(("123456789012").Length)

        headings.Add(" EF : ".PadLeft(MaxLen + 3) + EF)
        headings.Add(" R-square : ".PadLeft(MaxLen + 3) + Rsq)

        headings.Add("")


        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        ' Get Parameter Correlation
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        headings.Add("# Correlation matrix of parameters")

        Correlation = getChapter(OutputFile, "Parameter correlation:", 2)

        For ii = 0 To Correlation.Count - 1
            ' Contains is case-sensitive, but Replace here ignores case. A matched " NA" becomes
            ' "NA*", which keeps its width while marking the cell; the footnote follows the
            ' matrix.
            If Correlation(ii).Contains("NA") = True Then
                errFlag = True
                Correlation(ii) = Replace(Correlation(ii), " NA", "NA*", , , CompareMethod.Text)
            End If
        Next

        With headings
            ' MaxLen is rebuilt from the parameter names: Split/Join collapses the spaces, the
            ' longest name wins, and the minimum is 11. For example, names of 6 and 14 characters
            ' give MaxLen 14, and each column is then 15 wide (the Join space plus padding).
            MaxLen = 0
            For Each Line In ParamNames
                Line = Trim(Replace(Line, " : ", "", , , CompareMethod.Text))
                ' split each string by spaces and remove the spaces
                fields = Line.Split(New Char() {" "}, StringSplitOptions.RemoveEmptyEntries)
                Parameters.Add(Join(fields))
                If Parameters.Last.Length > MaxLen Then MaxLen = Parameters.Last.Length
            Next
            If MaxLen < 11 Then MaxLen = 11

            For ii = 0 To Parameters.Count - 1
                Parameters(ii) = Parameters(ii).PadLeft(MaxLen)
            Next

            lineFormatted = Join(Parameters.ToArray)
            ' The header indent is the length of the first raw parameter name plus one. Row labels
            ' are also the raw ParamNames, so the header lines up with the rows when those names
            ' share one width.
            .Add(" " + "".PadLeft(ParamNames.First.Length) + lineFormatted)

            For ii = 0 To ParamNames.Count - 1
                ' Correlation needs at least as many lines as ParamNames. Token 0 (the row label)
                ' is dropped, and each remaining value is right-aligned to MaxLen+1 so it sits
                ' under its header name.
                fields = Correlation(ii).Split(New Char() {" "}, StringSplitOptions.RemoveEmptyEntries)
                tmp = ""
                For j = 1 To fields.Length - 1
                    tmp += fields(j).PadLeft(MaxLen + 1)
                Next
                .Add(ParamNames.Item(ii) + tmp)
            Next


        End With

        If errFlag = True Then
            headings.Add("")
            headings.Add(errorStr)
        End If
        headings.Add("")

        Return headings

    End Function

    ''' <summary>
    ''' Builds the "Measured vs. predicted" block. When the statistics block holds more than two
    ''' lines, the Data section is copied as is. Otherwise each compartment's observed, predicted
    ''' and residual columns are cut out by header position and placed side by side, one time per
    ''' row.
    ''' </summary>
    Private Function getDetailedOUT_MeasVSPred(ByVal OutputFile() As String) As List(Of String)
        Dim tmpAr() As String = {}
        Dim ChapList As New List(Of String)
        Dim ChapList2 As New List(Of String)
        Dim data As New List(Of String)
        Dim statistics As New List(Of String)
        Dim arr() As String = {}
        Dim dataLine As String = ""
        Dim tmp As String = ""
        Dim col1 As String = ""

        Dim headings As New List(Of String)

        Dim time As Integer = 0
        Dim var As Integer = 0
        Dim obs As Integer = 0
        Dim pred As Integer = 0
        Dim res As Integer = 0
        Dim jj As Integer = 0


        With headings
            .Add("# ---------------------------------")
            .Add("# Measured vs. predicted values")
            .Add("# ---------------------------------")
        End With

        ' Offset 1 keeps the column header line as data.First; all column positions below come
        ' from it.
        data = getChapter(OutputFile, "Data:", 1)

        dataLine = data.First

        statistics = getChapter(OutputFile, "Additional Statistics:", 3)
        ' Offset 3 starts one line further than getDetailedOUT_AddStat does, so the overall row is
        ' skipped.
        If statistics.Count > 2 Then
            headings.AddRange(data)
            stdOut.AddRange(headings)
            Return headings
        Else
            statistics.Clear()
        End If

        ' get the locations of the columns
        time = InStr(dataLine, "time", CompareMethod.Text) + "time".Length - 1
        var = InStr(dataLine, "variable", CompareMethod.Text) + "variable".Length
        obs = InStr(dataLine, "observed", CompareMethod.Text) + "observed".Length
        pred = InStr(dataLine, "predicted", CompareMethod.Text) + "predicted".Length
        res = InStr(dataLine, "residual", CompareMethod.Text) + "residual".Length

        ' ChapList(0) holds the compartment titles, ChapList(1) the column header, and ChapList(2)
        ' onward one row per time.
        ChapList.Add("".PadLeft(time))

        col1 = ""
        ' get compartment names
        col1 = data.First.Substring(0, time)

        ChapList.Add(col1)

        arr = data(1).Split(New Char() {" "}, StringSplitOptions.RemoveEmptyEntries)

        ' arr(1), the second token of the first data row, names the first compartment. Its rows,
        ' minus the header line, supply the times for the initial rows.
        tmpAr = Filter(data.ToArray, " " + arr(1) + " ", True)
        tmpAr = Filter(tmpAr, "predicted", False, CompareMethod.Text)


        For Each line In tmpAr
            ChapList.Add(line.Substring(0, time))
        Next

        tmpAr = getChapter(OutputFile, "Data:", 2).ToArray


        ' Each pass peels off one compartment: every row whose second token matches that of the
        ' first remaining row goes to ChapList2, and the rest wait for the next pass. Compartments
        ' therefore appear in order of first occurrence.
        Do Until tmpAr.Count = 0
            arr = tmpAr.First.Split(New Char() {" "}, StringSplitOptions.RemoveEmptyEntries)
            ChapList2.Clear()
            statistics.Clear()
            For Each x In tmpAr
                If x.Split(New Char() {" "}, StringSplitOptions.RemoveEmptyEntries)(1) = arr(1) Then
                    ChapList2.Add(x)
                Else
                    statistics.Add(x)
                End If
            Next

            tmpAr = statistics.ToArray


            ' do the data
            For jj = 0 To ChapList2.Count - 1

                ' Cutting by header positions needs the data rows to be column-aligned with the
                ' header. For residual, res-pred-1 stops at the end of the word: with "residual"
                ' at index 50, res is 59 and the cut ends at 58, which is the line length when the
                ' word ends the line.
                col1 = data.First.Substring(var, obs - var) ' observed
                col1 += data.First.Substring(obs, pred - obs) ' predicted
                col1 += data.First.Substring(pred, res - pred - 1) ' residuals +++ be carefull: to one less character

                If jj = 0 Then
                    ChapList(1) = ChapList(1) + " " + col1
                    ' The title is padded to the width of its column group so that later groups
                    ' stay aligned.
                    ChapList(0) = ChapList(0) + " " + ("Compartment " + arr(1)).PadRight(col1.Length)

                End If
                dataLine = ChapList2(jj).Substring(var, obs - var)
                dataLine += ChapList2(jj).Substring(obs, pred - obs)
                dataLine += ChapList2(jj).Substring(pred, res - pred - 1)

                ' Row jj of each compartment joins row jj of the first one. A compartment with
                ' more rows than the first gets new rows with its time and blank earlier columns.
                If jj + 2 = ChapList.Count Then ChapList.Add(ChapList2(jj).Substring(0, time).PadRight(ChapList(1).Length - col1.Length - 1))
                ChapList(jj + 2) = ChapList(jj + 2) + " " + dataLine


            Next

        Loop

        headings.AddRange(ChapList)
        stdOut.AddRange(headings)
        Return headings
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Function getChapter(ByVal TargetArray() As String, ByVal StartString As String, Optional ByVal Offset As Integer = 0, Optional ByVal EndString As String = "") As List(Of String)
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        ' experimental: designed for stand-alone reading of output data
        ' 
        'Get chapter of output file determined by the start and end string
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

        Dim Chapter As New List(Of String)  'result
        Dim HelpString As String = ""       'temporary string for storing a certain line of array
        Dim tmp As Integer = -1

        'Find start string in array
        For i = 0 To TargetArray.Length - 1
            HelpString = TargetArray(i)
            If HelpString.Contains(StartString) = True Then
                'change offset according to the position of start string
                tmp = i + Offset
                Exit For 'found first occurrence.
            End If
        Next
        If tmp = Offset Then
            Return Chapter
        ElseIf tmp = -1 Then
            Return Chapter
        End If

        'Loop through array until end is reached or until end string is found.
        For i = tmp To TargetArray.Length - 1
            HelpString = TargetArray(i)
            If EndString = "" Then
                If HelpString = "" Then
                    Exit For
                End If
            ElseIf HelpString.Contains(EndString) = True Then
                Exit For
            End If

            Chapter.Add(TargetArray(i))
        Next

        Return Chapter
    End Function

    ''' <summary>
    ''' Rounds a positive number for display by digit count. Values below 10^-Digits, zero and
    ''' negatives give "&lt;" plus that threshold (Digits 3 gives "&lt;0.001"). Values above
    ''' 10^Digits are rounded to an integer pattern of Digits zeros.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Shared Function NumberFormat(ByVal Number As Double, ByVal Digits As Integer) As String
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        ' digits are the total number of relevant digits!!!! (not decimal places)
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        Dim CtrlNumber As Double = 0
        Dim MaxSize As Double = Math.Pow(10, Digits)
        Dim deci As Integer = 0
        Dim tmpDec As Integer = 0
        Dim result As String = ""


        Dim tmp As New StringBuilder


        CtrlNumber = 1 / MaxSize

        If Number < CtrlNumber Or Number = 0 Then
            Return "<" + CStr(CtrlNumber)
        ElseIf Number > MaxSize Then
            Return Format(Math.Round(Number, Digits), tmp.Append("0"c, Digits).ToString)
        Else

            tmp = New StringBuilder("0")
            ' Get the number of decimal places by comparing Number with 1
            If Number > 1 Then
                tmpDec = Math.Floor(Math.Log10(Number))
                deci = Digits - tmpDec

                Select Case deci
                    Case 0
                        result = Math.Round(Number, 0).ToString
                    Case Is > 0
                        tmp.Append("."c)
                        result = tmp.Append("0"c, deci).ToString
                        result = Format(Math.Round(Number, deci), result)
                End Select
            Else
                ' Values from 10^-Digits up to 1 get Digits decimals: Digits 3 and 0.04567 give
                ' "0.046", and 1 itself gives "1.000".
                tmp.Append("."c)
                result = tmp.Append("0"c, Digits).ToString
                result = Format(Math.Round(Number, Digits), result)
            End If
            Return result
        End If
    End Function
#End Region

    ''' <summary>
    ''' frmStart's Button1_Click runs in every case, and then this form closes. When sec is True,
    ''' Close is also called before that.
    ''' </summary>
    Public Sub resetForm()

        If sec = True Then
            Me.Close()

        End If

        frmStart.Button1_Click(Me, Nothing)
        Me.Close()


    End Sub

    ''' <summary>
    ''' Only one load per viewer: RFiles is not emptied after a successful load, so a second load is
    ''' refused. Every selected file is queued and then shown by startshow.
    ''' </summary>
    Private Sub tsmiReadOutputFile_Click(sender As Object, e As EventArgs) Handles tsmiReadOutputFile.Click
        Dim dlg As New OpenFileDialog
        If RFiles.Count <> 0 Then
            MsgBox("Open another instance of the viewer!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        With dlg
            .Reset()
            .Multiselect = True
            .Filter = "R-Script files (*.r)|*.r|All files (*.*)|*.*"

            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                RFiles.AddRange(.FileNames)
                startshow()
            Else
                Exit Sub
            End If
        End With
    End Sub

    ''' <summary>
    ''' RFiles is reversed in place, so files are shown in reverse selection order. If showResults
    ''' returns False, RFiles is cleared and the loop stops, but windows already opened stay open.
    ''' </summary>
    Public Sub startshow()

        If RFiles.Count = 0 Then
            Exit Sub
        End If
        RFiles.Reverse()

        For Each Line In RFiles

            ' The first file goes into this form unless sec is True; every other file opens a new
            ' viewer created with sec True. The match is by value under Option Compare Text, so a
            ' later path equal to the first one, ignoring case, also goes to this form.
            If Line = RFiles.First And sec = False Then
                If showResults(Me, Line) = False Then
                    RFiles.Clear()
                    Exit Sub
                End If
            Else
                If showResults(New frmKinGUIIResultViewer(Nothing, True), Line) = False Then
                    RFiles.Clear()
                    Exit Sub
                End If
            End If
        Next

        If RFiles.Count = 1 Then
            Me.zedPlot.AxisChange()
            Me.zedResidues.AxisChange()
            Me.Refresh()
        Else
            ' With several files, the overview form gets this form's compound list as its
            ' compartment choices and starts on the first one. AxisChange recomputes the plot
            ' scales before each refresh.
            frmOverview.Show()

            For Each Line In Me.tscbxShowCompounds.Items
                frmOverview.tscmbCompartment.Items.Add(Line)
            Next
            frmOverview.tscmbCompartment.SelectedIndex = 0
            Me.zedPlot.AxisChange()
            Me.zedResidues.AxisChange()
            Me.Refresh()
            frmOverview.zedOverview.AxisChange()
            frmOverview.Refresh()
        End If
    End Sub


End Class
