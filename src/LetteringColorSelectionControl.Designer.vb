<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LetteringColorSelectionControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LetteringColorSelectionControl))
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.OriginalColor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NewColor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ResetButton = New System.Windows.Forms.Button()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.UpdateButton = New System.Windows.Forms.Button()
        Me.HelpVideoButton = New System.Windows.Forms.Button()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeColumns = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.OriginalColor, Me.NewColor})
        Me.DataGridView1.Location = New System.Drawing.Point(15, 16)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(249, 211)
        Me.DataGridView1.TabIndex = 0
        '
        'OriginalColor
        '
        Me.OriginalColor.HeaderText = "Original Color"
        Me.OriginalColor.Name = "OriginalColor"
        Me.OriginalColor.ReadOnly = True
        Me.OriginalColor.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.OriginalColor.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'NewColor
        '
        Me.NewColor.HeaderText = "NewColor"
        Me.NewColor.Name = "NewColor"
        Me.NewColor.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.NewColor.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'ResetButton
        '
        Me.ResetButton.Location = New System.Drawing.Point(15, 243)
        Me.ResetButton.Name = "ResetButton"
        Me.ResetButton.Size = New System.Drawing.Size(111, 32)
        Me.ResetButton.TabIndex = 1
        Me.ResetButton.Text = "Reset"
        Me.ResetButton.UseVisualStyleBackColor = True
        '
        'OKButton
        '
        Me.OKButton.Location = New System.Drawing.Point(144, 281)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(111, 32)
        Me.OKButton.TabIndex = 2
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'UpdateButton
        '
        Me.UpdateButton.Location = New System.Drawing.Point(144, 243)
        Me.UpdateButton.Name = "UpdateButton"
        Me.UpdateButton.Size = New System.Drawing.Size(111, 32)
        Me.UpdateButton.TabIndex = 3
        Me.UpdateButton.Text = "Update"
        Me.UpdateButton.UseVisualStyleBackColor = True
        '
        'HelpVideoButton
        '
        Me.HelpVideoButton.Image = CType(resources.GetObject("HelpVideoButton.Image"), System.Drawing.Image)
        Me.HelpVideoButton.Location = New System.Drawing.Point(15, 286)
        Me.HelpVideoButton.Name = "HelpVideoButton"
        Me.HelpVideoButton.Size = New System.Drawing.Size(34, 27)
        Me.HelpVideoButton.TabIndex = 61
        Me.HelpVideoButton.UseVisualStyleBackColor = True
        '
        'LetteringColorSelectionControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.HelpVideoButton)
        Me.Controls.Add(Me.UpdateButton)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.ResetButton)
        Me.Controls.Add(Me.DataGridView1)
        Me.Name = "LetteringColorSelectionControl"
        Me.Size = New System.Drawing.Size(276, 330)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents ResetButton As Button
    Friend WithEvents OKButton As Button
    Friend WithEvents UpdateButton As Button
    Friend WithEvents OriginalColor As DataGridViewTextBoxColumn
    Friend WithEvents NewColor As DataGridViewTextBoxColumn
    Friend WithEvents HelpVideoButton As Button
End Class
