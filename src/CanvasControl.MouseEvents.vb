Imports System.Drawing.Drawing2D
Imports EmbroideryWare

Partial Public Class CanvasControl
    Inherits System.Windows.Forms.UserControl

    ' The mouse handlers below are forwarded from MyDocument (MyCanvasControl.MouseDown, MouseMove,
    ' MouseUp and MouseClick). Each one first turns the mouse position into design coordinates,
    ' then hands the event to what CurrentMode calls for.

    ''' <summary>
    ''' Where the left button went down, in pixels. A drag is a press that then moved more than a
    ''' couple of pixels away from it.
    ''' </summary>
    Private MouseDownScreenPoint As New PointF
    ''' <summary>
    ''' The last raw mouse position in pixels, before any snapping. Panning works on raw pixels.
    ''' </summary>
    Private LastRawMousePoint As New PointF
    Private MouseMovedSinceDown As Boolean
    ''' <summary>
    ''' True while a right-drag has switched CurrentMode to "Pan"; MouseUp switches it back.
    ''' </summary>
    Private RightPanSwitchedMode As Boolean
    ''' <summary>
    ''' MultiStepIndex as it was when the left button went down, and whether this press picked the
    ''' point or handle that the mouse now drags. A drag that started by picking is finished on
    ''' MouseUp; a plain click leaves the pick following the mouse until the next click.
    ''' </summary>
    Private StepAtMouseDown As Integer
    Private PickedOnThisPress As Boolean
    ''' <summary>
    ''' The box the quick edit handles belong to when the drag started, and the graphic whose box
    ''' it is (Nothing for the box around all selected graphics).
    ''' </summary>
    Private QuickModifyRectangle As RectangleF
    Private QuickModifyGraphic As GraphicOject
    ''' <summary>
    ''' Which side of the path the next zig-zag stitch goes to: 1 or -1.
    ''' </summary>
    Private ZigZagSide As Integer = 1

    ''' <summary>
    ''' The left button places points, picks handles and starts drags; the right button starts a
    ''' possible right-drag pan, and is handled as a click on MouseUp when it did not pan.
    ''' </summary>
    Public Sub CanvasControl_MouseDown(sender As Object, e As MouseEventArgs)
        ' The canvas takes the keyboard, so Enter, Esc and the other keys of CanvasControl_KeyDown
        ' reach it after a click.
        If Not Me.Focused Then Me.Focus()

        UpdateMousePoints(e)
        MouseDownScreenPoint = New PointF(e.X, e.Y)
        LastRawMousePoint = New PointF(e.X, e.Y)
        MouseMovedSinceDown = False

        Select Case e.Button
            Case MouseButtons.Right
                ' A right press may become a pan. That is decided once the mouse moves; a right
                ' press that does not move is a right-click, handled on MouseUp.
                PanActivated = True
                RightMousePanJustOccured = False
                RightPanSwitchedMode = False
            Case MouseButtons.Left
                DragDownPoint = CurrentTransformedMousePoint
                Try
                    MouseDownFunctions()
                Catch ex As Exception
                    ' sometimes a func gets interrupted if the user pressess a different key before the first function was complete
                    ' no need to process the inturrpt, just go back to waiting for new input
                End Try
                ' Recorded after the click is handled, so SnapToPoints and the distance shown on
                ' the ruler measure from this click from now on.
                LastClickMousePoint = CurrentMousePoint
        End Select
    End Sub

    ''' <summary>
    ''' Keeps the mouse points up to date, pans while a pan drag is on, and otherwise gives the
    ''' live feedback of the current mode: the rubber band of the graphic being drawn, the point or
    ''' graphics being dragged, the selection window, or the highlight of what is under the mouse.
    ''' </summary>
    Public Sub CanvasControl_MouseMove(sender As Object, e As MouseEventArgs)
        UpdateMousePoints(e)
        ' The design point under the mouse in mm (design units are tenths of a millimetre), with Y
        ' counted upward as on the rulers.
        StartUp.MyTopForm.CurrentPointStatusBar.Text = "Point: " & Format(CurrentTransformedMousePoint.X / 10, "0.00") & ", " &
                                                       Format(-CurrentTransformedMousePoint.Y / 10, "0.00") & " mm"
        Dim RawPoint As New PointF(e.X, e.Y)
        If e.Button <> MouseButtons.None Then
            If Math.Abs(RawPoint.X - MouseDownScreenPoint.X) > 2 Or Math.Abs(RawPoint.Y - MouseDownScreenPoint.Y) > 2 Then
                MouseMovedSinceDown = True
            End If
        End If

        Try
            If PanActivated And (e.Button = MouseButtons.Right Or (e.Button = MouseButtons.Left And CurrentMode = "Pan")) Then
                PanWithMouse(RawPoint, e.Button)
            Else
                MouseMoveFunctions(e)
            End If
        Catch ex As Exception
        End Try

        LastRawMousePoint = RawPoint
    End Sub

    ''' <summary>
    ''' Ends drags. A right button that did not pan is a right-click: it advances or ends the
    ''' multi-step modes (RightMouseButtonPressed) and shows the context menu of the mode
    ''' (RightMouseUp).
    ''' </summary>
    Public Sub CanvasControl_MouseUp(sender As Object, e As MouseEventArgs)
        UpdateMousePoints(e)
        DragUpPoint = CurrentTransformedMousePoint

        Try
            Select Case e.Button
                Case MouseButtons.Right
                    PanActivated = False
                    ' A right-drag pan put the canvas in "Pan" for the drag only; the mode it
                    ' interrupted comes back now, with the shape being drawn.
                    If RightPanSwitchedMode Then
                        CurrentMode = LastModeBeforePanning
                        LastModeBeforePanning = ""
                        RightPanSwitchedMode = False
                    End If
                    If RightMousePanJustOccured = False Then
                        RightMouseButtonPressed()
                    End If
                    RedrawAfterMouseEvent()
                    ' RightMouseUp shows its menus at the top form's position plus these values, so
                    ' the click point is handed over relative to the top form.
                    Dim ScreenPoint As Point = PointToScreen(e.Location)
                    RightMouseUp(ScreenPoint.X - StartUp.MyTopForm.Left, ScreenPoint.Y - StartUp.MyTopForm.Top)
                Case MouseButtons.Left
                    If PanActivated And CurrentMode = "Pan" Then
                        PanActivated = False
                    Else
                        MouseUpFunctions()
                    End If
            End Select
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' A click selects or unselects in those modes, the same way a double-click does in
    ''' CanvasControl_MouseDoubleClick but for the clicked graphic only, not its group. A press
    ''' that was a drag is not a click.
    ''' </summary>
    Public Sub CanvasControl_MouseClick(sender As Object, e As MouseEventArgs)
        If e.Button <> MouseButtons.Left Then Exit Sub
        If MouseMovedSinceDown Then Exit Sub

        Select Case CurrentMode
            Case "Selecting"
                Dim ClickedIndex As Integer = GraphicIndexUnderMouse()
                If SelectItems(False) Then
                    ' A graphic drawn next is placed in the stitch order after the one clicked.
                    If ClickedIndex <> -1 Then LastItemClicked = ClickedIndex
                End If

            Case "Unselecting"
                UnSelectItems(False)

        End Select
    End Sub

#Region "Mouse position and snapping"

    ''' <summary>
    ''' CurrentMousePoint is in pixels on the canvas; CurrentTransformedMousePoint is the same
    ''' point in design units, the inverse of the Translate(CanvasStartX, CanvasStartY) then
    ''' Scale(CurrentZoomValue) every draw routine uses. With Ctrl held the point snaps to the end
    ''' points of the graphics (the guide lines are drawn then); with Shift held while drawing it
    ''' snaps to a horizontal or vertical line from the last click. The grid snap (Snap On) and
    ''' the stitch marker snap act on the design point.
    ''' </summary>
    Private Sub UpdateMousePoints(ByVal e As MouseEventArgs)
        LastMousePoint = CurrentMousePoint
        LastTransformedMousePoint = CurrentTransformedMousePoint

        CurrentMousePoint = New PointF(e.X, e.Y)
        FoundX = False
        FoundY = False
        Try
            If StartUp.MyTopForm.IsControlKeyPressed Then
                SnapToPointsUsingGraphicsPaths()
            ElseIf IsShiftKeyPressed AndAlso IsCreatingMode(CurrentMode) AndAlso Not IsNothing(MyCurrentGraphObject) Then
                If MyCurrentGraphObject.PathPoints.Count > 0 Then SnapToPoints()
            End If
        Catch ex As Exception
        End Try

        CurrentTransformedMousePoint = GetTransformedMousePoint(CurrentMousePoint)
        CurrentSnapToGridTransformedMousePoint = SnapToGridPoint(CurrentTransformedMousePoint)
        Try
            ' With Snap On every design point the mouse gives is on the grid, as the ruler marks
            ' show it (DrawRulers).
            If StartUp.MyTopForm.SnapToHoop Then CurrentTransformedMousePoint = CurrentSnapToGridTransformedMousePoint
        Catch ex As Exception
        End Try
        UpdateStitchMarkerPoint()
    End Sub

    ''' <summary>
    ''' The nearest grid point, AppSettings.Grid.SnapDistance design units apart. With SnapDistance
    ''' 10, (23, -37) becomes (20, -40).
    ''' </summary>
    Private Function SnapToGridPoint(ByVal DesignPoint As PointF) As PointF
        Dim SnapDistance As Single = 0
        Try
            SnapDistance = AppSettings.Grid.SnapDistance
        Catch ex As Exception
        End Try
        If SnapDistance <= 0 Then Return DesignPoint
        Return New PointF(CSng(Math.Round(DesignPoint.X / SnapDistance) * SnapDistance), CSng(Math.Round(DesignPoint.Y / SnapDistance) * SnapDistance))
    End Function

    ''' <summary>
    ''' The stitch distance guide marker: the point one stitch marker length from the last point of
    ''' the graphic being drawn, towards the mouse (freehand by length uses its own length box,
    ''' times 10). DrawNewPathBeingCreated draws it at the same place.
    ''' </summary>
    Private Sub UpdateStitchMarkerPoint()
        CurrentStitchMarkerTransformedMousePoint = CurrentTransformedMousePoint
        Try
            If IsNothing(MyCurrentGraphObject) Then Exit Sub
            If MyCurrentGraphObject.PathPoints.Count = 0 Then Exit Sub
            Dim MarkerLength As Single = CSng(AppSettings.Defaults.StitchDistanceGuideMarker)
            If CurrentMode = "Freehand" AndAlso StartUp.MyTopForm.FreeHandByLengthMenu.Checked Then
                MarkerLength = CSng(Val(StartUp.MyTopForm.FreehandLengthTextBox.Text) * 10)
            End If
            Dim LastPoint As PointF = MyCurrentGraphObject.PathPoints(MyCurrentGraphObject.PathPoints.Count - 1)
            If MarkerLength <= 0 Or DistanceTwoPoints(LastPoint, CurrentTransformedMousePoint) < 0.001 Then Exit Sub
            CurrentStitchMarkerTransformedMousePoint = GeometryAndPointFunctions.ReturnPoint(LastPoint, MarkerLength, CurrentTransformedMousePoint, True)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The point a click places while drawing: the stitch marker when Snap To Stitch Marker is on,
    ''' otherwise the mouse point.
    ''' </summary>
    Private Function CreationPoint() As PointF
        Try
            If StartUp.MyTopForm.SnapToStitchMarker AndAlso Not IsNothing(MyCurrentGraphObject) Then
                If MyCurrentGraphObject.PathPoints.Count > 0 Then Return CurrentStitchMarkerTransformedMousePoint
            End If
        Catch ex As Exception
        End Try
        Return CurrentTransformedMousePoint
    End Function

    Private Function IsCreatingMode(ByVal Mode As String) As Boolean
        Select Case Mode
            Case "Creating", "CreatingColumn", "Freehand", "PuffCapCurved", "PuffCapStraight"
                Return True
        End Select
        Return False
    End Function

#End Region

#Region "Mouse down"

    ''' <summary>
    ''' The left click of every mode. Each case hands the click to the routine of that mode; those
    ''' routines do their own hit test at CurrentMousePoint and keep their step in MultiStepIndex.
    ''' </summary>
    Private Sub MouseDownFunctions()
        StepAtMouseDown = MultiStepIndex
        PickedOnThisPress = False

        ' A press on the quick edit box of a selected graphic starts moving, scaling, rotating or
        ' skewing it, in the modes where nothing else uses the press.
        If CurrentMode = "Selecting" Or CurrentMode = "" Then
            If StartQuickModify() Then Exit Sub
        End If

        Select Case CurrentMode
            Case "Creating", "PuffCapCurved", "PuffCapStraight"
                AddPointWhileCreating()
                Exit Sub
            Case "CreatingColumn"
                AddPointWhileCreatingColumn()
                Exit Sub
            Case "Freehand"
                FreehandMouseDown()
                Exit Sub
            Case "AddingSectionStartPath", "AddingJumpAnchorPoints"
                ' Each click adds a point to the path; the right-click stores it (RightMouseUp).
                If Not IsNothing(MyCurrentGraphObject) Then
                    AddPointToGraphic(MyCurrentGraphObject, CurrentTransformedMousePoint, "EndPoint")
                    If CurrentMode = "AddingSectionStartPath" Then
                        DrawSectionOrdering()
                    Else
                        DrawAddingJumpAnchors()
                    End If
                End If
                Exit Sub
            Case "EquationEditor"
                EquationEditor()
                DrawEqLine()
                Exit Sub

            Case "Moving"
                ' A drag moves the selected graphics while the button is down. A click without a
                ' drag starts the move, and the next click puts them down.
                If MoveActivated Then
                    MoveActivated = False
                    UpdateUndoBuffer(True, False)
                    UpdatePropertyGrid()
                Else
                    MoveActivated = True
                    PickedOnThisPress = True
                End If
            Case "ModifyPoints"
                If MultiStepIndex = 0 Then
                    ModifyPoints()
                    PickedOnThisPress = (MultiStepIndex = 1)
                Else
                    FinishModifyPoints()
                End If

            Case "MoveStartStopToANewEndpoint"
                MoveStartStopToANewEndpoint()
            Case "MakeAnchor"
                MakeAnchor()
            Case "RemoveAnchor"
                RemoveAnchor()
            Case "AddEquation"
                AddEquation()
            Case "RemoveEquation"
                RemoveEquation()
            Case "AddAnchorToAllEndpoints"
                ' This routine only flags the graphic, so the change is committed here.
                AddAnchorToAllEndpoints()
                UpdateUndoBuffer(True, False)
            Case "RemoveAnchorsOnAllEndpoints"
                RemoveAnchorsOnAllEndpoints()
                UpdateUndoBuffer(True, False)
            Case "AddTangent"
                MakeTangent()
            Case "RemoveTangent"
                RemoveTangent()
            Case "AddTangentWithOutAdding"
                AddTangentWithOutAdding()
            Case "AddTangetToAllCurves"
                AddTangetToAllCurves()
            Case "RemoveTangetToAllCurves"
                RemoveTangetToAllCurves()

            Case "MirrorPointInX", "MirrorPointInY"
                MirrorPoints()
            Case "MirrorCurveInX", "MirrorCurveInY"
                MirrorCurve()
            Case "MirrorCurveAboutTwoPoints"
                MirrorCurveAboutTwoPoints()
            Case "MirrorXPickDynamicPoint", "MirrorYPickDynamicPoint", "MirrorXYPickDynamicPoint"
                ' Stitches were held back while the mirror line followed the mouse; the mirrored
                ' copies get theirs now.
                SupressStitchGeneration = False
                PatternGraphicsPath.Reset()
                MirrorCurve(CurrentTransformedMousePoint.X, CurrentTransformedMousePoint.Y)

            Case "AlignPointToGridX", "AlignPointToGridY", "AlignPointToGridXY"
                If MultiStepIndex = 1 Then
                    AlignPointToGrid()
                Else
                    AlignPoints()
                End If
            Case "AlignPointInX", "AlignPointInY", "AlignPointInXY"
                AlignPoints()
            Case "AlignPointHorizontally", "AlignPointVertically"
                ' Step 0 gathers the points (clicks or a window); the right-click moves on to
                ' step 1, where the click picks the point they line up with.
                If MultiStepIndex = 0 Then
                    GatherListOfMultiPoints()
                Else
                    AlignGatheredPoints()
                End If
            Case "AlignCurveInX", "AlignCurveInY", "AlignCurveInXY", "AlignCurveToGridX", "AlignCurveToGridY", "AlignCurveToGridXY"
                AlignCurves()
            Case "SpacePointsEquallyVertically", "SpacePointsEquallyHorizontally", "SpacePointsEquallyBoth",
                 "SpaceCurveEquallyVertical", "SpaceCurveEquallyHorizontal", "SpaceCurveEquallyBoth"
                ' The right-click spaces the gathered points (RightMouseButtonPressed).
                GatherListOfMultiPoints()
            Case "MoveSelectedPoints"
                If MultiStepIndex = 0 Then
                    GatherListOfMultiPoints()
                ElseIf MoveActivated Then
                    CommitPointMove()
                Else
                    MoveActivated = True
                    PickedOnThisPress = True
                End If
            Case "MoveSelectedChild"
                If MultiStepIndex = 0 Then
                    GatherListOfChildPoints()
                    ' MoveSelectedChild moves the children of MultiStepParentCurve1.
                    If MultiPointIndexes.Count > 0 Then MultiStepParentCurve1 = MultiPointIndexes(MultiPointIndexes.Count - 1).ParentCurve
                ElseIf MoveActivated Then
                    CommitPointMove()
                Else
                    MoveActivated = True
                    PickedOnThisPress = True
                End If
            Case "RotateSelectedPoints"
                RotateSelectedPointsLeftMouseClick()
                PickedOnThisPress = (StepAtMouseDown = 2 And MultiStepIndex = 3)
            Case "RotateSelectedChild"
                RotateSelectedChild()
                PickedOnThisPress = (StepAtMouseDown = 2 And MultiStepIndex = 3)
            Case "ScaleSelectedChild"
                ScaleUsingTwoPointsChildGraphic()
                PickedOnThisPress = (StepAtMouseDown = 2 And MultiStepIndex = 3)
            Case "FreeRotate"
                FreeRotateCurve()
                PickedOnThisPress = (StepAtMouseDown = 1 And MultiStepIndex = 2)
            Case "ScaleUsingTwoPoints"
                ScaleUsingTwoPoints()
                PickedOnThisPress = (StepAtMouseDown = 1 And MultiStepIndex = 2)

            Case "Rotate"
                RotateCurve()
                UpdatePropertyGrid()
                ProcessClickAndThenReset()
            Case "Scale"
                ScaleCurve()
                UpdatePropertyGrid()
                ProcessClickAndThenReset()
            Case "SkewXYByAmount"
                SkewCurve()
                UpdatePropertyGrid()
                ProcessClickAndThenReset()

            Case "AddUnion"
                AddGraphic()
            Case "AddHole"
                AddHole()
            Case "AddShapeCurve"
                AddShapeCurve()
            Case "AddIntersection"
                AddIntersection()
            Case "AddSatinShapeCurve"
                AddSatinShapeCurve()
            Case "AddObject"
                AddObject()
            Case "AddEmboss"
                AddEmboss()
            Case "AddUnderlay"
                AddUnderlay()
            Case "AddEndPath"
                AddEndPath()
            Case "RemoveGraphic"
                RemoveAddedHoleEmboss()
            Case "RemoveUnderlay"
                RemoveUnderlay()
            Case "RemoveEndPath"
                RemoveEndPath()
            Case "ClipGraphicInside"
                ClipGraphicJustInside()
            Case "ClipGraphicOutside"
                ClipGraphicJustOutside()
            Case "DeletePointsInside"
                DeletePointsInside()
            Case "DeletePointsOutside"
                DeletePointsOutside()
            Case "CreateSatinFromOutline"
                CreateSatinFromOutline()

            Case "InsertLineBefore"
                InsertLineBefore()
            Case "InsertCurveBefore"
                InsertCurveBefore()
            Case "AddLineAfter"
                AddLineAfter()
            Case "AddCurveAfter"
                AddCurveAfter()
            Case "AddCap"
                AddCapAfter()
            Case "TurnLineIntoCurve"
                TurnLineIntoCurve()
            Case "TurnCurveIntoLine"
                TurnCurveIntoLine()
            Case "RemoveLine"
                RemoveLine()
            Case "DeleteLineCurve"
                DeleteLineCurveAtClick()
            Case "JoinCurves"
                JoinCurves()
            Case "SplitCurves"
                SplitCurves()
            Case "SplitCurvesAtNewPoint"
                SplitCurveAtClickedPoint(True)
            Case "PickAPointOnACurve"
                SplitCurveAtClickedPoint(False)
            Case "SliceBezier"
                SliceBezierAtClickedPoint()
            Case "ReversePointOrder"
                ReversePointOrder()
            Case "SwapEndpointSameOpposite"
                SwapEndpointSame()
            Case "ReverseInsideOutside"
                ReverseInsideOutsideOrder()

            Case "OrderGraphicObjects"
                SelectItemsOrderGraphicObjects()
            Case "OrderGraphicObjectsID"
                SelectItemsOrderGraphicObjectsID()
            Case "OrderGraphicByPicking"
                OrderGraphicByPickingClick()

            Case "SelectThenEdit", "SelectItemThenEdit"
                SelectItemThenEdit()
            Case "SelectThenScale", "SelectItemThenScale"
                SelectItemThenScale()
            Case "SelectThenMove", "SelectItemThenMove"
                SelectItemThenMove()
            Case "SelectThenRotate", "SelectItemThenRotate"
                SelectItemThenRotate()

            Case "WindowSelect", "ZoomToArea"
                AreaMouseDown()
            Case "Pan"
                PanActivated = True
            Case "PanToClick"
                ' The clicked point becomes the centre of the view, then the tool is done.
                SetCanvasStart(New PointF(MouseDownScreenPoint.X, MouseDownScreenPoint.Y))
                UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
                StartUp.MyTopForm.SelectingItems()
            Case "Measure"
                MeasureClick()
            Case "Pasting"
                PasteAtMouseClick()
            Case "PastingStiches"
                PasteStitchesAtMouseClick()
            Case "CircularPatternSelectCenter"
                CircularPatternCenterClick()
            Case "DynamicSpacingD1", "DynamicSpacingD2", "DynamicSpacingBoth", "DynamicSpacingD1DrivesD2", "DynamicSpacingD1DrivesNegativeD2"
                ' The spacing followed the mouse; the click keeps it.
                CurrentMode = "LinearPatternMode"
                UpdateInstructionStatusBar(My.Resources.LinearPatternMode)
                MyLocalCurrentDocument.MyLinearPatternControl.PreviewUpdate()
            Case "SelectOffset"
                SelectOffsetClick()
            Case "ScaleToImageFeature"
                ScaleToImageFeatureClick()
        End Select

        ' The routines above commit their edits through UpdateUndoBuffer. A pick or a step
        ' change still needs the highlight drawn again.
        RedrawAfterMouseEvent()
    End Sub

    ''' <summary>
    ''' Redraws the selected graphics over the cached layer, or the graphic being drawn.
    ''' </summary>
    Private Sub RedrawAfterMouseEvent()
        If IsCreatingMode(CurrentMode) Then
            If Not IsNothing(MyCurrentGraphObject) Then DrawGraphicBeingCreated(MyCurrentGraphObject)
        Else
            RedrawObjectsOnTheCanvas(False)
        End If
    End Sub

#End Region

#Region "Mouse move"

    Private Sub MouseMoveFunctions(ByVal e As MouseEventArgs)
        If ActivatedQuickModify Then
            If e.Button = MouseButtons.Left Then QuickModifyMouseMove()
            Exit Sub
        End If

        Select Case CurrentMode
            Case "Creating", "CreatingColumn", "PuffCapCurved", "PuffCapStraight"
                If Not IsNothing(MyCurrentGraphObject) Then DrawGraphicBeingCreated(MyCurrentGraphObject)
            Case "Freehand"
                If e.Button = MouseButtons.Left Then FreehandMouseMove()
                If Not IsNothing(MyCurrentGraphObject) Then DrawGraphicBeingCreated(MyCurrentGraphObject)
            Case "AddingSectionStartPath"
                DrawSectionOrdering()
            Case "AddingJumpAnchorPoints"
                DrawAddingJumpAnchors()
            Case "EquationEditor"
                DrawEqLine()

            Case "Moving"
                If MoveActivated Then
                    MoveOjects(CurrentTransformedMousePoint.X - LastTransformedMousePoint.X, CurrentTransformedMousePoint.Y - LastTransformedMousePoint.Y, False)
                Else
                    RedrawObjectsOnTheCanvas(False)
                End If
            Case "ModifyPoints"
                If MultiStepIndex = 1 Then MovePickedPoint()
                RedrawObjectsOnTheCanvas(False)
            Case "InsertLineBefore", "InsertCurveBefore", "AddLineAfter", "AddCurveAfter"
                ' The point just inserted follows the mouse until the next click places it.
                If MultiStepIndex = 1 Then MoveInsertedPoint()
                RedrawObjectsOnTheCanvas(False)

            Case "MoveSelectedPoints", "MoveSelectedChild"
                If MultiStepIndex = 0 Then
                    UpdateSelectionWindow()
                ElseIf MoveActivated Then
                    If CurrentMode = "MoveSelectedPoints" Then
                        MoveSelectedPoints()
                    Else
                        MoveSelectedChild()
                    End If
                    RedrawObjectsOnTheCanvas(False)
                Else
                    RedrawObjectsOnTheCanvas(False)
                End If
            Case "RotateSelectedPoints"
                ' Step 0 draws the selection window, step 3 turns the points with the mouse.
                RotateSelectedPointsMouseMove()
                If MultiStepIndex <> 0 And Not (MultiStepIndex = 3 And MoveActivated) Then RedrawObjectsOnTheCanvas(False)
            Case "SpacePointsEquallyVertically", "SpacePointsEquallyHorizontally", "SpacePointsEquallyBoth",
                 "SpaceCurveEquallyVertical", "SpaceCurveEquallyHorizontal", "SpaceCurveEquallyBoth",
                 "AlignPointHorizontally", "AlignPointVertically"
                If MultiStepIndex = 0 Then
                    UpdateSelectionWindow()
                Else
                    RedrawObjectsOnTheCanvas(False)
                End If
            Case "WindowSelect", "ZoomToArea"
                If MultiStepIndex = 1 Then
                    UpdateZoomToAreaRectangle()
                    RedrawObjectsOnTheCanvas(True)
                Else
                    RedrawObjectsOnTheCanvas(False)
                End If

            Case "FreeRotate"
                If MultiStepIndex = 2 Then FreeRotateMouseMove()
                RedrawObjectsOnTheCanvas(False)
            Case "ScaleUsingTwoPoints"
                If MultiStepIndex = 2 Then ScaleTwoPointsMouseMove()
                RedrawObjectsOnTheCanvas(False)
            Case "RotateSelectedChild"
                If MultiStepIndex = 3 And MoveActivated Then RotateChildMouseMove()
                RedrawObjectsOnTheCanvas(False)
            Case "ScaleSelectedChild"
                If MultiStepIndex = 3 And MoveActivated Then ScaleChildMouseMove()
                RedrawObjectsOnTheCanvas(False)

            Case "MirrorXPickDynamicPoint", "MirrorYPickDynamicPoint", "MirrorXYPickDynamicPoint"
                ' The mirrored stitches follow the mouse as a preview (PatternGraphicsPath).
                MirrorCurvePlusStitches(CurrentTransformedMousePoint.X, CurrentTransformedMousePoint.Y)
                RedrawObjectsOnTheCanvas(False)
            Case "DynamicSpacingD1", "DynamicSpacingD2", "DynamicSpacingBoth", "DynamicSpacingD1DrivesD2", "DynamicSpacingD1DrivesNegativeD2"
                DynamicSpacingMouseMove()
                RedrawObjectsOnTheCanvas(False)

            Case "Pan"
                ' A shape being drawn stays visible while the pan tool is on.
                If IsCreatingMode(LastModeBeforePanning) And Not IsNothing(MyCurrentGraphObject) Then
                    DrawGraphicBeingCreated(MyCurrentGraphObject)
                Else
                    RedrawObjectsOnTheCanvas(False)
                End If

            Case Else
                ' The handle under the mouse is highlighted, and the ruler marks follow it.
                If Not PlayingMovieNow Then RedrawObjectsOnTheCanvas(False)
        End Select
    End Sub

    ''' <summary>
    ''' Pans by the pixels the mouse moved. A right-drag only becomes a pan once it has moved a few
    ''' pixels; CurrentMode is then "Pan" until the button is released, so DrawGraphicBeingCreated
    ''' keeps showing a shape being drawn.
    ''' </summary>
    Private Sub PanWithMouse(ByVal RawPoint As PointF, ByVal Button As MouseButtons)
        If Button = MouseButtons.Right AndAlso RightMousePanJustOccured = False Then
            If Math.Abs(RawPoint.X - MouseDownScreenPoint.X) < 4 And Math.Abs(RawPoint.Y - MouseDownScreenPoint.Y) < 4 Then Exit Sub
            RightMousePanJustOccured = True
            If CurrentMode <> "Pan" Then
                LastModeBeforePanning = CurrentMode
                CurrentMode = "Pan"
                RightPanSwitchedMode = True
            End If
        End If

        CanvasStartX += RawPoint.X - LastRawMousePoint.X
        CanvasStartY += RawPoint.Y - LastRawMousePoint.Y
        UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
        If IsCreatingMode(LastModeBeforePanning) And Not IsNothing(MyCurrentGraphObject) Then
            DrawGraphicBeingCreated(MyCurrentGraphObject)
        End If
    End Sub

    ''' <summary>
    ''' While the first corner of a point window is down (GatherListOfMultiPoints), the window
    ''' follows the mouse.
    ''' </summary>
    Private Sub UpdateSelectionWindow()
        If MultiPointSelectPointStep = 1 Then
            UpdateZoomToAreaRectangle()
            UpdateGrid = True
            RedrawObjectsOnTheCanvas(True)
        Else
            RedrawObjectsOnTheCanvas(False)
        End If
    End Sub

#End Region

#Region "Mouse up"

    ''' <summary>
    ''' Ends the drags. Each drag can also be done as click, move, click: a press that did not move
    ''' leaves the drag on until the next click.
    ''' </summary>
    Private Sub MouseUpFunctions()
        If ActivatedQuickModify Then
            If MouseMovedSinceDown Then
                EndQuickModify()
                UpdatePropertyGrid()
            Else
                ActivatedQuickModify = False
            End If
            QuickModifyGraphic = Nothing
            Exit Sub
        End If

        Select Case CurrentMode
            Case "Creating"
                ' A special shape dragged out from its first point ends where the button is
                ' released. A few pixels of jitter in a click do not count as a drag here.
                If MouseMovedSinceDown AndAlso IsSpecialShapeMode(LastMode) AndAlso Not IsNothing(MyCurrentGraphObject) Then
                    If MyCurrentGraphObject.PathPoints.Count = 1 And DistanceTwoPoints(MouseDownScreenPoint, CurrentMousePoint) > 5 Then AddPointWhileCreating()
                End If
            Case "Moving"
                If MoveActivated And MouseMovedSinceDown Then
                    MoveActivated = False
                    UpdateUndoBuffer(True, False)
                    UpdatePropertyGrid()
                End If
            Case "ModifyPoints"
                If PickedOnThisPress And MouseMovedSinceDown Then FinishModifyPoints()
            Case "MoveSelectedPoints", "MoveSelectedChild"
                If MultiStepIndex = 0 Then
                    FinishSelectionWindow()
                ElseIf MoveActivated And PickedOnThisPress And MouseMovedSinceDown Then
                    CommitPointMove()
                End If
            Case "SpacePointsEquallyVertically", "SpacePointsEquallyHorizontally", "SpacePointsEquallyBoth",
                 "SpaceCurveEquallyVertical", "SpaceCurveEquallyHorizontal", "SpaceCurveEquallyBoth",
                 "AlignPointHorizontally", "AlignPointVertically"
                If MultiStepIndex = 0 Then FinishSelectionWindow()
            Case "RotateSelectedPoints"
                If MultiStepIndex = 0 Then
                    FinishSelectionWindow()
                ElseIf PickedOnThisPress And MouseMovedSinceDown Then
                    RotateSelectedPointsLeftMouseClick()
                End If
            Case "RotateSelectedChild"
                If PickedOnThisPress And MouseMovedSinceDown Then RotateSelectedChild()
            Case "ScaleSelectedChild"
                If PickedOnThisPress And MouseMovedSinceDown Then ScaleUsingTwoPointsChildGraphic()
            Case "FreeRotate"
                If PickedOnThisPress And MouseMovedSinceDown Then FreeRotateCurve()
            Case "ScaleUsingTwoPoints"
                If PickedOnThisPress And MouseMovedSinceDown Then ScaleUsingTwoPoints()
            Case "WindowSelect", "ZoomToArea"
                If MultiStepIndex = 1 And MouseMovedSinceDown Then FinishArea()
        End Select
        PickedOnThisPress = False
    End Sub

    ''' <summary>
    ''' A point window dragged out with the button down is finished where it is released, as the
    ''' second click of GatherListOfMultiPoints would.
    ''' </summary>
    Private Sub FinishSelectionWindow()
        If MultiPointSelectPointStep = 1 And MouseMovedSinceDown Then
            GatherListOfMultiPoints()
            UpdateGrid = True
            RedrawObjectsOnTheCanvas(True)
        End If
    End Sub

#End Region

#Region "Drawing new graphics"

    Private Sub AddPointToGraphic(ByVal Graphic As GraphicOject, ByVal NewPoint As PointF, ByVal PointType As String)
        ' The three lists are parallel, so each point gets its type and its node snap.
        Graphic.PathPoints.Add(NewPoint)
        Graphic.PointTypes.Add(PointType)
        Graphic.NodeSnaps.Add(New NodeSnapsClass)
    End Sub

    ''' <summary>
    ''' LastMode names the tool: lines add end points, curves add end, control, control, end,
    ''' curves through points add a whole curve per click (UpdateSpline), and the special shapes
    ''' take two points, the second of which finishes the shape (DrawSpecialShapes builds it in
    ''' DoneDrawingAddGraphicToList).
    ''' </summary>
    Private Sub AddPointWhileCreating()
        If IsNothing(MyCurrentGraphObject) Then Exit Sub
        Dim NewPoint As PointF = CreationPoint()

        If CurrentMode = "PuffCapCurved" Then
            AddSplinePoint(MyCurrentGraphObject, NewPoint)
        ElseIf CurrentMode = "PuffCapStraight" Then
            AddPointToGraphic(MyCurrentGraphObject, NewPoint, "EndPoint")
        Else
            Select Case LastMode
                Case "CreatingCurve"
                    AddCurvePoint(MyCurrentGraphObject, NewPoint, CurrentBiezerPoint0, ColumnPoints0)
                    ' 0 and 3 mean the last point ends a curve; 1 and 2 that the curve is still
                    ' waiting for points.
                    Select Case CurrentBiezerPoint0
                        Case 0, 3
                            UpdateInstructionStatusBar(My.Resources.CurveCreateStep1)
                        Case 1, 2
                            UpdateInstructionStatusBar(My.Resources.CurveCreateStep2)
                    End Select
                Case "CreatingSpline"
                    AddSplinePoint(MyCurrentGraphObject, NewPoint)
                Case Else
                    If IsSpecialShapeMode(LastMode) Then
                        AddPointToGraphic(MyCurrentGraphObject, NewPoint, "EndPoint")
                        If MyCurrentGraphObject.PathPoints.Count >= 2 Then
                            ' The shape modes named "...Closed" make closed outlines; a user shape
                            ' (its mode is "Creating" and its menu name) is closed as it was stored.
                            Dim StoredShape As GraphicOject = UserDefinedShapes.MyShapesGraphicList.FirstOrDefault(Function(Shape) "Creating" & Split(Shape.Comments, "\").Last = LastMode)
                            If IsNothing(StoredShape) Then
                                If InStr(LastMode, "Closed") > 0 Then MyCurrentGraphObject.Closed = True
                            Else
                                MyCurrentGraphObject.Closed = StoredShape.Closed
                            End If
                            Dim ShapeMode As String = LastMode
                            StartUp.MyTopForm.DoneDrawingAddGraphicToList(Me)
                            ' In repeat mode the same shape tool starts again for the next shape.
                            If AutoObjectSet Then StartUp.MyTopForm.ActivateSpecialShapeMode(ShapeMode)
                            Exit Sub
                        End If
                    Else
                        ' Lines and construction lines. A curve left half made by a switch to
                        ' the line tool is not continued.
                        AddPointToGraphic(MyCurrentGraphObject, NewPoint, "EndPoint")
                        CurrentBiezerPoint0 = 0
                        ColumnPoints0.Clear()
                    End If
            End Select
        End If

        MyCurrentGraphObject.PathNeedsUpdate = True
        MyCurrentGraphObject.StitchesNeedUpdate = True
        DrawGraphicBeingCreated(MyCurrentGraphObject)
    End Sub

    ''' <summary>
    ''' Every "Creating..." tool that is not a line, a curve or a curve through points is a shape
    ''' placed with two points (DrawSpecialShapes).
    ''' </summary>
    Private Function IsSpecialShapeMode(ByVal Mode As String) As Boolean
        If IsNothing(Mode) Then Return False
        If Not Mode.StartsWith("Creating") Then Return False
        Select Case Mode
            Case "CreatingLine", "CreatingCurve", "CreatingSpline", "CreatingConstructionLine", "CreatingImage", "CreatingCurveThroughPoints"
                Return False
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Cubic curves are end point, control point, control point, end point, one click each.
    ''' Counter counts the points placed after the curve's start (it is 3 once a curve is done);
    ''' SegmentPoints holds the points of the curve in progress, which DrawNewPathBeingCreated
    ''' joins with lines.
    ''' </summary>
    Private Sub AddCurvePoint(ByVal Graphic As GraphicOject, ByVal NewPoint As PointF, ByRef Counter As Integer, ByVal SegmentPoints As List(Of PointF))
        If Graphic.PathPoints.Count = 0 Then
            AddPointToGraphic(Graphic, NewPoint, "EndPoint")
            Counter = 0
            SegmentPoints.Clear()
            SegmentPoints.Add(NewPoint)
            Exit Sub
        End If
        If Counter >= 3 Then Counter = 0
        ' A curve that follows a line starts at the line's last end point.
        If Counter = 0 Then
            SegmentPoints.Clear()
            SegmentPoints.Add(Graphic.PathPoints(Graphic.PathPoints.Count - 1))
        End If
        Counter += 1
        If Counter = 3 Then
            AddPointToGraphic(Graphic, NewPoint, "EndPoint")
            SegmentPoints.Clear()
            SegmentPoints.Add(NewPoint)
        Else
            AddPointToGraphic(Graphic, NewPoint, "ControlPoint")
            SegmentPoints.Add(NewPoint)
        End If
    End Sub

    ''' <summary>
    ''' A curve through points: the first click is the start, every later click adds the curve
    ''' that UpdateSpline previews, from the last point to the click.
    ''' </summary>
    Private Sub AddSplinePoint(ByVal Graphic As GraphicOject, ByVal NewPoint As PointF)
        If Graphic.PathPoints.Count = 0 Then
            AddPointToGraphic(Graphic, NewPoint, "EndPoint")
            Exit Sub
        End If
        Dim SplinePoints(4) As PointF
        UpdateSpline(NewPoint, Graphic, SplinePoints)
        AddPointToGraphic(Graphic, SplinePoints(1), "ControlPoint")
        AddPointToGraphic(Graphic, SplinePoints(2), "ControlPoint")
        AddPointToGraphic(Graphic, SplinePoints(3), "EndPoint")
    End Sub

    ''' <summary>
    ''' A column is drawn by clicking its two edges in turn: an even CurrentColumnPoint clicks the
    ''' inside edge (ChildGraphic(0)), an odd one the outside edge (ChildGraphic(1)). The centre
    ''' path gets the point halfway between each pair, so the centre and both edges keep the same
    ''' point count, as DeleteLastPointLineOrCurveColumn expects. The column is a manual satin.
    ''' </summary>
    Private Sub AddPointWhileCreatingColumn()
        If IsNothing(MyCurrentGraphObject) Then Exit Sub

        With MyCurrentGraphObject
            While .ChildGraphic.Count < 2
                Dim ColumnEdge As GraphicOject = CreateNewGraphObject()
                ColumnEdge.TypeOfStichLine = "Satin"
                .ChildGraphic.Add(ColumnEdge)
            End While
            If .TypeOfStichLine <> "Satin" And .TypeOfStichLine <> "LineSatins" Then .TypeOfStichLine = "Satin"
            .SatinManual = True
        End With

        Dim NewPoint As PointF = CurrentTransformedMousePoint
        Dim EdgeIndex As Integer = 0
        If IsOdd(CurrentColumnPoint) Then EdgeIndex = 1
        Dim Edge As GraphicOject = MyCurrentGraphObject.ChildGraphic(EdgeIndex)
        Dim CountBefore As Integer = Edge.PathPoints.Count

        Select Case LastMode
            Case "CreatingColumnCurve"
                If EdgeIndex = 0 Then
                    AddCurvePoint(Edge, NewPoint, CurrentBiezerPoint0, ColumnPoints0)
                Else
                    AddCurvePoint(Edge, NewPoint, CurrentBiezerPoint1, ColumnPoints1)
                End If
            Case "CreatingCurveColumnThroughPoints"
                AddSplinePoint(Edge, NewPoint)
            Case Else
                AddPointToGraphic(Edge, NewPoint, "EndPoint")
        End Select

        If EdgeIndex = 1 Then
            Dim InsideEdge As GraphicOject = MyCurrentGraphObject.ChildGraphic(0)
            For i As Integer = CountBefore To Edge.PathPoints.Count - 1
                If i < InsideEdge.PathPoints.Count Then
                    AddPointToGraphic(MyCurrentGraphObject, New PointF((InsideEdge.PathPoints(i).X + Edge.PathPoints(i).X) / 2, (InsideEdge.PathPoints(i).Y + Edge.PathPoints(i).Y) / 2), Edge.PointTypes(i))
                End If
            Next
        End If
        CurrentColumnPoint += 1

        ' The prompt names the edge the next click goes to.
        Dim ControlPointNext As Boolean = False
        If LastMode = "CreatingColumnCurve" Then
            If EdgeIndex = 0 Then
                ControlPointNext = (CurrentBiezerPoint0 = 1 Or CurrentBiezerPoint0 = 2)
            Else
                ControlPointNext = (CurrentBiezerPoint1 = 1 Or CurrentBiezerPoint1 = 2)
            End If
        End If
        If IsOdd(CurrentColumnPoint) Then
            If LastMode = "CreatingColumnCurve" Then
                If ControlPointNext Then
                    UpdateInstructionStatusBar(My.Resources.OutsideCurveColumnControlPoint)
                Else
                    UpdateInstructionStatusBar(My.Resources.OutsideCurveColumnEndPoint)
                End If
            Else
                UpdateInstructionStatusBar(My.Resources.OutsideLineColumnEndPoint)
            End If
        Else
            If LastMode = "CreatingColumnCurve" Then
                If ControlPointNext Then
                    UpdateInstructionStatusBar(My.Resources.InsideCurveColumnControlPoint)
                Else
                    UpdateInstructionStatusBar(My.Resources.InsideCurveColumnEndPoint)
                End If
            Else
                UpdateInstructionStatusBar(My.Resources.InsideLineColumnEndPoint)
            End If
        End If

        MyCurrentGraphObject.PathNeedsUpdate = True
        MyCurrentGraphObject.StitchesNeedUpdate = True
        DrawGraphicBeingCreated(MyCurrentGraphObject)
    End Sub

    ''' <summary>
    ''' The first press of a freehand stroke puts down its first point; the points that follow
    ''' come from the mouse moving with the button down (FreehandMouseMove).
    ''' </summary>
    Private Sub FreehandMouseDown()
        If IsNothing(MyCurrentGraphObject) Then Exit Sub
        AddPointToGraphic(MyCurrentGraphObject, CurrentTransformedMousePoint, "EndPoint")
        JustLayedDownFirstFreehandPoint = False
        FreeHandCounter = GetTickCount()
        LastTransformedMousePointPathPoint = CurrentTransformedMousePoint
        MyCurrentGraphObject.PathNeedsUpdate = True
        MyCurrentGraphObject.StitchesNeedUpdate = True
        DrawGraphicBeingCreated(MyCurrentGraphObject)
    End Sub

    ''' <summary>
    ''' LastMode picks the freehand tool: by length puts a point every length (the box times 10,
    ''' in design units), freehand curves a curve every curve distance, by time and the zig-zags a
    ''' point every 60000 / stitches-per-minute milliseconds, and inking every mouse position.
    ''' </summary>
    Private Sub FreehandMouseMove()
        If IsNothing(MyCurrentGraphObject) Then Exit Sub
        If MyCurrentGraphObject.PathPoints.Count = 0 Then Exit Sub
        Dim LastPoint As PointF = MyCurrentGraphObject.PathPoints(MyCurrentGraphObject.PathPoints.Count - 1)
        Dim MousePoint As PointF = CurrentTransformedMousePoint
        Dim PointAdded As Boolean = False

        Select Case LastMode
            Case "FreehandByLength"
                If Val(StartUp.MyTopForm.FreehandLengthTextBox.Text) <= 0 Then StartUp.MyTopForm.FreehandLengthTextBox.Text = "2"
                Dim StitchLength As Single = CSng(Val(StartUp.MyTopForm.FreehandLengthTextBox.Text) * 10)
                ' A fast mouse can cover several stitch lengths between two moves.
                While DistanceTwoPoints(LastPoint, MousePoint) >= StitchLength
                    LastPoint = GeometryAndPointFunctions.ReturnPoint(LastPoint, StitchLength, MousePoint)
                    AddPointToGraphic(MyCurrentGraphObject, LastPoint, "EndPoint")
                    PointAdded = True
                End While
            Case "FreehandCurves"
                Dim CurveDistance As Single = CSng(Val(StartUp.MyTopForm.FreehandCurvesDistanceTextBox.Text) * 10)
                If CurveDistance <= 0 Then CurveDistance = 20
                If DistanceTwoPoints(LastPoint, MousePoint) >= CurveDistance Then
                    AddSplinePoint(MyCurrentGraphObject, MousePoint)
                    PointAdded = True
                End If
            Case "FreehandByTime", "FreehandZigZagPerMinute", "FreehandZigZagVariableWidth"
                Dim StitchesPerMinute As Double = Val(StartUp.MyTopForm.FreehandStitchesByMinuteTextBox.Text)
                If StitchesPerMinute <= 0 Then StitchesPerMinute = 600
                Dim TickNow As Integer = GetTickCount()
                ' Differences are used, so the tick count turning negative does no harm.
                If TickNow - FreeHandCounter >= 60000 / StitchesPerMinute Then
                    FreeHandCounter = TickNow
                    Dim NewPoint As PointF = MousePoint
                    If LastMode <> "FreehandByTime" Then
                        ' The zig-zag stitches sit either side of the path the mouse follows,
                        ' across its direction. LastTransformedMousePointPathPoint is that path
                        ' at the last stitch. The fixed width comes from the length box; the
                        ' variable width grows with the distance the mouse moved since the last
                        ' stitch.
                        Dim MoveLength As Single = DistanceTwoPoints(LastTransformedMousePointPathPoint, MousePoint)
                        Dim ZigZagWidth As Single
                        If LastMode = "FreehandZigZagPerMinute" Then
                            ZigZagWidth = CSng(Val(StartUp.MyTopForm.FreehandLengthTextBox.Text) * 10)
                        Else
                            ZigZagWidth = MoveLength
                        End If
                        If MoveLength > 0.001 And ZigZagWidth > 0 Then
                            Dim DirectionX As Single = (MousePoint.X - LastTransformedMousePointPathPoint.X) / MoveLength
                            Dim DirectionY As Single = (MousePoint.Y - LastTransformedMousePointPathPoint.Y) / MoveLength
                            NewPoint = New PointF(MousePoint.X - DirectionY * ZigZagWidth / 2 * ZigZagSide, MousePoint.Y + DirectionX * ZigZagWidth / 2 * ZigZagSide)
                            ZigZagSide = -ZigZagSide
                        End If
                        LastTransformedMousePointPathPoint = MousePoint
                    End If
                    AddPointToGraphic(MyCurrentGraphObject, NewPoint, "EndPoint")
                    PointAdded = True
                End If
            Case Else
                ' Inking the screen follows the mouse pixel by pixel.
                If DistanceTwoPoints(LastPoint, MousePoint) * CurrentZoomValue >= 1 Then
                    AddPointToGraphic(MyCurrentGraphObject, MousePoint, "EndPoint")
                    PointAdded = True
                End If
        End Select

        If PointAdded Then
            MyCurrentGraphObject.PathNeedsUpdate = True
            MyCurrentGraphObject.StitchesNeedUpdate = True
        End If
    End Sub

#End Region

#Region "Editing points"

    ''' <summary>
    ''' Finishes a point edit of ModifyPoints. The point follows the mouse, so the click is on its
    ''' handle and ModifyPoints finishes it; when the handle paths lag behind the mouse, the same
    ''' finishing steps are done here.
    ''' </summary>
    Private Sub FinishModifyPoints()
        If MultiStepIndex <> 1 Then Exit Sub
        ModifyPoints()
        If MultiStepIndex = 1 Then
            UpdateInstructionStatusBar(My.Resources.ModifyStep1)
            MultiStepIndex = 0
            ManualSatinPointSelected = False
            SetGraphicUpdateFlags(MyGraphicObjects(MultiStepParentCurve1))
            UpdateUndoBuffer(True, False)
        End If
        ' The stitch count in the property grid and the sizes in the status bar follow the edit.
        UpdatePropertyGrid()
    End Sub

    ''' <summary>
    ''' Moves the point ModifyPoints picked to the mouse. On a manual satin the two edge points at
    ''' the same index keep their offsets (DXIn/DYIn and DXOut/DYOut); a point of a tangent triple
    ''' (T0, T1, T2) takes the rest of the triple along (DXY holds it as it was picked); a closed
    ''' path keeps its last point on its first.
    ''' </summary>
    Private Sub MovePickedPoint()
        Dim ParentGraphic As GraphicOject = MyGraphicObjects(MultiStepParentCurve1)
        Dim EditedGraphic As GraphicOject = ParentGraphic
        If MultiStepIsChild1 Then EditedGraphic = ParentGraphic.ChildGraphic(MultiStepChildCurve1)
        Dim Handle As Integer = MultiStepHandle1
        If Handle < 0 Or Handle >= EditedGraphic.PathPoints.Count Then Exit Sub
        Dim Target As PointF = CurrentTransformedMousePoint

        EditedGraphic.PathPoints(Handle) = Target
        MoveTangentNeighbours(EditedGraphic, Handle, Target)

        If MultiStepIsChild1 Then
            If EditedGraphic.IsShapeCurve And Handle = 0 Then
                EditedGraphic.PathPoints(EditedGraphic.PathPoints.Count - 1) = Target
            End If
        Else
            MatchEndpointToStartPointIfNeeded(ParentGraphic)
            If IsSatinOrLineColumns(ParentGraphic) And ParentGraphic.SatinManual And ParentGraphic.ChildGraphic.Count >= 2 Then
                If Handle < ParentGraphic.ChildGraphic(0).PathPoints.Count Then
                    ParentGraphic.ChildGraphic(0).PathPoints(Handle) = New PointF(Target.X - DXIn, Target.Y - DYIn)
                End If
                If Handle < ParentGraphic.ChildGraphic(1).PathPoints.Count Then
                    ParentGraphic.ChildGraphic(1).PathPoints(Handle) = New PointF(Target.X - DXOut, Target.Y - DYOut)
                End If
            End If
        End If
        ParentGraphic.PathNeedsUpdate = True
    End Sub

    Private Sub MoveTangentNeighbours(ByVal Graphic As GraphicOject, ByVal Handle As Integer, ByVal Target As PointF)
        If Handle <= 0 Then Exit Sub
        Dim SnapType As String = Graphic.NodeSnaps(Handle).Type
        If IsNothing(SnapType) Then Exit Sub
        ' The same order ModifyPoints reads the tags in.
        If InStr(SnapType, "T0") > 0 Then
            ' The first control point: the other one is mirrored through the end point after it.
            If Handle + 2 < Graphic.PathPoints.Count Then
                Graphic.PathPoints(Handle + 2) = PointOppositeOf(Graphic.PathPoints(Handle + 1), Target, DistanceTwoPoints(DXY(1), DXY(2)))
            End If
        ElseIf InStr(SnapType, "T1") > 0 Then
            ' The end point in the middle: both control points move with it.
            If Handle + 1 < Graphic.PathPoints.Count Then
                Dim MoveX As Single = Target.X - DXY(1).X
                Dim MoveY As Single = Target.Y - DXY(1).Y
                Graphic.PathPoints(Handle - 1) = New PointF(DXY(0).X + MoveX, DXY(0).Y + MoveY)
                Graphic.PathPoints(Handle + 1) = New PointF(DXY(2).X + MoveX, DXY(2).Y + MoveY)
            End If
        ElseIf InStr(SnapType, "T2") > 0 Then
            If Handle > 1 Then
                Graphic.PathPoints(Handle - 2) = PointOppositeOf(Graphic.PathPoints(Handle - 1), Target, DistanceTwoPoints(DXY(0), DXY(1)))
            End If
        End If
    End Sub

    ''' <summary>
    ''' The point Length away from Centre on the far side from Target: Centre (0,0), Target (3,4)
    ''' and Length 10 give (-6,-8).
    ''' </summary>
    Private Function PointOppositeOf(ByVal Centre As PointF, ByVal Target As PointF, ByVal Length As Single) As PointF
        Dim Distance As Single = DistanceTwoPoints(Centre, Target)
        If Distance < 0.001 Then Return Centre
        Return New PointF(Centre.X - (Target.X - Centre.X) / Distance * Length, Centre.Y - (Target.Y - Centre.Y) / Distance * Length)
    End Function

    ''' <summary>
    ''' The point InsertLineBefore, InsertCurveBefore, AddLineAfter or AddCurveAfter has just put in
    ''' at MultiStepHandle1 follows the mouse (the right-click removes it again). A curve added
    ''' after keeps its control points at a third and two thirds of the way; on a manual satin the
    ''' edges keep the offsets taken when the point was added.
    ''' </summary>
    Private Sub MoveInsertedPoint()
        Dim ParentGraphic As GraphicOject = MyGraphicObjects(MultiStepParentCurve1)
        Dim EditedGraphic As GraphicOject = ParentGraphic
        If MultiStepIsChild1 Then EditedGraphic = ParentGraphic.ChildGraphic(MultiStepChildCurve1)
        Dim Handle As Integer = MultiStepHandle1
        If Handle < 0 Or Handle >= EditedGraphic.PathPoints.Count Then Exit Sub
        If EditedGraphic.PointTypes(Handle) <> "EndPoint" Then Exit Sub
        Dim Target As PointF = CurrentTransformedMousePoint

        EditedGraphic.PathPoints(Handle) = Target
        Dim CurveStart As Integer = -1
        If CurrentMode = "AddCurveAfter" AndAlso Handle >= 3 Then
            If EditedGraphic.PointTypes(Handle - 1) = "ControlPoint" And EditedGraphic.PointTypes(Handle - 2) = "ControlPoint" Then
                CurveStart = Handle - 3
                Dim StartPoint As PointF = EditedGraphic.PathPoints(CurveStart)
                EditedGraphic.PathPoints(Handle - 2) = GeometryAndPointFunctions.ReturnPoint(StartPoint, Target, CSng(1 / 3))
                EditedGraphic.PathPoints(Handle - 1) = GeometryAndPointFunctions.ReturnPoint(StartPoint, Target, CSng(2 / 3))
            End If
        End If

        If Not MultiStepIsChild1 AndAlso IsSatinOrLineColumns(ParentGraphic) AndAlso ParentGraphic.SatinManual AndAlso ParentGraphic.ChildGraphic.Count >= 2 Then
            Dim InsideEdge As GraphicOject = ParentGraphic.ChildGraphic(0)
            Dim OutsideEdge As GraphicOject = ParentGraphic.ChildGraphic(1)
            If Handle < InsideEdge.PathPoints.Count Then InsideEdge.PathPoints(Handle) = New PointF(Target.X + InsideOffsetX, Target.Y + InsideOffsetY)
            If Handle < OutsideEdge.PathPoints.Count Then OutsideEdge.PathPoints(Handle) = New PointF(Target.X + OutsideOffsetX, Target.Y + OutsideOffsetY)
            If CurveStart <> -1 Then
                For Each EdgeGraphic As GraphicOject In New GraphicOject() {InsideEdge, OutsideEdge}
                    If Handle < EdgeGraphic.PathPoints.Count Then
                        Dim StartPoint As PointF = EdgeGraphic.PathPoints(CurveStart)
                        EdgeGraphic.PathPoints(Handle - 2) = GeometryAndPointFunctions.ReturnPoint(StartPoint, EdgeGraphic.PathPoints(Handle), CSng(1 / 3))
                        EdgeGraphic.PathPoints(Handle - 1) = GeometryAndPointFunctions.ReturnPoint(StartPoint, EdgeGraphic.PathPoints(Handle), CSng(2 / 3))
                    End If
                Next
            End If
        End If
        ParentGraphic.PathNeedsUpdate = True
    End Sub

    ''' <summary>
    ''' Puts down the points MoveSelectedPoints or MoveSelectedChild has been moving, and commits
    ''' the move.
    ''' </summary>
    Private Sub CommitPointMove()
        MoveActivated = False
        For Each Item As MultiPointsClass In MultiPointIndexes
            If Item.ParentCurve < MyGraphicObjects.Count Then SetGraphicUpdateFlags(MyGraphicObjects(Item.ParentCurve))
        Next
        UpdateUndoBuffer(True, False)
        UpdatePropertyGrid()
    End Sub

    ''' <summary>
    ''' Step 1 of the grid alignments: the point picked at step 0 goes to the grid point nearest the
    ''' click, in X, in Y or in both.
    ''' </summary>
    Private Sub AlignPointToGrid()
        Dim EditedGraphic As GraphicOject = MyGraphicObjects(MultiStepParentCurve1)
        If MultiStepIsChild1 Then EditedGraphic = EditedGraphic.ChildGraphic(MultiStepChildCurve1)
        Dim OldPoint As PointF = EditedGraphic.PathPoints(MultiStepHandle1)
        Dim NewX As Single = OldPoint.X
        Dim NewY As Single = OldPoint.Y
        If CurrentMode = "AlignPointToGridX" Or CurrentMode = "AlignPointToGridXY" Then NewX = CurrentSnapToGridTransformedMousePoint.X
        If CurrentMode = "AlignPointToGridY" Or CurrentMode = "AlignPointToGridXY" Then NewY = CurrentSnapToGridTransformedMousePoint.Y
        EditedGraphic.PathPoints(MultiStepHandle1) = New PointF(NewX, NewY)
        MultiStepIndex = 0
        UpdateInstructionStatusBar(My.Resources.AlignPointToGridStep1)
        SetGraphicUpdateFlags(MyGraphicObjects(MultiStepParentCurve1))
        UpdateUndoBuffer(True, False)
    End Sub

    ''' <summary>
    ''' Step 1 of Make Points Horizontal / Vertical: every gathered point takes the Y (horizontal)
    ''' or the X (vertical) of the point clicked now.
    ''' </summary>
    Private Sub AlignGatheredPoints()
        Dim ParentCurve, ChildCurve, CurveHandle As Integer
        Dim OnChildCurve As Boolean
        If Not IsOverWhichCurveAndHandle(Me, ParentCurve, ChildCurve, CurveHandle, OnChildCurve, False) Then Exit Sub
        Dim Reference As PointF = HandlePointOf(ParentCurve, ChildCurve, CurveHandle, OnChildCurve)

        For Each Item As MultiPointsClass In MultiPointIndexes
            If CheckIfAnObject(MyGraphicObjects(Item.ParentCurve), False) Then Continue For
            Dim EditedGraphic As GraphicOject = MyGraphicObjects(Item.ParentCurve)
            If Item.MultiStepIsChild Then EditedGraphic = EditedGraphic.ChildGraphic(Item.ChildCurve)
            Dim OldPoint As PointF = EditedGraphic.PathPoints(Item.CurveHandle)
            If CurrentMode = "AlignPointHorizontally" Then
                EditedGraphic.PathPoints(Item.CurveHandle) = New PointF(OldPoint.X, Reference.Y)
            Else
                EditedGraphic.PathPoints(Item.CurveHandle) = New PointF(Reference.X, OldPoint.Y)
            End If
            SetGraphicUpdateFlags(MyGraphicObjects(Item.ParentCurve))
        Next

        MultiStepIndex = 0
        MultiStepGroupGUID = Guid.Empty
        MultiPointIndexes.Clear()
        If CurrentMode = "AlignPointHorizontally" Then
            UpdateInstructionStatusBar(My.Resources.AlignPointHorizontallyStep1)
        Else
            UpdateInstructionStatusBar(My.Resources.AlignPointVerticallyStep1)
        End If
        UpdateUndoBuffer(True, False)
    End Sub

    Private Function HandlePointOf(ByVal ParentCurve As Integer, ByVal ChildCurve As Integer, ByVal Handle As Integer, ByVal IsChild As Boolean) As PointF
        If IsChild Then Return MyGraphicObjects(ParentCurve).ChildGraphic(ChildCurve).PathPoints(Handle)
        Return MyGraphicObjects(ParentCurve).PathPoints(Handle)
    End Function

    ''' <summary>
    ''' Deletes the line or curve that ends at the clicked end point: the graphic is split there
    ''' (SplitCurvesAndRemoveLineSegment) and the first piece loses the segment. A piece left with
    ''' fewer than two points is removed.
    ''' </summary>
    Private Sub DeleteLineCurveAtClick()
        Dim ParentCurve, ChildCurve, Handle As Integer
        Dim IsChild As Boolean
        If Not IsOverWhichCurveAndHandle(Me, ParentCurve, ChildCurve, Handle, IsChild, False) Then Exit Sub
        If IsChild Then Exit Sub
        Dim Graphic As GraphicOject = MyGraphicObjects(ParentCurve)
        If Graphic.ConstructionLine Then Exit Sub
        If CheckIfAnObject(Graphic) Then Exit Sub
        If Handle < 1 Or Graphic.PointTypes(Handle) <> "EndPoint" Then Exit Sub

        ' A curve starts three points back, a line one.
        Dim SegmentStart As Integer = Handle - 1
        If Handle >= 3 Then
            If Graphic.PointTypes(Handle - 1) = "ControlPoint" And Graphic.PointTypes(Handle - 2) = "ControlPoint" Then SegmentStart = Handle - 3
        End If

        Graphic.Closed = False
        Dim FirstGuid, SecondGuid As Guid
        SplitCurvesAndRemoveLineSegment(Handle, ParentCurve, FirstGuid, SecondGuid, MyGraphicObjects)

        Dim FirstPiece As GraphicOject = MyGraphicObjects(ReturnGraphicID(MyGraphicObjects, FirstGuid))
        Dim RemoveCount As Integer = FirstPiece.PathPoints.Count - SegmentStart - 1
        If RemoveCount > 0 Then
            FirstPiece.PathPoints.RemoveRange(SegmentStart + 1, RemoveCount)
            FirstPiece.PointTypes.RemoveRange(SegmentStart + 1, RemoveCount)
            FirstPiece.NodeSnaps.RemoveRange(SegmentStart + 1, RemoveCount)
            If IsSatinOrLineColumns(FirstPiece) And FirstPiece.SatinManual Then
                For i As Integer = 0 To 1
                    With FirstPiece.ChildGraphic(i)
                        .PathPoints.RemoveRange(SegmentStart + 1, RemoveCount)
                        .PointTypes.RemoveRange(SegmentStart + 1, RemoveCount)
                        .NodeSnaps.RemoveRange(SegmentStart + 1, RemoveCount)
                    End With
                Next
            End If
        End If

        For Each PieceGuid As Guid In New Guid() {FirstGuid, SecondGuid}
            Dim PieceIndex As Integer = ReturnGraphicID(MyGraphicObjects, PieceGuid)
            If PieceIndex >= 0 AndAlso PieceIndex < MyGraphicObjects.Count Then
                If MyGraphicObjects(PieceIndex).PathPoints.Count < 2 Then MyGraphicObjects.RemoveAt(PieceIndex)
            End If
        Next
        MyGraphicObjects.Sort()
        UpdateUndoBuffer(True, True)
        ProcessClickAndThenReset()
    End Sub

    ''' <summary>
    ''' Puts a new end point on the selected line or curve where it was clicked
    ''' (FindPointAlongCurve); with SplitThere the graphic is then split at it.
    ''' </summary>
    Private Sub SplitCurveAtClickedPoint(ByVal SplitThere As Boolean)
        Dim ParentCurve As Integer
        If Not IsOverWhichCurve(Me, ParentCurve) Then Exit Sub
        Dim Graphic As GraphicOject = MyGraphicObjects(ParentCurve)
        If Graphic.ConstructionLine Then Exit Sub
        If CheckIfAnObject(Graphic) Then Exit Sub
        Dim NewEndPoint As Integer
        If FindPointAlongCurve(Graphic, NewEndPoint, CurrentTransformedMousePoint) Then
            If SplitThere AndAlso NewEndPoint > 0 AndAlso NewEndPoint < Graphic.PathPoints.Count - 1 Then
                SplitCurves(NewEndPoint, ParentCurve, MyGraphicObjects)
                MyGraphicObjects.Sort()
            End If
            UpdateUndoBuffer(True, True)
            ProcessClickAndThenReset()
        End If
    End Sub

    ''' <summary>
    ''' Adds end points on the line or curve that ends at the clicked end point: one at the ratio of
    ''' the ratio box (a percentage above 1), or, from Add Equally Spaced Endpoints, the number of
    ''' the number box spaced evenly. Each cut leaves the rest of the segment after the new point,
    ''' so the next cut takes its share of what is left: for 3 points 1/4, 1/3, 1/2.
    ''' </summary>
    Private Sub SliceBezierAtClickedPoint()
        Dim ParentCurve, ChildCurve, Handle As Integer
        Dim IsChild As Boolean
        If Not IsOverWhichCurveAndHandle(Me, ParentCurve, ChildCurve, Handle, IsChild, False) Then Exit Sub
        If CheckIfAnObject(MyGraphicObjects(ParentCurve)) Then Exit Sub

        If StartUp.MyTopForm.AddEquallySpacedEndpointsMenu.Checked Then
            Dim NumberOfPoints As Integer = CInt(Val(StartUp.MyTopForm.AddEndPointsNumberTextBox.Text))
            If NumberOfPoints < 1 Then NumberOfPoints = 1
            For k As Integer = 0 To NumberOfPoints - 1
                SplitBezierInTwo(CSng(1 / (NumberOfPoints + 1 - k)), ParentCurve, ChildCurve, Handle, IsChild)
            Next
        Else
            Dim Ratio As Single = CSng(Val(StartUp.MyTopForm.AddEndPointsRatioTextBox.Text))
            If Ratio > 1 Then Ratio = Ratio / 100
            If Ratio <= 0 Then Ratio = 0.5
            SplitBezierInTwo(Ratio, ParentCurve, ChildCurve, Handle, IsChild)
        End If
        UpdateUndoBuffer(True, False)
        ProcessClickAndThenReset()
    End Sub

#End Region

#Region "Dragging whole graphics"

    ''' <summary>
    ''' Applies a matrix to each selected graphic that is not a construction line, with its jump
    ''' anchors, its children and the children of its embosses, as RotateCurve and ScaleAllObjects
    ''' do. A turn by RotationAngle also turns the fill angle, as RotateCurve does.
    ''' </summary>
    Private Sub TransformSelectedGraphics(ByVal TransformMatrix As Matrix, ByVal RotationAngle As Single)
        For Each ThisObject As GraphicOject In MyGraphicObjects
            If ThisObject.Selected AndAlso ThisObject.ConstructionLine = False Then
                TransformGraphic(ThisObject, TransformMatrix, RotationAngle)
            End If
        Next
    End Sub

    Private Sub TransformGraphic(ByVal ThisObject As GraphicOject, ByVal TransformMatrix As Matrix, ByVal RotationAngle As Single)
        ThisObject.PathPoints = TransformPointList(ThisObject.PathPoints, TransformMatrix)
        ThisObject.JumpAnchorPoints = TransformPointList(ThisObject.JumpAnchorPoints, TransformMatrix)
        For Each ChildIndex As GraphicOject In ThisObject.ChildGraphic
            ChildIndex.PathPoints = TransformPointList(ChildIndex.PathPoints, TransformMatrix)
            If ChildIndex.IsEmboss = True Then
                For Each EmbossChildIndex As GraphicOject In ChildIndex.ChildGraphic
                    EmbossChildIndex.PathPoints = TransformPointList(EmbossChildIndex.PathPoints, TransformMatrix)
                Next
            End If
        Next
        If RotationAngle <> 0 And (ThisObject.TypeOfStichLine = "Fill" Or ThisObject.TypeOfStichLine = "MotifFill") Then
            ThisObject.Angle = ThisObject.Angle - RotationAngle
            If ThisObject.Angle >= 360 Then ThisObject.Angle -= 360.0F
            If ThisObject.Angle < 0 Then ThisObject.Angle += 360.0F
        End If
        ThisObject.PathNeedsUpdate = True
        ThisObject.StitchesNeedUpdate = True
    End Sub

    Private Function TransformPointList(ByVal Points As List(Of PointF), ByVal TransformMatrix As Matrix) As List(Of PointF)
        If IsNothing(Points) Then Return Points
        If Points.Count = 0 Then Return Points
        Dim PointArray() As PointF = Points.ToArray()
        TransformMatrix.TransformPoints(PointArray)
        Return PointArray.ToList()
    End Function

    ''' <summary>
    ''' The child graphics gathered in MultiPointIndexes (RotateSelectedChild,
    ''' ScaleUsingTwoPointsChildGraphic), each once, with the children of embosses.
    ''' </summary>
    Private Sub TransformSelectedChildren(ByVal TransformMatrix As Matrix)
        Dim DoneChildren As New List(Of GraphicOject)
        For Each Item As MultiPointsClass In MultiPointIndexes
            If Not Item.MultiStepIsChild Then Continue For
            Dim ParentGraphic As GraphicOject = MyGraphicObjects(Item.ParentCurve)
            Dim ChildGraphic As GraphicOject = ParentGraphic.ChildGraphic(Item.ChildCurve)
            If DoneChildren.Contains(ChildGraphic) Then Continue For
            DoneChildren.Add(ChildGraphic)
            ChildGraphic.PathPoints = TransformPointList(ChildGraphic.PathPoints, TransformMatrix)
            If ChildGraphic.IsEmboss Then
                For Each EmbossChild As GraphicOject In ChildGraphic.ChildGraphic
                    EmbossChild.PathPoints = TransformPointList(EmbossChild.PathPoints, TransformMatrix)
                Next
            End If
            ParentGraphic.PathNeedsUpdate = True
        Next
    End Sub

    ''' <summary>
    ''' FreeRotateCurve step 2: the selection turns about the first handle by the angle the mouse
    ''' turned about it since the dragged handle's last position (LastHandlePoint).
    ''' </summary>
    Private Sub FreeRotateMouseMove()
        Dim Pivot As PointF = HandlePointOf(MultiStepParentCurve1, MultiStepChildCurve1, MultiStepHandle1, MultiStepIsChild1)
        Dim Angle As Single = AngleTurnedAbout(Pivot, LastHandlePoint, CurrentTransformedMousePoint)
        If Angle = 0 Then Exit Sub
        Dim TurnMatrix As New Matrix
        TurnMatrix.RotateAt(Angle, Pivot)
        TransformSelectedGraphics(TurnMatrix, Angle)
        LastHandlePoint = RotatePoint(LastHandlePoint, Pivot, Angle)
    End Sub

    ''' <summary>
    ''' ScaleUsingTwoPoints step 2: the selection scales about the first handle so that the dragged
    ''' handle's distance from it follows the mouse's.
    ''' </summary>
    Private Sub ScaleTwoPointsMouseMove()
        Dim Anchor As PointF = HandlePointOf(MultiStepParentCurve1, MultiStepChildCurve1, MultiStepHandle1, MultiStepIsChild1)
        Dim ScaleFactor As Single = ScaleFactorAbout(Anchor, LastHandlePoint, CurrentTransformedMousePoint)
        If ScaleFactor = 1 Then Exit Sub
        TransformSelectedGraphics(ScaleMatrixAbout(Anchor, ScaleFactor, ScaleFactor), 0)
        LastHandlePoint = CurrentTransformedMousePoint
    End Sub

    Private Sub RotateChildMouseMove()
        Dim Pivot As PointF = HandlePointOf(MultiStepParentCurve1, MultiStepChildCurve1, MultiStepHandle1, MultiStepIsChild1)
        Dim Angle As Single = AngleTurnedAbout(Pivot, LastHandlePoint, CurrentTransformedMousePoint)
        If Angle = 0 Then Exit Sub
        Dim TurnMatrix As New Matrix
        TurnMatrix.RotateAt(Angle, Pivot)
        TransformSelectedChildren(TurnMatrix)
        LastHandlePoint = RotatePoint(LastHandlePoint, Pivot, Angle)
    End Sub

    Private Sub ScaleChildMouseMove()
        Dim Anchor As PointF = HandlePointOf(MultiStepParentCurve1, MultiStepChildCurve1, MultiStepHandle1, MultiStepIsChild1)
        Dim ScaleFactor As Single = ScaleFactorAbout(Anchor, LastHandlePoint, CurrentTransformedMousePoint)
        If ScaleFactor = 1 Then Exit Sub
        TransformSelectedChildren(ScaleMatrixAbout(Anchor, ScaleFactor, ScaleFactor))
        LastHandlePoint = CurrentTransformedMousePoint
    End Sub

    ''' <summary>
    ''' Degrees from FromPoint to ToPoint as seen from Pivot, -180 to 180, in the direction
    ''' Matrix.RotateAt turns.
    ''' </summary>
    Private Function AngleTurnedAbout(ByVal Pivot As PointF, ByVal FromPoint As PointF, ByVal ToPoint As PointF) As Single
        If DistanceTwoPoints(Pivot, FromPoint) < 0.001 Or DistanceTwoPoints(Pivot, ToPoint) < 0.001 Then Return 0
        Dim Angle As Double = (Math.Atan2(ToPoint.Y - Pivot.Y, ToPoint.X - Pivot.X) - Math.Atan2(FromPoint.Y - Pivot.Y, FromPoint.X - Pivot.X)) * 180 / Math.PI
        If Angle > 180 Then Angle -= 360
        If Angle < -180 Then Angle += 360
        Return CSng(Angle)
    End Function

    Private Function ScaleFactorAbout(ByVal Anchor As PointF, ByVal FromPoint As PointF, ByVal ToPoint As PointF) As Single
        Dim OldDistance As Single = DistanceTwoPoints(Anchor, FromPoint)
        Dim NewDistance As Single = DistanceTwoPoints(Anchor, ToPoint)
        If OldDistance < 0.001 Or NewDistance < 0.001 Then Return 1
        Return NewDistance / OldDistance
    End Function

    Private Function ScaleMatrixAbout(ByVal Anchor As PointF, ByVal ScaleX As Single, ByVal ScaleY As Single) As Matrix
        ' Each call prepends, so the points move to the anchor, scale, then move back.
        Dim ScaleMatrix As New Matrix
        ScaleMatrix.Translate(Anchor.X, Anchor.Y)
        ScaleMatrix.Scale(ScaleX, ScaleY)
        ScaleMatrix.Translate(-Anchor.X, -Anchor.Y)
        Return ScaleMatrix
    End Function

    ''' <summary>
    ''' Starts a drag on the quick edit box (QuickEditBoxMenu: the box of one selected graphic;
    ''' QuickEditBoxAllSelectedMenu: the box around all selected graphics). The handle indexes are
    ''' those of CreateBoundingBoxHandlePath: the outline moves; the outer corners and sides
    ''' (1-8) scale about the centre; the inner ones (12-19) scale about the opposite corner or
    ''' side; 9 and 10 skew; 11 rotates about the centre; 20 leaves a copy behind and moves.
    ''' </summary>
    Private Function StartQuickModify() As Boolean
        Dim SingleBox As Boolean = StartUp.MyTopForm.QuickEditBoxMenu.Checked
        If Not SingleBox And Not StartUp.MyTopForm.QuickEditBoxAllSelectedMenu.Checked Then Return False
        Dim ParentCurve As Integer = -1
        Dim ControlPointHandle As Integer = -1
        Dim IsPathItself As Boolean = False
        If Not IsOverWhichModifyCurveAndHandle(Me, ParentCurve, ControlPointHandle, IsPathItself) Then Return False

        QuickModifyGraphic = Nothing
        If SingleBox Then
            If ParentCurve < 0 Or ParentCurve >= MyGraphicObjects.Count Then Return False
            QuickModifyGraphic = MyGraphicObjects(ParentCurve)
            If QuickModifyGraphic.ConstructionLine Then Return False
            QuickModifyRectangle = QuickModifyGraphic.BoundingBoxRectangle
        Else
            QuickModifyRectangle = SelectedBoundingBoxRectangle
        End If

        Dim BoxRectangle As RectangleF = QuickModifyRectangle
        Dim Centre As New PointF(BoxRectangle.Left + BoxRectangle.Width / 2, BoxRectangle.Top + BoxRectangle.Height / 2)
        QuickModifyCenterPoint = Centre
        If IsPathItself Then
            QuickModifyType = "Move"
        Else
            Select Case ControlPointHandle
                Case 1, 2, 3, 4
                    QuickModifyType = "ScaleXY"
                Case 5, 6
                    QuickModifyType = "ScaleX"
                Case 7, 8
                    QuickModifyType = "ScaleY"
                Case 12
                    QuickModifyType = "ScaleXY"
                    QuickModifyCenterPoint = New PointF(BoxRectangle.Left, BoxRectangle.Bottom)
                Case 13
                    QuickModifyType = "ScaleXY"
                    QuickModifyCenterPoint = New PointF(BoxRectangle.Left, BoxRectangle.Top)
                Case 14
                    QuickModifyType = "ScaleXY"
                    QuickModifyCenterPoint = New PointF(BoxRectangle.Right, BoxRectangle.Top)
                Case 15
                    QuickModifyType = "ScaleXY"
                    QuickModifyCenterPoint = New PointF(BoxRectangle.Right, BoxRectangle.Bottom)
                Case 16
                    QuickModifyType = "ScaleX"
                    QuickModifyCenterPoint = New PointF(BoxRectangle.Left, Centre.Y)
                Case 18
                    QuickModifyType = "ScaleX"
                    QuickModifyCenterPoint = New PointF(BoxRectangle.Right, Centre.Y)
                Case 17
                    QuickModifyType = "ScaleY"
                    QuickModifyCenterPoint = New PointF(Centre.X, BoxRectangle.Top)
                Case 19
                    QuickModifyType = "ScaleY"
                    QuickModifyCenterPoint = New PointF(Centre.X, BoxRectangle.Bottom)
                Case 9, 10
                    ' Objects are not skewed (the handle shows the No cursor for them).
                    If Not IsNothing(QuickModifyGraphic) AndAlso QuickModifyGraphic.TypeOfStichLine = "Object" Then Return False
                    If ControlPointHandle = 9 Then QuickModifyType = "SkewY" Else QuickModifyType = "SkewX"
                Case 11
                    QuickModifyType = "Rotate"
                Case 20
                    ' The copy stays where the graphics are, and the graphics themselves move.
                    StartUp.MyTopForm.CopyGraphics()
                    StartUp.MyTopForm.Paste(0, 0)
                    UpdateUndoBuffer(True, True)
                    QuickModifyType = "Move"
                Case Else
                    Return False
            End Select
        End If

        If Not IsNothing(QuickModifyGraphic) Then
            ' The list may have been sorted by the copy; the graphic is found again by reference.
            QuickModifyCurveNumber = MyGraphicObjects.IndexOf(QuickModifyGraphic)
            If QuickModifyCurveNumber < 0 Then Return False
        End If
        ActivatedQuickModify = True
        Return True
    End Function

    ''' <summary>
    ''' Applies the quick edit drag since the last mouse position. The whole box is worked on
    ''' about the point fixed when the drag started, so a scale can be undone by dragging back.
    ''' </summary>
    Private Sub QuickModifyMouseMove()
        Dim Centre As PointF = QuickModifyCenterPoint
        Dim FromPoint As PointF = LastTransformedMousePoint
        Dim ToPoint As PointF = CurrentTransformedMousePoint
        Dim ModifyMatrix As New Matrix
        Dim RotationAngle As Single = 0

        Select Case QuickModifyType
            Case "Move"
                ModifyMatrix.Translate(ToPoint.X - FromPoint.X, ToPoint.Y - FromPoint.Y)
            Case "ScaleXY", "ScaleX", "ScaleY"
                Dim ScaleX As Single = 1
                Dim ScaleY As Single = 1
                If QuickModifyType <> "ScaleY" AndAlso Math.Abs(FromPoint.X - Centre.X) > 0.5 Then ScaleX = (ToPoint.X - Centre.X) / (FromPoint.X - Centre.X)
                If QuickModifyType <> "ScaleX" AndAlso Math.Abs(FromPoint.Y - Centre.Y) > 0.5 Then ScaleY = (ToPoint.Y - Centre.Y) / (FromPoint.Y - Centre.Y)
                ' A drag across the centre would flatten the graphics to nothing.
                If Math.Abs(ScaleX) < 0.01 Or Math.Abs(ScaleY) < 0.01 Then Exit Sub
                ModifyMatrix = ScaleMatrixAbout(Centre, ScaleX, ScaleY)
            Case "Rotate"
                RotationAngle = AngleTurnedAbout(Centre, FromPoint, ToPoint)
                ModifyMatrix.RotateAt(RotationAngle, Centre)
            Case "SkewX"
                ' The top handle follows the mouse sideways.
                Dim HalfHeight As Single = QuickModifyRectangle.Height / 2
                If HalfHeight < 0.5 Then Exit Sub
                ModifyMatrix.Translate(Centre.X, Centre.Y)
                ModifyMatrix.Shear(-(ToPoint.X - FromPoint.X) / HalfHeight, 0)
                ModifyMatrix.Translate(-Centre.X, -Centre.Y)
            Case "SkewY"
                ' The right handle follows the mouse up and down.
                Dim HalfWidth As Single = QuickModifyRectangle.Width / 2
                If HalfWidth < 0.5 Then Exit Sub
                ModifyMatrix.Translate(Centre.X, Centre.Y)
                ModifyMatrix.Shear(0, (ToPoint.Y - FromPoint.Y) / HalfWidth)
                ModifyMatrix.Translate(-Centre.X, -Centre.Y)
        End Select

        If Not IsNothing(QuickModifyGraphic) Then
            TransformGraphic(QuickModifyGraphic, ModifyMatrix, RotationAngle)
        Else
            TransformSelectedGraphics(ModifyMatrix, RotationAngle)
        End If
        RedrawObjectsOnTheCanvas(False)
    End Sub

#End Region

#Region "Areas, measuring, pasting and the panel modes"

    ''' <summary>
    ''' Window select and zoom to area: the first corner goes down here; the second is where the
    ''' button comes up after a drag, or the next click.
    ''' </summary>
    Private Sub AreaMouseDown()
        If MultiStepIndex = 0 Then
            ZoomToWindowFirstPoint = CurrentTransformedMousePoint
            MyZoomToAreaRectangle = New RectangleF(ZoomToWindowFirstPoint.X, ZoomToWindowFirstPoint.Y, 0, 0)
            MultiStepIndex = 1
        Else
            FinishArea()
        End If
    End Sub

    Private Sub FinishArea()
        UpdateZoomToAreaRectangle()
        Dim AreaRectangle As RectangleF = MyZoomToAreaRectangle
        MultiStepIndex = 0
        MyZoomToAreaRectangle = New RectangleF(0, 0, 0, 0)
        If CurrentMode = "WindowSelect" Then
            StartUp.MyTopForm.WindowSelectItems(AreaRectangle, Me)
            HasSelectedStateChanged = True
            UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
            UpdatePropertyGrid()
        Else
            If AreaRectangle.Width > 0 Or AreaRectangle.Height > 0 Then
                StartUp.MyTopForm.ZoomToFit(AreaRectangle, Me)
            End If
            StartUp.MyTopForm.SelectingItems()
        End If
    End Sub

    ''' <summary>
    ''' Two clicks; the distance between them goes to the status bar in the grid units.
    ''' </summary>
    Private Sub MeasureClick()
        Select Case MultiStepIndex
            Case 0
                MeasurePoint1 = CurrentTransformedMousePoint
                MultiStepIndex = 1
            Case Else
                MeasurePoint2 = CurrentTransformedMousePoint
                MultiStepIndex = 0
                Dim Multiplyer As Single = 10
                Dim Units As String = " mm"
                ' Design units are tenths of a millimetre, as in GetSelectedDesignSize.
                Select Case AppSettings.Grid.Units
                    Case Grid.GridUnits.Centimeters
                        Multiplyer = 100
                        Units = " cm"
                    Case Grid.GridUnits.Inches
                        Multiplyer = 254
                        Units = " in"
                End Select
                UpdateInstructionStatusBar("Distance: " & Format(DistanceTwoPoints(MeasurePoint1, MeasurePoint2) / Multiplyer, "0.00") & Units &
                                           "  (X: " & Format((MeasurePoint2.X - MeasurePoint1.X) / Multiplyer, "0.00") &
                                           "  Y: " & Format(-(MeasurePoint2.Y - MeasurePoint1.Y) / Multiplyer, "0.00") & ")")
        End Select
    End Sub

    ''' <summary>
    ''' Pastes the copied graphics centred on the click. A picture on the clipboard is pasted with
    ''' its centre on the click (MakeAnImageGraphic takes the centre, not a shift).
    ''' </summary>
    Private Sub PasteAtMouseClick()
        Dim ClickPoint As PointF = CurrentTransformedMousePoint
        If Clipboard.ContainsImage Then
            StartUp.MyTopForm.Paste(ClickPoint.X, ClickPoint.Y)
        Else
            Dim CopiedArea As RectangleF
            GetCopyPasteGraphicMaxRectangle(CopiedArea)
            StartUp.MyTopForm.Paste(ClickPoint.X - (CopiedArea.Left + CopiedArea.Width / 2), ClickPoint.Y - (CopiedArea.Top + CopiedArea.Height / 2))
        End If
        UpdateUndoBuffer(True, True)
        StartUp.MyTopForm.SelectingItems()
    End Sub

    Private Sub PasteStitchesAtMouseClick()
        Dim ClickPoint As PointF = CurrentTransformedMousePoint
        Dim StitchArea As RectangleF
        GetMaxRectangle(StartUp.MyTopForm.MyCurrentStichObject, StitchArea)
        StartUp.MyTopForm.PasteStitches(ClickPoint.X - (StitchArea.Left + StitchArea.Width / 2), ClickPoint.Y - (StitchArea.Top + StitchArea.Height / 2))
        StartUp.MyTopForm.SelectingItems()
    End Sub

    ''' <summary>
    ''' Stitch order by picking: the first click picks the graphic to move, the second the graphic
    ''' it goes next to, as the Go To column of the thumbnail grid does.
    ''' </summary>
    Private Sub OrderGraphicByPickingClick()
        Dim ClickedIndex As Integer = GraphicIndexUnderMouse()
        If ClickedIndex = -1 Then Exit Sub
        Select Case MultiStepIndex
            Case 0
                MyLocalCurrentDocument.GraphicOrderFirstObject = ClickedIndex
                UpdateInstructionStatusBar(My.Resources.OrderByClicking2)
                MultiStepIndex = 1
            Case 1
                Dim FirstObject As Integer = MyLocalCurrentDocument.GraphicOrderFirstObject
                MyLocalCurrentDocument.GraphicOrderLastObject = ClickedIndex + 1
                If MyLocalCurrentDocument.GraphicOrderLastObject < MyGraphicObjects(FirstObject).ID Then
                    MyGraphicObjects(FirstObject).ID = CSng(MyLocalCurrentDocument.GraphicOrderLastObject - 0.1)
                Else
                    MyGraphicObjects(FirstObject).ID = CSng(MyLocalCurrentDocument.GraphicOrderLastObject + 0.1)
                End If
                SetGraphicUpdateFlags(MyGraphicObjects(FirstObject))
                MyGraphicObjects.Sort()
                UpdatePropertyGrid()
                UpdateUndoBuffer(False, False)
                UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
                UpdateInstructionStatusBar(My.Resources.OrderByClicking1)
                MultiStepIndex = 0
        End Select
    End Sub

    ''' <summary>
    ''' The first graphic whose outline is under the mouse, tested as SelectItems tests it; -1 when
    ''' there is none.
    ''' </summary>
    Private Function GraphicIndexUnderMouse() As Integer
        For i As Integer = 0 To MyGraphicObjects.Count - 1
            Dim Graphic As GraphicOject = MyGraphicObjects(i)
            If Graphic.PathPoints.Count < 5000 Or CurrentZoomValue < 2 Then
                If Not IsNothing(Graphic.MainPath) AndAlso Graphic.MainPath.IsOutlineVisible(CurrentMousePoint, PathSelectionPen) Then Return i
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' The circular pattern's centre is the clicked point (the panel shows Y pointing up), then the
    ''' preview is drawn around it.
    ''' </summary>
    Private Sub CircularPatternCenterClick()
        AppSettings.CircularPattern.ArcOrCenter = 1
        AppSettings.CircularPattern.X = Math.Round(CurrentTransformedMousePoint.X)
        AppSettings.CircularPattern.Y = Math.Round(-CurrentTransformedMousePoint.Y)
        MyLocalCurrentDocument.MyCircularPatternControl.UpdateMe()
        CurrentMode = "CircularPatternMode"
        UpdateInstructionStatusBar(My.Resources.CircularPatternMode)
        MyLocalCurrentDocument.MyCircularPatternControl.PreviewUpdate()
    End Sub

    ''' <summary>
    ''' The linear pattern spacing follows the mouse: the distance from the centre of the selection
    ''' to the mouse along direction 1 (and 2), the copies previewed as PatternGraphicsPath.
    ''' </summary>
    Private Sub DynamicSpacingMouseMove()
        Dim SelectionArea As RectangleF
        GetMaxRectangle(SelectionArea)
        Dim OffsetX As Double = CurrentTransformedMousePoint.X - (SelectionArea.Left + SelectionArea.Width / 2)
        Dim OffsetY As Double = CurrentTransformedMousePoint.Y - (SelectionArea.Top + SelectionArea.Height / 2)
        Dim Angle1 As Double = AppSettings.LinearPattern.Direction1Angle / 360 * 2 * Math.PI
        Dim Angle2 As Double = AppSettings.LinearPattern.Direction2Angle / 360 * 2 * Math.PI
        Dim Spacing1 As Double = Math.Round(OffsetX * Math.Cos(Angle1) + OffsetY * Math.Sin(Angle1))
        Dim Spacing2 As Double = Math.Round(OffsetX * Math.Cos(Angle2) + OffsetY * Math.Sin(Angle2))
        Select Case CurrentMode
            Case "DynamicSpacingD1"
                AppSettings.LinearPattern.Direction1Spacing = Spacing1
            Case "DynamicSpacingD2"
                AppSettings.LinearPattern.Direction2Spacing = Spacing2
            Case "DynamicSpacingBoth"
                AppSettings.LinearPattern.Direction1Spacing = Spacing1
                AppSettings.LinearPattern.Direction2Spacing = Spacing2
            Case "DynamicSpacingD1DrivesD2"
                AppSettings.LinearPattern.Direction1Spacing = Spacing1
                AppSettings.LinearPattern.Direction2Spacing = Spacing1
            Case "DynamicSpacingD1DrivesNegativeD2"
                AppSettings.LinearPattern.Direction1Spacing = Spacing1
                AppSettings.LinearPattern.Direction2Spacing = -Spacing1
        End Select
        MyLocalCurrentDocument.MyLinearPatternControl.PatternOjectsPlusStitches(Me)
    End Sub

    ''' <summary>
    ''' The offset is the distance from the click to the nearest point of the copied outlines the
    ''' offset panel works on; the preview is then drawn with it.
    ''' </summary>
    Private Sub SelectOffsetClick()
        MyLocalCurrentDocument.MyOffsetGraphicControl.LastMouseClickPoint = CurrentTransformedMousePoint
        Dim ClosestDistance As Single = -1
        For Each CopiedGraphic As GraphicOject In StartUp.MyTopForm.MyCutCopyPasteGraphic
            Dim OutlineGraphic As GraphicOject = CopyClasses.CopyClass(CopiedGraphic)
            OutlineGraphic.InitializeNonSerialiableComponents()
            CreatePaths(OutlineGraphic)
            For Each OutlinePoint As PointF In FlattenPathPointsNow(OutlineGraphic, 0.1)
                Dim Distance As Single = DistanceTwoPoints(OutlinePoint, CurrentTransformedMousePoint)
                If ClosestDistance < 0 Or Distance < ClosestDistance Then ClosestDistance = Distance
            Next
        Next
        CurrentMode = ""
        UpdateInstructionStatusBar(My.Resources.OffsetGraphicMode)
        If ClosestDistance >= 0 Then
            AppSettings.Defaults.Offset = CSng(Math.Round(ClosestDistance))
            MyLocalCurrentDocument.MyOffsetGraphicControl.UpdateMe()
            MyLocalCurrentDocument.MyOffsetGraphicControl.PreviewUpdate()
        End If
    End Sub

    ''' <summary>
    ''' Two clicks on the ends of a feature of the picture; asked for its real length, the selected
    ''' graphics are scaled so that the feature has that length.
    ''' </summary>
    Private Sub ScaleToImageFeatureClick()
        Select Case MultiStepIndex
            Case 0
                MeasurePoint1 = CurrentTransformedMousePoint
                MultiStepIndex = 1
            Case Else
                MeasurePoint2 = CurrentTransformedMousePoint
                MultiStepIndex = 0
                Dim FeatureLength As Single = DistanceTwoPoints(MeasurePoint1, MeasurePoint2)
                If FeatureLength < 0.01 Then Exit Sub
                Dim Multiplyer As Single = 10
                Dim Units As String = "mm"
                Select Case AppSettings.Grid.Units
                    Case Grid.GridUnits.Centimeters
                        Multiplyer = 100
                        Units = "cm"
                    Case Grid.GridUnits.Inches
                        Multiplyer = 254
                        Units = "in"
                End Select
                Dim RealLength As Double = Val(InputBox("Enter the real length of this feature in " & Units & "."))
                If RealLength > 0 Then
                    ScaleAllObjects(CSng(RealLength * Multiplyer / FeatureLength), CSng(RealLength * Multiplyer / FeatureLength))
                End If
                UpdateInstructionStatusBar(My.Resources.ScaleToImageFeature1)
        End Select
    End Sub

#End Region

End Class
