<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EmbossedControlAbridged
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

    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.  
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EmbossedControlAbridged))
        Me.ThreeDModeCheckBox = New System.Windows.Forms.CheckBox()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.WidthTextBox = New System.Windows.Forms.TextBox()
        Me.UpdateButton = New System.Windows.Forms.Button()
        Me.EmbossFormDataGridView = New System.Windows.Forms.DataGridView()
        Me.StitchEdges = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Offset = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Randomness = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.HelpVideoButton = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.AllRadioButton = New System.Windows.Forms.RadioButton()
        Me.SelectedRadioButton = New System.Windows.Forms.RadioButton()
        CType(Me.EmbossFormDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ThreeDModeCheckBox
        '
        Me.ThreeDModeCheckBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ThreeDModeCheckBox.AutoSize = True
        Me.ThreeDModeCheckBox.Location = New System.Drawing.Point(3, 6)
        Me.ThreeDModeCheckBox.Name = "ThreeDModeCheckBox"
        Me.ThreeDModeCheckBox.Size = New System.Drawing.Size(70, 17)
        Me.ThreeDModeCheckBox.TabIndex = 98
        Me.ThreeDModeCheckBox.Text = "3D Mode"
        Me.ThreeDModeCheckBox.UseVisualStyleBackColor = True
        '
        'OKButton
        '
        Me.OKButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKButton.Location = New System.Drawing.Point(213, 190)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(52, 23)
        Me.OKButton.TabIndex = 97
        Me.OKButton.Text = "OK"
        '
        'WidthTextBox
        '
        Me.WidthTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.WidthTextBox.Location = New System.Drawing.Point(89, 158)
        Me.WidthTextBox.Name = "WidthTextBox"
        Me.WidthTextBox.Size = New System.Drawing.Size(60, 20)
        Me.WidthTextBox.TabIndex = 94
        '
        'UpdateButton
        '
        Me.UpdateButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UpdateButton.Location = New System.Drawing.Point(213, 158)
        Me.UpdateButton.Name = "UpdateButton"
        Me.UpdateButton.Size = New System.Drawing.Size(52, 23)
        Me.UpdateButton.TabIndex = 95
        Me.UpdateButton.Text = "Update"
        '
        'EmbossFormDataGridView
        '
        Me.EmbossFormDataGridView.AllowDrop = True
        Me.EmbossFormDataGridView.AllowUserToAddRows = False
        Me.EmbossFormDataGridView.AllowUserToDeleteRows = False
        Me.EmbossFormDataGridView.AllowUserToResizeColumns = False
        Me.EmbossFormDataGridView.AllowUserToResizeRows = False
        Me.EmbossFormDataGridView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EmbossFormDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.EmbossFormDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.StitchEdges, Me.Offset, Me.Randomness})
        Me.EmbossFormDataGridView.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.EmbossFormDataGridView.Location = New System.Drawing.Point(16, 15)
        Me.EmbossFormDataGridView.MultiSelect = False
        Me.EmbossFormDataGridView.Name = "EmbossFormDataGridView"
        Me.EmbossFormDataGridView.Size = New System.Drawing.Size(249, 134)
        Me.EmbossFormDataGridView.TabIndex = 96
        '
        'StitchEdges
        '
        Me.StitchEdges.HeaderText = "Stitch Edges"
        Me.StitchEdges.Name = "StitchEdges"
        Me.StitchEdges.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.StitchEdges.Width = 40
        '
        'Offset
        '
        Me.Offset.HeaderText = "Width"
        Me.Offset.Name = "Offset"
        Me.Offset.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Offset.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Offset.Width = 60
        '
        'Randomness
        '
        Me.Randomness.HeaderText = "Randomness"
        Me.Randomness.Name = "Randomness"
        '
        'HelpVideoButton
        '
        Me.HelpVideoButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.HelpVideoButton.Image = CType(resources.GetObject("HelpVideoButton.Image"), System.Drawing.Image)
        Me.HelpVideoButton.Location = New System.Drawing.Point(165, 191)
        Me.HelpVideoButton.Name = "HelpVideoButton"
        Me.HelpVideoButton.Size = New System.Drawing.Size(34, 23)
        Me.HelpVideoButton.TabIndex = 99
        Me.HelpVideoButton.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel2.Controls.Add(Me.AllRadioButton)
        Me.Panel2.Controls.Add(Me.SelectedRadioButton)
        Me.Panel2.Controls.Add(Me.ThreeDModeCheckBox)
        Me.Panel2.Location = New System.Drawing.Point(16, 188)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(191, 26)
        Me.Panel2.TabIndex = 100
        '
        'AllRadioButton
        '
        Me.AllRadioButton.AutoSize = True
        Me.AllRadioButton.Location = New System.Drawing.Point(148, 5)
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
        Me.SelectedRadioButton.Location = New System.Drawing.Point(76, 5)
        Me.SelectedRadioButton.Name = "SelectedRadioButton"
        Me.SelectedRadioButton.Size = New System.Drawing.Size(67, 17)
        Me.SelectedRadioButton.TabIndex = 57
        Me.SelectedRadioButton.TabStop = True
        Me.SelectedRadioButton.Text = "Selected"
        Me.SelectedRadioButton.UseVisualStyleBackColor = True
        '
        'EmbossedControlAbridged
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.HelpVideoButton)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.WidthTextBox)
        Me.Controls.Add(Me.UpdateButton)
        Me.Controls.Add(Me.EmbossFormDataGridView)
        Me.Name = "EmbossedControlAbridged"
        Me.Size = New System.Drawing.Size(283, 229)
        CType(Me.EmbossFormDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ThreeDModeCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents WidthTextBox As System.Windows.Forms.TextBox
    Friend WithEvents UpdateButton As System.Windows.Forms.Button
    Friend WithEvents EmbossFormDataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents StitchEdges As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Offset As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Randomness As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents HelpVideoButton As System.Windows.Forms.Button
    Friend WithEvents Panel2 As Panel
    Friend WithEvents AllRadioButton As RadioButton
    Friend WithEvents SelectedRadioButton As RadioButton
End Class
