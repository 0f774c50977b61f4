<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ImportPESLetters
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.FilesListBox = New System.Windows.Forms.ListBox()
        Me.AddFilesButton = New System.Windows.Forms.Button()
        Me.NameLabel = New System.Windows.Forms.Label()
        Me.SetNameTextBox = New System.Windows.Forms.TextBox()
        Me.CreateButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'FilesListBox
        '
        Me.FilesListBox.Location = New System.Drawing.Point(12, 12)
        Me.FilesListBox.Name = "FilesListBox"
        Me.FilesListBox.Size = New System.Drawing.Size(360, 173)
        Me.FilesListBox.TabIndex = 0
        '
        'AddFilesButton
        '
        Me.AddFilesButton.Location = New System.Drawing.Point(12, 195)
        Me.AddFilesButton.Name = "AddFilesButton"
        Me.AddFilesButton.Size = New System.Drawing.Size(120, 25)
        Me.AddFilesButton.TabIndex = 1
        Me.AddFilesButton.Text = "Add PES Files..."
        '
        'NameLabel
        '
        Me.NameLabel.AutoSize = True
        Me.NameLabel.Location = New System.Drawing.Point(12, 232)
        Me.NameLabel.Name = "NameLabel"
        Me.NameLabel.TabIndex = 2
        Me.NameLabel.Text = "Lettering set name"
        '
        'SetNameTextBox
        '
        Me.SetNameTextBox.Location = New System.Drawing.Point(130, 229)
        Me.SetNameTextBox.Name = "SetNameTextBox"
        Me.SetNameTextBox.Size = New System.Drawing.Size(242, 20)
        Me.SetNameTextBox.TabIndex = 3
        '
        'CreateButton
        '
        Me.CreateButton.Location = New System.Drawing.Point(252, 260)
        Me.CreateButton.Name = "CreateButton"
        Me.CreateButton.Size = New System.Drawing.Size(120, 25)
        Me.CreateButton.TabIndex = 4
        Me.CreateButton.Text = "Create Lettering"
        '
        'ImportPESLetters
        '
        Me.ClientSize = New System.Drawing.Size(384, 297)
        Me.Controls.Add(Me.FilesListBox)
        Me.Controls.Add(Me.AddFilesButton)
        Me.Controls.Add(Me.NameLabel)
        Me.Controls.Add(Me.SetNameTextBox)
        Me.Controls.Add(Me.CreateButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "ImportPESLetters"
        Me.Text = "Import Lettering Set In PES Format"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents FilesListBox As System.Windows.Forms.ListBox
    Friend WithEvents AddFilesButton As System.Windows.Forms.Button
    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents SetNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CreateButton As System.Windows.Forms.Button
End Class
