' Editing commands for the canvas that act on the curve node under the pointer. Most of them
' hit-test with IsOverWhichCurveAndHandle to get a parent index, a child index and a handle. They
' ignore hits that CheckIfAnObject flags or that land on construction lines, then edit points or
' the tag string of a node. Afterwards they call SetGraphicUpdateFlags on the top-level graphic
' and usually UpdateUndoBuffer. Node flags are two-letter tags such as "AN", "EQ" and "T0".."T2",
' concatenated in a NodeSnaps Type string and changed only through AddNodeType and RemoveNodeType.
' The mirror and clip commands take several clicks: they keep progress in MultiStepIndex and each
' pick in the MultiStep fields, so every call advances one step and the cycle returns to 0.
Imports System.Math
Imports EmbroideryWare
Imports VB = Microsoft.VisualBasic
Partial Public Class CanvasControl
    Inherits UserControl

    ''' <summary>
    ''' Rotates the point lists of the clicked graphic so that the clicked endpoint becomes both the
    ''' first and the last point. The old last point is treated as a repeat of the first: it is
    ''' skipped, and the rebuilt list is closed with the new start instead, so the point count does
    ''' not change.
    ''' </summary>
    Public Sub MoveStartStopToANewEndpoint()
        Dim MyParentCurve As Integer
        Dim MyChildCurve As Integer
        Dim MyHandle As Integer
        ' The child flag is written into the shared field MultiStepIsChild1 rather than a local,
        ' so this click also overwrites that multi-step field.
        If IsOverWhichCurveAndHandle(Me, MyParentCurve, MyChildCurve, MyHandle, MultiStepIsChild1, False) Then
            If CheckIfAnObject(MyParentCurve) Then Exit Sub
            If MyGraphicObjects(MyParentCurve).ConstructionLine Then Exit Sub
            Dim MyParent As EmbroideryWare.GraphicOject
            ' A child hit edits that child graphic's lists. The parent is still the object passed
            ' to SetGraphicUpdateFlags below.
            If MultiStepIsChild1 Then
                MyParent = MyGraphicObjects(MyParentCurve).ChildGraphic(MyChildCurve)
            Else
                MyParent = MyGraphicObjects(MyParentCurve)
            End If
            If MyParent.PointTypes(MyHandle) = "EndPoint" Then
                Dim NewPathPoints As New List(Of PointF)
                Dim NewPointTypes As New List(Of String)
                Dim NewNodeSnaps As New List(Of EmbroideryWare.NodeSnapsClass)
                Dim NewPathPointsSatin0 As New List(Of PointF)
                Dim NewPointTypesSatin0 As New List(Of String)
                Dim NewNodeSnapsSatin0 As New List(Of EmbroideryWare.NodeSnapsClass)
                Dim NewPathPointsSatin1 As New List(Of PointF)
                Dim NewPointTypesSatin1 As New List(Of String)
                Dim NewNodeSnapsSatin1 As New List(Of EmbroideryWare.NodeSnapsClass)
                ' Worked example with 7 points (index 6 repeating 0) and handle 3: the loop
                ' appends 3,4,5, hits index 6, wraps to 0 and bumps J, appends 0,1,2, then closes
                ' with 3. The result is 3,4,5,0,1,2,3, again 7 points.
                Dim MyIndex As Integer = MyHandle
                For J = 0 To MyParent.PathPoints.Count - 1
                    ' Reaching the last index wraps to 0 without copying it. The extra J += 1
                    ' keeps the total count unchanged, because the skipped point is replaced by
                    ' the closing copy added at J = Count - 1.
                    If MyIndex = MyParent.PathPoints.Count - 1 Then
                        MyIndex = 0
                        J += 1
                    End If
                    NewPathPoints.Add(CopyClass(MyParent.PathPoints(MyIndex)))
                    NewPointTypes.Add(MyParent.PointTypes(MyIndex))
                    NewNodeSnaps.Add(CopyClass(MyParent.NodeSnaps(MyIndex)))
                    ' For manual satins, child graphics 0 and 1 are rotated with the same indices
                    ' as the parent. This relies on both children being indexed point for point
                    ' like the parent.
                    If MyParent.SatinManual = True Then
                        NewPathPointsSatin0.Add(CopyClass(MyParent.ChildGraphic(0).PathPoints(MyIndex)))
                        NewPointTypesSatin0.Add(MyParent.ChildGraphic(0).PointTypes(MyIndex))
                        NewNodeSnapsSatin0.Add(CopyClass(MyParent.ChildGraphic(0).NodeSnaps(MyIndex)))

                        NewPathPointsSatin1.Add(CopyClass(MyParent.ChildGraphic(1).PathPoints(MyIndex)))
                        NewPointTypesSatin1.Add(MyParent.ChildGraphic(1).PointTypes(MyIndex))
                        NewNodeSnapsSatin1.Add(CopyClass(MyParent.ChildGraphic(1).NodeSnaps(MyIndex)))
                    End If
                    MyIndex += 1
                    ' Appends the point after the last one copied, which closes the rebuilt path.
                    ' When the handle is 0, J jumps past Count - 1 and this branch never runs, yet
                    ' the wrap still ends the list on index 0.
                    If J = MyParent.PathPoints.Count - 1 Then
                        NewPathPoints.Add(CopyClass(MyParent.PathPoints(MyIndex)))
                        NewPointTypes.Add(MyParent.PointTypes(MyIndex))
                        NewNodeSnaps.Add(CopyClass(MyParent.NodeSnaps(MyIndex)))
                        If MyParent.SatinManual = True Then
                            NewPathPointsSatin0.Add(CopyClass(MyParent.ChildGraphic(0).PathPoints(MyIndex)))
                            NewPointTypesSatin0.Add(MyParent.ChildGraphic(0).PointTypes(MyIndex))
                            NewNodeSnapsSatin0.Add(CopyClass(MyParent.ChildGraphic(0).NodeSnaps(MyIndex)))
                            NewPathPointsSatin1.Add(CopyClass(MyParent.ChildGraphic(1).PathPoints(MyIndex)))
                            NewPointTypesSatin1.Add(MyParent.ChildGraphic(1).PointTypes(MyIndex))
                            NewNodeSnapsSatin1.Add(CopyClass(MyParent.ChildGraphic(1).NodeSnaps(MyIndex)))
                        End If
                    End If
                Next

                ' Point, type and snap lists are swapped in together so their indices stay
                ' aligned.
                MyParent.PathPoints = CopyClass(NewPathPoints)
                MyParent.PointTypes = CopyClass(NewPointTypes)
                MyParent.NodeSnaps = CopyClass(NewNodeSnaps)

                If MyParent.SatinManual = True Then
                    MyParent.ChildGraphic(0).PathPoints = CopyClass(NewPathPointsSatin0)
                    MyParent.ChildGraphic(0).PointTypes = CopyClass(NewPointTypesSatin0)
                    MyParent.ChildGraphic(0).NodeSnaps = CopyClass(NewNodeSnapsSatin0)
                    MyParent.ChildGraphic(1).PathPoints = CopyClass(NewPathPointsSatin1)
                    MyParent.ChildGraphic(1).PointTypes = CopyClass(NewPointTypesSatin1)
                    MyParent.ChildGraphic(1).NodeSnaps = CopyClass(NewNodeSnapsSatin1)
                End If

                SetGraphicUpdateFlags(MyGraphicObjects(MyParentCurve))
                UpdateUndoBuffer(True, False)
            Else
                ' Shown only when the hit lands on a handle whose type is not "EndPoint", for
                ' example a control point.
                MsgBox("Only endpoints can be start Stop points.")
            End If
        End If
    End Sub


    ''' <summary>
    ''' Tags the clicked endpoint's node with "AN". Hits on points that are not endpoints are
    ''' ignored silently, with no message and no undo entry.
    ''' </summary>
    Public Sub MakeAnchor()
        Dim NewCoord(2) As PointF
        Dim MyParentCurve As Integer
        Dim MyChildCurve As Integer
        Dim MyHandle As Integer

        If IsOverWhichCurveAndHandle(Me, MyParentCurve, MyChildCurve, MyHandle, MultiStepIsChild1, False) Then
            If CheckIfAnObject(MyParentCurve) Then Exit Sub
            If MyGraphicObjects(MyParentCurve).ConstructionLine Then Exit Sub
            ' Which NodeSnaps list to tag depends on whether the hit landed on a child graphic.
            If MultiStepIsChild1 Then
                If MyGraphicObjects(MyParentCurve).ChildGraphic(MyChildCurve).PointTypes(MyHandle) = "EndPoint" Then
                    AddNodeType(MyGraphicObjects(MyParentCurve).ChildGraphic(MyChildCurve).NodeSnaps(MyHandle), "AN")
                    SetGraphicUpdateFlags(MyGraphicObjects(MyParentCurve))
                    UpdateUndoBuffer(True, False)
                End If
            Else
                If MyGraphicObjects(MyParentCurve).PointTypes(MyHandle) = "EndPoint" Then
                    AddNodeType(MyGraphicObjects(MyParentCurve).NodeSnaps(MyHandle), "AN")
                    SetGraphicUpdateFlags(MyGraphicObjects(MyParentCurve))
                    UpdateUndoBuffer(True, False)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Tags the clicked node with "EQ". Unlike MakeAnchor, this has no endpoint check, so any point
    ''' type can take the tag.
    ''' </summary>
    Public Sub AddEquation()
        Dim NewCoord(2) As PointF
        Dim MyParentCurve As Integer
        Dim MyChildCurve As Integer
        Dim MyHandle As Integer

        If IsOverWhichCurveAndHandle(Me, MyParentCurve, MyChildCurve, MyHandle, MultiStepIsChild1, False) Then
            If CheckIfAnObject(MyParentCurve) Then Exit Sub
            If MyGraphicObjects(MyParentCurve).ConstructionLine Then Exit Sub
            If MultiStepIsChild1 Then
                AddNodeType(MyGraphicObjects(MyParentCurve).ChildGraphic(MyChildCurve).NodeSnaps(MyHandle), "EQ")
                SetGraphicUpdateFlags(MyGraphicObjects(MyParentCurve))
                UpdateUndoBuffer(True, False)
            Else
                AddNodeType(MyGraphicObjects(MyParentCurve).NodeSnaps(MyHandle), "EQ")
                SetGraphicUpdateFlags(MyGraphicObjects(MyParentCurve))
                UpdateUndoBuffer(True, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds "AN" to every endpoint of the hit graphic's own path. Child graphics are not visited,
    ''' and no undo entry is recorded.
    ''' </summary>
    Public Sub AddAnchorToAllEndpoints()
        Dim MyParentCurve As Integer
        Dim MyChildCurve As Integer
        Dim MyHandle As Integer
        Dim IsChild As Boolean
        ' The final True argument is the same one the first mirror step passes; the single-node
        ' commands pass False.
        If IsOverWhichCurveAndHandle(Me, MyParentCurve, MyChildCurve, MyHandle, IsChild, True) Then
            If CheckIfAnObject(MyParentCurve) Then Exit Sub
            ' A construction line gets no tags, but it still falls through to the update-flag call
            ' below.
            If MyGraphicObjects(MyParentCurve).ConstructionLine = False Then
                For J = 0 To MyGraphicObjects(MyParentCurve).PathPoints.Count - 1
                    If MyGraphicObjects(MyParentCurve).PointTypes(J) = "EndPoint" Then
                        AddNodeType(MyGraphicObjects(MyParentCurve).NodeSnaps(J), "AN")
                    End If
                Next
            End If
            SetGraphicUpdateFlags(MyGraphicObjects(MyParentCurve))
        End If
    End Sub
    ''' <summary>
    ''' Strips "AN" from the hit graphic and from its children that are not shape curves, through
    ''' the recursive RemoveAnchors.
    ''' </summary>
    Public Sub RemoveAnchorsOnAllEndpoints()
        Dim MyParentCurve As Integer
        Dim MyChildCurve As Integer
        Dim MyHandle As Integer
        Dim IsChild As Boolean
        If IsOverWhichCurveAndHandle(Me, MyParentCurve, MyChildCurve, MyHandle, IsChild, True) Then
            If CheckIfAnObject(MyParentCurve) Then Exit Sub
            If MyGraphicObjects(MyParentCurve).ConstructionLine = False Then
                RemoveAnchors(MyGraphicObjects(MyParentCurve))
            End If
            SetGraphicUpdateFlags(MyGraphicObjects(MyParentCurve))
        End If
    End Sub
    ''' <summary>
    ''' Removes "AN" from the single clicked node, whether that node is on the parent or on a child
    ''' graphic.
    ''' </summary>
    Public Sub RemoveAnchor()
        Dim MyParentCurve As Integer
        Dim MyChildCurve As Integer
        Dim MyHandle As Integer

        If IsOverWhichCurveAndHandle(Me, MyParentCurve, MyChildCurve, MyHandle, MultiStepIsChild1, False) Then
            If CheckIfAnObject(MyParentCurve) Then Exit Sub
            If MyGraphicObjects(MyParentCurve).ConstructionLine Then Exit Sub
            If MultiStepIsChild1 Then
                RemoveNodeType(MyGraphicObjects(MyParentCurve).ChildGraphic(MyChildCurve).NodeSnaps(MyHandle), "AN")
                SetGraphicUpdateFlags(MyGraphicObjects(MyParentCurve))
                UpdateUndoBuffer(True, False)
            Else
                RemoveNodeType(MyGraphicObjects(MyParentCurve).NodeSnaps(MyHandle), "AN")
                SetGraphicUpdateFlags(MyGraphicObjects(MyParentCurve))
                UpdateUndoBuffer(True, False)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Removes "EQ" from the clicked node. RemoveNodeType also empties that node's equation lists.
    ''' </summary>
    Public Sub RemoveEquation()
        Dim MyParentCurve As Integer
        Dim MyChildCurve As Integer
        Dim MyHandle As Integer

        If IsOverWhichCurveAndHandle(Me, MyParentCurve, MyChildCurve, MyHandle, MultiStepIsChild1, False) Then
            If CheckIfAnObject(MyParentCurve) Then Exit Sub
            If MyGraphicObjects(MyParentCurve).ConstructionLine Then Exit Sub
            If MultiStepIsChild1 Then
                RemoveNodeType(MyGraphicObjects(MyParentCurve).ChildGraphic(MyChildCurve).NodeSnaps(MyHandle), "EQ")
                SetGraphicUpdateFlags(MyGraphicObjects(MyParentCurve))
                UpdateUndoBuffer(True, False)
            Else
                RemoveNodeType(MyGraphicObjects(MyParentCurve).NodeSnaps(MyHandle), "EQ")
                SetGraphicUpdateFlags(MyGraphicObjects(MyParentCurve))
                UpdateUndoBuffer(True, False)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Recursive: it removes "AN" from every node of this graphic, then descends into each child
    ''' that is not a shape curve, at any depth.
    ''' </summary>
    Public Sub RemoveAnchors(ByRef Graphic As EmbroideryWare.GraphicOject)
        For Each item In Graphic.NodeSnaps
            RemoveNodeType(item, "AN")
        Next
        For Each item In Graphic.ChildGraphic
            If item.IsShapeCurve = False Then
                RemoveAnchors(item)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Goes only one level down: it clears this graphic's nodes and the nodes of direct children
    ''' that are not shape curves, without recursing further.
    ''' </summary>
    Public Sub RemoveAnchorsForFills(ByRef Graphic As EmbroideryWare.GraphicOject)
        For Each item In Graphic.NodeSnaps
            RemoveNodeType(item, "AN")
        Next
        For Each item In Graphic.ChildGraphic
            ' The IsShapeCurve test depends only on the child, so a shape-curve child has all of
            ' its nodes skipped.
            For Each item10 In item.NodeSnaps
                If item.IsShapeCurve = False Then
                    RemoveNodeType(item10, "AN")
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Appends the tag only if it is not already there, so repeated calls are harmless. Example: ""
    ''' plus "AN" gives "AN", and adding "EQ" next gives "ANEQ".
    ''' </summary>
    Public Sub AddNodeType(ByRef MyNode As EmbroideryWare.NodeSnapsClass, ByVal NodeTypeToAdd As String)
        ' InStr returns 0 when the substring is absent, and only then is the tag appended.
        If InStr(MyNode.Type, NodeTypeToAdd) = 0 Then
            MyNode.Type += NodeTypeToAdd
        End If
    End Sub
    Public Sub RemoveNodeType(ByRef MyNode As EmbroideryWare.NodeSnapsClass, ByVal NodeTypeToRemove As String)
        ' Replace removes every occurrence of the tag and leaves the other tags in order. For
        ' example, removing "AN" from "ANEQ" leaves "EQ".
        MyNode.Type = Replace(MyNode.Type, NodeTypeToRemove, "")
        ' Equation tags also carry coordinate lists, which are cleared so that no stale equations
        ' outlive the tag.
        If NodeTypeToRemove = "EQ" Then
            MyNode.EqListX.Clear()
            MyNode.EqListY.Clear()
        End If
    End Sub
    ''' <summary>
    ''' A tangent is stored as "T0" on the previous node, "T1" on the clicked node and "T2" on the
    ''' next node. All three are removed together, so the clicked handle needs a node on each side.
    ''' </summary>
    Public Sub RemoveTangent()
        Dim MyParentCurve As Integer
        Dim MyChildCurve As Integer
        Dim MyHandle As Integer

        If IsOverWhichCurveAndHandle(Me, MyParentCurve, MyChildCurve, MyHandle, MultiStepIsChild1, False) Then
            If CheckIfAnObject(MyParentCurve) Then Exit Sub
            If MyGraphicObjects(MyParentCurve).ConstructionLine Then Exit Sub
            If MultiStepIsChild1 Then
                RemoveNodeType(MyGraphicObjects(MyParentCurve).ChildGraphic(MyChildCurve).NodeSnaps(MyHandle - 1), "T0")
                RemoveNodeType(MyGraphicObjects(MyParentCurve).ChildGraphic(MyChildCurve).NodeSnaps(MyHandle), "T1")
                RemoveNodeType(MyGraphicObjects(MyParentCurve).ChildGraphic(MyChildCurve).NodeSnaps(MyHandle + 1), "T2")
                SetGraphicUpdateFlags(MyGraphicObjects(MyParentCurve))
                UpdateUndoBuffer(True, False)
            Else
                RemoveNodeType(MyGraphicObjects(MyParentCurve).NodeSnaps(MyHandle - 1), "T0")
                RemoveNodeType(MyGraphicObjects(MyParentCurve).NodeSnaps(MyHandle), "T1")
                RemoveNodeType(MyGraphicObjects(MyParentCurve).NodeSnaps(MyHandle + 1), "T2")
                SetGraphicUpdateFlags(MyGraphicObjects(MyParentCurve))
                UpdateUndoBuffer(True, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reshapes 13 consecutive points starting at CurveHandle into a circle made of four cubic
    ''' Bezier segments: 4 anchors plus 8 controls, plus a closing point. Only the Y values of
    ''' points 0 and 6 and the X of point 0 are read. The results are written back into the caller's
    ''' list.
    ''' </summary>
    Public Sub MakeCircleFromThesePoints(ByVal PathPoints As List(Of PointF), ByVal CurveHandle As Integer)
        Dim newpath(12) As PointF
        Dim D, c As Single
        'copy the 13 points that make up the circle
        For Z = 0 To 12
            ' Requires CurveHandle + 12 to be a valid index.
            newpath(Z) = New PointF(PathPoints(CurveHandle + Z).X, PathPoints(CurveHandle + Z).Y)
        Next

        ' Standard factor for approximating a quarter circle with one cubic Bezier: a control
        ' point sits at radius times c from its anchor.
        c = 0.5522848 'bezier circle constant
        ' Point 6 is the bottom anchor, and the radius is D / 2. Example: top (0,0) and bottom Y
        ' 10 give D = 10, r = 5 and r*c ≈ 2.761.
        D = newpath(6).Y - newpath(0).Y 'diameter of circle
        'start at the top center

        newpath(0).X = newpath(0).X
        newpath(0).Y = newpath(0).Y
        'go clockwise
        newpath(1).X = newpath(0).X + D / 2 * c
        newpath(1).Y = newpath(0).Y

        ' Right anchor at (r, r) relative to the top, here (5,5). Its controls sit at Y 5 ∓ 2.761,
        ' that is 2.239 and 7.761.
        newpath(3).X = newpath(0).X + D / 2
        newpath(3).Y = newpath(0).Y + D / 2
        newpath(2).X = newpath(3).X
        newpath(2).Y = newpath(3).Y - D / 2 * c
        newpath(4).X = newpath(3).X
        newpath(4).Y = newpath(3).Y + D / 2 * c

        ' The bottom anchor keeps its own Y but is snapped to the top's X, so the circle comes out
        ' vertical. Its controls go to X ±2.761.
        newpath(6).X = newpath(0).X
        newpath(6).Y = newpath(6).Y
        newpath(5).X = newpath(6).X + D / 2 * c
        newpath(5).Y = newpath(6).Y
        newpath(7).X = newpath(6).X - D / 2 * c
        newpath(7).Y = newpath(6).Y
        ' Left anchor at (-5,5), with controls above and below it. Together with the right side
        ' this gives the order top, right, bottom, left.
        newpath(9).X = newpath(0).X - D / 2
        newpath(9).Y = newpath(0).Y + D / 2
        newpath(8).X = newpath(9).X
        newpath(8).Y = newpath(9).Y + D / 2 * c
        newpath(10).X = newpath(9).X
        newpath(10).Y = newpath(9).Y - D / 2 * c

        ' Point 12 repeats the top anchor to close the last segment, and point 11 is its incoming
        ' control at X -2.761.
        newpath(12).X = newpath(0).X
        newpath(12).Y = newpath(0).Y
        newpath(11).X = newpath(0).X - D / 2 * c
        newpath(11).Y = newpath(0).Y

        'put the new points into our old points so we can draw them
        For Z = 0 To 12
            PathPoints(CurveHandle + Z) = New PointF(newpath(Z).X, newpath(Z).Y)
        Next
    End Sub
    ''' <summary>
    ''' Three-click mirror. Click one picks the point to move, click two the centre point, and click
    ''' three the point whose mirror image is used. MultiStepIndex records which click comes next.
    ''' </summary>
    Public Sub MirrorPoints()
        Select Case MultiStepIndex
            Case 0
                Dim MyParentCurve As Integer
                Dim MyChildCurve As Integer
                Dim MyHandle As Integer
                Dim IsChild As Boolean
                ' Only the first click is checked for objects and construction lines. The later
                ' clicks accept any hit.
                If IsOverWhichCurveAndHandle(Me, MyParentCurve, MyChildCurve, MyHandle, IsChild, True) Then
                    If CheckIfAnObject(MyParentCurve) Then Exit Sub
                    If MyGraphicObjects(MyParentCurve).ConstructionLine Then Exit Sub
                    If CurrentMode = "MirrorPointInX" Then UpdateInstructionStatusBar(My.Resources.MirrorPointInXStep2)
                    If CurrentMode = "MirrorPointInY" Then UpdateInstructionStatusBar(My.Resources.MirrorPointInYStep2)
                    ' The picks are held in fields because each click arrives in a separate call.
                    MultiStepHandle1 = MyHandle
                    MultiStepParentCurve1 = MyParentCurve
                    MultiStepChildCurve1 = MyChildCurve
                    MultiStepIsChild1 = IsChild
                    MultiStepIndex = 1

                End If
            Case 1
                Dim MyParentCurve As Integer
                Dim MyChildCurve As Integer
                Dim MyHandle As Integer
                Dim IsChild As Boolean
                If IsOverWhichCurveAndHandle(Me, MyParentCurve, MyChildCurve, MyHandle, IsChild, False) Then
                    ' The status bar text always announces the next step. After the third click it
                    ' returns to Step1 for a new cycle.
                    If CurrentMode = "MirrorPointInX" Then UpdateInstructionStatusBar(My.Resources.MirrorPointInXStep3)
                    If CurrentMode = "MirrorPointInY" Then UpdateInstructionStatusBar(My.Resources.MirrorPointInYStep3)
                    MultiStepHandle2 = MyHandle
                    MultiStepParentCurve2 = MyParentCurve
                    MultiStepChildCurve2 = MyChildCurve
                    MultiStepIsChild2 = IsChild
                    MultiStepIndex = 2
                End If
            Case 2
                Dim MyParentCurve As Integer
                Dim MyChildCurve As Integer
                Dim MyHandle As Integer
                Dim IsChild As Boolean
                If IsOverWhichCurveAndHandle(Me, MyParentCurve, MyChildCurve, MyHandle, IsChild, False) Then
                    If CurrentMode = "MirrorPointInX" Then UpdateInstructionStatusBar(My.Resources.MirrorPointInXStep1)
                    If CurrentMode = "MirrorPointInY" Then UpdateInstructionStatusBar(My.Resources.MirrorPointInYStep1)
                    MultiStepHandle3 = MyHandle
                    MultiStepParentCurve3 = MyParentCurve
                    MultiStepChildCurve3 = MyChildCurve
                    MultiStepIsChild3 = IsChild
                    MultiStepIndex = 0

                    Dim CenterPathX, CenterpathY, SelectedX, SelectedY As Single
                    If MultiStepIsChild2 Then
                        CenterPathX = MyGraphicObjects(MultiStepParentCurve2).ChildGraphic(MultiStepChildCurve2).PathPoints(MultiStepHandle2).X
                        CenterpathY = MyGraphicObjects(MultiStepParentCurve2).ChildGraphic(MultiStepChildCurve2).PathPoints(MultiStepHandle2).Y
                    Else
                        CenterPathX = MyGraphicObjects(MultiStepParentCurve2).PathPoints(MultiStepHandle2).X
                        CenterpathY = MyGraphicObjects(MultiStepParentCurve2).PathPoints(MultiStepHandle2).Y
                    End If
                    If MultiStepIsChild3 Then
                        SelectedX = MyGraphicObjects(MultiStepParentCurve3).ChildGraphic(MultiStepChildCurve3).PathPoints(MultiStepHandle3).X
                        SelectedY = MyGraphicObjects(MultiStepParentCurve3).ChildGraphic(MultiStepChildCurve3).PathPoints(MultiStepHandle3).Y
                    Else
                        SelectedX = MyGraphicObjects(MultiStepParentCurve3).PathPoints(MultiStepHandle3).X
                        SelectedY = MyGraphicObjects(MultiStepParentCurve3).PathPoints(MultiStepHandle3).Y
                    End If
                    Dim NewX, NewY As Single
                    ' Reflection about the centre's coordinate. Example: selected X 10 and centre
                    ' X 4 give 10 - 2*(10-4) = -2.
                    Select Case CurrentMode
                        Case "MirrorPointInX"
                            NewX = SelectedX - 2 * (SelectedX - CenterPathX)
                            NewY = SelectedY
                        Case "MirrorPointInY"
                            NewX = SelectedX
                            NewY = SelectedY - 2 * (SelectedY - CenterpathY)
                    End Select

                    ' The mirrored position replaces the point from the first click, not the third
                    ' one; the selected point itself is left unchanged.
                    If MultiStepIsChild1 Then
                        MyGraphicObjects(MultiStepParentCurve1).ChildGraphic(MultiStepChildCurve1).PathPoints(MultiStepHandle1) = New PointF(NewX, NewY)
                    Else
                        MyGraphicObjects(MultiStepParentCurve1).PathPoints(MultiStepHandle1) = New PointF(NewX, NewY)
                    End If
                    SetGraphicUpdateFlags(MyGraphicObjects(MultiStepParentCurve1))
                    UpdateUndoBuffer(True, False)
                    MultiStepIndex = 0

                End If
        End Select
    End Sub

    ''' <summary>
    ''' Hit-tests and passes the parent index to the overload that keeps the two-click state. A miss
    ''' leaves that state unchanged.
    ''' </summary>
    Public Sub ClipGraphicJustInside()
        Dim MyParentCurve As Integer
        Dim MyChildCurve As Integer
        Dim MyHandle As Integer
        Dim IsChild As Boolean
        If IsOverWhichCurveAndHandle(Me, MyParentCurve, MyChildCurve, MyHandle, IsChild, False) Then
            ClipGraphicJustInside(MyParentCurve)
        End If
    End Sub
    ''' <summary>
    ''' The first call stores the graphic to be clipped. The second call stores the clipping
    ''' graphic, performs the clip and resets MultiStepIndex to 0.
    ''' </summary>
    Public Sub ClipGraphicJustInside(ByVal ParentCurve As Integer)
        Select Case MultiStepIndex
            Case 0
                MultiStepParentCurve1 = ParentCurve
                MultiStepIndex = 1
                UpdateInstructionStatusBar(My.Resources.ClipGraphicStep2)
            Case 1
                UpdateInstructionStatusBar(My.Resources.ClipGraphicStep1)
                MultiStepParentCurve2 = ParentCurve
                MultiStepIndex = 2
                ' The second-picked graphic is passed first and the first-picked graphic second.
                JustReturnPointsInsideGraphic(MyGraphicObjects(MultiStepParentCurve2), MyGraphicObjects(MultiStepParentCurve1))
                SetGraphicUpdateFlags(MyGraphicObjects(MultiStepParentCurve1))
                SetGraphicUpdateFlags(MyGraphicObjects(MultiStepParentCurve2))
                ' Unlike the node commands, this passes True as the second undo argument, and both
                ' graphics get update flags.
                UpdateUndoBuffer(True, True)
                MultiStepIndex = 0
        End Select
    End Sub
    ''' <summary>
    ''' Same hit-test wrapper as ClipGraphicJustInside, handing the parent index to the overload
    ''' that takes it.
    ''' </summary>
    Public Sub ClipGraphicJustOutside()
        Dim MyParentCurve As Integer
        Dim MyChildCurve As Integer
        Dim MyHandle As Integer
        Dim IsChild As Boolean
        If IsOverWhichCurveAndHandle(Me, MyParentCurve, MyChildCurve, MyHandle, IsChild, False) Then
            ClipGraphicJustOutside(MyParentCurve)
        End If
    End Sub
End Class
