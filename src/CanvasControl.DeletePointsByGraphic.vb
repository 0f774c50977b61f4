' Trims embroidery graphics against other shapes and finds where a clicked point lies along a
' path. DeletePointsUsingGraphic keeps only the end points, with their control pairs, of a graphic
' and its children that fall on one chosen side of another graphic's flattened region.
' JustReturnPointsOutsideGraphicWithLines drops stitch points inside hole children, adds entry and
' exit points at the hole edges, and can route connection paths between them. FindPointAlongCurve
' flattens one segment at a time through FlattenPathPointsNow, walks it in unit steps until it
' reaches a sample near the target, and splits that segment at the derived fraction.
' InAnyOfMyRegions is the point test shared by the hole logic.
Imports System.Drawing.Drawing2D

Partial Public Class CanvasControl
    Inherits UserControl

    Public Sub DeletePointsUsingGraphic(ByRef BoundingGraphic As EmbroideryWare.GraphicOject,
                                      ByRef GraphicToBeCut As EmbroideryWare.GraphicOject,
                                      ByVal DeleteInsideTrueOutsideFalse As Boolean)
        Dim MyBoundingRegion As Region
        Dim TempGraphic1 As EmbroideryWare.GraphicOject
        Dim TempGraphic2 As EmbroideryWare.GraphicOject
        Dim i As Integer

        ' The bounding graphic goes through CopyClass, RemoveAnchors and CreatePaths so that
        ' MainPathFlattened is built before the Region is made from it.
        TempGraphic1 = CopyClass(BoundingGraphic)
        RemoveAnchors(TempGraphic1)
        CreatePaths(TempGraphic1)
        MyBoundingRegion = New Region(TempGraphic1.MainPathFlattened)

        ' TempGraphic1 is reassigned to serve as the output buffer. It keeps the cut graphic's
        ' other settings, but its point lists are cleared and then refilled with the kept points.
        TempGraphic1 = CopyClass(GraphicToBeCut)

        TempGraphic1.PathPoints.Clear()
        TempGraphic1.PointTypes.Clear()
        TempGraphic1.NodeSnaps.Clear()
        ' For a manual satin, children 0 and 1 are indexed in step with the main point lists. They
        ' are cleared here and rebuilt with the same indices j below.
        If TempGraphic1.SatinManual Then
            For i = 0 To 1
                TempGraphic1.ChildGraphic(i).PathPoints.Clear()
                TempGraphic1.ChildGraphic(i).PointTypes.Clear()
                TempGraphic1.ChildGraphic(i).NodeSnaps.Clear()
            Next i
        End If

        ' Only EndPoint entries decide what is kept. Control points come along only as the pair in
        ' front of a kept end point.
        For j As Integer = 0 To GraphicToBeCut.PathPoints.Count - 1
            If GraphicToBeCut.PointTypes(j) = "EndPoint" Then
                ' A point is kept when its inside test differs from the flag. With the flag True,
                ' a point inside gives True <> True, which is False, so the point is dropped; a
                ' point outside is kept.
                If MyBoundingRegion.IsVisible(GraphicToBeCut.PathPoints(j)) <> DeleteInsideTrueOutsideFalse Then
                    ' The control pair at j-2 and j-1 is copied only when some earlier point was
                    ' already kept. That pair then joins the last kept end point even if the end
                    ' point at j-3 was removed. The first kept point starts the new path on its
                    ' own. Only j-1 is checked for being a control point.
                    If j > 2 And TempGraphic1.PathPoints.Count > 0 Then
                        If GraphicToBeCut.PointTypes(j - 1) = "ControlPoint" Then
                            TempGraphic1.PathPoints.Add(CopyClass(GraphicToBeCut.PathPoints(j - 2)))
                            TempGraphic1.PointTypes.Add(GraphicToBeCut.PointTypes(j - 2))
                            TempGraphic1.NodeSnaps.Add(CopyClass(GraphicToBeCut.NodeSnaps(j - 2)))
                            TempGraphic1.PathPoints.Add(CopyClass(GraphicToBeCut.PathPoints(j - 1)))
                            TempGraphic1.PointTypes.Add(GraphicToBeCut.PointTypes(j - 1))
                            TempGraphic1.NodeSnaps.Add(CopyClass(GraphicToBeCut.NodeSnaps(j - 1)))
                        End If
                    End If
                    TempGraphic1.PathPoints.Add(CopyClass(GraphicToBeCut.PathPoints(j)))
                    TempGraphic1.PointTypes.Add(GraphicToBeCut.PointTypes(j))
                    TempGraphic1.NodeSnaps.Add(CopyClass(GraphicToBeCut.NodeSnaps(j)))
                    If TempGraphic1.SatinManual Then
                        If j > 2 And TempGraphic1.PathPoints.Count > 1 Then
                            If GraphicToBeCut.PointTypes(j - 1) = "ControlPoint" Then
                                For k As Integer = 0 To 1
                                    TempGraphic1.ChildGraphic(k).PathPoints.Add(CopyClass(GraphicToBeCut.ChildGraphic(k).PathPoints(j - 2)))
                                    TempGraphic1.ChildGraphic(k).PointTypes.Add(GraphicToBeCut.ChildGraphic(k).PointTypes(j - 2))
                                    TempGraphic1.ChildGraphic(k).NodeSnaps.Add(CopyClass(GraphicToBeCut.ChildGraphic(k).NodeSnaps(j - 2)))
                                    TempGraphic1.ChildGraphic(k).PathPoints.Add(CopyClass(GraphicToBeCut.ChildGraphic(k).PathPoints(j - 1)))
                                    TempGraphic1.ChildGraphic(k).PointTypes.Add(GraphicToBeCut.ChildGraphic(k).PointTypes(j - 1))
                                    TempGraphic1.ChildGraphic(k).NodeSnaps.Add(CopyClass(GraphicToBeCut.ChildGraphic(k).NodeSnaps(j - 1)))
                                Next
                            End If
                        End If
                        For k As Integer = 0 To 1
                            TempGraphic1.ChildGraphic(k).PathPoints.Add(CopyClass(GraphicToBeCut.ChildGraphic(k).PathPoints(j)))
                            TempGraphic1.ChildGraphic(k).PointTypes.Add(GraphicToBeCut.ChildGraphic(k).PointTypes(j))
                            TempGraphic1.ChildGraphic(k).NodeSnaps.Add(CopyClass(GraphicToBeCut.ChildGraphic(k).NodeSnaps(j)))
                        Next
                    End If
                End If
            End If
        Next
        ' The rebuilt lists replace the cut graphic's own lists. An empty result happens when
        ' every end point was on the deleted side.
        GraphicToBeCut.PathPoints = CopyClass(TempGraphic1.PathPoints)
        GraphicToBeCut.PointTypes = CopyClass(TempGraphic1.PointTypes)
        GraphicToBeCut.NodeSnaps = CopyClass(TempGraphic1.NodeSnaps)

        If TempGraphic1.SatinManual Then
            For k As Integer = 0 To 1
                GraphicToBeCut.ChildGraphic(k).PathPoints = CopyClass(TempGraphic1.ChildGraphic(k).PathPoints)
                GraphicToBeCut.ChildGraphic(k).PointTypes = CopyClass(TempGraphic1.ChildGraphic(k).PointTypes)
                GraphicToBeCut.ChildGraphic(k).NodeSnaps = CopyClass(TempGraphic1.ChildGraphic(k).NodeSnaps)
            Next
        End If

        ' This loop covers every child except the two satin children already rebuilt above.
        ' TempGraphic1 is reused as a scratch buffer for each child.
        For j As Integer = 0 To GraphicToBeCut.ChildGraphic.Count - 1
            ' On a manual satin, children 0 and 1 were rebuilt above, so they are skipped here.
            If GraphicToBeCut.SatinManual And j < 2 Then Continue For
            TempGraphic2 = GraphicToBeCut.ChildGraphic(j)
            ' Children marked IsSectionStartPath are left untouched unless the fill path handles
            ' menu item is checked.
            If StartUp.MyTopForm.FillPathHandlesMenuItem.Checked = False And TempGraphic2.IsSectionStartPath = True Then
                Continue For
            End If
            TempGraphic1.PathPoints.Clear()
            TempGraphic1.PointTypes.Clear()
            TempGraphic1.NodeSnaps.Clear()
            ' This is the same keep rule and control-pair handling as the main loop, applied to
            ' one child's own point lists.
            For k As Integer = 0 To TempGraphic2.PathPoints.Count - 1
                If TempGraphic2.PointTypes(k) = "EndPoint" Then
                    If MyBoundingRegion.IsVisible(TempGraphic2.PathPoints(k)) <> DeleteInsideTrueOutsideFalse Then
                        If k > 2 And TempGraphic1.PathPoints.Count > 0 Then
                            If TempGraphic2.PointTypes(k - 1) = "ControlPoint" Then
                                TempGraphic1.PathPoints.Add(CopyClass(TempGraphic2.PathPoints(k - 2)))
                                TempGraphic1.PointTypes.Add(TempGraphic2.PointTypes(k - 2))
                                TempGraphic1.NodeSnaps.Add(CopyClass(TempGraphic2.NodeSnaps(k - 2)))
                                TempGraphic1.PathPoints.Add(CopyClass(TempGraphic2.PathPoints(k - 1)))
                                TempGraphic1.PointTypes.Add(TempGraphic2.PointTypes(k - 1))
                                TempGraphic1.NodeSnaps.Add(CopyClass(TempGraphic2.NodeSnaps(k - 1)))
                            End If
                        End If
                        TempGraphic1.PathPoints.Add(CopyClass(TempGraphic2.PathPoints(k)))
                        TempGraphic1.PointTypes.Add(TempGraphic2.PointTypes(k))
                        TempGraphic1.NodeSnaps.Add(CopyClass(TempGraphic2.NodeSnaps(k)))
                    End If
                End If
            Next
            TempGraphic2.PathPoints = CopyClass(TempGraphic1.PathPoints)
            TempGraphic2.PointTypes = CopyClass(TempGraphic1.PointTypes)
            TempGraphic2.NodeSnaps = CopyClass(TempGraphic1.NodeSnaps)
        Next
        MyBoundingRegion.Dispose()

    End Sub
    ''' <summary>
    ''' Returns True as soon as any region contains the point. An empty list gives False.
    ''' </summary>
    Public Function InAnyOfMyRegions(MyRegion As List(Of Region), MyPoint As PointF) As Boolean
        For i As Integer = 0 To MyRegion.Count - 1
            If MyRegion(i).IsVisible(MyPoint) Then Return True
        Next i
        Return False
    End Function
    ''' <summary>
    ''' Rebuilds MyGraphic's stitch line so that no stitch point stays inside a hole child. Each
    ''' crossing into or out of a hole is replaced by a point found by stepping toward its outside
    ''' neighbour until a sample lies outside every hole. MyGraphic.StitchLineInfo must have at
    ''' least as many entries as StichLinePoints.
    ''' </summary>
    Public Sub JustReturnPointsOutsideGraphicWithLines(ByRef MyGraphic As EmbroideryWare.GraphicOject)

        Dim ThereAreHoles As Boolean = False
        For Each MyChildGraphic As EmbroideryWare.GraphicOject In MyGraphic.ChildGraphic
            If MyChildGraphic.IsHole Then ThereAreHoles = True
        Next
        ' With no hole children the stitch line is left exactly as it is.
        If ThereAreHoles = False Then Exit Sub

        Dim HoleRegions As New List(Of Region)
        Dim TempGraphic As New List(Of EmbroideryWare.GraphicOject)
        For Each TempGraphic1 As EmbroideryWare.GraphicOject In MyGraphic.ChildGraphic
            If TempGraphic1.IsHole Then
                ' RemoveAnchors, CreatePaths and the stitch settings act on the hole child itself,
                ' so each hole's StichLength stays 1 after this call.
                RemoveAnchors(TempGraphic1)
                CreatePaths(TempGraphic1)
                TempGraphic1.StichLinePoints.Clear()
                TempGraphic1.StitchLineInfo.Clear()
                TempGraphic1.StichLength = 1
                TempGraphic.Add(CopyClass(TempGraphic1))
                ' TempGraphic collects each hole and its stitch points, and is later passed to
                ' DrawPathBetweenEnds.
                Misc.AddGraphicStitchPointsToList(TempGraphic, TempGraphic1)
                HoleRegions.Add(New Region(TempGraphic1.MainPathFlattened))
            End If
        Next

        ' FoundEnd means the previous point was outside every hole, and FoundStart means it was
        ' inside one. LastEndPoint always holds the previous point. OnlyOnce stays True until the
        ' first outside point, so no connection path is drawn before StartPoint has been set.
        Dim FoundStart As Boolean = False
        Dim FoundEnd As Boolean = False
        Dim CurrentPoint As PointF
        Dim LastEndPoint As PointF
        Dim StartPoint As PointF
        Dim MyPoint As PointF
        Dim OnlyOnce As Boolean = True
        Dim MyChildPoints As New List(Of PointF)
        Dim MyChildInfo As New List(Of EmbroideryWare.StitchPointProperties)
        For CurrentPointIndexValue As Integer = 0 To MyGraphic.StichLinePoints.Count - 1
            CurrentPoint = MyGraphic.StichLinePoints(CurrentPointIndexValue)
            ' Example: P0 outside, P1 inside, P2 outside. P0 is added as is. At P1 an entry point
            ' between P1 and P0 is added. At P2 an exit point between P1 and P2 is added, then P2
            ' itself. The result is P0, entry, optional path, exit, P2.
            If Not InAnyOfMyRegions(HoleRegions, CurrentPoint) Then
                If FoundStart Then
                    Dim DistanceBetweenPoints As Single = DistanceTwoPoints(CurrentPoint, LastEndPoint)
                    ' Samples i = 0, 1, 2 and so on up to the gap length and keeps the first one
                    ' outside every hole. If none passes, CurrentPoint, which is outside, is used
                    ' as the last sample.
                    For i As Single = 0 To DistanceBetweenPoints
                        MyPoint = ReturnPoint(LastEndPoint, i, CurrentPoint)
                        If i + 1 > DistanceBetweenPoints And InAnyOfMyRegions(HoleRegions, MyPoint) Then MyPoint = CurrentPoint
                        If Not InAnyOfMyRegions(HoleRegions, MyPoint) Then
                            ' Each point that DrawPathBetweenEnds appends gets a copy of the
                            ' current info entry. This keeps MyChildPoints and MyChildInfo the
                            ' same length.
                            If MyGraphic.DrawConnectionPaths = True And OnlyOnce = False Then
                                Dim CountNow As Integer = MyChildPoints.Count
                                DrawPathBetweenEnds(StartPoint, MyPoint, MyChildPoints, TempGraphic, MyGraphic.StichLength)
                                CountNow = MyChildPoints.Count - CountNow
                                For p As Integer = 1 To CountNow
                                    MyChildInfo.Add(CopyClass(MyGraphic.StitchLineInfo(CurrentPointIndexValue)))
                                Next
                            End If
                            ' The exit point goes in before the current point, so the line resumes
                            ' at the hole edge.
                            MyChildPoints.Add(New PointF(MyPoint.X, MyPoint.Y))
                            MyChildInfo.Add(CopyClass(MyGraphic.StitchLineInfo(CurrentPointIndexValue)))
                            MyChildPoints.Add(New PointF(CurrentPoint.X, CurrentPoint.Y))
                            MyChildInfo.Add(CopyClass(MyGraphic.StitchLineInfo(CurrentPointIndexValue)))
                            Exit For
                        End If
                    Next
                    ' Set when the current point is outside: a following inside point then looks
                    ' for an entry point, and a following outside point is added directly.
                    FoundStart = False
                Else
                    MyChildPoints.Add(New PointF(CurrentPoint.X, CurrentPoint.Y))
                    MyChildInfo.Add(CopyClass(MyGraphic.StitchLineInfo(CurrentPointIndexValue)))
                End If
                FoundEnd = True
                LastEndPoint = New PointF(CurrentPoint.X, CurrentPoint.Y)
                OnlyOnce = False
            Else
                ' Only the first inside point after an outside one adds an entry point. Further
                ' consecutive inside points add nothing.
                If FoundEnd = True Then
                    Dim DistanceBetweenPoints As Single = DistanceTwoPoints(CurrentPoint, LastEndPoint)
                    For i As Single = 0 To DistanceBetweenPoints
                        StartPoint = ReturnPoint(CurrentPoint, i, LastEndPoint)
                        ' If no sample clears the holes, the previous point, which was outside, is
                        ' used as the entry point.
                        If i + 1 > DistanceBetweenPoints And InAnyOfMyRegions(HoleRegions, StartPoint) Then StartPoint = LastEndPoint
                        If Not InAnyOfMyRegions(HoleRegions, StartPoint) Then
                            MyChildPoints.Add(New PointF(StartPoint.X, StartPoint.Y))
                            MyChildInfo.Add(CopyClass(MyGraphic.StitchLineInfo(CurrentPointIndexValue)))
                            Exit For
                        End If
                    Next
                    FoundEnd = False
                End If
                FoundStart = True
                LastEndPoint = New PointF(CurrentPoint.X, CurrentPoint.Y)
            End If
        Next
        ' Points that were inside holes are gone, and entry and exit points have been added, so
        ' the count usually differs from the input.
        MyGraphic.StichLinePoints = CopyClass(MyChildPoints)
        MyGraphic.StitchLineInfo = CopyClass(MyChildInfo)
        For Each HoleRegion As Region In HoleRegions
            HoleRegion.Dispose()
        Next

    End Sub

    ''' <summary>
    ''' Flatten changes MyGraphic.MainPathFlattened in place. The matrix is the identity, because a
    ''' translate by 0 and a scale by 1 do nothing, so only the curves are turned into line runs,
    ''' with Smoothness as the flatness. The returned list comes from those flattened points.
    ''' </summary>
    Public Function FlattenPathPointsNow(ByRef MyGraphic As EmbroideryWare.GraphicOject, ByVal Smoothness As Single) As List(Of PointF)

        Dim mat As New Drawing2D.Matrix()
        mat.Translate(0, 0)
        mat.Scale(1, 1)
        MyGraphic.MainPathFlattened.Flatten(mat, Smoothness)
        mat.Dispose()
        Return CopyClass(MyGraphic.MainPathFlattened.PathPoints).ToList

    End Function
    ''' <summary>
    ''' Returns True after splitting the first segment that passes within 5 units of
    ''' MyPointAlongTheCurve, with CurveHandle set to that segment's end index. It returns False,
    ''' leaving Graphic unchanged, when no segment comes that close.
    ''' </summary>
    Public Function FindPointAlongCurve(Graphic As EmbroideryWare.GraphicOject, ByRef CurveHandle As Integer, MyPointAlongTheCurve As PointF) As Boolean

        Dim LengthOrgLines As New List(Of PointF)
        Dim DistanceBetweenTwoPoints As Single
        Dim TotalCurveLength As Single
        Dim MyPoint As New PointF
        Dim NextPoint As New PointF
        Dim StartX As Single
        Dim StartY As Single
        Dim EndX As Single
        Dim EndY As Single
        Dim A As Single
        Dim B As Single
        Dim C As Single

        ' Paths are built on a separate object from CopyClass, with its non-serializable parts
        ' initialized, while the split itself is applied to Graphic.
        Dim NewGraphic As EmbroideryWare.GraphicOject = CopyClass(Graphic)
        NewGraphic.InitializeNonSerialiableComponents()

        FindPointAlongCurve = False
        For i = 0 To NewGraphic.PathPoints.Count - 2
            Dim tempBool As Boolean
            ' CreatePaths is called with segment index i, and the flattened points that follow are
            ' used as that segment's polyline.
            CreatePaths(NewGraphic, i, tempBool)
            LengthOrgLines = FlattenPathPointsNow(NewGraphic, 0.1)
            DistanceBetweenTwoPoints = 0
            TotalCurveLength = 0
            ' TotalCurveLength is the sum of the straight pieces of the flattened polyline. It is
            ' the denominator of the fraction below.
            For j = 0 To LengthOrgLines.Count - 2
                StartX = LengthOrgLines(j).X
                EndX = LengthOrgLines(j + 1).X
                StartY = LengthOrgLines(j).Y
                EndY = LengthOrgLines(j + 1).Y
                C = ((EndX - StartX) ^ 2 + (EndY - StartY) ^ 2) ^ 0.5
                TotalCurveLength = TotalCurveLength + C
            Next
            ' Steps along the polyline one unit at a time. ReturnPoint returning False ends the
            ' walk, and the search moves on to the next segment.
            Do
                DistanceBetweenTwoPoints = DistanceBetweenTwoPoints + 1
                If ReturnPoint(DistanceBetweenTwoPoints, LengthOrgLines, MyPoint) Then
                    ' The match is a 5 by 5 box around the target, with X and Y checked separately
                    ' rather than as a distance.
                    If Math.Abs(MyPoint.X - MyPointAlongTheCurve.X) <= 5 And Math.Abs(MyPoint.Y - MyPointAlongTheCurve.Y) <= 5 Then
                        ' A second sample 10 units further on brackets the target. The return
                        ' value is ignored, so NextPoint keeps its last value if this runs past
                        ' the end.
                        ReturnPoint(DistanceBetweenTwoPoints + 10, LengthOrgLines, NextPoint)
                        StartX = MyPoint.X
                        StartY = MyPoint.Y
                        EndX = MyPointAlongTheCurve.X
                        EndY = MyPointAlongTheCurve.Y
                        A = ((EndX - StartX) ^ 2 + (EndY - StartY) ^ 2) ^ 0.5
                        StartX = NextPoint.X
                        StartY = NextPoint.Y
                        EndX = MyPointAlongTheCurve.X
                        EndY = MyPointAlongTheCurve.Y
                        B = ((EndX - StartX) ^ 2 + (EndY - StartY) ^ 2) ^ 0.5
                        StartX = MyPoint.X
                        StartY = MyPoint.Y
                        EndX = NextPoint.X
                        EndY = NextPoint.Y
                        C = ((EndX - StartX) ^ 2 + (EndY - StartY) ^ 2) ^ 0.5
                        ' The target is placed between the two samples in proportion to its
                        ' distances to them, then divided by the segment length. For example, a
                        ' step of 20 with A = 2, B = 8 and C = 10 gives 20 + 0.2 × 10 = 22, and
                        ' over a total of 100 that is 0.22.
                        Dim DistanceBetweenTwo As Single = (DistanceBetweenTwoPoints + A / (A + B) * C) / TotalCurveLength
                        ' Segment i runs up to point i + 1, so CurveHandle is the index of the
                        ' segment's end point.
                        CurveHandle = i + 1
                        ' This is a curve
                        If CurveHandle >= 3 Then

                            ' A segment counts as a curve only when the four points ending at
                            ' CurveHandle are EndPoint, ControlPoint, ControlPoint, EndPoint.
                            ' Anything else is split as a line.
                            If Graphic.PointTypes(CurveHandle) = "EndPoint" And
                                    Graphic.PointTypes(CurveHandle - 1) = "ControlPoint" And
                                    Graphic.PointTypes(CurveHandle - 2) = "ControlPoint" And
                                    Graphic.PointTypes(CurveHandle - 3) = "EndPoint" Then
                                Call SplitThisCurveInTwo(Graphic, CurveHandle, DistanceBetweenTwo)
                            Else
                                ' This is a line
                                Call SplitThisLineInTwo(Graphic, CurveHandle, DistanceBetweenTwo)
                            End If
                        ElseIf CurveHandle >= 1 Then
                            ' This is a line
                            Call SplitThisLineInTwo(Graphic, CurveHandle, DistanceBetweenTwo)
                        End If
                        ' The split changes Graphic's point lists, so its update flags are set
                        ' before returning.
                        Call SetGraphicUpdateFlags(Graphic)
                        Return True
                    End If
                Else
                    Exit Do
                End If
            Loop
        Next

    End Function

End Class
