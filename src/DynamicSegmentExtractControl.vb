' Lets the user cut a run of the selected graphic's path between two of its endpoints, preview it
' on the canvas and copy it out as a new graphic. LoadMe stores the active document and calls
' CalculateEndPointStartStop, which fills MyGraphic and MyListOfEndpoints. The two track bars hold
' 1-based positions in that list. Every change goes through UpdateStartStopLabels, which writes
' the chosen point numbers into the two text boxes, and then through UpdateDynamicView.
' UpdateDynamicView and CreateSegmentButton both read their range from those text boxes, not from
' the track bars.
Imports EmbroideryWare

Public Class DynamicSegmentExtractControl
    Inherits System.Windows.Forms.UserControl
    ''' <summary>
    ''' Smallest width in pixels kept for the second panel of SplitContainer1; LoadMe caps
    ''' SplitterDistance at Width minus this value.
    ''' </summary>
    Public XDimension As Integer = 272
    ''' <summary>
    ''' Smallest height kept for the second panel of SplitContainer2, applied the same way as
    ''' XDimension.
    ''' </summary>
    Public YDimension As Integer = 298
    ''' <summary>
    ''' The graphic being cut, set by CalculateEndPointStartStop and read by UpdateDynamicView and
    ''' the create button; it is never modified here.
    ''' </summary>
    Public MyGraphic As GraphicOject
    Public MyLocalCurrentDocument As MyDocument
    ''' <summary>
    ''' 1-based indices into MyGraphic.PathPoints of the points typed "EndPoint", in ascending path
    ''' order; track bar value v maps to entry v-1.
    ''' </summary>
    Public MyListOfEndpoints As New List(Of Integer)
    Public Sub LoadMe()
        MyLocalCurrentDocument = StartUp.MyTopForm.ActiveMdiChild
        If Not IsNothing(MyLocalCurrentDocument) Then
            Try
                ' Must run first, because UpdateDynamicView below relies on MyGraphic and on the
                ' text boxes this fills. If the list is empty, the track bar setup throws, and the
                ' outer Catch silently skips the remaining steps.
                CalculateEndPointStartStop()
                StartUp.MyTopForm.DeselectToolBoxes()
                UpdateInstructionStatusBar(My.Resources.MovieSimulatorDialog)
                SetPropertyControls("MyDynamicSplitControl")
                Try
                    ' Example: a 1000-pixel-wide container with its splitter at 800 is moved to
                    ' 728, so the panel gets 272 pixels. The inner Try keeps a failure here from
                    ' skipping the preview.
                    If MyLocalCurrentDocument.SplitContainer1.SplitterDistance > MyLocalCurrentDocument.SplitContainer1.Width - XDimension Then
                        MyLocalCurrentDocument.SplitContainer1.SplitterDistance = MyLocalCurrentDocument.SplitContainer1.Width - XDimension
                    End If
                    If MyLocalCurrentDocument.SplitContainer2.SplitterDistance > MyLocalCurrentDocument.SplitContainer2.Height - YDimension Then
                        MyLocalCurrentDocument.SplitContainer2.SplitterDistance = MyLocalCurrentDocument.SplitContainer2.Height - YDimension
                    End If
                Catch ex As Exception

                End Try
                ' Rebuilt once the panel is shown, so the first redraw already shows the preview.
                UpdateDynamicView()
            Catch ex As Exception

            End Try

        End If
    End Sub
    ''' <summary>
    ''' Works on whatever document is active now, not on MyLocalCurrentDocument. It stops movie
    ''' playback, fully redraws the canvas, swaps the property grid back in and returns the main
    ''' form to selection mode.
    ''' </summary>
    Public Sub CloseMe()
        Dim tmpDoc As MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If Not IsNothing(tmpDoc) Then
            Try
                tmpDoc.MyCanvasControl.MovieState = "Stop"
                tmpDoc.MyCanvasControl.PlayingMovieNow = False
                tmpDoc.MyCanvasControl.RedrawObjectsOnTheCanvas(True)
                SetPropertyControls("MyPropertyGrid")
                StartUp.MyTopForm.SelectingItems()
            Catch ex As Exception

            End Try

        End If
    End Sub


    Private Sub StartTrackBar_Scroll(sender As Object, e As EventArgs) Handles StartTrackBar.Scroll
        UpdateStartStopLabels()
        UpdateDynamicView()
    End Sub

    ''' <summary>
    ''' Keeps start no greater than end by pulling the start bar down to the end bar.
    ''' </summary>
    Private Sub EndTrackBar_Scroll(sender As Object, e As EventArgs) Handles EndTrackBar.Scroll
        If EndTrackBar.Value < StartTrackBar.Value Then
            StartTrackBar.Value = EndTrackBar.Value
        End If
        UpdateStartStopLabels()
        UpdateDynamicView()
    End Sub

    ''' <summary>
    ''' Raising end to start here means start ≤ end always holds on exit. Example: endpoints {1,4,6}
    ''' with start 2 and end 3 give the texts "4" and "6".
    ''' </summary>
    Public Sub UpdateStartStopLabels()
        If StartTrackBar.Value > EndTrackBar.Value Then
            EndTrackBar.Value = StartTrackBar.Value
        End If
        If EndTrackBar.Value < StartTrackBar.Value Then
            StartTrackBar.Value = EndTrackBar.Value
        End If
        StartEndPointTextBox.Text = MyListOfEndpoints(StartTrackBar.Value - 1)
        EndEndpointTextBox.Text = MyListOfEndpoints(EndTrackBar.Value - 1)
    End Sub

    ''' <summary>
    ''' Only the first selected graphic is used, and every later one is deselected. If nothing is
    ''' selected, MyGraphic and the list keep their previous contents. Example: six points with
    ''' EndPoints at indices 0, 3 and 5 give {1,4,6}.
    ''' </summary>
    Public Sub CalculateEndPointStartStop()
        Dim tmpDoc As MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If Not IsNothing(tmpDoc) Then
            Dim I As Integer
            For I = 0 To tmpDoc.MyCanvasControl.MyGraphicObjects.Count - 1
                If tmpDoc.MyCanvasControl.MyGraphicObjects.Item(I).Selected Then
                    MyGraphic = tmpDoc.MyCanvasControl.MyGraphicObjects.Item(I)
                    tmpDoc.MyCanvasControl.CurrentEditingGraphic = I
                    MyListOfEndpoints.Clear()
                    Dim J As Integer
                    For J = 0 To MyGraphic.PathPoints.Count - 1
                        If MyGraphic.PointTypes.Item(J) = "EndPoint" Then
                            MyListOfEndpoints.Add(J + 1)
                        End If
                    Next
                    For K = I + 1 To tmpDoc.MyCanvasControl.MyGraphicObjects.Count - 1
                        tmpDoc.MyCanvasControl.MyGraphicObjects.Item(K).Selected = False
                    Next
                    Exit For
                End If
            Next
            ' Both bars span every endpoint, and start and end begin at the first and last, so the
            ' initial range is the whole path.
            StartTrackBar.Minimum = 1
            StartTrackBar.Maximum = MyListOfEndpoints.Count
            StartTrackBar.Value = 1
            EndTrackBar.Minimum = 1
            EndTrackBar.Maximum = MyListOfEndpoints.Count
            EndTrackBar.Value = MyListOfEndpoints.Count
            UpdateStartStopLabels()
        End If
    End Sub

    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click
        CloseMe()
    End Sub


    ''' <summary>
    ''' Appends a copy of MyGraphic, then trims that copy's points, types and snaps to the chosen
    ''' range; the original graphic is left whole.
    ''' </summary>
    Private Sub CreateSegmentButton_Click(sender As Object, e As EventArgs) Handles CreateSegmentButton.Click
        Dim AddedGraphic As GraphicOject = Nothing
        Try
            Dim tmpPathList As New List(Of PointF)
            Dim tmpPointTypes As New List(Of String)
            Dim tmpNodeSnaps As New List(Of NodeSnapsClass)
            MyLocalCurrentDocument.MyCanvasControl.MyGraphicObjects.Add(CopyClass(MyGraphic))
            Dim NewGraphic As GraphicOject = MyLocalCurrentDocument.MyCanvasControl.MyGraphicObjects.Last
            AddedGraphic = NewGraphic
            ' The ID equals the new count, so it matches the graphic's 1-based position in the
            ' list.
            NewGraphic.ID = MyLocalCurrentDocument.MyCanvasControl.MyGraphicObjects.Count
            MyLocalCurrentDocument.MyCanvasControl.SetGraphicUpdateFlags(NewGraphic)
            Dim I As Double
            ' The range is inclusive: texts "4" and "6" copy indices 3 to 5, three points.
            For I = Val(StartEndPointTextBox.Text) - 1 To Val(EndEndpointTextBox.Text) - 1
                tmpPathList.Add(CopyClass(NewGraphic.PathPoints(I)))
                tmpPointTypes.Add(NewGraphic.PointTypes(I))
                tmpNodeSnaps.Add(CopyClass(NewGraphic.NodeSnaps(I)))
            Next
            NewGraphic.PathPoints = CopyClass(tmpPathList)
            NewGraphic.PointTypes = CopyClass(tmpPointTypes)
            NewGraphic.NodeSnaps = CopyClass(tmpNodeSnaps)
            ' The undo snapshot is taken only after trimming, so it records the finished segment.
            MyLocalCurrentDocument.MyCanvasControl.UpdateUndoBuffer(True, True)
            ' Cleared once the undo buffer holds the new graphic, so a later failure does not
            ' remove a graphic already recorded.
            AddedGraphic = Nothing
            NewGraphic.Selected = False
            MyLocalCurrentDocument.MyCanvasControl.UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
        Catch ex As Exception
            ' Rolls back the appended copy when copying or trimming failed, leaving the graphic
            ' list as it was.
            If Not IsNothing(AddedGraphic) Then
                MyLocalCurrentDocument.MyCanvasControl.MyGraphicObjects.Remove(AddedGraphic)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Rebuilds the canvas's shared dynamic path from scratch, using copies of MyGraphic's points
    ''' between the two text box values, then redraws without the full refresh that CloseMe
    ''' requests.
    ''' </summary>
    Public Sub UpdateDynamicView()
        Dim tmpPathList As New List(Of PointF)
        Dim tmpPointTypes As New List(Of String)
        Dim tmpNodeSnaps As New List(Of NodeSnapsClass)
        MyLocalCurrentDocument.MyCanvasControl.MyDynamicPath.PathPoints.Clear()
        MyLocalCurrentDocument.MyCanvasControl.MyDynamicPath.PointTypes.Clear()
        MyLocalCurrentDocument.MyCanvasControl.MyDynamicPath.NodeSnaps.Clear()
        Dim I As Double
        For I = Val(StartEndPointTextBox.Text) - 1 To Val(EndEndpointTextBox.Text) - 1
            MyLocalCurrentDocument.MyCanvasControl.MyDynamicPath.PathPoints.Add(CopyClass(MyGraphic.PathPoints(I)))
            MyLocalCurrentDocument.MyCanvasControl.MyDynamicPath.PointTypes.Add(MyGraphic.PointTypes(I))
            MyLocalCurrentDocument.MyCanvasControl.MyDynamicPath.NodeSnaps.Add(CopyClass(MyGraphic.NodeSnaps(I)))
        Next
        MyLocalCurrentDocument.MyCanvasControl.RedrawObjectsOnTheCanvas(False)
    End Sub


    ''' <summary>
    ''' On Enter, snaps the typed number to the first endpoint at or beyond it. Example: with
    ''' {1,4,6}, typing 5 selects position 3, and the text becomes "6". A number past the last
    ''' endpoint leaves the bar as it was, and the text is reset.
    ''' </summary>
    Private Sub StartEndPointTextBox_KeyUp(sender As Object, e As KeyEventArgs) Handles StartEndPointTextBox.KeyUp
        If e.KeyCode = Keys.Enter Then
            Dim I As Integer
            For I = 0 To MyListOfEndpoints.Count - 1
                If Val(StartEndPointTextBox.Text) <= MyListOfEndpoints(I) Then
                    StartTrackBar.Value = I + 1
                    Exit For
                End If
            Next
            UpdateStartStopLabels()
            UpdateDynamicView()
        End If
    End Sub

    ''' <summary>
    ''' Same snapping as the start box, then pulls start down if the new end falls below it.
    ''' </summary>
    Private Sub EndEndPointTextBox_KeyUp(sender As Object, e As KeyEventArgs) Handles EndEndpointTextBox.KeyUp
        If e.KeyCode = Keys.Enter Then
            Dim I As Integer
            For I = 0 To MyListOfEndpoints.Count - 1
                If Val(EndEndpointTextBox.Text) <= MyListOfEndpoints(I) Then
                    EndTrackBar.Value = I + 1
                    Exit For
                End If
            Next
            If EndTrackBar.Value < StartTrackBar.Value Then
                StartTrackBar.Value = EndTrackBar.Value
            End If
            UpdateStartStopLabels()
            UpdateDynamicView()
        End If
    End Sub


    ''' <summary>
    ''' The four start buttons move by 20 or 1 endpoint positions, clamped to the bar's range.
    ''' Example: at value 5, stepping down by 20 gives -15, which is clamped to 1.
    ''' </summary>
    Private Sub StartLessLessButton_Click(sender As Object, e As EventArgs) Handles StartLessLessButton.Click
        Dim NewValue As Integer = StartTrackBar.Value
        NewValue -= 20
        If NewValue < StartTrackBar.Minimum Then
            NewValue = StartTrackBar.Minimum
        End If
        If NewValue > StartTrackBar.Maximum Then
            NewValue = StartTrackBar.Maximum
        End If
        StartTrackBar.Value = NewValue
        UpdateStartStopLabels()
        UpdateDynamicView()
    End Sub

    Private Sub StartLessButton_Click(sender As Object, e As EventArgs) Handles StartLessButton.Click
        Dim NewValue As Integer = StartTrackBar.Value
        NewValue -= 1
        If NewValue < StartTrackBar.Minimum Then
            NewValue = StartTrackBar.Minimum
        End If
        If NewValue > StartTrackBar.Maximum Then
            NewValue = StartTrackBar.Maximum
        End If
        StartTrackBar.Value = NewValue
        UpdateStartStopLabels()
        UpdateDynamicView()
    End Sub

    ''' <summary>
    ''' Moving start past end makes UpdateStartStopLabels push end up to match.
    ''' </summary>
    Private Sub StartMoreButton_Click(sender As Object, e As EventArgs) Handles StartMoreButton.Click
        Dim NewValue As Integer = StartTrackBar.Value
        NewValue += 1
        If NewValue < StartTrackBar.Minimum Then
            NewValue = StartTrackBar.Minimum
        End If
        If NewValue > StartTrackBar.Maximum Then
            NewValue = StartTrackBar.Maximum
        End If
        StartTrackBar.Value = NewValue
        UpdateStartStopLabels()
        UpdateDynamicView()
    End Sub

    Private Sub StartMoreMoreButton_Click(sender As Object, e As EventArgs) Handles StartMoreMoreButton.Click
        Dim NewValue As Integer = StartTrackBar.Value
        NewValue += 20
        If NewValue < StartTrackBar.Minimum Then
            NewValue = StartTrackBar.Minimum
        End If
        If NewValue > StartTrackBar.Maximum Then
            NewValue = StartTrackBar.Maximum
        End If
        StartTrackBar.Value = NewValue
        UpdateStartStopLabels()
        UpdateDynamicView()
    End Sub

    ''' <summary>
    ''' The end buttons step and clamp the same way. If end drops below start, UpdateStartStopLabels
    ''' raises it back to start, so these buttons cannot pass the start point.
    ''' </summary>
    Private Sub EndLessLessButton_Click(sender As Object, e As EventArgs) Handles EndLessLessButton.Click
        Dim NewValue As Integer = EndTrackBar.Value
        NewValue -= 20
        If NewValue < EndTrackBar.Minimum Then
            NewValue = EndTrackBar.Minimum
        End If
        If NewValue > EndTrackBar.Maximum Then
            NewValue = EndTrackBar.Maximum
        End If
        EndTrackBar.Value = NewValue
        UpdateStartStopLabels()
        UpdateDynamicView()
    End Sub

    Private Sub EndLessButton_Click(sender As Object, e As EventArgs) Handles EndLessButton.Click
        Dim NewValue As Integer = EndTrackBar.Value
        NewValue -= 1
        If NewValue < EndTrackBar.Minimum Then
            NewValue = EndTrackBar.Minimum
        End If
        If NewValue > EndTrackBar.Maximum Then
            NewValue = EndTrackBar.Maximum
        End If
        EndTrackBar.Value = NewValue
        UpdateStartStopLabels()
        UpdateDynamicView()
    End Sub

    Private Sub EndMoreButton_Click(sender As Object, e As EventArgs) Handles EndMoreButton.Click
        Dim NewValue As Integer = EndTrackBar.Value
        NewValue += 1
        If NewValue < EndTrackBar.Minimum Then
            NewValue = EndTrackBar.Minimum
        End If
        If NewValue > EndTrackBar.Maximum Then
            NewValue = EndTrackBar.Maximum
        End If
        EndTrackBar.Value = NewValue
        UpdateStartStopLabels()
        UpdateDynamicView()
    End Sub

    ''' <summary>
    ''' Example: at value 25 with 30 endpoints, stepping up gives 45, which is clamped to 30.
    ''' </summary>
    Private Sub EndMoreMoreButton_Click(sender As Object, e As EventArgs) Handles EndMoreMoreButton.Click
        Dim NewValue As Integer = EndTrackBar.Value
        NewValue += 20
        If NewValue < EndTrackBar.Minimum Then
            NewValue = EndTrackBar.Minimum
        End If
        If NewValue > EndTrackBar.Maximum Then
            NewValue = EndTrackBar.Maximum
        End If
        EndTrackBar.Value = NewValue
        UpdateStartStopLabels()
        UpdateDynamicView()
    End Sub

    ''' <summary>
    ''' The flag is set before RunHelpVideo, which is passed this control's name.
    ''' </summary>
    Private Sub HelpVideoButton_Click(sender As Object, e As EventArgs) Handles HelpVideoButton.Click
        StartUp.MyTopForm.HelpVideoSelected = True
        StartUp.MyTopForm.RunHelpVideo("DynamicSegmentExtractControl")
    End Sub
End Class
