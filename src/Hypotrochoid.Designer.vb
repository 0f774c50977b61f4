<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Hypotrochoid
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Hypotrochoid))
        Me.dataGridViewParms = New System.Windows.Forms.DataGridView()
        Me.ColumnRadius = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnSpeed = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnPhase = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.textBoxSteps = New System.Windows.Forms.TextBox()
        Me.label2 = New System.Windows.Forms.Label()
        Me.textBoxScale = New System.Windows.Forms.TextBox()
        Me.label1 = New System.Windows.Forms.Label()
        Me.DefaultButton = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.M_Label = New System.Windows.Forms.Label()
        Me.N_Label = New System.Windows.Forms.Label()
        Me.R_Label = New System.Windows.Forms.Label()
        Me.M_TrackBar = New System.Windows.Forms.TrackBar()
        Me.R_TrackBar = New System.Windows.Forms.TrackBar()
        Me.D_TrackBar = New System.Windows.Forms.TrackBar()
        Me.P_Label = New System.Windows.Forms.Label()
        Me.D_Label = New System.Windows.Forms.Label()
        Me.N_TrackBar = New System.Windows.Forms.TrackBar()
        Me.P_TrackBar = New System.Windows.Forms.TrackBar()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.H_Rose_TrackBar = New System.Windows.Forms.TrackBar()
        Me.H_Rose_Label = New System.Windows.Forms.Label()
        Me.B_Rose_Label = New System.Windows.Forms.Label()
        Me.A_Rose_Label = New System.Windows.Forms.Label()
        Me.B_Rose_TrackBar = New System.Windows.Forms.TrackBar()
        Me.A_Rose_TrackBar = New System.Windows.Forms.TrackBar()
        Me.panelDraw = New System.Windows.Forms.PictureBox()
        Me.StepsTrackBar = New System.Windows.Forms.TrackBar()
        Me.ScaleTrackBar = New System.Windows.Forms.TrackBar()
        Me.HelpVideoButton = New System.Windows.Forms.Button()
        CType(Me.dataGridViewParms, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.M_TrackBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.R_TrackBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.D_TrackBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.N_TrackBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.P_TrackBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        CType(Me.H_Rose_TrackBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B_Rose_TrackBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.A_Rose_TrackBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panelDraw, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StepsTrackBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ScaleTrackBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dataGridViewParms
        '
        Me.dataGridViewParms.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dataGridViewParms.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColumnRadius, Me.ColumnSpeed, Me.ColumnPhase})
        Me.dataGridViewParms.Location = New System.Drawing.Point(16, 6)
        Me.dataGridViewParms.Name = "dataGridViewParms"
        Me.dataGridViewParms.Size = New System.Drawing.Size(306, 170)
        Me.dataGridViewParms.TabIndex = 9
        '
        'ColumnRadius
        '
        Me.ColumnRadius.HeaderText = "Radius"
        Me.ColumnRadius.Name = "ColumnRadius"
        '
        'ColumnSpeed
        '
        Me.ColumnSpeed.HeaderText = "Speed"
        Me.ColumnSpeed.Name = "ColumnSpeed"
        '
        'ColumnPhase
        '
        Me.ColumnPhase.HeaderText = "Phase"
        Me.ColumnPhase.Name = "ColumnPhase"
        '
        'textBoxSteps
        '
        Me.textBoxSteps.Location = New System.Drawing.Point(66, 447)
        Me.textBoxSteps.Name = "textBoxSteps"
        Me.textBoxSteps.Size = New System.Drawing.Size(100, 20)
        Me.textBoxSteps.TabIndex = 20
        Me.textBoxSteps.Text = "100"
        '
        'label2
        '
        Me.label2.AutoSize = True
        Me.label2.Location = New System.Drawing.Point(26, 454)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(34, 13)
        Me.label2.TabIndex = 19
        Me.label2.Text = "Steps"
        '
        'textBoxScale
        '
        Me.textBoxScale.Location = New System.Drawing.Point(66, 386)
        Me.textBoxScale.Name = "textBoxScale"
        Me.textBoxScale.Size = New System.Drawing.Size(100, 20)
        Me.textBoxScale.TabIndex = 18
        Me.textBoxScale.Text = "10"
        '
        'label1
        '
        Me.label1.AutoSize = True
        Me.label1.Location = New System.Drawing.Point(26, 389)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(34, 13)
        Me.label1.TabIndex = 17
        Me.label1.Text = "Scale"
        '
        'DefaultButton
        '
        Me.DefaultButton.Location = New System.Drawing.Point(16, 216)
        Me.DefaultButton.Name = "DefaultButton"
        Me.DefaultButton.Size = New System.Drawing.Size(137, 26)
        Me.DefaultButton.TabIndex = 24
        Me.DefaultButton.Text = "Default"
        Me.DefaultButton.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(339, 352)
        Me.TabControl1.TabIndex = 26
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.Button2)
        Me.TabPage1.Controls.Add(Me.dataGridViewParms)
        Me.TabPage1.Controls.Add(Me.DefaultButton)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(331, 326)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Hypotrochoid Table"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(16, 248)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(137, 26)
        Me.Button2.TabIndex = 66
        Me.Button2.Text = "Update"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me.M_Label)
        Me.TabPage2.Controls.Add(Me.N_Label)
        Me.TabPage2.Controls.Add(Me.R_Label)
        Me.TabPage2.Controls.Add(Me.M_TrackBar)
        Me.TabPage2.Controls.Add(Me.R_TrackBar)
        Me.TabPage2.Controls.Add(Me.D_TrackBar)
        Me.TabPage2.Controls.Add(Me.P_Label)
        Me.TabPage2.Controls.Add(Me.D_Label)
        Me.TabPage2.Controls.Add(Me.N_TrackBar)
        Me.TabPage2.Controls.Add(Me.P_TrackBar)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(331, 326)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Hypotrochoid"
        '
        'M_Label
        '
        Me.M_Label.AutoSize = True
        Me.M_Label.Location = New System.Drawing.Point(6, 187)
        Me.M_Label.Name = "M_Label"
        Me.M_Label.Size = New System.Drawing.Size(31, 13)
        Me.M_Label.TabIndex = 63
        Me.M_Label.Text = "M (0)"
        '
        'N_Label
        '
        Me.N_Label.AutoSize = True
        Me.N_Label.Location = New System.Drawing.Point(6, 12)
        Me.N_Label.Name = "N_Label"
        Me.N_Label.Size = New System.Drawing.Size(30, 13)
        Me.N_Label.TabIndex = 59
        Me.N_Label.Text = "N (0)"
        '
        'R_Label
        '
        Me.R_Label.AutoSize = True
        Me.R_Label.Location = New System.Drawing.Point(6, 136)
        Me.R_Label.Name = "R_Label"
        Me.R_Label.Size = New System.Drawing.Size(30, 13)
        Me.R_Label.TabIndex = 55
        Me.R_Label.Text = "R (0)"
        '
        'M_TrackBar
        '
        Me.M_TrackBar.Location = New System.Drawing.Point(9, 203)
        Me.M_TrackBar.Maximum = 1000
        Me.M_TrackBar.Name = "M_TrackBar"
        Me.M_TrackBar.Size = New System.Drawing.Size(248, 45)
        Me.M_TrackBar.TabIndex = 62
        Me.M_TrackBar.TickFrequency = 20
        Me.M_TrackBar.TickStyle = System.Windows.Forms.TickStyle.None
        Me.M_TrackBar.Value = 1
        '
        'R_TrackBar
        '
        Me.R_TrackBar.Location = New System.Drawing.Point(9, 152)
        Me.R_TrackBar.Maximum = 1000
        Me.R_TrackBar.Name = "R_TrackBar"
        Me.R_TrackBar.Size = New System.Drawing.Size(248, 45)
        Me.R_TrackBar.TabIndex = 54
        Me.R_TrackBar.TickFrequency = 20
        Me.R_TrackBar.TickStyle = System.Windows.Forms.TickStyle.None
        Me.R_TrackBar.Value = 1
        '
        'D_TrackBar
        '
        Me.D_TrackBar.Location = New System.Drawing.Point(9, 92)
        Me.D_TrackBar.Maximum = 20
        Me.D_TrackBar.Minimum = 1
        Me.D_TrackBar.Name = "D_TrackBar"
        Me.D_TrackBar.Size = New System.Drawing.Size(248, 45)
        Me.D_TrackBar.TabIndex = 56
        Me.D_TrackBar.TickFrequency = 20
        Me.D_TrackBar.TickStyle = System.Windows.Forms.TickStyle.None
        Me.D_TrackBar.Value = 1
        '
        'P_Label
        '
        Me.P_Label.AutoSize = True
        Me.P_Label.Location = New System.Drawing.Point(6, 247)
        Me.P_Label.Name = "P_Label"
        Me.P_Label.Size = New System.Drawing.Size(29, 13)
        Me.P_Label.TabIndex = 61
        Me.P_Label.Text = "P (0)"
        '
        'D_Label
        '
        Me.D_Label.AutoSize = True
        Me.D_Label.Location = New System.Drawing.Point(6, 76)
        Me.D_Label.Name = "D_Label"
        Me.D_Label.Size = New System.Drawing.Size(30, 13)
        Me.D_Label.TabIndex = 57
        Me.D_Label.Text = "D (0)"
        '
        'N_TrackBar
        '
        Me.N_TrackBar.Location = New System.Drawing.Point(9, 28)
        Me.N_TrackBar.Maximum = 20
        Me.N_TrackBar.Minimum = 1
        Me.N_TrackBar.Name = "N_TrackBar"
        Me.N_TrackBar.Size = New System.Drawing.Size(248, 45)
        Me.N_TrackBar.TabIndex = 58
        Me.N_TrackBar.TickFrequency = 20
        Me.N_TrackBar.TickStyle = System.Windows.Forms.TickStyle.None
        Me.N_TrackBar.Value = 1
        '
        'P_TrackBar
        '
        Me.P_TrackBar.Location = New System.Drawing.Point(9, 263)
        Me.P_TrackBar.Maximum = 360
        Me.P_TrackBar.Name = "P_TrackBar"
        Me.P_TrackBar.Size = New System.Drawing.Size(248, 45)
        Me.P_TrackBar.TabIndex = 60
        Me.P_TrackBar.TickFrequency = 20
        Me.P_TrackBar.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage3.Controls.Add(Me.H_Rose_TrackBar)
        Me.TabPage3.Controls.Add(Me.H_Rose_Label)
        Me.TabPage3.Controls.Add(Me.B_Rose_Label)
        Me.TabPage3.Controls.Add(Me.A_Rose_Label)
        Me.TabPage3.Controls.Add(Me.B_Rose_TrackBar)
        Me.TabPage3.Controls.Add(Me.A_Rose_TrackBar)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(331, 326)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Rose"
        '
        'H_Rose_TrackBar
        '
        Me.H_Rose_TrackBar.LargeChange = 1
        Me.H_Rose_TrackBar.Location = New System.Drawing.Point(13, 139)
        Me.H_Rose_TrackBar.Maximum = 1000
        Me.H_Rose_TrackBar.Name = "H_Rose_TrackBar"
        Me.H_Rose_TrackBar.Size = New System.Drawing.Size(248, 45)
        Me.H_Rose_TrackBar.TabIndex = 64
        Me.H_Rose_TrackBar.TickFrequency = 20
        Me.H_Rose_TrackBar.TickStyle = System.Windows.Forms.TickStyle.None
        Me.H_Rose_TrackBar.Value = 1
        '
        'H_Rose_Label
        '
        Me.H_Rose_Label.AutoSize = True
        Me.H_Rose_Label.Location = New System.Drawing.Point(10, 123)
        Me.H_Rose_Label.Name = "H_Rose_Label"
        Me.H_Rose_Label.Size = New System.Drawing.Size(30, 13)
        Me.H_Rose_Label.TabIndex = 65
        Me.H_Rose_Label.Text = "H (0)"
        '
        'B_Rose_Label
        '
        Me.B_Rose_Label.AutoSize = True
        Me.B_Rose_Label.Location = New System.Drawing.Point(10, 72)
        Me.B_Rose_Label.Name = "B_Rose_Label"
        Me.B_Rose_Label.Size = New System.Drawing.Size(29, 13)
        Me.B_Rose_Label.TabIndex = 63
        Me.B_Rose_Label.Text = "B (0)"
        '
        'A_Rose_Label
        '
        Me.A_Rose_Label.AutoSize = True
        Me.A_Rose_Label.Location = New System.Drawing.Point(10, 21)
        Me.A_Rose_Label.Name = "A_Rose_Label"
        Me.A_Rose_Label.Size = New System.Drawing.Size(29, 13)
        Me.A_Rose_Label.TabIndex = 61
        Me.A_Rose_Label.Text = "A (0)"
        '
        'B_Rose_TrackBar
        '
        Me.B_Rose_TrackBar.LargeChange = 1
        Me.B_Rose_TrackBar.Location = New System.Drawing.Point(13, 88)
        Me.B_Rose_TrackBar.Maximum = 20
        Me.B_Rose_TrackBar.Minimum = 1
        Me.B_Rose_TrackBar.Name = "B_Rose_TrackBar"
        Me.B_Rose_TrackBar.Size = New System.Drawing.Size(248, 45)
        Me.B_Rose_TrackBar.TabIndex = 62
        Me.B_Rose_TrackBar.TickStyle = System.Windows.Forms.TickStyle.None
        Me.B_Rose_TrackBar.Value = 1
        '
        'A_Rose_TrackBar
        '
        Me.A_Rose_TrackBar.LargeChange = 1
        Me.A_Rose_TrackBar.Location = New System.Drawing.Point(13, 37)
        Me.A_Rose_TrackBar.Maximum = 20
        Me.A_Rose_TrackBar.Minimum = -20
        Me.A_Rose_TrackBar.Name = "A_Rose_TrackBar"
        Me.A_Rose_TrackBar.Size = New System.Drawing.Size(248, 45)
        Me.A_Rose_TrackBar.TabIndex = 60
        Me.A_Rose_TrackBar.TickFrequency = 20
        Me.A_Rose_TrackBar.TickStyle = System.Windows.Forms.TickStyle.None
        Me.A_Rose_TrackBar.Value = 1
        '
        'panelDraw
        '
        Me.panelDraw.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panelDraw.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.panelDraw.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelDraw.Location = New System.Drawing.Point(366, 14)
        Me.panelDraw.Name = "panelDraw"
        Me.panelDraw.Size = New System.Drawing.Size(605, 664)
        Me.panelDraw.TabIndex = 27
        Me.panelDraw.TabStop = False
        '
        'StepsTrackBar
        '
        Me.StepsTrackBar.LargeChange = 1
        Me.StepsTrackBar.Location = New System.Drawing.Point(29, 473)
        Me.StepsTrackBar.Maximum = 100
        Me.StepsTrackBar.Minimum = 1
        Me.StepsTrackBar.Name = "StepsTrackBar"
        Me.StepsTrackBar.Size = New System.Drawing.Size(248, 45)
        Me.StepsTrackBar.TabIndex = 66
        Me.StepsTrackBar.TickFrequency = 20
        Me.StepsTrackBar.TickStyle = System.Windows.Forms.TickStyle.None
        Me.StepsTrackBar.Value = 1
        '
        'ScaleTrackBar
        '
        Me.ScaleTrackBar.LargeChange = 1
        Me.ScaleTrackBar.Location = New System.Drawing.Point(29, 412)
        Me.ScaleTrackBar.Maximum = 100
        Me.ScaleTrackBar.Minimum = 1
        Me.ScaleTrackBar.Name = "ScaleTrackBar"
        Me.ScaleTrackBar.Size = New System.Drawing.Size(248, 45)
        Me.ScaleTrackBar.TabIndex = 67
        Me.ScaleTrackBar.TickFrequency = 20
        Me.ScaleTrackBar.TickStyle = System.Windows.Forms.TickStyle.None
        Me.ScaleTrackBar.Value = 1
        '
        'HelpVideoButton
        '
        Me.HelpVideoButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.HelpVideoButton.Image = CType(resources.GetObject("HelpVideoButton.Image"), System.Drawing.Image)
        Me.HelpVideoButton.Location = New System.Drawing.Point(32, 640)
        Me.HelpVideoButton.Name = "HelpVideoButton"
        Me.HelpVideoButton.Size = New System.Drawing.Size(34, 27)
        Me.HelpVideoButton.TabIndex = 68
        Me.HelpVideoButton.UseVisualStyleBackColor = True
        '
        'Hypotrochoid
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(984, 690)
        Me.Controls.Add(Me.HelpVideoButton)
        Me.Controls.Add(Me.StepsTrackBar)
        Me.Controls.Add(Me.panelDraw)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.textBoxSteps)
        Me.Controls.Add(Me.label2)
        Me.Controls.Add(Me.textBoxScale)
        Me.Controls.Add(Me.label1)
        Me.Controls.Add(Me.ScaleTrackBar)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Hypotrochoid"
        Me.Text = "Hypotrochoid generator"
        CType(Me.dataGridViewParms, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.M_TrackBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.R_TrackBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.D_TrackBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.N_TrackBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.P_TrackBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        CType(Me.H_Rose_TrackBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.B_Rose_TrackBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.A_Rose_TrackBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.panelDraw, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StepsTrackBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ScaleTrackBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private WithEvents dataGridViewParms As System.Windows.Forms.DataGridView
    Private WithEvents ColumnRadius As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents ColumnSpeed As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents ColumnPhase As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents textBoxSteps As System.Windows.Forms.TextBox
    Private WithEvents label2 As System.Windows.Forms.Label
    Private WithEvents textBoxScale As System.Windows.Forms.TextBox
    Private WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents DefaultButton As Button
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents R_TrackBar As TrackBar
    Friend WithEvents R_Label As Label
    Friend WithEvents D_TrackBar As TrackBar
    Friend WithEvents D_Label As Label
    Friend WithEvents N_TrackBar As TrackBar
    Friend WithEvents N_Label As Label
    Friend WithEvents P_TrackBar As TrackBar
    Friend WithEvents P_Label As Label
    Friend WithEvents M_TrackBar As TrackBar
    Friend WithEvents M_Label As Label
    Friend WithEvents panelDraw As PictureBox
    Friend WithEvents H_Rose_Label As Label
    Friend WithEvents H_Rose_TrackBar As TrackBar
    Friend WithEvents B_Rose_Label As Label
    Friend WithEvents B_Rose_TrackBar As TrackBar
    Friend WithEvents A_Rose_Label As Label
    Friend WithEvents A_Rose_TrackBar As TrackBar
    Friend WithEvents Button2 As Button
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents StepsTrackBar As TrackBar
    Friend WithEvents ScaleTrackBar As TrackBar
    Friend WithEvents HelpVideoButton As Button
End Class
