<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DynamicSegmentExtractControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DynamicSegmentExtractControl))
        Me.OKButton = New System.Windows.Forms.Button()
        Me.EndpointStartLabel = New System.Windows.Forms.Label()
        Me.StartTrackBar = New System.Windows.Forms.TrackBar()
        Me.EndpointEndLabel = New System.Windows.Forms.Label()
        Me.EndTrackBar = New System.Windows.Forms.TrackBar()
        Me.CreateSegmentButton = New System.Windows.Forms.Button()
        Me.StartEndPointTextBox = New System.Windows.Forms.TextBox()
        Me.EndEndpointTextBox = New System.Windows.Forms.TextBox()
        Me.StartLessButton = New System.Windows.Forms.Button()
        Me.StartLessLessButton = New System.Windows.Forms.Button()
        Me.StartMoreButton = New System.Windows.Forms.Button()
        Me.StartMoreMoreButton = New System.Windows.Forms.Button()
        Me.EndMoreButton = New System.Windows.Forms.Button()
        Me.EndMoreMoreButton = New System.Windows.Forms.Button()
        Me.EndLessLessButton = New System.Windows.Forms.Button()
        Me.EndLessButton = New System.Windows.Forms.Button()
        Me.HelpVideoButton = New System.Windows.Forms.Button()
        CType(Me.StartTrackBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EndTrackBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OKButton
        '
        Me.OKButton.Location = New System.Drawing.Point(195, 153)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(63, 27)
        Me.OKButton.TabIndex = 54
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'EndpointStartLabel
        '
        Me.EndpointStartLabel.AutoSize = True
        Me.EndpointStartLabel.Location = New System.Drawing.Point(11, 14)
        Me.EndpointStartLabel.Name = "EndpointStartLabel"
        Me.EndpointStartLabel.Size = New System.Drawing.Size(75, 13)
        Me.EndpointStartLabel.TabIndex = 53
        Me.EndpointStartLabel.Text = "Start EndPoint"
        '
        'StartTrackBar
        '
        Me.StartTrackBar.Location = New System.Drawing.Point(3, 32)
        Me.StartTrackBar.Maximum = 1000
        Me.StartTrackBar.Minimum = 5
        Me.StartTrackBar.Name = "StartTrackBar"
        Me.StartTrackBar.Size = New System.Drawing.Size(263, 45)
        Me.StartTrackBar.TabIndex = 52
        Me.StartTrackBar.TickStyle = System.Windows.Forms.TickStyle.None
        Me.StartTrackBar.Value = 5
        '
        'EndpointEndLabel
        '
        Me.EndpointEndLabel.AutoSize = True
        Me.EndpointEndLabel.Location = New System.Drawing.Point(11, 79)
        Me.EndpointEndLabel.Name = "EndpointEndLabel"
        Me.EndpointEndLabel.Size = New System.Drawing.Size(71, 13)
        Me.EndpointEndLabel.TabIndex = 51
        Me.EndpointEndLabel.Text = "End Endpoint"
        '
        'EndTrackBar
        '
        Me.EndTrackBar.Location = New System.Drawing.Point(3, 98)
        Me.EndTrackBar.Maximum = 1000
        Me.EndTrackBar.Minimum = 5
        Me.EndTrackBar.Name = "EndTrackBar"
        Me.EndTrackBar.Size = New System.Drawing.Size(263, 45)
        Me.EndTrackBar.TabIndex = 50
        Me.EndTrackBar.TickStyle = System.Windows.Forms.TickStyle.None
        Me.EndTrackBar.Value = 5
        '
        'CreateSegmentButton
        '
        Me.CreateSegmentButton.Location = New System.Drawing.Point(14, 153)
        Me.CreateSegmentButton.Name = "CreateSegmentButton"
        Me.CreateSegmentButton.Size = New System.Drawing.Size(129, 27)
        Me.CreateSegmentButton.TabIndex = 56
        Me.CreateSegmentButton.Text = "Create Segment"
        Me.CreateSegmentButton.UseVisualStyleBackColor = True
        '
        'StartEndPointTextBox
        '
        Me.StartEndPointTextBox.Location = New System.Drawing.Point(88, 11)
        Me.StartEndPointTextBox.Name = "StartEndPointTextBox"
        Me.StartEndPointTextBox.Size = New System.Drawing.Size(55, 20)
        Me.StartEndPointTextBox.TabIndex = 57
        '
        'EndEndpointTextBox
        '
        Me.EndEndpointTextBox.Location = New System.Drawing.Point(88, 76)
        Me.EndEndpointTextBox.Name = "EndEndpointTextBox"
        Me.EndEndpointTextBox.Size = New System.Drawing.Size(55, 20)
        Me.EndEndpointTextBox.TabIndex = 58
        '
        'StartLessButton
        '
        Me.StartLessButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StartLessButton.Location = New System.Drawing.Point(177, 9)
        Me.StartLessButton.Name = "StartLessButton"
        Me.StartLessButton.Size = New System.Drawing.Size(24, 24)
        Me.StartLessButton.TabIndex = 59
        Me.StartLessButton.Text = "<"
        Me.StartLessButton.UseVisualStyleBackColor = True
        '
        'StartLessLessButton
        '
        Me.StartLessLessButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StartLessLessButton.Location = New System.Drawing.Point(151, 9)
        Me.StartLessLessButton.Name = "StartLessLessButton"
        Me.StartLessLessButton.Size = New System.Drawing.Size(24, 24)
        Me.StartLessLessButton.TabIndex = 60
        Me.StartLessLessButton.Text = "<<"
        Me.StartLessLessButton.UseVisualStyleBackColor = True
        '
        'StartMoreButton
        '
        Me.StartMoreButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StartMoreButton.Location = New System.Drawing.Point(208, 9)
        Me.StartMoreButton.Name = "StartMoreButton"
        Me.StartMoreButton.Size = New System.Drawing.Size(24, 24)
        Me.StartMoreButton.TabIndex = 62
        Me.StartMoreButton.Text = ">"
        Me.StartMoreButton.UseVisualStyleBackColor = True
        '
        'StartMoreMoreButton
        '
        Me.StartMoreMoreButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StartMoreMoreButton.Location = New System.Drawing.Point(234, 9)
        Me.StartMoreMoreButton.Name = "StartMoreMoreButton"
        Me.StartMoreMoreButton.Size = New System.Drawing.Size(24, 24)
        Me.StartMoreMoreButton.TabIndex = 61
        Me.StartMoreMoreButton.Text = ">>"
        Me.StartMoreMoreButton.UseVisualStyleBackColor = True
        '
        'EndMoreButton
        '
        Me.EndMoreButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EndMoreButton.Location = New System.Drawing.Point(208, 74)
        Me.EndMoreButton.Name = "EndMoreButton"
        Me.EndMoreButton.Size = New System.Drawing.Size(24, 24)
        Me.EndMoreButton.TabIndex = 66
        Me.EndMoreButton.Text = ">"
        Me.EndMoreButton.UseVisualStyleBackColor = True
        '
        'EndMoreMoreButton
        '
        Me.EndMoreMoreButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EndMoreMoreButton.Location = New System.Drawing.Point(234, 74)
        Me.EndMoreMoreButton.Name = "EndMoreMoreButton"
        Me.EndMoreMoreButton.Size = New System.Drawing.Size(24, 24)
        Me.EndMoreMoreButton.TabIndex = 65
        Me.EndMoreMoreButton.Text = ">>"
        Me.EndMoreMoreButton.UseVisualStyleBackColor = True
        '
        'EndLessLessButton
        '
        Me.EndLessLessButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EndLessLessButton.Location = New System.Drawing.Point(151, 74)
        Me.EndLessLessButton.Name = "EndLessLessButton"
        Me.EndLessLessButton.Size = New System.Drawing.Size(24, 24)
        Me.EndLessLessButton.TabIndex = 64
        Me.EndLessLessButton.Text = "<<"
        Me.EndLessLessButton.UseVisualStyleBackColor = True
        '
        'EndLessButton
        '
        Me.EndLessButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EndLessButton.Location = New System.Drawing.Point(177, 74)
        Me.EndLessButton.Name = "EndLessButton"
        Me.EndLessButton.Size = New System.Drawing.Size(24, 24)
        Me.EndLessButton.TabIndex = 63
        Me.EndLessButton.Text = "<"
        Me.EndLessButton.UseVisualStyleBackColor = True
        '
        'HelpVideoButton
        '
        Me.HelpVideoButton.Image = CType(resources.GetObject("HelpVideoButton.Image"), System.Drawing.Image)
        Me.HelpVideoButton.Location = New System.Drawing.Point(224, 120)
        Me.HelpVideoButton.Name = "HelpVideoButton"
        Me.HelpVideoButton.Size = New System.Drawing.Size(34, 27)
        Me.HelpVideoButton.TabIndex = 67
        Me.HelpVideoButton.UseVisualStyleBackColor = True
        '
        'DynamicSegmentExtractControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.HelpVideoButton)
        Me.Controls.Add(Me.EndMoreButton)
        Me.Controls.Add(Me.EndMoreMoreButton)
        Me.Controls.Add(Me.EndLessLessButton)
        Me.Controls.Add(Me.EndLessButton)
        Me.Controls.Add(Me.StartMoreButton)
        Me.Controls.Add(Me.StartMoreMoreButton)
        Me.Controls.Add(Me.StartLessLessButton)
        Me.Controls.Add(Me.StartLessButton)
        Me.Controls.Add(Me.EndEndpointTextBox)
        Me.Controls.Add(Me.StartEndPointTextBox)
        Me.Controls.Add(Me.CreateSegmentButton)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.EndpointStartLabel)
        Me.Controls.Add(Me.StartTrackBar)
        Me.Controls.Add(Me.EndpointEndLabel)
        Me.Controls.Add(Me.EndTrackBar)
        Me.Name = "DynamicSegmentExtractControl"
        Me.Size = New System.Drawing.Size(272, 194)
        CType(Me.StartTrackBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EndTrackBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents EndpointStartLabel As System.Windows.Forms.Label
    Friend WithEvents StartTrackBar As System.Windows.Forms.TrackBar
    Friend WithEvents EndpointEndLabel As System.Windows.Forms.Label
    Friend WithEvents EndTrackBar As System.Windows.Forms.TrackBar
    Friend WithEvents CreateSegmentButton As System.Windows.Forms.Button
    Friend WithEvents StartEndPointTextBox As System.Windows.Forms.TextBox
    Friend WithEvents EndEndpointTextBox As System.Windows.Forms.TextBox
    Friend WithEvents StartLessButton As System.Windows.Forms.Button
    Friend WithEvents StartLessLessButton As System.Windows.Forms.Button
    Friend WithEvents StartMoreButton As System.Windows.Forms.Button
    Friend WithEvents StartMoreMoreButton As System.Windows.Forms.Button
    Friend WithEvents EndMoreButton As System.Windows.Forms.Button
    Friend WithEvents EndMoreMoreButton As System.Windows.Forms.Button
    Friend WithEvents EndLessLessButton As System.Windows.Forms.Button
    Friend WithEvents EndLessButton As System.Windows.Forms.Button
    Friend WithEvents HelpVideoButton As Button
End Class
