<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TrainingForm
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
        Dim DataGridViewCellStyle2 = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TrainingForm))
        Me.TutorialVideosGrid = New System.Windows.Forms.DataGridView()
        Me.GraphicThumbnail = New System.Windows.Forms.DataGridViewImageColumn()
        Me.NameOfVideo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ViewVideoinBrowserWindowButton = New System.Windows.Forms.Button()
        Me.AlwaysViewVideoInBrowserWindowCheckBox = New System.Windows.Forms.CheckBox()
        Me.WebView1 = New Microsoft.Toolkit.Forms.UI.Controls.WebView()
        Me.HelpVideoButton = New System.Windows.Forms.Button()
        Me.HideShowVideoSectionsButton = New System.Windows.Forms.Button()
        Me.MySplitContainer = New System.Windows.Forms.SplitContainer()
        CType(Me.TutorialVideosGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WebView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MySplitContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MySplitContainer.Panel1.SuspendLayout()
        Me.MySplitContainer.Panel2.SuspendLayout()
        Me.MySplitContainer.SuspendLayout()
        Me.SuspendLayout()
        '
        'TutorialVideosGrid
        '
        Me.TutorialVideosGrid.AllowUserToAddRows = False
        Me.TutorialVideosGrid.AllowUserToDeleteRows = False
        Me.TutorialVideosGrid.AllowUserToResizeColumns = False
        Me.TutorialVideosGrid.AllowUserToResizeRows = False
        Me.TutorialVideosGrid.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        Me.TutorialVideosGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TutorialVideosGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.GraphicThumbnail, Me.NameOfVideo})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TutorialVideosGrid.DefaultCellStyle = DataGridViewCellStyle2
        Me.TutorialVideosGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TutorialVideosGrid.Location = New System.Drawing.Point(0, 0)
        Me.TutorialVideosGrid.Name = "TutorialVideosGrid"
        Me.TutorialVideosGrid.RowHeadersWidth = 5
        Me.TutorialVideosGrid.Size = New System.Drawing.Size(594, 516)
        Me.TutorialVideosGrid.TabIndex = 6
        '
        'GraphicThumbnail
        '
        Me.GraphicThumbnail.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.GraphicThumbnail.HeaderText = "Video Thumbnail"
        Me.GraphicThumbnail.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Zoom
        Me.GraphicThumbnail.Name = "GraphicThumbnail"
        Me.GraphicThumbnail.ReadOnly = True
        Me.GraphicThumbnail.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.GraphicThumbnail.ToolTipText = "Clicking the graphic or title will set the insertion point after the item clicked" &
    ""
        Me.GraphicThumbnail.Width = 180
        '
        'NameOfVideo
        '
        Me.NameOfVideo.HeaderText = "Video Title"
        Me.NameOfVideo.Name = "NameOfVideo"
        Me.NameOfVideo.Width = 125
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
        'AlwaysViewVideoInBrowserWindowCheckBox
        '
        Me.AlwaysViewVideoInBrowserWindowCheckBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AlwaysViewVideoInBrowserWindowCheckBox.AutoSize = True
        Me.AlwaysViewVideoInBrowserWindowCheckBox.Location = New System.Drawing.Point(223, 542)
        Me.AlwaysViewVideoInBrowserWindowCheckBox.Name = "AlwaysViewVideoInBrowserWindowCheckBox"
        Me.AlwaysViewVideoInBrowserWindowCheckBox.Size = New System.Drawing.Size(210, 17)
        Me.AlwaysViewVideoInBrowserWindowCheckBox.TabIndex = 13
        Me.AlwaysViewVideoInBrowserWindowCheckBox.Text = "Always View Video In Browser Window"
        Me.AlwaysViewVideoInBrowserWindowCheckBox.UseVisualStyleBackColor = True
        '
        'WebView1
        '
        Me.WebView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebView1.Location = New System.Drawing.Point(0, 0)
        Me.WebView1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebView1.Name = "WebView1"
        Me.WebView1.Size = New System.Drawing.Size(298, 516)
        Me.WebView1.TabIndex = 14
        '
        'HelpVideoButton
        '
        Me.HelpVideoButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.HelpVideoButton.Image = CType(resources.GetObject("HelpVideoButton.Image"), System.Drawing.Image)
        Me.HelpVideoButton.Location = New System.Drawing.Point(455, 536)
        Me.HelpVideoButton.Name = "HelpVideoButton"
        Me.HelpVideoButton.Size = New System.Drawing.Size(34, 27)
        Me.HelpVideoButton.TabIndex = 61
        Me.HelpVideoButton.UseVisualStyleBackColor = True
        '
        'HideShowVideoSectionsButton
        '
        Me.HideShowVideoSectionsButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.HideShowVideoSectionsButton.Location = New System.Drawing.Point(505, 534)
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
        Me.MySplitContainer.Panel2.Controls.Add(Me.TutorialVideosGrid)
        Me.MySplitContainer.Size = New System.Drawing.Size(896, 516)
        Me.MySplitContainer.SplitterDistance = 298
        Me.MySplitContainer.TabIndex = 64
        '
        'TrainingForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(920, 572)
        Me.Controls.Add(Me.MySplitContainer)
        Me.Controls.Add(Me.HideShowVideoSectionsButton)
        Me.Controls.Add(Me.HelpVideoButton)
        Me.Controls.Add(Me.AlwaysViewVideoInBrowserWindowCheckBox)
        Me.Controls.Add(Me.ViewVideoinBrowserWindowButton)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "TrainingForm"
        Me.Text = "Step By Step Training"
        CType(Me.TutorialVideosGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WebView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MySplitContainer.Panel1.ResumeLayout(False)
        Me.MySplitContainer.Panel2.ResumeLayout(False)
        CType(Me.MySplitContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MySplitContainer.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TutorialVideosGrid As DataGridView
    Friend WithEvents GraphicThumbnail As DataGridViewImageColumn
    Friend WithEvents NameOfVideo As DataGridViewTextBoxColumn
    Friend WithEvents ViewVideoinBrowserWindowButton As Button
    Friend WithEvents AlwaysViewVideoInBrowserWindowCheckBox As CheckBox
    Friend WithEvents WebView1 As Microsoft.Toolkit.Forms.UI.Controls.WebView
    Friend WithEvents HelpVideoButton As Button
    Friend WithEvents HideShowVideoSectionsButton As Button
    Friend WithEvents MySplitContainer As SplitContainer
End Class
