Option Compare Text

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmMCMCGraphs
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.tlpGraphs = New System.Windows.Forms.TableLayoutPanel()
        Me.picDensity = New System.Windows.Forms.PictureBox()
        Me.picCorrelation = New System.Windows.Forms.PictureBox()
        Me.tlpGraphs.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpGraphs
        '
        Me.tlpGraphs.ColumnCount = 2
        Me.tlpGraphs.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpGraphs.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpGraphs.Controls.Add(Me.picDensity, 0, 0)
        Me.tlpGraphs.Controls.Add(Me.picCorrelation, 1, 0)
        Me.tlpGraphs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpGraphs.Name = "tlpGraphs"
        Me.tlpGraphs.RowCount = 1
        '
        'picDensity
        '
        Me.picDensity.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picDensity.Name = "picDensity"
        Me.picDensity.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        '
        'picCorrelation
        '
        Me.picCorrelation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picCorrelation.Name = "picCorrelation"
        Me.picCorrelation.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        '
        'frmMCMCGraphs
        '
        Me.ClientSize = New System.Drawing.Size(1000, 520)
        Me.Controls.Add(Me.tlpGraphs)
        Me.Name = "frmMCMCGraphs"
        Me.Text = "MCMC graphs"
        Me.tlpGraphs.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents tlpGraphs As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents picDensity As System.Windows.Forms.PictureBox
    Friend WithEvents picCorrelation As System.Windows.Forms.PictureBox
End Class
