' Rotation, scaling and skew tools for the selected curves of the canvas. RotateCurve, ScaleCurve
' and SkewCurve act on one click, but only when the cursor is over a handle; the two rotate and
' scale commands use the angle or factors in AppSettings.Defaults. The two-point and rotate-points
' tools are click-driven state machines that share MultiStepIndex. They store the first picked
' handle as the pivot in the MultiStep*1 fields and the second in the MultiStep*2 fields plus
' LastHandlePoint. On the click after the last pick they reset the step, flag the selected objects
' and push one undo entry. Every transform walks each selected object that is not a construction
' line, its ChildGraphic list and, for emboss children, their own children.
#Region "Imports"

Imports System.Media
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Math
Imports System.Runtime.InteropServices
Imports EmbroideryWare
Imports RalnoFen.Digitizer
Imports RalnoFen.ParallelFunctions
Imports SettingsListControl.Action

#End Region

Partial Public Class CanvasControl
    Inherits UserControl

    'TOP OF CLASS CANVIS DECLARATIONS


#Region "Declearations that relate to curve editting functions"
#End Region

    ''' <summary>
    ''' Rotates every selected non-construction object by AppSettings.Defaults.RotationAngle about
    ''' one pivot handle, then records a single undo step for the whole rotation.
    ''' </summary>
    Public Sub RotateCurve()
        Dim ParentCurveIndex As Integer = 0
        Dim ChildCurveIndex As Integer = 0
        Dim HandleIndex As Integer = 0
        Dim IsChild As Boolean = False
        ' When no handle is under the cursor, the MultiStep*1 fields keep the values of the last
        ' pick from any tool, and those stale indices become the pivot.
        If IsOverWhichCurveAndHandle(Me, ParentCurveIndex, ChildCurveIndex, HandleIndex, IsChild, False) Then
            MultiStepHandle1 = HandleIndex
            MultiStepParentCurve1 = ParentCurveIndex
            MultiStepChildCurve1 = ChildCurveIndex
            MultiStepIsChild1 = IsChild
        End If
        ' Objects are rotated in list order, and the pivot is looked up again for every
        ' RotatePoints call rather than cached. If the pivot's own curve is selected, its points
        ' are rotated about the pivot point itself.
        For i As Integer = 0 To MyGraphicObjects.Count - 1
            Dim ThisObject As GraphicOject = MyGraphicObjects(i)
            If ThisObject.Selected AndAlso ThisObject.ConstructionLine = False Then
                ' Called for each object before any of its points change, as in every transform in
                ' this class.
                SetGraphicUpdateFlags(ThisObject)
                ' A child pivot is read from the picked child's PathPoints. Otherwise it comes
                ' from the parent curve's PathPoints, using the same handle index.
                If MultiStepIsChild1 = True Then
                    If ThisObject.TypeOfStichLine = "Fill" Or ThisObject.TypeOfStichLine = "MotifFill" Then
                        ' The fill angle moves by the negative of the angle given to RotatePoints.
                        ' The angle is wrapped into 0-360: with a rotation of -20, an angle of 350
                        ' becomes 370 and then 10.
                        ThisObject.Angle = ThisObject.Angle - AppSettings.Defaults.RotationAngle
                        If ThisObject.Angle >= 360 Then ThisObject.Angle -= 360.0F
                        If ThisObject.Angle < 0 Then ThisObject.Angle += 360.0F
                    End If
                    ' PathPoints and JumpAnchorPoints are both turned about the pivot so the jump
                    ' anchors keep their place relative to the outline.
                    ThisObject.PathPoints = (RotatePoints(ThisObject.PathPoints, New PointF(MyGraphicObjects(MultiStepParentCurve1).ChildGraphic(MultiStepChildCurve1).PathPoints(MultiStepHandle1).X, MyGraphicObjects(MultiStepParentCurve1).ChildGraphic(MultiStepChildCurve1).PathPoints(MultiStepHandle1).Y), AppSettings.Defaults.RotationAngle))
                    ThisObject.JumpAnchorPoints = (RotatePoints(ThisObject.JumpAnchorPoints, New PointF(MyGraphicObjects(MultiStepParentCurve1).ChildGraphic(MultiStepChildCurve1).PathPoints(MultiStepHandle1).X, MyGraphicObjects(MultiStepParentCurve1).ChildGraphic(MultiStepChildCurve1).PathPoints(MultiStepHandle1).Y), AppSettings.Defaults.RotationAngle))
                    ' Children are rotated about the same pivot as the parent. Grandchildren are
                    ' visited only under children flagged IsEmboss, so deeper nesting or
                    ' non-emboss grandchildren are left unchanged.
                    For Each ChildIndex As GraphicOject In ThisObject.ChildGraphic
                        ChildIndex.PathPoints = (RotatePoints(ChildIndex.PathPoints, New PointF(MyGraphicObjects(MultiStepParentCurve1).ChildGraphic(MultiStepChildCurve1).PathPoints(MultiStepHandle1).X, MyGraphicObjects(MultiStepParentCurve1).ChildGraphic(MultiStepChildCurve1).PathPoints(MultiStepHandle1).Y), AppSettings.Defaults.RotationAngle))
                        If ChildIndex.IsEmboss = True Then
                            For Each EmbossChildIndex As GraphicOject In ChildIndex.ChildGraphic
                                EmbossChildIndex.PathPoints = (RotatePoints(EmbossChildIndex.PathPoints, New PointF(MyGraphicObjects(MultiStepParentCurve1).ChildGraphic(MultiStepChildCurve1).PathPoints(MultiStepHandle1).X, MyGraphicObjects(MultiStepParentCurve1).ChildGraphic(MultiStepChildCurve1).PathPoints(MultiStepHandle1).Y), AppSettings.Defaults.RotationAngle))
                            Next
                        End If
                    Next
                Else
                    If ThisObject.TypeOfStichLine = "Fill" Or ThisObject.TypeOfStichLine = "MotifFill" Then
                        ThisObject.Angle = ThisObject.Angle - AppSettings.Defaults.RotationAngle
                        If ThisObject.Angle >= 360 Then ThisObject.Angle -= 360.0F
                        If ThisObject.Angle < 0 Then ThisObject.Angle += 360.0F
                    End If
                    ' Same steps as the child branch; only the source of the pivot point differs.
                    ThisObject.PathPoints = (RotatePoints(ThisObject.PathPoints, New PointF(MyGraphicObjects(MultiStepParentCurve1).PathPoints(MultiStepHandle1).X, MyGraphicObjects(MultiStepParentCurve1).PathPoints(MultiStepHandle1).Y), AppSettings.Defaults.RotationAngle))
                    ThisObject.JumpAnchorPoints = (RotatePoints(ThisObject.JumpAnchorPoints, New PointF(MyGraphicObjects(MultiStepParentCurve1).PathPoints(MultiStepHandle1).X, MyGraphicObjects(MultiStepParentCurve1).PathPoints(MultiStepHandle1).Y), AppSettings.Defaults.RotationAngle))
                    For Each ChildIndex As GraphicOject In ThisObject.ChildGraphic
                        ChildIndex.PathPoints = (RotatePoints(ChildIndex.PathPoints, New PointF(MyGraphicObjects(MultiStepParentCurve1).PathPoints(MultiStepHandle1).X, MyGraphicObjects(MultiStepParentCurve1).PathPoints(MultiStepHandle1).Y), AppSettings.Defaults.RotationAngle))
                        If ChildIndex.IsEmboss = True Then
                            For Each EmbossChildIndex As GraphicOject In ChildIndex.ChildGraphic
                                EmbossChildIndex.PathPoints = (RotatePoints(EmbossChildIndex.PathPoints, New PointF(MyGraphicObjects(MultiStepParentCurve1).PathPoints(MultiStepHandle1).X, MyGraphicObjects(MultiStepParentCurve1).PathPoints(MultiStepHandle1).Y), AppSettings.Defaults.RotationAngle))
                            Next
                        End If
                    Next
                End If
            End If
        Next
        ' One undo entry covers every object changed in the loop, so a single undo reverses the
        ' whole rotation.
        UpdateUndoBuffer(True, False)
    End Sub
    ''' <summary>
    ''' Rotates the stitch points and jump anchors of every object in the given list about the
    ''' origin (0,0), not about a handle. The list itself is not replaced; only the point lists on
    ''' its objects are reassigned, and PathPoints and children are untouched.
    ''' </summary>
    Public Sub RotateAllStitchLinePoints(ByRef MyTempGraphicObjects As List(Of GraphicOject), ByVal RotationAngle As Single)
        For i As Integer = 0 To MyTempGraphicObjects.Count - 1
            Dim ThisObject As GraphicOject = MyTempGraphicObjects(i)
            ThisObject.StichLinePoints = (RotatePoints(ThisObject.StichLinePoints, New PointF(0.0F, 0.0F), RotationAngle))
            ThisObject.JumpAnchorPoints = (RotatePoints(ThisObject.JumpAnchorPoints, New PointF(0.0F, 0.0F), RotationAngle))
        Next
    End Sub
    ''' <summary>
    ''' Click handler for free rotation, stepping MultiStepIndex 0 → 1 → 2 → 0. The first pick
    ''' stores the pivot, the second stores the handle to drag, and the next click commits the
    ''' result.
    ''' </summary>
    Public Sub FreeRotateCurve()
        Dim ParentCurveIndex As Integer
        Dim ChildCurveIndex As Integer
        Dim HandleIndex As Integer
        Dim IsChild As Boolean
        Dim IsFinished As Boolean
        Dim FlagForStatusUpdate As Boolean
        ' Nothing happens, not even a status bar update, unless at least one object is selected.
        ' The click is handled while visiting the selected objects in order, and the loop exits
        ' once a pick is accepted.
        For i As Integer = 0 To MyGraphicObjects.Count - 1
            Dim SelectedObject As GraphicOject = MyGraphicObjects(i)
            If SelectedObject.Selected Then
                ' The click after the second handle was picked closes the operation. It returns to
                ' step 0, flags every selected non-construction object and pushes one undo entry.
                If MultiStepIndex = 2 Then
                    MultiStepIndex = 0
                    UpdateInstructionStatusBar(My.Resources.FreeRotateStep1)
                    For j As Integer = 0 To MyGraphicObjects.Count - 1
                        If MyGraphicObjects(j).Selected = True And MyGraphicObjects(j).ConstructionLine = False Then
                            SetGraphicUpdateFlags(j)
                        End If
                    Next
                    UpdateUndoBuffer(True, False)
                    FlagForStatusUpdate = True
                End If
                ' FlagForStatusUpdate is declared outside the loop, so once the closing click has
                ' been handled, the remaining selected objects skip the pick. A commit click can't
                ' also start a new pivot.
                If FlagForStatusUpdate = False Then
                    If IsOverWhichCurveAndHandle(Me, ParentCurveIndex, ChildCurveIndex, HandleIndex, IsChild, False) Then
                        Select Case MultiStepIndex
                            ' The pivot pick is accepted on any handle, construction lines
                            ' included. The group GUID recorded is that of the selected object
                            ' being visited, not necessarily the picked curve's.
                            Case 0
                                UpdateInstructionStatusBar(My.Resources.FreeRotateStep2)
                                MultiStepHandle1 = HandleIndex
                                MultiStepParentCurve1 = ParentCurveIndex
                                MultiStepChildCurve1 = ChildCurveIndex
                                MultiStepIsChild1 = IsChild
                                MultiStepIndex = 1
                                MultiStepGroupGUID = SelectedObject.GroupGUID
                                IsFinished = True
                            Case 1
                                ' A handle on a construction line is ignored here; IsFinished
                                ' stays False and the step remains at 1, so the user must click
                                ' another handle.
                                If MyGraphicObjects(ParentCurveIndex).ConstructionLine = False Then
                                    UpdateInstructionStatusBar(My.Resources.FreeRotateStep3)
                                    MultiStepHandle2 = HandleIndex
                                    MultiStepParentCurve2 = ParentCurveIndex
                                    MultiStepChildCurve2 = ChildCurveIndex
                                    MultiStepIsChild2 = IsChild
                                    MultiStepIndex = 2
                                    IsFinished = True
                                    If MultiStepIsChild2 = True Then
                                        ' LastHandlePoint takes the second handle's current
                                        ' position, read from the child's PathPoints when the pick
                                        ' is on a child and from the parent's otherwise.
                                        LastHandlePoint = New PointF(MyGraphicObjects(MultiStepParentCurve2).ChildGraphic(MultiStepChildCurve2).PathPoints(MultiStepHandle2).X, MyGraphicObjects(MultiStepParentCurve2).ChildGraphic(MultiStepChildCurve2).PathPoints(MultiStepHandle2).Y)
                                    Else
                                        LastHandlePoint = New PointF(MyGraphicObjects(MultiStepParentCurve2).PathPoints(MultiStepHandle2).X, MyGraphicObjects(MultiStepParentCurve2).PathPoints(MultiStepHandle2).Y)
                                    End If
                                End If
                        End Select
                    End If
                End If
            End If
            ' IsFinished is set only when a pick is accepted. A reset or an ignored pick lets the
            ' loop run on through the remaining objects.
            If IsFinished = True Then Exit For
        Next
    End Sub
    ''' <summary>
    ''' Click handler for rotating a gathered set of points, stepping MultiStepIndex through 0 to 3.
    ''' Unlike FreeRotateCurve, it does not walk the object list and does not require a selection to
    ''' take a pick.
    ''' </summary>
    Public Sub RotateSelectedPointsLeftMouseClick()
        Dim ParentCurveIndex As Integer = 0
        Dim ChildCurveIndex As Integer = 0
        Dim HandleIndex As Integer = 0
        Dim IsChild As Boolean = FALSE
        'select the first handle to modify
        Select Case MultiStepIndex
            ' This method leaves MultiStepIndex unchanged in this case; only
            ' GatherListOfMultiPoints runs.
            Case 0
                GatherListOfMultiPoints()
            Case 1
                If IsOverWhichCurveAndHandle(Me, ParentCurveIndex, ChildCurveIndex, HandleIndex, IsChild, False) Then
                    UpdateInstructionStatusBar(My.Resources.RotateSelectedPoints3)
                    MultiStepHandle1 = HandleIndex
                    MultiStepParentCurve1 = ParentCurveIndex
                    MultiStepChildCurve1 = ChildCurveIndex
                    MultiStepIsChild1 = IsChild
                    MultiStepIndex = 2
                End If
            Case 2
                If IsOverWhichCurveAndHandle(Me, ParentCurveIndex, ChildCurveIndex, HandleIndex, IsChild, False) Then
                    If MyGraphicObjects(ParentCurveIndex).ConstructionLine = False Then
                        UpdateInstructionStatusBar(My.Resources.RotateSelectedPoints4)
                        MultiStepHandle2 = HandleIndex
                        MultiStepParentCurve2 = ParentCurveIndex
                        MultiStepChildCurve2 = ChildCurveIndex
                        MultiStepIsChild2 = IsChild
                        MultiStepIndex = 3
                        ' MoveActivated is set together with the second handle, as in
                        ' RotateSelectedChild and the child scale tool; FreeRotateCurve and
                        ' ScaleUsingTwoPoints do not set it.
                        MoveActivated = True
                        If MultiStepIsChild2 = True Then
                            LastHandlePoint = New PointF(MyGraphicObjects(MultiStepParentCurve2).ChildGraphic(MultiStepChildCurve2).PathPoints(MultiStepHandle2).X, MyGraphicObjects(MultiStepParentCurve2).ChildGraphic(MultiStepChildCurve2).PathPoints(MultiStepHandle2).Y)
                        Else
                            LastHandlePoint = New PointF(MyGraphicObjects(MultiStepParentCurve2).PathPoints(MultiStepHandle2).X, MyGraphicObjects(MultiStepParentCurve2).PathPoints(MultiStepHandle2).Y)
                        End If
                    End If
                End If
            ' Committing returns to step 1, not 0, so the gathered points stay in use and the next
            ' click picks a new pivot for another rotation of the same set.
            Case 3
                MultiStepIndex = 1
                UpdateInstructionStatusBar(My.Resources.RotateSelectedPoints2)
                For i As Integer = 0 To MyGraphicObjects.Count - 1
                    If MyGraphicObjects(i).Selected = True And MyGraphicObjects(i).ConstructionLine = False Then
                        SetGraphicUpdateFlags(i)
                    End If
                Next
                UpdateUndoBuffer(True, False)
        End Select
    End Sub
    ''' <summary>
    ''' Child rotation, stepping MultiStepIndex through 0 to 3. Step 0 gathers a child's points,
    ''' step 1 takes the pivot, and step 2 takes a second handle that must also be on a child. The
    ''' click after that commits and returns to step 1.
    ''' </summary>
    Public Sub RotateSelectedChild()
        Dim ParentCurveIndex As Integer
        Dim ChildCurveIndex As Integer
        Dim HandleIndex As Integer
        Dim IsChild As Boolean
        Dim IsFinished As Boolean
        Dim FlagForStatusUpdate As Boolean
        For i As Integer = 0 To MyGraphicObjects.Count - 1
            Dim SelectedObject As GraphicOject = MyGraphicObjects(i)
            If SelectedObject.Selected Then
                ' The commit flags every selected non-construction object and pushes one undo
                ' entry, then goes back to step 1 so the gathered child points can be rotated
                ' again about a new pivot.
                If MultiStepIndex = 3 Then
                    MultiStepIndex = 1
                    UpdateInstructionStatusBar(My.Resources.ChildRotateStep2)
                    For j As Integer = 0 To MyGraphicObjects.Count - 1
                        If MyGraphicObjects(j).Selected = True And MyGraphicObjects(j).ConstructionLine = False Then
                            SetGraphicUpdateFlags(j)
                        End If
                    Next
                    UpdateUndoBuffer(True, False)
                    FlagForStatusUpdate = True
                End If
                If FlagForStatusUpdate = False Then
                    If IsOverWhichCurveAndHandle(Me, ParentCurveIndex, ChildCurveIndex, HandleIndex, IsChild, False) Then
                        Select Case MultiStepIndex
                            Case 0
                                ' Exit Sub leaves MultiStepIndex unchanged, so after the message
                                ' the user clicks again at the same step.
                                If IsChild = False Then
                                    MsgBox("This point does Not belong To a child choose another point.")
                                    Exit Sub
                                End If
                                GatherListOfChildPoints()
                            Case 1
                                ' The pivot may be any handle, on a child or not; only steps 0 and
                                ' 2 insist on a child.
                                UpdateInstructionStatusBar(My.Resources.ChildRotateStep3)
                                MultiStepHandle1 = HandleIndex
                                MultiStepParentCurve1 = ParentCurveIndex
                                MultiStepChildCurve1 = ChildCurveIndex
                                MultiStepIsChild1 = IsChild
                                MultiStepIndex = 2
                                MultiStepGroupGUID = SelectedObject.GroupGUID
                                IsFinished = True
                            Case 2
                                ' The same child check as at step 0. A refused pick keeps the step
                                ' at 2 and stores nothing.
                                If IsChild = False Then
                                    MsgBox("This point does Not belong To a child choose another point.")
                                    Exit Sub
                                End If
                                If MyGraphicObjects(ParentCurveIndex).ConstructionLine = False Then
                                    UpdateInstructionStatusBar(My.Resources.ChildRotateStep4)
                                    MultiStepHandle2 = HandleIndex
                                    MultiStepParentCurve2 = ParentCurveIndex
                                    MultiStepChildCurve2 = ChildCurveIndex
                                    MultiStepIsChild2 = IsChild
                                    MultiStepIndex = 3
                                    MoveActivated = True
                                    IsFinished = True
                                    If MultiStepIsChild2 = True Then
                                        LastHandlePoint = New PointF(MyGraphicObjects(MultiStepParentCurve2).ChildGraphic(MultiStepChildCurve2).PathPoints(MultiStepHandle2).X, MyGraphicObjects(MultiStepParentCurve2).ChildGraphic(MultiStepChildCurve2).PathPoints(MultiStepHandle2).Y)
                                    Else
                                        LastHandlePoint = New PointF(MyGraphicObjects(MultiStepParentCurve2).PathPoints(MultiStepHandle2).X, MyGraphicObjects(MultiStepParentCurve2).PathPoints(MultiStepHandle2).Y)
                                    End If
                                End If
                        End Select
                    End If
                End If
            End If
            If IsFinished = True Then Exit For
        Next
    End Sub

    ''' <summary>
    ''' Child scaling, with the same 0 to 3 steps and child checks as RotateSelectedChild. It also
    ''' refuses a second handle that is the same point as the pivot, and commits back to step 1.
    ''' </summary>
    Public Sub ScaleUsingTwoPointsChildGraphic()
        Dim ParentCurveIndex As Integer
        Dim ChildCurveIndex As Integer
        Dim HandleIndex As Integer
        Dim IsChild As Boolean
        Dim IsFinished As Boolean
        Dim FlagForStatusUpdate As Boolean
        For i As Integer = 0 To MyGraphicObjects.Count - 1
            Dim SelectedObject As GraphicOject = MyGraphicObjects(i)
            If SelectedObject.Selected Then
                ' The closing click commits without taking a new pick. FlagForStatusUpdate keeps
                ' the other selected objects from processing this click.
                If MultiStepIndex = 3 Then
                    MultiStepIndex = 1
                    UpdateInstructionStatusBar(My.Resources.ChildScaleStep2)
                    For j As Integer = 0 To MyGraphicObjects.Count - 1
                        If MyGraphicObjects(j).Selected = True And MyGraphicObjects(j).ConstructionLine = False Then
                            SetGraphicUpdateFlags(j)
                        End If
                    Next
                    UpdateUndoBuffer(True, False)
                    FlagForStatusUpdate = True
                End If
                If FlagForStatusUpdate = False Then
                    If IsOverWhichCurveAndHandle(Me, ParentCurveIndex, ChildCurveIndex, HandleIndex, IsChild, False) Then
                        Select Case MultiStepIndex
                            Case 0
                                If IsChild = False Then
                                    MsgBox("This point does Not belong To a child choose another point.")
                                    Exit Sub
                                End If
                                GatherListOfChildPoints()
                            Case 1
                                UpdateInstructionStatusBar(My.Resources.ChildScaleStep3)
                                MultiStepHandle1 = HandleIndex
                                MultiStepParentCurve1 = ParentCurveIndex
                                MultiStepChildCurve1 = ChildCurveIndex
                                MultiStepIsChild1 = IsChild
                                MultiStepIndex = 2
                                MultiStepGroupGUID = SelectedObject.GroupGUID
                                IsFinished = True
                            Case 2
                                If IsChild = False Then
                                    MsgBox("This point does Not belong To a child choose another point.")
                                    Exit Sub
                                End If
                                If MyGraphicObjects(ParentCurveIndex).ConstructionLine = False Then
                                    ' The handle index, the parent curve, the child flag and the
                                    ' child index are compared to find the same point.
                                    If HandleIndex = MultiStepHandle1 And ParentCurveIndex = MultiStepParentCurve1 And IsChild = MultiStepIsChild1 And (IsChild = False OrElse ChildCurveIndex = MultiStepChildCurve1) Then
                                        ' Example: a pivot of handle 4 on child 1 of curve 0 and a
                                        ' second pick of handle 4 on child 2 of curve 0 differ in
                                        ' child index and are accepted. With IsChild False on both
                                        ' picks, handle 4 of curve 0 is rejected whatever
                                        ' ChildCurveIndex holds.
                                        MsgBox("The scale around point And scale handle point cannot be the same point.  Choose a different scale handle point.")
                                        Exit Sub
                                    End If
                                    UpdateInstructionStatusBar(My.Resources.ChildScaleStep4)
                                    MoveActivated = True
                                    MultiStepHandle2 = HandleIndex
                                    MultiStepParentCurve2 = ParentCurveIndex
                                    MultiStepChildCurve2 = ChildCurveIndex
                                    MultiStepIsChild2 = IsChild
                                    MultiStepIndex = 3
                                    IsFinished = True
                                    If MultiStepIsChild2 = True Then
                                        LastHandlePoint = New PointF(MyGraphicObjects(MultiStepParentCurve2).ChildGraphic(MultiStepChildCurve2).PathPoints(MultiStepHandle2).X, MyGraphicObjects(MultiStepParentCurve2).ChildGraphic(MultiStepChildCurve2).PathPoints(MultiStepHandle2).Y)
                                    Else
                                        LastHandlePoint = New PointF(MyGraphicObjects(MultiStepParentCurve2).PathPoints(MultiStepHandle2).X, MyGraphicObjects(MultiStepParentCurve2).PathPoints(MultiStepHandle2).Y)
                                    End If
                                End If
                        End Select
                    End If
                End If
            End If
            If IsFinished = True Then Exit For
        Next
    End Sub

    ''' <summary>
    ''' Two-point scaling of the selection, stepping MultiStepIndex 0 → 1 → 2 → 0. The first pick is
    ''' the point to scale about, the second is the handle to scale with, and the next click commits
    ''' and returns to step 0.
    ''' </summary>
    Public Sub ScaleUsingTwoPoints()
        Dim ParentCurveIndex As Integer
        Dim ChildCurveIndex As Integer
        Dim HandleIndex As Integer
        Dim IsChild As Boolean
        Dim IsFinished As Boolean
        Dim FlagForStatusUpdate As Boolean
        For i As Integer = 0 To MyGraphicObjects.Count - 1
            Dim SelectedObject As GraphicOject = MyGraphicObjects(i)
            If SelectedObject.Selected Then
                ' The commit flags every selected non-construction object and pushes one undo
                ' entry; the point data is not changed here.
                If MultiStepIndex = 2 Then
                    MultiStepIndex = 0
                    UpdateInstructionStatusBar(My.Resources.ScaleTwoPointStep1)
                    For j As Integer = 0 To MyGraphicObjects.Count - 1
                        If MyGraphicObjects(j).Selected = True And MyGraphicObjects(j).ConstructionLine = False Then
                            SetGraphicUpdateFlags(j)
                        End If
                    Next
                    UpdateUndoBuffer(True, False)
                    FlagForStatusUpdate = True
                End If
                If FlagForStatusUpdate = False Then
                    If IsOverWhichCurveAndHandle(Me, ParentCurveIndex, ChildCurveIndex, HandleIndex, IsChild, False) Then
                        Select Case MultiStepIndex
                            Case 0
                                UpdateInstructionStatusBar(My.Resources.ScaleTwoPointStep2)
                                MultiStepHandle1 = HandleIndex
                                MultiStepParentCurve1 = ParentCurveIndex
                                MultiStepChildCurve1 = ChildCurveIndex
                                MultiStepIsChild1 = IsChild
                                MultiStepIndex = 1
                                MultiStepGroupGUID = SelectedObject.GroupGUID
                                IsFinished = True
                            Case 1
                                If MyGraphicObjects(ParentCurveIndex).ConstructionLine = False Then
                                    ' Matching handle, parent, child flag and child indices
                                    ' reject the pick.
                                    If HandleIndex = MultiStepHandle1 And ParentCurveIndex = MultiStepParentCurve1 And IsChild = MultiStepIsChild1 And (IsChild = False OrElse ChildCurveIndex = MultiStepChildCurve1) Then
                                        ' Example: pivot handle 7 on parent curve 2 with IsChild
                                        ' False, then a second click on handle 7 of curve 2 also
                                        ' with IsChild False. All checks match, so the pick is
                                        ' refused and the step stays at 1.
                                        MsgBox("The scale around point And scale handle point cannot be the same point.  Choose a different scale handle point.")
                                        Exit Sub
                                    End If
                                    UpdateInstructionStatusBar(My.Resources.ScaleTwoPointStep3)
                                    MultiStepHandle2 = HandleIndex
                                    MultiStepParentCurve2 = ParentCurveIndex
                                    MultiStepChildCurve2 = ChildCurveIndex
                                    MultiStepIsChild2 = IsChild
                                    MultiStepIndex = 2
                                    IsFinished = True
                                    If MultiStepIsChild2 = True Then
                                        LastHandlePoint = New PointF(MyGraphicObjects(MultiStepParentCurve2).ChildGraphic(MultiStepChildCurve2).PathPoints(MultiStepHandle2).X, MyGraphicObjects(MultiStepParentCurve2).ChildGraphic(MultiStepChildCurve2).PathPoints(MultiStepHandle2).Y)
                                    Else
                                        LastHandlePoint = New PointF(MyGraphicObjects(MultiStepParentCurve2).PathPoints(MultiStepHandle2).X, MyGraphicObjects(MultiStepParentCurve2).PathPoints(MultiStepHandle2).Y)
                                    End If
                                End If
                        End Select
                    End If
                End If
            End If
            If IsFinished = True Then Exit For
        Next
    End Sub

    ''' <summary>
    ''' The picked indices are not used; the handle test only decides whether the selection is
    ''' scaled by the default X and Y factors. The child-flag slot of the call is MultiStepIsChild1
    ''' itself, not a local.
    ''' </summary>
    Public Sub ScaleCurve()
        Dim ParentCurveIndex As Integer = 0
        Dim ChildCurveIndex As Integer = 0
        Dim HandleIndex As Integer = 0
        If IsOverWhichCurveAndHandle(Me, ParentCurveIndex, ChildCurveIndex, HandleIndex, MultiStepIsChild1, False) Then
            ScaleAllObjects(AppSettings.Defaults.ObjectScale, AppSettings.Defaults.ObjectYScale)
        End If
    End Sub
    ''' <summary>
    ''' Scales every selected non-construction object, its children and its emboss grandchildren by
    ''' ObjectScale in X and ObjectYScale in Y. With IsAboutCenter set, the scaling is about the
    ''' centre of their combined bounds; otherwise it is about the origin. One undo entry is
    ''' recorded at the end.
    ''' </summary>
    Public Sub ScaleAllObjects(ByVal ObjectScale, ByVal ObjectYScale)
        Dim ScaleRectangle As RectangleF
        Dim points As PointF()
        Dim FirstObject As Boolean = True
        ScaleRectangle = New RectangleF()
        ' The bounds take in every selected object except construction lines, which are not
        ' scaled below.
        For j As Integer = 0 To MyGraphicObjects.Count - 1
            Dim ThisObject As GraphicOject = MyGraphicObjects(j)
            If ThisObject.Selected = True AndAlso ThisObject.ConstructionLine = False Then
                ' FirstObject is True only for the first qualifying object, so GetMaxRectangle is
                ' told which call starts the bounds and which ones widen them.
                GetMaxRectangle(ScaleRectangle, ThisObject, FirstObject)
                FirstObject = FALSE
            End If
        Next

        Dim FirstMatrix As New Matrix
        Dim LastMatrix As New Matrix
        Dim ScaleMatrix As New Matrix
        ' Factors below 1 shrink and above 1 enlarge. A negative factor mirrors the points on that
        ' axis, and 0 collapses them onto the centre line.
        ScaleMatrix.Scale(ObjectScale, ObjectYScale)

        ' Example: bounds with Left 10, Right 30, Top 20 and Bottom 60 give the centre (20,40).
        ' FirstMatrix moves points by (-20,-40) and LastMatrix by (+20,+40).
        FirstMatrix.Translate(-(ScaleRectangle.Left + ScaleRectangle.Right) / 2, -(ScaleRectangle.Top + ScaleRectangle.Bottom) / 2)
        LastMatrix.Translate((ScaleRectangle.Left + ScaleRectangle.Right) / 2, (ScaleRectangle.Top + ScaleRectangle.Bottom) / 2)
        For i As Integer = 0 To MyGraphicObjects.Count - 1
            Dim ThisObject As GraphicOject = MyGraphicObjects(i)
            If ThisObject.Selected = True AndAlso ThisObject.ConstructionLine = False Then
                SetGraphicUpdateFlags(ThisObject)
                ' Empty point lists are skipped, so objects without outline or anchor points pass
                ' through unchanged.
                If ThisObject.PathPoints.Count > 0 Then
                    points = CopyClass(ThisObject.PathPoints.ToArray)
                    ' The three matrices are applied in turn to the same array. With the centre
                    ' (20,40) and a scale of 2, the point (30,60) becomes (10,20), then (20,40),
                    ' then (40,80). Without IsAboutCenter it becomes (60,120), because it is
                    ' scaled about the origin.
                    If IsAboutCenter = True Then FirstMatrix.TransformPoints(points)
                    ScaleMatrix.TransformPoints(points)
                    If IsAboutCenter = True Then LastMatrix.TransformPoints(points)
                    ThisObject.PathPoints = CopyClass(points.ToList)
                End If
                If ThisObject.JumpAnchorPoints.Count > 0 Then
                    points = CopyClass(ThisObject.JumpAnchorPoints.ToArray)
                    If IsAboutCenter = True Then FirstMatrix.TransformPoints(points)
                    ScaleMatrix.TransformPoints(points)
                    If IsAboutCenter = True Then LastMatrix.TransformPoints(points)
                    ThisObject.JumpAnchorPoints = CopyClass(points.ToList)
                End If
                ' Children and emboss grandchildren use the same matrices, so the whole object
                ' keeps its proportions. Fill angles are not changed by scaling.
                For Each ChildIndex As GraphicOject In ThisObject.ChildGraphic
                    If ChildIndex.PathPoints.Count > 0 Then
                        points = CopyClass(ChildIndex.PathPoints.ToArray)
                        If IsAboutCenter = True Then FirstMatrix.TransformPoints(points)
                        ScaleMatrix.TransformPoints(points)
                        If IsAboutCenter = True Then LastMatrix.TransformPoints(points)
                        ChildIndex.PathPoints = CopyClass(points.ToList)
                    End If
                    If ChildIndex.IsEmboss = True Then
                        For Each EmbossChildIndex As GraphicOject In ChildIndex.ChildGraphic
                            If EmbossChildIndex.PathPoints.Count > 0 Then
                                points = CopyClass(EmbossChildIndex.PathPoints.ToArray)
                                If IsAboutCenter = True Then FirstMatrix.TransformPoints(points)
                                ScaleMatrix.TransformPoints(points)
                                If IsAboutCenter = True Then LastMatrix.TransformPoints(points)
                                EmbossChildIndex.PathPoints = CopyClass(points.ToList)
                            End If
                        Next
                    End If
                Next
            End If
        Next
        ' Each Matrix holds a native GDI+ object, so all three are disposed once the loop no
        ' longer needs them.
        FirstMatrix.Dispose()
        LastMatrix.Dispose()
        ScaleMatrix.Dispose()
        ' One undo entry for the whole scale, written after every point list has been replaced.
        UpdateUndoBuffer(True, False)
    End Sub

    ''' <summary>
    ''' As with ScaleCurve, the pick only gates the action: SkewCurveObjects runs when the cursor is
    ''' over a handle, and the picked indices are discarded.
    ''' </summary>
    Public Sub SkewCurve()
        Dim ParentCurveIndex As Integer = 0
        Dim ChildCurveIndex As Integer = 0
        Dim HandleIndex As Integer = 0
        If IsOverWhichCurveAndHandle(Me, ParentCurveIndex, ChildCurveIndex, HandleIndex, MultiStepIsChild1, False) Then
            SkewCurveObjects()
        End If
    End Sub


End Class
