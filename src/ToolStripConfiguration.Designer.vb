<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ToolStripConfiguration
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ToolStripConfiguration))
        Me.OKButton = New System.Windows.Forms.Button()
        Me.ToolStripDataGrid = New System.Windows.Forms.DataGridView()
        Me.ToolStripName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ToolBarEnabled = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DockType = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.DefaultsButton = New System.Windows.Forms.Button()
        Me.UpdateButton = New System.Windows.Forms.Button()
        Me.HelpVideoButton = New System.Windows.Forms.Button()
        CType(Me.ToolStripDataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OKButton
        '
        Me.OKButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.OKButton.Location = New System.Drawing.Point(274, 390)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(88, 32)
        Me.OKButton.TabIndex = 2
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'ToolStripDataGrid
        '
        Me.ToolStripDataGrid.AllowUserToAddRows = False
        Me.ToolStripDataGrid.AllowUserToDeleteRows = False
        Me.ToolStripDataGrid.AllowUserToResizeColumns = False
        Me.ToolStripDataGrid.AllowUserToResizeRows = False
        Me.ToolStripDataGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ToolStripDataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ToolStripDataGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ToolStripName, Me.ToolBarEnabled, Me.DockType})
        Me.ToolStripDataGrid.Location = New System.Drawing.Point(12, 12)
        Me.ToolStripDataGrid.Name = "ToolStripDataGrid"
        Me.ToolStripDataGrid.Size = New System.Drawing.Size(349, 363)
        Me.ToolStripDataGrid.TabIndex = 3
        '
        'ToolStripName
        '
        Me.ToolStripName.HeaderText = "Tool Strip"
        Me.ToolStripName.Name = "ToolStripName"
        Me.ToolStripName.ReadOnly = True
        Me.ToolStripName.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ToolStripName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'ToolBarEnabled
        '
        Me.ToolBarEnabled.HeaderText = "Enabled"
        Me.ToolBarEnabled.Name = "ToolBarEnabled"
        Me.ToolBarEnabled.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'DockType
        '
        Me.DockType.HeaderText = "Dock"
        Me.DockType.Items.AddRange(New Object() {"Left", "Top", "Right", "Bottom"})
        Me.DockType.Name = "DockType"
        Me.DockType.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'DefaultsButton
        '
        Me.DefaultsButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DefaultsButton.Location = New System.Drawing.Point(12, 390)
        Me.DefaultsButton.Name = "DefaultsButton"
        Me.DefaultsButton.Size = New System.Drawing.Size(88, 32)
        Me.DefaultsButton.TabIndex = 4
        Me.DefaultsButton.Text = "Defaults"
        Me.DefaultsButton.UseVisualStyleBackColor = True
        '
        'UpdateButton
        '
        Me.UpdateButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UpdateButton.Location = New System.Drawing.Point(122, 390)
        Me.UpdateButton.Name = "UpdateButton"
        Me.UpdateButton.Size = New System.Drawing.Size(88, 32)
        Me.UpdateButton.TabIndex = 5
        Me.UpdateButton.Text = "Update"
        Me.UpdateButton.UseVisualStyleBackColor = True
        '
        'HelpVideoButton
        '
        Me.HelpVideoButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.HelpVideoButton.Image = CType(resources.GetObject("HelpVideoButton.Image"), System.Drawing.Image)
        Me.HelpVideoButton.Location = New System.Drawing.Point(226, 393)
        Me.HelpVideoButton.Name = "HelpVideoButton"
        Me.HelpVideoButton.Size = New System.Drawing.Size(34, 27)
        Me.HelpVideoButton.TabIndex = 62
        Me.HelpVideoButton.UseVisualStyleBackColor = True
        '
        'ToolStripConfiguration
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(373, 434)
        Me.Controls.Add(Me.HelpVideoButton)
        Me.Controls.Add(Me.UpdateButton)
        Me.Controls.Add(Me.DefaultsButton)
        Me.Controls.Add(Me.ToolStripDataGrid)
        Me.Controls.Add(Me.OKButton)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ToolStripConfiguration"
        Me.Text = "Tool Strip Configuration"
        CType(Me.ToolStripDataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents OKButton As Button
    Friend WithEvents ToolStripDataGrid As DataGridView
    Friend WithEvents ToolStripName As DataGridViewTextBoxColumn
    Friend WithEvents ToolBarEnabled As DataGridViewCheckBoxColumn
    Friend WithEvents DockType As DataGridViewComboBoxColumn
    Friend WithEvents DefaultsButton As Button
    Friend WithEvents UpdateButton As Button
    Friend WithEvents HelpVideoButton As Button
End Class
