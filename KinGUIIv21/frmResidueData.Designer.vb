<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmResidueData
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.dgvColumns = New System.Windows.Forms.DataGridView()
        Me.colName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colValues = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCompartment = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'dgvColumns
        '
        Me.dgvColumns.AllowUserToAddRows = False
        Me.dgvColumns.AllowUserToDeleteRows = False
        Me.dgvColumns.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colName, Me.colValues, Me.colCompartment})
        Me.dgvColumns.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvColumns.Name = "dgvColumns"
        Me.colName.HeaderText = "Column"
        Me.colName.ReadOnly = True
        Me.colValues.HeaderText = "Time: residue"
        Me.colValues.ReadOnly = True
        Me.colValues.Width = 420
        Me.colCompartment.HeaderText = "Compartment"
        '
        'btnOK
        '
        Me.btnOK.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Text = "OK"
        '
        'frmResidueData
        '
        Me.ClientSize = New System.Drawing.Size(720, 320)
        Me.Controls.Add(Me.dgvColumns)
        Me.Controls.Add(Me.btnOK)
        Me.Name = "frmResidueData"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents dgvColumns As System.Windows.Forms.DataGridView
    Friend WithEvents colName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colValues As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCompartment As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents btnOK As System.Windows.Forms.Button
End Class
