Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmViewScript
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmViewScript))
        Me.txtRScript = New System.Windows.Forms.TextBox()
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.tsmiSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSaveScripts = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSaveBatchFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.stlblViewScript = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsprogressbar = New System.Windows.Forms.ToolStripProgressBar()
        Me.PGridSripts = New PropertyGridEx.PropertyGridEx()
        Me.tcScripts = New System.Windows.Forms.TabControl()
        Me.tpSFO = New System.Windows.Forms.TabPage()
        Me.rtfSFO = New System.Windows.Forms.RichTextBox()
        Me.tpDFOP = New System.Windows.Forms.TabPage()
        Me.rtfDFOP = New System.Windows.Forms.RichTextBox()
        Me.tpHS = New System.Windows.Forms.TabPage()
        Me.rtfHS = New System.Windows.Forms.RichTextBox()
        Me.tpFOMC = New System.Windows.Forms.TabPage()
        Me.rtfFOMC = New System.Windows.Forms.RichTextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.MenuStrip.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        Me.tcScripts.SuspendLayout()
        Me.tpSFO.SuspendLayout()
        Me.tpDFOP.SuspendLayout()
        Me.tpHS.SuspendLayout()
        Me.tpFOMC.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtRScript
        '
        Me.txtRScript.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRScript.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRScript.Location = New System.Drawing.Point(1092, 530)
        Me.txtRScript.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.txtRScript.Multiline = True
        Me.txtRScript.Name = "txtRScript"
        Me.txtRScript.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtRScript.Size = New System.Drawing.Size(0, 147)
        Me.txtRScript.TabIndex = 0
        Me.txtRScript.WordWrap = False
        '
        'MenuStrip
        '
        Me.MenuStrip.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiSave})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Padding = New System.Windows.Forms.Padding(10, 3, 0, 3)
        Me.MenuStrip.Size = New System.Drawing.Size(1073, 28)
        Me.MenuStrip.TabIndex = 1
        Me.MenuStrip.Text = "MenuStrip1"
        '
        'tsmiSave
        '
        Me.tsmiSave.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiSaveScripts, Me.tsmiSaveBatchFile})
        Me.tsmiSave.Name = "tsmiSave"
        Me.tsmiSave.Size = New System.Drawing.Size(60, 22)
        Me.tsmiSave.Text = "&Save"
        '
        'tsmiSaveScripts
        '
        Me.tsmiSaveScripts.Name = "tsmiSaveScripts"
        Me.tsmiSaveScripts.Size = New System.Drawing.Size(326, 22)
        Me.tsmiSaveScripts.Text = "Script(s)"
        '
        'tsmiSaveBatchFile
        '
        Me.tsmiSaveBatchFile.Name = "tsmiSaveBatchFile"
        Me.tsmiSaveBatchFile.Size = New System.Drawing.Size(326, 22)
        Me.tsmiSaveBatchFile.Text = "Batch file and Script(s)"
        '
        'StatusStrip
        '
        Me.StatusStrip.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.stlblViewScript, Me.tsprogressbar})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 777)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Padding = New System.Windows.Forms.Padding(2, 0, 23, 0)
        Me.StatusStrip.Size = New System.Drawing.Size(1073, 22)
        Me.StatusStrip.TabIndex = 2
        Me.StatusStrip.Text = "StatusStrip1"
        '
        'stlblViewScript
        '
        Me.stlblViewScript.Name = "stlblViewScript"
        Me.stlblViewScript.Size = New System.Drawing.Size(0, 17)
        '
        'tsprogressbar
        '
        Me.tsprogressbar.Name = "tsprogressbar"
        Me.tsprogressbar.Size = New System.Drawing.Size(100, 16)
        Me.tsprogressbar.Visible = False
        '
        'PGridSripts
        '
        '
        'PGridSripts.DocCommentDescription
        '
        Me.PGridSripts.DocCommentDescription.AutoEllipsis = True
        Me.PGridSripts.DocCommentDescription.Cursor = System.Windows.Forms.Cursors.Default
        Me.PGridSripts.DocCommentDescription.Location = New System.Drawing.Point(3, 24)
        Me.PGridSripts.DocCommentDescription.Margin = New System.Windows.Forms.Padding(287, 0, 287, 0)
        Me.PGridSripts.DocCommentDescription.Name = ""
        Me.PGridSripts.DocCommentDescription.Size = New System.Drawing.Size(272, 31)
        Me.PGridSripts.DocCommentDescription.TabIndex = 1
        Me.PGridSripts.DocCommentImage = Nothing
        '
        'PGridSripts.DocCommentTitle
        '
        Me.PGridSripts.DocCommentTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.PGridSripts.DocCommentTitle.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold)
        Me.PGridSripts.DocCommentTitle.Location = New System.Drawing.Point(3, 3)
        Me.PGridSripts.DocCommentTitle.Margin = New System.Windows.Forms.Padding(287, 0, 287, 0)
        Me.PGridSripts.DocCommentTitle.Name = ""
        Me.PGridSripts.DocCommentTitle.Size = New System.Drawing.Size(272, 21)
        Me.PGridSripts.DocCommentTitle.TabIndex = 0
        Me.PGridSripts.DocCommentTitle.UseMnemonic = False
        Me.PGridSripts.Location = New System.Drawing.Point(1172, 346)
        Me.PGridSripts.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.PGridSripts.Name = "PGridSripts"
        Me.PGridSripts.Size = New System.Drawing.Size(278, 144)
        Me.PGridSripts.TabIndex = 3
        '
        'PGridSripts.ToolStrip
        '
        Me.PGridSripts.ToolStrip.AccessibleName = "ToolBar"
        Me.PGridSripts.ToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.ToolBar
        Me.PGridSripts.ToolStrip.AllowMerge = False
        Me.PGridSripts.ToolStrip.AutoSize = False
        Me.PGridSripts.ToolStrip.CanOverflow = False
        Me.PGridSripts.ToolStrip.Dock = System.Windows.Forms.DockStyle.None
        Me.PGridSripts.ToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.PGridSripts.ToolStrip.Location = New System.Drawing.Point(0, 1)
        Me.PGridSripts.ToolStrip.Name = ""
        Me.PGridSripts.ToolStrip.Padding = New System.Windows.Forms.Padding(172, 0, 103, 0)
        Me.PGridSripts.ToolStrip.Size = New System.Drawing.Size(278, 25)
        Me.PGridSripts.ToolStrip.TabIndex = 1
        Me.PGridSripts.ToolStrip.TabStop = True
        Me.PGridSripts.ToolStrip.Text = "PropertyGridToolBar"
        '
        'tcScripts
        '
        Me.tcScripts.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tcScripts.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.tcScripts.Controls.Add(Me.tpSFO)
        Me.tcScripts.Controls.Add(Me.tpDFOP)
        Me.tcScripts.Controls.Add(Me.tpHS)
        Me.tcScripts.Controls.Add(Me.tpFOMC)
        Me.tcScripts.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tcScripts.Location = New System.Drawing.Point(0, 37)
        Me.tcScripts.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.tcScripts.Name = "tcScripts"
        Me.tcScripts.SelectedIndex = 0
        Me.tcScripts.Size = New System.Drawing.Size(1073, 727)
        Me.tcScripts.TabIndex = 4
        '
        'tpSFO
        '
        Me.tpSFO.Controls.Add(Me.rtfSFO)
        Me.tpSFO.Location = New System.Drawing.Point(4, 30)
        Me.tpSFO.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.tpSFO.Name = "tpSFO"
        Me.tpSFO.Padding = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.tpSFO.Size = New System.Drawing.Size(1065, 693)
        Me.tpSFO.TabIndex = 0
        Me.tpSFO.Text = "Parent SFO"
        Me.tpSFO.UseVisualStyleBackColor = True
        '
        'rtfSFO
        '
        Me.rtfSFO.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtfSFO.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtfSFO.Location = New System.Drawing.Point(5, 4)
        Me.rtfSFO.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.rtfSFO.Name = "rtfSFO"
        Me.rtfSFO.Size = New System.Drawing.Size(1055, 685)
        Me.rtfSFO.TabIndex = 0
        Me.rtfSFO.Text = ""
        Me.ToolTip1.SetToolTip(Me.rtfSFO, "Right-Click to copy to clipboard")
        Me.rtfSFO.WordWrap = False
        '
        'tpDFOP
        '
        Me.tpDFOP.Controls.Add(Me.rtfDFOP)
        Me.tpDFOP.Location = New System.Drawing.Point(4, 30)
        Me.tpDFOP.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.tpDFOP.Name = "tpDFOP"
        Me.tpDFOP.Padding = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.tpDFOP.Size = New System.Drawing.Size(1065, 693)
        Me.tpDFOP.TabIndex = 1
        Me.tpDFOP.Text = "Parent DFOP"
        Me.tpDFOP.UseVisualStyleBackColor = True
        '
        'rtfDFOP
        '
        Me.rtfDFOP.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtfDFOP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtfDFOP.Location = New System.Drawing.Point(5, 4)
        Me.rtfDFOP.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.rtfDFOP.Name = "rtfDFOP"
        Me.rtfDFOP.Size = New System.Drawing.Size(1055, 685)
        Me.rtfDFOP.TabIndex = 0
        Me.rtfDFOP.Text = ""
        Me.ToolTip1.SetToolTip(Me.rtfDFOP, "Right-Click to copy to clipboard")
        Me.rtfDFOP.WordWrap = False
        '
        'tpHS
        '
        Me.tpHS.Controls.Add(Me.rtfHS)
        Me.tpHS.Location = New System.Drawing.Point(4, 30)
        Me.tpHS.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.tpHS.Name = "tpHS"
        Me.tpHS.Size = New System.Drawing.Size(1065, 693)
        Me.tpHS.TabIndex = 2
        Me.tpHS.Text = "Parent HS"
        Me.tpHS.UseVisualStyleBackColor = True
        '
        'rtfHS
        '
        Me.rtfHS.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtfHS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtfHS.Location = New System.Drawing.Point(0, 0)
        Me.rtfHS.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.rtfHS.Name = "rtfHS"
        Me.rtfHS.Size = New System.Drawing.Size(1065, 693)
        Me.rtfHS.TabIndex = 0
        Me.rtfHS.Text = ""
        Me.ToolTip1.SetToolTip(Me.rtfHS, "Right-Click to copy to clipboard")
        Me.rtfHS.WordWrap = False
        '
        'tpFOMC
        '
        Me.tpFOMC.Controls.Add(Me.rtfFOMC)
        Me.tpFOMC.Location = New System.Drawing.Point(4, 30)
        Me.tpFOMC.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.tpFOMC.Name = "tpFOMC"
        Me.tpFOMC.Size = New System.Drawing.Size(1065, 693)
        Me.tpFOMC.TabIndex = 3
        Me.tpFOMC.Text = "Parent FOMC"
        Me.tpFOMC.UseVisualStyleBackColor = True
        '
        'rtfFOMC
        '
        Me.rtfFOMC.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtfFOMC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtfFOMC.Location = New System.Drawing.Point(0, 0)
        Me.rtfFOMC.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.rtfFOMC.Name = "rtfFOMC"
        Me.rtfFOMC.Size = New System.Drawing.Size(1065, 693)
        Me.rtfFOMC.TabIndex = 0
        Me.rtfFOMC.Text = ""
        Me.ToolTip1.SetToolTip(Me.rtfFOMC, "Right-Click to copy to clipboard")
        Me.rtfFOMC.WordWrap = False
        '
        'frmViewScript
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(10.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1073, 799)
        Me.Controls.Add(Me.tcScripts)
        Me.Controls.Add(Me.PGridSripts)
        Me.Controls.Add(Me.StatusStrip)
        Me.Controls.Add(Me.txtRScript)
        Me.Controls.Add(Me.MenuStrip)
        Me.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip
        Me.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.Name = "frmViewScript"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmViewScript"
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.tcScripts.ResumeLayout(False)
        Me.tpSFO.ResumeLayout(False)
        Me.tpDFOP.ResumeLayout(False)
        Me.tpHS.ResumeLayout(False)
        Me.tpFOMC.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtRScript As System.Windows.Forms.TextBox
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents PGridSripts As PropertyGridEx.PropertyGridEx
    Friend WithEvents tcScripts As System.Windows.Forms.TabControl
    Friend WithEvents tpSFO As System.Windows.Forms.TabPage
    Friend WithEvents rtfSFO As System.Windows.Forms.RichTextBox
    Friend WithEvents tpDFOP As System.Windows.Forms.TabPage
    Friend WithEvents rtfDFOP As System.Windows.Forms.RichTextBox
    Friend WithEvents tpHS As System.Windows.Forms.TabPage
    Friend WithEvents rtfHS As System.Windows.Forms.RichTextBox
    Friend WithEvents tpFOMC As System.Windows.Forms.TabPage
    Friend WithEvents rtfFOMC As System.Windows.Forms.RichTextBox
    Friend WithEvents tsmiSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents stlblViewScript As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsprogressbar As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents tsmiSaveScripts As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiSaveBatchFile As System.Windows.Forms.ToolStripMenuItem
End Class
