<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SectionOrderingControlNew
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SectionOrderingControlNew))
        Me.LastSelectedItemLabel = New System.Windows.Forms.Label()
        Me.ShowOutlineCheckBox = New System.Windows.Forms.CheckBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.AllRadioButton = New System.Windows.Forms.RadioButton()
        Me.SelectedRadioButton = New System.Windows.Forms.RadioButton()
        Me.ThreeDModeCheckBox = New System.Windows.Forms.CheckBox()
        Me.Panel = New System.Windows.Forms.Panel()
        Me.AutoRadioButton = New System.Windows.Forms.RadioButton()
        Me.ManualRadioButton = New System.Windows.Forms.RadioButton()
        Me.PreviousGraphicStartPathCheckBox = New System.Windows.Forms.CheckBox()
        Me.AngleLabel = New System.Windows.Forms.Label()
        Me.AngleTextBox = New System.Windows.Forms.TextBox()
        Me.SectionsDataGridView = New System.Windows.Forms.DataGridView()
        Me.ShownCheckBox = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.SectionID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AddCurve = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.DeletePath = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.ResetFillDirectionButton = New System.Windows.Forms.Button()
        Me.ResetStartPathButton = New System.Windows.Forms.Button()
        Me.ResetStartEndDirectionButton = New System.Windows.Forms.Button()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.DownButton = New System.Windows.Forms.Button()
        Me.UpButton = New System.Windows.Forms.Button()
        Me.SetFillDirectionButton = New System.Windows.Forms.Button()
        Me.SetStartEndDirectionButton = New System.Windows.Forms.Button()
        Me.ResetAllButton = New System.Windows.Forms.Button()
        Me.RotateCounterClockwiseButton = New System.Windows.Forms.Button()
        Me.RotateClockwiseButton = New System.Windows.Forms.Button()
        Me.UpdateButton = New System.Windows.Forms.Button()
        Me.SelectAllButton = New System.Windows.Forms.Button()
        Me.UnselectAllButton = New System.Windows.Forms.Button()
        Me.AngleSolveButton = New System.Windows.Forms.Button()
        Me.SetSectionOrderButton = New System.Windows.Forms.Button()
        Me.SplitSectionButton = New System.Windows.Forms.Button()
        Me.PercentLabel = New System.Windows.Forms.Label()
        Me.PercentTextbox = New System.Windows.Forms.TextBox()
        Me.SetButton = New System.Windows.Forms.Button()
        Me.DeleteButton = New System.Windows.Forms.Button()
        Me.FindPathsButton = New System.Windows.Forms.Button()
        Me.HelpVideoButton = New System.Windows.Forms.Button()
        Me.Panel2.SuspendLayout()
        Me.Panel.SuspendLayout()
        CType(Me.SectionsDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LastSelectedItemLabel
        '
        Me.LastSelectedItemLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LastSelectedItemLabel.AutoSize = True
        Me.LastSelectedItemLabel.Location = New System.Drawing.Point(188, 198)
        Me.LastSelectedItemLabel.Name = "LastSelectedItemLabel"
        Me.LastSelectedItemLabel.Size = New System.Drawing.Size(40, 13)
        Me.LastSelectedItemLabel.TabIndex = 120
        Me.LastSelectedItemLabel.Text = "LstSec"
        '
        'ShowOutlineCheckBox
        '
        Me.ShowOutlineCheckBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ShowOutlineCheckBox.AutoSize = True
        Me.ShowOutlineCheckBox.Location = New System.Drawing.Point(132, 291)
        Me.ShowOutlineCheckBox.Name = "ShowOutlineCheckBox"
        Me.ShowOutlineCheckBox.Size = New System.Drawing.Size(95, 17)
        Me.ShowOutlineCheckBox.TabIndex = 119
        Me.ShowOutlineCheckBox.Text = "Show Boundry"
        Me.ShowOutlineCheckBox.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel2.Controls.Add(Me.AllRadioButton)
        Me.Panel2.Controls.Add(Me.SelectedRadioButton)
        Me.Panel2.Controls.Add(Me.ThreeDModeCheckBox)
        Me.Panel2.Location = New System.Drawing.Point(129, 339)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(202, 26)
        Me.Panel2.TabIndex = 110
        '
        'AllRadioButton
        '
        Me.AllRadioButton.AutoSize = True
        Me.AllRadioButton.Location = New System.Drawing.Point(161, 4)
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
        Me.SelectedRadioButton.Location = New System.Drawing.Point(81, 4)
        Me.SelectedRadioButton.Name = "SelectedRadioButton"
        Me.SelectedRadioButton.Size = New System.Drawing.Size(67, 17)
        Me.SelectedRadioButton.TabIndex = 57
        Me.SelectedRadioButton.TabStop = True
        Me.SelectedRadioButton.Text = "Selected"
        Me.SelectedRadioButton.UseVisualStyleBackColor = True
        '
        'ThreeDModeCheckBox
        '
        Me.ThreeDModeCheckBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ThreeDModeCheckBox.AutoSize = True
        Me.ThreeDModeCheckBox.Location = New System.Drawing.Point(3, 5)
        Me.ThreeDModeCheckBox.Name = "ThreeDModeCheckBox"
        Me.ThreeDModeCheckBox.Size = New System.Drawing.Size(70, 17)
        Me.ThreeDModeCheckBox.TabIndex = 108
        Me.ThreeDModeCheckBox.Text = "3D Mode"
        Me.ThreeDModeCheckBox.UseVisualStyleBackColor = True
        '
        'Panel
        '
        Me.Panel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel.Controls.Add(Me.AutoRadioButton)
        Me.Panel.Controls.Add(Me.ManualRadioButton)
        Me.Panel.Location = New System.Drawing.Point(167, 228)
        Me.Panel.Name = "Panel"
        Me.Panel.Size = New System.Drawing.Size(127, 27)
        Me.Panel.TabIndex = 109
        '
        'AutoRadioButton
        '
        Me.AutoRadioButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AutoRadioButton.AutoSize = True
        Me.AutoRadioButton.Location = New System.Drawing.Point(12, 6)
        Me.AutoRadioButton.Name = "AutoRadioButton"
        Me.AutoRadioButton.Size = New System.Drawing.Size(47, 17)
        Me.AutoRadioButton.TabIndex = 39
        Me.AutoRadioButton.Text = "Auto"
        Me.AutoRadioButton.UseVisualStyleBackColor = True
        '
        'ManualRadioButton
        '
        Me.ManualRadioButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ManualRadioButton.AutoSize = True
        Me.ManualRadioButton.Location = New System.Drawing.Point(65, 6)
        Me.ManualRadioButton.Name = "ManualRadioButton"
        Me.ManualRadioButton.Size = New System.Drawing.Size(60, 17)
        Me.ManualRadioButton.TabIndex = 40
        Me.ManualRadioButton.Text = "Manual"
        Me.ManualRadioButton.UseVisualStyleBackColor = True
        '
        'PreviousGraphicStartPathCheckBox
        '
        Me.PreviousGraphicStartPathCheckBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PreviousGraphicStartPathCheckBox.AutoSize = True
        Me.PreviousGraphicStartPathCheckBox.Location = New System.Drawing.Point(132, 317)
        Me.PreviousGraphicStartPathCheckBox.Name = "PreviousGraphicStartPathCheckBox"
        Me.PreviousGraphicStartPathCheckBox.Size = New System.Drawing.Size(157, 17)
        Me.PreviousGraphicStartPathCheckBox.TabIndex = 104
        Me.PreviousGraphicStartPathCheckBox.Text = "Previous Graphic Start Path"
        Me.PreviousGraphicStartPathCheckBox.UseVisualStyleBackColor = True
        '
        'AngleLabel
        '
        Me.AngleLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AngleLabel.AutoSize = True
        Me.AngleLabel.Location = New System.Drawing.Point(131, 265)
        Me.AngleLabel.Name = "AngleLabel"
        Me.AngleLabel.Size = New System.Drawing.Size(34, 13)
        Me.AngleLabel.TabIndex = 103
        Me.AngleLabel.Text = "Angle"
        '
        'AngleTextBox
        '
        Me.AngleTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AngleTextBox.Location = New System.Drawing.Point(171, 262)
        Me.AngleTextBox.Name = "AngleTextBox"
        Me.AngleTextBox.Size = New System.Drawing.Size(48, 20)
        Me.AngleTextBox.TabIndex = 102
        '
        'SectionsDataGridView
        '
        Me.SectionsDataGridView.AllowDrop = True
        Me.SectionsDataGridView.AllowUserToAddRows = False
        Me.SectionsDataGridView.AllowUserToDeleteRows = False
        Me.SectionsDataGridView.AllowUserToResizeColumns = False
        Me.SectionsDataGridView.AllowUserToResizeRows = False
        Me.SectionsDataGridView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SectionsDataGridView.CausesValidation = False
        Me.SectionsDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.SectionsDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ShownCheckBox, Me.SectionID, Me.AddCurve, Me.DeletePath, Me.Column1})
        Me.SectionsDataGridView.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.SectionsDataGridView.Location = New System.Drawing.Point(13, 17)
        Me.SectionsDataGridView.Name = "SectionsDataGridView"
        Me.SectionsDataGridView.RowHeadersWidth = 100
        Me.SectionsDataGridView.Size = New System.Drawing.Size(406, 138)
        Me.SectionsDataGridView.TabIndex = 96
        '
        'ShownCheckBox
        '
        Me.ShownCheckBox.HeaderText = "Show"
        Me.ShownCheckBox.MinimumWidth = 8
        Me.ShownCheckBox.Name = "ShownCheckBox"
        Me.ShownCheckBox.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ShownCheckBox.Width = 40
        '
        'SectionID
        '
        Me.SectionID.HeaderText = "SectionID"
        Me.SectionID.MinimumWidth = 8
        Me.SectionID.Name = "SectionID"
        Me.SectionID.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.SectionID.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.SectionID.Width = 60
        '
        'AddCurve
        '
        Me.AddCurve.HeaderText = "Fill Direction"
        Me.AddCurve.MinimumWidth = 8
        Me.AddCurve.Name = "AddCurve"
        Me.AddCurve.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.AddCurve.Width = 68
        '
        'DeletePath
        '
        Me.DeletePath.HeaderText = "Start Path"
        Me.DeletePath.MinimumWidth = 8
        Me.DeletePath.Name = "DeletePath"
        Me.DeletePath.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DeletePath.Width = 68
        '
        'Column1
        '
        Me.Column1.HeaderText = "Start End Direction"
        Me.Column1.MinimumWidth = 8
        Me.Column1.Name = "Column1"
        Me.Column1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column1.Width = 68
        '
        'ResetFillDirectionButton
        '
        Me.ResetFillDirectionButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ResetFillDirectionButton.Location = New System.Drawing.Point(216, 161)
        Me.ResetFillDirectionButton.Name = "ResetFillDirectionButton"
        Me.ResetFillDirectionButton.Size = New System.Drawing.Size(64, 23)
        Me.ResetFillDirectionButton.TabIndex = 121
        Me.ResetFillDirectionButton.Text = "Reset"
        Me.ResetFillDirectionButton.UseVisualStyleBackColor = True
        '
        'ResetStartPathButton
        '
        Me.ResetStartPathButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ResetStartPathButton.Location = New System.Drawing.Point(285, 161)
        Me.ResetStartPathButton.Name = "ResetStartPathButton"
        Me.ResetStartPathButton.Size = New System.Drawing.Size(64, 23)
        Me.ResetStartPathButton.TabIndex = 122
        Me.ResetStartPathButton.Text = "Reset"
        Me.ResetStartPathButton.UseVisualStyleBackColor = True
        '
        'ResetStartEndDirectionButton
        '
        Me.ResetStartEndDirectionButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ResetStartEndDirectionButton.Location = New System.Drawing.Point(353, 161)
        Me.ResetStartEndDirectionButton.Name = "ResetStartEndDirectionButton"
        Me.ResetStartEndDirectionButton.Size = New System.Drawing.Size(64, 23)
        Me.ResetStartEndDirectionButton.TabIndex = 123
        Me.ResetStartEndDirectionButton.Text = "Reset"
        Me.ResetStartEndDirectionButton.UseVisualStyleBackColor = True
        '
        'OKButton
        '
        Me.OKButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.OKButton.Location = New System.Drawing.Point(338, 339)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(79, 23)
        Me.OKButton.TabIndex = 124
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'DownButton
        '
        Me.DownButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DownButton.Image = CType(resources.GetObject("DownButton.Image"), System.Drawing.Image)
        Me.DownButton.Location = New System.Drawing.Point(13, 188)
        Me.DownButton.Name = "DownButton"
        Me.DownButton.Size = New System.Drawing.Size(32, 32)
        Me.DownButton.TabIndex = 125
        Me.DownButton.UseVisualStyleBackColor = True
        '
        'UpButton
        '
        Me.UpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UpButton.Image = CType(resources.GetObject("UpButton.Image"), System.Drawing.Image)
        Me.UpButton.Location = New System.Drawing.Point(50, 188)
        Me.UpButton.Name = "UpButton"
        Me.UpButton.Size = New System.Drawing.Size(32, 32)
        Me.UpButton.TabIndex = 126
        Me.UpButton.UseVisualStyleBackColor = True
        '
        'SetFillDirectionButton
        '
        Me.SetFillDirectionButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SetFillDirectionButton.Image = CType(resources.GetObject("SetFillDirectionButton.Image"), System.Drawing.Image)
        Me.SetFillDirectionButton.Location = New System.Drawing.Point(233, 188)
        Me.SetFillDirectionButton.Name = "SetFillDirectionButton"
        Me.SetFillDirectionButton.Size = New System.Drawing.Size(32, 32)
        Me.SetFillDirectionButton.TabIndex = 130
        Me.SetFillDirectionButton.UseVisualStyleBackColor = True
        '
        'SetStartEndDirectionButton
        '
        Me.SetStartEndDirectionButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SetStartEndDirectionButton.Image = CType(resources.GetObject("SetStartEndDirectionButton.Image"), System.Drawing.Image)
        Me.SetStartEndDirectionButton.Location = New System.Drawing.Point(368, 188)
        Me.SetStartEndDirectionButton.Name = "SetStartEndDirectionButton"
        Me.SetStartEndDirectionButton.Size = New System.Drawing.Size(32, 32)
        Me.SetStartEndDirectionButton.TabIndex = 131
        Me.SetStartEndDirectionButton.UseVisualStyleBackColor = True
        '
        'ResetAllButton
        '
        Me.ResetAllButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ResetAllButton.Location = New System.Drawing.Point(13, 249)
        Me.ResetAllButton.Name = "ResetAllButton"
        Me.ResetAllButton.Size = New System.Drawing.Size(105, 23)
        Me.ResetAllButton.TabIndex = 132
        Me.ResetAllButton.Text = "Reset All"
        Me.ResetAllButton.UseVisualStyleBackColor = True
        '
        'RotateCounterClockwiseButton
        '
        Me.RotateCounterClockwiseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RotateCounterClockwiseButton.BackgroundImage = CType(resources.GetObject("RotateCounterClockwiseButton.BackgroundImage"), System.Drawing.Image)
        Me.RotateCounterClockwiseButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.RotateCounterClockwiseButton.Location = New System.Drawing.Point(226, 258)
        Me.RotateCounterClockwiseButton.Name = "RotateCounterClockwiseButton"
        Me.RotateCounterClockwiseButton.Size = New System.Drawing.Size(30, 27)
        Me.RotateCounterClockwiseButton.TabIndex = 133
        Me.RotateCounterClockwiseButton.UseVisualStyleBackColor = True
        '
        'RotateClockwiseButton
        '
        Me.RotateClockwiseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RotateClockwiseButton.BackgroundImage = CType(resources.GetObject("RotateClockwiseButton.BackgroundImage"), System.Drawing.Image)
        Me.RotateClockwiseButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.RotateClockwiseButton.Location = New System.Drawing.Point(262, 258)
        Me.RotateClockwiseButton.Name = "RotateClockwiseButton"
        Me.RotateClockwiseButton.Size = New System.Drawing.Size(32, 27)
        Me.RotateClockwiseButton.TabIndex = 134
        Me.RotateClockwiseButton.UseVisualStyleBackColor = True
        '
        'UpdateButton
        '
        Me.UpdateButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UpdateButton.Location = New System.Drawing.Point(339, 310)
        Me.UpdateButton.Name = "UpdateButton"
        Me.UpdateButton.Size = New System.Drawing.Size(78, 23)
        Me.UpdateButton.TabIndex = 135
        Me.UpdateButton.Text = "Update"
        Me.UpdateButton.UseVisualStyleBackColor = True
        '
        'SelectAllButton
        '
        Me.SelectAllButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SelectAllButton.Location = New System.Drawing.Point(13, 279)
        Me.SelectAllButton.Name = "SelectAllButton"
        Me.SelectAllButton.Size = New System.Drawing.Size(105, 23)
        Me.SelectAllButton.TabIndex = 136
        Me.SelectAllButton.Text = "Select All"
        Me.SelectAllButton.UseVisualStyleBackColor = True
        '
        'UnselectAllButton
        '
        Me.UnselectAllButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UnselectAllButton.Location = New System.Drawing.Point(13, 310)
        Me.UnselectAllButton.Name = "UnselectAllButton"
        Me.UnselectAllButton.Size = New System.Drawing.Size(105, 23)
        Me.UnselectAllButton.TabIndex = 137
        Me.UnselectAllButton.Text = "Unselect All"
        Me.UnselectAllButton.UseVisualStyleBackColor = True
        '
        'AngleSolveButton
        '
        Me.AngleSolveButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AngleSolveButton.Location = New System.Drawing.Point(13, 340)
        Me.AngleSolveButton.Name = "AngleSolveButton"
        Me.AngleSolveButton.Size = New System.Drawing.Size(105, 23)
        Me.AngleSolveButton.TabIndex = 138
        Me.AngleSolveButton.Text = "Angle Solve"
        Me.AngleSolveButton.UseVisualStyleBackColor = True
        '
        'SetSectionOrderButton
        '
        Me.SetSectionOrderButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SetSectionOrderButton.Image = CType(resources.GetObject("SetSectionOrderButton.Image"), System.Drawing.Image)
        Me.SetSectionOrderButton.Location = New System.Drawing.Point(154, 188)
        Me.SetSectionOrderButton.Name = "SetSectionOrderButton"
        Me.SetSectionOrderButton.Size = New System.Drawing.Size(32, 32)
        Me.SetSectionOrderButton.TabIndex = 139
        Me.SetSectionOrderButton.UseVisualStyleBackColor = True
        '
        'SplitSectionButton
        '
        Me.SplitSectionButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SplitSectionButton.Location = New System.Drawing.Point(13, 161)
        Me.SplitSectionButton.Name = "SplitSectionButton"
        Me.SplitSectionButton.Size = New System.Drawing.Size(81, 23)
        Me.SplitSectionButton.TabIndex = 140
        Me.SplitSectionButton.Text = "Split Section"
        Me.SplitSectionButton.UseVisualStyleBackColor = True
        '
        'PercentLabel
        '
        Me.PercentLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PercentLabel.AutoSize = True
        Me.PercentLabel.Location = New System.Drawing.Point(100, 167)
        Me.PercentLabel.Name = "PercentLabel"
        Me.PercentLabel.Size = New System.Drawing.Size(44, 13)
        Me.PercentLabel.TabIndex = 142
        Me.PercentLabel.Text = "Percent"
        '
        'PercentTextbox
        '
        Me.PercentTextbox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PercentTextbox.Location = New System.Drawing.Point(148, 164)
        Me.PercentTextbox.Name = "PercentTextbox"
        Me.PercentTextbox.Size = New System.Drawing.Size(34, 20)
        Me.PercentTextbox.TabIndex = 141
        '
        'SetButton
        '
        Me.SetButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SetButton.Location = New System.Drawing.Point(100, 188)
        Me.SetButton.Name = "SetButton"
        Me.SetButton.Size = New System.Drawing.Size(48, 23)
        Me.SetButton.TabIndex = 143
        Me.SetButton.Text = "Set"
        Me.SetButton.UseVisualStyleBackColor = True
        '
        'DeleteButton
        '
        Me.DeleteButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DeleteButton.Location = New System.Drawing.Point(100, 214)
        Me.DeleteButton.Name = "DeleteButton"
        Me.DeleteButton.Size = New System.Drawing.Size(48, 23)
        Me.DeleteButton.TabIndex = 144
        Me.DeleteButton.Text = "Delete"
        Me.DeleteButton.UseVisualStyleBackColor = True
        '
        'FindPathsButton
        '
        Me.FindPathsButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FindPathsButton.Location = New System.Drawing.Point(285, 187)
        Me.FindPathsButton.Name = "FindPathsButton"
        Me.FindPathsButton.Size = New System.Drawing.Size(64, 35)
        Me.FindPathsButton.TabIndex = 145
        Me.FindPathsButton.Text = "Find Paths"
        Me.FindPathsButton.UseVisualStyleBackColor = True
        '
        'HelpVideoButton
        '
        Me.HelpVideoButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.HelpVideoButton.Image = CType(resources.GetObject("HelpVideoButton.Image"), System.Drawing.Image)
        Me.HelpVideoButton.Location = New System.Drawing.Point(385, 234)
        Me.HelpVideoButton.Name = "HelpVideoButton"
        Me.HelpVideoButton.Size = New System.Drawing.Size(32, 27)
        Me.HelpVideoButton.TabIndex = 146
        Me.HelpVideoButton.UseVisualStyleBackColor = True
        '
        'SectionOrderingControlNew
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.HelpVideoButton)
        Me.Controls.Add(Me.FindPathsButton)
        Me.Controls.Add(Me.DeleteButton)
        Me.Controls.Add(Me.SetButton)
        Me.Controls.Add(Me.PercentLabel)
        Me.Controls.Add(Me.PercentTextbox)
        Me.Controls.Add(Me.SplitSectionButton)
        Me.Controls.Add(Me.SetSectionOrderButton)
        Me.Controls.Add(Me.AngleSolveButton)
        Me.Controls.Add(Me.UnselectAllButton)
        Me.Controls.Add(Me.SelectAllButton)
        Me.Controls.Add(Me.UpdateButton)
        Me.Controls.Add(Me.RotateClockwiseButton)
        Me.Controls.Add(Me.RotateCounterClockwiseButton)
        Me.Controls.Add(Me.ResetAllButton)
        Me.Controls.Add(Me.SetStartEndDirectionButton)
        Me.Controls.Add(Me.SetFillDirectionButton)
        Me.Controls.Add(Me.UpButton)
        Me.Controls.Add(Me.DownButton)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.ResetStartEndDirectionButton)
        Me.Controls.Add(Me.ResetStartPathButton)
        Me.Controls.Add(Me.ResetFillDirectionButton)
        Me.Controls.Add(Me.LastSelectedItemLabel)
        Me.Controls.Add(Me.ShowOutlineCheckBox)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel)
        Me.Controls.Add(Me.PreviousGraphicStartPathCheckBox)
        Me.Controls.Add(Me.AngleLabel)
        Me.Controls.Add(Me.AngleTextBox)
        Me.Controls.Add(Me.SectionsDataGridView)
        Me.Name = "SectionOrderingControlNew"
        Me.Size = New System.Drawing.Size(434, 378)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel.ResumeLayout(False)
        Me.Panel.PerformLayout()
        CType(Me.SectionsDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LastSelectedItemLabel As System.Windows.Forms.Label
    Friend WithEvents ShowOutlineCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents AllRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents SelectedRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents Panel As System.Windows.Forms.Panel
    Friend WithEvents AutoRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents ManualRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents ThreeDModeCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents PreviousGraphicStartPathCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents AngleLabel As System.Windows.Forms.Label
    Friend WithEvents AngleTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SectionsDataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents ShownCheckBox As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents SectionID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AddCurve As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents DeletePath As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents ResetFillDirectionButton As System.Windows.Forms.Button
    Friend WithEvents ResetStartPathButton As System.Windows.Forms.Button
    Friend WithEvents ResetStartEndDirectionButton As System.Windows.Forms.Button
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents DownButton As System.Windows.Forms.Button
    Friend WithEvents UpButton As System.Windows.Forms.Button
    Friend WithEvents SetFillDirectionButton As System.Windows.Forms.Button
    Friend WithEvents SetStartEndDirectionButton As System.Windows.Forms.Button
    Friend WithEvents ResetAllButton As System.Windows.Forms.Button
    Friend WithEvents RotateCounterClockwiseButton As System.Windows.Forms.Button
    Friend WithEvents RotateClockwiseButton As System.Windows.Forms.Button
    Friend WithEvents UpdateButton As System.Windows.Forms.Button
    Friend WithEvents SelectAllButton As System.Windows.Forms.Button
    Friend WithEvents UnselectAllButton As System.Windows.Forms.Button
    Friend WithEvents AngleSolveButton As System.Windows.Forms.Button
    Friend WithEvents SetSectionOrderButton As System.Windows.Forms.Button
    Friend WithEvents SplitSectionButton As System.Windows.Forms.Button
    Friend WithEvents PercentLabel As System.Windows.Forms.Label
    Friend WithEvents PercentTextbox As System.Windows.Forms.TextBox
    Friend WithEvents SetButton As Button
    Friend WithEvents DeleteButton As Button
    Friend WithEvents FindPathsButton As Button
    Friend WithEvents HelpVideoButton As Button
End Class
