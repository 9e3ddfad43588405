Partial Class frmPathWay
    Inherits System.Windows.Forms.Form

    Friend WithEvents CmpA0 As KinGUIIControls.KinGUIICompartment
    Friend WithEvents CmpA1 As KinGUIIControls.KinGUIICompartment
    Friend WithEvents CmpB1 As KinGUIIControls.KinGUIICompartment
    Friend WithEvents CmpC1 As KinGUIIControls.KinGUIICompartment
    Friend WithEvents CmpD1 As KinGUIIControls.KinGUIICompartment
    Friend WithEvents ArrowA0A1 As KinGUIIControls.KinGUIIArrow
    Friend WithEvents KinGUIIArrow2 As KinGUIIControls.KinGUIIArrow
    Friend WithEvents KinGUIIArrow3 As KinGUIIControls.KinGUIIArrow
    Friend WithEvents KinGUIIArrow4 As KinGUIIControls.KinGUIIArrow
    Friend WithEvents KinGUIIArrow5 As KinGUIIControls.KinGUIIArrow
    Friend WithEvents ArrowA0Sink As KinGUIIControls.KinGUIIArrow
    Friend WithEvents KinGUIIArrow7 As KinGUIIControls.KinGUIIArrow
    Friend WithEvents KinGUIIArrow8 As KinGUIIControls.KinGUIIArrow
    Friend WithEvents KinGUIIArrow9 As KinGUIIControls.KinGUIIArrow
    Friend WithEvents KinGUIIArrow10 As KinGUIIControls.KinGUIIArrow
    Friend WithEvents SinkA1 As KinGUIIControls.KinGUIICompartment
    Friend WithEvents KinGUIIArrow11 As KinGUIIControls.KinGUIIArrow
    Friend WithEvents CmpA2 As KinGUIIControls.KinGUIICompartment
    Friend WithEvents SinkA0 As KinGUIIControls.KinGUIICompartment
    Friend WithEvents CmpA3 As KinGUIIControls.KinGUIICompartment
    Friend WithEvents KinGUIIArrow6 As KinGUIIControls.KinGUIIArrow
    Friend WithEvents KinGUIIArrow12 As KinGUIIControls.KinGUIIArrow
    Friend WithEvents KinGUIIArrow13 As KinGUIIControls.KinGUIIArrow
    Friend WithEvents SinkA2 As KinGUIIControls.KinGUIICompartment
    Friend WithEvents KinGUIIArrow14 As KinGUIIControls.KinGUIIArrow
    Friend WithEvents SinkA3 As KinGUIIControls.KinGUIICompartment
    Friend WithEvents CmpB2 As KinGUIIControls.KinGUIICompartment
    Friend WithEvents CmpB3 As KinGUIIControls.KinGUIICompartment
    Friend WithEvents KinGUIIArrow15 As KinGUIIControls.KinGUIIArrow
    Friend WithEvents KinGUIIArrow16 As KinGUIIControls.KinGUIIArrow
    Friend WithEvents KinGUIIArrow17 As KinGUIIControls.KinGUIIArrow
    Friend WithEvents KinGUIIArrow18 As KinGUIIControls.KinGUIIArrow
    Friend WithEvents KinGUIIArrow19 As KinGUIIControls.KinGUIIArrow
    Friend WithEvents KinGUIIArrow20 As KinGUIIControls.KinGUIIArrow
    Friend WithEvents KinGUIIArrow21 As KinGUIIControls.KinGUIIArrow
    Friend WithEvents SinkB1 As KinGUIIControls.KinGUIICompartment
    Friend WithEvents SinkB2 As KinGUIIControls.KinGUIICompartment
    Friend WithEvents SinkB3 As KinGUIIControls.KinGUIICompartment
    Friend WithEvents KinGUIIArrow22 As KinGUIIControls.KinGUIIArrow
    Friend WithEvents KinGUIIArrow23 As KinGUIIControls.KinGUIIArrow
    Friend WithEvents KinGUIIArrow24 As KinGUIIControls.KinGUIIArrow
    Friend WithEvents KinGUIIArrow25 As KinGUIIControls.KinGUIIArrow
    Friend WithEvents CmpC2 As KinGUIIControls.KinGUIICompartment
    Friend WithEvents CmpC3 As KinGUIIControls.KinGUIICompartment
    Friend WithEvents KinGUIIArrow26 As KinGUIIControls.KinGUIIArrow
    Friend WithEvents KinGUIIArrow27 As KinGUIIControls.KinGUIIArrow
    Friend WithEvents KinGUIIArrow28 As KinGUIIControls.KinGUIIArrow
    Friend WithEvents KinGUIIArrow29 As KinGUIIControls.KinGUIIArrow
    Friend WithEvents KinGUIIArrow30 As KinGUIIControls.KinGUIIArrow
    Friend WithEvents KinGUIIArrow31 As KinGUIIControls.KinGUIIArrow
    Friend WithEvents KinGUIIArrow32 As KinGUIIControls.KinGUIIArrow
    Friend WithEvents KinGUIIArrow33 As KinGUIIControls.KinGUIIArrow
    Friend WithEvents KinGUIIArrow34 As KinGUIIControls.KinGUIIArrow
    Friend WithEvents SinkC1 As KinGUIIControls.KinGUIICompartment
    Friend WithEvents SinkC2 As KinGUIIControls.KinGUIICompartment
    Friend WithEvents SinkC3 As KinGUIIControls.KinGUIICompartment
    Friend WithEvents CmpD2 As KinGUIIControls.KinGUIICompartment
    Friend WithEvents CmpD3 As KinGUIIControls.KinGUIICompartment
    Friend WithEvents KinGUIIArrow35 As KinGUIIControls.KinGUIIArrow
    Friend WithEvents KinGUIIArrow36 As KinGUIIControls.KinGUIIArrow
    Friend WithEvents KinGUIIArrow37 As KinGUIIControls.KinGUIIArrow
    Friend WithEvents KinGUIIArrow38 As KinGUIIControls.KinGUIIArrow
    Friend WithEvents KinGUIIArrow39 As KinGUIIControls.KinGUIIArrow
    Friend WithEvents SinkD1 As KinGUIIControls.KinGUIICompartment
    Friend WithEvents SinkD2 As KinGUIIControls.KinGUIICompartment
    Friend WithEvents SinkD3 As KinGUIIControls.KinGUIICompartment

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.tsmiFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiLoad = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiView = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiPreferences = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiData = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiReset = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiLoadResidueData = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiLoadKinGUIIModel = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSaveKinGUIIModel = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSwitchView = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiViewRScript = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiOptimizer = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiProject = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiPath = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiUpdatePackages = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiReassignResidueData = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiReassignresiduesFromFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiGetInitialValues = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiScan = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiRScript = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiRun = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiResults = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiShowchangelog = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.tsStatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.CmpA0 = New KinGUIIControls.KinGUIICompartment()
        Me.SinkA0 = New KinGUIIControls.KinGUIICompartment()
        Me.CmpA1 = New KinGUIIControls.KinGUIICompartment()
        Me.SinkA1 = New KinGUIIControls.KinGUIICompartment()
        Me.CmpB1 = New KinGUIIControls.KinGUIICompartment()
        Me.SinkB1 = New KinGUIIControls.KinGUIICompartment()
        Me.CmpC1 = New KinGUIIControls.KinGUIICompartment()
        Me.SinkC1 = New KinGUIIControls.KinGUIICompartment()
        Me.CmpD1 = New KinGUIIControls.KinGUIICompartment()
        Me.SinkD1 = New KinGUIIControls.KinGUIICompartment()
        Me.CmpA2 = New KinGUIIControls.KinGUIICompartment()
        Me.SinkA2 = New KinGUIIControls.KinGUIICompartment()
        Me.CmpB2 = New KinGUIIControls.KinGUIICompartment()
        Me.SinkB2 = New KinGUIIControls.KinGUIICompartment()
        Me.CmpC2 = New KinGUIIControls.KinGUIICompartment()
        Me.SinkC2 = New KinGUIIControls.KinGUIICompartment()
        Me.CmpD2 = New KinGUIIControls.KinGUIICompartment()
        Me.SinkD2 = New KinGUIIControls.KinGUIICompartment()
        Me.CmpA3 = New KinGUIIControls.KinGUIICompartment()
        Me.SinkA3 = New KinGUIIControls.KinGUIICompartment()
        Me.CmpB3 = New KinGUIIControls.KinGUIICompartment()
        Me.SinkB3 = New KinGUIIControls.KinGUIICompartment()
        Me.CmpC3 = New KinGUIIControls.KinGUIICompartment()
        Me.SinkC3 = New KinGUIIControls.KinGUIICompartment()
        Me.CmpD3 = New KinGUIIControls.KinGUIICompartment()
        Me.SinkD3 = New KinGUIIControls.KinGUIICompartment()
        Me.ArrowA0A1 = New KinGUIIControls.KinGUIIArrow()
        Me.KinGUIIArrow2 = New KinGUIIControls.KinGUIIArrow()
        Me.KinGUIIArrow3 = New KinGUIIControls.KinGUIIArrow()
        Me.KinGUIIArrow4 = New KinGUIIControls.KinGUIIArrow()
        Me.ArrowA0Sink = New KinGUIIControls.KinGUIIArrow()
        Me.KinGUIIArrow5 = New KinGUIIControls.KinGUIIArrow()
        Me.KinGUIIArrow6 = New KinGUIIControls.KinGUIIArrow()
        Me.KinGUIIArrow7 = New KinGUIIControls.KinGUIIArrow()
        Me.KinGUIIArrow8 = New KinGUIIControls.KinGUIIArrow()
        Me.KinGUIIArrow9 = New KinGUIIControls.KinGUIIArrow()
        Me.KinGUIIArrow10 = New KinGUIIControls.KinGUIIArrow()
        Me.KinGUIIArrow11 = New KinGUIIControls.KinGUIIArrow()
        Me.KinGUIIArrow12 = New KinGUIIControls.KinGUIIArrow()
        Me.KinGUIIArrow13 = New KinGUIIControls.KinGUIIArrow()
        Me.KinGUIIArrow14 = New KinGUIIControls.KinGUIIArrow()
        Me.KinGUIIArrow15 = New KinGUIIControls.KinGUIIArrow()
        Me.KinGUIIArrow16 = New KinGUIIControls.KinGUIIArrow()
        Me.KinGUIIArrow17 = New KinGUIIControls.KinGUIIArrow()
        Me.KinGUIIArrow18 = New KinGUIIControls.KinGUIIArrow()
        Me.KinGUIIArrow19 = New KinGUIIControls.KinGUIIArrow()
        Me.KinGUIIArrow20 = New KinGUIIControls.KinGUIIArrow()
        Me.KinGUIIArrow21 = New KinGUIIControls.KinGUIIArrow()
        Me.KinGUIIArrow22 = New KinGUIIControls.KinGUIIArrow()
        Me.KinGUIIArrow23 = New KinGUIIControls.KinGUIIArrow()
        Me.KinGUIIArrow24 = New KinGUIIControls.KinGUIIArrow()
        Me.KinGUIIArrow25 = New KinGUIIControls.KinGUIIArrow()
        Me.KinGUIIArrow26 = New KinGUIIControls.KinGUIIArrow()
        Me.KinGUIIArrow27 = New KinGUIIControls.KinGUIIArrow()
        Me.KinGUIIArrow28 = New KinGUIIControls.KinGUIIArrow()
        Me.KinGUIIArrow29 = New KinGUIIControls.KinGUIIArrow()
        Me.KinGUIIArrow30 = New KinGUIIControls.KinGUIIArrow()
        Me.KinGUIIArrow31 = New KinGUIIControls.KinGUIIArrow()
        Me.KinGUIIArrow32 = New KinGUIIControls.KinGUIIArrow()
        Me.KinGUIIArrow33 = New KinGUIIControls.KinGUIIArrow()
        Me.KinGUIIArrow34 = New KinGUIIControls.KinGUIIArrow()
        Me.KinGUIIArrow35 = New KinGUIIControls.KinGUIIArrow()
        Me.KinGUIIArrow36 = New KinGUIIControls.KinGUIIArrow()
        Me.KinGUIIArrow37 = New KinGUIIControls.KinGUIIArrow()
        Me.KinGUIIArrow38 = New KinGUIIControls.KinGUIIArrow()
        Me.KinGUIIArrow39 = New KinGUIIControls.KinGUIIArrow()
        Me.SuspendLayout()
        '
        'MenuStrip
        '
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiFile, Me.tsmiView, Me.tsmiPreferences, Me.tsmiData, Me.tsmiRScript, Me.tsmiRun, Me.tsmiResults, Me.AboutToolStripMenuItem, Me.tsmiShowchangelog})
        Me.tsmiFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiLoad, Me.tsmiSave, Me.ToolStripSeparator1, Me.tsmiReset, Me.tsmiExit})
        Me.tsmiLoad.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiLoadResidueData, Me.tsmiLoadKinGUIIModel})
        Me.tsmiSave.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiSaveKinGUIIModel})
        Me.tsmiView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiSwitchView, Me.tsmiViewRScript})
        Me.tsmiPreferences.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiOptimizer, Me.tsmiProject, Me.tsmiPath, Me.tsmiUpdatePackages})
        Me.tsmiData.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiReassignResidueData, Me.tsmiReassignresiduesFromFile, Me.tsmiGetInitialValues, Me.tsmiScan})
        Me.tsmiFile.Name = "tsmiFile"
        Me.tsmiFile.Text = "&File"
        Me.tsmiLoad.Name = "tsmiLoad"
        Me.tsmiLoad.Text = "&Load"
        Me.tsmiSave.Name = "tsmiSave"
        Me.tsmiSave.Text = "&Save"
        Me.tsmiView.Name = "tsmiView"
        Me.tsmiView.Text = "&View"
        Me.tsmiPreferences.Name = "tsmiPreferences"
        Me.tsmiPreferences.Text = "&Preferences"
        Me.tsmiData.Name = "tsmiData"
        Me.tsmiData.Text = "&Data"
        Me.tsmiReset.Name = "tsmiReset"
        Me.tsmiReset.Text = "Reset"
        Me.tsmiExit.Name = "tsmiExit"
        Me.tsmiExit.Text = "E&xit"
        Me.tsmiLoadResidueData.Name = "tsmiLoadResidueData"
        Me.tsmiLoadResidueData.Text = "Residue data"
        Me.tsmiLoadKinGUIIModel.Name = "tsmiLoadKinGUIIModel"
        Me.tsmiLoadKinGUIIModel.Text = "KinGUII model"
        Me.tsmiSaveKinGUIIModel.Name = "tsmiSaveKinGUIIModel"
        Me.tsmiSaveKinGUIIModel.Text = "KinGUII model"
        Me.tsmiSwitchView.Name = "tsmiSwitchView"
        Me.tsmiSwitchView.Text = "All compartments"
        Me.tsmiViewRScript.Name = "tsmiViewRScript"
        Me.tsmiViewRScript.Text = "R scripts"
        Me.tsmiOptimizer.Name = "tsmiOptimizer"
        Me.tsmiOptimizer.Text = "Optimizer"
        Me.tsmiProject.Name = "tsmiProject"
        Me.tsmiProject.Text = "Project"
        Me.tsmiPath.Name = "tsmiPath"
        Me.tsmiPath.Text = "Path"
        Me.tsmiUpdatePackages.Name = "tsmiUpdatePackages"
        Me.tsmiUpdatePackages.Text = "Update R packages"
        Me.tsmiReassignResidueData.Name = "tsmiReassignResidueData"
        Me.tsmiReassignResidueData.Text = "Reassign residue data"
        Me.tsmiReassignresiduesFromFile.Name = "tsmiReassignresiduesFromFile"
        Me.tsmiReassignresiduesFromFile.Text = "Reassign residues from file"
        Me.tsmiGetInitialValues.Name = "tsmiGetInitialValues"
        Me.tsmiGetInitialValues.Text = "Get initial values"
        Me.tsmiScan.Name = "tsmiScan"
        Me.tsmiScan.Text = "Scan"
        Me.tsmiRScript.Name = "tsmiRScript"
        Me.tsmiRScript.Text = "&R-Script"
        Me.tsmiRun.Name = "tsmiRun"
        Me.tsmiRun.Text = "R&un"
        Me.tsmiResults.Name = "tsmiResults"
        Me.tsmiResults.Text = "Res&ults"
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Text = "&About"
        Me.tsmiShowchangelog.Name = "tsmiShowchangelog"
        Me.tsmiShowchangelog.Text = "&Change log"
        Me.MenuStrip.Name = "MenuStrip"
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsStatusLabel})
        Me.StatusStrip.Name = "StatusStrip"
        Me.tsStatusLabel.Name = "tsStatusLabel"
        Me.ErrorProvider1.ContainerControl = Me
        '
        'Compartments and their sinks
        '
        Me.CmpA0.Name = "CmpA0"
        Me.CmpA0.PathwayPosition = KinGUIIControls.ePosition.A0
        Me.CmpA0.SetBounds(30, 90, 870, 50)
        Me.SinkA0.Name = "SinkA0"
        Me.SinkA0.PathwayPosition = KinGUIIControls.ePosition.Sink
        Me.SinkA0.SinkParentPosition = KinGUIIControls.ePosition.A0
        Me.SinkA0.SetBounds(960, 35, 55, 55)
        Me.CmpA1.Name = "CmpA1"
        Me.CmpA1.PathwayPosition = KinGUIIControls.ePosition.A1
        Me.CmpA1.SetBounds(30, 270, 90, 50)
        Me.SinkA1.Name = "SinkA1"
        Me.SinkA1.PathwayPosition = KinGUIIControls.ePosition.Sink
        Me.SinkA1.SinkParentPosition = KinGUIIControls.ePosition.A1
        Me.SinkA1.SetBounds(180, 215, 55, 55)
        Me.CmpB1.Name = "CmpB1"
        Me.CmpB1.PathwayPosition = KinGUIIControls.ePosition.B1
        Me.CmpB1.SetBounds(290, 270, 90, 50)
        Me.SinkB1.Name = "SinkB1"
        Me.SinkB1.PathwayPosition = KinGUIIControls.ePosition.Sink
        Me.SinkB1.SinkParentPosition = KinGUIIControls.ePosition.B1
        Me.SinkB1.SetBounds(440, 215, 55, 55)
        Me.CmpC1.Name = "CmpC1"
        Me.CmpC1.PathwayPosition = KinGUIIControls.ePosition.C1
        Me.CmpC1.SetBounds(550, 270, 90, 50)
        Me.SinkC1.Name = "SinkC1"
        Me.SinkC1.PathwayPosition = KinGUIIControls.ePosition.Sink
        Me.SinkC1.SinkParentPosition = KinGUIIControls.ePosition.C1
        Me.SinkC1.SetBounds(700, 215, 55, 55)
        Me.CmpD1.Name = "CmpD1"
        Me.CmpD1.PathwayPosition = KinGUIIControls.ePosition.D1
        Me.CmpD1.SetBounds(810, 270, 90, 50)
        Me.SinkD1.Name = "SinkD1"
        Me.SinkD1.PathwayPosition = KinGUIIControls.ePosition.Sink
        Me.SinkD1.SinkParentPosition = KinGUIIControls.ePosition.D1
        Me.SinkD1.SetBounds(960, 215, 55, 55)
        Me.CmpA2.Name = "CmpA2"
        Me.CmpA2.PathwayPosition = KinGUIIControls.ePosition.A2
        Me.CmpA2.SetBounds(30, 450, 90, 50)
        Me.SinkA2.Name = "SinkA2"
        Me.SinkA2.PathwayPosition = KinGUIIControls.ePosition.Sink
        Me.SinkA2.SinkParentPosition = KinGUIIControls.ePosition.A2
        Me.SinkA2.SetBounds(180, 395, 55, 55)
        Me.CmpB2.Name = "CmpB2"
        Me.CmpB2.PathwayPosition = KinGUIIControls.ePosition.B2
        Me.CmpB2.SetBounds(290, 450, 90, 50)
        Me.SinkB2.Name = "SinkB2"
        Me.SinkB2.PathwayPosition = KinGUIIControls.ePosition.Sink
        Me.SinkB2.SinkParentPosition = KinGUIIControls.ePosition.B2
        Me.SinkB2.SetBounds(440, 395, 55, 55)
        Me.CmpC2.Name = "CmpC2"
        Me.CmpC2.PathwayPosition = KinGUIIControls.ePosition.C2
        Me.CmpC2.SetBounds(550, 450, 90, 50)
        Me.SinkC2.Name = "SinkC2"
        Me.SinkC2.PathwayPosition = KinGUIIControls.ePosition.Sink
        Me.SinkC2.SinkParentPosition = KinGUIIControls.ePosition.C2
        Me.SinkC2.SetBounds(700, 395, 55, 55)
        Me.CmpD2.Name = "CmpD2"
        Me.CmpD2.PathwayPosition = KinGUIIControls.ePosition.D2
        Me.CmpD2.SetBounds(810, 450, 90, 50)
        Me.SinkD2.Name = "SinkD2"
        Me.SinkD2.PathwayPosition = KinGUIIControls.ePosition.Sink
        Me.SinkD2.SinkParentPosition = KinGUIIControls.ePosition.D2
        Me.SinkD2.SetBounds(960, 395, 55, 55)
        Me.CmpA3.Name = "CmpA3"
        Me.CmpA3.PathwayPosition = KinGUIIControls.ePosition.A3
        Me.CmpA3.SetBounds(30, 630, 90, 50)
        Me.SinkA3.Name = "SinkA3"
        Me.SinkA3.PathwayPosition = KinGUIIControls.ePosition.Sink
        Me.SinkA3.SinkParentPosition = KinGUIIControls.ePosition.A3
        Me.SinkA3.SetBounds(180, 575, 55, 55)
        Me.CmpB3.Name = "CmpB3"
        Me.CmpB3.PathwayPosition = KinGUIIControls.ePosition.B3
        Me.CmpB3.SetBounds(290, 630, 90, 50)
        Me.SinkB3.Name = "SinkB3"
        Me.SinkB3.PathwayPosition = KinGUIIControls.ePosition.Sink
        Me.SinkB3.SinkParentPosition = KinGUIIControls.ePosition.B3
        Me.SinkB3.SetBounds(440, 575, 55, 55)
        Me.CmpC3.Name = "CmpC3"
        Me.CmpC3.PathwayPosition = KinGUIIControls.ePosition.C3
        Me.CmpC3.SetBounds(550, 630, 90, 50)
        Me.SinkC3.Name = "SinkC3"
        Me.SinkC3.PathwayPosition = KinGUIIControls.ePosition.Sink
        Me.SinkC3.SinkParentPosition = KinGUIIControls.ePosition.C3
        Me.SinkC3.SetBounds(700, 575, 55, 55)
        Me.CmpD3.Name = "CmpD3"
        Me.CmpD3.PathwayPosition = KinGUIIControls.ePosition.D3
        Me.CmpD3.SetBounds(810, 630, 90, 50)
        Me.SinkD3.Name = "SinkD3"
        Me.SinkD3.PathwayPosition = KinGUIIControls.ePosition.Sink
        Me.SinkD3.SinkParentPosition = KinGUIIControls.ePosition.D3
        Me.SinkD3.SetBounds(960, 575, 55, 55)
        '
        'Arrows from parent to metabolite or sink
        '
        Me.ArrowA0A1.Name = "ArrowA0A1"
        Me.ArrowA0A1.ParentPosition = KinGUIIControls.ePosition.A0
        Me.ArrowA0A1.MetabolitePosition = KinGUIIControls.ePosition.A1
        Me.ArrowA0A1.Par2MetDirection = KinGUIIControls.Arrow.eArrowDirection.UpMid_to_DownMid
        Me.ArrowA0A1.SetBounds(60, 140, 30, 130)
        Me.KinGUIIArrow2.Name = "KinGUIIArrow2"
        Me.KinGUIIArrow2.ParentPosition = KinGUIIControls.ePosition.A0
        Me.KinGUIIArrow2.MetabolitePosition = KinGUIIControls.ePosition.B1
        Me.KinGUIIArrow2.Par2MetDirection = KinGUIIControls.Arrow.eArrowDirection.UpMid_to_DownMid
        Me.KinGUIIArrow2.SetBounds(320, 140, 30, 130)
        Me.KinGUIIArrow3.Name = "KinGUIIArrow3"
        Me.KinGUIIArrow3.ParentPosition = KinGUIIControls.ePosition.A0
        Me.KinGUIIArrow3.MetabolitePosition = KinGUIIControls.ePosition.C1
        Me.KinGUIIArrow3.Par2MetDirection = KinGUIIControls.Arrow.eArrowDirection.UpMid_to_DownMid
        Me.KinGUIIArrow3.SetBounds(580, 140, 30, 130)
        Me.KinGUIIArrow4.Name = "KinGUIIArrow4"
        Me.KinGUIIArrow4.ParentPosition = KinGUIIControls.ePosition.A0
        Me.KinGUIIArrow4.MetabolitePosition = KinGUIIControls.ePosition.D1
        Me.KinGUIIArrow4.Par2MetDirection = KinGUIIControls.Arrow.eArrowDirection.UpMid_to_DownMid
        Me.KinGUIIArrow4.SetBounds(840, 140, 30, 130)
        Me.ArrowA0Sink.Name = "ArrowA0Sink"
        Me.ArrowA0Sink.ParentPosition = KinGUIIControls.ePosition.A0
        Me.ArrowA0Sink.MetabolitePosition = KinGUIIControls.ePosition.Sink
        Me.ArrowA0Sink.SinkParentPosition = KinGUIIControls.ePosition.A0
        Me.ArrowA0Sink.Par2MetDirection = KinGUIIControls.Arrow.eArrowDirection.DownLeft_to_UpRight
        Me.ArrowA0Sink.SetBounds(900, 60, 60, 30)
        Me.KinGUIIArrow5.Name = "KinGUIIArrow5"
        Me.KinGUIIArrow5.ParentPosition = KinGUIIControls.ePosition.A1
        Me.KinGUIIArrow5.MetabolitePosition = KinGUIIControls.ePosition.A2
        Me.KinGUIIArrow5.Par2MetDirection = KinGUIIControls.Arrow.eArrowDirection.UpMid_to_DownMid
        Me.KinGUIIArrow5.SetBounds(60, 320, 30, 130)
        Me.KinGUIIArrow6.Name = "KinGUIIArrow6"
        Me.KinGUIIArrow6.ParentPosition = KinGUIIControls.ePosition.A2
        Me.KinGUIIArrow6.MetabolitePosition = KinGUIIControls.ePosition.A3
        Me.KinGUIIArrow6.Par2MetDirection = KinGUIIControls.Arrow.eArrowDirection.UpMid_to_DownMid
        Me.KinGUIIArrow6.SetBounds(60, 500, 30, 130)
        Me.KinGUIIArrow7.Name = "KinGUIIArrow7"
        Me.KinGUIIArrow7.ParentPosition = KinGUIIControls.ePosition.B1
        Me.KinGUIIArrow7.MetabolitePosition = KinGUIIControls.ePosition.B2
        Me.KinGUIIArrow7.Par2MetDirection = KinGUIIControls.Arrow.eArrowDirection.UpMid_to_DownMid
        Me.KinGUIIArrow7.SetBounds(320, 320, 30, 130)
        Me.KinGUIIArrow8.Name = "KinGUIIArrow8"
        Me.KinGUIIArrow8.ParentPosition = KinGUIIControls.ePosition.B2
        Me.KinGUIIArrow8.MetabolitePosition = KinGUIIControls.ePosition.B3
        Me.KinGUIIArrow8.Par2MetDirection = KinGUIIControls.Arrow.eArrowDirection.UpMid_to_DownMid
        Me.KinGUIIArrow8.SetBounds(320, 500, 30, 130)
        Me.KinGUIIArrow9.Name = "KinGUIIArrow9"
        Me.KinGUIIArrow9.ParentPosition = KinGUIIControls.ePosition.C1
        Me.KinGUIIArrow9.MetabolitePosition = KinGUIIControls.ePosition.C2
        Me.KinGUIIArrow9.Par2MetDirection = KinGUIIControls.Arrow.eArrowDirection.UpMid_to_DownMid
        Me.KinGUIIArrow9.SetBounds(580, 320, 30, 130)
        Me.KinGUIIArrow10.Name = "KinGUIIArrow10"
        Me.KinGUIIArrow10.ParentPosition = KinGUIIControls.ePosition.C2
        Me.KinGUIIArrow10.MetabolitePosition = KinGUIIControls.ePosition.C3
        Me.KinGUIIArrow10.Par2MetDirection = KinGUIIControls.Arrow.eArrowDirection.UpMid_to_DownMid
        Me.KinGUIIArrow10.SetBounds(580, 500, 30, 130)
        Me.KinGUIIArrow11.Name = "KinGUIIArrow11"
        Me.KinGUIIArrow11.ParentPosition = KinGUIIControls.ePosition.D1
        Me.KinGUIIArrow11.MetabolitePosition = KinGUIIControls.ePosition.D2
        Me.KinGUIIArrow11.Par2MetDirection = KinGUIIControls.Arrow.eArrowDirection.UpMid_to_DownMid
        Me.KinGUIIArrow11.SetBounds(840, 320, 30, 130)
        Me.KinGUIIArrow12.Name = "KinGUIIArrow12"
        Me.KinGUIIArrow12.ParentPosition = KinGUIIControls.ePosition.D2
        Me.KinGUIIArrow12.MetabolitePosition = KinGUIIControls.ePosition.D3
        Me.KinGUIIArrow12.Par2MetDirection = KinGUIIControls.Arrow.eArrowDirection.UpMid_to_DownMid
        Me.KinGUIIArrow12.SetBounds(840, 500, 30, 130)
        Me.KinGUIIArrow13.Name = "KinGUIIArrow13"
        Me.KinGUIIArrow13.ParentPosition = KinGUIIControls.ePosition.A1
        Me.KinGUIIArrow13.MetabolitePosition = KinGUIIControls.ePosition.B1
        Me.KinGUIIArrow13.Par2MetDirection = KinGUIIControls.Arrow.eArrowDirection.MidLeft_to_MidRight
        Me.KinGUIIArrow13.SetBounds(120, 280, 170, 30)
        Me.KinGUIIArrow14.Name = "KinGUIIArrow14"
        Me.KinGUIIArrow14.ParentPosition = KinGUIIControls.ePosition.B1
        Me.KinGUIIArrow14.MetabolitePosition = KinGUIIControls.ePosition.C1
        Me.KinGUIIArrow14.Par2MetDirection = KinGUIIControls.Arrow.eArrowDirection.MidLeft_to_MidRight
        Me.KinGUIIArrow14.SetBounds(380, 280, 170, 30)
        Me.KinGUIIArrow15.Name = "KinGUIIArrow15"
        Me.KinGUIIArrow15.ParentPosition = KinGUIIControls.ePosition.C1
        Me.KinGUIIArrow15.MetabolitePosition = KinGUIIControls.ePosition.D1
        Me.KinGUIIArrow15.Par2MetDirection = KinGUIIControls.Arrow.eArrowDirection.MidLeft_to_MidRight
        Me.KinGUIIArrow15.SetBounds(640, 280, 170, 30)
        Me.KinGUIIArrow16.Name = "KinGUIIArrow16"
        Me.KinGUIIArrow16.ParentPosition = KinGUIIControls.ePosition.A2
        Me.KinGUIIArrow16.MetabolitePosition = KinGUIIControls.ePosition.B2
        Me.KinGUIIArrow16.Par2MetDirection = KinGUIIControls.Arrow.eArrowDirection.MidLeft_to_MidRight
        Me.KinGUIIArrow16.SetBounds(120, 460, 170, 30)
        Me.KinGUIIArrow17.Name = "KinGUIIArrow17"
        Me.KinGUIIArrow17.ParentPosition = KinGUIIControls.ePosition.B2
        Me.KinGUIIArrow17.MetabolitePosition = KinGUIIControls.ePosition.C2
        Me.KinGUIIArrow17.Par2MetDirection = KinGUIIControls.Arrow.eArrowDirection.MidLeft_to_MidRight
        Me.KinGUIIArrow17.SetBounds(380, 460, 170, 30)
        Me.KinGUIIArrow18.Name = "KinGUIIArrow18"
        Me.KinGUIIArrow18.ParentPosition = KinGUIIControls.ePosition.C2
        Me.KinGUIIArrow18.MetabolitePosition = KinGUIIControls.ePosition.D2
        Me.KinGUIIArrow18.Par2MetDirection = KinGUIIControls.Arrow.eArrowDirection.MidLeft_to_MidRight
        Me.KinGUIIArrow18.SetBounds(640, 460, 170, 30)
        Me.KinGUIIArrow19.Name = "KinGUIIArrow19"
        Me.KinGUIIArrow19.ParentPosition = KinGUIIControls.ePosition.A3
        Me.KinGUIIArrow19.MetabolitePosition = KinGUIIControls.ePosition.B3
        Me.KinGUIIArrow19.Par2MetDirection = KinGUIIControls.Arrow.eArrowDirection.MidLeft_to_MidRight
        Me.KinGUIIArrow19.SetBounds(120, 640, 170, 30)
        Me.KinGUIIArrow20.Name = "KinGUIIArrow20"
        Me.KinGUIIArrow20.ParentPosition = KinGUIIControls.ePosition.B3
        Me.KinGUIIArrow20.MetabolitePosition = KinGUIIControls.ePosition.C3
        Me.KinGUIIArrow20.Par2MetDirection = KinGUIIControls.Arrow.eArrowDirection.MidLeft_to_MidRight
        Me.KinGUIIArrow20.SetBounds(380, 640, 170, 30)
        Me.KinGUIIArrow21.Name = "KinGUIIArrow21"
        Me.KinGUIIArrow21.ParentPosition = KinGUIIControls.ePosition.C3
        Me.KinGUIIArrow21.MetabolitePosition = KinGUIIControls.ePosition.D3
        Me.KinGUIIArrow21.Par2MetDirection = KinGUIIControls.Arrow.eArrowDirection.MidLeft_to_MidRight
        Me.KinGUIIArrow21.SetBounds(640, 640, 170, 30)
        Me.KinGUIIArrow22.Name = "KinGUIIArrow22"
        Me.KinGUIIArrow22.ParentPosition = KinGUIIControls.ePosition.A1
        Me.KinGUIIArrow22.MetabolitePosition = KinGUIIControls.ePosition.B2
        Me.KinGUIIArrow22.Par2MetDirection = KinGUIIControls.Arrow.eArrowDirection.UpLeft_to_DownRight
        Me.KinGUIIArrow22.SetBounds(120, 320, 170, 130)
        Me.KinGUIIArrow23.Name = "KinGUIIArrow23"
        Me.KinGUIIArrow23.ParentPosition = KinGUIIControls.ePosition.B1
        Me.KinGUIIArrow23.MetabolitePosition = KinGUIIControls.ePosition.C2
        Me.KinGUIIArrow23.Par2MetDirection = KinGUIIControls.Arrow.eArrowDirection.UpLeft_to_DownRight
        Me.KinGUIIArrow23.SetBounds(380, 320, 170, 130)
        Me.KinGUIIArrow24.Name = "KinGUIIArrow24"
        Me.KinGUIIArrow24.ParentPosition = KinGUIIControls.ePosition.C1
        Me.KinGUIIArrow24.MetabolitePosition = KinGUIIControls.ePosition.D2
        Me.KinGUIIArrow24.Par2MetDirection = KinGUIIControls.Arrow.eArrowDirection.UpLeft_to_DownRight
        Me.KinGUIIArrow24.SetBounds(640, 320, 170, 130)
        Me.KinGUIIArrow25.Name = "KinGUIIArrow25"
        Me.KinGUIIArrow25.ParentPosition = KinGUIIControls.ePosition.A2
        Me.KinGUIIArrow25.MetabolitePosition = KinGUIIControls.ePosition.B3
        Me.KinGUIIArrow25.Par2MetDirection = KinGUIIControls.Arrow.eArrowDirection.UpLeft_to_DownRight
        Me.KinGUIIArrow25.SetBounds(120, 500, 170, 130)
        Me.KinGUIIArrow26.Name = "KinGUIIArrow26"
        Me.KinGUIIArrow26.ParentPosition = KinGUIIControls.ePosition.B2
        Me.KinGUIIArrow26.MetabolitePosition = KinGUIIControls.ePosition.C3
        Me.KinGUIIArrow26.Par2MetDirection = KinGUIIControls.Arrow.eArrowDirection.UpLeft_to_DownRight
        Me.KinGUIIArrow26.SetBounds(380, 500, 170, 130)
        Me.KinGUIIArrow27.Name = "KinGUIIArrow27"
        Me.KinGUIIArrow27.ParentPosition = KinGUIIControls.ePosition.C2
        Me.KinGUIIArrow27.MetabolitePosition = KinGUIIControls.ePosition.D3
        Me.KinGUIIArrow27.Par2MetDirection = KinGUIIControls.Arrow.eArrowDirection.UpLeft_to_DownRight
        Me.KinGUIIArrow27.SetBounds(640, 500, 170, 130)
        Me.KinGUIIArrow28.Name = "KinGUIIArrow28"
        Me.KinGUIIArrow28.ParentPosition = KinGUIIControls.ePosition.A1
        Me.KinGUIIArrow28.MetabolitePosition = KinGUIIControls.ePosition.Sink
        Me.KinGUIIArrow28.SinkParentPosition = KinGUIIControls.ePosition.A1
        Me.KinGUIIArrow28.Par2MetDirection = KinGUIIControls.Arrow.eArrowDirection.DownLeft_to_UpRight
        Me.KinGUIIArrow28.SetBounds(120, 240, 60, 30)
        Me.KinGUIIArrow29.Name = "KinGUIIArrow29"
        Me.KinGUIIArrow29.ParentPosition = KinGUIIControls.ePosition.B1
        Me.KinGUIIArrow29.MetabolitePosition = KinGUIIControls.ePosition.Sink
        Me.KinGUIIArrow29.SinkParentPosition = KinGUIIControls.ePosition.B1
        Me.KinGUIIArrow29.Par2MetDirection = KinGUIIControls.Arrow.eArrowDirection.DownLeft_to_UpRight
        Me.KinGUIIArrow29.SetBounds(380, 240, 60, 30)
        Me.KinGUIIArrow30.Name = "KinGUIIArrow30"
        Me.KinGUIIArrow30.ParentPosition = KinGUIIControls.ePosition.C1
        Me.KinGUIIArrow30.MetabolitePosition = KinGUIIControls.ePosition.Sink
        Me.KinGUIIArrow30.SinkParentPosition = KinGUIIControls.ePosition.C1
        Me.KinGUIIArrow30.Par2MetDirection = KinGUIIControls.Arrow.eArrowDirection.DownLeft_to_UpRight
        Me.KinGUIIArrow30.SetBounds(640, 240, 60, 30)
        Me.KinGUIIArrow31.Name = "KinGUIIArrow31"
        Me.KinGUIIArrow31.ParentPosition = KinGUIIControls.ePosition.D1
        Me.KinGUIIArrow31.MetabolitePosition = KinGUIIControls.ePosition.Sink
        Me.KinGUIIArrow31.SinkParentPosition = KinGUIIControls.ePosition.D1
        Me.KinGUIIArrow31.Par2MetDirection = KinGUIIControls.Arrow.eArrowDirection.DownLeft_to_UpRight
        Me.KinGUIIArrow31.SetBounds(900, 240, 60, 30)
        Me.KinGUIIArrow32.Name = "KinGUIIArrow32"
        Me.KinGUIIArrow32.ParentPosition = KinGUIIControls.ePosition.A2
        Me.KinGUIIArrow32.MetabolitePosition = KinGUIIControls.ePosition.Sink
        Me.KinGUIIArrow32.SinkParentPosition = KinGUIIControls.ePosition.A2
        Me.KinGUIIArrow32.Par2MetDirection = KinGUIIControls.Arrow.eArrowDirection.DownLeft_to_UpRight
        Me.KinGUIIArrow32.SetBounds(120, 420, 60, 30)
        Me.KinGUIIArrow33.Name = "KinGUIIArrow33"
        Me.KinGUIIArrow33.ParentPosition = KinGUIIControls.ePosition.B2
        Me.KinGUIIArrow33.MetabolitePosition = KinGUIIControls.ePosition.Sink
        Me.KinGUIIArrow33.SinkParentPosition = KinGUIIControls.ePosition.B2
        Me.KinGUIIArrow33.Par2MetDirection = KinGUIIControls.Arrow.eArrowDirection.DownLeft_to_UpRight
        Me.KinGUIIArrow33.SetBounds(380, 420, 60, 30)
        Me.KinGUIIArrow34.Name = "KinGUIIArrow34"
        Me.KinGUIIArrow34.ParentPosition = KinGUIIControls.ePosition.C2
        Me.KinGUIIArrow34.MetabolitePosition = KinGUIIControls.ePosition.Sink
        Me.KinGUIIArrow34.SinkParentPosition = KinGUIIControls.ePosition.C2
        Me.KinGUIIArrow34.Par2MetDirection = KinGUIIControls.Arrow.eArrowDirection.DownLeft_to_UpRight
        Me.KinGUIIArrow34.SetBounds(640, 420, 60, 30)
        Me.KinGUIIArrow35.Name = "KinGUIIArrow35"
        Me.KinGUIIArrow35.ParentPosition = KinGUIIControls.ePosition.D2
        Me.KinGUIIArrow35.MetabolitePosition = KinGUIIControls.ePosition.Sink
        Me.KinGUIIArrow35.SinkParentPosition = KinGUIIControls.ePosition.D2
        Me.KinGUIIArrow35.Par2MetDirection = KinGUIIControls.Arrow.eArrowDirection.DownLeft_to_UpRight
        Me.KinGUIIArrow35.SetBounds(900, 420, 60, 30)
        Me.KinGUIIArrow36.Name = "KinGUIIArrow36"
        Me.KinGUIIArrow36.ParentPosition = KinGUIIControls.ePosition.A3
        Me.KinGUIIArrow36.MetabolitePosition = KinGUIIControls.ePosition.Sink
        Me.KinGUIIArrow36.SinkParentPosition = KinGUIIControls.ePosition.A3
        Me.KinGUIIArrow36.Par2MetDirection = KinGUIIControls.Arrow.eArrowDirection.DownLeft_to_UpRight
        Me.KinGUIIArrow36.SetBounds(120, 600, 60, 30)
        Me.KinGUIIArrow37.Name = "KinGUIIArrow37"
        Me.KinGUIIArrow37.ParentPosition = KinGUIIControls.ePosition.B3
        Me.KinGUIIArrow37.MetabolitePosition = KinGUIIControls.ePosition.Sink
        Me.KinGUIIArrow37.SinkParentPosition = KinGUIIControls.ePosition.B3
        Me.KinGUIIArrow37.Par2MetDirection = KinGUIIControls.Arrow.eArrowDirection.DownLeft_to_UpRight
        Me.KinGUIIArrow37.SetBounds(380, 600, 60, 30)
        Me.KinGUIIArrow38.Name = "KinGUIIArrow38"
        Me.KinGUIIArrow38.ParentPosition = KinGUIIControls.ePosition.C3
        Me.KinGUIIArrow38.MetabolitePosition = KinGUIIControls.ePosition.Sink
        Me.KinGUIIArrow38.SinkParentPosition = KinGUIIControls.ePosition.C3
        Me.KinGUIIArrow38.Par2MetDirection = KinGUIIControls.Arrow.eArrowDirection.DownLeft_to_UpRight
        Me.KinGUIIArrow38.SetBounds(640, 600, 60, 30)
        Me.KinGUIIArrow39.Name = "KinGUIIArrow39"
        Me.KinGUIIArrow39.ParentPosition = KinGUIIControls.ePosition.D3
        Me.KinGUIIArrow39.MetabolitePosition = KinGUIIControls.ePosition.Sink
        Me.KinGUIIArrow39.SinkParentPosition = KinGUIIControls.ePosition.D3
        Me.KinGUIIArrow39.Par2MetDirection = KinGUIIControls.Arrow.eArrowDirection.DownLeft_to_UpRight
        Me.KinGUIIArrow39.SetBounds(900, 600, 60, 30)
        '
        'frmPathWay
        '
        Me.ClientSize = New System.Drawing.Size(1040, 740)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.CmpA0, Me.CmpA1, Me.CmpB1, Me.CmpC1, Me.CmpD1, Me.CmpA2, Me.CmpB2, Me.CmpC2, Me.CmpD2, Me.CmpA3, Me.CmpB3, Me.CmpC3, Me.CmpD3, Me.SinkA0, Me.SinkA1, Me.SinkB1, Me.SinkC1, Me.SinkD1, Me.SinkA2, Me.SinkB2, Me.SinkC2, Me.SinkD2, Me.SinkA3, Me.SinkB3, Me.SinkC3, Me.SinkD3, Me.ArrowA0A1, Me.KinGUIIArrow2, Me.KinGUIIArrow3, Me.KinGUIIArrow4, Me.ArrowA0Sink, Me.KinGUIIArrow5, Me.KinGUIIArrow6, Me.KinGUIIArrow7, Me.KinGUIIArrow8, Me.KinGUIIArrow9, Me.KinGUIIArrow10, Me.KinGUIIArrow11, Me.KinGUIIArrow12, Me.KinGUIIArrow13, Me.KinGUIIArrow14, Me.KinGUIIArrow15, Me.KinGUIIArrow16, Me.KinGUIIArrow17, Me.KinGUIIArrow18, Me.KinGUIIArrow19, Me.KinGUIIArrow20, Me.KinGUIIArrow21, Me.KinGUIIArrow22, Me.KinGUIIArrow23, Me.KinGUIIArrow24, Me.KinGUIIArrow25, Me.KinGUIIArrow26, Me.KinGUIIArrow27, Me.KinGUIIArrow28, Me.KinGUIIArrow29, Me.KinGUIIArrow30, Me.KinGUIIArrow31, Me.KinGUIIArrow32, Me.KinGUIIArrow33, Me.KinGUIIArrow34, Me.KinGUIIArrow35, Me.KinGUIIArrow36, Me.KinGUIIArrow37, Me.KinGUIIArrow38, Me.KinGUIIArrow39})
        Me.Controls.Add(Me.StatusStrip)
        Me.Controls.Add(Me.MenuStrip)
        Me.MainMenuStrip = Me.MenuStrip
        Me.Name = "frmPathWay"
        Me.Text = "KinGUII v2.1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
