<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmOverview
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tscmbCompartment = New System.Windows.Forms.ToolStripComboBox()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.zedOverview = New ZedGraph.ZedGraphControl()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPageSummary = New System.Windows.Forms.TabPage()
        Me.TabPageAppendix = New System.Windows.Forms.TabPage()
        Me.dgvOverview = New System.Windows.Forms.DataGridView()
        Me.dgvKinetic = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvOVCompartment = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvOVDT50 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvOVChi2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvOVr2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvOVT = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvRank = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.rtbAppendix = New System.Windows.Forms.RichTextBox()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscmbCompartment})
        Me.tscmbCompartment.Name = "tscmbCompartment"
        Me.tscmbCompartment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Panel1.Controls.Add(Me.zedOverview)
        Me.SplitContainer1.Panel2.Controls.Add(Me.TabControl1)
        Me.zedOverview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.zedOverview.Name = "zedOverview"
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.TabPages.AddRange(New System.Windows.Forms.TabPage() {Me.TabPageSummary, Me.TabPageAppendix})
        Me.TabPageSummary.Text = "Summary"
        Me.TabPageSummary.Controls.Add(Me.dgvOverview)
        Me.TabPageAppendix.Text = "Appendix"
        Me.TabPageAppendix.Controls.Add(Me.rtbAppendix)
        '
        'dgvOverview
        '
        Me.dgvOverview.AllowUserToAddRows = False
        Me.dgvOverview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvOverview.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dgvKinetic, Me.dgvOVCompartment, Me.dgvOVDT50, Me.dgvOVChi2, Me.dgvOVr2, Me.dgvOVT, Me.dgvRank})
        Me.dgvKinetic.Name = "dgvKinetic"
        Me.dgvKinetic.HeaderText = "Kinetic"
        Me.dgvOVCompartment.Name = "dgvOVCompartment"
        Me.dgvOVCompartment.HeaderText = "Compartment"
        Me.dgvOVDT50.Name = "dgvOVDT50"
        Me.dgvOVDT50.HeaderText = "DT50"
        Me.dgvOVChi2.Name = "dgvOVChi2"
        Me.dgvOVChi2.HeaderText = "Chi2 err%"
        Me.dgvOVr2.Name = "dgvOVr2"
        Me.dgvOVr2.HeaderText = "r2"
        Me.dgvOVT.Name = "dgvOVT"
        Me.dgvOVT.HeaderText = "t-test"
        Me.dgvRank.Name = "dgvRank"
        Me.dgvRank.HeaderText = "Rank"
        Me.rtbAppendix.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'frmOverview
        '
        Me.ClientSize = New System.Drawing.Size(1000, 600)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "frmOverview"
        Me.Text = "KinGUII Viewer Overview"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tscmbCompartment As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents zedOverview As ZedGraph.ZedGraphControl
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPageSummary As System.Windows.Forms.TabPage
    Friend WithEvents TabPageAppendix As System.Windows.Forms.TabPage
    Friend WithEvents dgvOverview As System.Windows.Forms.DataGridView
    Friend WithEvents dgvKinetic As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvOVCompartment As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvOVDT50 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvOVChi2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvOVr2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvOVT As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvRank As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents rtbAppendix As System.Windows.Forms.RichTextBox
End Class
