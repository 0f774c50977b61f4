<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class PhotoRenderForm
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
        Me.PreviewPictureBox = New System.Windows.Forms.PictureBox()
        Me.LineSpacingLabel = New System.Windows.Forms.Label()
        Me.LineSpacingNumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.MinStitchLabel = New System.Windows.Forms.Label()
        Me.MinStitchNumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.RenderButton = New System.Windows.Forms.Button()
        Me.CloseButton = New System.Windows.Forms.Button()
        CType(Me.PreviewPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LineSpacingNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MinStitchNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PreviewPictureBox
        '
        Me.PreviewPictureBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PreviewPictureBox.BackColor = System.Drawing.Color.White
        Me.PreviewPictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PreviewPictureBox.Location = New System.Drawing.Point(12, 12)
        Me.PreviewPictureBox.Name = "PreviewPictureBox"
        Me.PreviewPictureBox.Size = New System.Drawing.Size(400, 300)
        Me.PreviewPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PreviewPictureBox.TabIndex = 0
        Me.PreviewPictureBox.TabStop = False
        '
        'LineSpacingLabel
        '
        Me.LineSpacingLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LineSpacingLabel.AutoSize = True
        Me.LineSpacingLabel.Location = New System.Drawing.Point(12, 326)
        Me.LineSpacingLabel.Name = "LineSpacingLabel"
        Me.LineSpacingLabel.Size = New System.Drawing.Size(120, 13)
        Me.LineSpacingLabel.TabIndex = 1
        Me.LineSpacingLabel.Text = "Line spacing (0.1 mm)"
        '
        'LineSpacingNumericUpDown
        '
        Me.LineSpacingNumericUpDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LineSpacingNumericUpDown.Location = New System.Drawing.Point(170, 324)
        Me.LineSpacingNumericUpDown.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.LineSpacingNumericUpDown.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.LineSpacingNumericUpDown.Name = "LineSpacingNumericUpDown"
        Me.LineSpacingNumericUpDown.Size = New System.Drawing.Size(60, 20)
        Me.LineSpacingNumericUpDown.TabIndex = 2
        Me.LineSpacingNumericUpDown.Value = New Decimal(New Integer() {30, 0, 0, 0})
        '
        'MinStitchLabel
        '
        Me.MinStitchLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.MinStitchLabel.AutoSize = True
        Me.MinStitchLabel.Location = New System.Drawing.Point(12, 354)
        Me.MinStitchLabel.Name = "MinStitchLabel"
        Me.MinStitchLabel.Size = New System.Drawing.Size(150, 13)
        Me.MinStitchLabel.TabIndex = 3
        Me.MinStitchLabel.Text = "Shortest line (0.1 mm)"
        '
        'MinStitchNumericUpDown
        '
        Me.MinStitchNumericUpDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.MinStitchNumericUpDown.Location = New System.Drawing.Point(170, 352)
        Me.MinStitchNumericUpDown.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.MinStitchNumericUpDown.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.MinStitchNumericUpDown.Name = "MinStitchNumericUpDown"
        Me.MinStitchNumericUpDown.Size = New System.Drawing.Size(60, 20)
        Me.MinStitchNumericUpDown.TabIndex = 4
        Me.MinStitchNumericUpDown.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'RenderButton
        '
        Me.RenderButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RenderButton.Location = New System.Drawing.Point(264, 386)
        Me.RenderButton.Name = "RenderButton"
        Me.RenderButton.Size = New System.Drawing.Size(71, 23)
        Me.RenderButton.TabIndex = 5
        Me.RenderButton.Text = "Render"
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseButton.Location = New System.Drawing.Point(341, 386)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(71, 23)
        Me.CloseButton.TabIndex = 6
        Me.CloseButton.Text = "Cancel"
        '
        'PhotoRenderForm
        '
        Me.AcceptButton = Me.RenderButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CloseButton
        Me.ClientSize = New System.Drawing.Size(424, 421)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.RenderButton)
        Me.Controls.Add(Me.MinStitchNumericUpDown)
        Me.Controls.Add(Me.MinStitchLabel)
        Me.Controls.Add(Me.LineSpacingNumericUpDown)
        Me.Controls.Add(Me.LineSpacingLabel)
        Me.Controls.Add(Me.PreviewPictureBox)
        Me.MinimizeBox = False
        Me.Name = "PhotoRenderForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Render Image"
        CType(Me.PreviewPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LineSpacingNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MinStitchNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PreviewPictureBox As PictureBox
    Friend WithEvents LineSpacingLabel As Label
    Friend WithEvents LineSpacingNumericUpDown As NumericUpDown
    Friend WithEvents MinStitchLabel As Label
    Friend WithEvents MinStitchNumericUpDown As NumericUpDown
    Friend WithEvents RenderButton As Button
    Friend WithEvents CloseButton As Button
End Class
