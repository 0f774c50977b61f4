<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class HoopSettings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.WidthLabel = New System.Windows.Forms.Label()
        Me.WidthTextBox = New System.Windows.Forms.TextBox()
        Me.HeightLabel = New System.Windows.Forms.Label()
        Me.HeightTextBox = New System.Windows.Forms.TextBox()
        Me.MajorDivisionLabel = New System.Windows.Forms.Label()
        Me.MajorDivisionTextBox = New System.Windows.Forms.TextBox()
        Me.MinorDivisionLabel = New System.Windows.Forms.Label()
        Me.MinorDivisionTextBox = New System.Windows.Forms.TextBox()
        Me.SnapDistanceLabel = New System.Windows.Forms.Label()
        Me.SnapDistanceTextBox = New System.Windows.Forms.TextBox()
        Me.UnitsLabel = New System.Windows.Forms.Label()
        Me.UnitsComboBox = New System.Windows.Forms.ComboBox()
        Me.HoopsLabel = New System.Windows.Forms.Label()
        Me.HoopsDataGridView = New System.Windows.Forms.DataGridView()
        Me.XStart = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.YStart = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.XWidth = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.YHeight = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AddHoopButton = New System.Windows.Forms.Button()
        Me.RemoveHoopButton = New System.Windows.Forms.Button()
        Me.ApplyButton = New System.Windows.Forms.Button()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.CloseButton = New System.Windows.Forms.Button()
        CType(Me.HoopsDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WidthLabel
        '
        Me.WidthLabel.AutoSize = True
        Me.WidthLabel.Location = New System.Drawing.Point(12, 18)
        Me.WidthLabel.Name = "WidthLabel"
        Me.WidthLabel.Size = New System.Drawing.Size(150, 13)
        Me.WidthLabel.TabIndex = 0
        Me.WidthLabel.Text = "Hoop width (0.1 mm)"
        '
        'WidthTextBox
        '
        Me.WidthTextBox.Location = New System.Drawing.Point(180, 15)
        Me.WidthTextBox.Name = "WidthTextBox"
        Me.WidthTextBox.Size = New System.Drawing.Size(80, 20)
        Me.WidthTextBox.TabIndex = 1
        '
        'HeightLabel
        '
        Me.HeightLabel.AutoSize = True
        Me.HeightLabel.Location = New System.Drawing.Point(12, 44)
        Me.HeightLabel.Name = "HeightLabel"
        Me.HeightLabel.Size = New System.Drawing.Size(150, 13)
        Me.HeightLabel.TabIndex = 2
        Me.HeightLabel.Text = "Hoop height (0.1 mm)"
        '
        'HeightTextBox
        '
        Me.HeightTextBox.Location = New System.Drawing.Point(180, 41)
        Me.HeightTextBox.Name = "HeightTextBox"
        Me.HeightTextBox.Size = New System.Drawing.Size(80, 20)
        Me.HeightTextBox.TabIndex = 3
        '
        'MajorDivisionLabel
        '
        Me.MajorDivisionLabel.AutoSize = True
        Me.MajorDivisionLabel.Location = New System.Drawing.Point(12, 70)
        Me.MajorDivisionLabel.Name = "MajorDivisionLabel"
        Me.MajorDivisionLabel.Size = New System.Drawing.Size(150, 13)
        Me.MajorDivisionLabel.TabIndex = 4
        Me.MajorDivisionLabel.Text = "Major grid division (0.1 mm)"
        '
        'MajorDivisionTextBox
        '
        Me.MajorDivisionTextBox.Location = New System.Drawing.Point(180, 67)
        Me.MajorDivisionTextBox.Name = "MajorDivisionTextBox"
        Me.MajorDivisionTextBox.Size = New System.Drawing.Size(80, 20)
        Me.MajorDivisionTextBox.TabIndex = 5
        '
        'MinorDivisionLabel
        '
        Me.MinorDivisionLabel.AutoSize = True
        Me.MinorDivisionLabel.Location = New System.Drawing.Point(12, 96)
        Me.MinorDivisionLabel.Name = "MinorDivisionLabel"
        Me.MinorDivisionLabel.Size = New System.Drawing.Size(150, 13)
        Me.MinorDivisionLabel.TabIndex = 6
        Me.MinorDivisionLabel.Text = "Minor grid division (0.1 mm)"
        '
        'MinorDivisionTextBox
        '
        Me.MinorDivisionTextBox.Location = New System.Drawing.Point(180, 93)
        Me.MinorDivisionTextBox.Name = "MinorDivisionTextBox"
        Me.MinorDivisionTextBox.Size = New System.Drawing.Size(80, 20)
        Me.MinorDivisionTextBox.TabIndex = 7
        '
        'SnapDistanceLabel
        '
        Me.SnapDistanceLabel.AutoSize = True
        Me.SnapDistanceLabel.Location = New System.Drawing.Point(12, 122)
        Me.SnapDistanceLabel.Name = "SnapDistanceLabel"
        Me.SnapDistanceLabel.Size = New System.Drawing.Size(150, 13)
        Me.SnapDistanceLabel.TabIndex = 8
        Me.SnapDistanceLabel.Text = "Snap distance (0.1 mm)"
        '
        'SnapDistanceTextBox
        '
        Me.SnapDistanceTextBox.Location = New System.Drawing.Point(180, 119)
        Me.SnapDistanceTextBox.Name = "SnapDistanceTextBox"
        Me.SnapDistanceTextBox.Size = New System.Drawing.Size(80, 20)
        Me.SnapDistanceTextBox.TabIndex = 9
        '
        'UnitsLabel
        '
        Me.UnitsLabel.AutoSize = True
        Me.UnitsLabel.Location = New System.Drawing.Point(12, 148)
        Me.UnitsLabel.Name = "UnitsLabel"
        Me.UnitsLabel.Size = New System.Drawing.Size(31, 13)
        Me.UnitsLabel.TabIndex = 10
        Me.UnitsLabel.Text = "Units"
        '
        'UnitsComboBox
        '
        Me.UnitsComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.UnitsComboBox.Items.AddRange(New Object() {"Millimeters", "Centimeters", "Inches"})
        Me.UnitsComboBox.Location = New System.Drawing.Point(180, 145)
        Me.UnitsComboBox.Name = "UnitsComboBox"
        Me.UnitsComboBox.Size = New System.Drawing.Size(100, 21)
        Me.UnitsComboBox.TabIndex = 11
        '
        'HoopsLabel
        '
        Me.HoopsLabel.AutoSize = True
        Me.HoopsLabel.Location = New System.Drawing.Point(12, 177)
        Me.HoopsLabel.Name = "HoopsLabel"
        Me.HoopsLabel.Size = New System.Drawing.Size(160, 13)
        Me.HoopsLabel.TabIndex = 12
        Me.HoopsLabel.Text = "Extra hoops (0.1 mm)"
        '
        'HoopsDataGridView
        '
        Me.HoopsDataGridView.AllowUserToAddRows = False
        Me.HoopsDataGridView.AllowUserToDeleteRows = False
        Me.HoopsDataGridView.AllowUserToResizeRows = False
        Me.HoopsDataGridView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HoopsDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.HoopsDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.XStart, Me.YStart, Me.XWidth, Me.YHeight})
        Me.HoopsDataGridView.Location = New System.Drawing.Point(12, 195)
        Me.HoopsDataGridView.Name = "HoopsDataGridView"
        Me.HoopsDataGridView.RowHeadersWidth = 20
        Me.HoopsDataGridView.Size = New System.Drawing.Size(320, 120)
        Me.HoopsDataGridView.TabIndex = 13
        '
        'XStart
        '
        Me.XStart.HeaderText = "X Start"
        Me.XStart.Name = "XStart"
        Me.XStart.Width = 70
        '
        'YStart
        '
        Me.YStart.HeaderText = "Y Start"
        Me.YStart.Name = "YStart"
        Me.YStart.Width = 70
        '
        'XWidth
        '
        Me.XWidth.HeaderText = "Width"
        Me.XWidth.Name = "XWidth"
        Me.XWidth.Width = 70
        '
        'YHeight
        '
        Me.YHeight.HeaderText = "Height"
        Me.YHeight.Name = "YHeight"
        Me.YHeight.Width = 70
        '
        'AddHoopButton
        '
        Me.AddHoopButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AddHoopButton.Location = New System.Drawing.Point(12, 323)
        Me.AddHoopButton.Name = "AddHoopButton"
        Me.AddHoopButton.Size = New System.Drawing.Size(90, 23)
        Me.AddHoopButton.TabIndex = 14
        Me.AddHoopButton.Text = "Add Hoop"
        '
        'RemoveHoopButton
        '
        Me.RemoveHoopButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RemoveHoopButton.Location = New System.Drawing.Point(108, 323)
        Me.RemoveHoopButton.Name = "RemoveHoopButton"
        Me.RemoveHoopButton.Size = New System.Drawing.Size(90, 23)
        Me.RemoveHoopButton.TabIndex = 15
        Me.RemoveHoopButton.Text = "Remove Hoop"
        '
        'ApplyButton
        '
        Me.ApplyButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ApplyButton.Location = New System.Drawing.Point(108, 357)
        Me.ApplyButton.Name = "ApplyButton"
        Me.ApplyButton.Size = New System.Drawing.Size(71, 23)
        Me.ApplyButton.TabIndex = 16
        Me.ApplyButton.Text = "Apply"
        '
        'OKButton
        '
        Me.OKButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKButton.Location = New System.Drawing.Point(185, 357)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(71, 23)
        Me.OKButton.TabIndex = 17
        Me.OKButton.Text = "OK"
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.Location = New System.Drawing.Point(262, 357)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(71, 23)
        Me.CloseButton.TabIndex = 18
        Me.CloseButton.Text = "Cancel"
        '
        'HoopSettings
        '
        Me.AcceptButton = Me.OKButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(345, 392)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.ApplyButton)
        Me.Controls.Add(Me.RemoveHoopButton)
        Me.Controls.Add(Me.AddHoopButton)
        Me.Controls.Add(Me.HoopsDataGridView)
        Me.Controls.Add(Me.HoopsLabel)
        Me.Controls.Add(Me.UnitsComboBox)
        Me.Controls.Add(Me.UnitsLabel)
        Me.Controls.Add(Me.SnapDistanceTextBox)
        Me.Controls.Add(Me.SnapDistanceLabel)
        Me.Controls.Add(Me.MinorDivisionTextBox)
        Me.Controls.Add(Me.MinorDivisionLabel)
        Me.Controls.Add(Me.MajorDivisionTextBox)
        Me.Controls.Add(Me.MajorDivisionLabel)
        Me.Controls.Add(Me.HeightTextBox)
        Me.Controls.Add(Me.HeightLabel)
        Me.Controls.Add(Me.WidthTextBox)
        Me.Controls.Add(Me.WidthLabel)
        Me.MinimizeBox = False
        Me.Name = "HoopSettings"
        Me.ShowInTaskbar = False
        Me.Text = "Hoop Settings"
        CType(Me.HoopsDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents WidthLabel As Label
    Friend WithEvents WidthTextBox As TextBox
    Friend WithEvents HeightLabel As Label
    Friend WithEvents HeightTextBox As TextBox
    Friend WithEvents MajorDivisionLabel As Label
    Friend WithEvents MajorDivisionTextBox As TextBox
    Friend WithEvents MinorDivisionLabel As Label
    Friend WithEvents MinorDivisionTextBox As TextBox
    Friend WithEvents SnapDistanceLabel As Label
    Friend WithEvents SnapDistanceTextBox As TextBox
    Friend WithEvents UnitsLabel As Label
    Friend WithEvents UnitsComboBox As ComboBox
    Friend WithEvents HoopsLabel As Label
    Friend WithEvents HoopsDataGridView As DataGridView
    Friend WithEvents XStart As DataGridViewTextBoxColumn
    Friend WithEvents YStart As DataGridViewTextBoxColumn
    Friend WithEvents XWidth As DataGridViewTextBoxColumn
    Friend WithEvents YHeight As DataGridViewTextBoxColumn
    Friend WithEvents AddHoopButton As Button
    Friend WithEvents RemoveHoopButton As Button
    Friend WithEvents ApplyButton As Button
    Friend WithEvents OKButton As Button
    Friend WithEvents CloseButton As Button
End Class
