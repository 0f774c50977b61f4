' Carries out canvas edits that take more than one click, keeping progress between clicks in
' MultiStepIndex and the MultiStep* fields. The first click records a graphic or handle and sets
' MultiStepIndex to 1. A later click finishes the job and resets the index to 0. Clip and delete
' operations pair two whole graphics. Align operations move one recorded handle onto another
' handle's coordinates or onto the snapped grid point. Multi-point selection fills
' MultiPointIndexes with (parent, child, handle, child-flag) entries, either one handle per click
' or by a two-corner rectangle; MoveSelectedPoints and MoveSelectedChild then shift those entries
' by the mouse delta.
Option Explicit On
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.VisualStyles.VisualStyleElement

Partial Public Class CanvasControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' A two-click operation: the first call remembers the picked graphic and prompts for the
    ''' second, and the second call does the work and returns MultiStepIndex to 0. Any
    ''' MultiStepIndex value other than 0 or 1 matches no Case, so the call then does nothing.
    ''' </summary>
    Public Sub ClipGraphicJustOutside(ByVal ParentCurve As Integer)
        Select Case MultiStepIndex
            Case 0
                MultiStepParentCurve1 = ParentCurve
                MultiStepIndex = 1
                Misc.UpdateInstructionStatusBar(My.Resources.ClipGraphicStep2)
            Case 1
                ' The prompt is set back to the first step before the work runs, so the status bar
                ' is ready for the next pair of picks.
                Misc.UpdateInstructionStatusBar(My.Resources.ClipGraphicStep1)
                MultiStepParentCurve2 = ParentCurve
                'now clip the points
                MultiStepIndex = 2

                ' The argument order is reversed from the pick order: picking graphic 3 and then
                ' graphic 7 calls JustReturnPointsOutsideGraphic(MyGraphicObjects(7),
                ' MyGraphicObjects(3)).
                JustReturnPointsOutsideGraphic(MyGraphicObjects(MultiStepParentCurve2), MyGraphicObjects(MultiStepParentCurve1))
                ' Both picked graphics are flagged, and then the undo buffer is updated once for
                ' the whole operation.
                SetGraphicUpdateFlags(MyGraphicObjects(MultiStepParentCurve1))
                SetGraphicUpdateFlags(MyGraphicObjects(MultiStepParentCurve2))
                UpdateUndoBuffer(True, True)
                ' Returning to 0 makes the next click start a new pair instead of reusing
                ' MultiStepParentCurve1.
                MultiStepIndex = 0
        End Select
    End Sub

    ''' <summary>
    ''' Finds the curve under the mouse and forwards only its parent index. If
    ''' IsOverWhichCurveAndHandle finds nothing, no step is taken and MultiStepIndex keeps its
    ''' value.
    ''' </summary>
    Public Sub DeletePointsInside()
        Dim ParentCurve As Integer
        Dim ChildCurve As Integer
        Dim CurveHandle As Integer
        Dim OnChildCurve As Boolean

        If IsOverWhichCurveAndHandle(Me, ParentCurve, ChildCurve, CurveHandle, OnChildCurve, False) Then
            DeletePointsInside(ParentCurve)
        End If
    End Sub

    ''' <summary>
    ''' Follows the same two-click sequence as ClipGraphicJustOutside. The only difference in the
    ''' work is that DeletePointsUsingGraphic is called with True.
    ''' </summary>
    Public Sub DeletePointsInside(ByVal ParentCurve As Integer)

        Select Case MultiStepIndex
            Case 0
                MultiStepParentCurve1 = ParentCurve
                MultiStepIndex = 1
                Misc.UpdateInstructionStatusBar(My.Resources.DeletePointsInsideStep2)
            Case 1
                Misc.UpdateInstructionStatusBar(My.Resources.DeletePointsInsideStep1)
                MultiStepParentCurve2 = ParentCurve
                'now clip the points
                MultiStepIndex = 2

                ' True is the only thing that separates this from DeletePointsOutside, which
                ' passes False. As in clipping, the second-picked graphic is the first argument.
                DeletePointsUsingGraphic(MyGraphicObjects(MultiStepParentCurve2), MyGraphicObjects(MultiStepParentCurve1), True)
                SetGraphicUpdateFlags(MyGraphicObjects(MultiStepParentCurve1))
                SetGraphicUpdateFlags(MyGraphicObjects(MultiStepParentCurve2))
                UpdateUndoBuffer(True, True)

                MultiStepIndex = 0
        End Select
    End Sub

    ''' <summary>
    ''' Finds the curve under the mouse, as the parameterless DeletePointsInside does, and forwards
    ''' its parent index to the two-click outside variant.
    ''' </summary>
    Public Sub DeletePointsOutside()
        Dim ParentCurve As Integer
        Dim ChildCurve As Integer
        Dim CurveHandle As Integer
        Dim OnChildCurve As Boolean

        If IsOverWhichCurveAndHandle(Me, ParentCurve, ChildCurve, CurveHandle, OnChildCurve, False) Then
            DeletePointsOutside(ParentCurve)
        End If
    End Sub

    Public Sub DeletePointsOutside(ByVal ParentCurve As Integer)

        Select Case MultiStepIndex
            Case 0
                MultiStepParentCurve1 = ParentCurve
                MultiStepIndex = 1
                Misc.UpdateInstructionStatusBar(My.Resources.DeletePointsOutsideStep2)
            Case 1
                Misc.UpdateInstructionStatusBar(My.Resources.DeletePointsOutsideStep1)
                MultiStepParentCurve2 = ParentCurve
                'now clip the points
                MultiStepIndex = 2

                ' False here is the only difference from the inside variant. The graphics are
                ' passed in the same reversed pick order.
                DeletePointsUsingGraphic(MyGraphicObjects(MultiStepParentCurve2), MyGraphicObjects(MultiStepParentCurve1), False)
                SetGraphicUpdateFlags(MyGraphicObjects(MultiStepParentCurve1))
                SetGraphicUpdateFlags(MyGraphicObjects(MultiStepParentCurve2))
                UpdateUndoBuffer(True, True)

                MultiStepIndex = 0
        End Select
    End Sub

    ''' <summary>
    ''' Moves one handle, chosen on the first click, in one of two ways. The grid modes finish on
    ''' the next click using the snapped mouse position, so that click need not be over a handle.
    ''' The point-to-point modes need the second click over a handle, whose coordinates are copied.
    ''' Case 0 below records the first handle for every mode.
    ''' </summary>
    Public Sub AlignPoints()
        Dim ParentCurve As Integer
        Dim ChildCurve As Integer
        Dim CurveHandle As Integer
        Dim OnChildCurve As Boolean

        Dim NewXPos As Single
        Dim NewYPos As Single

        ' The grid modes are tested before any handle lookup, so their second click can land
        ' anywhere. Both snapped coordinates replace the stored handle's position.
        If CurrentMode = "AlignPointToGridXY" And MultiStepIndex = 1 Then
            If CurrentMode = "AlignPointToGridXY" Then
                Misc.UpdateInstructionStatusBar(My.Resources.AlignPointToGridStep1)
            End If

            NewXPos = CurrentSnapToGridTransformedMousePoint.X
            NewYPos = CurrentSnapToGridTransformedMousePoint.Y

            If MultiStepIsChild1 Then
                MyGraphicObjects(MultiStepParentCurve1).ChildGraphic(MultiStepChildCurve1).PathPoints(MultiStepHandle1) = New PointF(NewXPos, NewYPos)
            Else
                MyGraphicObjects(MultiStepParentCurve1).PathPoints(MultiStepHandle1) = New PointF(NewXPos, NewYPos)
            End If
            SetGraphicUpdateFlags(MyGraphicObjects(MultiStepParentCurve1))
            UpdateUndoBuffer(True, False)

            MultiStepIndex = 0
            Exit Sub
        End If

        If CurrentMode = "AlignPointToGridX" And MultiStepIndex = 1 Then
            If CurrentMode = "AlignPointToGridX" Then
                Misc.UpdateInstructionStatusBar(My.Resources.AlignPointToGridStep1)
            End If

            ' Only X is taken from the grid and the handle keeps its own Y. For example, a handle
            ' at (10,25) with the snapped mouse at (40,37) ends at (40,25).
            NewXPos = CurrentSnapToGridTransformedMousePoint.X

            If MultiStepIsChild1 Then
                NewYPos = MyGraphicObjects(MultiStepParentCurve1).ChildGraphic(MultiStepChildCurve1).PathPoints(MultiStepHandle1).Y
                MyGraphicObjects(MultiStepParentCurve1).ChildGraphic(MultiStepChildCurve1).PathPoints(MultiStepHandle1) = New PointF(NewXPos, NewYPos)
            Else
                NewYPos = MyGraphicObjects(MultiStepParentCurve1).PathPoints(MultiStepHandle1).Y
                MyGraphicObjects(MultiStepParentCurve1).PathPoints(MultiStepHandle1) = New PointF(NewXPos, NewYPos)
            End If
            SetGraphicUpdateFlags(MyGraphicObjects(MultiStepParentCurve1))
            UpdateUndoBuffer(True, False)

            MultiStepIndex = 0
            Exit Sub
        End If

        If CurrentMode = "AlignPointToGridY" And MultiStepIndex = 1 Then
            If CurrentMode = "AlignPointToGridY" Then
                Misc.UpdateInstructionStatusBar(My.Resources.AlignPointToGridStep1)
            End If

            ' Only Y is taken from the grid. The same handle at (10,25) with the snapped mouse at
            ' (40,37) ends at (10,37).
            NewYPos = CurrentSnapToGridTransformedMousePoint.Y
            If MultiStepIsChild1 Then
                NewXPos = MyGraphicObjects(MultiStepParentCurve1).ChildGraphic(MultiStepChildCurve1).PathPoints(MultiStepHandle1).X
                MyGraphicObjects(MultiStepParentCurve1).ChildGraphic(MultiStepChildCurve1).PathPoints(MultiStepHandle1) = New PointF(NewXPos, NewYPos)
            Else
                NewXPos = MyGraphicObjects(MultiStepParentCurve1).PathPoints(MultiStepHandle1).X
                MyGraphicObjects(MultiStepParentCurve1).PathPoints(MultiStepHandle1) = New PointF(NewXPos, NewYPos)
            End If
            SetGraphicUpdateFlags(MyGraphicObjects(MultiStepParentCurve1))
            UpdateUndoBuffer(True, False)

            MultiStepIndex = 0
            Exit Sub
        End If

        ' When CheckIfAnObject returns True here, the click is ignored before any handle is looked
        ' up.
        If CheckIfAnObject(ParentCurve) Then
            Exit Sub
        End If

        Select Case MultiStepIndex
            Case 0
                ' A click on a construction line is rejected, so MultiStepIndex stays 0 and the
                ' next click tries again.
                If IsOverWhichCurveAndHandle(Me, ParentCurve, ChildCurve, CurveHandle, OnChildCurve, True) Then
                    If MyGraphicObjects(ParentCurve).ConstructionLine = True Then Exit Sub 'cannot snap to construction lines
                    If CurrentMode = "AlignPointInX" Then
                        Misc.UpdateInstructionStatusBar(My.Resources.AlignPointInXStep2)
                    End If
                    If CurrentMode = "AlignPointInY" Then
                        Misc.UpdateInstructionStatusBar(My.Resources.AlignPointInYStep2)
                    End If
                    If CurrentMode = "AlignPointInXY" Then
                        Misc.UpdateInstructionStatusBar(My.Resources.AlignPointInXYStep2)
                    End If
                    If CurrentMode = "AlignPointHorizontally" Then
                        Misc.UpdateInstructionStatusBar(My.Resources.AlignPointHorizontallyStep2)
                    End If
                    If CurrentMode = "AlignPointVertically" Then
                        Misc.UpdateInstructionStatusBar(My.Resources.AlignPointVerticallyStep2)
                    End If

                    If CurrentMode = "AlignPointToGridXY" Then
                        Misc.UpdateInstructionStatusBar(My.Resources.AlignPointToGridStep2)
                    End If
                    If CurrentMode = "AlignPointToGridX" Then
                        Misc.UpdateInstructionStatusBar(My.Resources.AlignPointToGridStep2)
                    End If
                    If CurrentMode = "AlignPointToGridY" Then
                        Misc.UpdateInstructionStatusBar(My.Resources.AlignPointToGridStep2)
                    End If

                    ' These four fields identify the handle that will be moved. MultiStepIsChild1
                    ' decides whether MultiStepHandle1 indexes the child graphic's points or the
                    ' parent's points.
                    MultiStepHandle1 = CurveHandle
                    MultiStepParentCurve1 = ParentCurve
                    MultiStepChildCurve1 = ChildCurve
                    MultiStepIsChild1 = OnChildCurve
                    MultiStepIndex = 1
                End If
            Case 1
                ' The second pick supplies only the target coordinates. If the click is not over a
                ' handle, the state stays at 1 and the first handle remains remembered.
                If IsOverWhichCurveAndHandle(Me, ParentCurve, ChildCurve, CurveHandle, OnChildCurve, False) Then
                    If CurrentMode = "AlignPointInX" Then
                        Misc.UpdateInstructionStatusBar(My.Resources.AlignPointInXStep1)
                    End If
                    If CurrentMode = "AlignPointInY" Then
                        Misc.UpdateInstructionStatusBar(My.Resources.AlignPointInYStep1)
                    End If
                    If CurrentMode = "AlignPointInXY" Then
                        Misc.UpdateInstructionStatusBar(My.Resources.AlignPointInXYStep1)
                    End If
                    If CurrentMode = "AlignPointHorizontally" Then
                        Misc.UpdateInstructionStatusBar(My.Resources.AlignPointHorizontallyStep1)
                    End If
                    If CurrentMode = "AlignPointVertically" Then
                        Misc.UpdateInstructionStatusBar(My.Resources.AlignPointVerticallyStep1)
                    End If


                    MultiStepHandle2 = CurveHandle
                    MultiStepParentCurve2 = ParentCurve
                    MultiStepChildCurve2 = ChildCurve
                    MultiStepIsChild2 = OnChildCurve
                    MultiStepIndex = 0
                    Dim OldX As Single
                    Dim NewX As Single
                    Dim OldY As Single
                    Dim NewY As Single
                    ' Both points are read before anything is written, so the first point's old
                    ' coordinates are still available to the mode mapping below.
                    If MultiStepIsChild1 Then
                        OldX = MyGraphicObjects(MultiStepParentCurve1).ChildGraphic(MultiStepChildCurve1).PathPoints(MultiStepHandle1).X
                        OldY = MyGraphicObjects(MultiStepParentCurve1).ChildGraphic(MultiStepChildCurve1).PathPoints(MultiStepHandle1).Y
                    Else
                        OldX = MyGraphicObjects(MultiStepParentCurve1).PathPoints(MultiStepHandle1).X
                        OldY = MyGraphicObjects(MultiStepParentCurve1).PathPoints(MultiStepHandle1).Y
                    End If
                    If MultiStepIsChild2 Then
                        NewX = MyGraphicObjects(MultiStepParentCurve2).ChildGraphic(MultiStepChildCurve2).PathPoints(MultiStepHandle2).X
                        NewY = MyGraphicObjects(MultiStepParentCurve2).ChildGraphic(MultiStepChildCurve2).PathPoints(MultiStepHandle2).Y
                    Else
                        NewX = MyGraphicObjects(MultiStepParentCurve2).PathPoints(MultiStepHandle2).X
                        NewY = MyGraphicObjects(MultiStepParentCurve2).PathPoints(MultiStepHandle2).Y
                    End If

                    ' For example, with the first handle at (10,20) and the second at (50,80): InX
                    ' gives (50,20), InY gives (10,80), InXY gives (50,80), Horizontally gives
                    ' (10,80) and Vertically gives (50,20). For a mode not listed here, neither
                    ' Select Case writes a point, but the flags and the undo update below still
                    ' run.
                    Select Case CurrentMode
                        Case "AlignPointInX"
                            NewXPos = NewX
                            NewYPos = OldY
                        Case "AlignPointInY"
                            NewXPos = OldX
                            NewYPos = NewY
                        Case "AlignPointInXY"
                            NewXPos = NewX
                            NewYPos = NewY
                        Case "AlignPointHorizontally"
                            NewXPos = OldX
                            NewYPos = NewY
                        Case "AlignPointVertically"
                            NewXPos = NewX
                            NewYPos = OldY
                    End Select

                    Select Case CurrentMode
                        Case "AlignPointInX", "AlignPointInY", "AlignPointInXY"
                            If MultiStepIsChild1 Then
                                MyGraphicObjects(MultiStepParentCurve1).ChildGraphic(MultiStepChildCurve1).PathPoints(MultiStepHandle1) = New PointF(NewXPos, NewYPos)
                            Else
                                MyGraphicObjects(MultiStepParentCurve1).PathPoints(MultiStepHandle1) = New PointF(NewXPos, NewYPos)
                            End If

                        Case "AlignPointHorizontally", "AlignPointVertically"
                            If MultiStepIsChild1 Then
                                MyGraphicObjects(MultiStepParentCurve1).ChildGraphic(MultiStepChildCurve1).PathPoints(MultiStepHandle1) = New PointF(NewXPos, NewYPos)
                            Else
                                MyGraphicObjects(MultiStepParentCurve1).PathPoints(MultiStepHandle1) = New PointF(NewXPos, NewYPos)
                            End If
                    End Select
                    ' Only the first picked graphic is flagged, because it is the only one whose
                    ' point is written.
                    SetGraphicUpdateFlags(MyGraphicObjects(MultiStepParentCurve1))
                    UpdateUndoBuffer(True, False)
                    MultiStepIndex = 0
                End If
        End Select
    End Sub

    ''' <summary>
    ''' A click over a handle adds that single handle. A click over empty space starts or finishes a
    ''' rectangle: the first empty click stores the corner in ZoomToWindowFirstPoint, and the second
    ''' builds MyZoomToAreaRectangle through UpdateZoomToAreaRectangle. Every point of a selected
    ''' graphic inside that rectangle is then added.
    ''' </summary>
    Public Sub GatherListOfMultiPoints()
        Dim ParentCurve As Integer
        Dim ChildCurve As Integer
        Dim CurveHandle As Integer
        Dim OnChildCurve As Boolean


        If IsOverWhichCurveAndHandle(Me, ParentCurve, ChildCurve, CurveHandle, OnChildCurve, False) Then
            AddThisPointToMultiPointList(ParentCurve, ChildCurve, CurveHandle, OnChildCurve)
            ' Picking a handle also resets MultiPointSelectPointStep, which drops any rectangle
            ' corner that is waiting.
            MultiStepIndex = 0
            MultiPointSelectPointStep = 0
        Else
            Select Case MultiPointSelectPointStep
                Case 0
                    ZoomToWindowFirstPoint = CopyClass(CurrentTransformedMousePoint)
                    MultiPointSelectPointStep = 1
                Case 1
                    UpdateZoomToAreaRectangle()
                    ' The rectangle is turned into a Region so that Region.IsVisible can test
                    ' whether each point lies inside it. The region is disposed after the scan.
                    Dim FinalRegion As Region = New Region(MyZoomToAreaRectangle)
                    For ParentCurve = 0 To MyGraphicObjects.Count - 1
                        Dim MiddleGraphic As EmbroideryWare.GraphicOject = MyGraphicObjects(ParentCurve)
                        ' Only graphics with Selected set are searched. Their own path points are
                        ' added with ChildCurve 0 and the child flag False.
                        If MiddleGraphic.Selected Then
                            For HandleIndex As Integer = 0 To MiddleGraphic.PathPoints.Count - 1
                                Dim MiddlePoint As PointF = MiddleGraphic.PathPoints(HandleIndex)
                                If FinalRegion.IsVisible(MiddlePoint) Then
                                    AddThisPointToMultiPointList(ParentCurve, 0, HandleIndex, False)
                                End If
                            Next

                            For ChildCurve = 0 To MiddleGraphic.ChildGraphic.Count - 1
                                Dim MiddleChildGraphic As EmbroideryWare.GraphicOject = MiddleGraphic.ChildGraphic(ChildCurve)
                                ' Child paths marked IsSectionStartPath are skipped unless the
                                ' fill-path-handles menu item is checked.
                                If StartUp.MyTopForm.FillPathHandlesMenuItem.Checked = False And MiddleChildGraphic.IsSectionStartPath = True Then Continue For
                                For HandleIndex As Integer = 0 To MiddleChildGraphic.PathPoints.Count - 1
                                    Dim MiddlePoint As PointF = MiddleChildGraphic.PathPoints(HandleIndex)
                                    If FinalRegion.IsVisible(MiddlePoint) Then
                                        ' AddThisPointToMultiPointList filters duplicates, so
                                        ' dragging over points already in the list adds nothing
                                        ' new.
                                        AddThisPointToMultiPointList(ParentCurve, ChildCurve, HandleIndex, True)
                                    End If
                                Next
                            Next
                        End If
                    Next
                    FinalRegion.Dispose()
                    MultiPointSelectPointStep = 0
                    ' The rectangle is reset to all zeros once the selection is done.
                    MyZoomToAreaRectangle = New RectangleF(0, 0, 0, 0)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Adds one entry to MultiPointIndexes, first rejecting construction lines. In the move and
    ''' rotate modes, a pick for which CheckIfAnObject is True switches the form to item selection
    ''' and adds nothing. The entry also carries the parent's GroupGUID.
    ''' </summary>
    Public Sub AddThisPointToMultiPointList(ByVal ParentCurve As Integer, ByVal ChildCurve As Integer, ByVal CurveHandle As Integer, ByVal MultiStepIsChild As Boolean)
        If MyGraphicObjects(ParentCurve).ConstructionLine = True Then Exit Sub 'cannot select points for construction lines
        If CurrentMode = "MoveSelectedPoints" Or CurrentMode = "RotateSelectedPoints" Then
            If CheckIfAnObject(ParentCurve) = True Then
                'moving graphics, not handles, so switch to selectitemsmode
                StartUp.MyTopForm.SelectingItems()
                Exit Sub
            End If
        End If
        Dim DummyMulti As New MultiPointsClass
        DummyMulti.CurveHandle = CurveHandle
        DummyMulti.ParentCurve = ParentCurve
        DummyMulti.ChildCurve = ChildCurve
        DummyMulti.MultiStepIsChild = MultiStepIsChild
        DummyMulti.MultiStepGroupID = MyGraphicObjects(ParentCurve).GroupGUID

        ' The duplicate test compares handle, parent, child and child flag only. The GroupGUID
        ' does not take part.
        If CheckIfAlreadyHaveThisPoint(ParentCurve, ChildCurve, CurveHandle, MultiStepIsChild) = False Then
            MultiPointIndexes.Add(DummyMulti)
        End If
    End Sub

    ''' <summary>
    ''' A linear scan that stops at the first entry matching all four fields. An empty list returns
    ''' False.
    ''' </summary>
    Public Function CheckIfAlreadyHaveThisPoint(ByVal ParentCurve As Integer, ByVal ChildCurve As Integer, ByVal CurveHandle As Integer, ByVal MultiStepIsChild As Boolean) As Boolean
        Dim ReturnValue As Boolean = False

        For i As Integer = 0 To MultiPointIndexes.Count - 1
            If MultiPointIndexes(i).CurveHandle = CurveHandle And MultiPointIndexes(i).ParentCurve = ParentCurve And MultiPointIndexes(i).ChildCurve = ChildCurve And MultiPointIndexes(i).MultiStepIsChild = MultiStepIsChild Then
                'already have this point in list, exit out now
                ReturnValue = True
                Exit For
            End If
        Next

        Return ReturnValue
    End Function

    ''' <summary>
    ''' A click on a child curve adds an entry for every point of that child graphic. A click on a
    ''' parent path adds nothing but still resets MultiStepIndex. These entries are added without
    ''' the CheckIfAlreadyHaveThisPoint lookup.
    ''' </summary>
    Public Sub GatherListOfChildPoints()
        Dim ParentCurve As Integer
        Dim ChildCurve As Integer
        Dim CurveHandle As Integer
        Dim OnChildCurve As Boolean

        If IsOverWhichCurveAndHandle(Me, ParentCurve, ChildCurve, CurveHandle, OnChildCurve, False) Then

            If MyGraphicObjects(ParentCurve).ConstructionLine = True Then Exit Sub 'cannot snap to construction lines

            ' When CheckIfAnObject returns True, the form switches to item selection, as in
            ' AddThisPointToMultiPointList, and no points are listed.
            If CheckIfAnObject(ParentCurve) = True Then
                'moving graphics, not handles, so switch to selectitemsmode
                StartUp.MyTopForm.SelectingItems()
                Exit Sub
            End If

            If OnChildCurve Then
                For i As Integer = 0 To MyGraphicObjects(ParentCurve).ChildGraphic(ChildCurve).PathPoints.Count - 1
                    Dim DummyMulti As New MultiPointsClass
                    DummyMulti.CurveHandle = i
                    DummyMulti.ParentCurve = ParentCurve
                    DummyMulti.ChildCurve = ChildCurve
                    DummyMulti.MultiStepIsChild = OnChildCurve
                    DummyMulti.MultiStepGroupID = MyGraphicObjects(ParentCurve).GroupGUID
                    MultiPointIndexes.Add(DummyMulti)
                Next
            End If
            MultiStepIndex = 0

        End If
    End Sub

    ''' <summary>
    ''' Takes the transformed mouse movement since the last position. For example, last (100,50) and
    ''' current (103,48) give a translation of (3,-2).
    ''' </summary>
    Public Sub MoveSelectedPoints()
        Dim TranslationInX As Single = CurrentTransformedMousePoint.X - LastTransformedMousePoint.X
        Dim TranslationInY As Single = CurrentTransformedMousePoint.Y - LastTransformedMousePoint.Y
        MoveSelectedPoints(TranslationInX, TranslationInY)
    End Sub

    ''' <summary>
    ''' Works in two passes. The first computes every new position into NewPointF, and the second
    ''' writes them back, matched by list order through index1. If CheckIfAnObject is True for any
    ''' entry's parent, the method exits before the second pass and no point moves. Because all
    ''' positions are computed before any write, a point listed twice is shifted only once.
    ''' </summary>
    Public Sub MoveSelectedPoints(ByVal TranslationInX As Single, ByVal TranslationInY As Single)
        Dim NewPoint As PointF
        Dim NewPointF As New List(Of PointF)
        For Each Index As MultiPointsClass In MultiPointIndexes
            If CheckIfAnObject(MyGraphicObjects(Index.ParentCurve)) = True Then
                Exit Sub
            End If
            NewPoint = New PointF
            If Index.MultiStepIsChild Then
                NewPoint.X = MyGraphicObjects(Index.ParentCurve).ChildGraphic(Index.ChildCurve).PathPoints(Index.CurveHandle).X + TranslationInX
                NewPoint.Y = MyGraphicObjects(Index.ParentCurve).ChildGraphic(Index.ChildCurve).PathPoints(Index.CurveHandle).Y + TranslationInY
            Else
                NewPoint.X = MyGraphicObjects(Index.ParentCurve).PathPoints(Index.CurveHandle).X + TranslationInX
                NewPoint.Y = MyGraphicObjects(Index.ParentCurve).PathPoints(Index.CurveHandle).Y + TranslationInY
            End If
            NewPointF.Add(NewPoint)
        Next
        Dim index1 As Integer = 0
        For Each Index As MultiPointsClass In MultiPointIndexes
            If Index.MultiStepIsChild Then
                MyGraphicObjects(Index.ParentCurve).ChildGraphic(Index.ChildCurve).PathPoints(Index.CurveHandle) = New PointF(NewPointF.Item(index1).X, NewPointF.Item(index1).Y)
            Else
                MyGraphicObjects(Index.ParentCurve).PathPoints(Index.CurveHandle) = New PointF(NewPointF.Item(index1).X, NewPointF.Item(index1).Y)
            End If
            ' Only PathNeedsUpdate is set on each entry's parent. No undo update is made here.
            MyGraphicObjects(Index.ParentCurve).PathNeedsUpdate = True
            index1 += 1
        Next
    End Sub

    ''' <summary>
    ''' Uses the same mouse delta as MoveSelectedPoints, but moves whole child graphics rather than
    ''' single points.
    ''' </summary>
    Public Sub MoveSelectedChild()
        Dim TranslationInX As Single = CurrentTransformedMousePoint.X - LastTransformedMousePoint.X
        Dim TranslationInY As Single = CurrentTransformedMousePoint.Y - LastTransformedMousePoint.Y
        MoveSelectedChild(TranslationInX, TranslationInY)
    End Sub

    ''' <summary>
    ''' Translates each child graphic of MultiStepParentCurve1 that has at least one entry with a
    ''' matching ChildCurve. Only the ChildCurve field of the entries is consulted; their
    ''' ParentCurve and child flag are not checked.
    ''' </summary>
    Public Sub MoveSelectedChild(ByVal TranslationInX As Single, ByVal TranslationInY As Single)
        Dim NewPointF As New List(Of PointF)
        For ChildIndex As Integer = 0 To MyGraphicObjects(MultiStepParentCurve1).ChildGraphic.Count - 1
            ' The parent is flagged for every child index, whether or not that child is moved. A
            ' parent with no children is not flagged.
            MyGraphicObjects(MultiStepParentCurve1).PathNeedsUpdate = True
            'select only the childgraphics that have points selected
            For listindex As Integer = 0 To MultiPointIndexes.Count - 1
                If MultiPointIndexes(listindex).ChildCurve = ChildIndex Then
                    ' A translation matrix moves every point of the child by the delta. For
                    ' example, (3,-2) maps (10,20) to (13,18).
                    Dim TransformSettingsMatrix As New Drawing2D.Matrix
                    TransformSettingsMatrix.Translate(TranslationInX, TranslationInY)
                    Dim TempMatrix() As PointF = MyGraphicObjects(MultiStepParentCurve1).ChildGraphic(MultiPointIndexes(listindex).ChildCurve).PathPoints.ToArray()
                    Dim pts() As PointF = CopyClass(TempMatrix)
                    TransformSettingsMatrix.TransformPoints(pts)
                    TransformSettingsMatrix.Dispose()
                    MyGraphicObjects(MultiStepParentCurve1).ChildGraphic(MultiPointIndexes(listindex).ChildCurve).PathPoints = CopyClass(pts.ToList)
                    'if an emboss also translate children
                    If MyGraphicObjects(MultiStepParentCurve1).ChildGraphic(MultiPointIndexes(listindex).ChildCurve).IsEmboss Then
                        For Each ThisChildGraphic As EmbroideryWare.GraphicOject In MyGraphicObjects(MultiStepParentCurve1).ChildGraphic(MultiPointIndexes(listindex).ChildCurve).ChildGraphic
                            Dim TransformSettingsMatrix2 As New Drawing2D.Matrix
                            TransformSettingsMatrix2.Translate(TranslationInX, TranslationInY)
                            Dim TempMatrix2() As PointF = ThisChildGraphic.PathPoints.ToArray()
                            Dim pts2() As PointF = CopyClass(TempMatrix2)
                            TransformSettingsMatrix2.TransformPoints(pts2)
                            TransformSettingsMatrix2.Dispose()
                            ThisChildGraphic.PathPoints = CopyClass(pts2.ToList)
                        Next
                    End If
                    ' Leaving after the first matching entry means a child is translated once,
                    ' however many of its points are listed.
                    Exit For
                End If
            Next
        Next
    End Sub

End Class
