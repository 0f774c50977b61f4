<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StitchSimulatorControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(StitchSimulatorControl))
        Me.ThreeDModeCheckBox = New System.Windows.Forms.CheckBox()
        Me.StitchStartLabel = New System.Windows.Forms.Label()
        Me.StartTrackBar = New System.Windows.Forms.TrackBar()
        Me.StitchEndLabel = New System.Windows.Forms.Label()
        Me.EndTrackBar = New System.Windows.Forms.TrackBar()
        Me.StitchSpeedLabel = New System.Windows.Forms.Label()
        Me.SpeedTrackBar = New System.Windows.Forms.TrackBar()
        Me.PauseButton = New System.Windows.Forms.Button()
        Me.StopButton = New System.Windows.Forms.Button()
        Me.PlayButton = New System.Windows.Forms.Button()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.CurrentStitchLabel = New System.Windows.Forms.Label()
        Me.HelpVideoButton = New System.Windows.Forms.Button()
        CType(Me.StartTrackBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EndTrackBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpeedTrackBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ThreeDModeCheckBox
        '
        Me.ThreeDModeCheckBox.AutoSize = True
        Me.ThreeDModeCheckBox.Checked = True
        Me.ThreeDModeCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ThreeDModeCheckBox.Location = New System.Drawing.Point(16, 265)
        Me.ThreeDModeCheckBox.Name = "ThreeDModeCheckBox"
        Me.ThreeDModeCheckBox.Size = New System.Drawing.Size(70, 17)
        Me.ThreeDModeCheckBox.TabIndex = 19
        Me.ThreeDModeCheckBox.Text = "3D Mode"
        Me.ThreeDModeCheckBox.UseVisualStyleBackColor = True
        '
        'StitchStartLabel
        '
        Me.StitchStartLabel.AutoSize = True
        Me.StitchStartLabel.Location = New System.Drawing.Point(9, 45)
        Me.StitchStartLabel.Name = "StitchStartLabel"
        Me.StitchStartLabel.Size = New System.Drawing.Size(44, 13)
        Me.StitchStartLabel.TabIndex = 18
        Me.StitchStartLabel.Text = "Start (0)"
        '
        'StartTrackBar
        '
        Me.StartTrackBar.Location = New System.Drawing.Point(12, 61)
        Me.StartTrackBar.Maximum = 1000
        Me.StartTrackBar.Minimum = 5
        Me.StartTrackBar.Name = "StartTrackBar"
        Me.StartTrackBar.Size = New System.Drawing.Size(248, 45)
        Me.StartTrackBar.TabIndex = 17
        Me.StartTrackBar.TickFrequency = 20
        Me.StartTrackBar.TickStyle = System.Windows.Forms.TickStyle.None
        Me.StartTrackBar.Value = 5
        '
        'StitchEndLabel
        '
        Me.StitchEndLabel.AutoSize = True
        Me.StitchEndLabel.Location = New System.Drawing.Point(9, 105)
        Me.StitchEndLabel.Name = "StitchEndLabel"
        Me.StitchEndLabel.Size = New System.Drawing.Size(41, 13)
        Me.StitchEndLabel.TabIndex = 16
        Me.StitchEndLabel.Text = "End (0)"
        '
        'EndTrackBar
        '
        Me.EndTrackBar.Location = New System.Drawing.Point(12, 121)
        Me.EndTrackBar.Maximum = 1000
        Me.EndTrackBar.Minimum = 5
        Me.EndTrackBar.Name = "EndTrackBar"
        Me.EndTrackBar.Size = New System.Drawing.Size(248, 45)
        Me.EndTrackBar.TabIndex = 15
        Me.EndTrackBar.TickFrequency = 20
        Me.EndTrackBar.TickStyle = System.Windows.Forms.TickStyle.None
        Me.EndTrackBar.Value = 5
        '
        'StitchSpeedLabel
        '
        Me.StitchSpeedLabel.AutoSize = True
        Me.StitchSpeedLabel.Location = New System.Drawing.Point(9, 169)
        Me.StitchSpeedLabel.Name = "StitchSpeedLabel"
        Me.StitchSpeedLabel.Size = New System.Drawing.Size(111, 13)
        Me.StitchSpeedLabel.TabIndex = 14
        Me.StitchSpeedLabel.Text = "Speed (  stitches/sec)"
        '
        'SpeedTrackBar
        '
        Me.SpeedTrackBar.Location = New System.Drawing.Point(12, 185)
        Me.SpeedTrackBar.Maximum = 1000
        Me.SpeedTrackBar.Minimum = 5
        Me.SpeedTrackBar.Name = "SpeedTrackBar"
        Me.SpeedTrackBar.Size = New System.Drawing.Size(248, 45)
        Me.SpeedTrackBar.TabIndex = 13
        Me.SpeedTrackBar.TickFrequency = 20
        Me.SpeedTrackBar.TickStyle = System.Windows.Forms.TickStyle.None
        Me.SpeedTrackBar.Value = 5
        '
        'PauseButton
        '
        Me.PauseButton.Image = CType(resources.GetObject("PauseButton.Image"), System.Drawing.Image)
        Me.PauseButton.Location = New System.Drawing.Point(178, 13)
        Me.PauseButton.Name = "PauseButton"
        Me.PauseButton.Size = New System.Drawing.Size(75, 23)
        Me.PauseButton.TabIndex = 12
        Me.PauseButton.UseVisualStyleBackColor = True
        '
        'StopButton
        '
        Me.StopButton.Image = CType(resources.GetObject("StopButton.Image"), System.Drawing.Image)
        Me.StopButton.Location = New System.Drawing.Point(16, 13)
        Me.StopButton.Name = "StopButton"
        Me.StopButton.Size = New System.Drawing.Size(75, 23)
        Me.StopButton.TabIndex = 11
        Me.StopButton.UseVisualStyleBackColor = True
        '
        'PlayButton
        '
        Me.PlayButton.Image = CType(resources.GetObject("PlayButton.Image"), System.Drawing.Image)
        Me.PlayButton.Location = New System.Drawing.Point(97, 13)
        Me.PlayButton.Name = "PlayButton"
        Me.PlayButton.Size = New System.Drawing.Size(75, 23)
        Me.PlayButton.TabIndex = 10
        Me.PlayButton.UseVisualStyleBackColor = True
        '
        'OKButton
        '
        Me.OKButton.Location = New System.Drawing.Point(199, 258)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(54, 27)
        Me.OKButton.TabIndex = 48
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'CurrentStitchLabel
        '
        Me.CurrentStitchLabel.AutoSize = True
        Me.CurrentStitchLabel.Location = New System.Drawing.Point(18, 231)
        Me.CurrentStitchLabel.Name = "CurrentStitchLabel"
        Me.CurrentStitchLabel.Size = New System.Drawing.Size(74, 13)
        Me.CurrentStitchLabel.TabIndex = 49
        Me.CurrentStitchLabel.Text = "Current Stitch:"
        '
        'HelpVideoButton
        '
        Me.HelpVideoButton.Image = CType(resources.GetObject("HelpVideoButton.Image"), System.Drawing.Image)
        Me.HelpVideoButton.Location = New System.Drawing.Point(153, 259)
        Me.HelpVideoButton.Name = "HelpVideoButton"
        Me.HelpVideoButton.Size = New System.Drawing.Size(34, 27)
        Me.HelpVideoButton.TabIndex = 61
        Me.HelpVideoButton.UseVisualStyleBackColor = True
        '
        'StitchSimulatorControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.HelpVideoButton)
        Me.Controls.Add(Me.CurrentStitchLabel)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.ThreeDModeCheckBox)
        Me.Controls.Add(Me.StitchStartLabel)
        Me.Controls.Add(Me.StartTrackBar)
        Me.Controls.Add(Me.StitchEndLabel)
        Me.Controls.Add(Me.EndTrackBar)
        Me.Controls.Add(Me.StitchSpeedLabel)
        Me.Controls.Add(Me.SpeedTrackBar)
        Me.Controls.Add(Me.PauseButton)
        Me.Controls.Add(Me.StopButton)
        Me.Controls.Add(Me.PlayButton)
        Me.Name = "StitchSimulatorControl"
        Me.Size = New System.Drawing.Size(272, 299)
        CType(Me.StartTrackBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EndTrackBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpeedTrackBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ThreeDModeCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents StitchStartLabel As System.Windows.Forms.Label
    Friend WithEvents StartTrackBar As System.Windows.Forms.TrackBar
    Friend WithEvents StitchEndLabel As System.Windows.Forms.Label
    Friend WithEvents EndTrackBar As System.Windows.Forms.TrackBar
    Friend WithEvents StitchSpeedLabel As System.Windows.Forms.Label
    Friend WithEvents SpeedTrackBar As System.Windows.Forms.TrackBar
    Friend WithEvents PauseButton As System.Windows.Forms.Button
    Friend WithEvents StopButton As System.Windows.Forms.Button
    Friend WithEvents PlayButton As System.Windows.Forms.Button
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents CurrentStitchLabel As System.Windows.Forms.Label
    Friend WithEvents HelpVideoButton As System.Windows.Forms.Button

End Class
