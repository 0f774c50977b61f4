<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class OffsetGraphicControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OffsetGraphicControl))
        Me.AddOneButton = New System.Windows.Forms.Button()
        Me.BothRadioButton = New System.Windows.Forms.RadioButton()
        Me.OutsideRadioButton = New System.Windows.Forms.RadioButton()
        Me.InsideRadioButton = New System.Windows.Forms.RadioButton()
        Me.PreviewButton = New System.Windows.Forms.Button()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.OffsetTextBox = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.ChoosePointButton = New System.Windows.Forms.Button()
        Me.HelpVideoButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'AddOneButton
        '
        Me.AddOneButton.Location = New System.Drawing.Point(136, 120)
        Me.AddOneButton.Name = "AddOneButton"
        Me.AddOneButton.Size = New System.Drawing.Size(64, 27)
        Me.AddOneButton.TabIndex = 54
        Me.AddOneButton.Text = "Add One"
        Me.AddOneButton.UseVisualStyleBackColor = True
        '
        'BothRadioButton
        '
        Me.BothRadioButton.AutoSize = True
        Me.BothRadioButton.Location = New System.Drawing.Point(16, 85)
        Me.BothRadioButton.Name = "BothRadioButton"
        Me.BothRadioButton.Size = New System.Drawing.Size(47, 17)
        Me.BothRadioButton.TabIndex = 53
        Me.BothRadioButton.Text = "Both"
        Me.BothRadioButton.UseVisualStyleBackColor = True
        '
        'OutsideRadioButton
        '
        Me.OutsideRadioButton.AutoSize = True
        Me.OutsideRadioButton.Location = New System.Drawing.Point(16, 62)
        Me.OutsideRadioButton.Name = "OutsideRadioButton"
        Me.OutsideRadioButton.Size = New System.Drawing.Size(61, 17)
        Me.OutsideRadioButton.TabIndex = 52
        Me.OutsideRadioButton.Text = "Outside"
        Me.OutsideRadioButton.UseVisualStyleBackColor = True
        '
        'InsideRadioButton
        '
        Me.InsideRadioButton.AutoSize = True
        Me.InsideRadioButton.Checked = True
        Me.InsideRadioButton.Location = New System.Drawing.Point(16, 39)
        Me.InsideRadioButton.Name = "InsideRadioButton"
        Me.InsideRadioButton.Size = New System.Drawing.Size(53, 17)
        Me.InsideRadioButton.TabIndex = 51
        Me.InsideRadioButton.TabStop = True
        Me.InsideRadioButton.Text = "Inside"
        Me.InsideRadioButton.UseVisualStyleBackColor = True
        '
        'PreviewButton
        '
        Me.PreviewButton.Location = New System.Drawing.Point(15, 153)
        Me.PreviewButton.Name = "PreviewButton"
        Me.PreviewButton.Size = New System.Drawing.Size(65, 27)
        Me.PreviewButton.TabIndex = 50
        Me.PreviewButton.Text = "Preview"
        Me.PreviewButton.UseVisualStyleBackColor = True
        '
        'OKButton
        '
        Me.OKButton.Location = New System.Drawing.Point(151, 153)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(49, 27)
        Me.OKButton.TabIndex = 48
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'OffsetTextBox
        '
        Me.OffsetTextBox.Location = New System.Drawing.Point(76, 9)
        Me.OffsetTextBox.Name = "OffsetTextBox"
        Me.OffsetTextBox.Size = New System.Drawing.Size(69, 20)
        Me.OffsetTextBox.TabIndex = 47
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(13, 12)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 13)
        Me.Label3.TabIndex = 49
        Me.Label3.Text = "Offset"
        '
        'CancelButton
        '
        Me.CancelButton.Location = New System.Drawing.Point(86, 153)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(59, 27)
        Me.CancelButton.TabIndex = 55
        Me.CancelButton.Text = "Cancel"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'ChoosePointButton
        '
        Me.ChoosePointButton.Location = New System.Drawing.Point(16, 120)
        Me.ChoosePointButton.Name = "ChoosePointButton"
        Me.ChoosePointButton.Size = New System.Drawing.Size(79, 27)
        Me.ChoosePointButton.TabIndex = 56
        Me.ChoosePointButton.Text = "Choose Point"
        Me.ChoosePointButton.UseVisualStyleBackColor = True
        '
        'HelpVideoButton
        '
        Me.HelpVideoButton.Image = CType(resources.GetObject("HelpVideoButton.Image"), System.Drawing.Image)
        Me.HelpVideoButton.Location = New System.Drawing.Point(166, 75)
        Me.HelpVideoButton.Name = "HelpVideoButton"
        Me.HelpVideoButton.Size = New System.Drawing.Size(34, 27)
        Me.HelpVideoButton.TabIndex = 61
        Me.HelpVideoButton.UseVisualStyleBackColor = True
        '
        'OffsetGraphicControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.HelpVideoButton)
        Me.Controls.Add(Me.ChoosePointButton)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.AddOneButton)
        Me.Controls.Add(Me.BothRadioButton)
        Me.Controls.Add(Me.OutsideRadioButton)
        Me.Controls.Add(Me.InsideRadioButton)
        Me.Controls.Add(Me.PreviewButton)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.OffsetTextBox)
        Me.Controls.Add(Me.Label3)
        Me.Name = "OffsetGraphicControl"
        Me.Size = New System.Drawing.Size(216, 202)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents AddOneButton As Button
    Friend WithEvents BothRadioButton As RadioButton
    Friend WithEvents OutsideRadioButton As RadioButton
    Friend WithEvents InsideRadioButton As RadioButton
    Friend WithEvents PreviewButton As Button
    Friend WithEvents OKButton As Button
    Friend WithEvents OffsetTextBox As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents CancelButton As Button
    Friend WithEvents ChoosePointButton As Button
    Friend WithEvents HelpVideoButton As Button
End Class
