' Drives stitch-by-stitch playback of the active MDI document's canvas from a docked panel. LoadMe
' restores the saved speed and sizes the start and end sliders from a stitch count. It then swaps
' this panel into the property area and moves the splitters so the panel fits. CloseMe stops
' playback, saves the speed and swaps the property grid back. The buttons mainly write a state
' string on the canvas control, the sliders write into the shared application defaults, and
' UpdateCurrentStitchLabel lets callers on another thread show the current stitch number.
Imports EmbroideryWare
Public Class StitchSimulatorControl

    ''' <summary>
    ''' Width and height in pixels that LoadMe keeps free for the panel by pulling the splitters
    ''' back.
    ''' </summary>
    Public XDimension As Integer = 272
    Public YDimension As Integer = 298

    Public Sub LoadMe()
        Dim MyDocument As MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If IsNothing(MyDocument) = True Then Exit Sub
        Try
            ' A zero speed counts as unset and becomes 50 stitches per second before it is given
            ' to the slider.
            If StartUp.AppSettings.Defaults.SimulationSpeed = 0 Then StartUp.AppSettings.Defaults.SimulationSpeed = 50
            SpeedTrackBar.Value = StartUp.AppSettings.Defaults.SimulationSpeed
            StitchSpeedLabel.Text = "Speed (" & SpeedTrackBar.Value & " stitches/sec)"
            CalculateStitchStartStop()
            'Dock the PropertyGrid
            UpdateInstructionStatusBar(My.Resources.MovieSimulatorDialog)
            SetPropertyControls("MyStitchSimulatorControl")
            Try
                ' A splitter closer than XDimension to the right edge is moved left; for example,
                ' width 1000 and distance 800 becomes 1000 − 272 = 728.
                If MyDocument.SplitContainer1.SplitterDistance > MyDocument.SplitContainer1.Width - XDimension Then
                    MyDocument.SplitContainer1.SplitterDistance = MyDocument.SplitContainer1.Width - XDimension
                End If
                ' Same rule vertically with YDimension: height 900 and distance 700 becomes 900 −
                ' 298 = 602.
                If MyDocument.SplitContainer2.SplitterDistance > MyDocument.SplitContainer2.Height - YDimension Then
                    MyDocument.SplitContainer2.SplitterDistance = MyDocument.SplitContainer2.Height - YDimension
                End If
            Catch ex As Exception
            End Try
        Catch ex As Exception
        End Try
    End Sub

    Public Sub CloseMe()
        Dim MyDocument As MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If IsNothing(MyDocument) = True Then Exit Sub
        Try

            ' Playback is stopped and flagged off before the full redraw, so the redraw shows the
            ' finished design rather than a partial frame.
            MyDocument.MyCanvasControl.MovieState = "Stop"
            MyDocument.MyCanvasControl.PlayingMovieNow = False
            MyDocument.MyCanvasControl.RedrawObjectsOnTheCanvas(True)

            ' The speed is saved so the next LoadMe restores it.
            StartUp.AppSettings.Defaults.SimulationSpeed = SpeedTrackBar.Value
            'Dock the PropertyGrid
            SetPropertyControls("MyPropertyGrid")
            'Select the first selected graphics image
            StartUp.MyTopForm.SelectingItems()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub PlayButton_Click(sender As Object, e As EventArgs) Handles PlayButton.Click
        Dim MyDocument As MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If IsNothing(MyDocument) = True Then Exit Sub
        Try
            ' From Pause or Play only the state string changes and PlayMovie is not called again.
            ' Any other state, such as Stop, sets Play and starts PlayMovie with the 3D check box
            ' value.
            If MyDocument.MyCanvasControl.MovieState = "Pause" Or
                MyDocument.MyCanvasControl.MovieState = "Play" Then
                MyDocument.MyCanvasControl.MovieState = "Play"
            Else
                MyDocument.MyCanvasControl.MovieState = "Play"
                PlayMovie(ThreeDModeCheckBox.Checked)
            End If
        Catch ex As Exception
        End Try
    End Sub
    Private Sub PauseButton_Click(sender As Object, e As EventArgs) Handles PauseButton.Click
        Dim MyDocument As MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If IsNothing(MyDocument) = True Then Exit Sub
        Try

            MyDocument.MyCanvasControl.MovieState = "Pause"
        Catch ex As Exception

        End Try
    End Sub
    Private Sub StopButton_Click(sender As Object, e As EventArgs) Handles StopButton.Click
        Dim MyDocument As MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If IsNothing(MyDocument) = True Then Exit Sub
        Try
            MyDocument.MyCanvasControl.MovieState = "Stop"
        Catch ex As Exception
        End Try
    End Sub

    Private Sub MovieSpeedTickBar_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpeedTrackBar.Scroll
        StartUp.AppSettings.Defaults.SimulationSpeed = SpeedTrackBar.Value
        StitchSpeedLabel.Text = "Speed (" & SpeedTrackBar.Value & " stitches/sec)"
    End Sub

    Private Sub StartTrackBar_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartTrackBar.Scroll
        StartUp.AppSettings.Defaults.SimulationStart = StartTrackBar.Value
        ' Keeps start at or below end: dragging start past end pulls the end slider and its saved
        ' value along with it.
        If StartTrackBar.Value > EndTrackBar.Value Then
            EndTrackBar.Value = StartTrackBar.Value
            StartUp.AppSettings.Defaults.SimulationEnd = EndTrackBar.Value
        End If
        UpdateStartStopLabels()
    End Sub
    Private Sub EndTrackBar_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EndTrackBar.Scroll
        StartUp.AppSettings.Defaults.SimulationEnd = EndTrackBar.Value
        ' Mirror of the start rule: dragging end below start pulls the start slider and its saved
        ' value down.
        If EndTrackBar.Value < StartTrackBar.Value Then
            StartTrackBar.Value = EndTrackBar.Value
            StartUp.AppSettings.Defaults.SimulationStart = StartTrackBar.Value
        End If
        UpdateStartStopLabels()
    End Sub
    Public Sub UpdateStartStopLabels()
        StitchStartLabel.Text = "Start (" & StartUp.AppSettings.Defaults.SimulationStart & ")"
        StitchEndLabel.Text = "End (" & StartUp.AppSettings.Defaults.SimulationEnd & ")"
    End Sub

    Public Sub CalculateStitchStartStop()
        Dim MyDocument As MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If IsNothing(MyDocument) = True Then Exit Sub
        Dim NumberOfStitches As Integer
        ' Cutwork objects count the points of their child graphics instead of their own. Every
        ' other object counts its own StichLinePoints. For example, a cutwork with children of 10
        ' and 15 points plus a plain line of 20 gives 45.
        For Each MyGraphicObject As GraphicOject In MyDocument.MyCanvasControl.MyGraphicObjects
            If MyGraphicObject.TypeOfStichLine = "Cutwork" Then
                For Each ChildGraphic As GraphicOject In MyGraphicObject.ChildGraphic
                    NumberOfStitches += ChildGraphic.StichLinePoints.Count
                Next
            Else
                NumberOfStitches += MyGraphicObject.StichLinePoints.Count
            End If
        Next
        ' The range is reset to the whole design on each call, overwriting any saved start and
        ' end. Both sliders then span 0 to the total, so an empty design gives 0 to 0.
        StartUp.AppSettings.Defaults.SimulationStart = 0
        StartUp.AppSettings.Defaults.SimulationEnd = NumberOfStitches

        StartTrackBar.Minimum = 0
        StartTrackBar.Maximum = NumberOfStitches
        StartTrackBar.Value = StartUp.AppSettings.Defaults.SimulationStart
        EndTrackBar.Minimum = 0
        EndTrackBar.Maximum = NumberOfStitches
        EndTrackBar.Value = StartUp.AppSettings.Defaults.SimulationEnd

        UpdateStartStopLabels()

    End Sub

    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click
        CloseMe()
    End Sub
    Public UpdateCurrentStitchLabelIAsyncResult As IAsyncResult
    Delegate Sub UpdateCurrentStitchLabelDelegate(ByVal StitchNumber As String)
    ''' <summary>
    ''' After the delegated call, EndInvoke waits on the most recently stored posted update. This
    ''' blocks the caller until the UI thread has run it, and any exception is swallowed.
    ''' </summary>
    Public Sub UpdateCurrentStitchLabel(ByVal StitchNumber As String)
        Try
            UpdateCurrentStitchLabelDelegated(StitchNumber)
            If IsNothing(UpdateCurrentStitchLabelIAsyncResult) = False Then EndInvoke(UpdateCurrentStitchLabelIAsyncResult)
        Catch ex As Exception
        End Try
    End Sub
    Public Sub UpdateCurrentStitchLabelDelegated(ByVal StitchNumber As String)
        ' Off the UI thread the method re-posts itself with BeginInvoke and keeps the result for
        ' EndInvoke. On the UI thread it sets the label directly.
        If InvokeRequired Then
            UpdateCurrentStitchLabelIAsyncResult = BeginInvoke(New UpdateCurrentStitchLabelDelegate(AddressOf UpdateCurrentStitchLabelDelegated), New Object() {StitchNumber})
            Return   ' Leave the thread after post - try later
        End If
        Try
            CurrentStitchLabel.Text = StitchNumber
        Catch ex As Exception
        End Try
    End Sub

    Private Sub HelpVideoButton_Click(sender As Object, e As EventArgs) Handles HelpVideoButton.Click
        ' The flag is set before RunHelpVideo, which is given this panel's name as its key.
        StartUp.MyTopForm.HelpVideoSelected = True
        StartUp.MyTopForm.RunHelpVideo("StitchSimulatorControl")
    End Sub
End Class
