<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LetteringSpacingControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LetteringSpacingControl))
        Me.HelpVideoButton = New System.Windows.Forms.Button()
        Me.RotationTextBox = New System.Windows.Forms.TextBox()
        Me.SkewYTextBox = New System.Windows.Forms.TextBox()
        Me.SkewXTextBox = New System.Windows.Forms.TextBox()
        Me.SpacingYTextBox = New System.Windows.Forms.TextBox()
        Me.SpacingXTextBox = New System.Windows.Forms.TextBox()
        Me.NudgeRotateCWButton = New System.Windows.Forms.Button()
        Me.NudgeRotateCCWButton = New System.Windows.Forms.Button()
        Me.NudgeUpButton = New System.Windows.Forms.Button()
        Me.NudgeDownButton = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SpacingIncrementTextBox = New System.Windows.Forms.TextBox()
        Me.NudgeLeftButton = New System.Windows.Forms.Button()
        Me.NudgeRightButton = New System.Windows.Forms.Button()
        Me.UpdateButton = New System.Windows.Forms.Button()
        Me.ManualRadioButton = New System.Windows.Forms.RadioButton()
        Me.AutoRadioButton = New System.Windows.Forms.RadioButton()
        Me.LettingSpacingDataGridView = New System.Windows.Forms.DataGridView()
        Me.Stitch = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SpacingX = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.YOffset = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SkewX = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SkewY = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Rotation = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.AllRadioButton = New System.Windows.Forms.RadioButton()
        Me.SelectedRadioButton = New System.Windows.Forms.RadioButton()
        Me.ThreeDModeCheckBox = New System.Windows.Forms.CheckBox()
        CType(Me.LettingSpacingDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'HelpVideoButton
        '
        Me.HelpVideoButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.HelpVideoButton.Image = CType(resources.GetObject("HelpVideoButton.Image"), System.Drawing.Image)
        Me.HelpVideoButton.Location = New System.Drawing.Point(227, 264)
        Me.HelpVideoButton.Name = "HelpVideoButton"
        Me.HelpVideoButton.Size = New System.Drawing.Size(29, 23)
        Me.HelpVideoButton.TabIndex = 100
        Me.HelpVideoButton.UseVisualStyleBackColor = True
        '
        'RotationTextBox
        '
        Me.RotationTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RotationTextBox.Location = New System.Drawing.Point(443, 209)
        Me.RotationTextBox.Name = "RotationTextBox"
        Me.RotationTextBox.Size = New System.Drawing.Size(55, 20)
        Me.RotationTextBox.TabIndex = 99
        '
        'SkewYTextBox
        '
        Me.SkewYTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SkewYTextBox.Location = New System.Drawing.Point(375, 209)
        Me.SkewYTextBox.Name = "SkewYTextBox"
        Me.SkewYTextBox.Size = New System.Drawing.Size(60, 20)
        Me.SkewYTextBox.TabIndex = 98
        '
        'SkewXTextBox
        '
        Me.SkewXTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SkewXTextBox.Location = New System.Drawing.Point(305, 209)
        Me.SkewXTextBox.Name = "SkewXTextBox"
        Me.SkewXTextBox.Size = New System.Drawing.Size(60, 20)
        Me.SkewXTextBox.TabIndex = 97
        '
        'SpacingYTextBox
        '
        Me.SpacingYTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SpacingYTextBox.Location = New System.Drawing.Point(235, 209)
        Me.SpacingYTextBox.Name = "SpacingYTextBox"
        Me.SpacingYTextBox.Size = New System.Drawing.Size(60, 20)
        Me.SpacingYTextBox.TabIndex = 96
        '
        'SpacingXTextBox
        '
        Me.SpacingXTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SpacingXTextBox.Location = New System.Drawing.Point(164, 209)
        Me.SpacingXTextBox.Name = "SpacingXTextBox"
        Me.SpacingXTextBox.Size = New System.Drawing.Size(60, 20)
        Me.SpacingXTextBox.TabIndex = 95
        '
        'NudgeRotateCWButton
        '
        Me.NudgeRotateCWButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NudgeRotateCWButton.BackgroundImage = CType(resources.GetObject("NudgeRotateCWButton.BackgroundImage"), System.Drawing.Image)
        Me.NudgeRotateCWButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.NudgeRotateCWButton.Location = New System.Drawing.Point(444, 232)
        Me.NudgeRotateCWButton.Name = "NudgeRotateCWButton"
        Me.NudgeRotateCWButton.Size = New System.Drawing.Size(25, 25)
        Me.NudgeRotateCWButton.TabIndex = 94
        Me.NudgeRotateCWButton.UseVisualStyleBackColor = True
        '
        'NudgeRotateCCWButton
        '
        Me.NudgeRotateCCWButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NudgeRotateCCWButton.BackgroundImage = CType(resources.GetObject("NudgeRotateCCWButton.BackgroundImage"), System.Drawing.Image)
        Me.NudgeRotateCCWButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.NudgeRotateCCWButton.Location = New System.Drawing.Point(472, 232)
        Me.NudgeRotateCCWButton.Name = "NudgeRotateCCWButton"
        Me.NudgeRotateCCWButton.Size = New System.Drawing.Size(25, 25)
        Me.NudgeRotateCCWButton.TabIndex = 93
        Me.NudgeRotateCCWButton.UseVisualStyleBackColor = True
        '
        'NudgeUpButton
        '
        Me.NudgeUpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NudgeUpButton.BackgroundImage = CType(resources.GetObject("NudgeUpButton.BackgroundImage"), System.Drawing.Image)
        Me.NudgeUpButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.NudgeUpButton.Location = New System.Drawing.Point(266, 234)
        Me.NudgeUpButton.Name = "NudgeUpButton"
        Me.NudgeUpButton.Size = New System.Drawing.Size(25, 25)
        Me.NudgeUpButton.TabIndex = 92
        Me.NudgeUpButton.UseVisualStyleBackColor = True
        '
        'NudgeDownButton
        '
        Me.NudgeDownButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NudgeDownButton.BackgroundImage = CType(resources.GetObject("NudgeDownButton.BackgroundImage"), System.Drawing.Image)
        Me.NudgeDownButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.NudgeDownButton.Location = New System.Drawing.Point(238, 234)
        Me.NudgeDownButton.Name = "NudgeDownButton"
        Me.NudgeDownButton.Size = New System.Drawing.Size(25, 25)
        Me.NudgeDownButton.TabIndex = 91
        Me.NudgeDownButton.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(24, 240)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(54, 13)
        Me.Label1.TabIndex = 90
        Me.Label1.Text = "Increment"
        '
        'SpacingIncrementTextBox
        '
        Me.SpacingIncrementTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SpacingIncrementTextBox.Location = New System.Drawing.Point(85, 237)
        Me.SpacingIncrementTextBox.Name = "SpacingIncrementTextBox"
        Me.SpacingIncrementTextBox.Size = New System.Drawing.Size(52, 20)
        Me.SpacingIncrementTextBox.TabIndex = 89
        '
        'NudgeLeftButton
        '
        Me.NudgeLeftButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NudgeLeftButton.BackgroundImage = CType(resources.GetObject("NudgeLeftButton.BackgroundImage"), System.Drawing.Image)
        Me.NudgeLeftButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.NudgeLeftButton.Location = New System.Drawing.Point(168, 234)
        Me.NudgeLeftButton.Name = "NudgeLeftButton"
        Me.NudgeLeftButton.Size = New System.Drawing.Size(25, 25)
        Me.NudgeLeftButton.TabIndex = 88
        Me.NudgeLeftButton.UseVisualStyleBackColor = True
        '
        'NudgeRightButton
        '
        Me.NudgeRightButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NudgeRightButton.BackgroundImage = CType(resources.GetObject("NudgeRightButton.BackgroundImage"), System.Drawing.Image)
        Me.NudgeRightButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.NudgeRightButton.Location = New System.Drawing.Point(197, 234)
        Me.NudgeRightButton.Name = "NudgeRightButton"
        Me.NudgeRightButton.Size = New System.Drawing.Size(25, 25)
        Me.NudgeRightButton.TabIndex = 87
        Me.NudgeRightButton.UseVisualStyleBackColor = True
        '
        'UpdateButton
        '
        Me.UpdateButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UpdateButton.Location = New System.Drawing.Point(350, 264)
        Me.UpdateButton.Name = "UpdateButton"
        Me.UpdateButton.Size = New System.Drawing.Size(71, 23)
        Me.UpdateButton.TabIndex = 86
        Me.UpdateButton.Text = "Update"
        '
        'ManualRadioButton
        '
        Me.ManualRadioButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ManualRadioButton.AutoSize = True
        Me.ManualRadioButton.Location = New System.Drawing.Point(85, 212)
        Me.ManualRadioButton.Name = "ManualRadioButton"
        Me.ManualRadioButton.Size = New System.Drawing.Size(60, 17)
        Me.ManualRadioButton.TabIndex = 83
        Me.ManualRadioButton.Text = "Manual"
        Me.ManualRadioButton.UseVisualStyleBackColor = True
        '
        'AutoRadioButton
        '
        Me.AutoRadioButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AutoRadioButton.AutoSize = True
        Me.AutoRadioButton.Checked = True
        Me.AutoRadioButton.Location = New System.Drawing.Point(32, 212)
        Me.AutoRadioButton.Name = "AutoRadioButton"
        Me.AutoRadioButton.Size = New System.Drawing.Size(47, 17)
        Me.AutoRadioButton.TabIndex = 82
        Me.AutoRadioButton.TabStop = True
        Me.AutoRadioButton.Text = "Auto"
        Me.AutoRadioButton.UseVisualStyleBackColor = True
        '
        'LettingSpacingDataGridView
        '
        Me.LettingSpacingDataGridView.AllowDrop = True
        Me.LettingSpacingDataGridView.AllowUserToAddRows = False
        Me.LettingSpacingDataGridView.AllowUserToDeleteRows = False
        Me.LettingSpacingDataGridView.AllowUserToResizeColumns = False
        Me.LettingSpacingDataGridView.AllowUserToResizeRows = False
        Me.LettingSpacingDataGridView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LettingSpacingDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.LettingSpacingDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Stitch, Me.Column1, Me.SpacingX, Me.YOffset, Me.SkewX, Me.SkewY, Me.Rotation})
        Me.LettingSpacingDataGridView.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.LettingSpacingDataGridView.Location = New System.Drawing.Point(12, 15)
        Me.LettingSpacingDataGridView.MultiSelect = False
        Me.LettingSpacingDataGridView.Name = "LettingSpacingDataGridView"
        Me.LettingSpacingDataGridView.Size = New System.Drawing.Size(486, 188)
        Me.LettingSpacingDataGridView.TabIndex = 75
        '
        'Stitch
        '
        Me.Stitch.HeaderText = "Stitched"
        Me.Stitch.Name = "Stitch"
        Me.Stitch.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Stitch.Width = 50
        '
        'Column1
        '
        Me.Column1.HeaderText = "Letter"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column1.Width = 60
        '
        'SpacingX
        '
        Me.SpacingX.HeaderText = "Spacing X"
        Me.SpacingX.Name = "SpacingX"
        Me.SpacingX.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.SpacingX.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.SpacingX.Width = 70
        '
        'YOffset
        '
        Me.YOffset.HeaderText = "Spacing Y"
        Me.YOffset.Name = "YOffset"
        Me.YOffset.Width = 70
        '
        'SkewX
        '
        Me.SkewX.HeaderText = "Skew X"
        Me.SkewX.Name = "SkewX"
        Me.SkewX.Width = 70
        '
        'SkewY
        '
        Me.SkewY.HeaderText = "Skew Y"
        Me.SkewY.Name = "SkewY"
        Me.SkewY.Width = 70
        '
        'Rotation
        '
        Me.Rotation.HeaderText = "Rotation"
        Me.Rotation.Name = "Rotation"
        Me.Rotation.Width = 60
        '
        'OKButton
        '
        Me.OKButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.OKButton.Location = New System.Drawing.Point(427, 264)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(71, 23)
        Me.OKButton.TabIndex = 101
        Me.OKButton.Text = "OK"
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel2.Controls.Add(Me.AllRadioButton)
        Me.Panel2.Controls.Add(Me.SelectedRadioButton)
        Me.Panel2.Controls.Add(Me.ThreeDModeCheckBox)
        Me.Panel2.Location = New System.Drawing.Point(27, 262)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(194, 26)
        Me.Panel2.TabIndex = 111
        '
        'AllRadioButton
        '
        Me.AllRadioButton.AutoSize = True
        Me.AllRadioButton.Location = New System.Drawing.Point(149, 5)
        Me.AllRadioButton.Name = "AllRadioButton"
        Me.AllRadioButton.Size = New System.Drawing.Size(36, 17)
        Me.AllRadioButton.TabIndex = 58
        Me.AllRadioButton.Text = "All"
        Me.AllRadioButton.UseVisualStyleBackColor = True
        '
        'SelectedRadioButton
        '
        Me.SelectedRadioButton.AutoSize = True
        Me.SelectedRadioButton.Checked = True
        Me.SelectedRadioButton.Location = New System.Drawing.Point(79, 5)
        Me.SelectedRadioButton.Name = "SelectedRadioButton"
        Me.SelectedRadioButton.Size = New System.Drawing.Size(67, 17)
        Me.SelectedRadioButton.TabIndex = 57
        Me.SelectedRadioButton.TabStop = True
        Me.SelectedRadioButton.Text = "Selected"
        Me.SelectedRadioButton.UseVisualStyleBackColor = True
        '
        'ThreeDModeCheckBox
        '
        Me.ThreeDModeCheckBox.AutoSize = True
        Me.ThreeDModeCheckBox.Location = New System.Drawing.Point(7, 6)
        Me.ThreeDModeCheckBox.Name = "ThreeDModeCheckBox"
        Me.ThreeDModeCheckBox.Size = New System.Drawing.Size(70, 17)
        Me.ThreeDModeCheckBox.TabIndex = 91
        Me.ThreeDModeCheckBox.Text = "3D Mode"
        Me.ThreeDModeCheckBox.UseVisualStyleBackColor = True
        '
        'LetteringSpacingControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.HelpVideoButton)
        Me.Controls.Add(Me.RotationTextBox)
        Me.Controls.Add(Me.SkewYTextBox)
        Me.Controls.Add(Me.SkewXTextBox)
        Me.Controls.Add(Me.SpacingYTextBox)
        Me.Controls.Add(Me.SpacingXTextBox)
        Me.Controls.Add(Me.NudgeRotateCWButton)
        Me.Controls.Add(Me.NudgeRotateCCWButton)
        Me.Controls.Add(Me.NudgeUpButton)
        Me.Controls.Add(Me.NudgeDownButton)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.SpacingIncrementTextBox)
        Me.Controls.Add(Me.NudgeLeftButton)
        Me.Controls.Add(Me.NudgeRightButton)
        Me.Controls.Add(Me.UpdateButton)
        Me.Controls.Add(Me.ManualRadioButton)
        Me.Controls.Add(Me.AutoRadioButton)
        Me.Controls.Add(Me.LettingSpacingDataGridView)
        Me.Name = "LetteringSpacingControl"
        Me.Size = New System.Drawing.Size(513, 297)
        CType(Me.LettingSpacingDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents HelpVideoButton As Button
    Friend WithEvents RotationTextBox As TextBox
    Friend WithEvents SkewYTextBox As TextBox
    Friend WithEvents SkewXTextBox As TextBox
    Friend WithEvents SpacingYTextBox As TextBox
    Friend WithEvents SpacingXTextBox As TextBox
    Friend WithEvents NudgeRotateCWButton As Button
    Friend WithEvents NudgeRotateCCWButton As Button
    Friend WithEvents NudgeUpButton As Button
    Friend WithEvents NudgeDownButton As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents SpacingIncrementTextBox As TextBox
    Friend WithEvents NudgeLeftButton As Button
    Friend WithEvents NudgeRightButton As Button
    Friend WithEvents UpdateButton As Button
    Friend WithEvents ManualRadioButton As RadioButton
    Friend WithEvents AutoRadioButton As RadioButton
    Friend WithEvents LettingSpacingDataGridView As DataGridView
    Friend WithEvents Stitch As DataGridViewCheckBoxColumn
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents SpacingX As DataGridViewTextBoxColumn
    Friend WithEvents YOffset As DataGridViewTextBoxColumn
    Friend WithEvents SkewX As DataGridViewTextBoxColumn
    Friend WithEvents SkewY As DataGridViewTextBoxColumn
    Friend WithEvents Rotation As DataGridViewTextBoxColumn
    Friend WithEvents OKButton As Button
    Friend WithEvents Panel2 As Panel
    Friend WithEvents AllRadioButton As RadioButton
    Friend WithEvents SelectedRadioButton As RadioButton
    Friend WithEvents ThreeDModeCheckBox As CheckBox
End Class
