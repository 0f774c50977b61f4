<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EmbossControl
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
        Me.EmbossFormDataGridView = New System.Windows.Forms.DataGridView()
        Me.StitchEdges = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.EmbossWidth = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.StitchLength = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.StitchLengthLabel = New System.Windows.Forms.Label()
        Me.StitchLengthTextBox = New System.Windows.Forms.TextBox()
        Me.UpdateButton = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.ThreeDModeCheckBox = New System.Windows.Forms.CheckBox()
        Me.SelectedRadioButton = New System.Windows.Forms.RadioButton()
        Me.AllRadioButton = New System.Windows.Forms.RadioButton()
        Me.HelpVideoButton = New System.Windows.Forms.Button()
        Me.OKButton = New System.Windows.Forms.Button()
        CType(Me.EmbossFormDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'EmbossFormDataGridView
        '
        Me.EmbossFormDataGridView.AllowUserToAddRows = False
        Me.EmbossFormDataGridView.AllowUserToDeleteRows = False
        Me.EmbossFormDataGridView.AllowUserToResizeColumns = False
        Me.EmbossFormDataGridView.AllowUserToResizeRows = False
        Me.EmbossFormDataGridView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EmbossFormDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.EmbossFormDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.StitchEdges, Me.EmbossWidth, Me.StitchLength})
        Me.EmbossFormDataGridView.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.EmbossFormDataGridView.Location = New System.Drawing.Point(16, 15)
        Me.EmbossFormDataGridView.MultiSelect = False
        Me.EmbossFormDataGridView.Name = "EmbossFormDataGridView"
        Me.EmbossFormDataGridView.Size = New System.Drawing.Size(249, 160)
        Me.EmbossFormDataGridView.TabIndex = 0
        '
        'StitchEdges
        '
        Me.StitchEdges.HeaderText = "Stitch Edges"
        Me.StitchEdges.Name = "StitchEdges"
        Me.StitchEdges.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.StitchEdges.Width = 50
        '
        'EmbossWidth
        '
        Me.EmbossWidth.HeaderText = "Width"
        Me.EmbossWidth.Name = "EmbossWidth"
        Me.EmbossWidth.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.EmbossWidth.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.EmbossWidth.Width = 60
        '
        'StitchLength
        '
        Me.StitchLength.HeaderText = "Stitch Length"
        Me.StitchLength.Name = "StitchLength"
        Me.StitchLength.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.StitchLength.Width = 80
        '
        'StitchLengthLabel
        '
        Me.StitchLengthLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.StitchLengthLabel.AutoSize = True
        Me.StitchLengthLabel.Location = New System.Drawing.Point(13, 187)
        Me.StitchLengthLabel.Name = "StitchLengthLabel"
        Me.StitchLengthLabel.Size = New System.Drawing.Size(107, 13)
        Me.StitchLengthLabel.TabIndex = 1
        Me.StitchLengthLabel.Text = "Stitch length for all"
        '
        'StitchLengthTextBox
        '
        Me.StitchLengthTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.StitchLengthTextBox.Location = New System.Drawing.Point(126, 184)
        Me.StitchLengthTextBox.Name = "StitchLengthTextBox"
        Me.StitchLengthTextBox.Size = New System.Drawing.Size(60, 20)
        Me.StitchLengthTextBox.TabIndex = 2
        '
        'UpdateButton
        '
        Me.UpdateButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UpdateButton.Location = New System.Drawing.Point(213, 182)
        Me.UpdateButton.Name = "UpdateButton"
        Me.UpdateButton.Size = New System.Drawing.Size(52, 23)
        Me.UpdateButton.TabIndex = 3
        Me.UpdateButton.Text = "Update"
        Me.UpdateButton.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel2.Controls.Add(Me.AllRadioButton)
        Me.Panel2.Controls.Add(Me.SelectedRadioButton)
        Me.Panel2.Controls.Add(Me.ThreeDModeCheckBox)
        Me.Panel2.Location = New System.Drawing.Point(16, 218)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(191, 26)
        Me.Panel2.TabIndex = 4
        '
        'ThreeDModeCheckBox
        '
        Me.ThreeDModeCheckBox.AutoSize = True
        Me.ThreeDModeCheckBox.Location = New System.Drawing.Point(3, 6)
        Me.ThreeDModeCheckBox.Name = "ThreeDModeCheckBox"
        Me.ThreeDModeCheckBox.Size = New System.Drawing.Size(70, 17)
        Me.ThreeDModeCheckBox.TabIndex = 0
        Me.ThreeDModeCheckBox.Text = "3D Mode"
        Me.ThreeDModeCheckBox.UseVisualStyleBackColor = True
        '
        'SelectedRadioButton
        '
        Me.SelectedRadioButton.AutoSize = True
        Me.SelectedRadioButton.Checked = True
        Me.SelectedRadioButton.Location = New System.Drawing.Point(76, 5)
        Me.SelectedRadioButton.Name = "SelectedRadioButton"
        Me.SelectedRadioButton.Size = New System.Drawing.Size(67, 17)
        Me.SelectedRadioButton.TabIndex = 1
        Me.SelectedRadioButton.TabStop = True
        Me.SelectedRadioButton.Text = "Selected"
        Me.SelectedRadioButton.UseVisualStyleBackColor = True
        '
        'AllRadioButton
        '
        Me.AllRadioButton.AutoSize = True
        Me.AllRadioButton.Location = New System.Drawing.Point(148, 5)
        Me.AllRadioButton.Name = "AllRadioButton"
        Me.AllRadioButton.Size = New System.Drawing.Size(36, 17)
        Me.AllRadioButton.TabIndex = 2
        Me.AllRadioButton.Text = "All"
        Me.AllRadioButton.UseVisualStyleBackColor = True
        '
        'HelpVideoButton
        '
        Me.HelpVideoButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.HelpVideoButton.Location = New System.Drawing.Point(165, 250)
        Me.HelpVideoButton.Name = "HelpVideoButton"
        Me.HelpVideoButton.Size = New System.Drawing.Size(34, 23)
        Me.HelpVideoButton.TabIndex = 5
        Me.HelpVideoButton.Text = "?"
        Me.HelpVideoButton.UseVisualStyleBackColor = True
        '
        'OKButton
        '
        Me.OKButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKButton.Location = New System.Drawing.Point(213, 250)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(52, 23)
        Me.OKButton.TabIndex = 6
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'EmbossControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.HelpVideoButton)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.UpdateButton)
        Me.Controls.Add(Me.StitchLengthTextBox)
        Me.Controls.Add(Me.StitchLengthLabel)
        Me.Controls.Add(Me.EmbossFormDataGridView)
        Me.Name = "EmbossControl"
        Me.Size = New System.Drawing.Size(283, 285)
        CType(Me.EmbossFormDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents EmbossFormDataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents StitchEdges As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents EmbossWidth As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents StitchLength As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents StitchLengthLabel As System.Windows.Forms.Label
    Friend WithEvents StitchLengthTextBox As System.Windows.Forms.TextBox
    Friend WithEvents UpdateButton As System.Windows.Forms.Button
    Friend WithEvents Panel2 As Panel
    Friend WithEvents ThreeDModeCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents SelectedRadioButton As RadioButton
    Friend WithEvents AllRadioButton As RadioButton
    Friend WithEvents HelpVideoButton As System.Windows.Forms.Button
    Friend WithEvents OKButton As System.Windows.Forms.Button
End Class
