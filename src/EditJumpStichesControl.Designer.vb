<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditJumpStichesControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EditJumpStichesControl))
        Me.DeleteAllAnchorsButton = New System.Windows.Forms.Button()
        Me.IDLabel = New System.Windows.Forms.Label()
        Me.AddStitchesToLongLinesCheckBox = New System.Windows.Forms.CheckBox()
        Me.ReversePointOrderButton = New System.Windows.Forms.Button()
        Me.DownButton = New System.Windows.Forms.Button()
        Me.UpButton = New System.Windows.Forms.Button()
        Me.AddAnchorsButton = New System.Windows.Forms.Button()
        Me.DeleteAnchorsButton = New System.Windows.Forms.Button()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.HelpVideoButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'DeleteAllAnchorsButton
        '
        Me.DeleteAllAnchorsButton.Location = New System.Drawing.Point(13, 45)
        Me.DeleteAllAnchorsButton.Name = "DeleteAllAnchorsButton"
        Me.DeleteAllAnchorsButton.Size = New System.Drawing.Size(116, 23)
        Me.DeleteAllAnchorsButton.TabIndex = 74
        Me.DeleteAllAnchorsButton.Text = "Delete All Anchors"
        Me.DeleteAllAnchorsButton.UseVisualStyleBackColor = True
        '
        'IDLabel
        '
        Me.IDLabel.AutoSize = True
        Me.IDLabel.Location = New System.Drawing.Point(155, 52)
        Me.IDLabel.Name = "IDLabel"
        Me.IDLabel.Size = New System.Drawing.Size(0, 13)
        Me.IDLabel.TabIndex = 73
        '
        'AddStitchesToLongLinesCheckBox
        '
        Me.AddStitchesToLongLinesCheckBox.AutoSize = True
        Me.AddStitchesToLongLinesCheckBox.Location = New System.Drawing.Point(14, 114)
        Me.AddStitchesToLongLinesCheckBox.Name = "AddStitchesToLongLinesCheckBox"
        Me.AddStitchesToLongLinesCheckBox.Size = New System.Drawing.Size(158, 17)
        Me.AddStitchesToLongLinesCheckBox.TabIndex = 72
        Me.AddStitchesToLongLinesCheckBox.Text = "Add Stitches To Jump Lines"
        Me.AddStitchesToLongLinesCheckBox.UseVisualStyleBackColor = True
        '
        'ReversePointOrderButton
        '
        Me.ReversePointOrderButton.Location = New System.Drawing.Point(13, 75)
        Me.ReversePointOrderButton.Name = "ReversePointOrderButton"
        Me.ReversePointOrderButton.Size = New System.Drawing.Size(116, 23)
        Me.ReversePointOrderButton.TabIndex = 71
        Me.ReversePointOrderButton.Text = "Reverse Point Order"
        Me.ReversePointOrderButton.UseVisualStyleBackColor = True
        '
        'DownButton
        '
        Me.DownButton.BackgroundImage = CType(resources.GetObject("DownButton.BackgroundImage"), System.Drawing.Image)
        Me.DownButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.DownButton.Location = New System.Drawing.Point(150, 72)
        Me.DownButton.Name = "DownButton"
        Me.DownButton.Size = New System.Drawing.Size(34, 34)
        Me.DownButton.TabIndex = 70
        Me.DownButton.UseVisualStyleBackColor = True
        '
        'UpButton
        '
        Me.UpButton.BackgroundImage = CType(resources.GetObject("UpButton.BackgroundImage"), System.Drawing.Image)
        Me.UpButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.UpButton.Location = New System.Drawing.Point(190, 72)
        Me.UpButton.Name = "UpButton"
        Me.UpButton.Size = New System.Drawing.Size(34, 34)
        Me.UpButton.TabIndex = 69
        Me.UpButton.UseVisualStyleBackColor = True
        '
        'AddAnchorsButton
        '
        Me.AddAnchorsButton.Location = New System.Drawing.Point(139, 14)
        Me.AddAnchorsButton.Name = "AddAnchorsButton"
        Me.AddAnchorsButton.Size = New System.Drawing.Size(95, 23)
        Me.AddAnchorsButton.TabIndex = 68
        Me.AddAnchorsButton.Text = "Add Anchors"
        Me.AddAnchorsButton.UseVisualStyleBackColor = True
        '
        'DeleteAnchorsButton
        '
        Me.DeleteAnchorsButton.Location = New System.Drawing.Point(12, 14)
        Me.DeleteAnchorsButton.Name = "DeleteAnchorsButton"
        Me.DeleteAnchorsButton.Size = New System.Drawing.Size(116, 23)
        Me.DeleteAnchorsButton.TabIndex = 67
        Me.DeleteAnchorsButton.Text = "Delete Anchors"
        Me.DeleteAnchorsButton.UseVisualStyleBackColor = True
        '
        'OKButton
        '
        Me.OKButton.Location = New System.Drawing.Point(139, 139)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(95, 23)
        Me.OKButton.TabIndex = 75
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'HelpVideoButton
        '
        Me.HelpVideoButton.Image = CType(resources.GetObject("HelpVideoButton.Image"), System.Drawing.Image)
        Me.HelpVideoButton.Location = New System.Drawing.Point(14, 137)
        Me.HelpVideoButton.Name = "HelpVideoButton"
        Me.HelpVideoButton.Size = New System.Drawing.Size(34, 27)
        Me.HelpVideoButton.TabIndex = 76
        Me.HelpVideoButton.UseVisualStyleBackColor = True
        '
        'EditJumpStichesControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.HelpVideoButton)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.DeleteAllAnchorsButton)
        Me.Controls.Add(Me.IDLabel)
        Me.Controls.Add(Me.AddStitchesToLongLinesCheckBox)
        Me.Controls.Add(Me.ReversePointOrderButton)
        Me.Controls.Add(Me.DownButton)
        Me.Controls.Add(Me.UpButton)
        Me.Controls.Add(Me.AddAnchorsButton)
        Me.Controls.Add(Me.DeleteAnchorsButton)
        Me.Name = "EditJumpStichesControl"
        Me.Size = New System.Drawing.Size(248, 178)
        Me.ResumeLayout(False)
        Me.PerformLayout

End Sub
    Friend WithEvents DeleteAllAnchorsButton As System.Windows.Forms.Button
    Friend WithEvents IDLabel As System.Windows.Forms.Label
    Friend WithEvents AddStitchesToLongLinesCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ReversePointOrderButton As System.Windows.Forms.Button
    Friend WithEvents DownButton As System.Windows.Forms.Button
    Friend WithEvents UpButton As System.Windows.Forms.Button
    Friend WithEvents AddAnchorsButton As System.Windows.Forms.Button
    Friend WithEvents DeleteAnchorsButton As System.Windows.Forms.Button
    Friend WithEvents OKButton As Button
    Friend WithEvents HelpVideoButton As System.Windows.Forms.Button
End Class
