<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FillPatternSelectionControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FillPatternSelectionControl))
        Me.FillOffsetYUpButton = New System.Windows.Forms.Button()
        Me.FillOffsetYDownButton = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.FillOffsetYTextBox = New System.Windows.Forms.TextBox()
        Me.FillOffsetXRightButton = New System.Windows.Forms.Button()
        Me.FillOffsetXLeftButton = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.FillOffsetXTextBox = New System.Windows.Forms.TextBox()
        Me.FillPatternIncRightButton = New System.Windows.Forms.Button()
        Me.FillPatternIncLeftButton = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.FillPatternIncXTextBox = New System.Windows.Forms.TextBox()
        Me.UpdateButton = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.AllRadioButton = New System.Windows.Forms.RadioButton()
        Me.SelectedRadioButton = New System.Windows.Forms.RadioButton()
        Me.ThreeDModeCheckBox = New System.Windows.Forms.CheckBox()
        Me.RotateClockwiseButton = New System.Windows.Forms.Button()
        Me.RotateCounterClockwiseButton = New System.Windows.Forms.Button()
        Me.AngleLabel = New System.Windows.Forms.Label()
        Me.AngleTextBox = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.RebuildListButton = New System.Windows.Forms.Button()
        Me.FileNameTextBox = New System.Windows.Forms.TextBox()
        Me.BrowseButton = New System.Windows.Forms.Button()
        Me.CustomFileThumbnailGrid = New System.Windows.Forms.DataGridView()
        Me.GraphicID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GraphicThumbnail = New System.Windows.Forms.DataGridViewImageColumn()
        Me.HelpVideoButton = New System.Windows.Forms.Button()
        Me.CanvasControl1 = New RalnoFen.CanvasControl()
        Me.Panel2.SuspendLayout()
        CType(Me.CustomFileThumbnailGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FillOffsetYUpButton
        '
        Me.FillOffsetYUpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FillOffsetYUpButton.Image = CType(resources.GetObject("FillOffsetYUpButton.Image"), System.Drawing.Image)
        Me.FillOffsetYUpButton.Location = New System.Drawing.Point(185, 416)
        Me.FillOffsetYUpButton.Name = "FillOffsetYUpButton"
        Me.FillOffsetYUpButton.Size = New System.Drawing.Size(35, 23)
        Me.FillOffsetYUpButton.TabIndex = 105
        Me.FillOffsetYUpButton.UseVisualStyleBackColor = True
        '
        'FillOffsetYDownButton
        '
        Me.FillOffsetYDownButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FillOffsetYDownButton.Image = CType(resources.GetObject("FillOffsetYDownButton.Image"), System.Drawing.Image)
        Me.FillOffsetYDownButton.Location = New System.Drawing.Point(148, 416)
        Me.FillOffsetYDownButton.Name = "FillOffsetYDownButton"
        Me.FillOffsetYDownButton.Size = New System.Drawing.Size(32, 23)
        Me.FillOffsetYDownButton.TabIndex = 104
        Me.FillOffsetYDownButton.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(15, 421)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(54, 13)
        Me.Label5.TabIndex = 103
        Me.Label5.Text = "FillOffsetY"
        '
        'FillOffsetYTextBox
        '
        Me.FillOffsetYTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FillOffsetYTextBox.Location = New System.Drawing.Point(94, 418)
        Me.FillOffsetYTextBox.Name = "FillOffsetYTextBox"
        Me.FillOffsetYTextBox.Size = New System.Drawing.Size(48, 20)
        Me.FillOffsetYTextBox.TabIndex = 102
        '
        'FillOffsetXRightButton
        '
        Me.FillOffsetXRightButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FillOffsetXRightButton.Image = CType(resources.GetObject("FillOffsetXRightButton.Image"), System.Drawing.Image)
        Me.FillOffsetXRightButton.Location = New System.Drawing.Point(185, 393)
        Me.FillOffsetXRightButton.Name = "FillOffsetXRightButton"
        Me.FillOffsetXRightButton.Size = New System.Drawing.Size(35, 23)
        Me.FillOffsetXRightButton.TabIndex = 101
        Me.FillOffsetXRightButton.UseVisualStyleBackColor = True
        '
        'FillOffsetXLeftButton
        '
        Me.FillOffsetXLeftButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FillOffsetXLeftButton.Image = CType(resources.GetObject("FillOffsetXLeftButton.Image"), System.Drawing.Image)
        Me.FillOffsetXLeftButton.Location = New System.Drawing.Point(148, 393)
        Me.FillOffsetXLeftButton.Name = "FillOffsetXLeftButton"
        Me.FillOffsetXLeftButton.Size = New System.Drawing.Size(32, 23)
        Me.FillOffsetXLeftButton.TabIndex = 100
        Me.FillOffsetXLeftButton.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(15, 398)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(54, 13)
        Me.Label4.TabIndex = 99
        Me.Label4.Text = "FillOffsetX"
        '
        'FillOffsetXTextBox
        '
        Me.FillOffsetXTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FillOffsetXTextBox.Location = New System.Drawing.Point(94, 395)
        Me.FillOffsetXTextBox.Name = "FillOffsetXTextBox"
        Me.FillOffsetXTextBox.Size = New System.Drawing.Size(48, 20)
        Me.FillOffsetXTextBox.TabIndex = 98
        '
        'FillPatternIncRightButton
        '
        Me.FillPatternIncRightButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FillPatternIncRightButton.Image = CType(resources.GetObject("FillPatternIncRightButton.Image"), System.Drawing.Image)
        Me.FillPatternIncRightButton.Location = New System.Drawing.Point(185, 370)
        Me.FillPatternIncRightButton.Name = "FillPatternIncRightButton"
        Me.FillPatternIncRightButton.Size = New System.Drawing.Size(35, 23)
        Me.FillPatternIncRightButton.TabIndex = 97
        Me.FillPatternIncRightButton.UseVisualStyleBackColor = True
        '
        'FillPatternIncLeftButton
        '
        Me.FillPatternIncLeftButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FillPatternIncLeftButton.Image = CType(resources.GetObject("FillPatternIncLeftButton.Image"), System.Drawing.Image)
        Me.FillPatternIncLeftButton.Location = New System.Drawing.Point(148, 370)
        Me.FillPatternIncLeftButton.Name = "FillPatternIncLeftButton"
        Me.FillPatternIncLeftButton.Size = New System.Drawing.Size(32, 23)
        Me.FillPatternIncLeftButton.TabIndex = 96
        Me.FillPatternIncLeftButton.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(15, 375)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(75, 13)
        Me.Label3.TabIndex = 95
        Me.Label3.Text = "FillPatternIncX"
        '
        'FillPatternIncXTextBox
        '
        Me.FillPatternIncXTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FillPatternIncXTextBox.Location = New System.Drawing.Point(94, 372)
        Me.FillPatternIncXTextBox.Name = "FillPatternIncXTextBox"
        Me.FillPatternIncXTextBox.Size = New System.Drawing.Size(48, 20)
        Me.FillPatternIncXTextBox.TabIndex = 94
        '
        'UpdateButton
        '
        Me.UpdateButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UpdateButton.Location = New System.Drawing.Point(321, 386)
        Me.UpdateButton.Name = "UpdateButton"
        Me.UpdateButton.Size = New System.Drawing.Size(60, 25)
        Me.UpdateButton.TabIndex = 93
        Me.UpdateButton.Text = "Update"
        Me.UpdateButton.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel2.Controls.Add(Me.AllRadioButton)
        Me.Panel2.Controls.Add(Me.SelectedRadioButton)
        Me.Panel2.Controls.Add(Me.ThreeDModeCheckBox)
        Me.Panel2.Location = New System.Drawing.Point(111, 285)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(192, 27)
        Me.Panel2.TabIndex = 92
        '
        'AllRadioButton
        '
        Me.AllRadioButton.AutoSize = True
        Me.AllRadioButton.Location = New System.Drawing.Point(153, 3)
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
        Me.SelectedRadioButton.Location = New System.Drawing.Point(80, 3)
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
        Me.ThreeDModeCheckBox.Location = New System.Drawing.Point(4, 4)
        Me.ThreeDModeCheckBox.Name = "ThreeDModeCheckBox"
        Me.ThreeDModeCheckBox.Size = New System.Drawing.Size(70, 17)
        Me.ThreeDModeCheckBox.TabIndex = 91
        Me.ThreeDModeCheckBox.Text = "3D Mode"
        Me.ThreeDModeCheckBox.UseVisualStyleBackColor = True
        '
        'RotateClockwiseButton
        '
        Me.RotateClockwiseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RotateClockwiseButton.Image = CType(resources.GetObject("RotateClockwiseButton.Image"), System.Drawing.Image)
        Me.RotateClockwiseButton.Location = New System.Drawing.Point(185, 347)
        Me.RotateClockwiseButton.Name = "RotateClockwiseButton"
        Me.RotateClockwiseButton.Size = New System.Drawing.Size(35, 23)
        Me.RotateClockwiseButton.TabIndex = 90
        Me.RotateClockwiseButton.UseVisualStyleBackColor = True
        '
        'RotateCounterClockwiseButton
        '
        Me.RotateCounterClockwiseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RotateCounterClockwiseButton.Image = CType(resources.GetObject("RotateCounterClockwiseButton.Image"), System.Drawing.Image)
        Me.RotateCounterClockwiseButton.Location = New System.Drawing.Point(148, 347)
        Me.RotateCounterClockwiseButton.Name = "RotateCounterClockwiseButton"
        Me.RotateCounterClockwiseButton.Size = New System.Drawing.Size(32, 23)
        Me.RotateCounterClockwiseButton.TabIndex = 89
        Me.RotateCounterClockwiseButton.UseVisualStyleBackColor = True
        '
        'AngleLabel
        '
        Me.AngleLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AngleLabel.AutoSize = True
        Me.AngleLabel.Location = New System.Drawing.Point(14, 352)
        Me.AngleLabel.Name = "AngleLabel"
        Me.AngleLabel.Size = New System.Drawing.Size(34, 13)
        Me.AngleLabel.TabIndex = 88
        Me.AngleLabel.Text = "Angle"
        '
        'AngleTextBox
        '
        Me.AngleTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AngleTextBox.Location = New System.Drawing.Point(94, 348)
        Me.AngleTextBox.Name = "AngleTextBox"
        Me.AngleTextBox.Size = New System.Drawing.Size(48, 20)
        Me.AngleTextBox.TabIndex = 87
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 322)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 13)
        Me.Label2.TabIndex = 86
        Me.Label2.Text = "File Name"
        '
        'OKButton
        '
        Me.OKButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKButton.Location = New System.Drawing.Point(321, 416)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(60, 25)
        Me.OKButton.TabIndex = 85
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'RebuildListButton
        '
        Me.RebuildListButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RebuildListButton.Location = New System.Drawing.Point(11, 285)
        Me.RebuildListButton.Name = "RebuildListButton"
        Me.RebuildListButton.Size = New System.Drawing.Size(91, 25)
        Me.RebuildListButton.TabIndex = 84
        Me.RebuildListButton.Text = "Rebuild List"
        Me.RebuildListButton.UseVisualStyleBackColor = True
        '
        'FileNameTextBox
        '
        Me.FileNameTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FileNameTextBox.Location = New System.Drawing.Point(67, 318)
        Me.FileNameTextBox.Name = "FileNameTextBox"
        Me.FileNameTextBox.Size = New System.Drawing.Size(182, 20)
        Me.FileNameTextBox.TabIndex = 82
        '
        'BrowseButton
        '
        Me.BrowseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BrowseButton.Location = New System.Drawing.Point(255, 315)
        Me.BrowseButton.Name = "BrowseButton"
        Me.BrowseButton.Size = New System.Drawing.Size(60, 25)
        Me.BrowseButton.TabIndex = 81
        Me.BrowseButton.Text = "Browse"
        Me.BrowseButton.UseVisualStyleBackColor = True
        '
        'CustomFileThumbnailGrid
        '
        Me.CustomFileThumbnailGrid.AllowUserToAddRows = False
        Me.CustomFileThumbnailGrid.AllowUserToDeleteRows = False
        Me.CustomFileThumbnailGrid.AllowUserToResizeColumns = False
        Me.CustomFileThumbnailGrid.AllowUserToResizeRows = False
        Me.CustomFileThumbnailGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CustomFileThumbnailGrid.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        Me.CustomFileThumbnailGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.CustomFileThumbnailGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.GraphicID, Me.GraphicThumbnail})
        Me.CustomFileThumbnailGrid.Location = New System.Drawing.Point(13, 17)
        Me.CustomFileThumbnailGrid.Name = "CustomFileThumbnailGrid"
        Me.CustomFileThumbnailGrid.ReadOnly = True
        Me.CustomFileThumbnailGrid.RowHeadersWidth = 5
        Me.CustomFileThumbnailGrid.RowTemplate.Height = 200
        Me.CustomFileThumbnailGrid.Size = New System.Drawing.Size(368, 262)
        Me.CustomFileThumbnailGrid.TabIndex = 80
        '
        'GraphicID
        '
        Me.GraphicID.HeaderText = "Name"
        Me.GraphicID.MinimumWidth = 6
        Me.GraphicID.Name = "GraphicID"
        Me.GraphicID.ReadOnly = True
        Me.GraphicID.Width = 150
        '
        'GraphicThumbnail
        '
        Me.GraphicThumbnail.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.GraphicThumbnail.HeaderText = "Fill Pattern"
        Me.GraphicThumbnail.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Zoom
        Me.GraphicThumbnail.MinimumWidth = 6
        Me.GraphicThumbnail.Name = "GraphicThumbnail"
        Me.GraphicThumbnail.ReadOnly = True
        Me.GraphicThumbnail.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.GraphicThumbnail.Width = 200
        '
        'HelpVideoButton
        '
        Me.HelpVideoButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpVideoButton.Image = CType(resources.GetObject("HelpVideoButton.Image"), System.Drawing.Image)
        Me.HelpVideoButton.Location = New System.Drawing.Point(309, 286)
        Me.HelpVideoButton.Name = "HelpVideoButton"
        Me.HelpVideoButton.Size = New System.Drawing.Size(34, 25)
        Me.HelpVideoButton.TabIndex = 107
        Me.HelpVideoButton.UseVisualStyleBackColor = True
        '
        'CanvasControl1
        '
        Me.CanvasControl1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.CanvasControl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CanvasControl1.Enabled = False
        Me.CanvasControl1.Location = New System.Drawing.Point(43, 54)
        Me.CanvasControl1.Margin = New System.Windows.Forms.Padding(4)
        Me.CanvasControl1.Name = "CanvasControl1"
        Me.CanvasControl1.Size = New System.Drawing.Size(204, 164)
        Me.CanvasControl1.TabIndex = 106
        Me.CanvasControl1.Visible = False
        '
        'FillPatternSelectionControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.HelpVideoButton)
        Me.Controls.Add(Me.FillOffsetYUpButton)
        Me.Controls.Add(Me.FillOffsetYDownButton)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.FillOffsetYTextBox)
        Me.Controls.Add(Me.FillOffsetXRightButton)
        Me.Controls.Add(Me.FillOffsetXLeftButton)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.FillOffsetXTextBox)
        Me.Controls.Add(Me.FillPatternIncRightButton)
        Me.Controls.Add(Me.FillPatternIncLeftButton)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.FillPatternIncXTextBox)
        Me.Controls.Add(Me.UpdateButton)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.RotateClockwiseButton)
        Me.Controls.Add(Me.RotateCounterClockwiseButton)
        Me.Controls.Add(Me.AngleLabel)
        Me.Controls.Add(Me.AngleTextBox)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.RebuildListButton)
        Me.Controls.Add(Me.FileNameTextBox)
        Me.Controls.Add(Me.BrowseButton)
        Me.Controls.Add(Me.CustomFileThumbnailGrid)
        Me.Controls.Add(Me.CanvasControl1)
        Me.Name = "FillPatternSelectionControl"
        Me.Size = New System.Drawing.Size(393, 454)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.CustomFileThumbnailGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FillOffsetYUpButton As System.Windows.Forms.Button
    Friend WithEvents FillOffsetYDownButton As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents FillOffsetYTextBox As System.Windows.Forms.TextBox
    Friend WithEvents FillOffsetXRightButton As System.Windows.Forms.Button
    Friend WithEvents FillOffsetXLeftButton As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents FillOffsetXTextBox As System.Windows.Forms.TextBox
    Friend WithEvents FillPatternIncRightButton As System.Windows.Forms.Button
    Friend WithEvents FillPatternIncLeftButton As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents FillPatternIncXTextBox As System.Windows.Forms.TextBox
    Friend WithEvents UpdateButton As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents AllRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents SelectedRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents ThreeDModeCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents RotateClockwiseButton As System.Windows.Forms.Button
    Friend WithEvents RotateCounterClockwiseButton As System.Windows.Forms.Button
    Friend WithEvents AngleLabel As System.Windows.Forms.Label
    Friend WithEvents AngleTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents RebuildListButton As System.Windows.Forms.Button
    Friend WithEvents FileNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents BrowseButton As System.Windows.Forms.Button
    Friend WithEvents CustomFileThumbnailGrid As System.Windows.Forms.DataGridView
    Friend WithEvents GraphicID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GraphicThumbnail As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents CanvasControl1 As RalnoFen.CanvasControl
    Friend WithEvents HelpVideoButton As System.Windows.Forms.Button

End Class
