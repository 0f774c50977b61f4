<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DefaultsForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DefaultsForm))
        Me.SetToDefaultsButton0 = New System.Windows.Forms.Button()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.GraphicDefaultTabControl = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.DefaultSettingsGrid = New SettingsList.SettingsList()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.PlacementLineSettingsGrid = New SettingsList.SettingsList()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.CutlineSettingsGrid = New SettingsList.SettingsList()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.TackDownSettingsGrid = New SettingsList.SettingsList()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.TopStitchesSettingsGrid = New SettingsList.SettingsList()
        Me.GetDefaultsFileFromButton = New System.Windows.Forms.Button()
        Me.SaveDefaultsFileToButton = New System.Windows.Forms.Button()
        Me.HelpVideoButton = New System.Windows.Forms.Button()
        Me.GraphicDefaultTabControl.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.SuspendLayout()
        '
        'SetToDefaultsButton0
        '
        Me.SetToDefaultsButton0.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SetToDefaultsButton0.Location = New System.Drawing.Point(6, 354)
        Me.SetToDefaultsButton0.Name = "SetToDefaultsButton0"
        Me.SetToDefaultsButton0.Size = New System.Drawing.Size(96, 32)
        Me.SetToDefaultsButton0.TabIndex = 13
        Me.SetToDefaultsButton0.Text = "Set to defaults"
        Me.SetToDefaultsButton0.UseVisualStyleBackColor = True
        '
        'OKButton
        '
        Me.OKButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.OKButton.Location = New System.Drawing.Point(294, 437)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(96, 32)
        Me.OKButton.TabIndex = 14
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'GraphicDefaultTabControl
        '
        Me.GraphicDefaultTabControl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GraphicDefaultTabControl.Controls.Add(Me.TabPage1)
        Me.GraphicDefaultTabControl.Controls.Add(Me.TabPage2)
        Me.GraphicDefaultTabControl.Controls.Add(Me.TabPage3)
        Me.GraphicDefaultTabControl.Controls.Add(Me.TabPage4)
        Me.GraphicDefaultTabControl.Controls.Add(Me.TabPage5)
        Me.GraphicDefaultTabControl.Location = New System.Drawing.Point(12, 12)
        Me.GraphicDefaultTabControl.Name = "GraphicDefaultTabControl"
        Me.GraphicDefaultTabControl.SelectedIndex = 0
        Me.GraphicDefaultTabControl.Size = New System.Drawing.Size(382, 419)
        Me.GraphicDefaultTabControl.TabIndex = 15
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.DefaultSettingsGrid)
        Me.TabPage1.Controls.Add(Me.SetToDefaultsButton0)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(374, 393)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Default"
        '
        'DefaultSettingsGrid
        '
        Me.DefaultSettingsGrid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DefaultSettingsGrid.BackColor = System.Drawing.SystemColors.Control
        Me.DefaultSettingsGrid.DisabledItemForeColor = System.Drawing.SystemColors.Desktop
        '
        '
        '
        Me.DefaultSettingsGrid.DocCommentDescription.AutoEllipsis = True
        Me.DefaultSettingsGrid.DocCommentDescription.Cursor = System.Windows.Forms.Cursors.Default
        Me.DefaultSettingsGrid.DocCommentDescription.Location = New System.Drawing.Point(3, 18)
        Me.DefaultSettingsGrid.DocCommentDescription.Name = ""
        Me.DefaultSettingsGrid.DocCommentDescription.Size = New System.Drawing.Size(362, 37)
        Me.DefaultSettingsGrid.DocCommentDescription.TabIndex = 1
        Me.DefaultSettingsGrid.DocCommentImage = Nothing
        '
        '
        '
        Me.DefaultSettingsGrid.DocCommentTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.DefaultSettingsGrid.DocCommentTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.DefaultSettingsGrid.DocCommentTitle.Location = New System.Drawing.Point(3, 3)
        Me.DefaultSettingsGrid.DocCommentTitle.Name = ""
        Me.DefaultSettingsGrid.DocCommentTitle.Size = New System.Drawing.Size(362, 15)
        Me.DefaultSettingsGrid.DocCommentTitle.TabIndex = 0
        Me.DefaultSettingsGrid.DocCommentTitle.UseMnemonic = False
        Me.DefaultSettingsGrid.LineColor = System.Drawing.SystemColors.Control
        Me.DefaultSettingsGrid.Location = New System.Drawing.Point(1, 3)
        Me.DefaultSettingsGrid.Name = "DefaultSettingsGrid"
        Me.DefaultSettingsGrid.Size = New System.Drawing.Size(368, 346)
        Me.DefaultSettingsGrid.TabIndex = 15
        '
        'DefaultSettingsGrid.ToolStrip
        '
        Me.DefaultSettingsGrid.ToolStrip.AccessibleName = "ToolBar"
        Me.DefaultSettingsGrid.ToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.ToolBar
        Me.DefaultSettingsGrid.ToolStrip.AllowMerge = False
        Me.DefaultSettingsGrid.ToolStrip.AutoSize = False
        Me.DefaultSettingsGrid.ToolStrip.BackColor = System.Drawing.SystemColors.Control
        Me.DefaultSettingsGrid.ToolStrip.CanOverflow = False
        Me.DefaultSettingsGrid.ToolStrip.Dock = System.Windows.Forms.DockStyle.None
        Me.DefaultSettingsGrid.ToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.DefaultSettingsGrid.ToolStrip.Location = New System.Drawing.Point(0, 1)
        Me.DefaultSettingsGrid.ToolStrip.Name = ""
        Me.DefaultSettingsGrid.ToolStrip.Padding = New System.Windows.Forms.Padding(2, 0, 1, 0)
        Me.DefaultSettingsGrid.ToolStrip.Size = New System.Drawing.Size(368, 25)
        Me.DefaultSettingsGrid.ToolStrip.TabIndex = 1
        Me.DefaultSettingsGrid.ToolStrip.TabStop = True
        Me.DefaultSettingsGrid.ToolStrip.Text = "PropertyGridToolBar"
        Me.DefaultSettingsGrid.ViewBorderColor = System.Drawing.SystemColors.ActiveCaption
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me.PlacementLineSettingsGrid)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(374, 393)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "PlacementLine"
        '
        'PlacementLineSettingsGrid
        '
        Me.PlacementLineSettingsGrid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.PlacementLineSettingsGrid.DocCommentDescription.AutoEllipsis = True
        Me.PlacementLineSettingsGrid.DocCommentDescription.Cursor = System.Windows.Forms.Cursors.Default
        Me.PlacementLineSettingsGrid.DocCommentDescription.Location = New System.Drawing.Point(3, 18)
        Me.PlacementLineSettingsGrid.DocCommentDescription.Name = ""
        Me.PlacementLineSettingsGrid.DocCommentDescription.Size = New System.Drawing.Size(328, 37)
        Me.PlacementLineSettingsGrid.DocCommentDescription.TabIndex = 1
        Me.PlacementLineSettingsGrid.DocCommentImage = Nothing
        '
        '
        '
        Me.PlacementLineSettingsGrid.DocCommentTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.PlacementLineSettingsGrid.DocCommentTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.PlacementLineSettingsGrid.DocCommentTitle.Location = New System.Drawing.Point(3, 3)
        Me.PlacementLineSettingsGrid.DocCommentTitle.Name = ""
        Me.PlacementLineSettingsGrid.DocCommentTitle.Size = New System.Drawing.Size(328, 15)
        Me.PlacementLineSettingsGrid.DocCommentTitle.TabIndex = 0
        Me.PlacementLineSettingsGrid.DocCommentTitle.UseMnemonic = False
        Me.PlacementLineSettingsGrid.LineColor = System.Drawing.SystemColors.Control
        Me.PlacementLineSettingsGrid.Location = New System.Drawing.Point(1, 3)
        Me.PlacementLineSettingsGrid.Name = "PlacementLineSettingsGrid"
        Me.PlacementLineSettingsGrid.Size = New System.Drawing.Size(334, 283)
        Me.PlacementLineSettingsGrid.TabIndex = 14
        '
        'PlacementLineSettingsGrid.ToolStrip
        '
        Me.PlacementLineSettingsGrid.ToolStrip.AccessibleName = "ToolBar"
        Me.PlacementLineSettingsGrid.ToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.ToolBar
        Me.PlacementLineSettingsGrid.ToolStrip.AllowMerge = False
        Me.PlacementLineSettingsGrid.ToolStrip.AutoSize = False
        Me.PlacementLineSettingsGrid.ToolStrip.CanOverflow = False
        Me.PlacementLineSettingsGrid.ToolStrip.Dock = System.Windows.Forms.DockStyle.None
        Me.PlacementLineSettingsGrid.ToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.PlacementLineSettingsGrid.ToolStrip.Location = New System.Drawing.Point(0, 1)
        Me.PlacementLineSettingsGrid.ToolStrip.Name = ""
        Me.PlacementLineSettingsGrid.ToolStrip.Padding = New System.Windows.Forms.Padding(2, 0, 1, 0)
        Me.PlacementLineSettingsGrid.ToolStrip.Size = New System.Drawing.Size(334, 25)
        Me.PlacementLineSettingsGrid.ToolStrip.TabIndex = 1
        Me.PlacementLineSettingsGrid.ToolStrip.TabStop = True
        Me.PlacementLineSettingsGrid.ToolStrip.Text = "PropertyGridToolBar"
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage3.Controls.Add(Me.CutlineSettingsGrid)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(374, 393)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "CutLine"
        '
        'CutlineSettingsGrid
        '
        Me.CutlineSettingsGrid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.CutlineSettingsGrid.DocCommentDescription.AutoEllipsis = True
        Me.CutlineSettingsGrid.DocCommentDescription.Cursor = System.Windows.Forms.Cursors.Default
        Me.CutlineSettingsGrid.DocCommentDescription.Location = New System.Drawing.Point(3, 18)
        Me.CutlineSettingsGrid.DocCommentDescription.Name = ""
        Me.CutlineSettingsGrid.DocCommentDescription.Size = New System.Drawing.Size(325, 37)
        Me.CutlineSettingsGrid.DocCommentDescription.TabIndex = 1
        Me.CutlineSettingsGrid.DocCommentImage = Nothing
        '
        '
        '
        Me.CutlineSettingsGrid.DocCommentTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.CutlineSettingsGrid.DocCommentTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.CutlineSettingsGrid.DocCommentTitle.Location = New System.Drawing.Point(3, 3)
        Me.CutlineSettingsGrid.DocCommentTitle.Name = ""
        Me.CutlineSettingsGrid.DocCommentTitle.Size = New System.Drawing.Size(325, 15)
        Me.CutlineSettingsGrid.DocCommentTitle.TabIndex = 0
        Me.CutlineSettingsGrid.DocCommentTitle.UseMnemonic = False
        Me.CutlineSettingsGrid.LineColor = System.Drawing.SystemColors.Control
        Me.CutlineSettingsGrid.Location = New System.Drawing.Point(1, 3)
        Me.CutlineSettingsGrid.Name = "CutlineSettingsGrid"
        Me.CutlineSettingsGrid.Size = New System.Drawing.Size(331, 283)
        Me.CutlineSettingsGrid.TabIndex = 16
        '
        'CutlineSettingsGrid.ToolStrip
        '
        Me.CutlineSettingsGrid.ToolStrip.AccessibleName = "ToolBar"
        Me.CutlineSettingsGrid.ToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.ToolBar
        Me.CutlineSettingsGrid.ToolStrip.AllowMerge = False
        Me.CutlineSettingsGrid.ToolStrip.AutoSize = False
        Me.CutlineSettingsGrid.ToolStrip.CanOverflow = False
        Me.CutlineSettingsGrid.ToolStrip.Dock = System.Windows.Forms.DockStyle.None
        Me.CutlineSettingsGrid.ToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.CutlineSettingsGrid.ToolStrip.Location = New System.Drawing.Point(0, 1)
        Me.CutlineSettingsGrid.ToolStrip.Name = ""
        Me.CutlineSettingsGrid.ToolStrip.Padding = New System.Windows.Forms.Padding(2, 0, 1, 0)
        Me.CutlineSettingsGrid.ToolStrip.Size = New System.Drawing.Size(331, 25)
        Me.CutlineSettingsGrid.ToolStrip.TabIndex = 1
        Me.CutlineSettingsGrid.ToolStrip.TabStop = True
        Me.CutlineSettingsGrid.ToolStrip.Text = "PropertyGridToolBar"
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage4.Controls.Add(Me.TackDownSettingsGrid)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(374, 393)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Tackdown"
        '
        'TackDownSettingsGrid
        '
        Me.TackDownSettingsGrid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.TackDownSettingsGrid.DocCommentDescription.AutoEllipsis = True
        Me.TackDownSettingsGrid.DocCommentDescription.Cursor = System.Windows.Forms.Cursors.Default
        Me.TackDownSettingsGrid.DocCommentDescription.Location = New System.Drawing.Point(3, 18)
        Me.TackDownSettingsGrid.DocCommentDescription.Name = ""
        Me.TackDownSettingsGrid.DocCommentDescription.Size = New System.Drawing.Size(325, 37)
        Me.TackDownSettingsGrid.DocCommentDescription.TabIndex = 1
        Me.TackDownSettingsGrid.DocCommentImage = Nothing
        '
        '
        '
        Me.TackDownSettingsGrid.DocCommentTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.TackDownSettingsGrid.DocCommentTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TackDownSettingsGrid.DocCommentTitle.Location = New System.Drawing.Point(3, 3)
        Me.TackDownSettingsGrid.DocCommentTitle.Name = ""
        Me.TackDownSettingsGrid.DocCommentTitle.Size = New System.Drawing.Size(325, 15)
        Me.TackDownSettingsGrid.DocCommentTitle.TabIndex = 0
        Me.TackDownSettingsGrid.DocCommentTitle.UseMnemonic = False
        Me.TackDownSettingsGrid.LineColor = System.Drawing.SystemColors.Control
        Me.TackDownSettingsGrid.Location = New System.Drawing.Point(1, 3)
        Me.TackDownSettingsGrid.Name = "TackDownSettingsGrid"
        Me.TackDownSettingsGrid.Size = New System.Drawing.Size(331, 283)
        Me.TackDownSettingsGrid.TabIndex = 16
        '
        'TackDownSettingsGrid.ToolStrip
        '
        Me.TackDownSettingsGrid.ToolStrip.AccessibleName = "ToolBar"
        Me.TackDownSettingsGrid.ToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.ToolBar
        Me.TackDownSettingsGrid.ToolStrip.AllowMerge = False
        Me.TackDownSettingsGrid.ToolStrip.AutoSize = False
        Me.TackDownSettingsGrid.ToolStrip.CanOverflow = False
        Me.TackDownSettingsGrid.ToolStrip.Dock = System.Windows.Forms.DockStyle.None
        Me.TackDownSettingsGrid.ToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TackDownSettingsGrid.ToolStrip.Location = New System.Drawing.Point(0, 1)
        Me.TackDownSettingsGrid.ToolStrip.Name = ""
        Me.TackDownSettingsGrid.ToolStrip.Padding = New System.Windows.Forms.Padding(2, 0, 1, 0)
        Me.TackDownSettingsGrid.ToolStrip.Size = New System.Drawing.Size(331, 25)
        Me.TackDownSettingsGrid.ToolStrip.TabIndex = 1
        Me.TackDownSettingsGrid.ToolStrip.TabStop = True
        Me.TackDownSettingsGrid.ToolStrip.Text = "PropertyGridToolBar"
        '
        'TabPage5
        '
        Me.TabPage5.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage5.Controls.Add(Me.TopStitchesSettingsGrid)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(374, 393)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "TopStitches"
        '
        'TopStitchesSettingsGrid
        '
        Me.TopStitchesSettingsGrid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.TopStitchesSettingsGrid.DocCommentDescription.AutoEllipsis = True
        Me.TopStitchesSettingsGrid.DocCommentDescription.Cursor = System.Windows.Forms.Cursors.Default
        Me.TopStitchesSettingsGrid.DocCommentDescription.Location = New System.Drawing.Point(3, 18)
        Me.TopStitchesSettingsGrid.DocCommentDescription.Name = ""
        Me.TopStitchesSettingsGrid.DocCommentDescription.Size = New System.Drawing.Size(325, 37)
        Me.TopStitchesSettingsGrid.DocCommentDescription.TabIndex = 1
        Me.TopStitchesSettingsGrid.DocCommentImage = Nothing
        '
        '
        '
        Me.TopStitchesSettingsGrid.DocCommentTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.TopStitchesSettingsGrid.DocCommentTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TopStitchesSettingsGrid.DocCommentTitle.Location = New System.Drawing.Point(3, 3)
        Me.TopStitchesSettingsGrid.DocCommentTitle.Name = ""
        Me.TopStitchesSettingsGrid.DocCommentTitle.Size = New System.Drawing.Size(325, 15)
        Me.TopStitchesSettingsGrid.DocCommentTitle.TabIndex = 0
        Me.TopStitchesSettingsGrid.DocCommentTitle.UseMnemonic = False
        Me.TopStitchesSettingsGrid.LineColor = System.Drawing.SystemColors.Control
        Me.TopStitchesSettingsGrid.Location = New System.Drawing.Point(1, 3)
        Me.TopStitchesSettingsGrid.Name = "TopStitchesSettingsGrid"
        Me.TopStitchesSettingsGrid.Size = New System.Drawing.Size(331, 283)
        Me.TopStitchesSettingsGrid.TabIndex = 16
        '
        'TopStitchesSettingsGrid.ToolStrip
        '
        Me.TopStitchesSettingsGrid.ToolStrip.AccessibleName = "ToolBar"
        Me.TopStitchesSettingsGrid.ToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.ToolBar
        Me.TopStitchesSettingsGrid.ToolStrip.AllowMerge = False
        Me.TopStitchesSettingsGrid.ToolStrip.AutoSize = False
        Me.TopStitchesSettingsGrid.ToolStrip.CanOverflow = False
        Me.TopStitchesSettingsGrid.ToolStrip.Dock = System.Windows.Forms.DockStyle.None
        Me.TopStitchesSettingsGrid.ToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TopStitchesSettingsGrid.ToolStrip.Location = New System.Drawing.Point(0, 1)
        Me.TopStitchesSettingsGrid.ToolStrip.Name = ""
        Me.TopStitchesSettingsGrid.ToolStrip.Padding = New System.Windows.Forms.Padding(2, 0, 1, 0)
        Me.TopStitchesSettingsGrid.ToolStrip.Size = New System.Drawing.Size(331, 25)
        Me.TopStitchesSettingsGrid.ToolStrip.TabIndex = 1
        Me.TopStitchesSettingsGrid.ToolStrip.TabStop = True
        Me.TopStitchesSettingsGrid.ToolStrip.Text = "PropertyGridToolBar"
        '
        'GetDefaultsFileFromButton
        '
        Me.GetDefaultsFileFromButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GetDefaultsFileFromButton.Location = New System.Drawing.Point(49, 437)
        Me.GetDefaultsFileFromButton.Name = "GetDefaultsFileFromButton"
        Me.GetDefaultsFileFromButton.Size = New System.Drawing.Size(118, 32)
        Me.GetDefaultsFileFromButton.TabIndex = 16
        Me.GetDefaultsFileFromButton.Text = "Load Defaults File"
        Me.GetDefaultsFileFromButton.UseVisualStyleBackColor = True
        '
        'SaveDefaultsFileToButton
        '
        Me.SaveDefaultsFileToButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SaveDefaultsFileToButton.Location = New System.Drawing.Point(173, 437)
        Me.SaveDefaultsFileToButton.Name = "SaveDefaultsFileToButton"
        Me.SaveDefaultsFileToButton.Size = New System.Drawing.Size(115, 32)
        Me.SaveDefaultsFileToButton.TabIndex = 17
        Me.SaveDefaultsFileToButton.Text = "Save Defaults File"
        Me.SaveDefaultsFileToButton.UseVisualStyleBackColor = True
        '
        'HelpVideoButton
        '
        Me.HelpVideoButton.Image = CType(resources.GetObject("HelpVideoButton.Image"), System.Drawing.Image)
        Me.HelpVideoButton.Location = New System.Drawing.Point(9, 437)
        Me.HelpVideoButton.Name = "HelpVideoButton"
        Me.HelpVideoButton.Size = New System.Drawing.Size(34, 32)
        Me.HelpVideoButton.TabIndex = 61
        Me.HelpVideoButton.UseVisualStyleBackColor = True
        '
        'DefaultsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(408, 481)
        Me.Controls.Add(Me.HelpVideoButton)
        Me.Controls.Add(Me.SaveDefaultsFileToButton)
        Me.Controls.Add(Me.GetDefaultsFileFromButton)
        Me.Controls.Add(Me.GraphicDefaultTabControl)
        Me.Controls.Add(Me.OKButton)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "DefaultsForm"
        Me.Text = "Graphic Object Defaults"
        Me.GraphicDefaultTabControl.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents SetToDefaultsButton0 As System.Windows.Forms.Button
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents GraphicDefaultTabControl As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents PlacementLineSettingsGrid As SettingsList.SettingsList
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents CutlineSettingsGrid As SettingsList.SettingsList
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TackDownSettingsGrid As SettingsList.SettingsList
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents TopStitchesSettingsGrid As SettingsList.SettingsList
    Friend WithEvents DefaultSettingsGrid As SettingsList.SettingsList
    Friend WithEvents GetDefaultsFileFromButton As System.Windows.Forms.Button
    Friend WithEvents SaveDefaultsFileToButton As System.Windows.Forms.Button
    Friend WithEvents HelpVideoButton As Button
End Class
