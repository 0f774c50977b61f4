' Handles point modification and tangent editing for the curves on the canvas. Each entry point
' hit-tests the cursor with IsOverWhichCurveAndHandle to get a parent curve index, a child curve
' index and a handle index. It then ignores construction lines and anything CheckIfAnObject flags.
' MakeTangent and the bulk methods move an end point to ReturnTangentPoint of itself and its
' neighbours, and tag the three nodes T0, T1 and T2. ModifyPoints later reads those tags to copy
' the same three points into DXY when a tagged point is picked. The methods that change a curve
' finish with SetGraphicUpdateFlags on the parent and then UpdateUndoBuffer.
Imports System.Drawing.Drawing2D
Imports System.Windows
Imports EmbroideryWare

Partial Public Class CanvasControl
    Inherits UserControl

    ''' <summary>
    ''' Two-click operation driven by the shared MultiStepIndex: the first click (index 0) stores
    ''' the picked handle and arms step 1, and the second click (index 1) closes the edit and
    ''' records undo. No coordinates are written here. The first click only fills the class-level
    ''' fields MultiStepHandle1, MultiStepParentCurve1, MultiStepChildCurve1, DXIn/DXOut/DYIn/DYOut
    ''' and DXY, which stay set while step 1 is pending.
    ''' </summary>
    Sub ModifyPoints()

        Dim ParentCurve As New Integer
        Dim ChildCurve As New Integer
        Dim TempHandle As Integer

        ' After the hit test, MultiStepIsChild1 decides whether TempHandle indexes the parent's
        ' own points or the points of child curve ChildCurve.
        If IsOverWhichCurveAndHandle(Me, ParentCurve, ChildCurve, TempHandle, MultiStepIsChild1, False) Then
            With MyGraphicObjects(ParentCurve)
                ' These early exits run before the Select Case, so a click on a construction line
                ' or flagged object neither starts nor finishes the two-step edit.
                If .ConstructionLine Then Exit Sub
                If CheckIfAnObject(MyGraphicObjects(ParentCurve)) Then Exit Sub


                ' On a closed parent that is not manual satin, the last handle is folded onto
                ' index 0 so the first and last handles act as one point; with 9 path points,
                ' handle 8 becomes 0.
                If .Closed And Not .SatinManual Then 'ADDED .Closed for column
                    If Not MultiStepIsChild1 Then
                        If TempHandle = (.PathPoints.Count - 1) Then TempHandle = 0
                    End If
                End If
                ' Child shape curves get the same last-to-first wrap, measured on the child's own
                ' point count.
                If MultiStepIsChild1 Then
                    If .ChildGraphic.Item(ChildCurve).IsShapeCurve Then
                        If TempHandle = (.ChildGraphic.Item(ChildCurve).PathPoints.Count - 1) Then _
                            TempHandle = 0
                    End If
                End If

                ' Index 0 means no handle is held yet; index 1 means a handle was taken on the
                ' previous click.
                Select Case MultiStepIndex
                    Case 0
                        UpdateInstructionStatusBar(My.Resources.ModifyStep2)

                        MultiStepHandle1 = TempHandle
                        MultiStepParentCurve1 = ParentCurve
                        MultiStepChildCurve1 = ChildCurve

                        ' Step 1 is armed before the tangent checks below, so it stays armed when
                        ' one of them leaves through Exit Sub.
                        MultiStepIndex = 1

                        ' For manual satin or line columns, each offset is the parent point minus
                        ' the same-index point of child 0 (In) or child 1 (Out). For example,
                        ' parent X 50, child 0 X 40 and child 1 X 65 give DXIn 10 and DXOut -15.
                        ' Both children must have at least TempHandle+1 points.
                        If IsSatinOrLineColumns(MyGraphicObjects(MultiStepParentCurve1)) And
                            MyGraphicObjects(MultiStepParentCurve1).SatinManual Then
                            DXIn = .PathPoints(TempHandle).X - .ChildGraphic(0).PathPoints(TempHandle).X
                            DXOut = .PathPoints(TempHandle).X - .ChildGraphic(1).PathPoints(TempHandle).X

                            DYIn = .PathPoints(TempHandle).Y - .ChildGraphic(0).PathPoints(TempHandle).Y
                            DYOut = .PathPoints(TempHandle).Y - .ChildGraphic(1).PathPoints(TempHandle).Y
                        End If
                        If IsSatinOrLineColumns(MyGraphicObjects(MultiStepParentCurve1)) And
                            MyGraphicObjects(MultiStepParentCurve1).SatinManual Then _
                            ManualSatinPointSelected = True

                        ' Handle 0 never captures a tangent triple.
                        If TempHandle > 0 And TempHandle < .PathPoints.Count Then
                            If MultiStepIsChild1 Then
                                ' T0 marks the first node of a tangent triple, T1 the middle one
                                ' and T2 the last one. The picked point and its neighbours are
                                ' therefore copied so DXY always holds the triple in T0, T1, T2
                                ' order, whichever of the three was picked.
                                If InStr(.ChildGraphic.Item(ChildCurve).NodeSnaps(TempHandle).Type, "T0") > 0 Then
                                    DXY(0) = New PointF(.ChildGraphic.Item(ChildCurve).PathPoints(TempHandle).X,
                                                        .ChildGraphic.Item(ChildCurve).PathPoints(TempHandle).Y)
                                    DXY(1) = New PointF(.ChildGraphic.Item(ChildCurve).PathPoints(TempHandle + 1).X,
                                                        .ChildGraphic.Item(ChildCurve).PathPoints(TempHandle + 1).Y)
                                    DXY(2) = New PointF(.ChildGraphic.Item(ChildCurve).PathPoints(TempHandle + 2).X,
                                                        .ChildGraphic.Item(ChildCurve).PathPoints(TempHandle + 2).Y)
                                    ' The first matching tag wins, so a node whose Type holds both
                                    ' T0 and T1 is captured as T0.
                                    Exit Sub
                                End If
                                If InStr(.ChildGraphic.Item(ChildCurve).NodeSnaps(TempHandle).Type, "T1") > 0 Then
                                    DXY(0) = New PointF(.ChildGraphic.Item(ChildCurve).PathPoints(TempHandle - 1).X,
                                                        .ChildGraphic.Item(ChildCurve).PathPoints(TempHandle - 1).Y)
                                    DXY(1) = New PointF(.ChildGraphic.Item(ChildCurve).PathPoints(TempHandle).X,
                                                        .ChildGraphic.Item(ChildCurve).PathPoints(TempHandle).Y)
                                    DXY(2) = New PointF(.ChildGraphic.Item(ChildCurve).PathPoints(TempHandle + 1).X,
                                                        .ChildGraphic.Item(ChildCurve).PathPoints(TempHandle + 1).Y)
                                    Exit Sub
                                End If
                                If InStr(.ChildGraphic.Item(ChildCurve).NodeSnaps(TempHandle).Type, "T2") > 0 Then
                                    ' A T2 node needs two points before it; at handle 1 nothing is
                                    ' captured and the step-0 state is kept.
                                    If TempHandle > 1 Then
                                        DXY(0) = New PointF(.ChildGraphic.Item(ChildCurve).PathPoints(TempHandle - 2).X,
                                                            .ChildGraphic.Item(ChildCurve).PathPoints(TempHandle - 2).Y)
                                        DXY(1) = New PointF(.ChildGraphic.Item(ChildCurve).PathPoints(TempHandle - 1).X,
                                                            .ChildGraphic.Item(ChildCurve).PathPoints(TempHandle - 1).Y)
                                        DXY(2) = New PointF(.ChildGraphic.Item(ChildCurve).PathPoints(TempHandle).X,
                                                            .ChildGraphic.Item(ChildCurve).PathPoints(TempHandle).Y)
                                        Exit Sub
                                    End If
                                End If
                            Else
                                ' Same triple capture as the child branch, using the parent's own
                                ' points and node tags.
                                If InStr(.NodeSnaps(TempHandle).Type, "T0") > 0 Then
                                    DXY(0) = New PointF(.PathPoints(TempHandle).X, .PathPoints(TempHandle).Y)
                                    DXY(1) = New PointF(.PathPoints(TempHandle + 1).X,
                                                        .PathPoints(TempHandle + 1).Y)
                                    DXY(2) = New PointF(.PathPoints(TempHandle + 2).X,
                                                        .PathPoints(TempHandle + 2).Y)
                                    Exit Sub
                                End If
                                If InStr(.NodeSnaps(TempHandle).Type, "T1") > 0 Then
                                    DXY(0) = New PointF(.PathPoints(TempHandle - 1).X,
                                                        .PathPoints(TempHandle - 1).Y)
                                    DXY(1) = New PointF(.PathPoints(TempHandle).X, .PathPoints(TempHandle).Y)
                                    DXY(2) = New PointF(.PathPoints(TempHandle + 1).X,
                                                        .PathPoints(TempHandle + 1).Y)
                                    Exit Sub
                                End If
                                If InStr(.NodeSnaps(TempHandle).Type, "T2") > 0 Then
                                    If TempHandle > 1 Then
                                        DXY(0) = New PointF(.PathPoints(TempHandle - 2).X,
                                                            .PathPoints(TempHandle - 2).Y)
                                        DXY(1) = New PointF(.PathPoints(TempHandle - 1).X,
                                                            .PathPoints(TempHandle - 1).Y)
                                        DXY(2) = New PointF(.PathPoints(TempHandle).X, .PathPoints(TempHandle).Y)
                                        Exit Sub
                                    End If
                                End If
                            End If
                        End If
                    ' The second click only needs to land on some valid handle. The update flags
                    ' go to the curve stored on the first click, MultiStepParentCurve1, not to the
                    ' one under the cursor now.
                    Case 1 'finish
                        'path point button is down
                        UpdateInstructionStatusBar(My.Resources.ModifyStep1)
                        MultiStepIndex = 0
                        ' Cleared together with the step reset so the manual-satin selection does
                        ' not outlive the edit.
                        ManualSatinPointSelected = False
                        SetGraphicUpdateFlags(MyGraphicObjects(MultiStepParentCurve1))
                        UpdateUndoBuffer(True, False)
                End Select
            End With
        End If

    End Sub

    ''' <summary>
    ''' Moves one interior end point onto the tangent formed with its two neighbours, using
    ''' ReturnTangentPoint on (previous, current, next). It then tags those nodes T0, T1 and T2 so
    ''' ModifyPoints can find the triple again. Nothing happens unless the handle is strictly inside
    ''' the path and its PointTypes entry is "EndPoint"; with 7 points only handles 1 to 5 can
    ''' qualify.
    ''' </summary>
    Sub MakeTangent()

        Dim ParentCurve As New Integer
        Dim ChildCurve As New Integer
        Dim TempHandle As Integer
        ' Local three-point array (indices 0 to 2) that hides the DXY written by ModifyPoints, so
        ' a triple captured there is left untouched.
        Dim DXY(2) As PointF

        If IsOverWhichCurveAndHandle(Me, ParentCurve, ChildCurve, TempHandle, MultiStepIsChild1, False) Then
            If CheckIfAnObject(ParentCurve) Then Exit Sub
            If MyGraphicObjects.Item(ParentCurve).ConstructionLine Then Exit Sub

            If MultiStepIsChild1 Then
                ' AndAlso short-circuits, so PointTypes is indexed only after TempHandle is known
                ' to have a neighbour on each side.
                If TempHandle > 0 AndAlso
                    TempHandle < MyGraphicObjects.Item(ParentCurve).ChildGraphic.Item(ChildCurve).PathPoints.Count - 1 AndAlso
                    MyGraphicObjects.Item(ParentCurve).ChildGraphic.Item(ChildCurve).PointTypes(TempHandle) =
                    "EndPoint" Then
                    DXY(0) = New PointF(MyGraphicObjects.Item(ParentCurve).ChildGraphic.Item(ChildCurve).
                                                PathPoints(TempHandle - 1).X,
                        MyGraphicObjects.Item(ParentCurve).ChildGraphic.Item(ChildCurve).
                                                PathPoints(TempHandle - 1).Y)
                    DXY(1) = New PointF(MyGraphicObjects.Item(ParentCurve).ChildGraphic.Item(ChildCurve).
                                                PathPoints(TempHandle).X,
                        MyGraphicObjects.Item(ParentCurve).ChildGraphic.Item(ChildCurve).
                                                PathPoints(TempHandle).Y)
                    DXY(2) = New PointF(MyGraphicObjects.Item(ParentCurve).ChildGraphic.Item(ChildCurve).
                                                PathPoints(TempHandle + 1).X,
                        MyGraphicObjects.Item(ParentCurve).ChildGraphic.Item(ChildCurve).
                                                PathPoints(TempHandle + 1).Y)
                    ' Only the middle point moves; the two neighbours are read but left where they
                    ' are.
                    MyGraphicObjects.Item(ParentCurve).ChildGraphic.Item(ChildCurve).PathPoints(TempHandle) =
                        ReturnTangentPoint(DXY)
                    AddNodeType(MyGraphicObjects.Item(ParentCurve).ChildGraphic.Item(ChildCurve).NodeSnaps(TempHandle - 1), "T0")
                    AddNodeType(MyGraphicObjects.Item(ParentCurve).ChildGraphic.Item(ChildCurve).NodeSnaps(TempHandle), "T1")
                    AddNodeType(MyGraphicObjects.Item(ParentCurve).ChildGraphic.Item(ChildCurve).NodeSnaps(TempHandle + 1), "T2")
                    SetGraphicUpdateFlags(MyGraphicObjects.Item(ParentCurve))
                    UpdateUndoBuffer(True, False)
                End If
            Else
                If TempHandle > 0 AndAlso TempHandle < MyGraphicObjects.Item(ParentCurve).PathPoints.Count - 1 AndAlso
                    MyGraphicObjects.Item(ParentCurve).PointTypes(TempHandle) = "EndPoint" Then
                    DXY(0) = New PointF(MyGraphicObjects.Item(ParentCurve).PathPoints(TempHandle - 1).X,
                        MyGraphicObjects.Item(ParentCurve).PathPoints(TempHandle - 1).Y)
                    DXY(1) = New PointF(MyGraphicObjects.Item(ParentCurve).PathPoints(TempHandle).X,
                        MyGraphicObjects.Item(ParentCurve).PathPoints(TempHandle).Y)
                    DXY(2) = New PointF(MyGraphicObjects.Item(ParentCurve).PathPoints(TempHandle + 1).X,
                        MyGraphicObjects.Item(ParentCurve).PathPoints(TempHandle + 1).Y)
                    MyGraphicObjects.Item(ParentCurve).PathPoints(TempHandle) = ReturnTangentPoint(DXY)
                    AddNodeType(MyGraphicObjects.Item(ParentCurve).NodeSnaps(TempHandle - 1), "T0")
                    AddNodeType(MyGraphicObjects.Item(ParentCurve).NodeSnaps(TempHandle), "T1")
                    AddNodeType(MyGraphicObjects.Item(ParentCurve).NodeSnaps(TempHandle + 1), "T2")
                    SetGraphicUpdateFlags(MyGraphicObjects.Item(ParentCurve))
                    UpdateUndoBuffer(True, False)
                End If
            End If

        End If

    End Sub
    'AUTOMATICALLY ADD TANGENT POINT - NEW 10/11/2014
    Sub AddTangentWithOutAdding()

        ' Moves the picked point onto its neighbours' tangent like MakeTangent, then removes the
        ' T0/T1/T2 tags again. The new position stays, but the nodes are no longer marked as a
        ' triple for ModifyPoints. There is no EndPoint check, so any handle from 1 to Count-2 is
        ' accepted.
        Dim ParentCurve As New Integer
        Dim ChildCurve As New Integer
        Dim TempHandle As Integer
        Dim DXY(2) As PointF

        If IsOverWhichCurveAndHandle(Me, ParentCurve, ChildCurve, TempHandle, MultiStepIsChild1, False) Then
            If CheckIfAnObject(ParentCurve) Then Exit Sub
            If MyGraphicObjects.Item(ParentCurve).ConstructionLine Then Exit Sub

            If MultiStepIsChild1 Then
                ' Handles 0 and Count-1 lack a neighbour on one side; with 5 points, handles 1 to
                ' 3 pass.
                If TempHandle < 1 OrElse
                    TempHandle > MyGraphicObjects.Item(ParentCurve).ChildGraphic.Item(ChildCurve).PathPoints.Count - 2 Then Exit Sub
                DXY(0) = New PointF(MyGraphicObjects.Item(ParentCurve).ChildGraphic.Item(ChildCurve).
                                            PathPoints(TempHandle - 1).X,
                    MyGraphicObjects.Item(ParentCurve).ChildGraphic.Item(ChildCurve).
                                            PathPoints(TempHandle - 1).Y)
                DXY(1) = New PointF(MyGraphicObjects.Item(ParentCurve).ChildGraphic.Item(ChildCurve).
                                            PathPoints(TempHandle).X,
                    MyGraphicObjects.Item(ParentCurve).ChildGraphic.Item(ChildCurve).
                                            PathPoints(TempHandle).Y)
                DXY(2) = New PointF(MyGraphicObjects.Item(ParentCurve).ChildGraphic.Item(ChildCurve).
                                            PathPoints(TempHandle + 1).X,
                    MyGraphicObjects.Item(ParentCurve).ChildGraphic.Item(ChildCurve).
                                            PathPoints(TempHandle + 1).Y)
                MyGraphicObjects.Item(ParentCurve).ChildGraphic.Item(ChildCurve).PathPoints(TempHandle) =
                    ReturnTangentPoint(DXY)
                AddNodeType(MyGraphicObjects.Item(ParentCurve).ChildGraphic.Item(ChildCurve).NodeSnaps(TempHandle - 1), "T0")
                AddNodeType(MyGraphicObjects.Item(ParentCurve).ChildGraphic.Item(ChildCurve).NodeSnaps(TempHandle), "T1")
                AddNodeType(MyGraphicObjects.Item(ParentCurve).ChildGraphic.Item(ChildCurve).NodeSnaps(TempHandle + 1), "T2")
                SetGraphicUpdateFlags(MyGraphicObjects.Item(ParentCurve))
                ' The tagged state goes to UpdateUndoBuffer(False, False) before the tags are
                ' removed. The untagged state then goes to UpdateUndoBuffer(True, False), and each
                ' call is preceded by SetGraphicUpdateFlags.
                UpdateUndoBuffer(False, False)
                RemoveNodeType(MyGraphicObjects.Item(ParentCurve).ChildGraphic.Item(ChildCurve).NodeSnaps(TempHandle - 1), "T0")
                RemoveNodeType(MyGraphicObjects.Item(ParentCurve).ChildGraphic.Item(ChildCurve).NodeSnaps(TempHandle), "T1")
                RemoveNodeType(MyGraphicObjects.Item(ParentCurve).ChildGraphic.Item(ChildCurve).NodeSnaps(TempHandle + 1), "T2")
                SetGraphicUpdateFlags(MyGraphicObjects.Item(ParentCurve))
                UpdateUndoBuffer(True, False)
            Else
                ' Mirrors the child branch on the parent's own points and node tags.
                If TempHandle < 1 OrElse TempHandle > MyGraphicObjects.Item(ParentCurve).PathPoints.Count - 2 Then Exit Sub

                DXY(0) = New PointF(MyGraphicObjects.Item(ParentCurve).PathPoints(TempHandle - 1).X,
                    MyGraphicObjects.Item(ParentCurve).PathPoints(TempHandle - 1).Y)
                DXY(1) = New PointF(MyGraphicObjects.Item(ParentCurve).PathPoints(TempHandle).X,
                    MyGraphicObjects.Item(ParentCurve).PathPoints(TempHandle).Y)
                DXY(2) = New PointF(MyGraphicObjects.Item(ParentCurve).PathPoints(TempHandle + 1).X,
                    MyGraphicObjects.Item(ParentCurve).PathPoints(TempHandle + 1).Y)
                MyGraphicObjects.Item(ParentCurve).PathPoints(TempHandle) = ReturnTangentPoint(DXY)
                AddNodeType(MyGraphicObjects.Item(ParentCurve).NodeSnaps(TempHandle - 1), "T0")
                AddNodeType(MyGraphicObjects.Item(ParentCurve).NodeSnaps(TempHandle), "T1")
                AddNodeType(MyGraphicObjects.Item(ParentCurve).NodeSnaps(TempHandle + 1), "T2")
                SetGraphicUpdateFlags(MyGraphicObjects.Item(ParentCurve))
                UpdateUndoBuffer(False, False)
                RemoveNodeType(MyGraphicObjects.Item(ParentCurve).NodeSnaps(TempHandle - 1), "T0")
                RemoveNodeType(MyGraphicObjects.Item(ParentCurve).NodeSnaps(TempHandle), "T1")
                RemoveNodeType(MyGraphicObjects.Item(ParentCurve).NodeSnaps(TempHandle + 1), "T2")
                SetGraphicUpdateFlags(MyGraphicObjects.Item(ParentCurve))
                UpdateUndoBuffer(True, False)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Applies the MakeTangent step to every interior end point that has a control point on each
    ''' side, first on the hit parent and then on each of its child curves, and records one undo
    ''' step for the batch. The hit only selects the parent: ChildCurve is not used and TempHandle
    ''' is reused as the loop counter. For points E C C E C C E (7 points) the loop runs 1 to 5, and
    ''' only index 3 matches.
    ''' </summary>
    Sub AddTangetToAllCurves()

        Dim ParentCurve As New Integer
        Dim ChildCurve As New Integer
        Dim TempHandle As Integer
        Dim DXY(2) As PointF

        If IsOverWhichCurveAndHandle(Me, ParentCurve, ChildCurve, TempHandle, MultiStepIsChild1, False) Then
            If CheckIfAnObject(ParentCurve) Then Exit Sub
            If MyGraphicObjects.Item(ParentCurve).ConstructionLine Then Exit Sub

            ' Bounds keep TempHandle-1 and TempHandle+1 in range; a path with fewer than 3 points
            ' runs zero times.
            For TempHandle = 1 To MyGraphicObjects.Item(ParentCurve).PathPoints.Count - 2
                ' This is stricter than MakeTangent, because both neighbours must be
                ' ControlPoints. Neighbours are therefore never the EndPoints this loop writes, so
                ' processing order does not change the results.
                If MyGraphicObjects.Item(ParentCurve).PointTypes(TempHandle - 1) = "ControlPoint" And
                   MyGraphicObjects.Item(ParentCurve).PointTypes(TempHandle) = "EndPoint" And
                   MyGraphicObjects.Item(ParentCurve).PointTypes(TempHandle + 1) = "ControlPoint" Then

                    DXY(0) = New PointF(MyGraphicObjects.Item(ParentCurve).PathPoints(TempHandle - 1).X,
                        MyGraphicObjects.Item(ParentCurve).PathPoints(TempHandle - 1).Y)
                    DXY(1) = New PointF(MyGraphicObjects.Item(ParentCurve).PathPoints(TempHandle).X,
                        MyGraphicObjects.Item(ParentCurve).PathPoints(TempHandle).Y)
                    DXY(2) = New PointF(MyGraphicObjects.Item(ParentCurve).PathPoints(TempHandle + 1).X,
                        MyGraphicObjects.Item(ParentCurve).PathPoints(TempHandle + 1).Y)
                    MyGraphicObjects.Item(ParentCurve).PathPoints(TempHandle) = ReturnTangentPoint(DXY)
                    AddNodeType(MyGraphicObjects.Item(ParentCurve).NodeSnaps(TempHandle - 1), "T0")
                    AddNodeType(MyGraphicObjects.Item(ParentCurve).NodeSnaps(TempHandle), "T1")
                    AddNodeType(MyGraphicObjects.Item(ParentCurve).NodeSnaps(TempHandle + 1), "T2")
                End If
            Next

            'Now do child graphic
            For Each Curve As GraphicOject In MyGraphicObjects.Item(ParentCurve).ChildGraphic
                ' Each child uses its own point count and the same ControlPoint, EndPoint,
                ' ControlPoint test.
                For TempHandle = 1 To Curve.PathPoints.Count - 2
                    If Curve.PointTypes(TempHandle - 1) = "ControlPoint" And Curve.PointTypes(TempHandle) = "EndPoint" And
                       Curve.PointTypes(TempHandle + 1) = "ControlPoint" Then

                        DXY(0) = New PointF(Curve.PathPoints(TempHandle - 1).X,
                            Curve.PathPoints(TempHandle - 1).Y)
                        DXY(1) = New PointF(Curve.PathPoints(TempHandle).X,
                            Curve.PathPoints(TempHandle).Y)
                        DXY(2) = New PointF(Curve.PathPoints(TempHandle + 1).X,
                            Curve.PathPoints(TempHandle + 1).Y)
                        Curve.PathPoints(TempHandle) = ReturnTangentPoint(DXY)
                        AddNodeType(Curve.NodeSnaps(TempHandle - 1), "T0")
                        AddNodeType(Curve.NodeSnaps(TempHandle), "T1")
                        AddNodeType(Curve.NodeSnaps(TempHandle + 1), "T2")

                    End If
                Next
            Next
            ' Flags and the undo entry are set once, after parent and children, even when no point
            ' matched.
            SetGraphicUpdateFlags(MyGraphicObjects.Item(ParentCurve))
            UpdateUndoBuffer(True, False)

        End If

    End Sub

    ''' <summary>
    ''' Removes the T0, T1 and T2 tags from every node of the hit parent and of all its child
    ''' curves. Coordinates are not restored, so points keep the positions an earlier tangent step
    ''' gave them; only the tag-driven triple capture in ModifyPoints stops.
    ''' </summary>
    Sub RemoveTangetToAllCurves()

        Dim ParentCurve As New Integer
        Dim ChildCurve As New Integer
        Dim TempHandle As Integer
        Dim DXY(2) As PointF

        If IsOverWhichCurveAndHandle(Me, ParentCurve, ChildCurve, TempHandle, MultiStepIsChild1, False) Then
            If CheckIfAnObject(ParentCurve) Then Exit Sub
            If MyGraphicObjects.Item(ParentCurve).ConstructionLine Then Exit Sub

            ' Runs from 0 to Count-1, so the first and last nodes are cleared too; an empty path
            ' gives zero iterations.
            For TempHandle = 0 To MyGraphicObjects.Item(ParentCurve).PathPoints.Count - 1
                RemoveNodeType(MyGraphicObjects.Item(ParentCurve).NodeSnaps(TempHandle), "T0")
                RemoveNodeType(MyGraphicObjects.Item(ParentCurve).NodeSnaps(TempHandle), "T1")
                RemoveNodeType(MyGraphicObjects.Item(ParentCurve).NodeSnaps(TempHandle), "T2")
            Next

            ' Each child curve is cleared on its own point count, independently of the parent.
            For Each Curve As GraphicOject In MyGraphicObjects.Item(ParentCurve).ChildGraphic
                For TempHandle = 0 To Curve.PathPoints.Count - 1
                    RemoveNodeType(Curve.NodeSnaps(TempHandle), "T0")
                    RemoveNodeType(Curve.NodeSnaps(TempHandle), "T1")
                    RemoveNodeType(Curve.NodeSnaps(TempHandle), "T2")
                Next
            Next
            ' One undo step is recorded even when no tags were present.
            SetGraphicUpdateFlags(MyGraphicObjects.Item(ParentCurve))
            UpdateUndoBuffer(True, False)
        End If

    End Sub

End Class
