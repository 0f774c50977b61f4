<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class PointEditorForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PointEditorForm))
        Me.GraphicPointsDataGrid = New System.Windows.Forms.DataGridView()
        Me.ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.XPosition = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.YPosition = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Endpoint = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Snaps = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.UpdateButton = New System.Windows.Forms.Button()
        Me.CopyShapeButton = New System.Windows.Forms.Button()
        Me.DeleteButton = New System.Windows.Forms.Button()
        Me.InsertButton = New System.Windows.Forms.Button()
        Me.AddButton = New System.Windows.Forms.Button()
        Me.UndoButton = New System.Windows.Forms.Button()
        Me.RedoButton = New System.Windows.Forms.Button()
        Me.PanLeftButton = New System.Windows.Forms.Button()
        Me.PanRightButton = New System.Windows.Forms.Button()
        Me.PanDownButton = New System.Windows.Forms.Button()
        Me.PanUpButton = New System.Windows.Forms.Button()
        Me.ZoomOutButton = New System.Windows.Forms.Button()
        Me.ZoomInButton = New System.Windows.Forms.Button()
        Me.PasteButton = New System.Windows.Forms.Button()
        Me.CopyButton = New System.Windows.Forms.Button()
        Me.CopyColumnShapeButton = New System.Windows.Forms.Button()
        Me.HelpVideoButton = New System.Windows.Forms.Button()
        CType(Me.GraphicPointsDataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GraphicPointsDataGrid
        '
        Me.GraphicPointsDataGrid.AllowUserToAddRows = False
        Me.GraphicPointsDataGrid.AllowUserToDeleteRows = False
        Me.GraphicPointsDataGrid.AllowUserToResizeColumns = False
        Me.GraphicPointsDataGrid.AllowUserToResizeRows = False
        Me.GraphicPointsDataGrid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GraphicPointsDataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GraphicPointsDataGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ID, Me.XPosition, Me.YPosition, Me.Endpoint, Me.Snaps})
        Me.GraphicPointsDataGrid.Location = New System.Drawing.Point(12, 12)
        Me.GraphicPointsDataGrid.Name = "GraphicPointsDataGrid"
        Me.GraphicPointsDataGrid.Size = New System.Drawing.Size(573, 287)
        Me.GraphicPointsDataGrid.TabIndex = 0
        '
        'ID
        '
        Me.ID.HeaderText = "HandleID"
        Me.ID.Name = "ID"
        '
        'XPosition
        '
        Me.XPosition.HeaderText = "X"
        Me.XPosition.Name = "XPosition"
        '
        'YPosition
        '
        Me.YPosition.HeaderText = "Y"
        Me.YPosition.Name = "YPosition"
        '
        'Endpoint
        '
        Me.Endpoint.HeaderText = "Point Type"
        Me.Endpoint.Items.AddRange(New Object() {"EndPoint", "ControlPoint"})
        Me.Endpoint.Name = "Endpoint"
        Me.Endpoint.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Endpoint.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'Snaps
        '
        Me.Snaps.HeaderText = "Snaps"
        Me.Snaps.Name = "Snaps"
        Me.Snaps.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'UpdateButton
        '
        Me.UpdateButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UpdateButton.Location = New System.Drawing.Point(17, 326)
        Me.UpdateButton.Name = "UpdateButton"
        Me.UpdateButton.Size = New System.Drawing.Size(56, 30)
        Me.UpdateButton.TabIndex = 1
        Me.UpdateButton.Text = "Update"
        Me.UpdateButton.UseVisualStyleBackColor = True
        '
        'CopyShapeButton
        '
        Me.CopyShapeButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CopyShapeButton.Location = New System.Drawing.Point(17, 361)
        Me.CopyShapeButton.Name = "CopyShapeButton"
        Me.CopyShapeButton.Size = New System.Drawing.Size(75, 22)
        Me.CopyShapeButton.TabIndex = 2
        Me.CopyShapeButton.Text = "Copy Shape"
        Me.CopyShapeButton.UseVisualStyleBackColor = True
        Me.CopyShapeButton.Visible = False
        '
        'DeleteButton
        '
        Me.DeleteButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DeleteButton.Location = New System.Drawing.Point(325, 327)
        Me.DeleteButton.Name = "DeleteButton"
        Me.DeleteButton.Size = New System.Drawing.Size(57, 30)
        Me.DeleteButton.TabIndex = 3
        Me.DeleteButton.Text = "Delete"
        Me.DeleteButton.UseVisualStyleBackColor = True
        '
        'InsertButton
        '
        Me.InsertButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.InsertButton.Location = New System.Drawing.Point(79, 326)
        Me.InsertButton.Name = "InsertButton"
        Me.InsertButton.Size = New System.Drawing.Size(43, 30)
        Me.InsertButton.TabIndex = 4
        Me.InsertButton.Text = "Insert"
        Me.InsertButton.UseVisualStyleBackColor = True
        '
        'AddButton
        '
        Me.AddButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AddButton.Location = New System.Drawing.Point(128, 326)
        Me.AddButton.Name = "AddButton"
        Me.AddButton.Size = New System.Drawing.Size(44, 30)
        Me.AddButton.TabIndex = 5
        Me.AddButton.Text = "Add"
        Me.AddButton.UseVisualStyleBackColor = True
        '
        'UndoButton
        '
        Me.UndoButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UndoButton.BackgroundImage = CType(resources.GetObject("UndoButton.BackgroundImage"), System.Drawing.Image)
        Me.UndoButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.UndoButton.Location = New System.Drawing.Point(511, 348)
        Me.UndoButton.Name = "UndoButton"
        Me.UndoButton.Size = New System.Drawing.Size(34, 34)
        Me.UndoButton.TabIndex = 64
        Me.UndoButton.UseVisualStyleBackColor = True
        '
        'RedoButton
        '
        Me.RedoButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RedoButton.BackgroundImage = CType(resources.GetObject("RedoButton.BackgroundImage"), System.Drawing.Image)
        Me.RedoButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.RedoButton.Location = New System.Drawing.Point(549, 348)
        Me.RedoButton.Name = "RedoButton"
        Me.RedoButton.Size = New System.Drawing.Size(34, 34)
        Me.RedoButton.TabIndex = 63
        Me.RedoButton.UseVisualStyleBackColor = True
        '
        'PanLeftButton
        '
        Me.PanLeftButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PanLeftButton.BackgroundImage = CType(resources.GetObject("PanLeftButton.BackgroundImage"), System.Drawing.Image)
        Me.PanLeftButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PanLeftButton.Location = New System.Drawing.Point(393, 325)
        Me.PanLeftButton.Name = "PanLeftButton"
        Me.PanLeftButton.Size = New System.Drawing.Size(34, 34)
        Me.PanLeftButton.TabIndex = 62
        Me.PanLeftButton.UseVisualStyleBackColor = True
        '
        'PanRightButton
        '
        Me.PanRightButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PanRightButton.BackgroundImage = CType(resources.GetObject("PanRightButton.BackgroundImage"), System.Drawing.Image)
        Me.PanRightButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PanRightButton.Location = New System.Drawing.Point(471, 325)
        Me.PanRightButton.Name = "PanRightButton"
        Me.PanRightButton.Size = New System.Drawing.Size(34, 34)
        Me.PanRightButton.TabIndex = 61
        Me.PanRightButton.UseVisualStyleBackColor = True
        '
        'PanDownButton
        '
        Me.PanDownButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PanDownButton.BackgroundImage = CType(resources.GetObject("PanDownButton.BackgroundImage"), System.Drawing.Image)
        Me.PanDownButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PanDownButton.Location = New System.Drawing.Point(432, 345)
        Me.PanDownButton.Name = "PanDownButton"
        Me.PanDownButton.Size = New System.Drawing.Size(34, 34)
        Me.PanDownButton.TabIndex = 60
        Me.PanDownButton.UseVisualStyleBackColor = True
        '
        'PanUpButton
        '
        Me.PanUpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PanUpButton.BackgroundImage = CType(resources.GetObject("PanUpButton.BackgroundImage"), System.Drawing.Image)
        Me.PanUpButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PanUpButton.Location = New System.Drawing.Point(432, 305)
        Me.PanUpButton.Name = "PanUpButton"
        Me.PanUpButton.Size = New System.Drawing.Size(34, 34)
        Me.PanUpButton.TabIndex = 59
        Me.PanUpButton.UseVisualStyleBackColor = True
        '
        'ZoomOutButton
        '
        Me.ZoomOutButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ZoomOutButton.BackgroundImage = CType(resources.GetObject("ZoomOutButton.BackgroundImage"), System.Drawing.Image)
        Me.ZoomOutButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ZoomOutButton.Location = New System.Drawing.Point(511, 308)
        Me.ZoomOutButton.Name = "ZoomOutButton"
        Me.ZoomOutButton.Size = New System.Drawing.Size(34, 34)
        Me.ZoomOutButton.TabIndex = 58
        Me.ZoomOutButton.UseVisualStyleBackColor = True
        '
        'ZoomInButton
        '
        Me.ZoomInButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ZoomInButton.BackgroundImage = CType(resources.GetObject("ZoomInButton.BackgroundImage"), System.Drawing.Image)
        Me.ZoomInButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ZoomInButton.Location = New System.Drawing.Point(549, 308)
        Me.ZoomInButton.Name = "ZoomInButton"
        Me.ZoomInButton.Size = New System.Drawing.Size(34, 34)
        Me.ZoomInButton.TabIndex = 57
        Me.ZoomInButton.UseVisualStyleBackColor = True
        '
        'PasteButton
        '
        Me.PasteButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PasteButton.Location = New System.Drawing.Point(243, 326)
        Me.PasteButton.Name = "PasteButton"
        Me.PasteButton.Size = New System.Drawing.Size(57, 30)
        Me.PasteButton.TabIndex = 65
        Me.PasteButton.Text = "Paste"
        Me.PasteButton.UseVisualStyleBackColor = True
        '
        'CopyButton
        '
        Me.CopyButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CopyButton.Location = New System.Drawing.Point(179, 326)
        Me.CopyButton.Name = "CopyButton"
        Me.CopyButton.Size = New System.Drawing.Size(57, 30)
        Me.CopyButton.TabIndex = 66
        Me.CopyButton.Text = "Copy"
        Me.CopyButton.UseVisualStyleBackColor = True
        '
        'CopyColumnShapeButton
        '
        Me.CopyColumnShapeButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CopyColumnShapeButton.Location = New System.Drawing.Point(98, 361)
        Me.CopyColumnShapeButton.Name = "CopyColumnShapeButton"
        Me.CopyColumnShapeButton.Size = New System.Drawing.Size(122, 22)
        Me.CopyColumnShapeButton.TabIndex = 67
        Me.CopyColumnShapeButton.Text = "Copy Column Shape"
        Me.CopyColumnShapeButton.UseVisualStyleBackColor = True
        Me.CopyColumnShapeButton.Visible = False
        '
        'HelpVideoButton
        '
        Me.HelpVideoButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.HelpVideoButton.Image = CType(resources.GetObject("HelpVideoButton.Image"), System.Drawing.Image)
        Me.HelpVideoButton.Location = New System.Drawing.Point(325, 359)
        Me.HelpVideoButton.Name = "HelpVideoButton"
        Me.HelpVideoButton.Size = New System.Drawing.Size(34, 27)
        Me.HelpVideoButton.TabIndex = 68
        Me.HelpVideoButton.UseVisualStyleBackColor = True
        '
        'PointEditorForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(597, 388)
        Me.Controls.Add(Me.HelpVideoButton)
        Me.Controls.Add(Me.CopyColumnShapeButton)
        Me.Controls.Add(Me.CopyButton)
        Me.Controls.Add(Me.PasteButton)
        Me.Controls.Add(Me.UndoButton)
        Me.Controls.Add(Me.RedoButton)
        Me.Controls.Add(Me.PanLeftButton)
        Me.Controls.Add(Me.PanRightButton)
        Me.Controls.Add(Me.PanDownButton)
        Me.Controls.Add(Me.PanUpButton)
        Me.Controls.Add(Me.ZoomOutButton)
        Me.Controls.Add(Me.ZoomInButton)
        Me.Controls.Add(Me.AddButton)
        Me.Controls.Add(Me.InsertButton)
        Me.Controls.Add(Me.DeleteButton)
        Me.Controls.Add(Me.CopyShapeButton)
        Me.Controls.Add(Me.UpdateButton)
        Me.Controls.Add(Me.GraphicPointsDataGrid)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "PointEditorForm"
        Me.Text = "Point Editor"
        CType(Me.GraphicPointsDataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GraphicPointsDataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents UpdateButton As System.Windows.Forms.Button
    Friend WithEvents CopyShapeButton As System.Windows.Forms.Button
    Friend WithEvents DeleteButton As System.Windows.Forms.Button
    Friend WithEvents ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents XPosition As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents YPosition As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Endpoint As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Snaps As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents InsertButton As Button
    Friend WithEvents AddButton As Button
    Friend WithEvents UndoButton As Button
    Friend WithEvents RedoButton As Button
    Friend WithEvents PanLeftButton As Button
    Friend WithEvents PanRightButton As Button
    Friend WithEvents PanDownButton As Button
    Friend WithEvents PanUpButton As Button
    Friend WithEvents ZoomOutButton As Button
    Friend WithEvents ZoomInButton As Button
    Friend WithEvents PasteButton As Button
    Friend WithEvents CopyButton As Button
    Friend WithEvents CopyColumnShapeButton As Button
    Friend WithEvents HelpVideoButton As Button
End Class
