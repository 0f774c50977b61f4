' Deletes a path node from a canvas graphic, or from one of its child graphics, picked under the
' cursor. RemoveLine() hit-tests, refuses child curves that are satin edges, and passes through
' the four-argument overload, which turns undo recording on, to the five-argument overload. That
' overload picks the graphic and the list that owns it, then calls RemovePointInParentOrChild. The
' removal keeps PathPoints, PointTypes and NodeSnaps in step, mirrors it into both child edges of
' manual satin or line-column graphics, and drops the graphic from its list once fewer than two
' path points remain.
Imports EmbroideryWare

Partial Public Class CanvasControl
    Inherits UserControl


    ''' <summary>
    ''' Entry point for deleting whatever node sits under the cursor; it does nothing when the hit
    ''' test reports no curve or handle.
    ''' </summary>
    Public Sub RemoveLine()

        Dim ParentCurve As Integer
        Dim ChildCurve As Integer
        Dim HandleIndex As Integer
        Dim IsChildCurve As Boolean
        ' The four locals are handed to the hit test, and the lines below read them as the parent
        ' index, child index, handle index and whether the hit was on a child curve.
        If IsOverWhichCurveAndHandle(Me, ParentCurve, ChildCurve, HandleIndex, IsChildCurve, False) = True Then
            If IsChildCurve = True Then
                ' A child curve that is a satin edge is left untouched, so no node can be removed
                ' from one edge of a satin pair.
                If CheckIfSatinEdges(MyGraphicObjects(ParentCurve).ChildGraphic(ChildCurve)) = True Then
                    Exit Sub
                End If
            End If
            ' Goes through the four-argument overload, so a cursor deletion is always recorded in
            ' the undo buffer.
            RemoveLine(ParentCurve, ChildCurve, HandleIndex, IsChildCurve)
        End If
    End Sub

    Public Sub RemoveLine(ParentCurve As Integer, ChildCurve As Integer, HandleIndex As Integer, IsChildCurve As Boolean)
        RemoveLine(ParentCurve, ChildCurve, HandleIndex, IsChildCurve, True)

    End Sub
    ''' <summary>
    ''' Callers that delete several nodes in a row can pass UpdateUndoBufferNow False and record
    ''' undo once afterwards.
    ''' </summary>
    Public Sub RemoveLine(ParentCurve As Integer, ChildCurve As Integer, HandleIndex As Integer, IsChildCurve As Boolean, UpdateUndoBufferNow As Boolean)
        ' Captured before the removal, so the parent's update flags can still be set when a child
        ' graphic is the one that loses its node or is deleted.
        Dim ParentGraphic As GraphicOject = MyGraphicObjects(ParentCurve)
        If IsChildCurve Then
            ' The extra parentheses make Visual Basic pass the list element as a temporary, so the
            ' ByRef Graphic parameter cannot replace the entry in ChildGraphic. The child list
            ' itself is passed so that an emptied child can be removed from it.
            RemovePointInParentOrChild((MyGraphicObjects(ParentCurve).ChildGraphic(ChildCurve)), ChildCurve, HandleIndex, UpdateUndoBufferNow, MyGraphicObjects(ParentCurve).ChildGraphic)
        Else
            RemovePointInParentOrChild((MyGraphicObjects(ParentCurve)), ParentCurve, HandleIndex, UpdateUndoBufferNow, MyGraphicObjects)
        End If
        SetGraphicUpdateFlags(ParentGraphic)
        If UpdateUndoBufferNow Then
            UpdateUndoBuffer(True, True)
        End If
    End Sub
    ''' <summary>
    ''' PathPoints, PointTypes and NodeSnaps are parallel lists indexed alike, so every removal is
    ''' applied to all three at the same index.
    ''' </summary>
    Public Sub RemovePointInParentOrChild(ByRef Graphic As GraphicOject, GraphObjectIndex As Integer, HandleIndex As Integer, UpdateUndoBufferNow As Boolean, ByRef MyLocalGraphicObjects As List(Of GraphicOject))
        ' Graphics for which CheckIfAnObject is true are left unchanged.
        If CheckIfAnObject(Graphic) Then Exit Sub
        If Graphic.HandlePath.Count > 2 Then
            If HandleIndex = 0 Then
                'this is the start point
                If Graphic.PointTypes(HandleIndex) = "EndPoint" And Graphic.PointTypes(HandleIndex + 1) = "ControlPoint" And Graphic.PointTypes(HandleIndex + 2) = "ControlPoint" Then
                    ' At the start, the endpoint is followed by its two control points. Removing
                    ' index 0 three times shifts each one down in turn, so E0 C1 C2 E3 becomes E3,
                    ' which is now the first node.
                    Graphic.PathPoints.RemoveAt(HandleIndex)
                    Graphic.PointTypes.RemoveAt(HandleIndex)
                    Graphic.NodeSnaps.RemoveAt(HandleIndex)
                    Graphic.PathPoints.RemoveAt(HandleIndex)
                    Graphic.PointTypes.RemoveAt(HandleIndex)
                    Graphic.NodeSnaps.RemoveAt(HandleIndex)
                    Graphic.PathPoints.RemoveAt(HandleIndex)
                    Graphic.PointTypes.RemoveAt(HandleIndex)
                    Graphic.NodeSnaps.RemoveAt(HandleIndex)
                    ' Manual satin or line-column graphics hold two child edges whose node indices
                    ' match the parent's, so the same three removals are applied to
                    ' ChildGraphic(0) and ChildGraphic(1).
                    If IsSatinOrLineColumns(Graphic) And Graphic.SatinManual = True Then
                        For i = 0 To 1
                            Graphic.ChildGraphic(i).PathPoints.RemoveAt(HandleIndex)
                            Graphic.ChildGraphic(i).PointTypes.RemoveAt(HandleIndex)
                            Graphic.ChildGraphic(i).NodeSnaps.RemoveAt(HandleIndex)
                            Graphic.ChildGraphic(i).PathPoints.RemoveAt(HandleIndex)
                            Graphic.ChildGraphic(i).PointTypes.RemoveAt(HandleIndex)
                            Graphic.ChildGraphic(i).NodeSnaps.RemoveAt(HandleIndex)
                            Graphic.ChildGraphic(i).PathPoints.RemoveAt(HandleIndex)
                            Graphic.ChildGraphic(i).PointTypes.RemoveAt(HandleIndex)
                            Graphic.ChildGraphic(i).NodeSnaps.RemoveAt(HandleIndex)
                        Next
                    End If
                    ' This prompt stays unless the check below deletes the whole graphic and
                    ' replaces it.
                    UpdateInstructionStatusBar("Select an endpoint to delete")
                    ' With fewer than two path points, no segment is left, so the graphic is
                    ' removed from the list that owns it at GraphObjectIndex.
                    If Graphic.PathPoints.Count < 2 Then
                        MyLocalGraphicObjects.RemoveAt(GraphObjectIndex)
                        UpdateInstructionStatusBar("No more points left, Graphic deleted")
                    End If

                    Call SetGraphicUpdateFlags(Graphic)
                    If UpdateUndoBufferNow Then
                        Call UpdateUndoBuffer(True, False)
                    End If
                ElseIf Graphic.PointTypes(HandleIndex) = "EndPoint" Then
                    ' A start endpoint without a following control-point pair has no curve handles
                    ' of its own to remove.
                    Graphic.PathPoints.RemoveAt(HandleIndex)
                    Graphic.PointTypes.RemoveAt(HandleIndex)
                    Graphic.NodeSnaps.RemoveAt(HandleIndex)

                    If IsSatinOrLineColumns(Graphic) And Graphic.SatinManual = True Then
                        For i = 0 To 1
                            Graphic.ChildGraphic(i).PathPoints.RemoveAt(HandleIndex)
                            Graphic.ChildGraphic(i).PointTypes.RemoveAt(HandleIndex)
                            Graphic.ChildGraphic(i).NodeSnaps.RemoveAt(HandleIndex)
                        Next
                    End If
                    UpdateInstructionStatusBar("Select an endpoint to delete")
                    If Graphic.PathPoints.Count < 2 Then
                        MyLocalGraphicObjects.RemoveAt(GraphObjectIndex)
                        UpdateInstructionStatusBar("No more points left, Graphic deleted")
                    End If
                    Call SetGraphicUpdateFlags(Graphic)
                    If UpdateUndoBufferNow Then
                        Call UpdateUndoBuffer(True, False)
                    End If
                Else
                    ' Only endpoints are deletable, so a control-point handle leaves the graphic
                    ' unchanged, with no flag or undo update.
                    UpdateInstructionStatusBar("Control points cannot be deleted directly choose an endpoint.")
                    Exit Sub
                End If
            Else
                'this is a node between start and end
                If Graphic.PointTypes(HandleIndex) = "EndPoint" And Graphic.PointTypes(HandleIndex - 1) = "ControlPoint" And Graphic.PointTypes(HandleIndex - 1) = "ControlPoint" Then
                    ' For an inner node, the endpoint and the two control points before it are
                    ' removed, highest index first, so the lower indices stay valid. With E0 C1 C2
                    ' E3 C4 C5 E6 and HandleIndex 3, removing 3, 2 and 1 leaves E0 C4 C5 E6.
                    Graphic.PathPoints.RemoveAt(HandleIndex)
                    Graphic.PointTypes.RemoveAt(HandleIndex)
                    Graphic.NodeSnaps.RemoveAt(HandleIndex)
                    Graphic.PathPoints.RemoveAt(HandleIndex - 1)
                    Graphic.PointTypes.RemoveAt(HandleIndex - 1)
                    Graphic.NodeSnaps.RemoveAt(HandleIndex - 1)
                    Graphic.PathPoints.RemoveAt(HandleIndex - 2)
                    Graphic.PointTypes.RemoveAt(HandleIndex - 2)
                    Graphic.NodeSnaps.RemoveAt(HandleIndex - 2)
                    ' The child edges get the same three removals in the same descending order,
                    ' keeping their indices aligned with the parent's.
                    If IsSatinOrLineColumns(Graphic) And Graphic.SatinManual = True Then
                        For i = 0 To 1
                            Graphic.ChildGraphic(i).PathPoints.RemoveAt(HandleIndex)
                            Graphic.ChildGraphic(i).PointTypes.RemoveAt(HandleIndex)
                            Graphic.ChildGraphic(i).NodeSnaps.RemoveAt(HandleIndex)
                            Graphic.ChildGraphic(i).PathPoints.RemoveAt(HandleIndex - 1)
                            Graphic.ChildGraphic(i).PointTypes.RemoveAt(HandleIndex - 1)
                            Graphic.ChildGraphic(i).NodeSnaps.RemoveAt(HandleIndex - 1)
                            Graphic.ChildGraphic(i).PathPoints.RemoveAt(HandleIndex - 2)
                            Graphic.ChildGraphic(i).PointTypes.RemoveAt(HandleIndex - 2)
                            Graphic.ChildGraphic(i).NodeSnaps.RemoveAt(HandleIndex - 2)
                        Next
                    End If
                    UpdateInstructionStatusBar("Select an endpoint to delete")
                    ' Dropping a Bezier segment can leave a single endpoint, at which point the
                    ' graphic is discarded.
                    If Graphic.PathPoints.Count < 2 Then
                        MyLocalGraphicObjects.RemoveAt(GraphObjectIndex)
                        UpdateInstructionStatusBar("No more points left, Graphic deleted")
                    End If
                    Call SetGraphicUpdateFlags(Graphic)
                    If UpdateUndoBufferNow Then
                        Call UpdateUndoBuffer(True, False)
                    End If
                ElseIf Graphic.PointTypes(HandleIndex) = "EndPoint" Then
                    ' An inner endpoint with no control points before it belongs to straight
                    ' segments, so only the node itself is removed.
                    Graphic.PathPoints.RemoveAt(HandleIndex)
                    Graphic.PointTypes.RemoveAt(HandleIndex)
                    Graphic.NodeSnaps.RemoveAt(HandleIndex)
                    If IsSatinOrLineColumns(Graphic) And Graphic.SatinManual = True Then
                        For i = 0 To 1
                            Graphic.ChildGraphic(i).PathPoints.RemoveAt(HandleIndex)
                            Graphic.ChildGraphic(i).PointTypes.RemoveAt(HandleIndex)
                            Graphic.ChildGraphic(i).NodeSnaps.RemoveAt(HandleIndex)
                        Next
                    End If
                    UpdateInstructionStatusBar("Select an endpoint to delete")
                    If Graphic.PathPoints.Count < 2 Then
                        MyLocalGraphicObjects.RemoveAt(GraphObjectIndex)
                        UpdateInstructionStatusBar("No more points left, Graphic deleted")
                    End If
                    Call SetGraphicUpdateFlags(Graphic)
                    If UpdateUndoBufferNow Then
                        Call UpdateUndoBuffer(True, False)
                    End If
                Else
                    ' The control-point guard repeats here for inner handles; it exits before any
                    ' flag or undo update.
                    UpdateInstructionStatusBar("Control points cannot be deleted directly choose an endpoint.")
                    Exit Sub
                End If
            End If
        Else
            'if there is only 1 node left after the deletion then just delete the line
            If Graphic.PointTypes(HandleIndex) = "EndPoint" Then
                ' With HandlePath holding two or fewer entries, only a lone endpoint is removed
                ' here, with no control-point pairing.
                Graphic.PathPoints.RemoveAt(HandleIndex)
                Graphic.PointTypes.RemoveAt(HandleIndex)
                Graphic.NodeSnaps.RemoveAt(HandleIndex)
                If IsSatinOrLineColumns(Graphic) And Graphic.SatinManual = True Then
                    For i = 0 To 1
                        Graphic.ChildGraphic(i).PathPoints.RemoveAt(HandleIndex)
                        Graphic.ChildGraphic(i).PointTypes.RemoveAt(HandleIndex)
                        Graphic.ChildGraphic(i).NodeSnaps.RemoveAt(HandleIndex)
                    Next
                End If
                UpdateInstructionStatusBar("Select an endpoint to delete")
                ' Removing one of two points leaves a single point, so the graphic is deleted from
                ' its owning list.
                If Graphic.PathPoints.Count < 2 Then
                    MyLocalGraphicObjects.RemoveAt(GraphObjectIndex)
                    UpdateInstructionStatusBar("No more points left, Graphic deleted")
                End If
                ' Flags are set on Graphic even when it has just been removed from the list.
                Call SetGraphicUpdateFlags(Graphic)
                If UpdateUndoBufferNow Then
                    ' This branch records undo with a second argument of True, unlike the False
                    ' used in the branches above.
                    Call UpdateUndoBuffer(True, True)
                End If
            Else
                ' There is no Exit Sub here, because no later statement in this method runs after
                ' this message anyway.
                UpdateInstructionStatusBar("Control points cannot be deleted directly choose an endpoint.")
            End If

        End If

    End Sub

End Class
