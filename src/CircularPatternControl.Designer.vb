<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CircularPatternControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CircularPatternControl))
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.GraphicXTextBox = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GraphicYTextBox = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ArcRadioButton = New System.Windows.Forms.RadioButton()
        Me.CenterRadioButton = New System.Windows.Forms.RadioButton()
        Me.ArcGroupBox = New System.Windows.Forms.GroupBox()
        Me.RadiusTextBox = New System.Windows.Forms.TextBox()
        Me.RadiusLabel = New System.Windows.Forms.Label()
        Me.StartAngleTextBox = New System.Windows.Forms.TextBox()
        Me.StartAngleLabel = New System.Windows.Forms.Label()
        Me.CenterGroupBox = New System.Windows.Forms.GroupBox()
        Me.ChoosePointButton = New System.Windows.Forms.Button()
        Me.SnapOnOffButton = New System.Windows.Forms.Button()
        Me.XTextBox = New System.Windows.Forms.TextBox()
        Me.XLabel = New System.Windows.Forms.Label()
        Me.YTextBox = New System.Windows.Forms.TextBox()
        Me.YLabel = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.AngleBetweenTextBox = New System.Windows.Forms.TextBox()
        Me.AngleBetweenLabel = New System.Windows.Forms.Label()
        Me.TotalAngleTextBox = New System.Windows.Forms.TextBox()
        Me.TotalAngleLabel = New System.Windows.Forms.Label()
        Me.NumberTextBox = New System.Windows.Forms.TextBox()
        Me.NumberLabel = New System.Windows.Forms.Label()
        Me.PreviewButton = New System.Windows.Forms.Button()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.HelpVideoButton = New System.Windows.Forms.Button()
        Me.GroupBox4.SuspendLayout()
        Me.ArcGroupBox.SuspendLayout()
        Me.CenterGroupBox.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.GraphicXTextBox)
        Me.GroupBox4.Controls.Add(Me.Label1)
        Me.GroupBox4.Controls.Add(Me.GraphicYTextBox)
        Me.GroupBox4.Controls.Add(Me.Label2)
        Me.GroupBox4.Controls.Add(Me.ArcRadioButton)
        Me.GroupBox4.Controls.Add(Me.CenterRadioButton)
        Me.GroupBox4.Controls.Add(Me.ArcGroupBox)
        Me.GroupBox4.Controls.Add(Me.CenterGroupBox)
        Me.GroupBox4.Location = New System.Drawing.Point(10, 3)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(215, 266)
        Me.GroupBox4.TabIndex = 50
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Circular Geometry"
        '
        'GraphicXTextBox
        '
        Me.GraphicXTextBox.Enabled = False
        Me.GraphicXTextBox.Location = New System.Drawing.Point(141, 19)
        Me.GraphicXTextBox.Name = "GraphicXTextBox"
        Me.GraphicXTextBox.Size = New System.Drawing.Size(65, 20)
        Me.GraphicXTextBox.TabIndex = 46
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(81, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(54, 13)
        Me.Label1.TabIndex = 49
        Me.Label1.Text = "Graphic X"
        '
        'GraphicYTextBox
        '
        Me.GraphicYTextBox.Enabled = False
        Me.GraphicYTextBox.Location = New System.Drawing.Point(141, 44)
        Me.GraphicYTextBox.Name = "GraphicYTextBox"
        Me.GraphicYTextBox.Size = New System.Drawing.Size(65, 20)
        Me.GraphicYTextBox.TabIndex = 47
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(81, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 13)
        Me.Label2.TabIndex = 48
        Me.Label2.Text = "Graphic Y"
        '
        'ArcRadioButton
        '
        Me.ArcRadioButton.AutoSize = True
        Me.ArcRadioButton.Location = New System.Drawing.Point(16, 19)
        Me.ArcRadioButton.Name = "ArcRadioButton"
        Me.ArcRadioButton.Size = New System.Drawing.Size(41, 17)
        Me.ArcRadioButton.TabIndex = 44
        Me.ArcRadioButton.TabStop = True
        Me.ArcRadioButton.Text = "Arc"
        Me.ArcRadioButton.UseVisualStyleBackColor = True
        '
        'CenterRadioButton
        '
        Me.CenterRadioButton.AutoSize = True
        Me.CenterRadioButton.Location = New System.Drawing.Point(16, 42)
        Me.CenterRadioButton.Name = "CenterRadioButton"
        Me.CenterRadioButton.Size = New System.Drawing.Size(56, 17)
        Me.CenterRadioButton.TabIndex = 45
        Me.CenterRadioButton.TabStop = True
        Me.CenterRadioButton.Text = "Center"
        Me.CenterRadioButton.UseVisualStyleBackColor = True
        '
        'ArcGroupBox
        '
        Me.ArcGroupBox.Controls.Add(Me.RadiusTextBox)
        Me.ArcGroupBox.Controls.Add(Me.RadiusLabel)
        Me.ArcGroupBox.Controls.Add(Me.StartAngleTextBox)
        Me.ArcGroupBox.Controls.Add(Me.StartAngleLabel)
        Me.ArcGroupBox.Location = New System.Drawing.Point(10, 66)
        Me.ArcGroupBox.Name = "ArcGroupBox"
        Me.ArcGroupBox.Size = New System.Drawing.Size(196, 84)
        Me.ArcGroupBox.TabIndex = 34
        Me.ArcGroupBox.TabStop = False
        Me.ArcGroupBox.Text = "Arc"
        '
        'RadiusTextBox
        '
        Me.RadiusTextBox.Location = New System.Drawing.Point(97, 19)
        Me.RadiusTextBox.Name = "RadiusTextBox"
        Me.RadiusTextBox.Size = New System.Drawing.Size(85, 20)
        Me.RadiusTextBox.TabIndex = 1
        '
        'RadiusLabel
        '
        Me.RadiusLabel.AutoSize = True
        Me.RadiusLabel.Location = New System.Drawing.Point(8, 22)
        Me.RadiusLabel.Name = "RadiusLabel"
        Me.RadiusLabel.Size = New System.Drawing.Size(40, 13)
        Me.RadiusLabel.TabIndex = 23
        Me.RadiusLabel.Text = "Radius"
        '
        'StartAngleTextBox
        '
        Me.StartAngleTextBox.Location = New System.Drawing.Point(97, 45)
        Me.StartAngleTextBox.Name = "StartAngleTextBox"
        Me.StartAngleTextBox.Size = New System.Drawing.Size(85, 20)
        Me.StartAngleTextBox.TabIndex = 2
        '
        'StartAngleLabel
        '
        Me.StartAngleLabel.AutoSize = True
        Me.StartAngleLabel.Location = New System.Drawing.Point(8, 48)
        Me.StartAngleLabel.Name = "StartAngleLabel"
        Me.StartAngleLabel.Size = New System.Drawing.Size(59, 13)
        Me.StartAngleLabel.TabIndex = 19
        Me.StartAngleLabel.Text = "Start Angle"
        '
        'CenterGroupBox
        '
        Me.CenterGroupBox.Controls.Add(Me.ChoosePointButton)
        Me.CenterGroupBox.Controls.Add(Me.SnapOnOffButton)
        Me.CenterGroupBox.Controls.Add(Me.XTextBox)
        Me.CenterGroupBox.Controls.Add(Me.XLabel)
        Me.CenterGroupBox.Controls.Add(Me.YTextBox)
        Me.CenterGroupBox.Controls.Add(Me.YLabel)
        Me.CenterGroupBox.Location = New System.Drawing.Point(10, 153)
        Me.CenterGroupBox.Name = "CenterGroupBox"
        Me.CenterGroupBox.Size = New System.Drawing.Size(197, 103)
        Me.CenterGroupBox.TabIndex = 35
        Me.CenterGroupBox.TabStop = False
        Me.CenterGroupBox.Text = "Center"
        '
        'ChoosePointButton
        '
        Me.ChoosePointButton.Location = New System.Drawing.Point(11, 70)
        Me.ChoosePointButton.Name = "ChoosePointButton"
        Me.ChoosePointButton.Size = New System.Drawing.Size(79, 27)
        Me.ChoosePointButton.TabIndex = 36
        Me.ChoosePointButton.Text = "Choose Point"
        Me.ChoosePointButton.UseVisualStyleBackColor = True
        '
        'SnapOnOffButton
        '
        Me.SnapOnOffButton.Location = New System.Drawing.Point(108, 70)
        Me.SnapOnOffButton.Name = "SnapOnOffButton"
        Me.SnapOnOffButton.Size = New System.Drawing.Size(74, 27)
        Me.SnapOnOffButton.TabIndex = 35
        Me.SnapOnOffButton.Text = "Snap On"
        Me.SnapOnOffButton.UseVisualStyleBackColor = True
        '
        'XTextBox
        '
        Me.XTextBox.Location = New System.Drawing.Point(97, 19)
        Me.XTextBox.Name = "XTextBox"
        Me.XTextBox.Size = New System.Drawing.Size(85, 20)
        Me.XTextBox.TabIndex = 4
        '
        'XLabel
        '
        Me.XLabel.AutoSize = True
        Me.XLabel.Location = New System.Drawing.Point(8, 22)
        Me.XLabel.Name = "XLabel"
        Me.XLabel.Size = New System.Drawing.Size(14, 13)
        Me.XLabel.TabIndex = 23
        Me.XLabel.Text = "X"
        '
        'YTextBox
        '
        Me.YTextBox.Location = New System.Drawing.Point(97, 44)
        Me.YTextBox.Name = "YTextBox"
        Me.YTextBox.Size = New System.Drawing.Size(85, 20)
        Me.YTextBox.TabIndex = 5
        '
        'YLabel
        '
        Me.YLabel.AutoSize = True
        Me.YLabel.Location = New System.Drawing.Point(8, 47)
        Me.YLabel.Name = "YLabel"
        Me.YLabel.Size = New System.Drawing.Size(14, 13)
        Me.YLabel.TabIndex = 19
        Me.YLabel.Text = "Y"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.AngleBetweenTextBox)
        Me.GroupBox3.Controls.Add(Me.AngleBetweenLabel)
        Me.GroupBox3.Controls.Add(Me.TotalAngleTextBox)
        Me.GroupBox3.Controls.Add(Me.TotalAngleLabel)
        Me.GroupBox3.Controls.Add(Me.NumberTextBox)
        Me.GroupBox3.Controls.Add(Me.NumberLabel)
        Me.GroupBox3.Location = New System.Drawing.Point(10, 275)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(215, 104)
        Me.GroupBox3.TabIndex = 49
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Step"
        '
        'AngleBetweenTextBox
        '
        Me.AngleBetweenTextBox.Location = New System.Drawing.Point(101, 71)
        Me.AngleBetweenTextBox.Name = "AngleBetweenTextBox"
        Me.AngleBetweenTextBox.Size = New System.Drawing.Size(85, 20)
        Me.AngleBetweenTextBox.TabIndex = 27
        '
        'AngleBetweenLabel
        '
        Me.AngleBetweenLabel.AutoSize = True
        Me.AngleBetweenLabel.Location = New System.Drawing.Point(13, 74)
        Me.AngleBetweenLabel.Name = "AngleBetweenLabel"
        Me.AngleBetweenLabel.Size = New System.Drawing.Size(79, 13)
        Me.AngleBetweenLabel.TabIndex = 28
        Me.AngleBetweenLabel.Text = "Angle Between"
        '
        'TotalAngleTextBox
        '
        Me.TotalAngleTextBox.Location = New System.Drawing.Point(101, 45)
        Me.TotalAngleTextBox.Name = "TotalAngleTextBox"
        Me.TotalAngleTextBox.Size = New System.Drawing.Size(85, 20)
        Me.TotalAngleTextBox.TabIndex = 6
        '
        'TotalAngleLabel
        '
        Me.TotalAngleLabel.AutoSize = True
        Me.TotalAngleLabel.Location = New System.Drawing.Point(12, 48)
        Me.TotalAngleLabel.Name = "TotalAngleLabel"
        Me.TotalAngleLabel.Size = New System.Drawing.Size(58, 13)
        Me.TotalAngleLabel.TabIndex = 25
        Me.TotalAngleLabel.Text = "TotalAngle"
        '
        'NumberTextBox
        '
        Me.NumberTextBox.Location = New System.Drawing.Point(101, 19)
        Me.NumberTextBox.Name = "NumberTextBox"
        Me.NumberTextBox.Size = New System.Drawing.Size(85, 20)
        Me.NumberTextBox.TabIndex = 3
        '
        'NumberLabel
        '
        Me.NumberLabel.AutoSize = True
        Me.NumberLabel.Location = New System.Drawing.Point(12, 22)
        Me.NumberLabel.Name = "NumberLabel"
        Me.NumberLabel.Size = New System.Drawing.Size(44, 13)
        Me.NumberLabel.TabIndex = 25
        Me.NumberLabel.Text = "Number"
        '
        'PreviewButton
        '
        Me.PreviewButton.Location = New System.Drawing.Point(53, 385)
        Me.PreviewButton.Name = "PreviewButton"
        Me.PreviewButton.Size = New System.Drawing.Size(66, 27)
        Me.PreviewButton.TabIndex = 48
        Me.PreviewButton.Text = "Preview"
        Me.PreviewButton.UseVisualStyleBackColor = True
        '
        'OKButton
        '
        Me.OKButton.Location = New System.Drawing.Point(188, 385)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(36, 27)
        Me.OKButton.TabIndex = 47
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'CancelButton
        '
        Me.CancelButton.Location = New System.Drawing.Point(125, 385)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(57, 27)
        Me.CancelButton.TabIndex = 51
        Me.CancelButton.Text = "Cancel"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'HelpVideoButton
        '
        Me.HelpVideoButton.Image = CType(resources.GetObject("HelpVideoButton.Image"), System.Drawing.Image)
        Me.HelpVideoButton.Location = New System.Drawing.Point(8, 385)
        Me.HelpVideoButton.Name = "HelpVideoButton"
        Me.HelpVideoButton.Size = New System.Drawing.Size(34, 27)
        Me.HelpVideoButton.TabIndex = 61
        Me.HelpVideoButton.UseVisualStyleBackColor = True
        '
        'CircularPatternControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.HelpVideoButton)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.PreviewButton)
        Me.Controls.Add(Me.OKButton)
        Me.Name = "CircularPatternControl"
        Me.Size = New System.Drawing.Size(242, 433)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ArcGroupBox.ResumeLayout(False)
        Me.ArcGroupBox.PerformLayout()
        Me.CenterGroupBox.ResumeLayout(False)
        Me.CenterGroupBox.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GraphicXTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GraphicYTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ArcRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents CenterRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents ArcGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents RadiusTextBox As System.Windows.Forms.TextBox
    Friend WithEvents RadiusLabel As System.Windows.Forms.Label
    Friend WithEvents StartAngleTextBox As System.Windows.Forms.TextBox
    Friend WithEvents StartAngleLabel As System.Windows.Forms.Label
    Friend WithEvents CenterGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents ChoosePointButton As System.Windows.Forms.Button
    Friend WithEvents SnapOnOffButton As System.Windows.Forms.Button
    Friend WithEvents XTextBox As System.Windows.Forms.TextBox
    Friend WithEvents XLabel As System.Windows.Forms.Label
    Friend WithEvents YTextBox As System.Windows.Forms.TextBox
    Friend WithEvents YLabel As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents AngleBetweenTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AngleBetweenLabel As System.Windows.Forms.Label
    Friend WithEvents TotalAngleTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TotalAngleLabel As System.Windows.Forms.Label
    Friend WithEvents NumberTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NumberLabel As System.Windows.Forms.Label
    Friend WithEvents PreviewButton As System.Windows.Forms.Button
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents HelpVideoButton As System.Windows.Forms.Button

End Class
