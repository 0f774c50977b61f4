<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class LicenseKeyForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LicenseKeyForm))
        Me.YourEmailTextBox = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.YourLicenseKeyTextBox = New System.Windows.Forms.TextBox()
        Me.InstructionsLabel = New System.Windows.Forms.Label()
        Me.ActivateButton = New System.Windows.Forms.Button()
        Me.EnterUsingEmailCopyButton = New System.Windows.Forms.Button()
        Me.HelpVideoButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'YourEmailTextBox
        '
        Me.YourEmailTextBox.Location = New System.Drawing.Point(141, 127)
        Me.YourEmailTextBox.Name = "YourEmailTextBox"
        Me.YourEmailTextBox.Size = New System.Drawing.Size(344, 20)
        Me.YourEmailTextBox.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(23, 130)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(98, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Your Email Address"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(23, 156)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Your License Key"
        '
        'YourLicenseKeyTextBox
        '
        Me.YourLicenseKeyTextBox.Location = New System.Drawing.Point(141, 153)
        Me.YourLicenseKeyTextBox.Name = "YourLicenseKeyTextBox"
        Me.YourLicenseKeyTextBox.Size = New System.Drawing.Size(344, 20)
        Me.YourLicenseKeyTextBox.TabIndex = 2
        '
        'InstructionsLabel
        '
        Me.InstructionsLabel.BackColor = System.Drawing.Color.Transparent
        Me.InstructionsLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InstructionsLabel.Location = New System.Drawing.Point(24, 20)
        Me.InstructionsLabel.Name = "InstructionsLabel"
        Me.InstructionsLabel.Size = New System.Drawing.Size(461, 91)
        Me.InstructionsLabel.TabIndex = 11
        Me.InstructionsLabel.Text = "text"
        Me.InstructionsLabel.UseCompatibleTextRendering = True
        '
        'ActivateButton
        '
        Me.ActivateButton.Location = New System.Drawing.Point(280, 191)
        Me.ActivateButton.Name = "ActivateButton"
        Me.ActivateButton.Size = New System.Drawing.Size(179, 31)
        Me.ActivateButton.TabIndex = 12
        Me.ActivateButton.Text = "Activate"
        Me.ActivateButton.UseVisualStyleBackColor = True
        '
        'EnterUsingEmailCopyButton
        '
        Me.EnterUsingEmailCopyButton.Location = New System.Drawing.Point(85, 191)
        Me.EnterUsingEmailCopyButton.Name = "EnterUsingEmailCopyButton"
        Me.EnterUsingEmailCopyButton.Size = New System.Drawing.Size(179, 31)
        Me.EnterUsingEmailCopyButton.TabIndex = 13
        Me.EnterUsingEmailCopyButton.Text = "Enter using email copy"
        Me.EnterUsingEmailCopyButton.UseVisualStyleBackColor = True
        '
        'HelpVideoButton
        '
        Me.HelpVideoButton.Image = CType(resources.GetObject("HelpVideoButton.Image"), System.Drawing.Image)
        Me.HelpVideoButton.Location = New System.Drawing.Point(24, 191)
        Me.HelpVideoButton.Name = "HelpVideoButton"
        Me.HelpVideoButton.Size = New System.Drawing.Size(34, 31)
        Me.HelpVideoButton.TabIndex = 61
        Me.HelpVideoButton.UseVisualStyleBackColor = True
        '
        'LicenseKeyForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(497, 247)
        Me.Controls.Add(Me.HelpVideoButton)
        Me.Controls.Add(Me.EnterUsingEmailCopyButton)
        Me.Controls.Add(Me.ActivateButton)
        Me.Controls.Add(Me.InstructionsLabel)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.YourLicenseKeyTextBox)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.YourEmailTextBox)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "LicenseKeyForm"
        Me.Text = "License Key"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents YourEmailTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents YourLicenseKeyTextBox As System.Windows.Forms.TextBox
    Friend WithEvents InstructionsLabel As System.Windows.Forms.Label
    Friend WithEvents ActivateButton As System.Windows.Forms.Button
    Friend WithEvents EnterUsingEmailCopyButton As System.Windows.Forms.Button
    Friend WithEvents HelpVideoButton As System.Windows.Forms.Button
End Class
