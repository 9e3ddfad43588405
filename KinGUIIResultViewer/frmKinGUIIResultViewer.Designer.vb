Partial Class frmKinGUIIResultViewer
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKinGUIIResultViewer))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer
        Me.zedPlot = New ZedGraph.ZedGraphControl
        Me.zedResidues = New ZedGraph.ZedGraphControl
        Me.TabControl = New System.Windows.Forms.TabControl
        Me.TabPageStandard = New System.Windows.Forms.TabPage
        Me.rtfResultStd = New System.Windows.Forms.RichTextBox
        Me.TabPageDetailed = New System.Windows.Forms.TabPage
        Me.rtfResultDetailed = New System.Windows.Forms.RichTextBox
        Me.TabPageOverview = New System.Windows.Forms.TabPage
        Me.dgvSummary = New System.Windows.Forms.DataGridView
        Me.dgvCompartment = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.dgvDT50 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.dgvChi2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.dgvr2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.dgvT = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.dgvRank = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TabPageRScript = New System.Windows.Forms.TabPage
        Me.rtbRScript = New System.Windows.Forms.RichTextBox
        Me.TabPageEquations = New System.Windows.Forms.TabPage
        Me.rtfEquations = New System.Windows.Forms.RichTextBox
        Me.TabPageAppendix = New System.Windows.Forms.TabPage
        Me.rtbAppendix = New System.Windows.Forms.RichTextBox
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiCopyToClipboard = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiReadOutputFile = New System.Windows.Forms.ToolStripMenuItem
        Me.PreferencesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FitToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.TitelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.txtFitTitle = New System.Windows.Forms.ToolStripTextBox
        Me.XAxisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.txtFitXAxis = New System.Windows.Forms.ToolStripTextBox
        Me.YAxisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.txtFitYAxis = New System.Windows.Forms.ToolStripTextBox
        Me.ResidualsToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.TitleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.txtResidualsTitle = New System.Windows.Forms.ToolStripTextBox
        Me.XAxisToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.txtResidualsXAxis = New System.Windows.Forms.ToolStripTextBox
        Me.YAxisToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.txtResidualsYAxis = New System.Windows.Forms.ToolStripTextBox
        Me.tsmiStdAppendix = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiSaveTitle2pref = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveAppendixToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiShow = New System.Windows.Forms.ToolStripMenuItem
        Me.tscbxShowCompounds = New System.Windows.Forms.ToolStripComboBox
        Me.ShowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GraphsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ResidualsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BothToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiMCMCGraphs = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        Me.TabControl.SuspendLayout()
        Me.TabPageStandard.SuspendLayout()
        Me.TabPageDetailed.SuspendLayout()
        Me.TabPageOverview.SuspendLayout()
        CType(Me.dgvSummary, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageRScript.SuspendLayout()
        Me.TabPageEquations.SuspendLayout()
        Me.TabPageAppendix.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 26)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer3)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.TabControl)
        Me.SplitContainer1.Size = New System.Drawing.Size(1046, 631)
        Me.SplitContainer1.SplitterDistance = 520
        Me.SplitContainer1.TabIndex = 0
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer3.Name = "SplitContainer3"
        Me.SplitContainer3.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.zedPlot)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.zedResidues)
        Me.SplitContainer3.Size = New System.Drawing.Size(520, 631)
        Me.SplitContainer3.SplitterDistance = 317
        Me.SplitContainer3.TabIndex = 0
        '
        'zedPlot
        '
        Me.zedPlot.AllowDrop = True
        Me.zedPlot.Dock = System.Windows.Forms.DockStyle.Fill
        Me.zedPlot.Location = New System.Drawing.Point(0, 0)
        Me.zedPlot.Name = "zedPlot"
        Me.zedPlot.ScrollGrace = 0
        Me.zedPlot.ScrollMaxX = 0
        Me.zedPlot.ScrollMaxY = 0
        Me.zedPlot.ScrollMaxY2 = 0
        Me.zedPlot.ScrollMinX = 0
        Me.zedPlot.ScrollMinY = 0
        Me.zedPlot.ScrollMinY2 = 0
        Me.zedPlot.Size = New System.Drawing.Size(520, 317)
        Me.zedPlot.TabIndex = 0
        '
        'zedResidues
        '
        Me.zedResidues.AllowDrop = True
        Me.zedResidues.Dock = System.Windows.Forms.DockStyle.Fill
        Me.zedResidues.Location = New System.Drawing.Point(0, 0)
        Me.zedResidues.Name = "zedResidues"
        Me.zedResidues.ScrollGrace = 0
        Me.zedResidues.ScrollMaxX = 0
        Me.zedResidues.ScrollMaxY = 0
        Me.zedResidues.ScrollMaxY2 = 0
        Me.zedResidues.ScrollMinX = 0
        Me.zedResidues.ScrollMinY = 0
        Me.zedResidues.ScrollMinY2 = 0
        Me.zedResidues.Size = New System.Drawing.Size(520, 310)
        Me.zedResidues.TabIndex = 0
        '
        'TabControl
        '
        Me.TabControl.AllowDrop = True
        Me.TabControl.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.TabControl.Controls.Add(Me.TabPageStandard)
        Me.TabControl.Controls.Add(Me.TabPageDetailed)
        Me.TabControl.Controls.Add(Me.TabPageOverview)
        Me.TabControl.Controls.Add(Me.TabPageRScript)
        Me.TabControl.Controls.Add(Me.TabPageEquations)
        Me.TabControl.Controls.Add(Me.TabPageAppendix)
        Me.TabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl.Location = New System.Drawing.Point(0, 0)
        Me.TabControl.Name = "TabControl"
        Me.TabControl.SelectedIndex = 0
        Me.TabControl.Size = New System.Drawing.Size(522, 631)
        Me.TabControl.TabIndex = 2
        '
        'TabPageStandard
        '
        Me.TabPageStandard.Controls.Add(Me.rtfResultStd)
        Me.TabPageStandard.Location = New System.Drawing.Point(4, 30)
        Me.TabPageStandard.Name = "TabPageStandard"
        Me.TabPageStandard.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageStandard.Size = New System.Drawing.Size(514, 597)
        Me.TabPageStandard.TabIndex = 1
        Me.TabPageStandard.Text = "Standard"
        Me.TabPageStandard.UseVisualStyleBackColor = True
        '
        'rtfResultStd
        '
        Me.rtfResultStd.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtfResultStd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtfResultStd.Location = New System.Drawing.Point(3, 3)
        Me.rtfResultStd.Name = "rtfResultStd"
        Me.rtfResultStd.Size = New System.Drawing.Size(508, 591)
        Me.rtfResultStd.TabIndex = 0
        Me.rtfResultStd.Text = ""
        Me.ToolTip.SetToolTip(Me.rtfResultStd, "Right-Click to copy to clipboard")
        Me.rtfResultStd.WordWrap = False
        '
        'TabPageDetailed
        '
        Me.TabPageDetailed.Controls.Add(Me.rtfResultDetailed)
        Me.TabPageDetailed.Location = New System.Drawing.Point(4, 30)
        Me.TabPageDetailed.Name = "TabPageDetailed"
        Me.TabPageDetailed.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageDetailed.Size = New System.Drawing.Size(514, 597)
        Me.TabPageDetailed.TabIndex = 0
        Me.TabPageDetailed.Text = "Detailed"
        Me.TabPageDetailed.UseVisualStyleBackColor = True
        '
        'rtfResultDetailed
        '
        Me.rtfResultDetailed.BackColor = System.Drawing.Color.White
        Me.rtfResultDetailed.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtfResultDetailed.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtfResultDetailed.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtfResultDetailed.Location = New System.Drawing.Point(3, 3)
        Me.rtfResultDetailed.Name = "rtfResultDetailed"
        Me.rtfResultDetailed.ReadOnly = True
        Me.rtfResultDetailed.Size = New System.Drawing.Size(508, 591)
        Me.rtfResultDetailed.TabIndex = 1
        Me.rtfResultDetailed.Text = ""
        Me.ToolTip.SetToolTip(Me.rtfResultDetailed, "Right-Click to copy to clipboard")
        Me.rtfResultDetailed.WordWrap = False
        '
        'TabPageOverview
        '
        Me.TabPageOverview.Controls.Add(Me.dgvSummary)
        Me.TabPageOverview.Location = New System.Drawing.Point(4, 30)
        Me.TabPageOverview.Name = "TabPageOverview"
        Me.TabPageOverview.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageOverview.Size = New System.Drawing.Size(514, 597)
        Me.TabPageOverview.TabIndex = 2
        Me.TabPageOverview.Text = "Overview"
        Me.TabPageOverview.UseVisualStyleBackColor = True
        '
        'dgvSummary
        '
        Me.dgvSummary.AllowUserToOrderColumns = True
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dgvSummary.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvSummary.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvSummary.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvSummary.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSummary.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dgvCompartment, Me.dgvDT50, Me.dgvChi2, Me.dgvr2, Me.dgvT, Me.dgvRank})
        Me.dgvSummary.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvSummary.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvSummary.Location = New System.Drawing.Point(3, 3)
        Me.dgvSummary.Name = "dgvSummary"
        Me.dgvSummary.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
        Me.dgvSummary.Size = New System.Drawing.Size(508, 591)
        Me.dgvSummary.TabIndex = 1
        '
        'dgvCompartment
        '
        Me.dgvCompartment.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvCompartment.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvCompartment.HeaderText = "Compartment"
        Me.dgvCompartment.Name = "dgvCompartment"
        Me.dgvCompartment.Width = 142
        '
        'dgvDT50
        '
        Me.dgvDT50.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvDT50.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgvDT50.HeaderText = "EndPoint"
        Me.dgvDT50.Name = "dgvDT50"
        Me.dgvDT50.ToolTipText = "SFO ; DFOP ; HS = ln(2)/(k ; min(k1,k2))  || FOMC = DT90 *ln(2)/ln(10)  ;  DT90  " & _
            "= beta  *(10^(1/alpha)-1) "
        Me.dgvDT50.Width = 112
        '
        'dgvChi2
        '
        Me.dgvChi2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvChi2.DefaultCellStyle = DataGridViewCellStyle4
        Me.dgvChi2.HeaderText = "Chi2%"
        Me.dgvChi2.Name = "dgvChi2"
        Me.dgvChi2.Width = 82
        '
        'dgvr2
        '
        Me.dgvr2.HeaderText = "r2"
        Me.dgvr2.Name = "dgvr2"
        Me.dgvr2.Width = 52
        '
        'dgvT
        '
        Me.dgvT.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvT.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgvT.HeaderText = "T-Test"
        Me.dgvT.Name = "dgvT"
        Me.dgvT.Width = 92
        '
        'dgvRank
        '
        Me.dgvRank.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.dgvRank.HeaderText = "Rank"
        Me.dgvRank.Name = "dgvRank"
        Me.dgvRank.ToolTipText = "Signif. codes:  0 '***' 0.001 '**' 0.01 '*' 0.05 '.' 0.1 ' ' 1"
        '
        'TabPageRScript
        '
        Me.TabPageRScript.Controls.Add(Me.rtbRScript)
        Me.TabPageRScript.Location = New System.Drawing.Point(4, 30)
        Me.TabPageRScript.Name = "TabPageRScript"
        Me.TabPageRScript.Size = New System.Drawing.Size(514, 597)
        Me.TabPageRScript.TabIndex = 3
        Me.TabPageRScript.Text = "R-Script"
        Me.TabPageRScript.UseVisualStyleBackColor = True
        '
        'rtbRScript
        '
        Me.rtbRScript.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtbRScript.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtbRScript.Location = New System.Drawing.Point(0, 0)
        Me.rtbRScript.Name = "rtbRScript"
        Me.rtbRScript.Size = New System.Drawing.Size(514, 597)
        Me.rtbRScript.TabIndex = 0
        Me.rtbRScript.Text = ""
        Me.ToolTip.SetToolTip(Me.rtbRScript, "Right-Click to copy to clipboard")
        Me.rtbRScript.WordWrap = False
        '
        'TabPageEquations
        '
        Me.TabPageEquations.Controls.Add(Me.rtfEquations)
        Me.TabPageEquations.Location = New System.Drawing.Point(4, 30)
        Me.TabPageEquations.Name = "TabPageEquations"
        Me.TabPageEquations.Size = New System.Drawing.Size(514, 597)
        Me.TabPageEquations.TabIndex = 4
        Me.TabPageEquations.Text = "Equations"
        Me.TabPageEquations.UseVisualStyleBackColor = True
        '
        'rtfEquations
        '
        Me.rtfEquations.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtfEquations.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtfEquations.Location = New System.Drawing.Point(0, 0)
        Me.rtfEquations.Name = "rtfEquations"
        Me.rtfEquations.Size = New System.Drawing.Size(514, 597)
        Me.rtfEquations.TabIndex = 0
        Me.rtfEquations.Text = ""
        Me.ToolTip.SetToolTip(Me.rtfEquations, "Right-Click to copy to clipboard")
        Me.rtfEquations.WordWrap = False
        '
        'TabPageAppendix
        '
        Me.TabPageAppendix.Controls.Add(Me.rtbAppendix)
        Me.TabPageAppendix.Location = New System.Drawing.Point(4, 30)
        Me.TabPageAppendix.Name = "TabPageAppendix"
        Me.TabPageAppendix.Size = New System.Drawing.Size(514, 597)
        Me.TabPageAppendix.TabIndex = 5
        Me.TabPageAppendix.Text = "Appendix"
        Me.TabPageAppendix.UseVisualStyleBackColor = True
        '
        'rtbAppendix
        '
        Me.rtbAppendix.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtbAppendix.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbAppendix.Location = New System.Drawing.Point(0, 0)
        Me.rtbAppendix.Name = "rtbAppendix"
        Me.rtbAppendix.Size = New System.Drawing.Size(514, 597)
        Me.rtbAppendix.TabIndex = 0
        Me.rtbAppendix.Text = ""
        Me.rtbAppendix.WordWrap = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiCopyToClipboard})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(159, 26)
        '
        'tsmiCopyToClipboard
        '
        Me.tsmiCopyToClipboard.Name = "tsmiCopyToClipboard"
        Me.tsmiCopyToClipboard.Size = New System.Drawing.Size(158, 22)
        Me.tsmiCopyToClipboard.Text = "&Copy to clipboard"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.tsmiShow, Me.ShowToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1046, 26)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiReadOutputFile, Me.PreferencesToolStripMenuItem, Me.SaveAppendixToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(60, 22)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'tsmiReadOutputFile
        '
        Me.tsmiReadOutputFile.Name = "tsmiReadOutputFile"
        Me.tsmiReadOutputFile.Size = New System.Drawing.Size(206, 22)
        Me.tsmiReadOutputFile.Text = "&R-Script file"
        '
        'PreferencesToolStripMenuItem
        '
        Me.PreferencesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FitToolStripMenuItem1, Me.ResidualsToolStripMenuItem1, Me.tsmiStdAppendix, Me.tsmiSaveTitle2pref})
        Me.PreferencesToolStripMenuItem.Name = "PreferencesToolStripMenuItem"
        Me.PreferencesToolStripMenuItem.Size = New System.Drawing.Size(206, 22)
        Me.PreferencesToolStripMenuItem.Text = "&Preferences"
        '
        'FitToolStripMenuItem1
        '
        Me.FitToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TitelToolStripMenuItem, Me.XAxisToolStripMenuItem, Me.YAxisToolStripMenuItem})
        Me.FitToolStripMenuItem1.Name = "FitToolStripMenuItem1"
        Me.FitToolStripMenuItem1.Size = New System.Drawing.Size(356, 22)
        Me.FitToolStripMenuItem1.Text = "&Fit"
        '
        'TitelToolStripMenuItem
        '
        Me.TitelToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.txtFitTitle})
        Me.TitelToolStripMenuItem.Name = "TitelToolStripMenuItem"
        Me.TitelToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.TitelToolStripMenuItem.Text = "Title"
        '
        'txtFitTitle
        '
        Me.txtFitTitle.Name = "txtFitTitle"
        Me.txtFitTitle.Size = New System.Drawing.Size(100, 21)
        '
        'XAxisToolStripMenuItem
        '
        Me.XAxisToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.txtFitXAxis})
        Me.XAxisToolStripMenuItem.Name = "XAxisToolStripMenuItem"
        Me.XAxisToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.XAxisToolStripMenuItem.Text = "X Axis"
        '
        'txtFitXAxis
        '
        Me.txtFitXAxis.Name = "txtFitXAxis"
        Me.txtFitXAxis.Size = New System.Drawing.Size(100, 21)
        '
        'YAxisToolStripMenuItem
        '
        Me.YAxisToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.txtFitYAxis})
        Me.YAxisToolStripMenuItem.Name = "YAxisToolStripMenuItem"
        Me.YAxisToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.YAxisToolStripMenuItem.Text = "Y Axis"
        '
        'txtFitYAxis
        '
        Me.txtFitYAxis.Name = "txtFitYAxis"
        Me.txtFitYAxis.Size = New System.Drawing.Size(100, 21)
        '
        'ResidualsToolStripMenuItem1
        '
        Me.ResidualsToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TitleToolStripMenuItem, Me.XAxisToolStripMenuItem1, Me.YAxisToolStripMenuItem1})
        Me.ResidualsToolStripMenuItem1.Name = "ResidualsToolStripMenuItem1"
        Me.ResidualsToolStripMenuItem1.Size = New System.Drawing.Size(356, 22)
        Me.ResidualsToolStripMenuItem1.Text = "&Residuals"
        '
        'TitleToolStripMenuItem
        '
        Me.TitleToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.txtResidualsTitle})
        Me.TitleToolStripMenuItem.Name = "TitleToolStripMenuItem"
        Me.TitleToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.TitleToolStripMenuItem.Text = "Title"
        '
        'txtResidualsTitle
        '
        Me.txtResidualsTitle.Name = "txtResidualsTitle"
        Me.txtResidualsTitle.Size = New System.Drawing.Size(100, 21)
        '
        'XAxisToolStripMenuItem1
        '
        Me.XAxisToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.txtResidualsXAxis})
        Me.XAxisToolStripMenuItem1.Name = "XAxisToolStripMenuItem1"
        Me.XAxisToolStripMenuItem1.Size = New System.Drawing.Size(136, 22)
        Me.XAxisToolStripMenuItem1.Text = "X Axis"
        '
        'txtResidualsXAxis
        '
        Me.txtResidualsXAxis.Name = "txtResidualsXAxis"
        Me.txtResidualsXAxis.Size = New System.Drawing.Size(100, 21)
        '
        'YAxisToolStripMenuItem1
        '
        Me.YAxisToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.txtResidualsYAxis})
        Me.YAxisToolStripMenuItem1.Name = "YAxisToolStripMenuItem1"
        Me.YAxisToolStripMenuItem1.Size = New System.Drawing.Size(136, 22)
        Me.YAxisToolStripMenuItem1.Text = "Y Axis"
        '
        'txtResidualsYAxis
        '
        Me.txtResidualsYAxis.Name = "txtResidualsYAxis"
        Me.txtResidualsYAxis.Size = New System.Drawing.Size(100, 21)
        '
        'tsmiStdAppendix
        '
        Me.tsmiStdAppendix.Checked = True
        Me.tsmiStdAppendix.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsmiStdAppendix.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsmiStdAppendix.Name = "tsmiStdAppendix"
        Me.tsmiStdAppendix.Size = New System.Drawing.Size(356, 22)
        Me.tsmiStdAppendix.Text = "Use std. Report for Appendix"
        '
        'tsmiSaveTitle2pref
        '
        Me.tsmiSaveTitle2pref.Name = "tsmiSaveTitle2pref"
        Me.tsmiSaveTitle2pref.Size = New System.Drawing.Size(356, 22)
        Me.tsmiSaveTitle2pref.Text = "Save to settings"
        '
        'SaveAppendixToolStripMenuItem
        '
        Me.SaveAppendixToolStripMenuItem.Name = "SaveAppendixToolStripMenuItem"
        Me.SaveAppendixToolStripMenuItem.Size = New System.Drawing.Size(206, 22)
        Me.SaveAppendixToolStripMenuItem.Text = "&Save Appendix"
        Me.SaveAppendixToolStripMenuItem.Visible = False
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(206, 22)
        Me.ExitToolStripMenuItem.Text = "&Exit"
        '
        'tsmiShow
        '
        Me.tsmiShow.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscbxShowCompounds})
        Me.tsmiShow.Name = "tsmiShow"
        Me.tsmiShow.Size = New System.Drawing.Size(130, 22)
        Me.tsmiShow.Text = "&Compartment"
        '
        'tscbxShowCompounds
        '
        Me.tscbxShowCompounds.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tscbxShowCompounds.Name = "tscbxShowCompounds"
        Me.tscbxShowCompounds.Size = New System.Drawing.Size(121, 26)
        '
        'ShowToolStripMenuItem
        '
        Me.ShowToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AllToolStripMenuItem, Me.GraphsToolStripMenuItem, Me.ReportToolStripMenuItem, Me.tsmiMCMCGraphs})
        Me.ShowToolStripMenuItem.Name = "ShowToolStripMenuItem"
        Me.ShowToolStripMenuItem.Size = New System.Drawing.Size(60, 22)
        Me.ShowToolStripMenuItem.Text = "&Show"
        '
        'AllToolStripMenuItem
        '
        Me.AllToolStripMenuItem.Name = "AllToolStripMenuItem"
        Me.AllToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.AllToolStripMenuItem.Text = "&All"
        '
        'GraphsToolStripMenuItem
        '
        Me.GraphsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FitToolStripMenuItem, Me.ResidualsToolStripMenuItem, Me.BothToolStripMenuItem})
        Me.GraphsToolStripMenuItem.Name = "GraphsToolStripMenuItem"
        Me.GraphsToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.GraphsToolStripMenuItem.Text = "&Graphs"
        '
        'FitToolStripMenuItem
        '
        Me.FitToolStripMenuItem.Name = "FitToolStripMenuItem"
        Me.FitToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.FitToolStripMenuItem.Text = "&Fit"
        '
        'ResidualsToolStripMenuItem
        '
        Me.ResidualsToolStripMenuItem.Name = "ResidualsToolStripMenuItem"
        Me.ResidualsToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.ResidualsToolStripMenuItem.Text = "&Residuals"
        '
        'BothToolStripMenuItem
        '
        Me.BothToolStripMenuItem.Name = "BothToolStripMenuItem"
        Me.BothToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.BothToolStripMenuItem.Text = "&Both"
        '
        'ReportToolStripMenuItem
        '
        Me.ReportToolStripMenuItem.Name = "ReportToolStripMenuItem"
        Me.ReportToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.ReportToolStripMenuItem.Text = "&Report"
        '
        'tsmiMCMCGraphs
        '
        Me.tsmiMCMCGraphs.Name = "tsmiMCMCGraphs"
        Me.tsmiMCMCGraphs.Size = New System.Drawing.Size(186, 22)
        Me.tsmiMCMCGraphs.Text = "&MCMC Graphs"
        Me.tsmiMCMCGraphs.Visible = False
        '
        'frmKinGUIIResultViewer
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1046, 657)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmKinGUIIResultViewer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Form1"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        Me.TabControl.ResumeLayout(False)
        Me.TabPageStandard.ResumeLayout(False)
        Me.TabPageDetailed.ResumeLayout(False)
        Me.TabPageOverview.ResumeLayout(False)
        CType(Me.dgvSummary, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageRScript.ResumeLayout(False)
        Me.TabPageEquations.ResumeLayout(False)
        Me.TabPageAppendix.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
