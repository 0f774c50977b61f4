<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MotifControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MotifControl))
        Me.EditButton = New System.Windows.Forms.Button()
        Me.HelpVideoButton = New System.Windows.Forms.Button()
        Me.UpdateButton = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.AllRadioButton = New System.Windows.Forms.RadioButton()
        Me.SelectedRadioButton = New System.Windows.Forms.RadioButton()
        Me.ThreeDModeCheckBox = New System.Windows.Forms.CheckBox()
        Me.MultipleMotifRadioButton = New System.Windows.Forms.RadioButton()
        Me.SingleMotifRadioButton = New System.Windows.Forms.RadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.RebuildListButton = New System.Windows.Forms.Button()
        Me.FileNameTextBox = New System.Windows.Forms.TextBox()
        Me.BrowseButton = New System.Windows.Forms.Button()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.SingleMotifGroupBox = New System.Windows.Forms.GroupBox()
        Me.FlipStitchPatternCheckBox = New System.Windows.Forms.CheckBox()
        Me.DrawConnectionPathsCheckBox = New System.Windows.Forms.CheckBox()
        Me.AlternateColumnsCheckBox = New System.Windows.Forms.CheckBox()
        Me.AngleTextBox = New System.Windows.Forms.TextBox()
        Me.GapTextBox = New System.Windows.Forms.TextBox()
        Me.AngleLabel = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.MotifOffsetY = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SetOffsetButton = New System.Windows.Forms.Button()
        Me.MultipleMotifsGroupBox = New System.Windows.Forms.GroupBox()
        Me.NudgeUpButton = New System.Windows.Forms.Button()
        Me.NudgeDownButton = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.SpacingIncrementTextBox = New System.Windows.Forms.TextBox()
        Me.NudgeLeftButton = New System.Windows.Forms.Button()
        Me.NudgeRightButton = New System.Windows.Forms.Button()
        Me.DownButton = New System.Windows.Forms.Button()
        Me.UpButton = New System.Windows.Forms.Button()
        Me.DeleteButton = New System.Windows.Forms.Button()
        Me.AddMotifButton = New System.Windows.Forms.Button()
        Me.MultiMotifsDataGrid = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SpacingX = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.StitchPatternImage = New System.Windows.Forms.DataGridViewImageColumn()
        Me.YOffset = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MotifOffsetYDataGrid = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FlipStitchPattern = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.AutoScaleXDataGrid = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.PatternNumberDataGrid = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PatternOffsetDataGrid = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PatternScaleXStartDataGrid = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PatternScaleXEndDataGrid = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PatternScaleYStartDataGrid = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PatternScaleYEndDataGrid = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MyStitchPatternControl = New RalnoFen.StitchPatternControl()
        Me.Panel2.SuspendLayout()
        Me.SingleMotifGroupBox.SuspendLayout()
        Me.MultipleMotifsGroupBox.SuspendLayout()
        CType(Me.MultiMotifsDataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'EditButton
        '
        Me.EditButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EditButton.Location = New System.Drawing.Point(297, 149)
        Me.EditButton.Name = "EditButton"
        Me.EditButton.Size = New System.Drawing.Size(43, 25)
        Me.EditButton.TabIndex = 101
        Me.EditButton.Text = "Edit"
        Me.EditButton.UseVisualStyleBackColor = True
        '
        'HelpVideoButton
        '
        Me.HelpVideoButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.HelpVideoButton.Image = CType(resources.GetObject("HelpVideoButton.Image"), System.Drawing.Image)
        Me.HelpVideoButton.Location = New System.Drawing.Point(305, 118)
        Me.HelpVideoButton.Name = "HelpVideoButton"
        Me.HelpVideoButton.Size = New System.Drawing.Size(34, 25)
        Me.HelpVideoButton.TabIndex = 100
        Me.HelpVideoButton.UseVisualStyleBackColor = True
        '
        'UpdateButton
        '
        Me.UpdateButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UpdateButton.Location = New System.Drawing.Point(399, 149)
        Me.UpdateButton.Name = "UpdateButton"
        Me.UpdateButton.Size = New System.Drawing.Size(55, 25)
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
        Me.Panel2.Location = New System.Drawing.Point(105, 117)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(194, 26)
        Me.Panel2.TabIndex = 92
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
        'MultipleMotifRadioButton
        '
        Me.MultipleMotifRadioButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.MultipleMotifRadioButton.AutoSize = True
        Me.MultipleMotifRadioButton.Location = New System.Drawing.Point(112, 179)
        Me.MultipleMotifRadioButton.Name = "MultipleMotifRadioButton"
        Me.MultipleMotifRadioButton.Size = New System.Drawing.Size(87, 17)
        Me.MultipleMotifRadioButton.TabIndex = 90
        Me.MultipleMotifRadioButton.Text = "Multiple Motif"
        Me.MultipleMotifRadioButton.UseVisualStyleBackColor = True
        '
        'SingleMotifRadioButton
        '
        Me.SingleMotifRadioButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SingleMotifRadioButton.AutoSize = True
        Me.SingleMotifRadioButton.Checked = True
        Me.SingleMotifRadioButton.Location = New System.Drawing.Point(16, 179)
        Me.SingleMotifRadioButton.Name = "SingleMotifRadioButton"
        Me.SingleMotifRadioButton.Size = New System.Drawing.Size(80, 17)
        Me.SingleMotifRadioButton.TabIndex = 89
        Me.SingleMotifRadioButton.TabStop = True
        Me.SingleMotifRadioButton.Text = "Single Motif"
        Me.SingleMotifRadioButton.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(11, 155)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(54, 13)
        Me.Label3.TabIndex = 86
        Me.Label3.Text = "File Name"
        '
        'RebuildListButton
        '
        Me.RebuildListButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RebuildListButton.Location = New System.Drawing.Point(12, 118)
        Me.RebuildListButton.Name = "RebuildListButton"
        Me.RebuildListButton.Size = New System.Drawing.Size(84, 25)
        Me.RebuildListButton.TabIndex = 85
        Me.RebuildListButton.Text = "Rebuild List"
        Me.RebuildListButton.UseVisualStyleBackColor = True
        '
        'FileNameTextBox
        '
        Me.FileNameTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FileNameTextBox.Location = New System.Drawing.Point(71, 152)
        Me.FileNameTextBox.Name = "FileNameTextBox"
        Me.FileNameTextBox.Size = New System.Drawing.Size(220, 20)
        Me.FileNameTextBox.TabIndex = 84
        '
        'BrowseButton
        '
        Me.BrowseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BrowseButton.Location = New System.Drawing.Point(345, 149)
        Me.BrowseButton.Name = "BrowseButton"
        Me.BrowseButton.Size = New System.Drawing.Size(50, 25)
        Me.BrowseButton.TabIndex = 83
        Me.BrowseButton.Text = "Browse"
        Me.BrowseButton.UseVisualStyleBackColor = True
        '
        'OKButton
        '
        Me.OKButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKButton.Location = New System.Drawing.Point(399, 181)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(55, 25)
        Me.OKButton.TabIndex = 81
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'SingleMotifGroupBox
        '
        Me.SingleMotifGroupBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SingleMotifGroupBox.Controls.Add(Me.FlipStitchPatternCheckBox)
        Me.SingleMotifGroupBox.Controls.Add(Me.DrawConnectionPathsCheckBox)
        Me.SingleMotifGroupBox.Controls.Add(Me.AlternateColumnsCheckBox)
        Me.SingleMotifGroupBox.Controls.Add(Me.AngleTextBox)
        Me.SingleMotifGroupBox.Controls.Add(Me.GapTextBox)
        Me.SingleMotifGroupBox.Controls.Add(Me.AngleLabel)
        Me.SingleMotifGroupBox.Controls.Add(Me.Label1)
        Me.SingleMotifGroupBox.Controls.Add(Me.MotifOffsetY)
        Me.SingleMotifGroupBox.Controls.Add(Me.Label2)
        Me.SingleMotifGroupBox.Controls.Add(Me.SetOffsetButton)
        Me.SingleMotifGroupBox.Location = New System.Drawing.Point(9, 209)
        Me.SingleMotifGroupBox.Name = "SingleMotifGroupBox"
        Me.SingleMotifGroupBox.Size = New System.Drawing.Size(446, 188)
        Me.SingleMotifGroupBox.TabIndex = 87
        Me.SingleMotifGroupBox.TabStop = False
        Me.SingleMotifGroupBox.Text = "Single"
        Me.SingleMotifGroupBox.Visible = False
        '
        'FlipStitchPatternCheckBox
        '
        Me.FlipStitchPatternCheckBox.AutoSize = True
        Me.FlipStitchPatternCheckBox.Location = New System.Drawing.Point(34, 158)
        Me.FlipStitchPatternCheckBox.Name = "FlipStitchPatternCheckBox"
        Me.FlipStitchPatternCheckBox.Size = New System.Drawing.Size(109, 17)
        Me.FlipStitchPatternCheckBox.TabIndex = 73
        Me.FlipStitchPatternCheckBox.Text = "Flip Stitch Pattern"
        Me.FlipStitchPatternCheckBox.UseVisualStyleBackColor = True
        '
        'DrawConnectionPathsCheckBox
        '
        Me.DrawConnectionPathsCheckBox.AutoSize = True
        Me.DrawConnectionPathsCheckBox.Location = New System.Drawing.Point(34, 135)
        Me.DrawConnectionPathsCheckBox.Name = "DrawConnectionPathsCheckBox"
        Me.DrawConnectionPathsCheckBox.Size = New System.Drawing.Size(138, 17)
        Me.DrawConnectionPathsCheckBox.TabIndex = 72
        Me.DrawConnectionPathsCheckBox.Text = "Draw Connection Paths"
        Me.DrawConnectionPathsCheckBox.UseVisualStyleBackColor = True
        '
        'AlternateColumnsCheckBox
        '
        Me.AlternateColumnsCheckBox.AutoSize = True
        Me.AlternateColumnsCheckBox.Location = New System.Drawing.Point(34, 110)
        Me.AlternateColumnsCheckBox.Name = "AlternateColumnsCheckBox"
        Me.AlternateColumnsCheckBox.Size = New System.Drawing.Size(111, 17)
        Me.AlternateColumnsCheckBox.TabIndex = 71
        Me.AlternateColumnsCheckBox.Text = "Alternate Columns"
        Me.AlternateColumnsCheckBox.UseVisualStyleBackColor = True
        '
        'AngleTextBox
        '
        Me.AngleTextBox.Location = New System.Drawing.Point(90, 22)
        Me.AngleTextBox.Name = "AngleTextBox"
        Me.AngleTextBox.Size = New System.Drawing.Size(70, 20)
        Me.AngleTextBox.TabIndex = 54
        '
        'GapTextBox
        '
        Me.GapTextBox.Location = New System.Drawing.Point(90, 48)
        Me.GapTextBox.Name = "GapTextBox"
        Me.GapTextBox.Size = New System.Drawing.Size(70, 20)
        Me.GapTextBox.TabIndex = 52
        '
        'AngleLabel
        '
        Me.AngleLabel.AutoSize = True
        Me.AngleLabel.Location = New System.Drawing.Point(16, 51)
        Me.AngleLabel.Name = "AngleLabel"
        Me.AngleLabel.Size = New System.Drawing.Size(49, 13)
        Me.AngleLabel.TabIndex = 53
        Me.AngleLabel.Text = "GapAfter"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 13)
        Me.Label1.TabIndex = 55
        Me.Label1.Text = "Angle"
        '
        'MotifOffsetY
        '
        Me.MotifOffsetY.Location = New System.Drawing.Point(90, 74)
        Me.MotifOffsetY.Name = "MotifOffsetY"
        Me.MotifOffsetY.Size = New System.Drawing.Size(70, 20)
        Me.MotifOffsetY.TabIndex = 56
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 77)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 13)
        Me.Label2.TabIndex = 57
        Me.Label2.Text = "MotifOffsetY"
        '
        'SetOffsetButton
        '
        Me.SetOffsetButton.Location = New System.Drawing.Point(176, 73)
        Me.SetOffsetButton.Name = "SetOffsetButton"
        Me.SetOffsetButton.Size = New System.Drawing.Size(91, 25)
        Me.SetOffsetButton.TabIndex = 58
        Me.SetOffsetButton.Text = "Set Offset"
        Me.SetOffsetButton.UseVisualStyleBackColor = True
        '
        'MultipleMotifsGroupBox
        '
        Me.MultipleMotifsGroupBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MultipleMotifsGroupBox.Controls.Add(Me.NudgeUpButton)
        Me.MultipleMotifsGroupBox.Controls.Add(Me.NudgeDownButton)
        Me.MultipleMotifsGroupBox.Controls.Add(Me.Label4)
        Me.MultipleMotifsGroupBox.Controls.Add(Me.SpacingIncrementTextBox)
        Me.MultipleMotifsGroupBox.Controls.Add(Me.NudgeLeftButton)
        Me.MultipleMotifsGroupBox.Controls.Add(Me.NudgeRightButton)
        Me.MultipleMotifsGroupBox.Controls.Add(Me.DownButton)
        Me.MultipleMotifsGroupBox.Controls.Add(Me.UpButton)
        Me.MultipleMotifsGroupBox.Controls.Add(Me.DeleteButton)
        Me.MultipleMotifsGroupBox.Controls.Add(Me.AddMotifButton)
        Me.MultipleMotifsGroupBox.Controls.Add(Me.MultiMotifsDataGrid)
        Me.MultipleMotifsGroupBox.Location = New System.Drawing.Point(9, 207)
        Me.MultipleMotifsGroupBox.Name = "MultipleMotifsGroupBox"
        Me.MultipleMotifsGroupBox.Size = New System.Drawing.Size(446, 190)
        Me.MultipleMotifsGroupBox.TabIndex = 88
        Me.MultipleMotifsGroupBox.TabStop = False
        Me.MultipleMotifsGroupBox.Text = "Multiple"
        Me.MultipleMotifsGroupBox.Visible = False
        '
        'NudgeUpButton
        '
        Me.NudgeUpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NudgeUpButton.BackgroundImage = CType(resources.GetObject("NudgeUpButton.BackgroundImage"), System.Drawing.Image)
        Me.NudgeUpButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.NudgeUpButton.Location = New System.Drawing.Point(311, 159)
        Me.NudgeUpButton.Name = "NudgeUpButton"
        Me.NudgeUpButton.Size = New System.Drawing.Size(25, 25)
        Me.NudgeUpButton.TabIndex = 78
        Me.NudgeUpButton.UseVisualStyleBackColor = True
        '
        'NudgeDownButton
        '
        Me.NudgeDownButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NudgeDownButton.BackgroundImage = CType(resources.GetObject("NudgeDownButton.BackgroundImage"), System.Drawing.Image)
        Me.NudgeDownButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.NudgeDownButton.Location = New System.Drawing.Point(283, 159)
        Me.NudgeDownButton.Name = "NudgeDownButton"
        Me.NudgeDownButton.Size = New System.Drawing.Size(25, 25)
        Me.NudgeDownButton.TabIndex = 77
        Me.NudgeDownButton.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(339, 166)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(54, 13)
        Me.Label4.TabIndex = 76
        Me.Label4.Text = "Increment"
        '
        'SpacingIncrementTextBox
        '
        Me.SpacingIncrementTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SpacingIncrementTextBox.Location = New System.Drawing.Point(400, 164)
        Me.SpacingIncrementTextBox.Name = "SpacingIncrementTextBox"
        Me.SpacingIncrementTextBox.Size = New System.Drawing.Size(37, 20)
        Me.SpacingIncrementTextBox.TabIndex = 75
        '
        'NudgeLeftButton
        '
        Me.NudgeLeftButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NudgeLeftButton.BackgroundImage = CType(resources.GetObject("NudgeLeftButton.BackgroundImage"), System.Drawing.Image)
        Me.NudgeLeftButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.NudgeLeftButton.Location = New System.Drawing.Point(219, 159)
        Me.NudgeLeftButton.Name = "NudgeLeftButton"
        Me.NudgeLeftButton.Size = New System.Drawing.Size(25, 25)
        Me.NudgeLeftButton.TabIndex = 74
        Me.NudgeLeftButton.UseVisualStyleBackColor = True
        '
        'NudgeRightButton
        '
        Me.NudgeRightButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NudgeRightButton.BackgroundImage = CType(resources.GetObject("NudgeRightButton.BackgroundImage"), System.Drawing.Image)
        Me.NudgeRightButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.NudgeRightButton.Location = New System.Drawing.Point(248, 159)
        Me.NudgeRightButton.Name = "NudgeRightButton"
        Me.NudgeRightButton.Size = New System.Drawing.Size(25, 25)
        Me.NudgeRightButton.TabIndex = 73
        Me.NudgeRightButton.UseVisualStyleBackColor = True
        '
        'DownButton
        '
        Me.DownButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DownButton.BackgroundImage = CType(resources.GetObject("DownButton.BackgroundImage"), System.Drawing.Image)
        Me.DownButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.DownButton.Location = New System.Drawing.Point(147, 159)
        Me.DownButton.Name = "DownButton"
        Me.DownButton.Size = New System.Drawing.Size(28, 25)
        Me.DownButton.TabIndex = 72
        Me.DownButton.UseVisualStyleBackColor = True
        '
        'UpButton
        '
        Me.UpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UpButton.BackgroundImage = CType(resources.GetObject("UpButton.BackgroundImage"), System.Drawing.Image)
        Me.UpButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.UpButton.Location = New System.Drawing.Point(181, 159)
        Me.UpButton.Name = "UpButton"
        Me.UpButton.Size = New System.Drawing.Size(28, 25)
        Me.UpButton.TabIndex = 71
        Me.UpButton.UseVisualStyleBackColor = True
        '
        'DeleteButton
        '
        Me.DeleteButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DeleteButton.Location = New System.Drawing.Point(78, 159)
        Me.DeleteButton.Name = "DeleteButton"
        Me.DeleteButton.Size = New System.Drawing.Size(61, 25)
        Me.DeleteButton.TabIndex = 66
        Me.DeleteButton.Text = "Delete"
        Me.DeleteButton.UseVisualStyleBackColor = True
        '
        'AddMotifButton
        '
        Me.AddMotifButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AddMotifButton.Location = New System.Drawing.Point(13, 159)
        Me.AddMotifButton.Name = "AddMotifButton"
        Me.AddMotifButton.Size = New System.Drawing.Size(61, 25)
        Me.AddMotifButton.TabIndex = 65
        Me.AddMotifButton.Text = "Add"
        Me.AddMotifButton.UseVisualStyleBackColor = True
        '
        'MultiMotifsDataGrid
        '
        Me.MultiMotifsDataGrid.AllowDrop = True
        Me.MultiMotifsDataGrid.AllowUserToAddRows = False
        Me.MultiMotifsDataGrid.AllowUserToDeleteRows = False
        Me.MultiMotifsDataGrid.AllowUserToResizeColumns = False
        Me.MultiMotifsDataGrid.AllowUserToResizeRows = False
        Me.MultiMotifsDataGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MultiMotifsDataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.MultiMotifsDataGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.SpacingX, Me.StitchPatternImage, Me.YOffset, Me.MotifOffsetYDataGrid, Me.FlipStitchPattern, Me.AutoScaleXDataGrid, Me.PatternNumberDataGrid, Me.PatternOffsetDataGrid, Me.PatternScaleXStartDataGrid, Me.PatternScaleXEndDataGrid, Me.PatternScaleYStartDataGrid, Me.PatternScaleYEndDataGrid})
        Me.MultiMotifsDataGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.MultiMotifsDataGrid.Location = New System.Drawing.Point(13, 21)
        Me.MultiMotifsDataGrid.MultiSelect = False
        Me.MultiMotifsDataGrid.Name = "MultiMotifsDataGrid"
        Me.MultiMotifsDataGrid.RowHeadersWidth = 4
        Me.MultiMotifsDataGrid.Size = New System.Drawing.Size(419, 135)
        Me.MultiMotifsDataGrid.TabIndex = 64
        '
        'Column1
        '
        Me.Column1.HeaderText = "ID"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column1.Width = 40
        '
        'SpacingX
        '
        Me.SpacingX.HeaderText = "Filename"
        Me.SpacingX.Name = "SpacingX"
        Me.SpacingX.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.SpacingX.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.SpacingX.Width = 60
        '
        'StitchPatternImage
        '
        Me.StitchPatternImage.HeaderText = "Image"
        Me.StitchPatternImage.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Zoom
        Me.StitchPatternImage.Name = "StitchPatternImage"
        '
        'YOffset
        '
        Me.YOffset.HeaderText = "GapAfter"
        Me.YOffset.Name = "YOffset"
        Me.YOffset.Width = 60
        '
        'MotifOffsetYDataGrid
        '
        Me.MotifOffsetYDataGrid.HeaderText = "MotifOffsetY"
        Me.MotifOffsetYDataGrid.Name = "MotifOffsetYDataGrid"
        Me.MotifOffsetYDataGrid.Width = 60
        '
        'FlipStitchPattern
        '
        Me.FlipStitchPattern.HeaderText = "FlipStitchPattern"
        Me.FlipStitchPattern.Name = "FlipStitchPattern"
        '
        'AutoScaleXDataGrid
        '
        Me.AutoScaleXDataGrid.HeaderText = "AutoScaleX"
        Me.AutoScaleXDataGrid.Name = "AutoScaleXDataGrid"
        Me.AutoScaleXDataGrid.Width = 70
        '
        'PatternNumberDataGrid
        '
        Me.PatternNumberDataGrid.HeaderText = "PatternNumber"
        Me.PatternNumberDataGrid.Name = "PatternNumberDataGrid"
        '
        'PatternOffsetDataGrid
        '
        Me.PatternOffsetDataGrid.HeaderText = "PatternOffset"
        Me.PatternOffsetDataGrid.Name = "PatternOffsetDataGrid"
        Me.PatternOffsetDataGrid.Width = 80
        '
        'PatternScaleXStartDataGrid
        '
        Me.PatternScaleXStartDataGrid.HeaderText = "PatternScaleXStart"
        Me.PatternScaleXStartDataGrid.Name = "PatternScaleXStartDataGrid"
        '
        'PatternScaleXEndDataGrid
        '
        Me.PatternScaleXEndDataGrid.HeaderText = "PatternScaleXEnd"
        Me.PatternScaleXEndDataGrid.Name = "PatternScaleXEndDataGrid"
        '
        'PatternScaleYStartDataGrid
        '
        Me.PatternScaleYStartDataGrid.HeaderText = "PatternScaleYStart"
        Me.PatternScaleYStartDataGrid.Name = "PatternScaleYStartDataGrid"
        '
        'PatternScaleYEndDataGrid
        '
        Me.PatternScaleYEndDataGrid.HeaderText = "PatternScaleYEnd"
        Me.PatternScaleYEndDataGrid.Name = "PatternScaleYEndDataGrid"
        '
        'MyStitchPatternControl
        '
        Me.MyStitchPatternControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MyStitchPatternControl.BackColor = System.Drawing.SystemColors.Control
        Me.MyStitchPatternControl.Location = New System.Drawing.Point(12, 14)
        Me.MyStitchPatternControl.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.MyStitchPatternControl.Name = "MyStitchPatternControl"
        Me.MyStitchPatternControl.Size = New System.Drawing.Size(443, 92)
        Me.MyStitchPatternControl.TabIndex = 82
        '
        'MotifControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.EditButton)
        Me.Controls.Add(Me.UpdateButton)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.HelpVideoButton)
        Me.Controls.Add(Me.MultipleMotifRadioButton)
        Me.Controls.Add(Me.SingleMotifRadioButton)
        Me.Controls.Add(Me.RebuildListButton)
        Me.Controls.Add(Me.MyStitchPatternControl)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.BrowseButton)
        Me.Controls.Add(Me.FileNameTextBox)
        Me.Controls.Add(Me.MultipleMotifsGroupBox)
        Me.Controls.Add(Me.SingleMotifGroupBox)
        Me.Name = "MotifControl"
        Me.Size = New System.Drawing.Size(466, 404)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.SingleMotifGroupBox.ResumeLayout(False)
        Me.SingleMotifGroupBox.PerformLayout()
        Me.MultipleMotifsGroupBox.ResumeLayout(False)
        Me.MultipleMotifsGroupBox.PerformLayout()
        CType(Me.MultiMotifsDataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents EditButton As System.Windows.Forms.Button
    Friend WithEvents HelpVideoButton As System.Windows.Forms.Button
    Friend WithEvents UpdateButton As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents AllRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents SelectedRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents ThreeDModeCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents MultipleMotifRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents SingleMotifRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents RebuildListButton As System.Windows.Forms.Button
    Friend WithEvents FileNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents BrowseButton As System.Windows.Forms.Button
    Friend WithEvents MyStitchPatternControl As StitchPatternControl
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents SingleMotifGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents FlipStitchPatternCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents DrawConnectionPathsCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents AlternateColumnsCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents AngleTextBox As System.Windows.Forms.TextBox
    Friend WithEvents GapTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AngleLabel As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents MotifOffsetY As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents SetOffsetButton As System.Windows.Forms.Button
    Friend WithEvents MultipleMotifsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents NudgeUpButton As System.Windows.Forms.Button
    Friend WithEvents NudgeDownButton As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents SpacingIncrementTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NudgeLeftButton As System.Windows.Forms.Button
    Friend WithEvents NudgeRightButton As System.Windows.Forms.Button
    Friend WithEvents DownButton As System.Windows.Forms.Button
    Friend WithEvents UpButton As System.Windows.Forms.Button
    Friend WithEvents DeleteButton As System.Windows.Forms.Button
    Friend WithEvents AddMotifButton As System.Windows.Forms.Button
    Friend WithEvents MultiMotifsDataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SpacingX As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents StitchPatternImage As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents YOffset As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MotifOffsetYDataGrid As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FlipStitchPattern As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents AutoScaleXDataGrid As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents PatternNumberDataGrid As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PatternOffsetDataGrid As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PatternScaleXStartDataGrid As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PatternScaleXEndDataGrid As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PatternScaleYStartDataGrid As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PatternScaleYEndDataGrid As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
