<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class TraceImageForm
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
        Me.SearchColorLabel = New System.Windows.Forms.Label()
        Me.SearchColorButton = New System.Windows.Forms.Button()
        Me.ThresholdLabel = New System.Windows.Forms.Label()
        Me.ThresholdNumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.ScaleLabel = New System.Windows.Forms.Label()
        Me.ScaleNumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.TraceButton = New System.Windows.Forms.Button()
        Me.CloseButton = New System.Windows.Forms.Button()
        CType(Me.PreviewPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ThresholdNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ScaleNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'SearchColorLabel
        '
        Me.SearchColorLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SearchColorLabel.AutoSize = True
        Me.SearchColorLabel.Location = New System.Drawing.Point(12, 326)
        Me.SearchColorLabel.Name = "SearchColorLabel"
        Me.SearchColorLabel.Size = New System.Drawing.Size(72, 13)
        Me.SearchColorLabel.TabIndex = 1
        Me.SearchColorLabel.Text = "Trace colour"
        '
        'SearchColorButton
        '
        Me.SearchColorButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SearchColorButton.Location = New System.Drawing.Point(100, 321)
        Me.SearchColorButton.Name = "SearchColorButton"
        Me.SearchColorButton.Size = New System.Drawing.Size(60, 23)
        Me.SearchColorButton.TabIndex = 2
        Me.SearchColorButton.UseVisualStyleBackColor = False
        '
        'ThresholdLabel
        '
        Me.ThresholdLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ThresholdLabel.AutoSize = True
        Me.ThresholdLabel.Location = New System.Drawing.Point(12, 354)
        Me.ThresholdLabel.Name = "ThresholdLabel"
        Me.ThresholdLabel.Size = New System.Drawing.Size(54, 13)
        Me.ThresholdLabel.TabIndex = 3
        Me.ThresholdLabel.Text = "Threshold"
        '
        'ThresholdNumericUpDown
        '
        Me.ThresholdNumericUpDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ThresholdNumericUpDown.Location = New System.Drawing.Point(100, 352)
        Me.ThresholdNumericUpDown.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.ThresholdNumericUpDown.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ThresholdNumericUpDown.Name = "ThresholdNumericUpDown"
        Me.ThresholdNumericUpDown.Size = New System.Drawing.Size(60, 20)
        Me.ThresholdNumericUpDown.TabIndex = 4
        Me.ThresholdNumericUpDown.Value = New Decimal(New Integer() {128, 0, 0, 0})
        '
        'ScaleLabel
        '
        Me.ScaleLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ScaleLabel.AutoSize = True
        Me.ScaleLabel.Location = New System.Drawing.Point(180, 354)
        Me.ScaleLabel.Name = "ScaleLabel"
        Me.ScaleLabel.Size = New System.Drawing.Size(94, 13)
        Me.ScaleLabel.TabIndex = 5
        Me.ScaleLabel.Text = "Cell size (pixels)"
        '
        'ScaleNumericUpDown
        '
        Me.ScaleNumericUpDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ScaleNumericUpDown.Location = New System.Drawing.Point(280, 352)
        Me.ScaleNumericUpDown.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.ScaleNumericUpDown.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ScaleNumericUpDown.Name = "ScaleNumericUpDown"
        Me.ScaleNumericUpDown.Size = New System.Drawing.Size(50, 20)
        Me.ScaleNumericUpDown.TabIndex = 6
        Me.ScaleNumericUpDown.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'TraceButton
        '
        Me.TraceButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TraceButton.Location = New System.Drawing.Point(264, 386)
        Me.TraceButton.Name = "TraceButton"
        Me.TraceButton.Size = New System.Drawing.Size(71, 23)
        Me.TraceButton.TabIndex = 7
        Me.TraceButton.Text = "Trace"
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseButton.Location = New System.Drawing.Point(341, 386)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(71, 23)
        Me.CloseButton.TabIndex = 8
        Me.CloseButton.Text = "Cancel"
        '
        'TraceImageForm
        '
        Me.AcceptButton = Me.TraceButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CloseButton
        Me.ClientSize = New System.Drawing.Size(424, 421)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.TraceButton)
        Me.Controls.Add(Me.ScaleNumericUpDown)
        Me.Controls.Add(Me.ScaleLabel)
        Me.Controls.Add(Me.ThresholdNumericUpDown)
        Me.Controls.Add(Me.ThresholdLabel)
        Me.Controls.Add(Me.SearchColorButton)
        Me.Controls.Add(Me.SearchColorLabel)
        Me.Controls.Add(Me.PreviewPictureBox)
        Me.MinimizeBox = False
        Me.Name = "TraceImageForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Trace Image"
        CType(Me.PreviewPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ThresholdNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ScaleNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PreviewPictureBox As PictureBox
    Friend WithEvents SearchColorLabel As Label
    Friend WithEvents SearchColorButton As Button
    Friend WithEvents ThresholdLabel As Label
    Friend WithEvents ThresholdNumericUpDown As NumericUpDown
    Friend WithEvents ScaleLabel As Label
    Friend WithEvents ScaleNumericUpDown As NumericUpDown
    Friend WithEvents TraceButton As Button
    Friend WithEvents CloseButton As Button
End Class
