<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LinearPatternControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LinearPatternControl))
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.DynamicSpacingD1Button = New System.Windows.Forms.Button()
        Me.DynamicSpacingD2Button = New System.Windows.Forms.Button()
        Me.DynamicSpacingD1DrivesNegativeD2Button = New System.Windows.Forms.Button()
        Me.DynamicSpacingBothButton = New System.Windows.Forms.Button()
        Me.DynamicSpacingD1DrivesD2Button = New System.Windows.Forms.Button()
        Me.DiamondPatternButton = New System.Windows.Forms.Button()
        Me.SquarePatternButton = New System.Windows.Forms.Button()
        Me.PreviewButton = New System.Windows.Forms.Button()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Direction2AngleTextBox = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Direction2NumberTextBox = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Direction2SpacingTextBox = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Direction1AngleTextBox = New System.Windows.Forms.TextBox()
        Me.Direction1AngleLabel = New System.Windows.Forms.Label()
        Me.Direction1NumberTextBox = New System.Windows.Forms.TextBox()
        Me.Direction1NumberLabel = New System.Windows.Forms.Label()
        Me.Direction1SpacingTextBox = New System.Windows.Forms.TextBox()
        Me.Direction1SpacingLabel = New System.Windows.Forms.Label()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.HelpVideoButton = New System.Windows.Forms.Button()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.DynamicSpacingD1Button)
        Me.GroupBox3.Controls.Add(Me.DynamicSpacingD2Button)
        Me.GroupBox3.Controls.Add(Me.DynamicSpacingD1DrivesNegativeD2Button)
        Me.GroupBox3.Controls.Add(Me.DynamicSpacingBothButton)
        Me.GroupBox3.Controls.Add(Me.DynamicSpacingD1DrivesD2Button)
        Me.GroupBox3.Location = New System.Drawing.Point(13, 236)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(255, 122)
        Me.GroupBox3.TabIndex = 50
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Dynamic Spacing"
        '
        'DynamicSpacingD1Button
        '
        Me.DynamicSpacingD1Button.Location = New System.Drawing.Point(6, 19)
        Me.DynamicSpacingD1Button.Name = "DynamicSpacingD1Button"
        Me.DynamicSpacingD1Button.Size = New System.Drawing.Size(88, 27)
        Me.DynamicSpacingD1Button.TabIndex = 37
        Me.DynamicSpacingD1Button.Text = "X drives D1"
        Me.DynamicSpacingD1Button.UseVisualStyleBackColor = True
        '
        'DynamicSpacingD2Button
        '
        Me.DynamicSpacingD2Button.Location = New System.Drawing.Point(6, 52)
        Me.DynamicSpacingD2Button.Name = "DynamicSpacingD2Button"
        Me.DynamicSpacingD2Button.Size = New System.Drawing.Size(88, 27)
        Me.DynamicSpacingD2Button.TabIndex = 38
        Me.DynamicSpacingD2Button.Text = "Y drives D2"
        Me.DynamicSpacingD2Button.UseVisualStyleBackColor = True
        '
        'DynamicSpacingD1DrivesNegativeD2Button
        '
        Me.DynamicSpacingD1DrivesNegativeD2Button.Location = New System.Drawing.Point(100, 52)
        Me.DynamicSpacingD1DrivesNegativeD2Button.Name = "DynamicSpacingD1DrivesNegativeD2Button"
        Me.DynamicSpacingD1DrivesNegativeD2Button.Size = New System.Drawing.Size(149, 27)
        Me.DynamicSpacingD1DrivesNegativeD2Button.TabIndex = 41
        Me.DynamicSpacingD1DrivesNegativeD2Button.Text = "X drives D1 negative D2"
        Me.DynamicSpacingD1DrivesNegativeD2Button.UseVisualStyleBackColor = True
        '
        'DynamicSpacingBothButton
        '
        Me.DynamicSpacingBothButton.Location = New System.Drawing.Point(6, 85)
        Me.DynamicSpacingBothButton.Name = "DynamicSpacingBothButton"
        Me.DynamicSpacingBothButton.Size = New System.Drawing.Size(88, 27)
        Me.DynamicSpacingBothButton.TabIndex = 39
        Me.DynamicSpacingBothButton.Text = "XY Both D1 D2"
        Me.DynamicSpacingBothButton.UseVisualStyleBackColor = True
        '
        'DynamicSpacingD1DrivesD2Button
        '
        Me.DynamicSpacingD1DrivesD2Button.Location = New System.Drawing.Point(100, 19)
        Me.DynamicSpacingD1DrivesD2Button.Name = "DynamicSpacingD1DrivesD2Button"
        Me.DynamicSpacingD1DrivesD2Button.Size = New System.Drawing.Size(149, 27)
        Me.DynamicSpacingD1DrivesD2Button.TabIndex = 40
        Me.DynamicSpacingD1DrivesD2Button.Text = "X drives D1 D2"
        Me.DynamicSpacingD1DrivesD2Button.UseVisualStyleBackColor = True
        '
        'DiamondPatternButton
        '
        Me.DiamondPatternButton.BackgroundImage = CType(resources.GetObject("DiamondPatternButton.BackgroundImage"), System.Drawing.Image)
        Me.DiamondPatternButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.DiamondPatternButton.Location = New System.Drawing.Point(181, 61)
        Me.DiamondPatternButton.Name = "DiamondPatternButton"
        Me.DiamondPatternButton.Size = New System.Drawing.Size(34, 34)
        Me.DiamondPatternButton.TabIndex = 45
        Me.DiamondPatternButton.UseVisualStyleBackColor = True
        '
        'SquarePatternButton
        '
        Me.SquarePatternButton.BackgroundImage = CType(resources.GetObject("SquarePatternButton.BackgroundImage"), System.Drawing.Image)
        Me.SquarePatternButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.SquarePatternButton.Location = New System.Drawing.Point(181, 21)
        Me.SquarePatternButton.Name = "SquarePatternButton"
        Me.SquarePatternButton.Size = New System.Drawing.Size(34, 34)
        Me.SquarePatternButton.TabIndex = 44
        Me.SquarePatternButton.UseVisualStyleBackColor = True
        '
        'PreviewButton
        '
        Me.PreviewButton.Location = New System.Drawing.Point(63, 367)
        Me.PreviewButton.Name = "PreviewButton"
        Me.PreviewButton.Size = New System.Drawing.Size(66, 27)
        Me.PreviewButton.TabIndex = 46
        Me.PreviewButton.Text = "Preview"
        Me.PreviewButton.UseVisualStyleBackColor = True
        '
        'OKButton
        '
        Me.OKButton.Location = New System.Drawing.Point(204, 367)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(64, 27)
        Me.OKButton.TabIndex = 47
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Direction2AngleTextBox)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.Direction2NumberTextBox)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Direction2SpacingTextBox)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Location = New System.Drawing.Point(14, 126)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(161, 104)
        Me.GroupBox2.TabIndex = 49
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Direction 2"
        '
        'Direction2AngleTextBox
        '
        Me.Direction2AngleTextBox.Location = New System.Drawing.Point(81, 69)
        Me.Direction2AngleTextBox.Name = "Direction2AngleTextBox"
        Me.Direction2AngleTextBox.Size = New System.Drawing.Size(69, 20)
        Me.Direction2AngleTextBox.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 72)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 13)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "Angle"
        '
        'Direction2NumberTextBox
        '
        Me.Direction2NumberTextBox.Location = New System.Drawing.Point(81, 19)
        Me.Direction2NumberTextBox.Name = "Direction2NumberTextBox"
        Me.Direction2NumberTextBox.Size = New System.Drawing.Size(69, 20)
        Me.Direction2NumberTextBox.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 13)
        Me.Label2.TabIndex = 23
        Me.Label2.Text = "Number"
        '
        'Direction2SpacingTextBox
        '
        Me.Direction2SpacingTextBox.Location = New System.Drawing.Point(81, 44)
        Me.Direction2SpacingTextBox.Name = "Direction2SpacingTextBox"
        Me.Direction2SpacingTextBox.Size = New System.Drawing.Size(69, 20)
        Me.Direction2SpacingTextBox.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 47)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 13)
        Me.Label3.TabIndex = 19
        Me.Label3.Text = "Spacing D2"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Direction1AngleTextBox)
        Me.GroupBox1.Controls.Add(Me.Direction1AngleLabel)
        Me.GroupBox1.Controls.Add(Me.Direction1NumberTextBox)
        Me.GroupBox1.Controls.Add(Me.Direction1NumberLabel)
        Me.GroupBox1.Controls.Add(Me.Direction1SpacingTextBox)
        Me.GroupBox1.Controls.Add(Me.Direction1SpacingLabel)
        Me.GroupBox1.Location = New System.Drawing.Point(14, 14)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(161, 106)
        Me.GroupBox1.TabIndex = 48
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Direction 1"
        '
        'Direction1AngleTextBox
        '
        Me.Direction1AngleTextBox.Location = New System.Drawing.Point(81, 71)
        Me.Direction1AngleTextBox.Name = "Direction1AngleTextBox"
        Me.Direction1AngleTextBox.Size = New System.Drawing.Size(69, 20)
        Me.Direction1AngleTextBox.TabIndex = 2
        '
        'Direction1AngleLabel
        '
        Me.Direction1AngleLabel.AutoSize = True
        Me.Direction1AngleLabel.Location = New System.Drawing.Point(8, 74)
        Me.Direction1AngleLabel.Name = "Direction1AngleLabel"
        Me.Direction1AngleLabel.Size = New System.Drawing.Size(34, 13)
        Me.Direction1AngleLabel.TabIndex = 25
        Me.Direction1AngleLabel.Text = "Angle"
        '
        'Direction1NumberTextBox
        '
        Me.Direction1NumberTextBox.Location = New System.Drawing.Point(81, 19)
        Me.Direction1NumberTextBox.Name = "Direction1NumberTextBox"
        Me.Direction1NumberTextBox.Size = New System.Drawing.Size(69, 20)
        Me.Direction1NumberTextBox.TabIndex = 0
        '
        'Direction1NumberLabel
        '
        Me.Direction1NumberLabel.AutoSize = True
        Me.Direction1NumberLabel.Location = New System.Drawing.Point(8, 22)
        Me.Direction1NumberLabel.Name = "Direction1NumberLabel"
        Me.Direction1NumberLabel.Size = New System.Drawing.Size(44, 13)
        Me.Direction1NumberLabel.TabIndex = 23
        Me.Direction1NumberLabel.Text = "Number"
        '
        'Direction1SpacingTextBox
        '
        Me.Direction1SpacingTextBox.Location = New System.Drawing.Point(81, 45)
        Me.Direction1SpacingTextBox.Name = "Direction1SpacingTextBox"
        Me.Direction1SpacingTextBox.Size = New System.Drawing.Size(69, 20)
        Me.Direction1SpacingTextBox.TabIndex = 1
        '
        'Direction1SpacingLabel
        '
        Me.Direction1SpacingLabel.AutoSize = True
        Me.Direction1SpacingLabel.Location = New System.Drawing.Point(8, 48)
        Me.Direction1SpacingLabel.Name = "Direction1SpacingLabel"
        Me.Direction1SpacingLabel.Size = New System.Drawing.Size(63, 13)
        Me.Direction1SpacingLabel.TabIndex = 19
        Me.Direction1SpacingLabel.Text = "Spacing D1"
        '
        'CancelButton
        '
        Me.CancelButton.Location = New System.Drawing.Point(135, 367)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(58, 27)
        Me.CancelButton.TabIndex = 51
        Me.CancelButton.Text = "Cancel"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'HelpVideoButton
        '
        Me.HelpVideoButton.Image = CType(resources.GetObject("HelpVideoButton.Image"), System.Drawing.Image)
        Me.HelpVideoButton.Location = New System.Drawing.Point(13, 367)
        Me.HelpVideoButton.Name = "HelpVideoButton"
        Me.HelpVideoButton.Size = New System.Drawing.Size(34, 27)
        Me.HelpVideoButton.TabIndex = 61
        Me.HelpVideoButton.UseVisualStyleBackColor = True
        '
        'LinearPatternControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.HelpVideoButton)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.DiamondPatternButton)
        Me.Controls.Add(Me.SquarePatternButton)
        Me.Controls.Add(Me.PreviewButton)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "LinearPatternControl"
        Me.Size = New System.Drawing.Size(281, 410)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents DynamicSpacingD1Button As Button
    Friend WithEvents DynamicSpacingD2Button As Button
    Friend WithEvents DynamicSpacingD1DrivesNegativeD2Button As Button
    Friend WithEvents DynamicSpacingBothButton As Button
    Friend WithEvents DynamicSpacingD1DrivesD2Button As Button
    Friend WithEvents DiamondPatternButton As Button
    Friend WithEvents SquarePatternButton As Button
    Friend WithEvents PreviewButton As Button
    Friend WithEvents OKButton As Button
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Direction2AngleTextBox As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Direction2NumberTextBox As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Direction2SpacingTextBox As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Direction1AngleTextBox As TextBox
    Friend WithEvents Direction1AngleLabel As Label
    Friend WithEvents Direction1NumberTextBox As TextBox
    Friend WithEvents Direction1NumberLabel As Label
    Friend WithEvents Direction1SpacingTextBox As TextBox
    Friend WithEvents Direction1SpacingLabel As Label
    Friend WithEvents CancelButton As Button
    Friend WithEvents HelpVideoButton As Button
End Class
