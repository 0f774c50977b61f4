<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EnvelopeLetteringSpacingControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EnvelopeLetteringSpacingControl))
        Me.HelpVideoButton = New System.Windows.Forms.Button()
        Me.SpacingXTextBox = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SpacingIncrementTextBox = New System.Windows.Forms.TextBox()
        Me.NudgeLeftButton = New System.Windows.Forms.Button()
        Me.NudgeRightButton = New System.Windows.Forms.Button()
        Me.UpdateButton = New System.Windows.Forms.Button()
        Me.ManualRadioButton = New System.Windows.Forms.RadioButton()
        Me.AutoRadioButton = New System.Windows.Forms.RadioButton()
        Me.LettingSpacingDataGridView = New System.Windows.Forms.DataGridView()
        Me.Stitch = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SpacingX = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.AllRadioButton = New System.Windows.Forms.RadioButton()
        Me.SelectedRadioButton = New System.Windows.Forms.RadioButton()
        Me.ThreeDModeCheckBox = New System.Windows.Forms.CheckBox()
        CType(Me.LettingSpacingDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'HelpVideoButton
        '
        Me.HelpVideoButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpVideoButton.Image = CType(resources.GetObject("HelpVideoButton.Image"), System.Drawing.Image)
        Me.HelpVideoButton.Location = New System.Drawing.Point(230, 304)
        Me.HelpVideoButton.Name = "HelpVideoButton"
        Me.HelpVideoButton.Size = New System.Drawing.Size(33, 23)
        Me.HelpVideoButton.TabIndex = 113
        Me.HelpVideoButton.UseVisualStyleBackColor = True
        '
        'SpacingXTextBox
        '
        Me.SpacingXTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SpacingXTextBox.Location = New System.Drawing.Point(149, 283)
        Me.SpacingXTextBox.Name = "SpacingXTextBox"
        Me.SpacingXTextBox.Size = New System.Drawing.Size(60, 20)
        Me.SpacingXTextBox.TabIndex = 112
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 314)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(54, 13)
        Me.Label1.TabIndex = 111
        Me.Label1.Text = "Increment"
        '
        'SpacingIncrementTextBox
        '
        Me.SpacingIncrementTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SpacingIncrementTextBox.Location = New System.Drawing.Point(70, 311)
        Me.SpacingIncrementTextBox.Name = "SpacingIncrementTextBox"
        Me.SpacingIncrementTextBox.Size = New System.Drawing.Size(52, 20)
        Me.SpacingIncrementTextBox.TabIndex = 110
        '
        'NudgeLeftButton
        '
        Me.NudgeLeftButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NudgeLeftButton.BackgroundImage = CType(resources.GetObject("NudgeLeftButton.BackgroundImage"), System.Drawing.Image)
        Me.NudgeLeftButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.NudgeLeftButton.Location = New System.Drawing.Point(153, 308)
        Me.NudgeLeftButton.Name = "NudgeLeftButton"
        Me.NudgeLeftButton.Size = New System.Drawing.Size(25, 25)
        Me.NudgeLeftButton.TabIndex = 109
        Me.NudgeLeftButton.UseVisualStyleBackColor = True
        '
        'NudgeRightButton
        '
        Me.NudgeRightButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NudgeRightButton.BackgroundImage = CType(resources.GetObject("NudgeRightButton.BackgroundImage"), System.Drawing.Image)
        Me.NudgeRightButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.NudgeRightButton.Location = New System.Drawing.Point(182, 308)
        Me.NudgeRightButton.Name = "NudgeRightButton"
        Me.NudgeRightButton.Size = New System.Drawing.Size(25, 25)
        Me.NudgeRightButton.TabIndex = 108
        Me.NudgeRightButton.UseVisualStyleBackColor = True
        '
        'UpdateButton
        '
        Me.UpdateButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UpdateButton.Location = New System.Drawing.Point(281, 304)
        Me.UpdateButton.Name = "UpdateButton"
        Me.UpdateButton.Size = New System.Drawing.Size(71, 23)
        Me.UpdateButton.TabIndex = 107
        Me.UpdateButton.Text = "Update"
        '
        'ManualRadioButton
        '
        Me.ManualRadioButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ManualRadioButton.AutoSize = True
        Me.ManualRadioButton.Location = New System.Drawing.Point(70, 288)
        Me.ManualRadioButton.Name = "ManualRadioButton"
        Me.ManualRadioButton.Size = New System.Drawing.Size(60, 17)
        Me.ManualRadioButton.TabIndex = 104
        Me.ManualRadioButton.Text = "Manual"
        Me.ManualRadioButton.UseVisualStyleBackColor = True
        '
        'AutoRadioButton
        '
        Me.AutoRadioButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AutoRadioButton.AutoSize = True
        Me.AutoRadioButton.Checked = True
        Me.AutoRadioButton.Location = New System.Drawing.Point(17, 288)
        Me.AutoRadioButton.Name = "AutoRadioButton"
        Me.AutoRadioButton.Size = New System.Drawing.Size(47, 17)
        Me.AutoRadioButton.TabIndex = 103
        Me.AutoRadioButton.TabStop = True
        Me.AutoRadioButton.Text = "Auto"
        Me.AutoRadioButton.UseVisualStyleBackColor = True
        '
        'LettingSpacingDataGridView
        '
        Me.LettingSpacingDataGridView.AllowDrop = True
        Me.LettingSpacingDataGridView.AllowUserToAddRows = False
        Me.LettingSpacingDataGridView.AllowUserToDeleteRows = False
        Me.LettingSpacingDataGridView.AllowUserToResizeColumns = False
        Me.LettingSpacingDataGridView.AllowUserToResizeRows = False
        Me.LettingSpacingDataGridView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LettingSpacingDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.LettingSpacingDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Stitch, Me.Column1, Me.SpacingX})
        Me.LettingSpacingDataGridView.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.LettingSpacingDataGridView.Location = New System.Drawing.Point(11, 12)
        Me.LettingSpacingDataGridView.MultiSelect = False
        Me.LettingSpacingDataGridView.Name = "LettingSpacingDataGridView"
        Me.LettingSpacingDataGridView.Size = New System.Drawing.Size(340, 262)
        Me.LettingSpacingDataGridView.TabIndex = 96
        '
        'Stitch
        '
        Me.Stitch.HeaderText = "Stitched"
        Me.Stitch.Name = "Stitch"
        Me.Stitch.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Stitch.Width = 50
        '
        'Column1
        '
        Me.Column1.HeaderText = "Letter"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column1.Width = 60
        '
        'SpacingX
        '
        Me.SpacingX.HeaderText = "Spacing X"
        Me.SpacingX.Name = "SpacingX"
        Me.SpacingX.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.SpacingX.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.SpacingX.Width = 70
        '
        'OKButton
        '
        Me.OKButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKButton.Location = New System.Drawing.Point(281, 333)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(71, 23)
        Me.OKButton.TabIndex = 114
        Me.OKButton.Text = "OK"
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel2.Controls.Add(Me.AllRadioButton)
        Me.Panel2.Controls.Add(Me.SelectedRadioButton)
        Me.Panel2.Controls.Add(Me.ThreeDModeCheckBox)
        Me.Panel2.Location = New System.Drawing.Point(13, 339)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(194, 26)
        Me.Panel2.TabIndex = 115
        '
        'AllRadioButton
        '
        Me.AllRadioButton.AutoSize = True
        Me.AllRadioButton.Location = New System.Drawing.Point(149, 5)
        Me.AllRadioButton.Name = "AllRadioButton"
        Me.AllRadioButton.Size = New System.Drawing.Size(36, 17)
        Me.AllRadioButton.TabIndex = 58
        Me.AllRadioButton.Text = "All"
        Me.AllRadioButton.UseVisualStyleBackColor = True
        '
        'SelectedRadioButton
        '
        Me.SelectedRadioButton.AutoSize = True
        Me.SelectedRadioButton.Checked = True
        Me.SelectedRadioButton.Location = New System.Drawing.Point(79, 5)
        Me.SelectedRadioButton.Name = "SelectedRadioButton"
        Me.SelectedRadioButton.Size = New System.Drawing.Size(67, 17)
        Me.SelectedRadioButton.TabIndex = 57
        Me.SelectedRadioButton.TabStop = True
        Me.SelectedRadioButton.Text = "Selected"
        Me.SelectedRadioButton.UseVisualStyleBackColor = True
        '
        'ThreeDModeCheckBox
        '
        Me.ThreeDModeCheckBox.AutoSize = True
        Me.ThreeDModeCheckBox.Location = New System.Drawing.Point(7, 6)
        Me.ThreeDModeCheckBox.Name = "ThreeDModeCheckBox"
        Me.ThreeDModeCheckBox.Size = New System.Drawing.Size(70, 17)
        Me.ThreeDModeCheckBox.TabIndex = 91
        Me.ThreeDModeCheckBox.Text = "3D Mode"
        Me.ThreeDModeCheckBox.UseVisualStyleBackColor = True
        '
        'EnvelopeLetteringControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.HelpVideoButton)
        Me.Controls.Add(Me.SpacingXTextBox)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.SpacingIncrementTextBox)
        Me.Controls.Add(Me.NudgeLeftButton)
        Me.Controls.Add(Me.NudgeRightButton)
        Me.Controls.Add(Me.UpdateButton)
        Me.Controls.Add(Me.ManualRadioButton)
        Me.Controls.Add(Me.AutoRadioButton)
        Me.Controls.Add(Me.LettingSpacingDataGridView)
        Me.Name = "EnvelopeLetteringControl"
        Me.Size = New System.Drawing.Size(367, 371)
        CType(Me.LettingSpacingDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents HelpVideoButton As Button
    Friend WithEvents SpacingXTextBox As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents SpacingIncrementTextBox As TextBox
    Friend WithEvents NudgeLeftButton As Button
    Friend WithEvents NudgeRightButton As Button
    Friend WithEvents UpdateButton As Button
    Friend WithEvents ManualRadioButton As RadioButton
    Friend WithEvents AutoRadioButton As RadioButton
    Friend WithEvents LettingSpacingDataGridView As DataGridView
    Friend WithEvents Stitch As DataGridViewCheckBoxColumn
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents SpacingX As DataGridViewTextBoxColumn
    Friend WithEvents OKButton As Button
    Friend WithEvents Panel2 As Panel
    Friend WithEvents AllRadioButton As RadioButton
    Friend WithEvents SelectedRadioButton As RadioButton
    Friend WithEvents ThreeDModeCheckBox As CheckBox
End Class
