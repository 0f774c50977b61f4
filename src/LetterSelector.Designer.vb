<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class LetterSelector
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
        Me.LettersListBox = New System.Windows.Forms.ListBox()
        Me.EditButton = New System.Windows.Forms.Button()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'LettersListBox
        '
        Me.LettersListBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LettersListBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LettersListBox.IntegralHeight = False
        Me.LettersListBox.ItemHeight = 20
        Me.LettersListBox.Location = New System.Drawing.Point(12, 12)
        Me.LettersListBox.MultiColumn = True
        Me.LettersListBox.ColumnWidth = 40
        Me.LettersListBox.Name = "LettersListBox"
        Me.LettersListBox.Size = New System.Drawing.Size(260, 200)
        Me.LettersListBox.TabIndex = 0
        '
        'EditButton
        '
        Me.EditButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EditButton.Location = New System.Drawing.Point(124, 224)
        Me.EditButton.Name = "EditButton"
        Me.EditButton.Size = New System.Drawing.Size(71, 23)
        Me.EditButton.TabIndex = 1
        Me.EditButton.Text = "Edit"
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.Location = New System.Drawing.Point(201, 224)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(71, 23)
        Me.CloseButton.TabIndex = 2
        Me.CloseButton.Text = "Cancel"
        '
        'LetterSelector
        '
        Me.AcceptButton = Me.EditButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 259)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.EditButton)
        Me.Controls.Add(Me.LettersListBox)
        Me.MinimizeBox = False
        Me.Name = "LetterSelector"
        Me.ShowInTaskbar = False
        Me.Text = "Select a Letter to Edit"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LettersListBox As ListBox
    Friend WithEvents EditButton As Button
    Friend WithEvents CloseButton As Button
End Class
