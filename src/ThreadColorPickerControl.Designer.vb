<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ThreadColorPickerControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ThreadColorPickerControl))
        Me.OKButton = New System.Windows.Forms.Button()
        Me.ImageBox = New System.Windows.Forms.PictureBox()
        Me.ImagePanel = New System.Windows.Forms.Panel()
        Me.HelpVideoButton = New System.Windows.Forms.Button()
        CType(Me.ImageBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ImagePanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'OKButton
        '
        Me.OKButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.OKButton.Location = New System.Drawing.Point(224, 274)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(65, 28)
        Me.OKButton.TabIndex = 526
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'ImageBox
        '
        Me.ImageBox.BackColor = System.Drawing.SystemColors.Window
        Me.ImageBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.ImageBox.Location = New System.Drawing.Point(1, 0)
        Me.ImageBox.Name = "ImageBox"
        Me.ImageBox.Size = New System.Drawing.Size(366, 238)
        Me.ImageBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.ImageBox.TabIndex = 522
        Me.ImageBox.TabStop = False
        '
        'ImagePanel
        '
        Me.ImagePanel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ImagePanel.AutoScroll = True
        Me.ImagePanel.Controls.Add(Me.ImageBox)
        Me.ImagePanel.Location = New System.Drawing.Point(9, 12)
        Me.ImagePanel.Name = "ImagePanel"
        Me.ImagePanel.Size = New System.Drawing.Size(280, 253)
        Me.ImagePanel.TabIndex = 525
        '
        'HelpVideoButton
        '
        Me.HelpVideoButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.HelpVideoButton.Image = CType(resources.GetObject("HelpVideoButton.Image"), System.Drawing.Image)
        Me.HelpVideoButton.Location = New System.Drawing.Point(10, 275)
        Me.HelpVideoButton.Name = "HelpVideoButton"
        Me.HelpVideoButton.Size = New System.Drawing.Size(34, 27)
        Me.HelpVideoButton.TabIndex = 527
        Me.HelpVideoButton.UseVisualStyleBackColor = True
        '
        'ThreadColorPickerControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.HelpVideoButton)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.ImagePanel)
        Me.Name = "ThreadColorPickerControl"
        Me.Size = New System.Drawing.Size(301, 311)
        CType(Me.ImageBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ImagePanel.ResumeLayout(False)
        Me.ImagePanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OKButton As Button
    Friend WithEvents ImageBox As PictureBox
    Friend WithEvents ImagePanel As Panel
    Friend WithEvents HelpVideoButton As Button
End Class
