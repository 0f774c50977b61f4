<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PrintProject
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PrintProject))
        Me.PrintButton = New System.Windows.Forms.Button()
        Me.PrintPreviewControl1 = New System.Windows.Forms.PrintPreviewControl()
        Me.PageSetupButton = New System.Windows.Forms.Button()
        Me.ZoomUpDown = New System.Windows.Forms.NumericUpDown()
        Me.LogoImage = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CrossHairsCheckBox = New System.Windows.Forms.CheckBox()
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.HelpVideoButton = New System.Windows.Forms.Button()
        Me.CommentsCheckBox = New System.Windows.Forms.CheckBox()
        CType(Me.ZoomUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LogoImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PrintButton
        '
        Me.PrintButton.Location = New System.Drawing.Point(12, 12)
        Me.PrintButton.Name = "PrintButton"
        Me.PrintButton.Size = New System.Drawing.Size(138, 34)
        Me.PrintButton.TabIndex = 0
        Me.PrintButton.Text = "Print"
        Me.PrintButton.UseVisualStyleBackColor = True
        '
        'PrintPreviewControl1
        '
        Me.PrintPreviewControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PrintPreviewControl1.AutoZoom = False
        Me.PrintPreviewControl1.Location = New System.Drawing.Point(168, 12)
        Me.PrintPreviewControl1.Name = "PrintPreviewControl1"
        Me.PrintPreviewControl1.Size = New System.Drawing.Size(395, 429)
        Me.PrintPreviewControl1.TabIndex = 1
        Me.PrintPreviewControl1.Zoom = 0.4009090909090909R
        '
        'PageSetupButton
        '
        Me.PageSetupButton.Location = New System.Drawing.Point(12, 52)
        Me.PageSetupButton.Name = "PageSetupButton"
        Me.PageSetupButton.Size = New System.Drawing.Size(138, 34)
        Me.PageSetupButton.TabIndex = 3
        Me.PageSetupButton.Text = "Page Setup"
        Me.PageSetupButton.UseVisualStyleBackColor = True
        '
        'ZoomUpDown
        '
        Me.ZoomUpDown.Increment = New Decimal(New Integer() {20, 0, 0, 0})
        Me.ZoomUpDown.Location = New System.Drawing.Point(66, 103)
        Me.ZoomUpDown.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.ZoomUpDown.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.ZoomUpDown.Name = "ZoomUpDown"
        Me.ZoomUpDown.Size = New System.Drawing.Size(61, 20)
        Me.ZoomUpDown.TabIndex = 4
        Me.ZoomUpDown.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'LogoImage
        '
        Me.LogoImage.Image = CType(resources.GetObject("LogoImage.Image"), System.Drawing.Image)
        Me.LogoImage.Location = New System.Drawing.Point(12, 337)
        Me.LogoImage.Name = "LogoImage"
        Me.LogoImage.Size = New System.Drawing.Size(100, 100)
        Me.LogoImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.LogoImage.TabIndex = 7
        Me.LogoImage.TabStop = False
        Me.LogoImage.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(26, 107)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Zoom"
        '
        'CrossHairsCheckBox
        '
        Me.CrossHairsCheckBox.AutoSize = True
        Me.CrossHairsCheckBox.Location = New System.Drawing.Point(29, 138)
        Me.CrossHairsCheckBox.Name = "CrossHairsCheckBox"
        Me.CrossHairsCheckBox.Size = New System.Drawing.Size(79, 17)
        Me.CrossHairsCheckBox.TabIndex = 9
        Me.CrossHairsCheckBox.Text = "Cross Hairs"
        Me.CrossHairsCheckBox.UseVisualStyleBackColor = True
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'HelpVideoButton
        '
        Me.HelpVideoButton.Image = CType(resources.GetObject("HelpVideoButton.Image"), System.Drawing.Image)
        Me.HelpVideoButton.Location = New System.Drawing.Point(12, 191)
        Me.HelpVideoButton.Name = "HelpVideoButton"
        Me.HelpVideoButton.Size = New System.Drawing.Size(34, 27)
        Me.HelpVideoButton.TabIndex = 61
        Me.HelpVideoButton.UseVisualStyleBackColor = True
        '
        'CommentsCheckBox
        '
        Me.CommentsCheckBox.AutoSize = True
        Me.CommentsCheckBox.Location = New System.Drawing.Point(29, 163)
        Me.CommentsCheckBox.Name = "CommentsCheckBox"
        Me.CommentsCheckBox.Size = New System.Drawing.Size(75, 17)
        Me.CommentsCheckBox.TabIndex = 62
        Me.CommentsCheckBox.Text = "Comments"
        Me.CommentsCheckBox.UseVisualStyleBackColor = True
        '
        'PrintProject
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(575, 453)
        Me.Controls.Add(Me.CommentsCheckBox)
        Me.Controls.Add(Me.HelpVideoButton)
        Me.Controls.Add(Me.CrossHairsCheckBox)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LogoImage)
        Me.Controls.Add(Me.ZoomUpDown)
        Me.Controls.Add(Me.PageSetupButton)
        Me.Controls.Add(Me.PrintPreviewControl1)
        Me.Controls.Add(Me.PrintButton)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "PrintProject"
        Me.Text = "Print Preview"
        CType(Me.ZoomUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LogoImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PrintButton As Button
    Friend WithEvents PrintPreviewControl1 As PrintPreviewControl
    Friend WithEvents PageSetupButton As Button
    Friend WithEvents ZoomUpDown As NumericUpDown
    Friend WithEvents LogoImage As PictureBox
    Friend WithEvents Label1 As Label
    Friend WithEvents CrossHairsCheckBox As CheckBox
    Friend WithEvents PageSetupDialog1 As PageSetupDialog
    Friend WithEvents PrintDialog1 As PrintDialog
    Friend WithEvents PrintDocument1 As Printing.PrintDocument
    Friend WithEvents HelpVideoButton As Button
    Friend WithEvents CommentsCheckBox As CheckBox
End Class
