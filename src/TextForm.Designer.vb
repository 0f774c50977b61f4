<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class TextForm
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
        Me.TextLabel = New System.Windows.Forms.Label()
        Me.TextTextBox = New System.Windows.Forms.TextBox()
        Me.FontLabel = New System.Windows.Forms.Label()
        Me.FontComboBox = New System.Windows.Forms.ComboBox()
        Me.HeightLabel = New System.Windows.Forms.Label()
        Me.HeightNumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.BoldCheckBox = New System.Windows.Forms.CheckBox()
        Me.ItalicCheckBox = New System.Windows.Forms.CheckBox()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.CloseButton = New System.Windows.Forms.Button()
        CType(Me.HeightNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TextLabel
        '
        Me.TextLabel.AutoSize = True
        Me.TextLabel.Location = New System.Drawing.Point(12, 15)
        Me.TextLabel.Name = "TextLabel"
        Me.TextLabel.Size = New System.Drawing.Size(28, 13)
        Me.TextLabel.TabIndex = 0
        Me.TextLabel.Text = "Text"
        '
        'TextTextBox
        '
        Me.TextTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextTextBox.Location = New System.Drawing.Point(90, 12)
        Me.TextTextBox.Name = "TextTextBox"
        Me.TextTextBox.Size = New System.Drawing.Size(262, 20)
        Me.TextTextBox.TabIndex = 1
        '
        'FontLabel
        '
        Me.FontLabel.AutoSize = True
        Me.FontLabel.Location = New System.Drawing.Point(12, 44)
        Me.FontLabel.Name = "FontLabel"
        Me.FontLabel.Size = New System.Drawing.Size(28, 13)
        Me.FontLabel.TabIndex = 2
        Me.FontLabel.Text = "Font"
        '
        'FontComboBox
        '
        Me.FontComboBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FontComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FontComboBox.Location = New System.Drawing.Point(90, 41)
        Me.FontComboBox.Name = "FontComboBox"
        Me.FontComboBox.Size = New System.Drawing.Size(262, 21)
        Me.FontComboBox.TabIndex = 3
        '
        'HeightLabel
        '
        Me.HeightLabel.AutoSize = True
        Me.HeightLabel.Location = New System.Drawing.Point(12, 73)
        Me.HeightLabel.Name = "HeightLabel"
        Me.HeightLabel.Size = New System.Drawing.Size(64, 13)
        Me.HeightLabel.TabIndex = 4
        Me.HeightLabel.Text = "Height (mm)"
        '
        'HeightNumericUpDown
        '
        Me.HeightNumericUpDown.Location = New System.Drawing.Point(90, 71)
        Me.HeightNumericUpDown.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.HeightNumericUpDown.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.HeightNumericUpDown.Name = "HeightNumericUpDown"
        Me.HeightNumericUpDown.Size = New System.Drawing.Size(60, 20)
        Me.HeightNumericUpDown.TabIndex = 5
        Me.HeightNumericUpDown.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'BoldCheckBox
        '
        Me.BoldCheckBox.AutoSize = True
        Me.BoldCheckBox.Location = New System.Drawing.Point(170, 72)
        Me.BoldCheckBox.Name = "BoldCheckBox"
        Me.BoldCheckBox.Size = New System.Drawing.Size(47, 17)
        Me.BoldCheckBox.TabIndex = 6
        Me.BoldCheckBox.Text = "Bold"
        Me.BoldCheckBox.UseVisualStyleBackColor = True
        '
        'ItalicCheckBox
        '
        Me.ItalicCheckBox.AutoSize = True
        Me.ItalicCheckBox.Location = New System.Drawing.Point(230, 72)
        Me.ItalicCheckBox.Name = "ItalicCheckBox"
        Me.ItalicCheckBox.Size = New System.Drawing.Size(48, 17)
        Me.ItalicCheckBox.TabIndex = 7
        Me.ItalicCheckBox.Text = "Italic"
        Me.ItalicCheckBox.UseVisualStyleBackColor = True
        '
        'OKButton
        '
        Me.OKButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKButton.Location = New System.Drawing.Point(204, 108)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(71, 23)
        Me.OKButton.TabIndex = 8
        Me.OKButton.Text = "OK"
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseButton.Location = New System.Drawing.Point(281, 108)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(71, 23)
        Me.CloseButton.TabIndex = 9
        Me.CloseButton.Text = "Cancel"
        '
        'TextForm
        '
        Me.AcceptButton = Me.OKButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CloseButton
        Me.ClientSize = New System.Drawing.Size(364, 143)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.ItalicCheckBox)
        Me.Controls.Add(Me.BoldCheckBox)
        Me.Controls.Add(Me.HeightNumericUpDown)
        Me.Controls.Add(Me.HeightLabel)
        Me.Controls.Add(Me.FontComboBox)
        Me.Controls.Add(Me.FontLabel)
        Me.Controls.Add(Me.TextTextBox)
        Me.Controls.Add(Me.TextLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TextForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Text"
        CType(Me.HeightNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TextLabel As Label
    Friend WithEvents TextTextBox As TextBox
    Friend WithEvents FontLabel As Label
    Friend WithEvents FontComboBox As ComboBox
    Friend WithEvents HeightLabel As Label
    Friend WithEvents HeightNumericUpDown As NumericUpDown
    Friend WithEvents BoldCheckBox As CheckBox
    Friend WithEvents ItalicCheckBox As CheckBox
    Friend WithEvents OKButton As Button
    Friend WithEvents CloseButton As Button
End Class
