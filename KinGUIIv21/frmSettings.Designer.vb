Option Compare Text

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettings
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSettings))
        Me.PGridSettings = New PropertyGridEx.PropertyGridEx
        Me.SuspendLayout()
        '
        'PGridSettings
        '
        Me.PGridSettings.DocCommentDescription.AutoEllipsis = True
        Me.PGridSettings.DocCommentDescription.Cursor = System.Windows.Forms.Cursors.Default
        Me.PGridSettings.DocCommentDescription.Location = New System.Drawing.Point(3, 18)
        Me.PGridSettings.DocCommentDescription.Name = ""
        Me.PGridSettings.DocCommentDescription.Size = New System.Drawing.Size(459, 37)
        Me.PGridSettings.DocCommentDescription.TabIndex = 1
        Me.PGridSettings.DocCommentImage = Nothing
        Me.PGridSettings.DocCommentTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.PGridSettings.DocCommentTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.PGridSettings.DocCommentTitle.Location = New System.Drawing.Point(3, 3)
        Me.PGridSettings.DocCommentTitle.Name = ""
        Me.PGridSettings.DocCommentTitle.Size = New System.Drawing.Size(459, 15)
        Me.PGridSettings.DocCommentTitle.TabIndex = 0
        Me.PGridSettings.DocCommentTitle.UseMnemonic = False
        Me.PGridSettings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PGridSettings.Location = New System.Drawing.Point(0, 0)
        Me.PGridSettings.Name = "PGridSettings"
        Me.PGridSettings.Size = New System.Drawing.Size(465, 445)
        Me.PGridSettings.TabIndex = 0
        Me.PGridSettings.ToolbarVisible = False
        Me.PGridSettings.ToolStrip.AccessibleName = "ToolBar"
        Me.PGridSettings.ToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.ToolBar
        Me.PGridSettings.ToolStrip.AllowMerge = False
        Me.PGridSettings.ToolStrip.AutoSize = False
        Me.PGridSettings.ToolStrip.CanOverflow = False
        Me.PGridSettings.ToolStrip.Dock = System.Windows.Forms.DockStyle.None
        Me.PGridSettings.ToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.PGridSettings.ToolStrip.Location = New System.Drawing.Point(0, 1)
        Me.PGridSettings.ToolStrip.Name = ""
        Me.PGridSettings.ToolStrip.Padding = New System.Windows.Forms.Padding(2, 0, 1, 0)
        Me.PGridSettings.ToolStrip.Size = New System.Drawing.Size(936, 25)
        Me.PGridSettings.ToolStrip.TabIndex = 1
        Me.PGridSettings.ToolStrip.TabStop = True
        Me.PGridSettings.ToolStrip.Text = "PropertyGridToolBar"
        Me.PGridSettings.ToolStrip.Visible = False
        '
        'frmSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(465, 445)
        Me.Controls.Add(Me.PGridSettings)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmSettings"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmSettings"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PGridSettings As PropertyGridEx.PropertyGridEx
End Class
