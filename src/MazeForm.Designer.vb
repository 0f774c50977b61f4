<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MazeForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MazeForm))
        Me.AllowDiagonalButton = New System.Windows.Forms.CheckBox()
        Me.ResetMazeButton = New System.Windows.Forms.Button()
        Me.MessageLabel = New System.Windows.Forms.Label()
        Me.grpAction = New System.Windows.Forms.GroupBox()
        Me.FindPathButton = New System.Windows.Forms.RadioButton()
        Me.DrawWallsButton = New System.Windows.Forms.RadioButton()
        Me.PathLabel = New System.Windows.Forms.Label()
        Me.OutputPictureBox = New System.Windows.Forms.PictureBox()
        Me.grpAction.SuspendLayout()
        CType(Me.OutputPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'AllowDiagonalButton
        '
        Me.AllowDiagonalButton.Location = New System.Drawing.Point(12, 122)
        Me.AllowDiagonalButton.Name = "AllowDiagonalButton"
        Me.AllowDiagonalButton.Size = New System.Drawing.Size(112, 24)
        Me.AllowDiagonalButton.TabIndex = 17
        Me.AllowDiagonalButton.Text = "Allow Diagonals"
        '
        'ResetMazeButton
        '
        Me.ResetMazeButton.Location = New System.Drawing.Point(8, 200)
        Me.ResetMazeButton.Name = "ResetMazeButton"
        Me.ResetMazeButton.Size = New System.Drawing.Size(104, 24)
        Me.ResetMazeButton.TabIndex = 14
        Me.ResetMazeButton.Text = "&Reset Maze"
        '
        'MessageLabel
        '
        Me.MessageLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MessageLabel.Location = New System.Drawing.Point(12, 149)
        Me.MessageLabel.Name = "MessageLabel"
        Me.MessageLabel.Size = New System.Drawing.Size(100, 16)
        Me.MessageLabel.TabIndex = 13
        Me.MessageLabel.Text = "Current Path"
        '
        'grpAction
        '
        Me.grpAction.Controls.Add(Me.FindPathButton)
        Me.grpAction.Controls.Add(Me.DrawWallsButton)
        Me.grpAction.Location = New System.Drawing.Point(12, 12)
        Me.grpAction.Name = "grpAction"
        Me.grpAction.Size = New System.Drawing.Size(120, 104)
        Me.grpAction.TabIndex = 12
        Me.grpAction.TabStop = False
        Me.grpAction.Text = "Action"
        '
        'FindPathButton
        '
        Me.FindPathButton.Location = New System.Drawing.Point(8, 64)
        Me.FindPathButton.Name = "FindPathButton"
        Me.FindPathButton.Size = New System.Drawing.Size(104, 24)
        Me.FindPathButton.TabIndex = 1
        Me.FindPathButton.Text = "Find Path"
        '
        'DrawWallsButton
        '
        Me.DrawWallsButton.Checked = True
        Me.DrawWallsButton.Location = New System.Drawing.Point(8, 24)
        Me.DrawWallsButton.Name = "DrawWallsButton"
        Me.DrawWallsButton.Size = New System.Drawing.Size(104, 24)
        Me.DrawWallsButton.TabIndex = 0
        Me.DrawWallsButton.TabStop = True
        Me.DrawWallsButton.Text = "Draw Walls"
        '
        'PathLabel
        '
        Me.PathLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PathLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PathLabel.Location = New System.Drawing.Point(9, 165)
        Me.PathLabel.Name = "PathLabel"
        Me.PathLabel.Size = New System.Drawing.Size(128, 16)
        Me.PathLabel.TabIndex = 11
        '
        'OutputPictureBox
        '
        Me.OutputPictureBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OutputPictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.OutputPictureBox.Location = New System.Drawing.Point(146, 12)
        Me.OutputPictureBox.Name = "OutputPictureBox"
        Me.OutputPictureBox.Size = New System.Drawing.Size(450, 357)
        Me.OutputPictureBox.TabIndex = 10
        Me.OutputPictureBox.TabStop = False
        '
        'MazeForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(608, 381)
        Me.Controls.Add(Me.AllowDiagonalButton)
        Me.Controls.Add(Me.ResetMazeButton)
        Me.Controls.Add(Me.MessageLabel)
        Me.Controls.Add(Me.grpAction)
        Me.Controls.Add(Me.PathLabel)
        Me.Controls.Add(Me.OutputPictureBox)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "MazeForm"
        Me.Text = "Form1"
        Me.grpAction.ResumeLayout(False)
        CType(Me.OutputPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents AllowDiagonalButton As CheckBox
    Private WithEvents ResetMazeButton As Button
    Private WithEvents MessageLabel As Label
    Private WithEvents grpAction As GroupBox
    Private WithEvents FindPathButton As RadioButton
    Private WithEvents DrawWallsButton As RadioButton
    Private WithEvents PathLabel As Label
    Private WithEvents OutputPictureBox As PictureBox
End Class
