' Edits the point lists of canvas graphics in three ways: it splits one cubic segment into two,
' splits one straight segment at a fraction, or joins two curves end to end, and it also inserts
' midpoints before a clicked node. Each graphic keeps three parallel lists (PathPoints,
' PointTypes, NodeSnaps) that must stay index-aligned. When a graphic is satin or line columns
' with SatinManual set, the same edit is repeated at the same indices on its two child rails.
' Joining and inserting are multi-click operations: the MultiStepIndex and MultiStep* fields carry
' the first click's picks into the later clicks. CheckIfAnObject stops most of these edits on
' graphics whose TypeOfStichLine is "Object".
Imports EmbroideryWare

Partial Public Class CanvasControl
    Inherits UserControl

    ''' <summary>
    ''' CurveHandle is the index of the end point of a cubic segment, and the four points from
    ''' CurveHandle-3 to CurveHandle are its start, two control points and end, so CurveHandle must
    ''' be at least 3. The four entries are replaced by seven. For example, a segment at indices
    ''' 0..3 becomes points 0..6 with EndPoint at 0, 3 and 6, and every later index moves up by 3.
    ''' </summary>
    Public Sub SplitThisCurveInTwo(ByRef Graphic As GraphicOject, CurveHandle As Integer, SliceAmount As Single)

        'This line of code checks if its an object
        If CheckIfAnObject(Graphic) Then Exit Sub

        ' Only slots 0 to 3 are filled and passed to SliceBezier.
        Dim Points(4) As PointF
        ' SliceBezier fills slots 0 to 6. The insert loop below reads them as start, control,
        ' control, new middle end point, control, control, end.
        Dim NewPoints(7) As PointF
        Dim MySnaps As New List(Of NodeSnapsClass)
        ' The four original points are copied out before the lists are changed, because the
        ' removal loop below deletes them.
        Points(0) = New PointF(Graphic.PathPoints(CurveHandle - 3).X, Graphic.PathPoints(CurveHandle - 3).Y)
        Points(1) = New PointF(Graphic.PathPoints(CurveHandle - 2).X, Graphic.PathPoints(CurveHandle - 2).Y)
        Points(2) = New PointF(Graphic.PathPoints(CurveHandle - 1).X, Graphic.PathPoints(CurveHandle - 1).Y)
        Points(3) = New PointF(Graphic.PathPoints(CurveHandle).X, Graphic.PathPoints(CurveHandle).Y)

        Dim j As Integer
        SliceBezier(Points, SliceAmount, NewPoints)

        ' Each RemoveAt at the same index takes out the next of the four consecutive entries.
        ' MySnaps therefore ends up holding the snaps in order: start, first control, second
        ' control, end.
        MySnaps.Clear()
        For j = 0 To 3
            Graphic.PathPoints.RemoveAt(CurveHandle - 3)
            Graphic.PointTypes.RemoveAt(CurveHandle - 3)
            MySnaps.Add(CopyClass(Of NodeSnapsClass)(Graphic.NodeSnaps(CurveHandle - 3)))
            Graphic.NodeSnaps.RemoveAt(CurveHandle - 3)
        Next j

        Dim k As Integer = 3
        ' Inserting at the same index while counting down from 6 leaves the seven new points in
        ' ascending order, 0 to 6, starting at CurveHandle-3.
        For j = 6 To 0 Step -1
            Graphic.PathPoints.Insert(CurveHandle - 3, New PointF(NewPoints(j).X, NewPoints(j).Y))
            Select Case j
                Case 0, 3, 6
                    Graphic.PointTypes.Insert(CurveHandle - 3, "EndPoint")
                Case Else
                    Graphic.PointTypes.Insert(CurveHandle - 3, "ControlPoint")
            End Select
            ' The four outer points reuse the saved snaps: j=6 gets MySnaps(3), j=5 gets
            ' MySnaps(2), j=1 gets MySnaps(1) and j=0 gets MySnaps(0). The three points around the
            ' new middle end point get fresh, empty snaps.
            Select Case j
                Case 0, 1, 5, 6
                    Graphic.NodeSnaps.Insert(CurveHandle - 3, CopyClass(Of NodeSnapsClass)(MySnaps(k)))
                    k = k - 1
                Case Else
                    Graphic.NodeSnaps.Insert(CurveHandle - 3, New NodeSnapsClass)
            End Select
        Next j

        ' The two rails are sliced with the same SliceAmount at the same indices, so that all
        ' three graphics grow by three entries and stay aligned point for point with the centre
        ' path.
        If IsSatinOrLineColumns(Graphic) And Graphic.SatinManual Then

            ' The rail's own four points are sliced, not the centre's, so each rail keeps its
            ' shape. This relies on the rails holding a point at every index the centre path has.
            Points(0) = New PointF(Graphic.ChildGraphic(0).PathPoints(CurveHandle - 3).X, Graphic.ChildGraphic(0).PathPoints(CurveHandle - 3).Y)
            Points(1) = New PointF(Graphic.ChildGraphic(0).PathPoints(CurveHandle - 2).X, Graphic.ChildGraphic(0).PathPoints(CurveHandle - 2).Y)
            Points(2) = New PointF(Graphic.ChildGraphic(0).PathPoints(CurveHandle - 1).X, Graphic.ChildGraphic(0).PathPoints(CurveHandle - 1).Y)
            Points(3) = New PointF(Graphic.ChildGraphic(0).PathPoints(CurveHandle).X, Graphic.ChildGraphic(0).PathPoints(CurveHandle).Y)

            SliceBezier(Points, SliceAmount, NewPoints)
            MySnaps.Clear()
            For j = 0 To 3
                Graphic.ChildGraphic(0).PathPoints.RemoveAt(CurveHandle - 3)
                Graphic.ChildGraphic(0).PointTypes.RemoveAt(CurveHandle - 3)
                MySnaps.Add(CopyClass(Of NodeSnapsClass)(Graphic.ChildGraphic(0).NodeSnaps(CurveHandle - 3)))
                Graphic.ChildGraphic(0).NodeSnaps.RemoveAt(CurveHandle - 3)
            Next j

            k = 3
            For j = 6 To 0 Step -1
                Graphic.ChildGraphic(0).PathPoints.Insert(CurveHandle - 3, New PointF(NewPoints(j).X, NewPoints(j).Y))
                Select Case j
                    Case 0, 3, 6
                        Graphic.ChildGraphic(0).PointTypes.Insert(CurveHandle - 3, "EndPoint")
                    Case Else
                        Graphic.ChildGraphic(0).PointTypes.Insert(CurveHandle - 3, "ControlPoint")
                End Select
                Select Case j
                    Case 0, 1, 5, 6
                        Graphic.ChildGraphic(0).NodeSnaps.Insert(CurveHandle - 3, CopyClass(Of NodeSnapsClass)(MySnaps(k)))
                        k = k - 1
                    Case Else
                        Graphic.ChildGraphic(0).NodeSnaps.Insert(CurveHandle - 3, New NodeSnapsClass)
                End Select
            Next j



            ' Same slice as above for the second rail.
            Points(0) = New PointF(Graphic.ChildGraphic(1).PathPoints(CurveHandle - 3).X, Graphic.ChildGraphic(1).PathPoints(CurveHandle - 3).Y)
            Points(1) = New PointF(Graphic.ChildGraphic(1).PathPoints(CurveHandle - 2).X, Graphic.ChildGraphic(1).PathPoints(CurveHandle - 2).Y)
            Points(2) = New PointF(Graphic.ChildGraphic(1).PathPoints(CurveHandle - 1).X, Graphic.ChildGraphic(1).PathPoints(CurveHandle - 1).Y)
            Points(3) = New PointF(Graphic.ChildGraphic(1).PathPoints(CurveHandle).X, Graphic.ChildGraphic(1).PathPoints(CurveHandle).Y)

            SliceBezier(Points, SliceAmount, NewPoints)
            MySnaps.Clear()
            For j = 0 To 3
                Graphic.ChildGraphic(1).PathPoints.RemoveAt(CurveHandle - 3)
                Graphic.ChildGraphic(1).PointTypes.RemoveAt(CurveHandle - 3)
                MySnaps.Add(CopyClass(Of NodeSnapsClass)(Graphic.ChildGraphic(1).NodeSnaps(CurveHandle - 3)))
                Graphic.ChildGraphic(1).NodeSnaps.RemoveAt(CurveHandle - 3)
            Next j

            k = 3
            For j = 6 To 0 Step -1
                Graphic.ChildGraphic(1).PathPoints.Insert(CurveHandle - 3, New PointF(NewPoints(j).X, NewPoints(j).Y))
                Select Case j
                    Case 0, 3, 6
                        Graphic.ChildGraphic(1).PointTypes.Insert(CurveHandle - 3, "EndPoint")
                    Case Else
                        Graphic.ChildGraphic(1).PointTypes.Insert(CurveHandle - 3, "ControlPoint")
                End Select
                Select Case j
                    Case 0, 1, 5, 6
                        Graphic.ChildGraphic(1).NodeSnaps.Insert(CurveHandle - 3, CopyClass(Of NodeSnapsClass)(MySnaps(k)))
                        k = k - 1
                    Case Else
                        Graphic.ChildGraphic(1).NodeSnaps.Insert(CurveHandle - 3, New NodeSnapsClass)
                End Select
            Next j

        End If

    End Sub
    ''' <summary>
    ''' Splits a straight segment by inserting one end point at CurveHandle, between CurveHandle-1
    ''' and CurveHandle. The old end point moves to CurveHandle+1, so CurveHandle must be at least
    ''' 1.
    ''' </summary>
    Public Sub SplitThisLineInTwo(ByRef Graphic As GraphicOject, CurveHandle As Integer, SliceAmount As Single)

        'This line of code checks if its an object
        If CheckIfAnObject(Graphic) Then Exit Sub

        Dim Points(2) As PointF
        Points(0) = New PointF(Graphic.PathPoints(CurveHandle - 1).X, Graphic.PathPoints(CurveHandle - 1).Y)
        Points(1) = New PointF(Graphic.PathPoints(CurveHandle).X, Graphic.PathPoints(CurveHandle).Y)
        ' The new point is the linear interpolation P0 + SliceAmount*(P1-P0). For example,
        ' P0=(0,0), P1=(10,20) and SliceAmount 0.25 give (2.5,5). A SliceAmount of 0 or 1 puts the
        ' new point on top of an existing one.
        Graphic.PathPoints.Insert(CurveHandle, New PointF(Points(0).X + SliceAmount * (Points(1).X - Points(0).X), Points(0).Y + SliceAmount * (Points(1).Y - Points(0).Y)))
        Graphic.PointTypes.Insert(CurveHandle, "EndPoint")
        Graphic.NodeSnaps.Insert(CurveHandle, New NodeSnapsClass)

        ' Each rail gets a point interpolated between its own two neighbours with the same
        ' fraction, so all three lists gain one entry at the same index.
        If IsSatinOrLineColumns(Graphic) And Graphic.SatinManual Then

            Points(0) = New PointF(Graphic.ChildGraphic(0).PathPoints(CurveHandle - 1).X, Graphic.ChildGraphic(0).PathPoints(CurveHandle - 1).Y)
            Points(1) = New PointF(Graphic.ChildGraphic(0).PathPoints(CurveHandle).X, Graphic.ChildGraphic(0).PathPoints(CurveHandle).Y)
            Graphic.ChildGraphic(0).PathPoints.Insert(CurveHandle, New PointF(Points(0).X + SliceAmount * (Points(1).X - Points(0).X), Points(0).Y + SliceAmount * (Points(1).Y - Points(0).Y)))
            Graphic.ChildGraphic(0).PointTypes.Insert(CurveHandle, "EndPoint")
            Graphic.ChildGraphic(0).NodeSnaps.Insert(CurveHandle, New NodeSnapsClass)

            Points(0) = New PointF(Graphic.ChildGraphic(1).PathPoints(CurveHandle - 1).X, Graphic.ChildGraphic(1).PathPoints(CurveHandle - 1).Y)
            Points(1) = New PointF(Graphic.ChildGraphic(1).PathPoints(CurveHandle).X, Graphic.ChildGraphic(1).PathPoints(CurveHandle).Y)
            Graphic.ChildGraphic(1).PathPoints.Insert(CurveHandle, New PointF(Points(0).X + SliceAmount * (Points(1).X - Points(0).X), Points(0).Y + SliceAmount * (Points(1).Y - Points(0).Y)))
            Graphic.ChildGraphic(1).PointTypes.Insert(CurveHandle, "EndPoint")
            Graphic.ChildGraphic(1).NodeSnaps.Insert(CurveHandle, New NodeSnapsClass)

        End If

    End Sub
    ''' <summary>
    ''' Returns True, after a message box, only for an "Object" graphic that has no child with
    ''' IsShapeCurve set. If any child is a shape curve, the object counts as editable and the
    ''' function returns False.
    ''' </summary>
    Public Function CheckIfAnObject(MyGraphic As GraphicOject) As Boolean


        If MyGraphic.TypeOfStichLine = "Object" Then
            For Each ChildGraphic As GraphicOject In MyGraphic.ChildGraphic
                If ChildGraphic.IsShapeCurve = True Then
                    Return False
                End If
            Next
            MsgBox("This operation cannot be done with objects")
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Unlike the overload above, this one does not look at the children: every "Object" graphic
    ''' returns True. The message is shown only when UseMessage is True.
    ''' </summary>
    Public Function CheckIfAnObject(graphic As GraphicOject, UseMessage As Boolean) As Boolean


        If graphic.TypeOfStichLine = "Object" Then
            If UseMessage = True Then
                MsgBox("This operation cannot be done with objects")
            End If
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Looks the graphic up by index in MyGraphicObjects, so the index must be valid. Like the
    ''' two-argument overload, it skips the child check, but it always shows the message when it
    ''' returns True.
    ''' </summary>
    Public Function CheckIfAnObject(GraphicIndex As Integer) As Boolean


        If MyGraphicObjects.Item(GraphicIndex).TypeOfStichLine = "Object" Then
            MsgBox("This operation cannot be done with objects")
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Entry point for a click. It resolves which curve, and possibly which child curve, is under
    ''' the pointer, then feeds that into the two-step join below. When nothing is hit, the step
    ''' state is left unchanged.
    ''' </summary>
    Public Sub JoinCurves()

        Dim ParentCurve As Integer, ChildCurve As Integer, IsChildCurve As Boolean
        ' The handle argument is passed as 0, and only the curve indices and the child flag are
        ' used afterwards.
        If IsOverWhichCurveAndHandle(Me, ParentCurve, ChildCurve, 0, IsChildCurve, False) Then
            JoinCurves(ParentCurve, ChildCurve, IsChildCurve)
        End If
    End Sub
    ''' <summary>
    ''' Feeds a top-level curve index into the two-step join, with no child curve.
    ''' </summary>
    Public Sub JoinCurves(ParentCurve As Integer)

        JoinCurves(ParentCurve, 0, False)

    End Sub
    ''' <summary>
    ''' A two-click state machine. The first call records the pick and waits; the second call
    ''' records its pick and performs the join. Any MultiStepIndex other than 0 or 1 makes this call
    ''' do nothing.
    ''' </summary>
    Public Sub JoinCurves(ParentCurve As Integer, ChildCurve As Integer, IsChildCurve As Boolean)

        Select Case MultiStepIndex

            Case 0

                MultiStepParentCurve1 = ParentCurve
                MultiStepChildCurve1 = ChildCurve
                MultiStepIsChild1 = IsChildCurve
                MultiStepIndex = 1
                UpdateInstructionStatusBar(My.Resources.JoinCurvesStep2)

            Case 1

                ' MultiStepIndex is reset before joining, so the next call starts a new join even
                ' when JoinTheseTwoCurves exits early.
                MultiStepParentCurve2 = ParentCurve
                MultiStepChildCurve2 = ChildCurve
                MultiStepIsChild2 = IsChildCurve
                MultiStepIndex = 0
                JoinTheseTwoCurves()
                UpdateInstructionStatusBar(My.Resources.JoinCurvesStep1)

                ' The merged curve survives at the first pick's index, and the second curve is
                ' removed. When the first index is the lower one, the removal does not shift it,
                ' so it still points at the merged curve.
                If MultiStepParentCurve1 < MultiStepParentCurve2 Then
                    SetGraphicUpdateFlags(MyGraphicObjects(MultiStepParentCurve1))
                Else
                    SetGraphicUpdateFlags(MyGraphicObjects(MultiStepParentCurve2))
                End If
                ' The undo buffer is updated and the click state reset on every second click,
                ' including when JoinTheseTwoCurves made no change.
                UpdateUndoBuffer(True, True)
                ProcessClickAndThenReset()

        End Select
    End Sub
    ''' <summary>
    ''' Joins two top-level curves directly, skipping the click steps, by loading the shared step
    ''' fields and running the join. The curve at ParentCurve1 receives the points, and the curve at
    ''' ParentCurve2 is removed from MyGraphicObjects.
    ''' </summary>
    Public Sub JoinTheseTwoCurves(ParentCurve1 As Integer, ParentCurve2 As Integer)
        MultiStepParentCurve1 = ParentCurve1
        MultiStepParentCurve2 = ParentCurve2
        MultiStepIsChild1 = False
        MultiStepIsChild2 = False
        JoinTheseTwoCurves()
    End Sub
    ''' <summary>
    ''' Appends the second picked curve onto the first and removes the second. It reads all of its
    ''' input from the MultiStep* fields. Nothing happens unless both picks are child curves or both
    ''' are top-level curves.
    ''' </summary>
    Public Sub JoinTheseTwoCurves()

        Dim CurveIndex1 As Integer
        Dim CurveIndex2 As Integer
        Dim ChildList As List(Of GraphicOject)
        If MultiStepIsChild1 = MultiStepIsChild2 Then

            If MultiStepIsChild1 Then
                CurveIndex1 = MultiStepChildCurve1
                CurveIndex2 = MultiStepChildCurve2
                ' For child curves, both child indices are looked up in the children of the second
                ' pick's parent. MultiStepParentCurve1 is not used here.
                ChildList = MyGraphicObjects(MultiStepParentCurve2).ChildGraphic
            Else
                CurveIndex1 = MultiStepParentCurve1
                CurveIndex2 = MultiStepParentCurve2
                ChildList = MyGraphicObjects
            End If

            ' Picking the same curve twice is a no-op. Without this check, the curve would be
            ' appended to itself and then removed.
            If CurveIndex1 = CurveIndex2 Then Exit Sub
            ' Both operands of Or are evaluated, so each picked "Object" curve can show its own
            ' message before the join is abandoned.
            If CheckIfAnObject(ChildList(CurveIndex1)) Or CheckIfAnObject(ChildList(CurveIndex2)) Then
                Exit Sub
            End If

            Dim MyPoint As PointF
            Dim ParentCurve1EndPoint, ParentCurve1StartPoint, ParentCurve2EndPoint, ParentCurve2StartPoint As PointF
            ' The four end points are read before any reversal, so the distance test below
            ' compares the curves as they were picked.
            ParentCurve1StartPoint = CopyClass(Of PointF)(ChildList(CurveIndex1).PathPoints(0))
            ParentCurve1EndPoint = CopyClass(Of PointF)(ChildList(CurveIndex1).PathPoints(ChildList(CurveIndex1).PathPoints.Count - 1))
            ParentCurve2StartPoint = CopyClass(Of PointF)(ChildList(CurveIndex2).PathPoints(0))
            ParentCurve2EndPoint = CopyClass(Of PointF)(ChildList(CurveIndex2).PathPoints(ChildList(CurveIndex2).PathPoints.Count - 1))

            ' Index records the closest pairing of end points: 0 for end1 to start2, 1 for start1
            ' to start2, 2 for end1 to end2, 3 for start1 to end2. Because the comparisons are
            ' strict, a tie keeps the earlier pairing. For example, curve 1 from (0,0) to (10,0)
            ' and curve 2 from (100,0) to (12,0) give distances 90, 100, 2 and 100, so Index is 2.
            Dim Index As Integer = 0
            Dim Dist As Single = DistanceTwoPoints(ParentCurve1EndPoint, ParentCurve2StartPoint)

            If DistanceTwoPoints(ParentCurve1StartPoint, ParentCurve2StartPoint) < Dist Then
                Index = 1
                Dist = DistanceTwoPoints(ParentCurve1StartPoint, ParentCurve2StartPoint)
            End If
            If DistanceTwoPoints(ParentCurve1EndPoint, ParentCurve2EndPoint) < Dist Then
                Index = 2
                Dist = DistanceTwoPoints(ParentCurve1EndPoint, ParentCurve2EndPoint)
            End If
            ' Dist is not updated here, because no comparison follows this one.
            If DistanceTwoPoints(ParentCurve1StartPoint, ParentCurve2EndPoint) < Dist Then
                Index = 3
            End If

            ' Both branches reverse entries of the same list that ChildList refers to. Index 0
            ' needs no reversal, because curve 1's end already meets curve 2's start.
            If MultiStepIsChild1 Then


                Select Case Index

                    Case 0
                    Case 1

                        ReversePointOrder(MyGraphicObjects(MultiStepParentCurve2).ChildGraphic(CurveIndex1))

                    Case 2

                        ReversePointOrder(MyGraphicObjects(MultiStepParentCurve2).ChildGraphic(CurveIndex2))

                    Case 3

                        ReversePointOrder(MyGraphicObjects(MultiStepParentCurve2).ChildGraphic(CurveIndex1))
                        ReversePointOrder(MyGraphicObjects(MultiStepParentCurve2).ChildGraphic(CurveIndex2))

                End Select
            Else
                Select Case Index
                    Case 0
                    Case 1

                        ReversePointOrder(MyGraphicObjects(CurveIndex1))

                    Case 2

                        ReversePointOrder(MyGraphicObjects(CurveIndex2))

                    Case 3

                        ReversePointOrder(MyGraphicObjects(CurveIndex1))
                        ReversePointOrder(MyGraphicObjects(CurveIndex2))

                End Select
            End If



            Dim i As Integer
            Dim SatinPoint As PointF
            Dim SatinPoint2 As PointF
            ' Every point of curve 2 is appended in order to curve 1's three lists. The PointTypes
            ' and NodeSnaps entries go with each point, so the lists stay aligned.
            For i = 0 To ChildList(CurveIndex2).PathPoints.Count - 1
                MyPoint = New PointF(ChildList(CurveIndex2).PathPoints(i).X, ChildList(CurveIndex2).PathPoints(i).Y)

                ' When both curves are manual satin, the rail points come from curve 2's own rails
                ' at the same index, which must exist for every centre point.
                If IsSatinOrLineColumns(ChildList(CurveIndex1)) And IsSatinOrLineColumns(ChildList(CurveIndex2)) And ChildList(CurveIndex1).SatinManual And ChildList(CurveIndex2).SatinManual Then
                    SatinPoint = New PointF(ChildList(CurveIndex2).ChildGraphic(0).PathPoints(i).X, ChildList(CurveIndex2).ChildGraphic(0).PathPoints(i).Y)
                    SatinPoint2 = New PointF(ChildList(CurveIndex2).ChildGraphic(1).PathPoints(i).X, ChildList(CurveIndex2).ChildGraphic(1).PathPoints(i).Y)
                ElseIf IsSatinOrLineColumns(ChildList(CurveIndex1)) And ChildList(CurveIndex1).SatinManual Then
                    SatinPoint = New PointF(ChildList(CurveIndex2).PathPoints(i).X, ChildList(CurveIndex2).PathPoints(i).Y)
                    SatinPoint2 = New PointF(ChildList(CurveIndex2).PathPoints(i).X, ChildList(CurveIndex2).PathPoints(i).Y)
                End If

                ' Curve 2's first point is dropped when it lies within 6 units of curve 1's last
                ' point on both axes, which avoids a doubled node at the seam. For example, a last
                ' point of (10,0) and a first point of (14,3) drop it, while (17,0) keeps it
                ' because dx is 7.
                If i = 0 Then
                    If Math.Abs(ChildList(CurveIndex1).PathPoints.Last.X - MyPoint.X) > 6 Or Math.Abs(ChildList(CurveIndex1).PathPoints.Last.Y - MyPoint.Y) > 6 Then
                        ChildList(CurveIndex1).PathPoints.Add(MyPoint)
                        ChildList(CurveIndex1).PointTypes.Add(ChildList(CurveIndex2).PointTypes(i))
                        ChildList(CurveIndex1).NodeSnaps.Add(ChildList(CurveIndex2).NodeSnaps(i))
                        If IsSatinOrLineColumns(ChildList(CurveIndex1)) And ChildList(CurveIndex1).SatinManual Then
                            ChildList(CurveIndex1).ChildGraphic(0).PathPoints.Add(SatinPoint)
                            ChildList(CurveIndex1).ChildGraphic(0).PointTypes.Add(ChildList(CurveIndex2).PointTypes(i))
                            ChildList(CurveIndex1).ChildGraphic(0).NodeSnaps.Add(ChildList(CurveIndex2).NodeSnaps(i))
                            ChildList(CurveIndex1).ChildGraphic(1).PathPoints.Add(SatinPoint2)
                            ChildList(CurveIndex1).ChildGraphic(1).PointTypes.Add(ChildList(CurveIndex2).PointTypes(i))
                            ChildList(CurveIndex1).ChildGraphic(1).NodeSnaps.Add(ChildList(CurveIndex2).NodeSnaps(i))
                        End If
                    End If
                Else
                    ChildList(CurveIndex1).PathPoints.Add(MyPoint)
                    ChildList(CurveIndex1).PointTypes.Add(ChildList(CurveIndex2).PointTypes(i))
                    ChildList(CurveIndex1).NodeSnaps.Add(ChildList(CurveIndex2).NodeSnaps(i))
                    If IsSatinOrLineColumns(ChildList(CurveIndex1)) And ChildList(CurveIndex1).SatinManual Then
                        ChildList(CurveIndex1).ChildGraphic(0).PathPoints.Add(SatinPoint)
                        ChildList(CurveIndex1).ChildGraphic(0).PointTypes.Add(ChildList(CurveIndex2).PointTypes(i))
                        ChildList(CurveIndex1).ChildGraphic(0).NodeSnaps.Add(ChildList(CurveIndex2).NodeSnaps(i))
                        ChildList(CurveIndex1).ChildGraphic(1).PathPoints.Add(SatinPoint2)
                        ChildList(CurveIndex1).ChildGraphic(1).PointTypes.Add(ChildList(CurveIndex2).PointTypes(i))
                        ChildList(CurveIndex1).ChildGraphic(1).NodeSnaps.Add(ChildList(CurveIndex2).NodeSnaps(i))
                    End If
                End If
            Next i

            ' The merged curve is taken out of any group and flagged for redraw before curve 2 is
            ' removed.
            ChildList(CurveIndex1).GroupGUID = Guid.Empty
            SetGraphicUpdateFlags(ChildList(CurveIndex1))
            ' Removing curve 2 shifts every later index in ChildList down by one.
            ChildList.RemoveAt(CurveIndex2)

        End If

    End Sub
    ''' <summary>
    ''' Click handler for inserting nodes before a chosen end point. The first click picks the curve
    ''' and handle, and each later click adds another node before the same handle. Each click must
    ''' still hit some curve, because all of the checks below run on the curve under the pointer.
    ''' </summary>
    Public Sub InsertLineBefore()

        Dim ParentCurve As Integer
        Dim ChildCurve As Integer
        Dim Handle As Integer
        Dim IsChildCurve As Boolean

        If IsOverWhichCurveAndHandle(Me, ParentCurve, ChildCurve, Handle, IsChildCurve, False) Then
            ' Child curves that CheckIfSatinEdges reports on are left alone.
            If IsChildCurve AndAlso CheckIfSatinEdges(MyGraphicObjects(ParentCurve).ChildGraphic(ChildCurve)) Then Exit Sub
            With MyGraphicObjects(ParentCurve)
                If .ConstructionLine Then Exit Sub
                If CheckIfAnObject(MyGraphicObjects(ParentCurve)) Then Exit Sub
                ' If the first click lands on a control point, MultiStepIndex is still set to 1,
                ' but InsertLineBeforePoint inserts nothing.
                Select Case MultiStepIndex

                    ' The first click fixes the handle and curve. Later clicks reuse MultiStepHandle1
                    ' and the curve stored by the first click.
                    Case 0
                        MultiStepHandle1 = Handle
                        MultiStepParentCurve1 = ParentCurve
                        MultiStepChildCurve1 = ChildCurve
                        MultiStepIsChild1 = IsChildCurve
                        MultiStepIndex = 1
                        If IsChildCurve Then
                            InsertLineBeforePoint(ChildCurve, MyGraphicObjects(ParentCurve).ChildGraphic)
                        Else
                            InsertLineBeforePoint(ParentCurve, MyGraphicObjects)
                        End If

                    Case 1
                        If MultiStepIsChild1 Then
                            InsertLineBeforePoint(MultiStepChildCurve1, MyGraphicObjects(MultiStepParentCurve1).ChildGraphic)
                        Else
                            InsertLineBeforePoint(MultiStepParentCurve1, MyGraphicObjects)
                        End If

                End Select

            End With
        End If

    End Sub
    ''' <summary>
    ''' Inserts an end point halfway between the point at MultiStepHandle1 and the point before it,
    ''' at index MultiStepHandle1. The handle's own point therefore moves to MultiStepHandle1+1, and
    ''' the next call splits the gap that remains nearest the previous point. For example, a handle
    ''' at (10,10) with a previous point at (0,4) first inserts (5,7), then (2.5,5.5).
    ''' </summary>
    Public Sub InsertLineBeforePoint(ParentCurve As Integer, ByRef LocalGraphicObjects As List(Of GraphicOject))

        With LocalGraphicObjects(ParentCurve)
            ' Only end points take an insert. For any other point type, nothing changes and no
            ' status update is made.
            If .PointTypes(MultiStepHandle1) = "EndPoint" Then

                UpdateInstructionStatusBar(My.Resources.InsertLineBeforeStep2)
                Dim ThisX As Single
                Dim ThisY As Single
                Dim PreviousX As Single
                Dim PreviousY As Single
                ThisX = .PathPoints(MultiStepHandle1).X
                ThisY = .PathPoints(MultiStepHandle1).Y
                ' At handle 0 there is no previous point. The lookup error is swallowed and the
                ' previous point stays the handle itself, so the new node starts on it.
                PreviousX = ThisX
                PreviousY = ThisY
                Try
                    PreviousX = .PathPoints(MultiStepHandle1 - 1).X
                    PreviousY = .PathPoints(MultiStepHandle1 - 1).Y
                Catch ex As Exception

                End Try

                ' The rail offsets are measured at the current handle index before the insert.
                ' They are kept in the InsideOffset and OutsideOffset fields, and each new rail
                ' point is placed at the same offset from the new centre point.
                If IsSatinOrLineColumns(LocalGraphicObjects(ParentCurve)) And .SatinManual Then
                    InsideOffsetX = .ChildGraphic(0).PathPoints(MultiStepHandle1).X - .PathPoints(MultiStepHandle1).X
                    InsideOffsetY = .ChildGraphic(0).PathPoints(MultiStepHandle1).Y - .PathPoints(MultiStepHandle1).Y
                    OutsideOffsetX = .ChildGraphic(1).PathPoints(MultiStepHandle1).X - .PathPoints(MultiStepHandle1).X
                    OutsideOffsetY = .ChildGraphic(1).PathPoints(MultiStepHandle1).Y - .PathPoints(MultiStepHandle1).Y
                End If

                ' The expression `* 1 / 2` takes the midpoint of the handle and the previous
                ' point. At handle 0, this is the handle itself.
                .PathPoints.Insert(MultiStepHandle1, New PointF(ThisX + (PreviousX - ThisX) * 1 / 2, ThisY + (PreviousY - ThisY) * 1 / 2))
                .PointTypes.Insert(MultiStepHandle1, "EndPoint")
                .NodeSnaps.Insert(MultiStepHandle1, New NodeSnapsClass)
                ' Each rail receives a point at the same index, so the rails stay aligned with the
                ' centre path.
                If IsSatinOrLineColumns(LocalGraphicObjects(ParentCurve)) And .SatinManual Then
                    .ChildGraphic(0).PathPoints.Insert(MultiStepHandle1, New PointF(ThisX + (PreviousX - ThisX) * 1 / 2 + InsideOffsetX, ThisY + (PreviousY - ThisY) * 1 / 2 + InsideOffsetY))
                    .ChildGraphic(0).PointTypes.Insert(MultiStepHandle1, "EndPoint")
                    .ChildGraphic(0).NodeSnaps.Insert(MultiStepHandle1, New NodeSnapsClass)
                    .ChildGraphic(1).PathPoints.Insert(MultiStepHandle1, New PointF(ThisX + (PreviousX - ThisX) * 1 / 2 + OutsideOffsetX, ThisY + (PreviousY - ThisY) * 1 / 2 + OutsideOffsetY))
                    .ChildGraphic(1).PointTypes.Insert(MultiStepHandle1, "EndPoint")
                    .ChildGraphic(1).NodeSnaps.Insert(MultiStepHandle1, New NodeSnapsClass)
                End If

                ' Leaves the operation in its repeat step, so further clicks keep inserting before
                ' the same handle.
                MultiStepIndex = 1
            End If

        End With

    End Sub

End Class
