' Builds the program's welcome window. On load it reads the stored email and key, checks them and
' shows the matching license text and buttons. It then runs the lines of an instruction file as
' commands: these lines can load remote images into the two picture boxes and define rectangles on
' the widget picture that act as links or messages. CommandParser fills MyClickRegion, and the
' widget's click handler reads it, so a region only works after its command has run. The remaining
' buttons open fixed web pages or the key entry form.
Imports System.Net
Imports System.IO

Public Class WelcomeScreen
    ''' <summary>
    ''' Public so other code can change it before the window loads; each license state named in
    ''' UpdateLicenseScreen sets the form height to this value.
    ''' </summary>
    Public WindowHeight As Integer = 670

#Region "OK Button"
    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub
#End Region

    Private Sub WelcomeScreen_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Both values are passed straight on to CheckLicense, so they must be read first.
        ReadRegistryKey(EmailAddress, LicenseKey)
        ' Check for a valid registration
        LicenseMode = CheckLicense(EmailAddress, LicenseKey)
        UpdateLicenseScreen()
        ' A single Try covers fetching and running the whole instruction file, so the first
        ' failing command (a bad download, or a line with too few fields) silently ends the loop.
        ' Commands that ran before it keep their effect.
        Try
            GetInstructionsFile()
            For mX As Integer = 0 To InstructionFile.Count - 1
                ' A line whose first character is an apostrophe is a comment and is skipped. An
                ' empty line reaches CommandParser and matches no command, so nothing happens.
                If Strings.Left(InstructionFile(mX), 1) = "'" Then Continue For
                CommandParser(InstructionFile(mX))
            Next
        Catch ex As Exception
        End Try
    End Sub

#Region "PictureBox Click Region Updates"
    ''' <summary>
    ''' Keeps two parallel lists in which entry i of ClickUrl belongs to entry i of MyRegions; Add
    ''' and Clear always change both, which keeps the indexes paired.
    ''' </summary>
    Public Class ClickRegion
        Private MyRegions As List(Of Region) = New List(Of Region)
        Private ClickUrl As List(Of String) = New List(Of String)

        Public Sub Clear()
            MyRegions.Clear()
            ClickUrl.Clear()
        End Sub

        Public Sub Add(Rectangle As Rectangle, Url As String)
            MyRegions.Add(New Region(Rectangle))
            ClickUrl.Add(Url)
        End Sub

        ''' <summary>
        ''' Tests regions in the order they were added and returns the text of the first one
        ''' containing the point, so the earliest region wins where regions overlap. Returns an
        ''' empty string when no region is hit.
        ''' </summary>
        Public Function ClickedURL(MyPoint As Point) As String
            ClickedURL = ""
            For mX As Integer = 0 To MyRegions.Count - 1
                If MyRegions(mX).IsVisible(MyPoint) Then
                    ClickedURL = ClickUrl(mX)
                    Exit For
                End If
            Next
        End Function
    End Class

    Public MyClickRegion As ClickRegion = New ClickRegion

    Private Sub WidgetPictureBox_MouseClick(sender As Object, e As MouseEventArgs) Handles WidgetPictureBox.MouseClick
        ' Click coordinates are in the picture box's own client space, the same space as the
        ' rectangles from ClickRegion.Add.
        Dim MyURL As String = MyClickRegion.ClickedURL(New Point(e.X, e.Y))
        If MyURL <> "" Then
            ' InStr is 1-based, so a result of 1 means the text starts with the scheme and is
            ' opened as a web link.
            If InStr(MyURL, "https://") = 1 Or InStr(MyURL, "http://") = 1 Then
                Process.Start(MyURL)
            Else
                ' Any other text is "message;style[;clipboard text;link]". For vbYesNo all four
                ' fields must be present. A style that is not listed does nothing.
                Dim Tokens() As String = Split(MyURL, ";")
                Select Case Tokens(1)
                    Case "vbOKOnly"
                        MsgBox(Tokens(0))
                    Case "vbYesNo"
                        Dim mResult As MsgBoxResult = MsgBox(Tokens(0), MsgBoxStyle.YesNo)
                        If mResult = vbYes Then
                            ' Copy user name of clipboard
                            Clipboard.Clear()
                            Clipboard.SetText(Tokens(2))
                            ' Now open the link passed as the 3rd parameter
                            If InStr(Tokens(3), "https://") = 1 Or InStr(Tokens(3), "http://") = 1 Then
                                Process.Start(Tokens(3))
                            End If
                        End If
                End Select
            End If
        End If
    End Sub
#End Region

#Region "Command Parser"
    ''' <summary>
    ''' Each command is one line of fields split on semicolons, with the command name in field 0. An
    ''' unknown name is ignored.
    ''' </summary>
    Public Sub CommandParser(Command As String)
        Dim Tokens() As String = Split(Command, ";")
        Select Case Tokens(0)
            Case "Image"
                Select Case Tokens(1)
                    Case "TitlePictureBox"
                        ' Downloads the bytes synchronously, so loading waits for the network, and
                        ' builds the bitmap from an in-memory stream. A failed download throws
                        ' back to the Try in WelcomeScreen_Load.
                        TitlePictureBox.Image = New Bitmap(New IO.MemoryStream(New WebClient().DownloadData(Tokens(2))))
                        TitlePictureBox.SizeMode = PictureBoxSizeMode.StretchImage
                    Case "WidgetPictureBox"
                        WidgetPictureBox.Image = New Bitmap(New IO.MemoryStream(New WebClient().DownloadData(Tokens(2))))
                        WidgetPictureBox.BackgroundImageLayout = ImageLayout.Stretch
                End Select
            Case "ClickRegion.Clear"
                MyClickRegion.Clear()
                ' Add one region
            Case "ClickRegion.Add"
                Dim MyText As String = ""
                For mX As Integer = 5 To Tokens.Count - 1
                    If mX <> Tokens.Count - 1 Then
                        MyText = MyText + Tokens(mX) + ";"
                    Else
                        MyText = MyText + Tokens(mX)
                    End If
                Next
                ' Val reads a number from the start of a field and gives 0 for a field with no
                ' number. Width and height are right minus left and bottom minus top.
                MyClickRegion.Add(New Rectangle(Val(Tokens(1)), Val(Tokens(2)), Val(Tokens(3)) - Val(Tokens(1)), Val(Tokens(4)) - Val(Tokens(2))), MyText)

        End Select
    End Sub
#End Region

#Region "EnterLicenseKeyButton_Click"
    ''' <summary>
    ''' Chooses the welcome text from LicenseMode, which WelcomeScreen_Load sets before calling
    ''' this. Where a resource text contains "XX", that placeholder is replaced with LicensedDate. A
    ''' state not listed keeps the current text and height.
    ''' </summary>
    Public Sub UpdateLicenseScreen()
        Select Case LicenseMode
            Case CheckLicenseStatus.InvalidLicense
                WelcomeMessageLabel.Text = My.Resources.EmailOrKeyNotEnteredCorrectly
                Me.Height = WindowHeight
            Case CheckLicenseStatus.UsingPurchasedKeyOnTrialProcuct
                WelcomeMessageLabel.Text = My.Resources.UsingPurchasedKeyOnTrialProcuct
                Me.Height = WindowHeight
            Case CheckLicenseStatus.UsingTrialKeyOnReleasedProduct
                WelcomeMessageLabel.Text = My.Resources.UsingTrialKeyOnReleasedProduct
                Me.Height = WindowHeight
            Case CheckLicenseStatus.UsingTrialKeyOnUpgradeProduct
                WelcomeMessageLabel.Text = My.Resources.UsingTrialKeyOnUpgradeProduct
                Me.Height = WindowHeight
            Case CheckLicenseStatus.TrialUnlicensed
                WelcomeMessageLabel.Text = My.Resources.TrialUnlicensed
                Me.Height = WindowHeight
            Case CheckLicenseStatus.TrialLicensed
                WelcomeMessageLabel.Text = Replace(My.Resources.TrialLicensed, "XX", LicensedDate)
                Me.Height = WindowHeight
            Case CheckLicenseStatus.TrialExpired
                WelcomeMessageLabel.Text = My.Resources.TrialExpired
                Me.Height = WindowHeight
            Case CheckLicenseStatus.PurchasedUnlicensed
                WelcomeMessageLabel.Text = My.Resources.PurchasedUnlicensed
                Me.Height = WindowHeight
            Case CheckLicenseStatus.PurchasedLicensed
                WelcomeMessageLabel.Text = Replace(My.Resources.PurchasedLicensed, "XX", LicensedDate)
                Me.Height = WindowHeight
            Case CheckLicenseStatus.UpgradeLicensedButPastDate
                Me.Height = WindowHeight
                WelcomeMessageLabel.Text = Replace(My.Resources.UpgradePastDate, "XX", LicensedDate)
        End Select
        VersionLabel.Text = $"Version {My.Application.Info.Version.ToString}"
        ' Splits UpgradeDate as four, two and two characters joined by dashes; "12345678" becomes
        ' "1234-56-78". Mid returns shorter or empty parts for a short value rather than throwing.
        VersionDateLabel.Text = $"{Mid(UpgradeDate, 1, 4)}-{Mid(UpgradeDate, 5, 2)}-{Mid(UpgradeDate, 7, 2)}"
        ' Now enable or disable buttons depanding on license status
        EnableDisableButtons(LicenseMode)
    End Sub
    Private Sub EnterLicenseKeyButton_Click(sender As Object, e As EventArgs) Handles EnterLicenseKeyButton.Click
        ' Shown modally, so this window waits until the key form closes.
        LicenseKeyForm.ShowDialog()
    End Sub
#End Region

#Region "RequestTrailLicenseButton_Click"
    Private Sub RequestTrailLicenseButton_Click(sender As Object, e As EventArgs) Handles RequestTrailLicenseButton.Click
        Process.Start("https://www.vendor.example/trail-license-request/")
    End Sub
#End Region

#Region "Enable / Disable Buttons"
    ''' <summary>
    ''' BuyQuadaFenButton, CheckForUpdatesButton and BuyARenewalLicense share nearly the same
    ''' location, so every case shows at most one of them. The social buttons sit behind
    ''' EnterLicenseKeyButton and are shown only when it is hidden. A state not listed keeps the
    ''' current visibility.
    ''' </summary>
    Public Sub EnableDisableButtons(State As Integer)
        Select Case State
            ' States caused by a wrong or mismatched key show only the button for entering a key.
            Case CheckLicenseStatus.InvalidLicense, CheckLicenseStatus.UsingTrialKeyOnReleasedProduct, CheckLicenseStatus.UsingPurchasedKeyOnTrialProcuct,
                 CheckLicenseStatus.UsingTrialKeyOnUpgradeProduct
                BuyQuadaFenButton.Visible = False
                CheckForUpdatesButton.Visible = False
                SubscribeToYouTubeChannelButton.Visible = False
                LikeOnFacebookButton.Visible = False
                FollowOnTwitterButton.Visible = False
                RegisterAtQuadaFenWebsiteButton.Visible = False
                RequestTrailLicenseButton.Visible = False
                JoinOurGroupButton.Visible = False
                EnterLicenseKeyButton.Visible = True
                BuyARenewalLicense.Visible = False

            Case CheckLicenseStatus.TrialUnlicensed
                BuyQuadaFenButton.Visible = True
                CheckForUpdatesButton.Visible = False
                SubscribeToYouTubeChannelButton.Visible = False
                LikeOnFacebookButton.Visible = False
                FollowOnTwitterButton.Visible = False
                RegisterAtQuadaFenWebsiteButton.Visible = False
                RequestTrailLicenseButton.Visible = True
                JoinOurGroupButton.Visible = False
                EnterLicenseKeyButton.Visible = True
                BuyARenewalLicense.Visible = False

            ' An expired trial leaves only the buy button, with no way to enter a key from here.
            Case CheckLicenseStatus.TrialExpired
                BuyQuadaFenButton.Visible = True
                CheckForUpdatesButton.Visible = False
                SubscribeToYouTubeChannelButton.Visible = False
                LikeOnFacebookButton.Visible = False
                FollowOnTwitterButton.Visible = False
                RegisterAtQuadaFenWebsiteButton.Visible = False
                RequestTrailLicenseButton.Visible = False
                JoinOurGroupButton.Visible = False
                EnterLicenseKeyButton.Visible = False
                BuyARenewalLicense.Visible = False

            ' A licensed trial and a licensed purchase differ only in showing the buy button or
            ' the updates button; both show the social and registration buttons.
            Case CheckLicenseStatus.TrialLicensed
                BuyQuadaFenButton.Visible = True
                CheckForUpdatesButton.Visible = False
                SubscribeToYouTubeChannelButton.Visible = True
                LikeOnFacebookButton.Visible = True
                FollowOnTwitterButton.Visible = True
                RegisterAtQuadaFenWebsiteButton.Visible = True
                RequestTrailLicenseButton.Visible = False
                JoinOurGroupButton.Visible = True
                EnterLicenseKeyButton.Visible = False
                BuyARenewalLicense.Visible = False

            Case CheckLicenseStatus.PurchasedLicensed
                BuyQuadaFenButton.Visible = False
                CheckForUpdatesButton.Visible = True
                SubscribeToYouTubeChannelButton.Visible = True
                LikeOnFacebookButton.Visible = True
                FollowOnTwitterButton.Visible = True
                RegisterAtQuadaFenWebsiteButton.Visible = True
                RequestTrailLicenseButton.Visible = False
                JoinOurGroupButton.Visible = True
                EnterLicenseKeyButton.Visible = False
                BuyARenewalLicense.Visible = False

            ' Same set as the wrong-key states: only the key entry button.
            Case CheckLicenseStatus.PurchasedUnlicensed
                BuyQuadaFenButton.Visible = False
                CheckForUpdatesButton.Visible = False
                SubscribeToYouTubeChannelButton.Visible = False
                LikeOnFacebookButton.Visible = False
                FollowOnTwitterButton.Visible = False
                RegisterAtQuadaFenWebsiteButton.Visible = False
                RequestTrailLicenseButton.Visible = False
                JoinOurGroupButton.Visible = False
                EnterLicenseKeyButton.Visible = True
                BuyARenewalLicense.Visible = False

            ' Shows the renewal button next to the key entry button, so a renewed key can be
            ' entered at once.
            Case CheckLicenseStatus.UpgradeLicensedButPastDate
                BuyQuadaFenButton.Visible = False
                CheckForUpdatesButton.Visible = False
                SubscribeToYouTubeChannelButton.Visible = False
                LikeOnFacebookButton.Visible = False
                FollowOnTwitterButton.Visible = False
                RegisterAtQuadaFenWebsiteButton.Visible = False
                RequestTrailLicenseButton.Visible = False
                JoinOurGroupButton.Visible = False
                EnterLicenseKeyButton.Visible = True
                BuyARenewalLicense.Visible = True

        End Select
    End Sub
#End Region

#Region "CheckForUpdatesButton_Click"
    ''' <summary>
    ''' This and the handlers below each hand a fixed web address to Process.Start, which opens it
    ''' with the system's default handler for that address.
    ''' </summary>
    Private Sub CheckForUpdatesButton_Click(sender As Object, e As EventArgs) Handles CheckForUpdatesButton.Click
        Process.Start("https://www.vendor.example/updates/")
    End Sub
#End Region

#Region "BuyQuadaFenButton_Click"
    Private Sub BuyQuadaFenButton_Click(sender As Object, e As EventArgs) Handles BuyQuadaFenButton.Click
        Process.Start("https://www.vendor.example/product-category/digitizing-software/")
    End Sub
#End Region

#Region "JoinOurGroupButton    "
    ''' <summary>
    ''' Shown only in the two licensed states, like the other social buttons.
    ''' </summary>
    Private Sub JoinOurGroupButton_Click(sender As Object, e As EventArgs) Handles JoinOurGroupButton.Click
        Process.Start("https://www.facebook.com/groups/000000000000000/")
    End Sub
#End Region

#Region "BuyARenewalLicense_Click"
    ''' <summary>
    ''' Visible only in the state where the upgrade license is past its date.
    ''' </summary>
    Private Sub BuyARenewalLicense_Click(sender As Object, e As EventArgs) Handles BuyARenewalLicense.Click
        Process.Start("https://www.vendor.example/product-category/updates-renewal/")
    End Sub
#End Region

    ''' <summary>
    ''' Part of the group shown only in the TrialLicensed and PurchasedLicensed states.
    ''' </summary>
    Private Sub RegisterAtQuadaFenWebsiteButton_Click(sender As Object, e As EventArgs) Handles RegisterAtQuadaFenWebsiteButton.Click
        Process.Start("https://www.vendor.example")
    End Sub

    Private Sub LikeOnFacebookButton_Click(sender As Object, e As EventArgs) Handles LikeOnFacebookButton.Click
        Process.Start("https://www.facebook.com/examplepage")
    End Sub

    Private Sub SubscribeToYouTubeChannelButton_Click(sender As Object, e As EventArgs) Handles SubscribeToYouTubeChannelButton.Click
        Process.Start("https://www.youtube.com/channel/EXAMPLE-CHANNEL-ID")
    End Sub

    Private Sub FollowOnTwitterButton_Click(sender As Object, e As EventArgs) Handles FollowOnTwitterButton.Click
        Process.Start("https://twitter.com/example_account")
    End Sub

End Class
