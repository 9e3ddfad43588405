' Sets up the result viewer form and turns KinGUII text output into ZedGraph curves and a detailed
' text report. Both constructors call init, which binds the two panes to the plot controls and
' applies the saved titles. In the parameterless constructor, command-line files then trigger
' startshow. getPredictedAndResidualPoints must run before getCalcGraph, because it fills
' tscbxShowCompounds in the order compounds first appear, and getCalcGraph checks its header and
' indexes predicted lists against that order. Option Compare Text makes = and <> between strings
' here case-insensitive; String methods such as StartsWith are not affected.
Option Compare Text

Partial Public Class frmKinGUIIResultViewer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The New panes are replaced in init by zedPlot's and zedResidues' own panes, so curves added
    ''' before init go to panes that no control draws.
    ''' </summary>
    Public myPaneFit As New ZedGraph.GraphPane
    Public myPaneResidue As New ZedGraph.GraphPane

    Public GraphListFit As New List(Of ZedGraph.PointPairList)
    ''' <summary>
    ''' Index i of the observed, residual and predicted lists belongs to the compound at index i of
    ''' tscbxShowCompounds, since all of them are filled in the same order.
    ''' </summary>
    Public GraphListObservedPoints As New List(Of ZedGraph.PointPairList)
    Public GraphListPredictedCurve As New List(Of ZedGraph.PointPairList)
    Public GraphListResidualPoints As New List(Of ZedGraph.PointPairList)

    Public isNetworkDeployed As Boolean = False


    'fied for use with Batch Processor 
    Public sec As Boolean = False
    ''' <summary>
    ''' The parameterless constructor sets this when arguments other than the executable path were
    ''' passed.
    ''' </summary>
    Public cmdversion As Boolean = False


    ''' <summary>
    ''' These are prefixes matched against the upper-cased machine name in the list-taking
    ''' constructor; a machine whose name starts with neither loses the last tab page.
    ''' </summary>
    Public BSearch As String = "HOSTEXAMPLEA" 'define your own "internal" stuff
    Public USSearch As String = "HOSTEXAMPLEB"


    Sub New()
        InitializeComponent()
        ' Setting en-US before any file is read makes Double.Parse in this class treat '.' as the
        ' decimal separator in the result files.
        System.Windows.Forms.Application.CurrentCulture = New System.Globalization.CultureInfo("en-US")
        ' init runs while RFiles still holds the empty list from its field initializer, so its
        ' startshow branch does not fire here; the Count check below does that once the arguments
        ' are added.
        init()

        If Not Environment.CommandLine = "" Then
            'The first argument in Environment.CommandLine is the path and name of the executable
            'File. The remaining arguments are included upon return of the GetCommandLineArgs.
            Call RFiles.AddRange(Environment.GetCommandLineArgs())
            RFiles.RemoveAt(0)
        Else
            RFiles = Nothing
        End If

        If Not RFiles.Count = 0 Then
            cmdversion = True
            Call startshow()
        End If

        ' Any exception from Appendix is swallowed so that it cannot stop the form from opening.
        Try
            Appendix(Me)
        Catch ex As Exception
        End Try
        Me.Refresh()
    End Sub 'new

    ''' <summary>
    ''' Takes the file list from the caller instead of the command line; passing Nothing keeps the
    ''' empty RFiles. init runs before RFiles is assigned, and this constructor does not call
    ''' startshow itself.
    ''' </summary>
    Sub New(ByVal CMDRFILES As List(Of String), ByVal sec As Boolean)
        InitializeComponent()

        If Not Environment.MachineName.ToUpper.StartsWith(BSearch) AndAlso Not Environment.MachineName.ToUpper.StartsWith(USSearch) Then
            TabControl.TabPages.RemoveAt(TabControl.TabPages.Count - 1)
        End If

        init()
        If Not IsNothing(CMDRFILES) Then
            RFiles = CMDRFILES
        End If
        Me.sec = sec

        Try
            Appendix(Me)
        Catch ex As Exception
        End Try
        Me.Refresh()
    End Sub 'new

    ''' <summary>
    ''' Points the pane fields at the controls' panes, copies the saved titles into both panes and
    ''' their text boxes, clears all curves and rescales. The caption version comes from the
    ''' deployment when network-deployed, otherwise from the assembly.
    ''' </summary>
    Public Sub init()
        myPaneFit = zedPlot.GraphPane
        myPaneResidue = zedResidues.GraphPane

        'setting graphic options
        myPaneFit.Title.Text = My.Settings.FitTitle
        Me.txtFitTitle.Text = My.Settings.FitTitle
        myPaneFit.Legend.IsVisible = False
        myPaneFit.YAxis.Title.Text = My.Settings.FitYAxis
        Me.txtFitYAxis.Text = My.Settings.FitYAxis
        myPaneFit.XAxis.Title.Text = My.Settings.FitXAxis
        Me.txtFitXAxis.Text = My.Settings.FitXAxis
        myPaneFit.CurveList.Clear()

        myPaneResidue.Title.Text = My.Settings.ResidueTitle
        Me.txtResidualsTitle.Text = My.Settings.ResidueTitle
        myPaneResidue.Legend.IsVisible = False
        myPaneResidue.YAxis.Title.Text = My.Settings.ResidueYAxis
        Me.txtResidualsYAxis.Text = My.Settings.ResidueYAxis
        myPaneResidue.XAxis.Title.Text = My.Settings.ResidueXAxis
        Me.txtResidualsXAxis.Text = My.Settings.ResidueXAxis
        tsmiStdAppendix.Checked = My.Settings.AppendixStd
        myPaneResidue.CurveList.Clear()

        'Call the AxisChange() method to update the axis scaling
        zedPlot.AxisChange()
        zedResidues.AxisChange()

        'Version number check
        If System.Deployment.Application.ApplicationDeployment.IsNetworkDeployed Then
            VersionNumber = System.Deployment.Application.ApplicationDeployment.CurrentDeployment.CurrentVersion.ToString() + " (Network Deployed)"
            isNetworkDeployed = True
        Else
            VersionNumber = My.Application.Info.Version.ToString()
            isNetworkDeployed = False
        End If


        SaveAppendixToolStripMenuItem.Visible = True
        tsmiStdAppendix.Visible = True
        Me.Text = "KinGUII v2.1 Viewer" + "   (" + VersionNumber + ")"
        If Not RFiles.Count = 0 Then
            Call startshow()
        End If
    End Sub 'init

    ''' <summary>
    ''' The attributes show these properties, editable, in a property grid under their own category;
    ''' the getters and setters only pass through to the m_ backing fields.
    ''' </summary>
    <System.ComponentModel.Browsable(True), System.ComponentModel.ReadOnly(False), _
   System.ComponentModel.Description("OutputFilename as string"), _
   System.ComponentModel.Category("OutputFilename"), _
   System.ComponentModel.DisplayName("OutputFilename")> _
    Public Property OutputFilename As String
        Get
            Return m_OutputFilename
        End Get
        Set(value As String)
            m_OutputFilename = value
        End Set
    End Property

    <System.ComponentModel.Browsable(True), System.ComponentModel.ReadOnly(False), _
     System.ComponentModel.Description("GraphDataFileName as string"), _
   System.ComponentModel.Category("GraphDataFileName"), _
   System.ComponentModel.DisplayName("GraphDataFileName")> _
    Public Property GraphDataFileName As String
        Get
            Return m_GraphDataFileName
        End Get
        Set(value As String)
            m_GraphDataFileName = value
        End Set
    End Property

    <System.ComponentModel.Browsable(True), System.ComponentModel.ReadOnly(False), _
       System.ComponentModel.Description("OutputFile as String()"), _
       System.ComponentModel.Category("OutputFile"), _
       System.ComponentModel.DisplayName("OutputFile")> _
    Public Property OutputFile As String()
        Get
            Return m_OutputFile
        End Get
        Set(value As String())
            m_OutputFile = value
        End Set
    End Property

    <System.ComponentModel.Browsable(True), System.ComponentModel.ReadOnly(False), _
   System.ComponentModel.Description("GraphDataFile as string"), _
   System.ComponentModel.Category("GraphDataFile"), _
   System.ComponentModel.DisplayName("GraphDataFile")> _
    Public Property GraphDataFile As String()
        Get
            Return m_GraphDataFile
        End Get
        Set(value As String())
            m_GraphDataFile = value
        End Set
    End Property

#Region "Nested System.Function to test a Parameter value"

    ''' <summary>
    ''' Builds one observed list and one residual list per compound from the block after "Data:",
    ''' adds three hidden scatter curves per compound (fit pane, frmOverview's overview pane,
    ''' residue pane), then shows the first compound. A line "7 Parent 80.5 79.2 1.3" gives the
    ''' observed point (7, 80.5) and the residual point (7, 1.3).
    ''' </summary>
    Sub getPredictedAndResidualPoints(ByVal OutputFile() As String)
        Dim raw As New List(Of String)
        Dim currentCompound As String = ""
        Dim tok() As String = New String(-1) {}
        Dim tok2() As String = New String() {}
        Dim Compound = ""
        Dim listcopy As New List(Of String)
        Dim GraphListHelper As New List(Of String)

        ' Contains compares whole array elements case-sensitively, so one line must be exactly
        ' "Data:", while the While loop below matches with Option Compare Text.
        If Not OutputFile.Contains("Data:") Then
            MsgBox("No Data to display found", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        raw.AddRange(OutputFile)
        While Not raw.First = "Data:"
            raw.RemoveAt(0)
        End While
        ' Drops the "Data:" line and the line right after it. Each remaining line needs at least
        ' two space-separated tokens, because token 1 is read without a check.
        raw.RemoveAt(0)
        raw.RemoveAt(0)

        'check for compounds

        Do Until raw.Count = 0
            ' Each pass takes the compound of the first remaining line, puts its lines (trimmed,
            ' case-insensitive match) into listcopy and all others into GraphListHelper, which
            ' becomes raw for the next pass. Lines A, B, A give A with two points, then B.
            tok = (raw.First).Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            currentCompound = tok(1)
            listcopy.Clear()
            GraphListHelper.Clear()

            For Each item As String In raw
                If Trim(item.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)(1)) = Trim(currentCompound) Then
                    listcopy.Add(item)
                Else
                    GraphListHelper.Add(item)
                End If
            Next 'item

            'ADD TO GRAPH ITEM
            tok = listcopy.ToArray
            GraphListObservedPoints.Add(New ZedGraph.PointPairList)
            GraphListResidualPoints.Add(New ZedGraph.PointPairList)
            For Each Item As String In tok
                tok2 = Item.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                Compound = tok2(1)
                ' A line that fails to parse is skipped. Both Adds share one Try, so if only the
                ' residual fails, the observed point has already been added and stays.
                Try
                    GraphListObservedPoints.Last.Add(Double.Parse(tok2.First), Double.Parse(tok2(2)))
                    GraphListResidualPoints.Last.Add(Double.Parse(tok2.First), Double.Parse(tok2.Last))
                Catch ex As Exception

                End Try
            Next 'item

            'ADD Compound @ COMBOBOX IN GRAPH
            tscbxShowCompounds.Items.Add(Compound)


            Dim myCurve As ZedGraph.LineItem
            Dim myResidueCurve As ZedGraph.LineItem
            myCurve = myPaneFit.AddCurve(Compound, GraphListObservedPoints.Last, Color.Black)
            With myCurve
                With .Symbol
                    .Size = 7
                    .Type = ZedGraph.SymbolType.Circle
                End With
                .Line.IsVisible = False
                .IsVisible = False
            End With

            ' The overview pane gets the same observed list, drawn with larger crosses.
            myCurve = frmOverview.myPaneOverview.AddCurve(Compound, GraphListObservedPoints.Last, Color.Black)
            With myCurve
                With .Symbol
                    .Size = 10
                    .Type = ZedGraph.SymbolType.XCross
                End With
                .Line.IsVisible = False
                .IsVisible = False
            End With

            myResidueCurve = myPaneResidue.AddCurve(Compound, GraphListResidualPoints.Last, Color.Black)
            With myResidueCurve
                With .Symbol
                    .Size = 7
                    .Type = ZedGraph.SymbolType.Circle
                End With
                .Line.IsVisible = False
                .IsVisible = False
            End With
            raw.Clear()
            raw.AddRange(GraphListHelper.ToArray)
        Loop 'until raw.Count = 0
        ' Only the first compound's curves become visible, and the combo box text is set to its
        ' name to match.
        myPaneFit.CurveList.First.IsVisible = True
        myPaneResidue.CurveList.First.IsVisible = True
        tscbxShowCompounds.Text = myPaneFit.CurveList.First.Label.Text
        zedPlot.AxisChange()
        zedPlot.Refresh()
        zedResidues.AxisChange()
        zedResidues.Refresh()
    End Sub 'getPredictedAndResidualPoints

    ''' <summary>
    ''' Reads the tab-separated .kgg table and adds one hidden line curve per combo item to the fit
    ''' pane, named "GR" plus the compound, then shows the first. Values that do not parse are not
    ''' caught here and end the method with an exception.
    ''' </summary>
    Sub getCalcGraph(ByVal GraphFile As String())


        Dim tok As String() = New String() {}
        Dim raw As New List(Of String)
        Dim i As Integer = 0
        Dim h As Integer

        Dim Compound As String = ""
        Dim tokLine As String() = New String() {}
        Dim time As Double = 0.0
        Dim result As Double = 0.0

        ' StartsWith is case-sensitive, so the header must begin with "time" in quotes and in
        ' lower case.
        If Not GraphFile.First.StartsWith("""time""") Then
            MsgBox("Error in *.kgg file", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' Removing "time" and all quotes leaves only the names. For example,
        ' "time"<tab>"A"<tab>"B" becomes <tab>A<tab>B, which splits into A and B because empty
        ' entries are dropped.
        Compound = (Replace(Replace(GraphFile.First, """time""", ""), """", ""))
        tok = Compound.Split(New String() {vbTab}, StringSplitOptions.RemoveEmptyEntries)

        For i = 0 To tok.Length - 1
            ' Header column i must name combo box item i, which getPredictedAndResidualPoints
            ' filled, so that method has to run first. A mismatch is reported and ends the
            ' reading of the graph data.
            If Not tok(i) = tscbxShowCompounds.Items(i).ToString Then
                MsgBox("Major error in *.kgg file", MsgBoxStyle.Critical)
                Exit Sub
            Else
                GraphListPredictedCurve.Add(New ZedGraph.PointPairList) 'initialisieren der Compoundnlisten Header ist NR vom Compound
            End If
        Next

        raw.AddRange(GraphFile)
        ' Only the header is removed; the first data line is parsed along with the rest.
        raw.RemoveAt(0)
        tok = raw.First.Split(New String() {vbTab}, StringSplitOptions.RemoveEmptyEntries)
        Compound = tok(1)

        tok = raw.ToArray

        For Each item As String In tok
            tokLine = item.Split(New String() {vbTab}, StringSplitOptions.RemoveEmptyEntries)
            ' A row "1"<tab>"0.5"<tab>98.1<tab>1.7 gives time 0.5, adds (0.5, 98.1) to list 0 for
            ' A and (0.5, 1.7) to list 1 for B.
            time = Double.Parse(Replace(tokLine(1), """", ""))

            For h = 2 To tokLine.Length - 1 '0=curvenname; 1=time;...
                result = Double.Parse(tokLine(h))
                GraphListPredictedCurve.Item(h - 2).Add(time, result)
            Next
        Next 'item

        Dim myCurve As ZedGraph.LineItem
        For i = 0 To tscbxShowCompounds.Items.Count - 1
            ' The "GR" prefix keeps each predicted line's label different from the observed curve,
            ' which carries the plain compound name, so the lookup by label below selects the
            ' line.
            myCurve = myPaneFit.AddCurve("GR" + tscbxShowCompounds.Items(i).ToString, GraphListPredictedCurve.Item(i), Color.Black)

            With myCurve
                .Symbol.Type = ZedGraph.SymbolType.None
                .Line.IsVisible = True
                .IsVisible = False
            End With
        Next

        myPaneFit.CurveList("GR" + tscbxShowCompounds.Items(0).ToString).IsVisible = True 'beim ersten auswahlpunkt angucken
        zedPlot.AxisChange()
        zedPlot.Refresh()
        zedResidues.AxisChange()
        zedResidues.Refresh()

    End Sub 'getCalcGraph

Private Parameters As String() = {"k", "f", "k1", "k2", "g", "alpha", "beta", "tb"}
Private ParamNames As New List(Of String)
Private MaxLen As Integer = 21
Private ParameterRow As String = ""
Private SFOLine As Integer = 0
''' <summary>
''' Receives the header and banner lines from getdetailedOUT; it is appended to and never cleared
''' there.
''' </summary>
Public stdOut As New List(Of String)
Public MCMC As Boolean = False
Public paramwocorr As New List(Of String)
''' <summary>
''' The field initializer makes this an empty list before any constructor body runs, which the Count
''' checks in init and the constructors rely on.
''' </summary>
Public RFiles As New List(Of String)
Public KineticComp As String = ""
Public Header As New List(Of String)

''' <summary>
''' Assembles the report from the header, a banner and six section builders in a fixed order. Each
''' section has its own Try, so a failing section shows a message box and is left out, and the later
''' sections are still added.
''' </summary>
Public Function getdetailedOUT(ByVal Outputfile As String(), ByVal Header As String()) As List(Of String)
    Dim detailedoutput As New List(Of String)

    With detailedoutput
        ' Inside this function Header means the parameter, which hides the Header field.
        .AddRange(Header)
        .Add("")
        .Add("# =================================")
        .Add("# Results of the kinetic evaluation")
        .Add("# =================================")
        .Add("")
        ' Copies only the header and banner into stdOut, because the sections are appended after
        ' this point.
        stdOut.AddRange(detailedoutput)

        Try
            .AddRange(getDetailedOUT_InitialValues(Outputfile))
        Catch ex As Exception
            MsgBox("Error in 'InitialValues'" + vbNewLine + ex.Message)
        End Try

        Try
            .AddRange(getDetailedOUT_Chi2ErrorEst(Outputfile))
        Catch ex As Exception
            MsgBox("Error in 'Chi2ErrorEst'" + vbNewLine + ex.Message)
        End Try

        'ParamEst
        Try
            .AddRange(getDetailedOUT_ParamEst(Outputfile))
        Catch ex As Exception
            MsgBox("Error in 'ParamEst'" + vbNewLine + ErrorHandling.parseExceptionMsgAsString(ex))
        End Try

        'dt50
        Try
            .AddRange(getDetailedOUT_DT50(Outputfile))
        Catch ex As Exception
            MsgBox("Error in 'DT50'" + vbNewLine + ex.Message)
        End Try

        Try
            .AddRange(getDetailedOUT_AddStat(Outputfile))
        Catch ex As Exception
            MsgBox("Error in 'AddStat'" + vbNewLine + ex.Message)
        End Try

        Try
            .AddRange(getDetailedOUT_MeasVSPred(Outputfile))
        Catch ex As Exception
            MsgBox("Error in 'MeasVSPred'" + vbNewLine + ex.Message)
        End Try
    End With 'detailedoutput
    Return detailedoutput
End Function 'getdetailedOUT

#End Region

End Class
