<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HelpForm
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
        Me.HelpVideosGrid = New System.Windows.Forms.DataGridView()
        Me.NameOfVideo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ViewVideoinBrowserWindowButton = New System.Windows.Forms.Button()
        Me.WebView1 = New Microsoft.Toolkit.Forms.UI.Controls.WebView()
        Me.HideShowVideoSectionsButton = New System.Windows.Forms.Button()
        Me.MySplitContainer = New System.Windows.Forms.SplitContainer()
        CType(Me.HelpVideosGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WebView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MySplitContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MySplitContainer.Panel1.SuspendLayout()
        Me.MySplitContainer.Panel2.SuspendLayout()
        Me.MySplitContainer.SuspendLayout()
        Me.SuspendLayout()
        '
        'HelpVideosGrid
        '
        Me.HelpVideosGrid.AllowUserToAddRows = False
        Me.HelpVideosGrid.AllowUserToDeleteRows = False
        Me.HelpVideosGrid.AllowUserToResizeColumns = False
        Me.HelpVideosGrid.AllowUserToResizeRows = False
        Me.HelpVideosGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.HelpVideosGrid.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        Me.HelpVideosGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.HelpVideosGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.NameOfVideo})
        Me.HelpVideosGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HelpVideosGrid.Location = New System.Drawing.Point(0, 0)
        Me.HelpVideosGrid.MultiSelect = False
        Me.HelpVideosGrid.Name = "HelpVideosGrid"
        Me.HelpVideosGrid.ReadOnly = True
        Me.HelpVideosGrid.RowHeadersWidth = 5
        Me.HelpVideosGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.HelpVideosGrid.Size = New System.Drawing.Size(346, 516)
        Me.HelpVideosGrid.TabIndex = 6
        '
        'NameOfVideo
        '
        Me.NameOfVideo.HeaderText = "Video Title"
        Me.NameOfVideo.Name = "NameOfVideo"
        Me.NameOfVideo.ReadOnly = True
        '
        'ViewVideoinBrowserWindowButton
        '
        Me.ViewVideoinBrowserWindowButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ViewVideoinBrowserWindowButton.Location = New System.Drawing.Point(12, 534)
        Me.ViewVideoinBrowserWindowButton.Name = "ViewVideoinBrowserWindowButton"
        Me.ViewVideoinBrowserWindowButton.Size = New System.Drawing.Size(194, 31)
        Me.ViewVideoinBrowserWindowButton.TabIndex = 11
        Me.ViewVideoinBrowserWindowButton.Text = "View Video in Browser Window"
        Me.ViewVideoinBrowserWindowButton.UseVisualStyleBackColor = True
        '
        'WebView1
        '
        Me.WebView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebView1.Location = New System.Drawing.Point(0, 0)
        Me.WebView1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebView1.Name = "WebView1"
        Me.WebView1.Size = New System.Drawing.Size(546, 516)
        Me.WebView1.TabIndex = 14
        '
        'HideShowVideoSectionsButton
        '
        Me.HideShowVideoSectionsButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.HideShowVideoSectionsButton.Location = New System.Drawing.Point(223, 534)
        Me.HideShowVideoSectionsButton.Name = "HideShowVideoSectionsButton"
        Me.HideShowVideoSectionsButton.Size = New System.Drawing.Size(131, 31)
        Me.HideShowVideoSectionsButton.TabIndex = 63
        Me.HideShowVideoSectionsButton.Text = "Hide Video Selections"
        Me.HideShowVideoSectionsButton.UseVisualStyleBackColor = True
        '
        'MySplitContainer
        '
        Me.MySplitContainer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MySplitContainer.Location = New System.Drawing.Point(12, 12)
        Me.MySplitContainer.Name = "MySplitContainer"
        '
        'MySplitContainer.Panel1
        '
        Me.MySplitContainer.Panel1.Controls.Add(Me.WebView1)
        '
        'MySplitContainer.Panel2
        '
        Me.MySplitContainer.Panel2.Controls.Add(Me.HelpVideosGrid)
        Me.MySplitContainer.Size = New System.Drawing.Size(896, 516)
        Me.MySplitContainer.SplitterDistance = 546
        Me.MySplitContainer.TabIndex = 64
        '
        'HelpForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(920, 572)
        Me.Controls.Add(Me.MySplitContainer)
        Me.Controls.Add(Me.HideShowVideoSectionsButton)
        Me.Controls.Add(Me.ViewVideoinBrowserWindowButton)
        Me.Name = "HelpForm"
        Me.Text = "Help Videos"
        CType(Me.HelpVideosGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WebView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MySplitContainer.Panel1.ResumeLayout(False)
        Me.MySplitContainer.Panel2.ResumeLayout(False)
        CType(Me.MySplitContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MySplitContainer.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents HelpVideosGrid As DataGridView
    Friend WithEvents NameOfVideo As DataGridViewTextBoxColumn
    Friend WithEvents ViewVideoinBrowserWindowButton As Button
    Friend WithEvents WebView1 As Microsoft.Toolkit.Forms.UI.Controls.WebView
    Friend WithEvents HideShowVideoSectionsButton As Button
    Friend WithEvents MySplitContainer As SplitContainer
End Class
