<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ColorsForm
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
        Me.ColorsDataGridView = New System.Windows.Forms.DataGridView()
        Me.ColorNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ThreadColor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Description = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CatalogNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CloseButton = New System.Windows.Forms.Button()
        CType(Me.ColorsDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ColorsDataGridView
        '
        Me.ColorsDataGridView.AllowUserToAddRows = False
        Me.ColorsDataGridView.AllowUserToDeleteRows = False
        Me.ColorsDataGridView.AllowUserToResizeRows = False
        Me.ColorsDataGridView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ColorsDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ColorsDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColorNumber, Me.ThreadColor, Me.Description, Me.CatalogNumber})
        Me.ColorsDataGridView.Location = New System.Drawing.Point(12, 12)
        Me.ColorsDataGridView.MultiSelect = False
        Me.ColorsDataGridView.Name = "ColorsDataGridView"
        Me.ColorsDataGridView.ReadOnly = True
        Me.ColorsDataGridView.RowHeadersWidth = 5
        Me.ColorsDataGridView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.ColorsDataGridView.Size = New System.Drawing.Size(400, 400)
        Me.ColorsDataGridView.TabIndex = 0
        '
        'ColorNumber
        '
        Me.ColorNumber.HeaderText = "Number"
        Me.ColorNumber.Name = "ColorNumber"
        Me.ColorNumber.ReadOnly = True
        Me.ColorNumber.Width = 55
        '
        'ThreadColor
        '
        Me.ThreadColor.HeaderText = "Colour"
        Me.ThreadColor.Name = "ThreadColor"
        Me.ThreadColor.ReadOnly = True
        Me.ThreadColor.Width = 55
        '
        'Description
        '
        Me.Description.HeaderText = "Description"
        Me.Description.Name = "Description"
        Me.Description.ReadOnly = True
        Me.Description.Width = 160
        '
        'CatalogNumber
        '
        Me.CatalogNumber.HeaderText = "Catalogue Number"
        Me.CatalogNumber.Name = "CatalogNumber"
        Me.CatalogNumber.ReadOnly = True
        Me.CatalogNumber.Width = 100
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.Location = New System.Drawing.Point(341, 424)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(71, 23)
        Me.CloseButton.TabIndex = 1
        Me.CloseButton.Text = "Close"
        '
        'ColorsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(424, 459)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.ColorsDataGridView)
        Me.Name = "ColorsForm"
        Me.ShowInTaskbar = False
        Me.Text = "Thread Colours"
        CType(Me.ColorsDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ColorsDataGridView As DataGridView
    Friend WithEvents ColorNumber As DataGridViewTextBoxColumn
    Friend WithEvents ThreadColor As DataGridViewTextBoxColumn
    Friend WithEvents Description As DataGridViewTextBoxColumn
    Friend WithEvents CatalogNumber As DataGridViewTextBoxColumn
    Friend WithEvents CloseButton As Button
End Class
