<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmModelProperties
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.tcKinetics = New System.Windows.Forms.TabControl()
        Me.tpOverview = New System.Windows.Forms.TabPage()
        Me.tpDetail = New System.Windows.Forms.TabPage()
        Me.pgOverview = New PropertyGridEx.PropertyGridEx()
        Me.pgDetail = New PropertyGridEx.PropertyGridEx()
        Me.pgData = New PropertyGridEx.PropertyGridEx()
        Me.btnM0 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Panel1.Controls.Add(Me.tcKinetics)
        Me.SplitContainer1.Panel2.Controls.Add(Me.pgData)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnM0)
        Me.tcKinetics.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcKinetics.TabPages.AddRange(New System.Windows.Forms.TabPage() {Me.tpOverview, Me.tpDetail})
        Me.tpOverview.Text = "Kinetics"
        Me.tpOverview.Controls.Add(Me.pgOverview)
        Me.tpDetail.Text = "Parameters"
        Me.tpDetail.Controls.Add(Me.pgDetail)
        Me.pgOverview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pgOverview.Name = "pgOverview"
        Me.pgDetail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pgDetail.Name = "pgDetail"
        Me.pgData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pgData.Name = "pgData"
        '
        'btnM0
        '
        Me.btnM0.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnM0.Name = "btnM0"
        Me.btnM0.Text = "M0 for all kinetics"
        '
        'frmModelProperties
        '
        Me.ClientSize = New System.Drawing.Size(860, 560)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "frmModelProperties"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents tcKinetics As System.Windows.Forms.TabControl
    Friend WithEvents tpOverview As System.Windows.Forms.TabPage
    Friend WithEvents tpDetail As System.Windows.Forms.TabPage
    Friend WithEvents pgOverview As PropertyGridEx.PropertyGridEx
    Friend WithEvents pgDetail As PropertyGridEx.PropertyGridEx
    Friend WithEvents pgData As PropertyGridEx.PropertyGridEx
    Friend WithEvents btnM0 As System.Windows.Forms.Button
End Class
