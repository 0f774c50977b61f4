<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StitchPatternSelectionControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(StitchPatternSelectionControl))
        Me.UpdateButton = New System.Windows.Forms.Button()
        Me.EditButton = New System.Windows.Forms.Button()
        Me.HelpVideoButton = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.AllRadioButton = New System.Windows.Forms.RadioButton()
        Me.SelectedRadioButton = New System.Windows.Forms.RadioButton()
        Me.ThreeDModeCheckBox = New System.Windows.Forms.CheckBox()
        Me.FlipStitchPatternButton = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.RebuildListButton = New System.Windows.Forms.Button()
        Me.FileNameTextBox = New System.Windows.Forms.TextBox()
        Me.BrowseButton = New System.Windows.Forms.Button()
        Me.MyStitchPatternControl = New RalnoFen.StitchPatternControl()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'UpdateButton
        '
        Me.UpdateButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UpdateButton.Location = New System.Drawing.Point(319, 313)
        Me.UpdateButton.Name = "UpdateButton"
        Me.UpdateButton.Size = New System.Drawing.Size(62, 25)
        Me.UpdateButton.TabIndex = 88
        Me.UpdateButton.Text = "Update"
        Me.UpdateButton.UseVisualStyleBackColor = True
        '
        'EditButton
        '
        Me.EditButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EditButton.Location = New System.Drawing.Point(208, 313)
        Me.EditButton.Name = "EditButton"
        Me.EditButton.Size = New System.Drawing.Size(43, 25)
        Me.EditButton.TabIndex = 87
        Me.EditButton.Text = "Edit"
        Me.EditButton.UseVisualStyleBackColor = True
        '
        'HelpVideoButton
        '
        Me.HelpVideoButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpVideoButton.Image = CType(resources.GetObject("HelpVideoButton.Image"), System.Drawing.Image)
        Me.HelpVideoButton.Location = New System.Drawing.Point(308, 281)
        Me.HelpVideoButton.Name = "HelpVideoButton"
        Me.HelpVideoButton.Size = New System.Drawing.Size(34, 25)
        Me.HelpVideoButton.TabIndex = 86
        Me.HelpVideoButton.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel2.Controls.Add(Me.AllRadioButton)
        Me.Panel2.Controls.Add(Me.SelectedRadioButton)
        Me.Panel2.Controls.Add(Me.ThreeDModeCheckBox)
        Me.Panel2.Location = New System.Drawing.Point(108, 281)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(194, 26)
        Me.Panel2.TabIndex = 85
        '
        'AllRadioButton
        '
        Me.AllRadioButton.AutoSize = True
        Me.AllRadioButton.Location = New System.Drawing.Point(150, 4)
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
        Me.SelectedRadioButton.Location = New System.Drawing.Point(77, 4)
        Me.SelectedRadioButton.Name = "SelectedRadioButton"
        Me.SelectedRadioButton.Size = New System.Drawing.Size(67, 17)
        Me.SelectedRadioButton.TabIndex = 57
        Me.SelectedRadioButton.TabStop = True
        Me.SelectedRadioButton.Text = "Selected"
        Me.SelectedRadioButton.UseVisualStyleBackColor = True
        '
        'ThreeDModeCheckBox
        '
        Me.ThreeDModeCheckBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ThreeDModeCheckBox.AutoSize = True
        Me.ThreeDModeCheckBox.Location = New System.Drawing.Point(7, 5)
        Me.ThreeDModeCheckBox.Name = "ThreeDModeCheckBox"
        Me.ThreeDModeCheckBox.Size = New System.Drawing.Size(70, 17)
        Me.ThreeDModeCheckBox.TabIndex = 84
        Me.ThreeDModeCheckBox.Text = "3D Mode"
        Me.ThreeDModeCheckBox.UseVisualStyleBackColor = True
        '
        'FlipStitchPatternButton
        '
        Me.FlipStitchPatternButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FlipStitchPatternButton.Location = New System.Drawing.Point(13, 344)
        Me.FlipStitchPatternButton.Name = "FlipStitchPatternButton"
        Me.FlipStitchPatternButton.Size = New System.Drawing.Size(126, 25)
        Me.FlipStitchPatternButton.TabIndex = 83
        Me.FlipStitchPatternButton.Text = "Flip Stitch Pattern"
        Me.FlipStitchPatternButton.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 319)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(54, 13)
        Me.Label1.TabIndex = 81
        Me.Label1.Text = "File Name"
        '
        'OKButton
        '
        Me.OKButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKButton.Location = New System.Drawing.Point(319, 344)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(62, 25)
        Me.OKButton.TabIndex = 80
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'RebuildListButton
        '
        Me.RebuildListButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RebuildListButton.Location = New System.Drawing.Point(13, 281)
        Me.RebuildListButton.Name = "RebuildListButton"
        Me.RebuildListButton.Size = New System.Drawing.Size(91, 25)
        Me.RebuildListButton.TabIndex = 79
        Me.RebuildListButton.Text = "Rebuild List"
        Me.RebuildListButton.UseVisualStyleBackColor = True
        '
        'FileNameTextBox
        '
        Me.FileNameTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FileNameTextBox.Location = New System.Drawing.Point(71, 316)
        Me.FileNameTextBox.Name = "FileNameTextBox"
        Me.FileNameTextBox.Size = New System.Drawing.Size(125, 20)
        Me.FileNameTextBox.TabIndex = 78
        '
        'BrowseButton
        '
        Me.BrowseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BrowseButton.Location = New System.Drawing.Point(257, 313)
        Me.BrowseButton.Name = "BrowseButton"
        Me.BrowseButton.Size = New System.Drawing.Size(56, 25)
        Me.BrowseButton.TabIndex = 77
        Me.BrowseButton.Text = "Browse"
        Me.BrowseButton.UseVisualStyleBackColor = True
        '
        'MyStitchPatternControl
        '
        Me.MyStitchPatternControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MyStitchPatternControl.BackColor = System.Drawing.SystemColors.Control
        Me.MyStitchPatternControl.Location = New System.Drawing.Point(13, 13)
        Me.MyStitchPatternControl.Name = "MyStitchPatternControl"
        Me.MyStitchPatternControl.Size = New System.Drawing.Size(368, 260)
        Me.MyStitchPatternControl.TabIndex = 82
        '
        'StitchPatternSelectionControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.UpdateButton)
        Me.Controls.Add(Me.EditButton)
        Me.Controls.Add(Me.HelpVideoButton)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.FlipStitchPatternButton)
        Me.Controls.Add(Me.MyStitchPatternControl)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.RebuildListButton)
        Me.Controls.Add(Me.FileNameTextBox)
        Me.Controls.Add(Me.BrowseButton)
        Me.Name = "StitchPatternSelectionControl"
        Me.Size = New System.Drawing.Size(395, 375)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents UpdateButton As System.Windows.Forms.Button
    Friend WithEvents EditButton As System.Windows.Forms.Button
    Friend WithEvents HelpVideoButton As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents AllRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents SelectedRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents ThreeDModeCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents FlipStitchPatternButton As System.Windows.Forms.Button
    Friend WithEvents MyStitchPatternControl As RalnoFen.StitchPatternControl
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents RebuildListButton As System.Windows.Forms.Button
    Friend WithEvents FileNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents BrowseButton As System.Windows.Forms.Button

End Class
