' Moves and mirrors the canvas's selected graphics. NudgeObjects either shifts them by a fixed
' offset or, depending on CurrentMode, hands off to the point-move or child-move routines. The
' mirror routines first call the top form's CopyGraphics and Paste. They then reflect every
' selected graphic that is neither a construction line nor of type "Object", including its path
' points, jump anchors, children and the children of embossed children. The reflection is about a
' vertical or horizontal line or, in MirrorCurveAboutTwoPoints, about a line set by two handles
' picked over two clicks tracked in MultiStepIndex. In the single-axis and two-point mirrors, a
' checked join-after-mirror menu then joins each copied graphic to its pasted partner by GUID,
' while MirrorCurvePlusStitches only builds a screen-space preview in PatternGraphicsPath and
' changes no graphic.
Partial Public Class CanvasControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Offsets are in canvas units and are added unchanged to every point. The three branches are
    ''' exclusive: point and child moves are left to their own routines, and only otherwise are
    ''' whole graphics shifted.
    ''' </summary>
    Public Sub NudgeObjects(ByVal XOffset As Single, ByVal YOffset As Single)
        If CurrentMode = "MoveSelectedPoints" Then
            MoveSelectedPoints(XOffset, YOffset)
        ElseIf CurrentMode = "MoveSelectedChild" Then
            MoveSelectedChild(XOffset, YOffset)
        Else
            ' Each selected graphic that is not a construction line moves rigidly, taking its path
            ' points, jump anchors, every child and, for embossed children only, one further level
            ' of children. Deeper levels and non-embossed grandchildren are not moved.
            ' TranslatePoints is given an array copy, and its result replaces the stored points.
            For Each CurrentObject In MyGraphicObjects
                If CurrentObject.Selected And Not CurrentObject.ConstructionLine Then
                    CurrentObject.PathPoints = GeometryAndPointFunctions.TranslatePoints(CurrentObject.PathPoints.ToArray, XOffset, YOffset)
                    CurrentObject.JumpAnchorPoints = GeometryAndPointFunctions.TranslatePoints(CurrentObject.JumpAnchorPoints.ToArray, XOffset, YOffset)
                    For Each Child In CurrentObject.ChildGraphic
                        Child.PathPoints = GeometryAndPointFunctions.TranslatePoints(Child.PathPoints.ToArray, XOffset, YOffset)
                        If Child.IsEmboss = True Then
                            For Each Child2 In Child.ChildGraphic
                                Child2.PathPoints = GeometryAndPointFunctions.TranslatePoints(Child2.PathPoints.ToArray, XOffset, YOffset)
                            Next
                        End If
                    Next
                End If
            Next
        End If
        ' Update flags and the undo call run for every branch, including the delegated point and
        ' child moves, and UpdateUndoBuffer is called once per nudge after all points have moved.
        For Each CurrentObject In MyGraphicObjects
            If CurrentObject.Selected And Not CurrentObject.ConstructionLine Then
                SetGraphicUpdateFlags(CurrentObject)
            End If
        Next
        UpdateUndoBuffer(True, False)
    End Sub

    ''' <summary>
    ''' Mirrors about the handle under the pointer. IsOverWhichCurveAndHandle fills the graphic,
    ''' child and point indices, and that point's coordinates become the mirror destination passed
    ''' to the two-argument overload. When no handle is hit, nothing happens, not even an undo call.
    ''' </summary>
    Public Sub MirrorCurve()
        Dim IsChild As Boolean = False
        Dim BaseGraphicIndex As Integer
        Dim ChildGraphicIndex As Integer
        Dim PointIndex As Integer
        Dim X As Single
        Dim Y As Single
        If IsOverWhichCurveAndHandle(Me, BaseGraphicIndex, ChildGraphicIndex, PointIndex, IsChild, False) Then
            ' A child handle is read through the base graphic's ChildGraphic list; otherwise the
            ' base graphic's own path point is used.
            If IsChild Then
                X = MyGraphicObjects(BaseGraphicIndex).ChildGraphic(ChildGraphicIndex).PathPoints(PointIndex).X
                Y = MyGraphicObjects(BaseGraphicIndex).ChildGraphic(ChildGraphicIndex).PathPoints(PointIndex).Y
            Else
                X = MyGraphicObjects(BaseGraphicIndex).PathPoints(PointIndex).X
                Y = MyGraphicObjects(BaseGraphicIndex).PathPoints(PointIndex).Y
            End If
            MirrorCurve(X, Y)
        End If
    End Sub

    ''' <summary>
    ''' Maps CurrentMode to an axis. X modes reflect about the vertical line at XDestination and Y
    ''' modes about the horizontal line at YDestination, so the other coordinate is ignored. A mode
    ''' not listed performs no mirror but still reaches the undo and reset calls below.
    ''' </summary>
    Public Sub MirrorCurve(ByVal XDestination As Single, ByVal YDestination As Single)
        Select Case CurrentMode
            Case "MirrorCurveInX"
                MirrorCurve(XDestination, YDestination, "MirrorCurveInX")
                ' With join-after-mirror checked, the i-th copied GUID is paired with the i-th
                ' pasted GUID, and ReturnGraphicID resolves each to its current index. The pasted
                ' list therefore needs at least as many entries as the copied list.
                If StartUp.MyTopForm.JoinAfterMirrorMenu.Checked = True Then
                    For i = 0 To StartUp.MyTopForm.MyMirrorCopiedGraphicGuid.Count - 1
                        JoinTheseTwoCurves(ReturnGraphicID(MyGraphicObjects, _
                                                           StartUp.MyTopForm.MyMirrorCopiedGraphicGuid(i)), _
                                           ReturnGraphicID(MyGraphicObjects, _
                                                           StartUp.MyTopForm.MyMirrorPastedGraphicGuid(i)))
                    Next
                End If
            ' The pick-dynamic-point variants mirror and join exactly as the fixed-axis cases do;
            ' only the mode name differs.
            Case "MirrorXPickDynamicPoint"
                MirrorCurve(XDestination, YDestination, "MirrorCurveInX")
                If StartUp.MyTopForm.JoinAfterMirrorMenu.Checked = True Then
                    For i = 0 To StartUp.MyTopForm.MyMirrorCopiedGraphicGuid.Count - 1
                        JoinTheseTwoCurves(ReturnGraphicID(MyGraphicObjects, _
                                                           StartUp.MyTopForm.MyMirrorCopiedGraphicGuid(i)), _
                                           ReturnGraphicID(MyGraphicObjects, _
                                                           StartUp.MyTopForm.MyMirrorPastedGraphicGuid(i)))
                    Next
                End If
            Case "MirrorCurveInY"
                MirrorCurve(XDestination, YDestination, "MirrorCurveInY")
                If StartUp.MyTopForm.JoinAfterMirrorMenu.Checked = True Then
                    For i = 0 To StartUp.MyTopForm.MyMirrorCopiedGraphicGuid.Count - 1
                        JoinTheseTwoCurves(ReturnGraphicID(MyGraphicObjects, _
                                                           StartUp.MyTopForm.MyMirrorCopiedGraphicGuid(i)), _
                                           ReturnGraphicID(MyGraphicObjects, _
                                                           StartUp.MyTopForm.MyMirrorPastedGraphicGuid(i)))
                    Next
                End If
            Case "MirrorYPickDynamicPoint"
                MirrorCurve(XDestination, YDestination, "MirrorCurveInY")
                If StartUp.MyTopForm.JoinAfterMirrorMenu.Checked = True Then
                    For i = 0 To StartUp.MyTopForm.MyMirrorCopiedGraphicGuid.Count - 1
                        JoinTheseTwoCurves(ReturnGraphicID(MyGraphicObjects, _
                                                           StartUp.MyTopForm.MyMirrorCopiedGraphicGuid(i)), _
                                           ReturnGraphicID(MyGraphicObjects, _
                                                           StartUp.MyTopForm.MyMirrorPastedGraphicGuid(i)))
                    Next
                End If
            ' XY runs three separate passes, X then Y then X, and each pass does its own copy and
            ' paste. No join step follows in this case.
            Case "MirrorXYPickDynamicPoint"
                MirrorCurve(XDestination, YDestination, "MirrorCurveInX")
                MirrorCurve(XDestination, YDestination, "MirrorCurveInY")
                MirrorCurve(XDestination, YDestination, "MirrorCurveInX")
        End Select
        ' Undo and reset happen once per call, after every pass and join has finished.
        UpdateUndoBuffer(True, True)
        ProcessClickAndThenReset()
    End Sub

    ''' <summary>
    ''' Core reflection: each point becomes (2·XDestination − X, Y) for the X axis, or (X,
    ''' 2·YDestination − Y) for Y. For example, with XDestination 10, a point at X 4 gets offset 6
    ''' and lands at 16, and a point already at 10 stays put. Any other mode string leaves both
    ''' offsets at zero, so the points are unchanged.
    ''' </summary>
    Public Sub MirrorCurve(ByVal XDestination As Single, ByVal YDestination As Single, ByVal LocalCurrentMode As String)
        ' CopyGraphics and Paste run before any point is read. The loop below then reflects
        ' whatever graphics are selected once the paste has finished.
        StartUp.MyTopForm.CopyGraphics(True)
        StartUp.MyTopForm.Paste(0, 0)
        Dim PointI As Single
        Dim PointJ As Single
        Dim XOffset As Single
        Dim YOffset As Single
        Dim CurrentObject As EmbroideryWare.GraphicOject

        ' Graphics whose TypeOfStichLine is "Object" and construction lines are skipped, and only
        ' selected graphics are touched. Update flags are set before their points change.
        For GraphicIndex = 0 To MyGraphicObjects.Count - 1
            CurrentObject = MyGraphicObjects(GraphicIndex)
            If CurrentObject.TypeOfStichLine <> "Object" And CurrentObject.Selected = True And Not CurrentObject.ConstructionLine Then
                SetGraphicUpdateFlags(CurrentObject)
                For PointIndex = 0 To CurrentObject.PathPoints.Count - 1
                    PointI = CurrentObject.PathPoints(PointIndex).X
                    PointJ = CurrentObject.PathPoints(PointIndex).Y
                    Select Case LocalCurrentMode
                        Case "MirrorCurveInX"
                            XOffset = XDestination - PointI
                            YOffset = 0
                        Case "MirrorCurveInY"
                            XOffset = 0
                            YOffset = YDestination - PointJ
                    End Select
                    ' The offset runs from the point to the axis, so adding it twice puts the
                    ' point the same distance away on the far side.
                    CurrentObject.PathPoints(PointIndex) = New PointF(CurrentObject.PathPoints(PointIndex).X + 2 * XOffset, CurrentObject.PathPoints(PointIndex).Y + 2 * YOffset)
                Next
                ' Jump anchors are reflected with the same rule as the path points, so the two
                ' stay consistent.
                For PointIndex = 0 To CurrentObject.JumpAnchorPoints.Count - 1
                    PointI = CurrentObject.JumpAnchorPoints(PointIndex).X
                    PointJ = CurrentObject.JumpAnchorPoints(PointIndex).Y
                    Select Case LocalCurrentMode
                        Case "MirrorCurveInX"
                            XOffset = XDestination - PointI
                            YOffset = 0
                        Case "MirrorCurveInY"
                            XOffset = 0
                            YOffset = YDestination - PointJ
                    End Select
                    CurrentObject.JumpAnchorPoints(PointIndex) = New PointF(CurrentObject.JumpAnchorPoints(PointIndex).X + 2 * XOffset, CurrentObject.JumpAnchorPoints(PointIndex).Y + 2 * YOffset)
                Next
                ' Children are reflected, and for embossed children one more level as well, which
                ' matches the depth NudgeObjects moves.
                For Each Child In CurrentObject.ChildGraphic
                    For PointIndex = 0 To Child.PathPoints.Count - 1
                        PointI = Child.PathPoints(PointIndex).X
                        PointJ = Child.PathPoints(PointIndex).Y
                        Select Case LocalCurrentMode
                            Case "MirrorCurveInX"
                                XOffset = XDestination - PointI
                                YOffset = 0
                            Case "MirrorCurveInY"
                                XOffset = 0
                                YOffset = YDestination - PointJ
                        End Select
                        Child.PathPoints(PointIndex) = New PointF(Child.PathPoints(PointIndex).X + 2 * XOffset, Child.PathPoints(PointIndex).Y + 2 * YOffset)
                    Next
                    If Child.IsEmboss = True Then
                        For Each Child2 In Child.ChildGraphic
                            For PointIndex = 0 To Child2.PathPoints.Count - 1
                                PointI = Child2.PathPoints(PointIndex).X
                                PointJ = Child2.PathPoints(PointIndex).Y
                                Select Case LocalCurrentMode
                                    Case "MirrorCurveInX"
                                        XOffset = XDestination - PointI
                                        YOffset = 0
                                    Case "MirrorCurveInY"
                                        XOffset = 0
                                        YOffset = YDestination - PointJ
                                End Select
                                Child2.PathPoints(PointIndex) = New PointF(Child2.PathPoints(PointIndex).X + 2 * XOffset, Child2.PathPoints(PointIndex).Y + 2 * YOffset)
                            Next
                        Next
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds the mirror preview only. For each selected graphic that is neither an object nor a
    ''' construction line, its current stitch points are copied into one figure and their reflection
    ''' into a second figure; no graphic is changed. The axis comes from CurrentMode, and XY mirrors
    ''' in X here first.
    ''' </summary>
    Public Sub MirrorCurvePlusStitches(ByVal XDestination As Single, ByVal YDestination As Single)
        ' Reset clears the previous preview, so each call draws from scratch.
        PatternGraphicsPath.Reset()
        Dim PointI As Single
        Dim PointJ As Single
        Dim XOffset As Single
        Dim YOffset As Single
        Dim BoundingRectangle As RectangleF
        ' ListOfCurves alternates original and mirrored figures, two entries for each qualifying
        ' graphic.
        Dim ListOfCurves As New List(Of List(Of PointF))
        For GraphicIndex As Integer = 0 To MyGraphicObjects.Count - 1
            If MyGraphicObjects(GraphicIndex).TypeOfStichLine <> "Object" And MyGraphicObjects(GraphicIndex).Selected = True And Not MyGraphicObjects(GraphicIndex).ConstructionLine Then
                ListOfCurves.Add(New List(Of PointF))
                For PointIndex = 0 To MyGraphicObjects(GraphicIndex).StichLinePoints.Count - 1
                    ListOfCurves.Last.Add(CopyClass(MyGraphicObjects(GraphicIndex).StichLinePoints(PointIndex)))
                Next
                ListOfCurves.Add(New List(Of PointF))
                For PointIndex = 0 To MyGraphicObjects(GraphicIndex).StichLinePoints.Count - 1
                    PointI = MyGraphicObjects(GraphicIndex).StichLinePoints(PointIndex).X
                    PointJ = MyGraphicObjects(GraphicIndex).StichLinePoints(PointIndex).Y
                    ' With a mode outside these cases the offsets stay at zero, so the second
                    ' figure duplicates the first.
                    Select Case CurrentMode
                        Case "MirrorXPickDynamicPoint", "MirrorXYPickDynamicPoint"
                            XOffset = XDestination - PointI
                            YOffset = 0
                        Case "MirrorYPickDynamicPoint"
                            XOffset = 0
                            YOffset = YDestination - PointJ
                    End Select
                    ListOfCurves.Last.Add(New PointF(MyGraphicObjects(GraphicIndex).StichLinePoints(PointIndex).X + 2 * XOffset, MyGraphicObjects(GraphicIndex).StichLinePoints(PointIndex).Y + 2 * YOffset))
                Next PointIndex
            End If
        Next
        ' StartFigure keeps each curve a separate open figure, so the path does not connect the
        ' end of one curve to the start of the next.
        For Position = 0 To ListOfCurves.Count - 1
            PatternGraphicsPath.StartFigure()
            PatternGraphicsPath.AddLines(CopyClass(ListOfCurves(Position).ToArray))
        Next
        ' For XY, the Y reflection is applied to every figure in ListOfCurves, originals and X
        ' mirrors alike. This gives four copies: the original, the X mirror, the Y mirror and the
        ' mirror in both axes.
        If CurrentMode = "MirrorXYPickDynamicPoint" Then
            ' Mirror in y- axis
            Dim ListOfCurves2 As New List(Of List(Of PointF))
            For Position = 0 To ListOfCurves.Count - 1
                ListOfCurves2.Add(New List(Of PointF))
                For PointIndex2 = 0 To ListOfCurves(Position).Count - 1
                    PointJ = ListOfCurves(Position)(PointIndex2).Y
                    XOffset = 0
                    YOffset = YDestination - PointJ
                    ListOfCurves2.Last.Add(New PointF(ListOfCurves(Position)(PointIndex2).X + 2 * XOffset, ListOfCurves(Position)(PointIndex2).Y + 2 * YOffset))
                Next
            Next
            For Position = 0 To ListOfCurves2.Count - 1
                PatternGraphicsPath.StartFigure()
                PatternGraphicsPath.AddLines(CopyClass(ListOfCurves2(Position).ToArray))
            Next
        End If
        ' The bounding box covers the original and reflected figures, and a reflection about X =
        ' XDestination is symmetric about that line, so the box midline falls on the axis. For
        ' example, original X from 2 to 6 mirrored about 10 spans 14 to 18, so the box runs from 2
        ' to 18 with its midline at 10.
        Dim PathPointF As List(Of PointF) = PatternGraphicsPath.PathPoints.ToList
        GetMaxRectangle(PathPointF, BoundingRectangle)
        ' Axis guide lines are drawn across the middle of the box: vertical for X, horizontal for
        ' Y, and both for XY.
        Select Case CurrentMode
            Case "MirrorXPickDynamicPoint"
                PatternGraphicsPath.StartFigure()
                PatternGraphicsPath.AddLine(New PointF(BoundingRectangle.Left + BoundingRectangle.Width / 2, BoundingRectangle.Top), _
                                            New PointF(BoundingRectangle.Left + BoundingRectangle.Width / 2, BoundingRectangle.Bottom))
            Case "MirrorYPickDynamicPoint"
                PatternGraphicsPath.StartFigure()
                PatternGraphicsPath.AddLine(New PointF(BoundingRectangle.Left, BoundingRectangle.Top + BoundingRectangle.Height / 2), _
                                            New PointF(BoundingRectangle.Right, BoundingRectangle.Top + BoundingRectangle.Height / 2))
            Case "MirrorXYPickDynamicPoint"
                PatternGraphicsPath.StartFigure()
                PatternGraphicsPath.AddLine(New PointF(BoundingRectangle.Left + BoundingRectangle.Width / 2, BoundingRectangle.Top), _
                                            New PointF(BoundingRectangle.Left + BoundingRectangle.Width / 2, BoundingRectangle.Bottom))
                PatternGraphicsPath.StartFigure()
                PatternGraphicsPath.AddLine(New PointF(BoundingRectangle.Left, BoundingRectangle.Top + BoundingRectangle.Height / 2), _
                                            New PointF(BoundingRectangle.Right, BoundingRectangle.Top + BoundingRectangle.Height / 2))
        End Select
        ' Converts canvas coordinates to screen coordinates. With the default prepend order,
        ' points are scaled by CurrentZoomValue first and then shifted by CanvasStartX and
        ' CanvasStartY. For example, canvas X 5 at zoom 2 with start 100 is drawn at 110. The
        ' matrix is disposed once it has been applied.
        Dim myMatrix As New System.Drawing.Drawing2D.Matrix()
        myMatrix.Translate(CanvasStartX, CanvasStartY)
        myMatrix.Scale(CurrentZoomValue, CurrentZoomValue)
        PatternGraphicsPath.Transform(myMatrix)
        myMatrix.Dispose()
    End Sub

    ''' <summary>
    ''' Two-click mirror about a line through two picked handles, with MultiStepIndex holding the
    ''' step. The first click stores one handle; the second stores the other and performs the
    ''' mirror. A click that hits no handle, or lands on a graphic that CheckIfAnObject accepts,
    ''' leaves the step unchanged.
    ''' </summary>
    Public Sub MirrorCurveAboutTwoPoints()
        Dim IsChild As Boolean
        Dim BaseGraphicIndex As Integer
        Dim ChildGraphicIndex As Integer
        Dim PointIndex As Integer
        If IsOverWhichCurveAndHandle(Me, BaseGraphicIndex, ChildGraphicIndex, PointIndex, IsChild, False) Then
            If CheckIfAnObject(MyGraphicObjects(BaseGraphicIndex)) Then
                Exit Sub
            End If
            Dim CurrentObject As EmbroideryWare.GraphicOject
            Select Case MultiStepIndex
                ' Step 0 saves the first handle's point, graphic and child indices and whether it
                ' is a child, then prompts for the next pick.
                Case 0
                    UpdateInstructionStatusBar(My.Resources.MirrorCurveAboutTwoPointsStep2)
                    MultiStepHandle1 = PointIndex
                    MultiStepParentCurve1 = BaseGraphicIndex
                    MultiStepChildCurve1 = ChildGraphicIndex
                    MultiStepIsChild1 = IsChild
                    MultiStepIndex = 1
                ' Step 1 saves the second handle and returns the step to 0, so the following click
                ' starts a new pair.
                Case 1
                    UpdateInstructionStatusBar(My.Resources.MirrorCurveAboutTwoPointsStep1)
                    MultiStepHandle2 = PointIndex
                    MultiStepParentCurve2 = BaseGraphicIndex
                    MultiStepChildCurve2 = ChildGraphicIndex
                    MultiStepIsChild2 = IsChild
                    MultiStepIndex = 0

                    ' Copy and paste run before the coordinates are read, so the stored indices
                    ' are looked up in MyGraphicObjects as it stands after the paste.
                    StartUp.MyTopForm.CopyGraphics(True)
                    StartUp.MyTopForm.Paste(0, 0)
                    Dim CurrentX As Single
                    Dim CurrentY As Single
                    ' The graphic owning the first handle is deselected, so the rotate and reflect
                    ' loops below skip it.
                    MyGraphicObjects(MultiStepParentCurve1).Selected = False
                    If MultiStepIsChild1 Then
                        CurrentX = MyGraphicObjects(MultiStepParentCurve1).ChildGraphic(MultiStepChildCurve1).PathPoints(MultiStepHandle1).X
                        CurrentY = MyGraphicObjects(MultiStepParentCurve1).ChildGraphic(MultiStepChildCurve1).PathPoints(MultiStepHandle1).Y
                    Else
                        CurrentX = MyGraphicObjects(MultiStepParentCurve1).PathPoints(MultiStepHandle1).X
                        CurrentY = MyGraphicObjects(MultiStepParentCurve1).PathPoints(MultiStepHandle1).Y
                    End If
                    Dim DestinationX As Single
                    Dim DestinationY As Single
                    If MultiStepIsChild2 Then
                        DestinationX = MyGraphicObjects(MultiStepParentCurve2).ChildGraphic(MultiStepChildCurve2).PathPoints(MultiStepHandle2).X
                        DestinationY = MyGraphicObjects(MultiStepParentCurve2).ChildGraphic(MultiStepChildCurve2).PathPoints(MultiStepHandle2).Y
                    Else
                        DestinationX = MyGraphicObjects(MultiStepParentCurve2).PathPoints(MultiStepHandle2).X
                        DestinationY = MyGraphicObjects(MultiStepParentCurve2).PathPoints(MultiStepHandle2).Y
                    End If
                    Dim PointI As Single
                    Dim PointJ As Single
                    Dim XOffset As Single
                    Dim YOffset As Single
                    ' Atan2 takes the X difference first, so Angle, in degrees, is measured from
                    ' the +Y direction toward +X. For example, with the first point at (0,0), a
                    ' second point at (0,10) gives 0 and one at (10,0) gives 90.
                    Dim Angle As Double = Math.Atan2(DestinationX - CurrentX, DestinationY - CurrentY) * 180 / Math.PI
                    ' Pass one rotates each qualifying graphic, with its children and embossed
                    ' grandchildren, by Angle about the first point and sets its update flags.
                    For GraphicIndex = 0 To MyGraphicObjects.Count - 1
                        CurrentObject = MyGraphicObjects(GraphicIndex)
                        If CurrentObject.TypeOfStichLine <> "Object" And CurrentObject.Selected = True And Not CurrentObject.ConstructionLine Then
                            SetGraphicUpdateFlags(CurrentObject)
                            CurrentObject.PathPoints = RotatePoints(CurrentObject.PathPoints, New PointF(CurrentX, CurrentY), CSng(Angle))
                            CurrentObject.JumpAnchorPoints = RotatePoints(CurrentObject.JumpAnchorPoints, New PointF(CurrentX, CurrentY), CSng(Angle))
                            For Each Child In CurrentObject.ChildGraphic
                                Child.PathPoints = RotatePoints(Child.PathPoints, New PointF(CurrentX, CurrentY), CSng(Angle))
                                If Child.IsEmboss = True Then
                                    For Each Child2 In Child.ChildGraphic
                                        Child2.PathPoints = RotatePoints(Child2.PathPoints, New PointF(CurrentX, CurrentY), CSng(Angle))
                                    Next
                                End If
                            Next
                        End If
                    Next
                    ' Pass two reflects each point about the vertical line X = CurrentX and then
                    ' rotates it by −Angle about the same centre. Rotating, reflecting and
                    ' rotating back amounts to a reflection about a line through the first point,
                    ' tilted by Angle. With points (0,0) and (0,10), Angle is 0 and this is a
                    ' plain reflection about X = 0, the line through both points.
                    For GraphicIndex = 0 To MyGraphicObjects.Count - 1
                        CurrentObject = MyGraphicObjects(GraphicIndex)
                        If CurrentObject.TypeOfStichLine <> "Object" And CurrentObject.Selected = True And Not CurrentObject.ConstructionLine Then

                            For PointIndex2 = 0 To CurrentObject.PathPoints.Count - 1
                                PointI = CurrentObject.PathPoints(PointIndex2).X
                                PointJ = CurrentObject.PathPoints(PointIndex2).Y
                                XOffset = CurrentX - PointI
                                YOffset = 0
                                CurrentObject.PathPoints(PointIndex2) = _
                                New PointF(CurrentObject.PathPoints(PointIndex2).X + 2 * XOffset, _
                                           CurrentObject.PathPoints(PointIndex2).Y + 2 * YOffset)
                            Next
                            ' Each point list is rotated back right after its own reflection.
                            ' Every list rotated in pass one must get both steps, or it stays
                            ' rotated by Angle.
                            CurrentObject.PathPoints = RotatePoints(CurrentObject.PathPoints, New PointF(CurrentX, CurrentY), CSng(-Angle))

                            For PointIndex2 = 0 To CurrentObject.JumpAnchorPoints.Count - 1
                                PointI = CurrentObject.JumpAnchorPoints(PointIndex2).X
                                PointJ = CurrentObject.JumpAnchorPoints(PointIndex2).Y
                                XOffset = CurrentX - PointI
                                YOffset = 0
                                CurrentObject.JumpAnchorPoints(PointIndex2) = _
                                New PointF(CurrentObject.JumpAnchorPoints(PointIndex2).X + 2 * XOffset, _
                                           CurrentObject.JumpAnchorPoints(PointIndex2).Y + 2 * YOffset)
                            Next
                            CurrentObject.JumpAnchorPoints = RotatePoints(CurrentObject.JumpAnchorPoints, New PointF(CurrentX, CurrentY), CSng(-Angle))

                            ' Children and embossed grandchildren follow the same
                            ' reflect-then-rotate-back sequence as their parent.
                            For Each Child In CurrentObject.ChildGraphic

                                For PointIndex2 = 0 To Child.PathPoints.Count - 1
                                    PointI = Child.PathPoints(PointIndex2).X
                                    PointJ = Child.PathPoints(PointIndex2).Y
                                    XOffset = CurrentX - PointI
                                    YOffset = 0
                                    Child.PathPoints(PointIndex2) = _
                                    New PointF(Child.PathPoints(PointIndex2).X + 2 * XOffset, _
                                               Child.PathPoints(PointIndex2).Y + 2 * YOffset)
                                Next
                                Child.PathPoints = RotatePoints(Child.PathPoints, New PointF(CurrentX, CurrentY), CSng(-Angle))

                                If Child.IsEmboss = True Then
                                    For Each Child2 In Child.ChildGraphic
                                        For PointIndex2 = 0 To Child2.PathPoints.Count - 1
                                            PointI = Child2.PathPoints(PointIndex2).X
                                            PointJ = Child2.PathPoints(PointIndex2).Y
                                            XOffset = CurrentX - PointI
                                            YOffset = 0
                                            Child2.PathPoints(PointIndex2) = _
                                            New PointF(Child2.PathPoints(PointIndex2).X + 2 * XOffset, _
                                                       Child2.PathPoints(PointIndex2).Y + 2 * YOffset)
                                        Next
                                        Child2.PathPoints = RotatePoints(Child2.PathPoints, New PointF(CurrentX, CurrentY), CSng(-Angle))
                                    Next
                                End If
                            Next
                        End If
                    Next
                    ' Same GUID pairing as in the single-axis mirrors: the i-th copied graphic is
                    ' joined to the i-th pasted one.
                    If StartUp.MyTopForm.JoinAfterMirrorMenu.Checked = True Then
                        For i = 0 To StartUp.MyTopForm.MyMirrorCopiedGraphicGuid.Count - 1
                            JoinTheseTwoCurves(ReturnGraphicID(MyGraphicObjects, _
                                                               StartUp.MyTopForm.MyMirrorCopiedGraphicGuid(i)), _
                                               ReturnGraphicID(MyGraphicObjects, _
                                                               StartUp.MyTopForm.MyMirrorPastedGraphicGuid(i)))
                        Next
                    End If
                    ' Undo and reset run only after the second click, so the first click makes no
                    ' undo call.
                    UpdateUndoBuffer(True, True)
                    ProcessClickAndThenReset()
                    MultiStepIndex = 0
            End Select
        End If
    End Sub

End Class
