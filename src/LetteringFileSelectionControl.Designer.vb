<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LetteringFileSelectionControl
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LetteringFileSelectionControl))
    Me.HelpVideoButton = New System.Windows.Forms.Button()
    Me.ReloadFileButton = New System.Windows.Forms.Button()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.RebuildListButton = New System.Windows.Forms.Button()
    Me.FileNameTextBox = New System.Windows.Forms.TextBox()
    Me.BrowseButton = New System.Windows.Forms.Button()
    Me.ScaleButton = New System.Windows.Forms.Button()
    Me.ScaleTextBox = New System.Windows.Forms.TextBox()
    Me.FitToLineButton = New System.Windows.Forms.Button()
    Me.UpdateButton = New System.Windows.Forms.Button()
    Me.LetterTextDataGrid = New System.Windows.Forms.DataGridView()
    Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.SpacingX = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.YOffset = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.OKButton = New System.Windows.Forms.Button()
    Me.ThickerButton = New System.Windows.Forms.Button()
    Me.ThinnerButton = New System.Windows.Forms.Button()
    Me.UnderlayComboBox = New System.Windows.Forms.ComboBox()
    Me.UnderlayLabel = New System.Windows.Forms.Label()
    Me.FillTypeButton = New System.Windows.Forms.Button()
    Me.FontSelectionControl = New RalnoFen.FontSelectionControl()
    Me.Panel2 = New System.Windows.Forms.Panel()
    Me.AllRadioButton = New System.Windows.Forms.RadioButton()
    Me.SelectedRadioButton = New System.Windows.Forms.RadioButton()
    Me.ThreeDModeCheckBox = New System.Windows.Forms.CheckBox()
    CType(Me.LetterTextDataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.Panel2.SuspendLayout()
    Me.SuspendLayout()
    '
    'HelpVideoButton
    '
    Me.HelpVideoButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.HelpVideoButton.Image = CType(resources.GetObject("HelpVideoButton.Image"), System.Drawing.Image)
    Me.HelpVideoButton.Location = New System.Drawing.Point(331, 190)
    Me.HelpVideoButton.Name = "HelpVideoButton"
    Me.HelpVideoButton.Size = New System.Drawing.Size(34, 29)
    Me.HelpVideoButton.TabIndex = 104
    Me.HelpVideoButton.UseVisualStyleBackColor = True
    '
    'ReloadFileButton
    '
    Me.ReloadFileButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.ReloadFileButton.Location = New System.Drawing.Point(252, 223)
    Me.ReloadFileButton.Name = "ReloadFileButton"
    Me.ReloadFileButton.Size = New System.Drawing.Size(76, 25)
    Me.ReloadFileButton.TabIndex = 97
    Me.ReloadFileButton.Text = "Reload File"
    Me.ReloadFileButton.UseVisualStyleBackColor = True
    '
    'Label1
    '
    Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.Label1.AutoSize = True
    Me.Label1.Location = New System.Drawing.Point(12, 229)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(54, 13)
    Me.Label1.TabIndex = 96
    Me.Label1.Text = "File Name"
    '
    'RebuildListButton
    '
    Me.RebuildListButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.RebuildListButton.Location = New System.Drawing.Point(15, 192)
    Me.RebuildListButton.Name = "RebuildListButton"
    Me.RebuildListButton.Size = New System.Drawing.Size(91, 25)
    Me.RebuildListButton.TabIndex = 95
    Me.RebuildListButton.Text = "Rebuild List"
    Me.RebuildListButton.UseVisualStyleBackColor = True
    '
    'FileNameTextBox
    '
    Me.FileNameTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.FileNameTextBox.Location = New System.Drawing.Point(71, 226)
    Me.FileNameTextBox.Name = "FileNameTextBox"
    Me.FileNameTextBox.ReadOnly = True
    Me.FileNameTextBox.Size = New System.Drawing.Size(112, 20)
    Me.FileNameTextBox.TabIndex = 94
    '
    'BrowseButton
    '
    Me.BrowseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.BrowseButton.Location = New System.Drawing.Point(193, 223)
    Me.BrowseButton.Name = "BrowseButton"
    Me.BrowseButton.Size = New System.Drawing.Size(53, 25)
    Me.BrowseButton.TabIndex = 93
    Me.BrowseButton.Text = "Browse"
    Me.BrowseButton.UseVisualStyleBackColor = True
    '
    'ScaleButton
    '
    Me.ScaleButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.ScaleButton.Location = New System.Drawing.Point(14, 390)
    Me.ScaleButton.Name = "ScaleButton"
    Me.ScaleButton.Size = New System.Drawing.Size(71, 29)
    Me.ScaleButton.TabIndex = 92
    Me.ScaleButton.Text = "Use scale"
    Me.ScaleButton.UseVisualStyleBackColor = True
    '
    'ScaleTextBox
    '
    Me.ScaleTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.ScaleTextBox.Location = New System.Drawing.Point(91, 395)
    Me.ScaleTextBox.Name = "ScaleTextBox"
    Me.ScaleTextBox.Size = New System.Drawing.Size(51, 20)
    Me.ScaleTextBox.TabIndex = 91
    '
    'FitToLineButton
    '
    Me.FitToLineButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.FitToLineButton.Location = New System.Drawing.Point(14, 355)
    Me.FitToLineButton.Name = "FitToLineButton"
    Me.FitToLineButton.Size = New System.Drawing.Size(71, 29)
    Me.FitToLineButton.TabIndex = 90
    Me.FitToLineButton.Text = "Fit to Line"
    Me.FitToLineButton.UseVisualStyleBackColor = True
    '
    'UpdateButton
    '
    Me.UpdateButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.UpdateButton.Location = New System.Drawing.Point(331, 355)
    Me.UpdateButton.Name = "UpdateButton"
    Me.UpdateButton.Size = New System.Drawing.Size(50, 29)
    Me.UpdateButton.TabIndex = 89
    Me.UpdateButton.Text = "Update"
    Me.UpdateButton.UseVisualStyleBackColor = True
    '
    'LetterTextDataGrid
    '
    Me.LetterTextDataGrid.AllowDrop = True
    Me.LetterTextDataGrid.AllowUserToAddRows = False
    Me.LetterTextDataGrid.AllowUserToDeleteRows = False
    Me.LetterTextDataGrid.AllowUserToResizeColumns = False
    Me.LetterTextDataGrid.AllowUserToResizeRows = False
    Me.LetterTextDataGrid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.LetterTextDataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.LetterTextDataGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.SpacingX, Me.YOffset})
    Me.LetterTextDataGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
    Me.LetterTextDataGrid.Location = New System.Drawing.Point(15, 255)
    Me.LetterTextDataGrid.MultiSelect = False
    Me.LetterTextDataGrid.Name = "LetterTextDataGrid"
    Me.LetterTextDataGrid.RowHeadersWidth = 4
    Me.LetterTextDataGrid.Size = New System.Drawing.Size(364, 94)
    Me.LetterTextDataGrid.TabIndex = 88
    '
    'Column1
    '
    Me.Column1.HeaderText = "ID"
    Me.Column1.Name = "Column1"
    Me.Column1.ReadOnly = True
    Me.Column1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
    Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    Me.Column1.Width = 60
    '
    'SpacingX
    '
    Me.SpacingX.HeaderText = "Text"
    Me.SpacingX.Name = "SpacingX"
    Me.SpacingX.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
    Me.SpacingX.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    Me.SpacingX.Width = 230
    '
    'YOffset
    '
    Me.YOffset.HeaderText = "Spacing"
    Me.YOffset.Name = "YOffset"
    Me.YOffset.Width = 70
    '
    'OKButton
    '
    Me.OKButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.OKButton.Location = New System.Drawing.Point(331, 390)
    Me.OKButton.Name = "OKButton"
    Me.OKButton.Size = New System.Drawing.Size(50, 29)
    Me.OKButton.TabIndex = 86
    Me.OKButton.Text = "OK"
    Me.OKButton.UseVisualStyleBackColor = True
    '
    'ThickerButton
    '
    Me.ThickerButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.ThickerButton.Location = New System.Drawing.Point(163, 355)
    Me.ThickerButton.Name = "ThickerButton"
    Me.ThickerButton.Size = New System.Drawing.Size(52, 29)
    Me.ThickerButton.TabIndex = 105
    Me.ThickerButton.Text = "Thicker"
    Me.ThickerButton.UseVisualStyleBackColor = True
    '
    'ThinnerButton
    '
    Me.ThinnerButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.ThinnerButton.Location = New System.Drawing.Point(104, 355)
    Me.ThinnerButton.Name = "ThinnerButton"
    Me.ThinnerButton.Size = New System.Drawing.Size(54, 29)
    Me.ThinnerButton.TabIndex = 106
    Me.ThinnerButton.Text = "Thinner"
    Me.ThinnerButton.UseVisualStyleBackColor = True
    '
    'UnderlayComboBox
    '
    Me.UnderlayComboBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.UnderlayComboBox.FormattingEnabled = True
    Me.UnderlayComboBox.Location = New System.Drawing.Point(205, 394)
    Me.UnderlayComboBox.Name = "UnderlayComboBox"
    Me.UnderlayComboBox.Size = New System.Drawing.Size(120, 21)
    Me.UnderlayComboBox.TabIndex = 107
    Me.UnderlayComboBox.Visible = False
    '
    'UnderlayLabel
    '
    Me.UnderlayLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.UnderlayLabel.AutoSize = True
    Me.UnderlayLabel.Location = New System.Drawing.Point(150, 398)
    Me.UnderlayLabel.Name = "UnderlayLabel"
    Me.UnderlayLabel.Size = New System.Drawing.Size(49, 13)
    Me.UnderlayLabel.TabIndex = 108
    Me.UnderlayLabel.Text = "Underlay"
    '
    'FillTypeButton
    '
    Me.FillTypeButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.FillTypeButton.Location = New System.Drawing.Point(221, 355)
    Me.FillTypeButton.Name = "FillTypeButton"
    Me.FillTypeButton.Size = New System.Drawing.Size(65, 29)
    Me.FillTypeButton.TabIndex = 109
    Me.FillTypeButton.Text = "Fill Type"
    Me.FillTypeButton.UseVisualStyleBackColor = True
    Me.FillTypeButton.Visible = False
    '
    'FontSelectionControl
    '
    Me.FontSelectionControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.FontSelectionControl.BackColor = System.Drawing.SystemColors.Control
    Me.FontSelectionControl.Location = New System.Drawing.Point(14, 15)
    Me.FontSelectionControl.Name = "FontSelectionControl"
    Me.FontSelectionControl.Size = New System.Drawing.Size(365, 165)
    Me.FontSelectionControl.TabIndex = 87
    '
    'Panel2
    '
    Me.Panel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.Panel2.Controls.Add(Me.AllRadioButton)
    Me.Panel2.Controls.Add(Me.SelectedRadioButton)
    Me.Panel2.Controls.Add(Me.ThreeDModeCheckBox)
    Me.Panel2.Location = New System.Drawing.Point(110, 191)
    Me.Panel2.Name = "Panel2"
    Me.Panel2.Size = New System.Drawing.Size(194, 26)
    Me.Panel2.TabIndex = 110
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
    'LetteringFileSelectionControl
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.SystemColors.Control
    Me.Controls.Add(Me.Panel2)
    Me.Controls.Add(Me.FillTypeButton)
    Me.Controls.Add(Me.FontSelectionControl)
    Me.Controls.Add(Me.UnderlayLabel)
    Me.Controls.Add(Me.UnderlayComboBox)
    Me.Controls.Add(Me.HelpVideoButton)
    Me.Controls.Add(Me.ReloadFileButton)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.RebuildListButton)
    Me.Controls.Add(Me.FileNameTextBox)
    Me.Controls.Add(Me.BrowseButton)
    Me.Controls.Add(Me.ScaleButton)
    Me.Controls.Add(Me.ScaleTextBox)
    Me.Controls.Add(Me.LetterTextDataGrid)
    Me.Controls.Add(Me.OKButton)
    Me.Controls.Add(Me.ThinnerButton)
    Me.Controls.Add(Me.ThickerButton)
    Me.Controls.Add(Me.FitToLineButton)
    Me.Controls.Add(Me.UpdateButton)
    Me.Name = "LetteringFileSelectionControl"
    Me.Size = New System.Drawing.Size(397, 432)
    CType(Me.LetterTextDataGrid, System.ComponentModel.ISupportInitialize).EndInit()
    Me.Panel2.ResumeLayout(False)
    Me.Panel2.PerformLayout()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
    Friend WithEvents HelpVideoButton As Button
    Friend WithEvents ReloadFileButton As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents RebuildListButton As Button
    Friend WithEvents FileNameTextBox As TextBox
    Friend WithEvents BrowseButton As Button
    Friend WithEvents ScaleButton As Button
    Friend WithEvents ScaleTextBox As TextBox
    Friend WithEvents FitToLineButton As Button
    Friend WithEvents UpdateButton As Button
    Friend WithEvents LetterTextDataGrid As DataGridView
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents SpacingX As DataGridViewTextBoxColumn
    Friend WithEvents YOffset As DataGridViewTextBoxColumn
    Friend WithEvents FontSelectionControl As RalnoFen.FontSelectionControl
    Friend WithEvents OKButton As Button
    Friend WithEvents ThickerButton As Button
    Friend WithEvents ThinnerButton As Button
    Friend WithEvents UnderlayComboBox As ComboBox
    Friend WithEvents UnderlayLabel As Label
    Friend WithEvents FillTypeButton As Button
    Friend WithEvents Panel2 As Panel
    Friend WithEvents AllRadioButton As RadioButton
    Friend WithEvents SelectedRadioButton As RadioButton
    Friend WithEvents ThreeDModeCheckBox As CheckBox
End Class
