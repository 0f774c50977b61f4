''' <summary>
''' Shows a list of tutorial videos and plays the selected one. Load calls UpdateDialog, which
''' replays each Misc.InstructionFile line through CommandParser to rebuild the shared video list.
''' It then fills the grid with downloaded thumbnails and titles and lays out the split panes.
''' Clicking a row downloads that video's settings file and passes its lines to
''' TrainingFunctions.HideMenuOptions, then opens the video in the embedded viewer or the external
''' browser. Closing the form applies ResetTrainingMode.txt the same way.
''' </summary>
Public Class TrainingForm
    Public Delegate Sub UpdateWebBrowserDelegate(WidthAddAmount As Integer)
    ''' <summary>
    ''' Shared, so every TrainingForm instance reads and rebuilds the same list.
    ''' </summary>
    Public Shared MyTutorialVideos As New List(Of ListOFVideos)
    ''' <summary>
    ''' Row of the last clicked video; it starts at 0, so the browser button opens the first video
    ''' if no row was clicked.
    ''' </summary>
    Public MyIndex As Integer = 0
    Public HideVideoSelection As Boolean = False
    Public UpdateWebBrowserIAsyncResult As IAsyncResult

    ''' <summary>
    ''' Errors from the download or the image decode reach the caller, which catches them one row at
    ''' a time.
    ''' </summary>
    Private Function ReturnVideoThumbnailFromVideoID(youtubeVideoId As String) As Bitmap
        Dim output As Bitmap = New Bitmap(1, 1)
        Dim thumbnailUrl As String = "https://img.youtube.com/vi/" & youtubeVideoId & "/default.jpg"
        Using client As New Net.WebClient
            output = New Bitmap(New IO.MemoryStream(client.DownloadData(thumbnailUrl)))
        End Using
        Return output
    End Function

    Public Sub UpdateDialog()

        Try
            ' Lines replay in order, so a Clear line drops any videos added before it. Each line
            ' has its own Try, so one bad line does not stop the rest.
            For i = 0 To Misc.InstructionFile.Count - 1
                Try
                    CommandParser(Misc.InstructionFile(i))
                Catch ex As Exception

                End Try
            Next

            ' Column 0 holds the thumbnail and column 1 the title, in list order.
            TutorialVideosGrid.RowCount = MyTutorialVideos.Count
            For i = 0 To MyTutorialVideos.Count - 1
                TutorialVideosGrid.Rows(i).Height = 100

                ' Each thumbnail is downloaded synchronously. One failure leaves only that
                ' thumbnail blank, and the split layout below still runs.
                Try
                    TutorialVideosGrid.Item(0, i).Value = ReturnVideoThumbnailFromVideoID(MyTutorialVideos.Item(i).VideoID)
                Catch ex As Exception

                End Try
                TutorialVideosGrid.Item(1, i).Value = MyTutorialVideos.Item(i).VideoTitle
            Next
        Catch ex As Exception

        End Try
        UpdateSplitWindow()
    End Sub

    Private Sub TrainingForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        UpdateDialog()
    End Sub

    Public Sub CommandParser(Command As String)
        Dim MyList() As String
        ' "TrainingMode.Add;Intro;abc;intro.txt" splits into title "Intro", ID "abc" and settings
        ' file "intro.txt". An Add line with fewer fields throws, and UpdateDialog swallows that.
        ' Unmatched keys are ignored.
        MyList = Split(Command, ";")
        Select Case MyList(0)
            Case "TrainingModes.Clear"
                MyTutorialVideos.Clear()
            Case "TrainingMode.Add"
                MyTutorialVideos.Add(New ListOFVideos(MyList(1), MyList(2), MyList(3)))
        End Select
    End Sub

    Public Sub UpdateWebBrowserDelegated(WidthAddAmount As Integer)
        ' Off the UI thread, the method queues itself on the UI thread with the same amount; a
        ' negative amount narrows the viewer.
        If InvokeRequired Then
            UpdateWebBrowserIAsyncResult = BeginInvoke(New UpdateWebBrowserDelegate(AddressOf UpdateWebBrowserDelegated), New Object() {WidthAddAmount})
        Else
            Try
                WebView1.Width += WidthAddAmount
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub GotoYouTubeButton_Click(sender As Object, e As EventArgs) Handles ViewVideoinBrowserWindowButton.Click
        Try
            System.Diagnostics.Process.Start("https://youtu.be/" & MyTutorialVideos.Item(MyIndex).VideoID)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TutorialVideosGrid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles TutorialVideosGrid.CellContentClick
        Try
            Me.MyIndex = e.RowIndex
            ' The download and the playback share one Try, so a failed settings download also
            ' skips playback.
            TrainingFunctions.HideMenuOptions(Split((New Net.WebClient).DownloadString(Misc.PromotionalFolder & MyTutorialVideos.Item(e.RowIndex).TrainingModeSettings), vbNewLine))

            ' When checked, the video opens in the default browser; otherwise it opens in
            ' WebView1.
            If AlwaysViewVideoInBrowserWindowCheckBox.Checked = True Then
                System.Diagnostics.Process.Start("https://youtu.be/" & MyTutorialVideos.Item(MyIndex).VideoID)
            Else
                WebView1.Navigate("https://youtu.be/" & MyTutorialVideos.Item(MyIndex).VideoID)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Public Sub ResetScreenBack()
        'Also undo training mdoe
        Try
            ' Applies the reset file the same way a row click applies its settings file.
            TrainingFunctions.HideMenuOptions(Split((New Net.WebClient).DownloadString(Misc.PromotionalFolder & "ResetTrainingMode.txt"), vbNewLine))
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TrainingForm_Closing(sender As Object, e As ComponentModel.CancelEventArgs) Handles Me.Closing
        ResetScreenBack()
    End Sub

    Public Sub UpdateSplitWindow()
        If HideVideoSelection = True Then
            HideShowVideoSectionsButton.Text = "Show Video Selections"
            ' A splitter at the full width leaves the second pane no width. Otherwise a 1000-pixel
            ' container puts the splitter at 650.
            MySplitContainer.SplitterDistance = MySplitContainer.Width
        Else
            HideShowVideoSectionsButton.Text = "Hide Video Selections"
            MySplitContainer.SplitterDistance = MySplitContainer.Width - 350
        End If
    End Sub

    Private Sub HideShowVideoSectionsButton_Click(sender As Object, e As EventArgs) Handles HideShowVideoSectionsButton.Click
        ' Flips the flag, then redoes the layout and the button text.
        If HideVideoSelection = True Then
            HideVideoSelection = False
        Else
            HideVideoSelection = True
        End If
        UpdateSplitWindow()
    End Sub

    ''' <summary>
    ''' One entry is added per Add line, with fields in the order they appear in that line.
    ''' </summary>
    Public Class ListOFVideos
        Public VideoTitle As String
        Public VideoID As String
        Public TrainingModeSettings As String

        Public Sub New(MyVideoTitle As String, MyVideoID As String, MyTrainingModeSettings As String)
            VideoTitle = MyVideoTitle
            VideoID = MyVideoID
            TrainingModeSettings = MyTrainingModeSettings
        End Sub
    End Class
End Class
