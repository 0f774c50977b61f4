<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PointEquationControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PointEquationControl))
        Me.OKButton = New System.Windows.Forms.Button()
        Me.PointEquationXDataGrid = New System.Windows.Forms.DataGridView()
        Me.XEquation = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AddEqXButton = New System.Windows.Forms.Button()
        Me.DeleteEqXButton = New System.Windows.Forms.Button()
        Me.InsertEqXButton = New System.Windows.Forms.Button()
        Me.PointEquationYDataGrid = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PXRadioButton = New System.Windows.Forms.RadioButton()
        Me.PYRadioButton = New System.Windows.Forms.RadioButton()
        Me.EORadioButton = New System.Windows.Forms.RadioButton()
        Me.EIRadioButton = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.AutoRadioButton = New System.Windows.Forms.RadioButton()
        Me.CopyRadioButton = New System.Windows.Forms.RadioButton()
        Me.PasteRadioButton = New System.Windows.Forms.RadioButton()
        Me.SelectRadioButton = New System.Windows.Forms.RadioButton()
        Me.AddRadioButton = New System.Windows.Forms.RadioButton()
        Me.DeleteRadioButton = New System.Windows.Forms.RadioButton()
        Me.UpdateButton = New System.Windows.Forms.Button()
        Me.InsertEqYButton = New System.Windows.Forms.Button()
        Me.DeleteEqYButton = New System.Windows.Forms.Button()
        Me.AddEqYButton = New System.Windows.Forms.Button()
        Me.InButton = New System.Windows.Forms.Button()
        Me.OutButton = New System.Windows.Forms.Button()
        Me.NoneButton = New System.Windows.Forms.Button()
        Me.BothButton = New System.Windows.Forms.Button()
        Me.ClearButton = New System.Windows.Forms.Button()
        Me.UndoButton = New System.Windows.Forms.Button()
        Me.RedoButton = New System.Windows.Forms.Button()
        Me.CanvasControl1 = New RalnoFen.CanvasControl()
        CType(Me.PointEquationXDataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PointEquationYDataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'OKButton
        '
        Me.OKButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.OKButton.Location = New System.Drawing.Point(283, 327)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(54, 30)
        Me.OKButton.TabIndex = 144
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'PointEquationXDataGrid
        '
        Me.PointEquationXDataGrid.AllowUserToAddRows = False
        Me.PointEquationXDataGrid.AllowUserToDeleteRows = False
        Me.PointEquationXDataGrid.AllowUserToResizeColumns = False
        Me.PointEquationXDataGrid.AllowUserToResizeRows = False
        Me.PointEquationXDataGrid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PointEquationXDataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.PointEquationXDataGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.XEquation})
        Me.PointEquationXDataGrid.Location = New System.Drawing.Point(15, 13)
        Me.PointEquationXDataGrid.Name = "PointEquationXDataGrid"
        Me.PointEquationXDataGrid.Size = New System.Drawing.Size(158, 232)
        Me.PointEquationXDataGrid.TabIndex = 127
        '
        'XEquation
        '
        Me.XEquation.HeaderText = "X Equation"
        Me.XEquation.Name = "XEquation"
        '
        'AddEqXButton
        '
        Me.AddEqXButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AddEqXButton.Image = CType(resources.GetObject("AddEqXButton.Image"), System.Drawing.Image)
        Me.AddEqXButton.Location = New System.Drawing.Point(19, 255)
        Me.AddEqXButton.Name = "AddEqXButton"
        Me.AddEqXButton.Size = New System.Drawing.Size(35, 30)
        Me.AddEqXButton.TabIndex = 146
        Me.AddEqXButton.UseVisualStyleBackColor = True
        '
        'DeleteEqXButton
        '
        Me.DeleteEqXButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DeleteEqXButton.Image = CType(resources.GetObject("DeleteEqXButton.Image"), System.Drawing.Image)
        Me.DeleteEqXButton.Location = New System.Drawing.Point(60, 255)
        Me.DeleteEqXButton.Name = "DeleteEqXButton"
        Me.DeleteEqXButton.Size = New System.Drawing.Size(35, 30)
        Me.DeleteEqXButton.TabIndex = 147
        Me.DeleteEqXButton.UseVisualStyleBackColor = True
        '
        'InsertEqXButton
        '
        Me.InsertEqXButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.InsertEqXButton.Image = CType(resources.GetObject("InsertEqXButton.Image"), System.Drawing.Image)
        Me.InsertEqXButton.Location = New System.Drawing.Point(101, 255)
        Me.InsertEqXButton.Name = "InsertEqXButton"
        Me.InsertEqXButton.Size = New System.Drawing.Size(35, 30)
        Me.InsertEqXButton.TabIndex = 148
        Me.InsertEqXButton.UseVisualStyleBackColor = True
        '
        'PointEquationYDataGrid
        '
        Me.PointEquationYDataGrid.AllowUserToAddRows = False
        Me.PointEquationYDataGrid.AllowUserToDeleteRows = False
        Me.PointEquationYDataGrid.AllowUserToResizeColumns = False
        Me.PointEquationYDataGrid.AllowUserToResizeRows = False
        Me.PointEquationYDataGrid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PointEquationYDataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.PointEquationYDataGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn2})
        Me.PointEquationYDataGrid.Location = New System.Drawing.Point(179, 13)
        Me.PointEquationYDataGrid.Name = "PointEquationYDataGrid"
        Me.PointEquationYDataGrid.Size = New System.Drawing.Size(158, 232)
        Me.PointEquationYDataGrid.TabIndex = 151
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "Y Equation"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        '
        'PXRadioButton
        '
        Me.PXRadioButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PXRadioButton.AutoSize = True
        Me.PXRadioButton.Location = New System.Drawing.Point(203, 17)
        Me.PXRadioButton.Name = "PXRadioButton"
        Me.PXRadioButton.Size = New System.Drawing.Size(39, 17)
        Me.PXRadioButton.TabIndex = 155
        Me.PXRadioButton.Text = "PX"
        Me.PXRadioButton.UseVisualStyleBackColor = True
        '
        'PYRadioButton
        '
        Me.PYRadioButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PYRadioButton.AutoSize = True
        Me.PYRadioButton.Location = New System.Drawing.Point(203, 37)
        Me.PYRadioButton.Name = "PYRadioButton"
        Me.PYRadioButton.Size = New System.Drawing.Size(39, 17)
        Me.PYRadioButton.TabIndex = 156
        Me.PYRadioButton.Text = "PY"
        Me.PYRadioButton.UseVisualStyleBackColor = True
        '
        'EORadioButton
        '
        Me.EORadioButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.EORadioButton.AutoSize = True
        Me.EORadioButton.Location = New System.Drawing.Point(258, 37)
        Me.EORadioButton.Name = "EORadioButton"
        Me.EORadioButton.Size = New System.Drawing.Size(40, 17)
        Me.EORadioButton.TabIndex = 158
        Me.EORadioButton.Text = "EO"
        Me.EORadioButton.UseVisualStyleBackColor = True
        '
        'EIRadioButton
        '
        Me.EIRadioButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.EIRadioButton.AutoSize = True
        Me.EIRadioButton.Location = New System.Drawing.Point(258, 16)
        Me.EIRadioButton.Name = "EIRadioButton"
        Me.EIRadioButton.Size = New System.Drawing.Size(35, 17)
        Me.EIRadioButton.TabIndex = 157
        Me.EIRadioButton.Text = "EI"
        Me.EIRadioButton.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.AutoRadioButton)
        Me.GroupBox1.Controls.Add(Me.CopyRadioButton)
        Me.GroupBox1.Controls.Add(Me.PasteRadioButton)
        Me.GroupBox1.Controls.Add(Me.SelectRadioButton)
        Me.GroupBox1.Controls.Add(Me.AddRadioButton)
        Me.GroupBox1.Controls.Add(Me.DeleteRadioButton)
        Me.GroupBox1.Controls.Add(Me.EIRadioButton)
        Me.GroupBox1.Controls.Add(Me.PXRadioButton)
        Me.GroupBox1.Controls.Add(Me.PYRadioButton)
        Me.GroupBox1.Controls.Add(Me.EORadioButton)
        Me.GroupBox1.Location = New System.Drawing.Point(19, 364)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(318, 60)
        Me.GroupBox1.TabIndex = 161
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Click Mode"
        '
        'AutoRadioButton
        '
        Me.AutoRadioButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AutoRadioButton.AutoSize = True
        Me.AutoRadioButton.Location = New System.Drawing.Point(132, 16)
        Me.AutoRadioButton.Name = "AutoRadioButton"
        Me.AutoRadioButton.Size = New System.Drawing.Size(47, 17)
        Me.AutoRadioButton.TabIndex = 164
        Me.AutoRadioButton.Text = "Auto"
        Me.AutoRadioButton.UseVisualStyleBackColor = True
        '
        'CopyRadioButton
        '
        Me.CopyRadioButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CopyRadioButton.AutoSize = True
        Me.CopyRadioButton.Location = New System.Drawing.Point(71, 16)
        Me.CopyRadioButton.Name = "CopyRadioButton"
        Me.CopyRadioButton.Size = New System.Drawing.Size(49, 17)
        Me.CopyRadioButton.TabIndex = 163
        Me.CopyRadioButton.Text = "Copy"
        Me.CopyRadioButton.UseVisualStyleBackColor = True
        '
        'PasteRadioButton
        '
        Me.PasteRadioButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PasteRadioButton.AutoSize = True
        Me.PasteRadioButton.Location = New System.Drawing.Point(71, 37)
        Me.PasteRadioButton.Name = "PasteRadioButton"
        Me.PasteRadioButton.Size = New System.Drawing.Size(52, 17)
        Me.PasteRadioButton.TabIndex = 162
        Me.PasteRadioButton.Text = "Paste"
        Me.PasteRadioButton.UseVisualStyleBackColor = True
        '
        'SelectRadioButton
        '
        Me.SelectRadioButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SelectRadioButton.AutoSize = True
        Me.SelectRadioButton.Checked = True
        Me.SelectRadioButton.Location = New System.Drawing.Point(10, 16)
        Me.SelectRadioButton.Name = "SelectRadioButton"
        Me.SelectRadioButton.Size = New System.Drawing.Size(55, 17)
        Me.SelectRadioButton.TabIndex = 161
        Me.SelectRadioButton.TabStop = True
        Me.SelectRadioButton.Text = "Select"
        Me.SelectRadioButton.UseVisualStyleBackColor = True
        '
        'AddRadioButton
        '
        Me.AddRadioButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AddRadioButton.AutoSize = True
        Me.AddRadioButton.Location = New System.Drawing.Point(10, 37)
        Me.AddRadioButton.Name = "AddRadioButton"
        Me.AddRadioButton.Size = New System.Drawing.Size(44, 17)
        Me.AddRadioButton.TabIndex = 159
        Me.AddRadioButton.Text = "Add"
        Me.AddRadioButton.UseVisualStyleBackColor = True
        '
        'DeleteRadioButton
        '
        Me.DeleteRadioButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DeleteRadioButton.AutoSize = True
        Me.DeleteRadioButton.Location = New System.Drawing.Point(132, 37)
        Me.DeleteRadioButton.Name = "DeleteRadioButton"
        Me.DeleteRadioButton.Size = New System.Drawing.Size(56, 17)
        Me.DeleteRadioButton.TabIndex = 160
        Me.DeleteRadioButton.Text = "Delete"
        Me.DeleteRadioButton.UseVisualStyleBackColor = True
        '
        'UpdateButton
        '
        Me.UpdateButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UpdateButton.Image = CType(resources.GetObject("UpdateButton.Image"), System.Drawing.Image)
        Me.UpdateButton.Location = New System.Drawing.Point(19, 291)
        Me.UpdateButton.Name = "UpdateButton"
        Me.UpdateButton.Size = New System.Drawing.Size(35, 30)
        Me.UpdateButton.TabIndex = 162
        Me.UpdateButton.UseVisualStyleBackColor = True
        '
        'InsertEqYButton
        '
        Me.InsertEqYButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.InsertEqYButton.Image = CType(resources.GetObject("InsertEqYButton.Image"), System.Drawing.Image)
        Me.InsertEqYButton.Location = New System.Drawing.Point(267, 255)
        Me.InsertEqYButton.Name = "InsertEqYButton"
        Me.InsertEqYButton.Size = New System.Drawing.Size(35, 30)
        Me.InsertEqYButton.TabIndex = 165
        Me.InsertEqYButton.UseVisualStyleBackColor = True
        '
        'DeleteEqYButton
        '
        Me.DeleteEqYButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DeleteEqYButton.Image = CType(resources.GetObject("DeleteEqYButton.Image"), System.Drawing.Image)
        Me.DeleteEqYButton.Location = New System.Drawing.Point(226, 255)
        Me.DeleteEqYButton.Name = "DeleteEqYButton"
        Me.DeleteEqYButton.Size = New System.Drawing.Size(35, 30)
        Me.DeleteEqYButton.TabIndex = 164
        Me.DeleteEqYButton.UseVisualStyleBackColor = True
        '
        'AddEqYButton
        '
        Me.AddEqYButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AddEqYButton.Image = CType(resources.GetObject("AddEqYButton.Image"), System.Drawing.Image)
        Me.AddEqYButton.Location = New System.Drawing.Point(185, 255)
        Me.AddEqYButton.Name = "AddEqYButton"
        Me.AddEqYButton.Size = New System.Drawing.Size(35, 30)
        Me.AddEqYButton.TabIndex = 163
        Me.AddEqYButton.UseVisualStyleBackColor = True
        '
        'InButton
        '
        Me.InButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.InButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InButton.Location = New System.Drawing.Point(60, 291)
        Me.InButton.Name = "InButton"
        Me.InButton.Size = New System.Drawing.Size(35, 30)
        Me.InButton.TabIndex = 166
        Me.InButton.Text = "IN"
        Me.InButton.UseVisualStyleBackColor = True
        '
        'OutButton
        '
        Me.OutButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.OutButton.Location = New System.Drawing.Point(101, 291)
        Me.OutButton.Name = "OutButton"
        Me.OutButton.Size = New System.Drawing.Size(43, 30)
        Me.OutButton.TabIndex = 167
        Me.OutButton.Text = "OUT"
        Me.OutButton.UseVisualStyleBackColor = True
        '
        'NoneButton
        '
        Me.NoneButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NoneButton.Location = New System.Drawing.Point(204, 291)
        Me.NoneButton.Name = "NoneButton"
        Me.NoneButton.Size = New System.Drawing.Size(49, 30)
        Me.NoneButton.TabIndex = 168
        Me.NoneButton.Text = "NONE"
        Me.NoneButton.UseVisualStyleBackColor = True
        '
        'BothButton
        '
        Me.BothButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BothButton.Location = New System.Drawing.Point(149, 291)
        Me.BothButton.Name = "BothButton"
        Me.BothButton.Size = New System.Drawing.Size(49, 30)
        Me.BothButton.TabIndex = 169
        Me.BothButton.Text = "BOTH"
        Me.BothButton.UseVisualStyleBackColor = True
        '
        'ClearButton
        '
        Me.ClearButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ClearButton.Location = New System.Drawing.Point(283, 291)
        Me.ClearButton.Name = "ClearButton"
        Me.ClearButton.Size = New System.Drawing.Size(54, 30)
        Me.ClearButton.TabIndex = 170
        Me.ClearButton.Text = "CLEAR"
        Me.ClearButton.UseVisualStyleBackColor = True
        '
        'UndoButton
        '
        Me.UndoButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UndoButton.BackgroundImage = CType(resources.GetObject("UndoButton.BackgroundImage"), System.Drawing.Image)
        Me.UndoButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.UndoButton.Location = New System.Drawing.Point(19, 327)
        Me.UndoButton.Name = "UndoButton"
        Me.UndoButton.Size = New System.Drawing.Size(35, 30)
        Me.UndoButton.TabIndex = 172
        Me.UndoButton.UseVisualStyleBackColor = True
        '
        'RedoButton
        '
        Me.RedoButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RedoButton.BackgroundImage = CType(resources.GetObject("RedoButton.BackgroundImage"), System.Drawing.Image)
        Me.RedoButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.RedoButton.Location = New System.Drawing.Point(59, 327)
        Me.RedoButton.Name = "RedoButton"
        Me.RedoButton.Size = New System.Drawing.Size(35, 30)
        Me.RedoButton.TabIndex = 171
        Me.RedoButton.UseVisualStyleBackColor = True
        '
        'CanvasControl1
        '
        Me.CanvasControl1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.CanvasControl1.Location = New System.Drawing.Point(0, 0)
        Me.CanvasControl1.Margin = New System.Windows.Forms.Padding(6)
        Me.CanvasControl1.Name = "CanvasControl1"
        Me.CanvasControl1.Size = New System.Drawing.Size(998, 513)
        Me.CanvasControl1.TabIndex = 0
        '
        'PointEquationControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.UndoButton)
        Me.Controls.Add(Me.RedoButton)
        Me.Controls.Add(Me.ClearButton)
        Me.Controls.Add(Me.BothButton)
        Me.Controls.Add(Me.NoneButton)
        Me.Controls.Add(Me.OutButton)
        Me.Controls.Add(Me.InButton)
        Me.Controls.Add(Me.InsertEqYButton)
        Me.Controls.Add(Me.DeleteEqYButton)
        Me.Controls.Add(Me.AddEqYButton)
        Me.Controls.Add(Me.UpdateButton)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.PointEquationYDataGrid)
        Me.Controls.Add(Me.PointEquationXDataGrid)
        Me.Controls.Add(Me.InsertEqXButton)
        Me.Controls.Add(Me.DeleteEqXButton)
        Me.Controls.Add(Me.AddEqXButton)
        Me.Controls.Add(Me.OKButton)
        Me.Name = "PointEquationControl"
        Me.Size = New System.Drawing.Size(350, 433)
        CType(Me.PointEquationXDataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PointEquationYDataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents PointEquationXDataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents AddEqXButton As System.Windows.Forms.Button
    Friend WithEvents DeleteEqXButton As System.Windows.Forms.Button
    Friend WithEvents InsertEqXButton As System.Windows.Forms.Button
    Friend WithEvents XEquation As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PointEquationYDataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PXRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents PYRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents EORadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents EIRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents AddRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents DeleteRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents SelectRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents CopyRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents PasteRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents UpdateButton As System.Windows.Forms.Button
    Friend WithEvents InsertEqYButton As System.Windows.Forms.Button
    Friend WithEvents DeleteEqYButton As System.Windows.Forms.Button
    Friend WithEvents AddEqYButton As System.Windows.Forms.Button
    Friend WithEvents InButton As System.Windows.Forms.Button
    Friend WithEvents OutButton As System.Windows.Forms.Button
    Friend WithEvents NoneButton As System.Windows.Forms.Button
    Friend WithEvents BothButton As System.Windows.Forms.Button
    Friend WithEvents AutoRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents ClearButton As System.Windows.Forms.Button
    Friend WithEvents UndoButton As System.Windows.Forms.Button
    Friend WithEvents RedoButton As System.Windows.Forms.Button
    Friend WithEvents CanvasControl1 As RalnoFen.CanvasControl
End Class
