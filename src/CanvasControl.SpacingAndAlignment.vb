' Point and curve editing commands for the canvas that act on the current selection: rotating
' picked points with the mouse, spacing points or whole curves evenly, and aligning curves to a
' picked point or to the snap grid. The selection is read from MultiPointIndexes, where each entry
' names a parent curve, an optional child curve and a point index. New positions are worked out in
' a separate list first and then written back in the same index order. The commands share the
' multi-step state with the mouse handling: MultiStepIndex, the MultiStep*1 and MultiStep*2 picks
' and MultiStepGroupGUID. The spacing and alignment commands return MultiStepIndex to 0 when they
' finish and record an undo entry through UpdateUndoBuffer.
Imports EmbroideryWare

Partial Public Class CanvasControl
    Inherits System.Windows.Forms.UserControl

#Region "Variable Declarations"

    'Variable Declarations

#End Region

#Region "Edit All Selected Points"
    ''' <summary>
    ''' At step 0 this only refreshes the zoom rectangle and redraws with the grid. At step 3, while
    ''' a move is active, it rotates every selected point about the first picked handle by the angle
    ''' the mouse has swept since the previous mouse point.
    ''' </summary>
    Public Sub RotateSelectedPointsMouseMove() 'this rotates all selected points using the mouse
        Dim RotatePoints As New List(Of PointF)
        Select Case MultiStepIndex
            Case 0
                UpdateZoomToAreaRectangle()
                UpdateGrid = True
                RedrawObjectsOnTheCanvas(True)
            Case 3
        End Select
        If MoveActivated = True And MultiStepIndex = 3 Then
            Dim RotationCenter As PointF = New PointF()
            ' The rotation centre is the handle stored in the MultiStep*1 fields. It is read from
            ' the child curve when the first pick landed on a child.
            If MultiStepIsChild1 = True Then
                RotationCenter = New PointF(MyGraphicObjects(MultiStepParentCurve1).ChildGraphic(MultiStepChildCurve1).PathPoints(MultiStepHandle1).X, MyGraphicObjects(MultiStepParentCurve1).ChildGraphic(MultiStepChildCurve1).PathPoints(MultiStepHandle1).Y)
            Else
                RotationCenter = New PointF(MyGraphicObjects(MultiStepParentCurve1).PathPoints(MultiStepHandle1).X, MyGraphicObjects(MultiStepParentCurve1).PathPoints(MultiStepHandle1).Y)
            End If
            ' Both angles come from Atan2 in degrees, within -180 to 180. Their difference is only
            ' the rotation since the last mouse point, so successive calls add up to the full
            ' turn. Example: centre (0,0), last mouse (10,0) gives 0°, current mouse (0,10) gives
            ' 90°, so the points turn by 90°. Crossing the seam from 170° to -170° gives -340°,
            ' which turns the points the same as +20°.
            Dim RefAngle As Single = CType(Math.Atan2(LastTransformedMousePoint.Y - RotationCenter.Y, _
                                                                LastTransformedMousePoint.X - RotationCenter.X) * 180 / Math.PI, Single)

            Dim Angle As Single = CType(Math.Atan2(CurrentTransformedMousePoint.Y - RotationCenter.Y, _
                                                CurrentTransformedMousePoint.X - RotationCenter.X) * 180 / Math.PI, Single)
            Angle = Angle - RefAngle
            ' Now Rotate all the points:
            For Each item In MultiPointIndexes
                ' If any selected point belongs to a curve that CheckIfAnObject accepts, the whole
                ' rotation is dropped. No point has moved yet, because positions are only written
                ' in the second loop.
                If CheckIfAnObject(MyGraphicObjects(item.ParentCurve)) = True Then
                    Return
                End If
                Dim ModifyPoint As New PointF
                If item.MultiStepIsChild = True Then
                    ModifyPoint = GeometryAndPointFunctions.RotatePoint(CopyClasses.CopyClass(MyGraphicObjects(item.ParentCurve).ChildGraphic(item.ChildCurve).PathPoints(item.CurveHandle)), RotationCenter, Angle)
                Else
                    ModifyPoint = GeometryAndPointFunctions.RotatePoint(CopyClasses.CopyClass(MyGraphicObjects(item.ParentCurve).PathPoints(item.CurveHandle)), RotationCenter, Angle)
                End If
                RotatePoints.Add(ModifyPoint)
            Next
            ' RotatePoints was filled in the same order as MultiPointIndexes, so the counter i
            ' pairs each rotated point with the handle it came from.
            Dim i As Integer = 0
            For Each item In MultiPointIndexes
                If item.MultiStepIsChild = True Then
                    MyGraphicObjects(item.ParentCurve).ChildGraphic(item.ChildCurve).PathPoints(item.CurveHandle) = New PointF(RotatePoints(i).X, RotatePoints(i).Y)
                Else
                    MyGraphicObjects(item.ParentCurve).PathPoints(item.CurveHandle) = New PointF(RotatePoints(i).X, RotatePoints(i).Y)
                End If
                ' The owning curve is flagged so its path is rebuilt from the new points before
                ' the redraw below.
                MyGraphicObjects(item.ParentCurve).PathNeedsUpdate = True
                i = i + 1
            Next
            RedrawObjectsOnTheCanvas(False)
        End If
    End Sub
    ''' <summary>
    ''' Evens out the selected points along the axis chosen by CurrentMode, writes them back, and
    ''' then ends the command.
    ''' </summary>
    Public Sub SpacePointsEqually()
        Dim PointsToBeSpaced As New List(Of PointF)
        Dim PointToBeSpaced As PointF
        For Each item In MultiPointIndexes
            ' Returning here leaves every point unchanged. Curves met earlier in this loop may
            ' already have had their update flags set.
            If CheckIfAnObject(MyGraphicObjects(item.ParentCurve)) = True Then
                Return
            End If
            SetGraphicUpdateFlags(MyGraphicObjects(item.ParentCurve))
            PointToBeSpaced = New PointF()
            If item.MultiStepIsChild = True Then
                PointToBeSpaced.X = MyGraphicObjects(item.ParentCurve).ChildGraphic(item.ChildCurve).PathPoints(item.CurveHandle).X
                PointToBeSpaced.Y = MyGraphicObjects(item.ParentCurve).ChildGraphic(item.ChildCurve).PathPoints(item.CurveHandle).Y
            Else
                PointToBeSpaced.X = MyGraphicObjects(item.ParentCurve).PathPoints(item.CurveHandle).X
                PointToBeSpaced.Y = MyGraphicObjects(item.ParentCurve).PathPoints(item.CurveHandle).Y
            End If
            PointsToBeSpaced.Add(PointToBeSpaced)
        Next
        ' The write-back below reads the same list again, so EvenlySpacePoints is relied on to
        ' rewrite its entries in place. If CurrentMode matches none of these cases, the points are
        ' written back unchanged.
        Select Case CurrentMode
            Case "SpacePointsEquallyVertically"
                EvenlySpacePoints(PointsToBeSpaced, "Vertical")
            Case "SpacePointsEquallyHorizontally"
                EvenlySpacePoints(PointsToBeSpaced, "Horizontal")
            Case "SpacePointsEquallyBoth"
                EvenlySpacePoints(PointsToBeSpaced, "All")
        End Select
        'Now modify the original points.
        Dim i = 0
        ' PointsToBeSpaced was built in MultiPointIndexes order, so index i returns each spaced
        ' point to its own handle.
        For Each item In MultiPointIndexes
            If item.MultiStepIsChild = True Then
                MyGraphicObjects(item.ParentCurve).ChildGraphic(item.ChildCurve).PathPoints(item.CurveHandle) = New PointF(PointsToBeSpaced(i).X, PointsToBeSpaced(i).Y)
            Else
                MyGraphicObjects(item.ParentCurve).PathPoints(item.CurveHandle) = New PointF(PointsToBeSpaced(i).X, PointsToBeSpaced(i).Y)
            End If
            i = i + 1
        Next
        ' Clearing the step index, the group and the selection lets the next click start a fresh
        ' pick, and the status bar returns to the first instruction.
        Select Case CurrentMode
            Case "SpacePointsEquallyVertically"
                MultiStepIndex = 0
                MultiStepGroupGUID = Guid.Empty
                MultiPointIndexes.Clear()
                UpdateInstructionStatusBar(My.Resources.Resources.SpacePointsEquallyVerticallyStep1)
            Case "SpacePointsEquallyHorizontally"
                MultiStepIndex = 0
                MultiStepGroupGUID = Guid.Empty
                MultiPointIndexes.Clear()
                UpdateInstructionStatusBar(My.Resources.Resources.SpacePointsEquallyVerticallyStep1)
            Case "SpacePointsEquallyBoth"
                MultiStepIndex = 0
                MultiStepGroupGUID = Guid.Empty
                MultiPointIndexes.Clear()
                UpdateInstructionStatusBar(My.Resources.Resources.SpacePointsEquallyBothStep1)
        End Select
        ' The undo entry is recorded only after all points have been written back.
        UpdateUndoBuffer(True, False)
    End Sub

    ''' <summary>
    ''' Each selected handle stands for its whole curve, or for its whole group. Every curve is
    ''' shifted rigidly so that its picked handle lands on an evenly spaced position, and the shape
    ''' of the curve is kept.
    ''' </summary>
    Public Sub SpaceCurvesEqually()
        Dim PointsToBeSpaced As New List(Of PointF)
        Dim PointsOriginal As New List(Of PointF)
        Dim PointToBeSpaced As PointF
        Dim MyGraphicObject As GraphicOject
        Dim i As Integer
        Dim MyGraphic2 As GraphicOject
        For Each item In MultiPointIndexes
            PointToBeSpaced = New PointF()
            SetGraphicUpdateFlags(MyGraphicObjects(item.ParentCurve))
            If item.MultiStepIsChild = True Then
                PointToBeSpaced.X = MyGraphicObjects(item.ParentCurve).ChildGraphic(item.ChildCurve).PathPoints(item.CurveHandle).X
                PointToBeSpaced.Y = MyGraphicObjects(item.ParentCurve).ChildGraphic(item.ChildCurve).PathPoints(item.CurveHandle).Y
            Else
                PointToBeSpaced.X = MyGraphicObjects(item.ParentCurve).PathPoints(item.CurveHandle).X
                PointToBeSpaced.Y = MyGraphicObjects(item.ParentCurve).PathPoints(item.CurveHandle).Y
            End If
            ' PointF is a structure, so the two lists hold separate values. PointsOriginal is the
            ' list that gets spaced, while PointsToBeSpaced keeps the picked positions.
            PointsToBeSpaced.Add(PointToBeSpaced)
            PointsOriginal.Add(PointToBeSpaced)
        Next
        Select Case CurrentMode
            Case "SpaceCurveEquallyVertical"
                EvenlySpacePoints(PointsOriginal, "Vertical")
            Case "SpaceCurveEquallyHorizontal"
                EvenlySpacePoints(PointsOriginal, "Horizontal")
            Case "SpaceCurveEquallyBoth"
                EvenlySpacePoints(PointsOriginal, "All")
        End Select
        'Now modify the original points.
        i = 0
        ' Each entry's offset is PointsOriginal(i) minus PointsToBeSpaced(i), that is, the spaced
        ' position minus the picked position. Example: a handle picked at (10,5) and spaced to
        ' (14,5) shifts its curve by (4,0).
        For Each item In MultiPointIndexes
            ' For a grouped pick, every non-construction object in MyGraphicObjects with the same
            ' GroupGUID is shifted by this one offset, so the group moves as a unit.
            If item.MultiStepGroupID <> Guid.Empty Then
                For Ctr = 0 To MyGraphicObjects.Count - 1
                    MyGraphic2 = MyGraphicObjects(Ctr)
                    If MyGraphic2.GroupGUID = item.MultiStepGroupID And MyGraphic2.ConstructionLine = False Then
                        MyGraphic2.PathPoints = GeometryAndPointFunctions.TranslatePoints(MyGraphic2.PathPoints.ToArray, _
                                                                                            (PointsOriginal(i).X - PointsToBeSpaced(i).X),
                                                                                            (PointsOriginal(i).Y - PointsToBeSpaced(i).Y))
                        ' The jump anchors and the child paths get the same shift, so they stay in
                        ' place relative to the main path.
                        MyGraphic2.JumpAnchorPoints = GeometryAndPointFunctions.TranslatePoints(MyGraphic2.JumpAnchorPoints.ToArray, _
                                                                                             (PointsOriginal(i).X - PointsToBeSpaced(i).X),
                                                                                             (PointsOriginal(i).Y - PointsToBeSpaced(i).Y))
                        For Each gr In MyGraphic2.ChildGraphic
                            gr.PathPoints = GeometryAndPointFunctions.TranslatePoints(gr.PathPoints.ToArray,
                                                                                     (PointsOriginal(i).X - PointsToBeSpaced(i).X),
                                                                                     (PointsOriginal(i).Y - PointsToBeSpaced(i).Y))
                        Next
                        MyGraphic2.PathNeedsUpdate = True
                    End If
                Next
            Else
                ' For an ungrouped pick only the parent curve moves, together with its children. A
                ' pick on a child point therefore moves its whole parent.
                MyGraphicObject = MyGraphicObjects(item.ParentCurve)
                ' Construction lines are never translated.
                If MyGraphicObject.ConstructionLine = False Then
                    MyGraphicObject.PathPoints = GeometryAndPointFunctions.TranslatePoints(MyGraphicObject.PathPoints.ToArray, _
                                                                                                    (PointsOriginal(i).X - PointsToBeSpaced(i).X), _
                                                                                                    (PointsOriginal(i).Y - PointsToBeSpaced(i).Y))
                    MyGraphicObject.JumpAnchorPoints = GeometryAndPointFunctions.TranslatePoints(MyGraphicObject.JumpAnchorPoints.ToArray, _
                                                                                                     (PointsOriginal(i).X - PointsToBeSpaced(i).X), _
                                                                                                     (PointsOriginal(i).Y - PointsToBeSpaced(i).Y))
                    For Each gr In MyGraphicObject.ChildGraphic
                        gr.PathPoints = GeometryAndPointFunctions.TranslatePoints(gr.PathPoints.ToArray, _
                                                                                 (PointsOriginal(i).X - PointsToBeSpaced(i).X), _
                                                                                 (PointsOriginal(i).Y - PointsToBeSpaced(i).Y))
                    Next
                    MyGraphicObject.PathNeedsUpdate = True
                End If
            End If
            ' i advances once per selection entry, whichever branch ran, so it stays paired with
            ' the entries of both lists.
            i = i + 1
        Next
        ' Resets the pick state and the selection so the command can be run again. The undo entry
        ' follows.
        Select Case CurrentMode
            Case "SpaceCurveEquallyVertical"
                MultiStepIndex = 0
                MultiStepGroupGUID = Guid.Empty
                MultiPointIndexes.Clear()
            Case "SpaceCurveEquallyHorizontal"
                MultiStepIndex = 0
                MultiStepGroupGUID = Guid.Empty
                MultiPointIndexes.Clear()
            Case "SpaceCurveEquallyBoth"
                MultiStepIndex = 0
                MultiStepGroupGUID = Guid.Empty
                MultiPointIndexes.Clear()
        End Select
        UpdateUndoBuffer(True, False)
    End Sub

    ''' <summary>
    ''' A two-click command. The first click picks the reference handle and the second picks the
    ''' target handle, or in the grid modes the snapped mouse position. The selected objects are
    ''' then moved so the reference handle lines up with the target on the axes the mode names.
    ''' </summary>
    Public Sub AlignCurves()
        Dim ParentCurve As Integer
        Dim ChildCurve As Integer
        Dim CurveHandle As Integer
        Dim IsChild As Boolean
        Dim Dx As Single
        Dim Dy As Single
        Dim Px As Single
        Dim Py As Single
        Select Case MultiStepIndex
            ' A click that hits no handle leaves the state at step 0, so the user can simply click
            ' again.
            Case 0
                ' Lets make sure the first point is clicked on before moving on to the second step.
                If IsOverWhichCurveAndHandle(Me, ParentCurve, ChildCurve, CurveHandle, IsChild, True) = True Then
                    If CurrentMode = "AlignCurveInX" Then
                        UpdateInstructionStatusBar(My.Resources.Resources.AlignCurveInXStep2)
                    End If
                    If CurrentMode = "AlignCurveInY" Then
                        UpdateInstructionStatusBar(My.Resources.Resources.AlignCurveInYStep2)
                    End If
                    If CurrentMode = "AlignCurveInXY" Then
                        UpdateInstructionStatusBar(My.Resources.Resources.AlignCurveInXYStep2)
                    End If
                    If CurrentMode = "AlignCurveToGridXY" Then
                        UpdateInstructionStatusBar(My.Resources.Resources.AlignCurvesToGridStep2)
                    End If
                    If CurrentMode = "AlignCurveToGridX" Then
                        UpdateInstructionStatusBar(My.Resources.Resources.AlignCurvesToGridStep2)
                    End If
                    If CurrentMode = "AlignCurveToGridY" Then
                        UpdateInstructionStatusBar(My.Resources.Resources.AlignCurvesToGridStep2)
                    End If
                    ' The first pick is kept in the MultiStep*1 fields, which the rotation code
                    ' also reads, and the group of its curve is recorded.
                    MultiStepHandle1 = CurveHandle
                    MultiStepParentCurve1 = ParentCurve
                    MultiStepChildCurve1 = ChildCurve
                    MultiStepIsChild1 = IsChild
                    MultiStepIndex = 1
                    MultiStepGroupGUID = MyGraphicObjects(ParentCurve).GroupGUID
                End If
            Case 1
                ' Because Or does not short-circuit, the hit test always runs. In the three grid
                ' modes the branch is taken even when the click misses every handle, since the
                ' target there is the snapped mouse point.
                If IsOverWhichCurveAndHandle(Me, ParentCurve, ChildCurve, CurveHandle, IsChild, False) = True Or _
                    CurrentMode = "AlignCurveToGridXY" Or CurrentMode = "AlignCurveToGridX" Or CurrentMode = "AlignCurveToGridY" Then
                    If CurrentMode = "AlignCurveInX" Then
                        UpdateInstructionStatusBar(My.Resources.Resources.AlignCurveInXStep1)
                    End If
                    If CurrentMode = "AlignCurveInY" Then
                        UpdateInstructionStatusBar(My.Resources.Resources.AlignCurveInYStep1)
                    End If
                    If CurrentMode = "AlignCurveInXY" Then
                        UpdateInstructionStatusBar(My.Resources.Resources.AlignCurveInXYStep1)
                    End If
                    If CurrentMode = "AlignCurveToGridXY" Then
                        UpdateInstructionStatusBar(My.Resources.Resources.AlignCurvesToGridStep1)
                    End If
                    If CurrentMode = "AlignCurveToGridX" Then
                        UpdateInstructionStatusBar(My.Resources.Resources.AlignCurvesToGridStep1)
                    End If
                    If CurrentMode = "AlignCurveToGridY" Then
                        UpdateInstructionStatusBar(My.Resources.Resources.AlignCurvesToGridStep1)
                    End If
                    MultiStepHandle2 = CurveHandle
                    MultiStepParentCurve2 = ParentCurve
                    MultiStepChildCurve2 = ChildCurve
                    MultiStepIsChild2 = IsChild
                    MultiStepIndex = 0
                    ' Now that we have the two points defined we have our offset between the two.
                    Dim Point1X As Single
                    Dim Point1Y As Single
                    Dim Point2X As Single
                    Dim Point2Y As Single
                    If MultiStepIsChild1 = True Then
                        Point1X = MyGraphicObjects(MultiStepParentCurve1).ChildGraphic(MultiStepChildCurve1).PathPoints(MultiStepHandle1).X
                        Point1Y = MyGraphicObjects(MultiStepParentCurve1).ChildGraphic(MultiStepChildCurve1).PathPoints(MultiStepHandle1).Y
                    Else
                        Point1X = MyGraphicObjects(MultiStepParentCurve1).PathPoints(MultiStepHandle1).X
                        Point1Y = MyGraphicObjects(MultiStepParentCurve1).PathPoints(MultiStepHandle1).Y
                    End If
                    ' The second point is read in every mode, but only the X, Y and XY modes use
                    ' it.
                    If MultiStepIsChild2 = True Then
                        Point2X = MyGraphicObjects(MultiStepParentCurve2).ChildGraphic(MultiStepChildCurve2).PathPoints(MultiStepHandle2).X
                        Point2Y = MyGraphicObjects(MultiStepParentCurve2).ChildGraphic(MultiStepChildCurve2).PathPoints(MultiStepHandle2).Y
                    Else
                        Point2X = MyGraphicObjects(MultiStepParentCurve2).PathPoints(MultiStepHandle2).X
                        Point2Y = MyGraphicObjects(MultiStepParentCurve2).PathPoints(MultiStepHandle2).Y
                    End If
                    ' Each offset is the target minus point 1, so adding it moves point 1 onto the
                    ' target. Example: point 1 at (10,20) and point 2 at (30,25) give Dx 20 in
                    ' AlignCurveInX, which moves point 1 to (30,20).
                    Select Case CurrentMode
                        Case "AlignCurveInX"
                            Dx = Point2X - Point1X
                            Dy = 0
                        Case "AlignCurveInY"
                            Dx = 0
                            Dy = Point2Y - Point1Y
                        Case "AlignCurveInXY"
                            Dx = Point2X - Point1X
                            Dy = Point2Y - Point1Y
                        ' Grid example: snapped mouse at (50,40) and point 1 at (47,38) give Dx 3
                        ' and Dy 2.
                        Case "AlignCurveToGridXY"
                            Px = CurrentSnapToGridTransformedMousePoint.X
                            Py = CurrentSnapToGridTransformedMousePoint.Y
                            Dx = Px - Point1X
                            Dy = Py - Point1Y
                        Case "AlignCurveToGridX"
                            Px = CurrentSnapToGridTransformedMousePoint.X
                            Dx = Px - Point1X
                            Dy = 0
                        Case "AlignCurveToGridY"
                            Py = CurrentSnapToGridTransformedMousePoint.Y
                            Dx = 0
                            Dy = Py - Point1Y
                    End Select
                    ' MoveOjects shifts every selected object, not only the curve that was picked,
                    ' and records an undo entry.
                    MoveOjects(Dx, Dy, True)
                    MultiStepIndex = 0
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Shifts a single object by the given offsets. This covers its path, its jump anchors, its
    ''' children and, for embossing children, their own children.
    ''' </summary>
    Public Sub MoveOject(ByRef MyGraphic As GraphicOject, ByVal XOffset As Single, ByVal YOffset As Single, ByVal SaveToUndoBuffer As Boolean)
        ' A construction line is left as it is, and in that case UpdateUndoBuffer is not called.
        If MyGraphic.ConstructionLine = False Then
            For ctr = 0 To MyGraphic.PathPoints.Count - 1
                MyGraphic.PathPoints(ctr) = New PointF(MyGraphic.PathPoints(ctr).X + XOffset, MyGraphic.PathPoints(ctr).Y + YOffset)
            Next
            For ctr = 0 To MyGraphic.JumpAnchorPoints.Count - 1
                MyGraphic.JumpAnchorPoints(ctr) = New PointF(MyGraphic.JumpAnchorPoints(ctr).X + XOffset, MyGraphic.JumpAnchorPoints(ctr).Y + YOffset)
            Next
            For Each Graphic In MyGraphic.ChildGraphic
                For ctr = 0 To Graphic.PathPoints.Count - 1
                    Graphic.PathPoints(ctr) = New PointF(Graphic.PathPoints(ctr).X + XOffset, Graphic.PathPoints(ctr).Y + YOffset)
                Next
                ' An embossing child carries child graphics one level deeper, and these are moved
                ' too. The children of other child graphics are not touched.
                If Graphic.IsEmboss = True Then    ' Current moving tool is embossing lets process adding the embossing as well
                    For Each GraphicEmbossing In Graphic.ChildGraphic
                        For SubCTR As Integer = 0 To GraphicEmbossing.PathPoints.Count - 1
                            GraphicEmbossing.PathPoints(SubCTR) = New PointF(GraphicEmbossing.PathPoints(SubCTR).X + XOffset, GraphicEmbossing.PathPoints(SubCTR).Y + YOffset)
                        Next
                    Next
                End If
            Next
            ' Flags are set after the points change. SaveToUndoBuffer is passed through to
            ' UpdateUndoBuffer, which is called in either case.
            SetGraphicUpdateFlags(MyGraphic)
            UpdateUndoBuffer(SaveToUndoBuffer, False)
        End If
    End Sub

    ''' <summary>
    ''' Applies the same shift as MoveOject to every object marked Selected, skipping construction
    ''' lines.
    ''' </summary>
    Public Sub MoveOjects(ByVal XOffset As Single, ByVal YOffset As Single, ByVal SaveToUndoBuffer As Boolean)
        For ObjectCtr = 0 To MyGraphicObjects.Count - 1
            Dim MyGraphic = MyGraphicObjects(ObjectCtr)
            If MyGraphic.Selected = True And MyGraphic.ConstructionLine = False Then
                ' Here the update flags are set before the points are changed.
                SetGraphicUpdateFlags(MyGraphic)
                For ctr = 0 To MyGraphic.PathPoints.Count - 1
                    MyGraphic.PathPoints(ctr) = New PointF(MyGraphic.PathPoints(ctr).X + XOffset, MyGraphic.PathPoints(ctr).Y + YOffset)
                Next
                For ctr = 0 To MyGraphic.JumpAnchorPoints.Count - 1
                    MyGraphic.JumpAnchorPoints(ctr) = New PointF(MyGraphic.JumpAnchorPoints(ctr).X + XOffset, MyGraphic.JumpAnchorPoints(ctr).Y + YOffset)
                Next
                For Each Graphic In MyGraphic.ChildGraphic
                    For ctr = 0 To Graphic.PathPoints.Count - 1
                        Graphic.PathPoints(ctr) = New PointF(Graphic.PathPoints(ctr).X + XOffset, Graphic.PathPoints(ctr).Y + YOffset)
                    Next
                    If Graphic.IsEmboss = True Then    ' Current moving tool is embossing lets process adding the embossing as well
                        For Each GraphicEmbossing In Graphic.ChildGraphic
                            For SubCTR As Integer = 0 To GraphicEmbossing.PathPoints.Count - 1
                                GraphicEmbossing.PathPoints(SubCTR) = New PointF(GraphicEmbossing.PathPoints(SubCTR).X + XOffset, GraphicEmbossing.PathPoints(SubCTR).Y + YOffset)
                            Next
                        Next
                    End If
                Next
            End If
        Next
        ' UpdateUndoBuffer runs once after all objects have been moved, even when no object was
        ' selected.
        UpdateUndoBuffer(SaveToUndoBuffer, False)
    End Sub
#End Region
End Class
