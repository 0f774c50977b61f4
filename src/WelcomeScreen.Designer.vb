<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WelcomeScreen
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WelcomeScreen))
        Me.SubscribeToYouTubeChannelButton = New System.Windows.Forms.Button()
        Me.RegisterAtQuadaFenWebsiteButton = New System.Windows.Forms.Button()
        Me.LikeOnFacebookButton = New System.Windows.Forms.Button()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.WelcomeMessageLabel = New System.Windows.Forms.Label()
        Me.FollowOnTwitterButton = New System.Windows.Forms.Button()
        Me.EnterLicenseKeyButton = New System.Windows.Forms.Button()
        Me.RequestTrailLicenseButton = New System.Windows.Forms.Button()
        Me.CheckForUpdatesButton = New System.Windows.Forms.Button()
        Me.BuyQuadaFenButton = New System.Windows.Forms.Button()
        Me.JoinOurGroupButton = New System.Windows.Forms.Button()
        Me.BuyARenewalLicense = New System.Windows.Forms.Button()
        Me.TitlePictureBox = New System.Windows.Forms.PictureBox()
        Me.WidgetPictureBox = New System.Windows.Forms.PictureBox()
        Me.VersionLabel = New System.Windows.Forms.Label()
        Me.VersionDateLabel = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        CType(Me.TitlePictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WidgetPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SubscribeToYouTubeChannelButton
        '
        Me.SubscribeToYouTubeChannelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SubscribeToYouTubeChannelButton.BackgroundImage = CType(resources.GetObject("SubscribeToYouTubeChannelButton.BackgroundImage"), System.Drawing.Image)
        Me.SubscribeToYouTubeChannelButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.SubscribeToYouTubeChannelButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SubscribeToYouTubeChannelButton.Location = New System.Drawing.Point(32, 443)
        Me.SubscribeToYouTubeChannelButton.Name = "SubscribeToYouTubeChannelButton"
        Me.SubscribeToYouTubeChannelButton.Size = New System.Drawing.Size(65, 68)
        Me.SubscribeToYouTubeChannelButton.TabIndex = 1
        Me.SubscribeToYouTubeChannelButton.UseVisualStyleBackColor = True
        '
        'RegisterAtQuadaFenWebsiteButton
        '
        Me.RegisterAtQuadaFenWebsiteButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RegisterAtQuadaFenWebsiteButton.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.RegisterAtQuadaFenWebsiteButton.BackgroundImage = CType(resources.GetObject("RegisterAtQuadaFenWebsiteButton.BackgroundImage"), System.Drawing.Image)
        Me.RegisterAtQuadaFenWebsiteButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.RegisterAtQuadaFenWebsiteButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RegisterAtQuadaFenWebsiteButton.Location = New System.Drawing.Point(409, 443)
        Me.RegisterAtQuadaFenWebsiteButton.Name = "RegisterAtQuadaFenWebsiteButton"
        Me.RegisterAtQuadaFenWebsiteButton.Size = New System.Drawing.Size(65, 68)
        Me.RegisterAtQuadaFenWebsiteButton.TabIndex = 2
        Me.RegisterAtQuadaFenWebsiteButton.UseVisualStyleBackColor = False
        '
        'LikeOnFacebookButton
        '
        Me.LikeOnFacebookButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LikeOnFacebookButton.BackgroundImage = CType(resources.GetObject("LikeOnFacebookButton.BackgroundImage"), System.Drawing.Image)
        Me.LikeOnFacebookButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.LikeOnFacebookButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LikeOnFacebookButton.Location = New System.Drawing.Point(110, 443)
        Me.LikeOnFacebookButton.Name = "LikeOnFacebookButton"
        Me.LikeOnFacebookButton.Size = New System.Drawing.Size(65, 68)
        Me.LikeOnFacebookButton.TabIndex = 3
        Me.LikeOnFacebookButton.UseVisualStyleBackColor = True
        '
        'OKButton
        '
        Me.OKButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.OKButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OKButton.Location = New System.Drawing.Point(146, 586)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(200, 60)
        Me.OKButton.TabIndex = 4
        Me.OKButton.Text = "OK"
        Me.OKButton.UseVisualStyleBackColor = True
        '
        'WelcomeMessageLabel
        '
        Me.WelcomeMessageLabel.BackColor = System.Drawing.SystemColors.HighlightText
        Me.WelcomeMessageLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WelcomeMessageLabel.Location = New System.Drawing.Point(32, 197)
        Me.WelcomeMessageLabel.Name = "WelcomeMessageLabel"
        Me.WelcomeMessageLabel.Size = New System.Drawing.Size(442, 327)
        Me.WelcomeMessageLabel.TabIndex = 10
        Me.WelcomeMessageLabel.Text = "xxxx"
        '
        'FollowOnTwitterButton
        '
        Me.FollowOnTwitterButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FollowOnTwitterButton.BackgroundImage = CType(resources.GetObject("FollowOnTwitterButton.BackgroundImage"), System.Drawing.Image)
        Me.FollowOnTwitterButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.FollowOnTwitterButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FollowOnTwitterButton.Location = New System.Drawing.Point(331, 443)
        Me.FollowOnTwitterButton.Name = "FollowOnTwitterButton"
        Me.FollowOnTwitterButton.Size = New System.Drawing.Size(65, 68)
        Me.FollowOnTwitterButton.TabIndex = 11
        Me.FollowOnTwitterButton.UseVisualStyleBackColor = True
        '
        'EnterLicenseKeyButton
        '
        Me.EnterLicenseKeyButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.EnterLicenseKeyButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EnterLicenseKeyButton.Location = New System.Drawing.Point(146, 452)
        Me.EnterLicenseKeyButton.Name = "EnterLicenseKeyButton"
        Me.EnterLicenseKeyButton.Size = New System.Drawing.Size(200, 60)
        Me.EnterLicenseKeyButton.TabIndex = 12
        Me.EnterLicenseKeyButton.Text = "Enter License Key"
        Me.EnterLicenseKeyButton.UseVisualStyleBackColor = True
        Me.EnterLicenseKeyButton.Visible = False
        '
        'RequestTrailLicenseButton
        '
        Me.RequestTrailLicenseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RequestTrailLicenseButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RequestTrailLicenseButton.Location = New System.Drawing.Point(146, 385)
        Me.RequestTrailLicenseButton.Name = "RequestTrailLicenseButton"
        Me.RequestTrailLicenseButton.Size = New System.Drawing.Size(200, 60)
        Me.RequestTrailLicenseButton.TabIndex = 13
        Me.RequestTrailLicenseButton.Text = "Request Trial License"
        Me.RequestTrailLicenseButton.UseVisualStyleBackColor = True
        Me.RequestTrailLicenseButton.Visible = False
        '
        'CheckForUpdatesButton
        '
        Me.CheckForUpdatesButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CheckForUpdatesButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckForUpdatesButton.Location = New System.Drawing.Point(146, 517)
        Me.CheckForUpdatesButton.Name = "CheckForUpdatesButton"
        Me.CheckForUpdatesButton.Size = New System.Drawing.Size(200, 60)
        Me.CheckForUpdatesButton.TabIndex = 14
        Me.CheckForUpdatesButton.Text = "Check For Updates"
        Me.CheckForUpdatesButton.UseVisualStyleBackColor = True
        '
        'BuyQuadaFenButton
        '
        Me.BuyQuadaFenButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BuyQuadaFenButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BuyQuadaFenButton.Location = New System.Drawing.Point(146, 518)
        Me.BuyQuadaFenButton.Name = "BuyQuadaFenButton"
        Me.BuyQuadaFenButton.Size = New System.Drawing.Size(200, 60)
        Me.BuyQuadaFenButton.TabIndex = 15
        Me.BuyQuadaFenButton.Text = "Buy QuadaFen"
        Me.BuyQuadaFenButton.UseVisualStyleBackColor = True
        '
        'JoinOurGroupButton
        '
        Me.JoinOurGroupButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.JoinOurGroupButton.BackgroundImage = CType(resources.GetObject("JoinOurGroupButton.BackgroundImage"), System.Drawing.Image)
        Me.JoinOurGroupButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.JoinOurGroupButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.JoinOurGroupButton.Location = New System.Drawing.Point(188, 443)
        Me.JoinOurGroupButton.Name = "JoinOurGroupButton"
        Me.JoinOurGroupButton.Size = New System.Drawing.Size(130, 68)
        Me.JoinOurGroupButton.TabIndex = 16
        Me.JoinOurGroupButton.UseVisualStyleBackColor = True
        '
        'BuyARenewalLicense
        '
        Me.BuyARenewalLicense.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BuyARenewalLicense.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BuyARenewalLicense.Location = New System.Drawing.Point(146, 518)
        Me.BuyARenewalLicense.Name = "BuyARenewalLicense"
        Me.BuyARenewalLicense.Size = New System.Drawing.Size(200, 60)
        Me.BuyARenewalLicense.TabIndex = 17
        Me.BuyARenewalLicense.Text = "Buy a Renewal License"
        Me.BuyARenewalLicense.UseVisualStyleBackColor = True
        '
        'TitlePictureBox
        '
        Me.TitlePictureBox.BackColor = System.Drawing.Color.White
        Me.TitlePictureBox.Location = New System.Drawing.Point(12, 13)
        Me.TitlePictureBox.Name = "TitlePictureBox"
        Me.TitlePictureBox.Size = New System.Drawing.Size(481, 157)
        Me.TitlePictureBox.TabIndex = 18
        Me.TitlePictureBox.TabStop = False
        '
        'WidgetPictureBox
        '
        Me.WidgetPictureBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.WidgetPictureBox.BackColor = System.Drawing.Color.White
        Me.WidgetPictureBox.Location = New System.Drawing.Point(505, 13)
        Me.WidgetPictureBox.Name = "WidgetPictureBox"
        Me.WidgetPictureBox.Size = New System.Drawing.Size(321, 643)
        Me.WidgetPictureBox.TabIndex = 19
        Me.WidgetPictureBox.TabStop = False
        '
        'VersionLabel
        '
        Me.VersionLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.VersionLabel.AutoSize = True
        Me.VersionLabel.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.VersionLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VersionLabel.Location = New System.Drawing.Point(32, 607)
        Me.VersionLabel.Name = "VersionLabel"
        Me.VersionLabel.Size = New System.Drawing.Size(32, 16)
        Me.VersionLabel.TabIndex = 21
        Me.VersionLabel.Text = "xxxx"
        '
        'VersionDateLabel
        '
        Me.VersionDateLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.VersionDateLabel.AutoSize = True
        Me.VersionDateLabel.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.VersionDateLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VersionDateLabel.Location = New System.Drawing.Point(32, 626)
        Me.VersionDateLabel.Name = "VersionDateLabel"
        Me.VersionDateLabel.Size = New System.Drawing.Size(32, 16)
        Me.VersionDateLabel.TabIndex = 22
        Me.VersionDateLabel.Text = "xxxx"
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.Location = New System.Drawing.Point(12, 183)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(481, 473)
        Me.PictureBox1.TabIndex = 23
        Me.PictureBox1.TabStop = False
        '
        'WelcomeScreen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(837, 668)
        Me.ControlBox = False
        Me.Controls.Add(Me.VersionDateLabel)
        Me.Controls.Add(Me.VersionLabel)
        Me.Controls.Add(Me.WidgetPictureBox)
        Me.Controls.Add(Me.TitlePictureBox)
        Me.Controls.Add(Me.BuyARenewalLicense)
        Me.Controls.Add(Me.JoinOurGroupButton)
        Me.Controls.Add(Me.LikeOnFacebookButton)
        Me.Controls.Add(Me.BuyQuadaFenButton)
        Me.Controls.Add(Me.CheckForUpdatesButton)
        Me.Controls.Add(Me.RequestTrailLicenseButton)
        Me.Controls.Add(Me.EnterLicenseKeyButton)
        Me.Controls.Add(Me.FollowOnTwitterButton)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.RegisterAtQuadaFenWebsiteButton)
        Me.Controls.Add(Me.SubscribeToYouTubeChannelButton)
        Me.Controls.Add(Me.WelcomeMessageLabel)
        Me.Controls.Add(Me.PictureBox1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "WelcomeScreen"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.TitlePictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WidgetPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents SubscribeToYouTubeChannelButton As Button
    Friend WithEvents RegisterAtQuadaFenWebsiteButton As Button
    Friend WithEvents LikeOnFacebookButton As Button
    Friend WithEvents OKButton As Button
    Friend WithEvents WelcomeMessageLabel As Label
    Friend WithEvents FollowOnTwitterButton As Button
    Friend WithEvents EnterLicenseKeyButton As Button
    Friend WithEvents RequestTrailLicenseButton As Button
    Friend WithEvents CheckForUpdatesButton As Button
    Friend WithEvents BuyQuadaFenButton As Button
    Friend WithEvents JoinOurGroupButton As Button
    Friend WithEvents BuyARenewalLicense As Button
    Friend WithEvents TitlePictureBox As PictureBox
    Friend WithEvents WidgetPictureBox As PictureBox
    Friend WithEvents VersionLabel As Label
    Friend WithEvents VersionDateLabel As Label
    Friend WithEvents PictureBox1 As PictureBox
End Class
