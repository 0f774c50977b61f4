<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RightClickConfiguration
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RightClickConfiguration))
        Me.HelpVideoButton = New System.Windows.Forms.Button()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ResetToDefaults1Button = New System.Windows.Forms.Button()
        Me.RightClickMenuCreating = New System.Windows.Forms.ToolStrip()
        Me.AddItemRightToolbar1Button = New System.Windows.Forms.ToolStripButton()
        Me.RemoveItemRightToolbar1Button = New System.Windows.Forms.ToolStripButton()
        Me.AddItemRightToolbar1Seperator = New System.Windows.Forms.ToolStripSeparator()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RightClickMenuCreatingColumn = New System.Windows.Forms.ToolStrip()
        Me.AddItemRightToolbar2Button = New System.Windows.Forms.ToolStripButton()
        Me.RemoveItemRightToolbar2Button = New System.Windows.Forms.ToolStripButton()
        Me.AddItemRightToolbar2Seperator = New System.Windows.Forms.ToolStripSeparator()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.RightClickMenuGeneral = New System.Windows.Forms.ToolStrip()
        Me.AddItemRightToolbar3Button = New System.Windows.Forms.ToolStripButton()
        Me.RemoveItemRightToolbar3Button = New System.Windows.Forms.ToolStripButton()
        Me.AddItemRightToolbar3Seperator = New System.Windows.Forms.ToolStripSeparator()
        Me.GroupBox1.SuspendLayout()
        Me.RightClickMenuCreating.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.RightClickMenuCreatingColumn.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.RightClickMenuGeneral.SuspendLayout()
        Me.SuspendLayout()
        '
        'HelpVideoButton
        '
        Me.HelpVideoButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.HelpVideoButton.Image = CType(resources.GetObject("HelpVideoButton.Image"), System.Drawing.Image)
        Me.HelpVideoButton.Location = New System.Drawing.Point(172, 222)
        Me.HelpVideoButton.Name = "HelpVideoButton"
        Me.HelpVideoButton.Size = New System.Drawing.Size(34, 27)
        Me.HelpVideoButton.TabIndex = 67
        Me.HelpVideoButton.UseVisualStyleBackColor = True
        '
        'OKButton
        '
        Me.OKButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKButton.Location = New System.Drawing.Point(414, 219)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(88, 32)
        Me.OKButton.TabIndex = 63
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.RightClickMenuCreating)
        Me.GroupBox1.Location = New System.Drawing.Point(20, 21)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(482, 52)
        Me.GroupBox1.TabIndex = 70
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Creating line, curve, freehand"
        '
        'ResetToDefaults1Button
        '
        Me.ResetToDefaults1Button.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ResetToDefaults1Button.Location = New System.Drawing.Point(26, 219)
        Me.ResetToDefaults1Button.Name = "ResetToDefaults1Button"
        Me.ResetToDefaults1Button.Size = New System.Drawing.Size(125, 32)
        Me.ResetToDefaults1Button.TabIndex = 71
        Me.ResetToDefaults1Button.Text = "Reset To Defaults"
        Me.ResetToDefaults1Button.UseVisualStyleBackColor = True
        '
        'RightClickMenuCreating
        '
        Me.RightClickMenuCreating.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.RightClickMenuCreating.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddItemRightToolbar1Button, Me.RemoveItemRightToolbar1Button, Me.AddItemRightToolbar1Seperator})
        Me.RightClickMenuCreating.Location = New System.Drawing.Point(3, 24)
        Me.RightClickMenuCreating.Name = "RightClickMenuCreating"
        Me.RightClickMenuCreating.Size = New System.Drawing.Size(476, 25)
        Me.RightClickMenuCreating.TabIndex = 70
        Me.RightClickMenuCreating.Text = "ToolStrip1"
        '
        'AddItemRightToolbar1Button
        '
        Me.AddItemRightToolbar1Button.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AddItemRightToolbar1Button.Image = CType(resources.GetObject("AddItemRightToolbar1Button.Image"), System.Drawing.Image)
        Me.AddItemRightToolbar1Button.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AddItemRightToolbar1Button.Name = "AddItemRightToolbar1Button"
        Me.AddItemRightToolbar1Button.Size = New System.Drawing.Size(23, 22)
        Me.AddItemRightToolbar1Button.Text = "Add item to user tool strip"
        '
        'RemoveItemRightToolbar1Button
        '
        Me.RemoveItemRightToolbar1Button.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RemoveItemRightToolbar1Button.Image = CType(resources.GetObject("RemoveItemRightToolbar1Button.Image"), System.Drawing.Image)
        Me.RemoveItemRightToolbar1Button.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.RemoveItemRightToolbar1Button.Name = "RemoveItemRightToolbar1Button"
        Me.RemoveItemRightToolbar1Button.Size = New System.Drawing.Size(23, 22)
        Me.RemoveItemRightToolbar1Button.Text = "Remove item from user tool strip"
        '
        'AddItemRightToolbar1Seperator
        '
        Me.AddItemRightToolbar1Seperator.Name = "AddItemRightToolbar1Seperator"
        Me.AddItemRightToolbar1Seperator.Size = New System.Drawing.Size(6, 25)
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.RightClickMenuCreatingColumn)
        Me.GroupBox2.Location = New System.Drawing.Point(23, 79)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(482, 50)
        Me.GroupBox2.TabIndex = 71
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Creating column"
        '
        'RightClickMenuCreatingColumn
        '
        Me.RightClickMenuCreatingColumn.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.RightClickMenuCreatingColumn.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddItemRightToolbar2Button, Me.RemoveItemRightToolbar2Button, Me.AddItemRightToolbar2Seperator})
        Me.RightClickMenuCreatingColumn.Location = New System.Drawing.Point(3, 22)
        Me.RightClickMenuCreatingColumn.Name = "RightClickMenuCreatingColumn"
        Me.RightClickMenuCreatingColumn.Size = New System.Drawing.Size(476, 25)
        Me.RightClickMenuCreatingColumn.TabIndex = 70
        Me.RightClickMenuCreatingColumn.Text = "ToolStrip2"
        '
        'AddItemRightToolbar2Button
        '
        Me.AddItemRightToolbar2Button.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AddItemRightToolbar2Button.Image = CType(resources.GetObject("AddItemRightToolbar2Button.Image"), System.Drawing.Image)
        Me.AddItemRightToolbar2Button.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AddItemRightToolbar2Button.Name = "AddItemRightToolbar2Button"
        Me.AddItemRightToolbar2Button.Size = New System.Drawing.Size(23, 22)
        Me.AddItemRightToolbar2Button.Text = "Add item to user tool strip"
        '
        'RemoveItemRightToolbar2Button
        '
        Me.RemoveItemRightToolbar2Button.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RemoveItemRightToolbar2Button.Image = CType(resources.GetObject("RemoveItemRightToolbar2Button.Image"), System.Drawing.Image)
        Me.RemoveItemRightToolbar2Button.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.RemoveItemRightToolbar2Button.Name = "RemoveItemRightToolbar2Button"
        Me.RemoveItemRightToolbar2Button.Size = New System.Drawing.Size(23, 22)
        Me.RemoveItemRightToolbar2Button.Text = "Remove item from user tool strip"
        '
        'AddItemRightToolbar2Seperator
        '
        Me.AddItemRightToolbar2Seperator.Name = "AddItemRightToolbar2Seperator"
        Me.AddItemRightToolbar2Seperator.Size = New System.Drawing.Size(6, 25)
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.RightClickMenuGeneral)
        Me.GroupBox3.Location = New System.Drawing.Point(23, 144)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(482, 51)
        Me.GroupBox3.TabIndex = 72
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "General"
        '
        'RightClickMenuGeneral
        '
        Me.RightClickMenuGeneral.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.RightClickMenuGeneral.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddItemRightToolbar3Button, Me.RemoveItemRightToolbar3Button, Me.AddItemRightToolbar3Seperator})
        Me.RightClickMenuGeneral.Location = New System.Drawing.Point(3, 23)
        Me.RightClickMenuGeneral.Name = "RightClickMenuGeneral"
        Me.RightClickMenuGeneral.Size = New System.Drawing.Size(476, 25)
        Me.RightClickMenuGeneral.TabIndex = 70
        Me.RightClickMenuGeneral.Text = "ToolStrip3"
        '
        'AddItemRightToolbar3Button
        '
        Me.AddItemRightToolbar3Button.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AddItemRightToolbar3Button.Image = CType(resources.GetObject("AddItemRightToolbar3Button.Image"), System.Drawing.Image)
        Me.AddItemRightToolbar3Button.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AddItemRightToolbar3Button.Name = "AddItemRightToolbar3Button"
        Me.AddItemRightToolbar3Button.Size = New System.Drawing.Size(23, 22)
        Me.AddItemRightToolbar3Button.Text = "Add item to user tool strip"
        '
        'RemoveItemRightToolbar3Button
        '
        Me.RemoveItemRightToolbar3Button.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RemoveItemRightToolbar3Button.Image = CType(resources.GetObject("RemoveItemRightToolbar3Button.Image"), System.Drawing.Image)
        Me.RemoveItemRightToolbar3Button.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.RemoveItemRightToolbar3Button.Name = "RemoveItemRightToolbar3Button"
        Me.RemoveItemRightToolbar3Button.Size = New System.Drawing.Size(23, 22)
        Me.RemoveItemRightToolbar3Button.Text = "Remove item from user tool strip"
        '
        'AddItemRightToolbar3Seperator
        '
        Me.AddItemRightToolbar3Seperator.Name = "AddItemRightToolbar3Seperator"
        Me.AddItemRightToolbar3Seperator.Size = New System.Drawing.Size(6, 25)
        '
        'RightClickConfiguration
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(522, 269)
        Me.Controls.Add(Me.ResetToDefaults1Button)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.HelpVideoButton)
        Me.Controls.Add(Me.OKButton)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "RightClickConfiguration"
        Me.Text = "Right Click Configuration"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.RightClickMenuCreating.ResumeLayout(False)
        Me.RightClickMenuCreating.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.RightClickMenuCreatingColumn.ResumeLayout(False)
        Me.RightClickMenuCreatingColumn.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.RightClickMenuGeneral.ResumeLayout(False)
        Me.RightClickMenuGeneral.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents HelpVideoButton As Button
    Friend WithEvents OKButton As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents RightClickMenuCreating As ToolStrip
    Friend WithEvents AddItemRightToolbar1Button As ToolStripButton
    Friend WithEvents RemoveItemRightToolbar1Button As ToolStripButton
    Friend WithEvents AddItemRightToolbar1Seperator As ToolStripSeparator
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents RightClickMenuCreatingColumn As ToolStrip
    Friend WithEvents AddItemRightToolbar2Button As ToolStripButton
    Friend WithEvents RemoveItemRightToolbar2Button As ToolStripButton
    Friend WithEvents AddItemRightToolbar2Seperator As ToolStripSeparator
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents RightClickMenuGeneral As ToolStrip
    Friend WithEvents AddItemRightToolbar3Button As ToolStripButton
    Friend WithEvents RemoveItemRightToolbar3Button As ToolStripButton
    Friend WithEvents AddItemRightToolbar3Seperator As ToolStripSeparator
    Friend WithEvents ResetToDefaults1Button As Button
End Class
