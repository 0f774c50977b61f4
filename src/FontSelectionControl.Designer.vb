<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FontSelectionControl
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
        Me.CustomFileThumbnailGrid = New System.Windows.Forms.DataGridView()
        Me.GraphicID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GraphicThumbnail = New System.Windows.Forms.DataGridViewImageColumn()
        CType(Me.CustomFileThumbnailGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CustomFileThumbnailGrid
        '
        Me.CustomFileThumbnailGrid.AllowUserToAddRows = False
        Me.CustomFileThumbnailGrid.AllowUserToDeleteRows = False
        Me.CustomFileThumbnailGrid.AllowUserToResizeColumns = False
        Me.CustomFileThumbnailGrid.AllowUserToResizeRows = False
        Me.CustomFileThumbnailGrid.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        Me.CustomFileThumbnailGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.CustomFileThumbnailGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.GraphicID, Me.GraphicThumbnail})
        Me.CustomFileThumbnailGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CustomFileThumbnailGrid.Location = New System.Drawing.Point(0, 0)
        Me.CustomFileThumbnailGrid.MultiSelect = False
        Me.CustomFileThumbnailGrid.Name = "CustomFileThumbnailGrid"
        Me.CustomFileThumbnailGrid.ReadOnly = True
        Me.CustomFileThumbnailGrid.RowHeadersWidth = 5
        Me.CustomFileThumbnailGrid.RowTemplate.Height = 70
        Me.CustomFileThumbnailGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.CustomFileThumbnailGrid.Size = New System.Drawing.Size(365, 165)
        Me.CustomFileThumbnailGrid.TabIndex = 25
        '
        'GraphicID
        '
        Me.GraphicID.HeaderText = "Name"
        Me.GraphicID.MinimumWidth = 6
        Me.GraphicID.Name = "GraphicID"
        Me.GraphicID.ReadOnly = True
        Me.GraphicID.Width = 140
        '
        'GraphicThumbnail
        '
        Me.GraphicThumbnail.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.GraphicThumbnail.HeaderText = "Lettering"
        Me.GraphicThumbnail.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Zoom
        Me.GraphicThumbnail.MinimumWidth = 6
        Me.GraphicThumbnail.Name = "GraphicThumbnail"
        Me.GraphicThumbnail.ReadOnly = True
        Me.GraphicThumbnail.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.GraphicThumbnail.Width = 200
        '
        'FontSelectionControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.CustomFileThumbnailGrid)
        Me.Name = "FontSelectionControl"
        Me.Size = New System.Drawing.Size(365, 165)
        CType(Me.CustomFileThumbnailGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents CustomFileThumbnailGrid As DataGridView
    Friend WithEvents GraphicID As DataGridViewTextBoxColumn
    Friend WithEvents GraphicThumbnail As DataGridViewImageColumn
End Class
