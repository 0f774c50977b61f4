<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class MoveByDimensionControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MoveByDimensionControl))
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.NewXTextBox = New System.Windows.Forms.TextBox()
        Me.XLabel = New System.Windows.Forms.Label()
        Me.NewYTextBox = New System.Windows.Forms.TextBox()
        Me.YLabel = New System.Windows.Forms.Label()
        Me.GraphicXTextBox = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GraphicYTextBox = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PreviewButton = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.NudgeYToOriginTopButton = New System.Windows.Forms.Button()
        Me.NudgeYToOriginCenterButton = New System.Windows.Forms.Button()
        Me.NudgeXToOriginCenterButton = New System.Windows.Forms.Button()
        Me.NudgeXToOriginRightButton = New System.Windows.Forms.Button()
        Me.NudgeYToOriginBottomButton = New System.Windows.Forms.Button()
        Me.NudgeXToOriginLeftButton = New System.Windows.Forms.Button()
        Me.CenterButton = New System.Windows.Forms.Button()
        Me.NudgeLeftDownButton = New System.Windows.Forms.Button()
        Me.NudgeRightDownButton = New System.Windows.Forms.Button()
        Me.NudgeLeftUpButton = New System.Windows.Forms.Button()
        Me.NudgeRightUpButton = New System.Windows.Forms.Button()
        Me.NudgeLeftButton = New System.Windows.Forms.Button()
        Me.NudgeRightButton = New System.Windows.Forms.Button()
        Me.NudgeDownButton = New System.Windows.Forms.Button()
        Me.NudgeUpButton = New System.Windows.Forms.Button()
        Me.YNudgeTextBox = New System.Windows.Forms.TextBox()
        Me.TotalAngleLabel = New System.Windows.Forms.Label()
        Me.XNudgeTextBox = New System.Windows.Forms.TextBox()
        Me.NumberLabel = New System.Windows.Forms.Label()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.HelpVideoButton = New System.Windows.Forms.Button()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.NewXTextBox)
        Me.GroupBox4.Controls.Add(Me.XLabel)
        Me.GroupBox4.Controls.Add(Me.NewYTextBox)
        Me.GroupBox4.Controls.Add(Me.YLabel)
        Me.GroupBox4.Controls.Add(Me.GraphicXTextBox)
        Me.GroupBox4.Controls.Add(Me.Label1)
        Me.GroupBox4.Controls.Add(Me.GraphicYTextBox)
        Me.GroupBox4.Controls.Add(Me.Label2)
        Me.GroupBox4.Controls.Add(Me.PreviewButton)
        Me.GroupBox4.Location = New System.Drawing.Point(10, 9)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(215, 151)
        Me.GroupBox4.TabIndex = 59
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Geometry"
        '
        'NewXTextBox
        '
        Me.NewXTextBox.Location = New System.Drawing.Point(111, 66)
        Me.NewXTextBox.Name = "NewXTextBox"
        Me.NewXTextBox.Size = New System.Drawing.Size(81, 20)
        Me.NewXTextBox.TabIndex = 50
        '
        'XLabel
        '
        Me.XLabel.AutoSize = True
        Me.XLabel.Location = New System.Drawing.Point(14, 69)
        Me.XLabel.Name = "XLabel"
        Me.XLabel.Size = New System.Drawing.Size(39, 13)
        Me.XLabel.TabIndex = 53
        Me.XLabel.Text = "New X"
        '
        'NewYTextBox
        '
        Me.NewYTextBox.Location = New System.Drawing.Point(111, 91)
        Me.NewYTextBox.Name = "NewYTextBox"
        Me.NewYTextBox.Size = New System.Drawing.Size(81, 20)
        Me.NewYTextBox.TabIndex = 51
        '
        'YLabel
        '
        Me.YLabel.AutoSize = True
        Me.YLabel.Location = New System.Drawing.Point(14, 94)
        Me.YLabel.Name = "YLabel"
        Me.YLabel.Size = New System.Drawing.Size(39, 13)
        Me.YLabel.TabIndex = 52
        Me.YLabel.Text = "New Y"
        '
        'GraphicXTextBox
        '
        Me.GraphicXTextBox.Enabled = False
        Me.GraphicXTextBox.Location = New System.Drawing.Point(110, 17)
        Me.GraphicXTextBox.Name = "GraphicXTextBox"
        Me.GraphicXTextBox.Size = New System.Drawing.Size(81, 20)
        Me.GraphicXTextBox.TabIndex = 46
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(91, 13)
        Me.Label1.TabIndex = 49
        Me.Label1.Text = "Graphic Current X"
        '
        'GraphicYTextBox
        '
        Me.GraphicYTextBox.Enabled = False
        Me.GraphicYTextBox.Location = New System.Drawing.Point(110, 41)
        Me.GraphicYTextBox.Name = "GraphicYTextBox"
        Me.GraphicYTextBox.Size = New System.Drawing.Size(81, 20)
        Me.GraphicYTextBox.TabIndex = 47
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(14, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(91, 13)
        Me.Label2.TabIndex = 48
        Me.Label2.Text = "Graphic Current Y"
        '
        'PreviewButton
        '
        Me.PreviewButton.Location = New System.Drawing.Point(109, 117)
        Me.PreviewButton.Name = "PreviewButton"
        Me.PreviewButton.Size = New System.Drawing.Size(82, 27)
        Me.PreviewButton.TabIndex = 48
        Me.PreviewButton.Text = "Preview"
        Me.PreviewButton.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.NudgeYToOriginTopButton)
        Me.GroupBox3.Controls.Add(Me.NudgeYToOriginCenterButton)
        Me.GroupBox3.Controls.Add(Me.NudgeXToOriginCenterButton)
        Me.GroupBox3.Controls.Add(Me.NudgeXToOriginRightButton)
        Me.GroupBox3.Controls.Add(Me.NudgeYToOriginBottomButton)
        Me.GroupBox3.Controls.Add(Me.NudgeXToOriginLeftButton)
        Me.GroupBox3.Controls.Add(Me.CenterButton)
        Me.GroupBox3.Controls.Add(Me.NudgeLeftDownButton)
        Me.GroupBox3.Controls.Add(Me.NudgeRightDownButton)
        Me.GroupBox3.Controls.Add(Me.NudgeLeftUpButton)
        Me.GroupBox3.Controls.Add(Me.NudgeRightUpButton)
        Me.GroupBox3.Controls.Add(Me.NudgeLeftButton)
        Me.GroupBox3.Controls.Add(Me.NudgeRightButton)
        Me.GroupBox3.Controls.Add(Me.NudgeDownButton)
        Me.GroupBox3.Controls.Add(Me.NudgeUpButton)
        Me.GroupBox3.Controls.Add(Me.YNudgeTextBox)
        Me.GroupBox3.Controls.Add(Me.TotalAngleLabel)
        Me.GroupBox3.Controls.Add(Me.XNudgeTextBox)
        Me.GroupBox3.Controls.Add(Me.NumberLabel)
        Me.GroupBox3.Location = New System.Drawing.Point(10, 166)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(215, 189)
        Me.GroupBox3.TabIndex = 58
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Nudge"
        '
        'NudgeYToOriginTopButton
        '
        Me.NudgeYToOriginTopButton.BackgroundImage = CType(resources.GetObject("NudgeYToOriginTopButton.BackgroundImage"), System.Drawing.Image)
        Me.NudgeYToOriginTopButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.NudgeYToOriginTopButton.Location = New System.Drawing.Point(169, 144)
        Me.NudgeYToOriginTopButton.Name = "NudgeYToOriginTopButton"
        Me.NudgeYToOriginTopButton.Size = New System.Drawing.Size(34, 34)
        Me.NudgeYToOriginTopButton.TabIndex = 69
        Me.NudgeYToOriginTopButton.UseVisualStyleBackColor = True
        '
        'NudgeYToOriginCenterButton
        '
        Me.NudgeYToOriginCenterButton.BackgroundImage = CType(resources.GetObject("NudgeYToOriginCenterButton.BackgroundImage"), System.Drawing.Image)
        Me.NudgeYToOriginCenterButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.NudgeYToOriginCenterButton.Location = New System.Drawing.Point(169, 108)
        Me.NudgeYToOriginCenterButton.Name = "NudgeYToOriginCenterButton"
        Me.NudgeYToOriginCenterButton.Size = New System.Drawing.Size(34, 34)
        Me.NudgeYToOriginCenterButton.TabIndex = 68
        Me.NudgeYToOriginCenterButton.UseVisualStyleBackColor = True
        '
        'NudgeXToOriginCenterButton
        '
        Me.NudgeXToOriginCenterButton.BackgroundImage = CType(resources.GetObject("NudgeXToOriginCenterButton.BackgroundImage"), System.Drawing.Image)
        Me.NudgeXToOriginCenterButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.NudgeXToOriginCenterButton.Location = New System.Drawing.Point(11, 108)
        Me.NudgeXToOriginCenterButton.Name = "NudgeXToOriginCenterButton"
        Me.NudgeXToOriginCenterButton.Size = New System.Drawing.Size(34, 34)
        Me.NudgeXToOriginCenterButton.TabIndex = 67
        Me.NudgeXToOriginCenterButton.UseVisualStyleBackColor = True
        '
        'NudgeXToOriginRightButton
        '
        Me.NudgeXToOriginRightButton.BackgroundImage = CType(resources.GetObject("NudgeXToOriginRightButton.BackgroundImage"), System.Drawing.Image)
        Me.NudgeXToOriginRightButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.NudgeXToOriginRightButton.Location = New System.Drawing.Point(11, 144)
        Me.NudgeXToOriginRightButton.Name = "NudgeXToOriginRightButton"
        Me.NudgeXToOriginRightButton.Size = New System.Drawing.Size(34, 34)
        Me.NudgeXToOriginRightButton.TabIndex = 66
        Me.NudgeXToOriginRightButton.UseVisualStyleBackColor = True
        '
        'NudgeYToOriginBottomButton
        '
        Me.NudgeYToOriginBottomButton.BackgroundImage = CType(resources.GetObject("NudgeYToOriginBottomButton.BackgroundImage"), System.Drawing.Image)
        Me.NudgeYToOriginBottomButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.NudgeYToOriginBottomButton.Location = New System.Drawing.Point(169, 72)
        Me.NudgeYToOriginBottomButton.Name = "NudgeYToOriginBottomButton"
        Me.NudgeYToOriginBottomButton.Size = New System.Drawing.Size(34, 34)
        Me.NudgeYToOriginBottomButton.TabIndex = 65
        Me.NudgeYToOriginBottomButton.UseVisualStyleBackColor = True
        '
        'NudgeXToOriginLeftButton
        '
        Me.NudgeXToOriginLeftButton.BackgroundImage = CType(resources.GetObject("NudgeXToOriginLeftButton.BackgroundImage"), System.Drawing.Image)
        Me.NudgeXToOriginLeftButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.NudgeXToOriginLeftButton.Location = New System.Drawing.Point(11, 72)
        Me.NudgeXToOriginLeftButton.Name = "NudgeXToOriginLeftButton"
        Me.NudgeXToOriginLeftButton.Size = New System.Drawing.Size(34, 34)
        Me.NudgeXToOriginLeftButton.TabIndex = 64
        Me.NudgeXToOriginLeftButton.UseVisualStyleBackColor = True
        '
        'CenterButton
        '
        Me.CenterButton.BackgroundImage = CType(resources.GetObject("CenterButton.BackgroundImage"), System.Drawing.Image)
        Me.CenterButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CenterButton.Location = New System.Drawing.Point(91, 108)
        Me.CenterButton.Name = "CenterButton"
        Me.CenterButton.Size = New System.Drawing.Size(34, 34)
        Me.CenterButton.TabIndex = 63
        Me.CenterButton.UseVisualStyleBackColor = True
        '
        'NudgeLeftDownButton
        '
        Me.NudgeLeftDownButton.BackgroundImage = CType(resources.GetObject("NudgeLeftDownButton.BackgroundImage"), System.Drawing.Image)
        Me.NudgeLeftDownButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.NudgeLeftDownButton.Location = New System.Drawing.Point(51, 144)
        Me.NudgeLeftDownButton.Name = "NudgeLeftDownButton"
        Me.NudgeLeftDownButton.Size = New System.Drawing.Size(34, 34)
        Me.NudgeLeftDownButton.TabIndex = 62
        Me.NudgeLeftDownButton.UseVisualStyleBackColor = True
        '
        'NudgeRightDownButton
        '
        Me.NudgeRightDownButton.BackgroundImage = CType(resources.GetObject("NudgeRightDownButton.BackgroundImage"), System.Drawing.Image)
        Me.NudgeRightDownButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.NudgeRightDownButton.Location = New System.Drawing.Point(129, 144)
        Me.NudgeRightDownButton.Name = "NudgeRightDownButton"
        Me.NudgeRightDownButton.Size = New System.Drawing.Size(34, 34)
        Me.NudgeRightDownButton.TabIndex = 61
        Me.NudgeRightDownButton.UseVisualStyleBackColor = True
        '
        'NudgeLeftUpButton
        '
        Me.NudgeLeftUpButton.BackgroundImage = CType(resources.GetObject("NudgeLeftUpButton.BackgroundImage"), System.Drawing.Image)
        Me.NudgeLeftUpButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.NudgeLeftUpButton.Location = New System.Drawing.Point(51, 72)
        Me.NudgeLeftUpButton.Name = "NudgeLeftUpButton"
        Me.NudgeLeftUpButton.Size = New System.Drawing.Size(34, 34)
        Me.NudgeLeftUpButton.TabIndex = 60
        Me.NudgeLeftUpButton.UseVisualStyleBackColor = True
        '
        'NudgeRightUpButton
        '
        Me.NudgeRightUpButton.BackgroundImage = CType(resources.GetObject("NudgeRightUpButton.BackgroundImage"), System.Drawing.Image)
        Me.NudgeRightUpButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.NudgeRightUpButton.Location = New System.Drawing.Point(129, 72)
        Me.NudgeRightUpButton.Name = "NudgeRightUpButton"
        Me.NudgeRightUpButton.Size = New System.Drawing.Size(34, 34)
        Me.NudgeRightUpButton.TabIndex = 59
        Me.NudgeRightUpButton.UseVisualStyleBackColor = True
        '
        'NudgeLeftButton
        '
        Me.NudgeLeftButton.BackgroundImage = CType(resources.GetObject("NudgeLeftButton.BackgroundImage"), System.Drawing.Image)
        Me.NudgeLeftButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.NudgeLeftButton.Location = New System.Drawing.Point(51, 108)
        Me.NudgeLeftButton.Name = "NudgeLeftButton"
        Me.NudgeLeftButton.Size = New System.Drawing.Size(34, 34)
        Me.NudgeLeftButton.TabIndex = 58
        Me.NudgeLeftButton.UseVisualStyleBackColor = True
        '
        'NudgeRightButton
        '
        Me.NudgeRightButton.BackgroundImage = CType(resources.GetObject("NudgeRightButton.BackgroundImage"), System.Drawing.Image)
        Me.NudgeRightButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.NudgeRightButton.Location = New System.Drawing.Point(129, 108)
        Me.NudgeRightButton.Name = "NudgeRightButton"
        Me.NudgeRightButton.Size = New System.Drawing.Size(34, 34)
        Me.NudgeRightButton.TabIndex = 57
        Me.NudgeRightButton.UseVisualStyleBackColor = True
        '
        'NudgeDownButton
        '
        Me.NudgeDownButton.BackgroundImage = CType(resources.GetObject("NudgeDownButton.BackgroundImage"), System.Drawing.Image)
        Me.NudgeDownButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.NudgeDownButton.Location = New System.Drawing.Point(90, 144)
        Me.NudgeDownButton.Name = "NudgeDownButton"
        Me.NudgeDownButton.Size = New System.Drawing.Size(34, 34)
        Me.NudgeDownButton.TabIndex = 56
        Me.NudgeDownButton.UseVisualStyleBackColor = True
        '
        'NudgeUpButton
        '
        Me.NudgeUpButton.BackgroundImage = CType(resources.GetObject("NudgeUpButton.BackgroundImage"), System.Drawing.Image)
        Me.NudgeUpButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.NudgeUpButton.Location = New System.Drawing.Point(90, 72)
        Me.NudgeUpButton.Name = "NudgeUpButton"
        Me.NudgeUpButton.Size = New System.Drawing.Size(34, 34)
        Me.NudgeUpButton.TabIndex = 55
        Me.NudgeUpButton.UseVisualStyleBackColor = True
        '
        'YNudgeTextBox
        '
        Me.YNudgeTextBox.Location = New System.Drawing.Point(111, 44)
        Me.YNudgeTextBox.Name = "YNudgeTextBox"
        Me.YNudgeTextBox.Size = New System.Drawing.Size(80, 20)
        Me.YNudgeTextBox.TabIndex = 6
        '
        'TotalAngleLabel
        '
        Me.TotalAngleLabel.AutoSize = True
        Me.TotalAngleLabel.Location = New System.Drawing.Point(12, 47)
        Me.TotalAngleLabel.Name = "TotalAngleLabel"
        Me.TotalAngleLabel.Size = New System.Drawing.Size(59, 13)
        Me.TotalAngleLabel.TabIndex = 25
        Me.TotalAngleLabel.Text = "Y Distance"
        '
        'XNudgeTextBox
        '
        Me.XNudgeTextBox.Location = New System.Drawing.Point(111, 19)
        Me.XNudgeTextBox.Name = "XNudgeTextBox"
        Me.XNudgeTextBox.Size = New System.Drawing.Size(80, 20)
        Me.XNudgeTextBox.TabIndex = 3
        '
        'NumberLabel
        '
        Me.NumberLabel.AutoSize = True
        Me.NumberLabel.Location = New System.Drawing.Point(12, 22)
        Me.NumberLabel.Name = "NumberLabel"
        Me.NumberLabel.Size = New System.Drawing.Size(59, 13)
        Me.NumberLabel.TabIndex = 25
        Me.NumberLabel.Text = "X Distance"
        '
        'OKButton
        '
        Me.OKButton.Location = New System.Drawing.Point(143, 361)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(82, 27)
        Me.OKButton.TabIndex = 57
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'HelpVideoButton
        '
        Me.HelpVideoButton.Image = CType(resources.GetObject("HelpVideoButton.Image"), System.Drawing.Image)
        Me.HelpVideoButton.Location = New System.Drawing.Point(10, 361)
        Me.HelpVideoButton.Name = "HelpVideoButton"
        Me.HelpVideoButton.Size = New System.Drawing.Size(34, 27)
        Me.HelpVideoButton.TabIndex = 60
        Me.HelpVideoButton.UseVisualStyleBackColor = True
        '
        'MoveByDimensionControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.HelpVideoButton)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.OKButton)
        Me.Name = "MoveByDimensionControl"
        Me.Size = New System.Drawing.Size(240, 401)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents NewXTextBox As TextBox
    Friend WithEvents XLabel As Label
    Friend WithEvents NewYTextBox As TextBox
    Friend WithEvents YLabel As Label
    Friend WithEvents GraphicXTextBox As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents GraphicYTextBox As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents PreviewButton As Button
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents NudgeYToOriginTopButton As Button
    Friend WithEvents NudgeYToOriginCenterButton As Button
    Friend WithEvents NudgeXToOriginCenterButton As Button
    Friend WithEvents NudgeXToOriginRightButton As Button
    Friend WithEvents NudgeYToOriginBottomButton As Button
    Friend WithEvents NudgeXToOriginLeftButton As Button
    Friend WithEvents CenterButton As Button
    Friend WithEvents NudgeLeftDownButton As Button
    Friend WithEvents NudgeRightDownButton As Button
    Friend WithEvents NudgeLeftUpButton As Button
    Friend WithEvents NudgeRightUpButton As Button
    Friend WithEvents NudgeLeftButton As Button
    Friend WithEvents NudgeRightButton As Button
    Friend WithEvents NudgeDownButton As Button
    Friend WithEvents NudgeUpButton As Button
    Friend WithEvents YNudgeTextBox As TextBox
    Friend WithEvents TotalAngleLabel As Label
    Friend WithEvents XNudgeTextBox As TextBox
    Friend WithEvents NumberLabel As Label
    Friend WithEvents OKButton As Button
    Friend WithEvents HelpVideoButton As Button
End Class
