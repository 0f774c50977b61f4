''' <summary>
''' The help-video player, built like TrainingForm: a web view for the video and a list of the help
''' videos beside it. The list comes from the instruction file (Misc.InstructionFile), lines of the
''' form "HelpVideo.Add;tool name;title;video id" ("HelpVideos.Clear" empties it). PlayVideo plays
''' the video of a tool, named as in RunHelpVideo.
''' </summary>
Public Class HelpForm
    Public HideVideoSelection As Boolean = False
    Private MyHelpVideos As New List(Of HelpVideo)
    Private MyIndex As Integer = -1

    Private Class HelpVideo
        Public ToolName As String
        Public VideoTitle As String
        Public VideoID As String

        Public Sub New(MyToolName As String, MyVideoTitle As String, MyVideoID As String)
            ToolName = MyToolName
            VideoTitle = MyVideoTitle
            VideoID = MyVideoID
        End Sub
    End Class

    Private Sub HelpForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        UpdateDialog()
    End Sub

    Private Sub UpdateDialog()
        MyHelpVideos.Clear()
        Try
            For i = 0 To Misc.InstructionFile.Count - 1
                CommandParser(Misc.InstructionFile(i))
            Next
        Catch ex As Exception
        End Try
        HelpVideosGrid.RowCount = MyHelpVideos.Count
        For i = 0 To MyHelpVideos.Count - 1
            HelpVideosGrid.Item(0, i).Value = MyHelpVideos(i).VideoTitle
        Next
        UpdateSplitWindow()
    End Sub

    Private Sub CommandParser(Command As String)
        Dim MyList() As String = Split(Command, ";")
        Select Case MyList(0)
            Case "HelpVideos.Clear"
                MyHelpVideos.Clear()
            Case "HelpVideo.Add"
                If MyList.Count >= 4 Then MyHelpVideos.Add(New HelpVideo(MyList(1), MyList(2), MyList(3)))
        End Select
    End Sub

    ''' <summary>
    ''' Plays the help video of the named tool, or says in the title bar that there is none.
    ''' </summary>
    Public Sub PlayVideo(ToolButtonName As String)
        For i = 0 To MyHelpVideos.Count - 1
            If String.Equals(MyHelpVideos(i).ToolName, ToolButtonName, StringComparison.OrdinalIgnoreCase) Then
                PlayVideoAt(i)
                Exit Sub
            End If
        Next
        MyIndex = -1
        Me.Text = "Help - there is no video for " & ToolButtonName
    End Sub

    Private Sub PlayVideoAt(Index As Integer)
        MyIndex = Index
        Me.Text = "Help - " & MyHelpVideos(Index).VideoTitle
        HelpVideosGrid.ClearSelection()
        HelpVideosGrid.Rows(Index).Selected = True
        WebView1.Navigate("https://youtu.be/" & MyHelpVideos(Index).VideoID)
    End Sub

    Private Sub HelpVideosGrid_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles HelpVideosGrid.CellClick
        ' A header click gives RowIndex -1 and is ignored.
        If e.RowIndex < 0 Then Exit Sub
        PlayVideoAt(e.RowIndex)
    End Sub

    Private Sub ViewVideoinBrowserWindowButton_Click(sender As Object, e As EventArgs) Handles ViewVideoinBrowserWindowButton.Click
        If MyIndex < 0 Then Exit Sub
        Try
            System.Diagnostics.Process.Start("https://youtu.be/" & MyHelpVideos(MyIndex).VideoID)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub UpdateSplitWindow()
        ' With the selection hidden only the player is shown.
        MySplitContainer.Panel2Collapsed = HideVideoSelection
        If HideVideoSelection = True Then
            HideShowVideoSectionsButton.Text = "Show Video Selections"
        Else
            HideShowVideoSectionsButton.Text = "Hide Video Selections"
        End If
    End Sub

    Private Sub HideShowVideoSectionsButton_Click(sender As Object, e As EventArgs) Handles HideShowVideoSectionsButton.Click
        HideVideoSelection = Not HideVideoSelection
        UpdateSplitWindow()
    End Sub

End Class
