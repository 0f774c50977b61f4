' Turns one canvas graphic into a flagged child of another, such as a hole, emboss, intersection,
' shape curve or underlay. AddAddedHoleEmbossToObject copies the donor curve, or every curve
' sharing its group GUID, into the target's ChildGraphic list. It clears the copy's role flags,
' sets the one named by the role string, and deletes each donor from MyGraphicObjects. AddUnderlay
' runs as a two-click sequence kept in MultiStepIndex: the first click chooses the parent and the
' second chooses the curve that becomes its underlay. The parameterless overloads find the curve
' under the mouse with PathFunctions.IsOverWhichCurveAndHandle and only act when that hit test
' succeeds.
Imports EmbroideryWare

Partial Public Class CanvasControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' CurveToAddHoldTo is the target index and HoleCurve the donor index. AddedHoleEmboss selects
    ''' the role: "Added", "Hole", "Emboss", "Object", "ShapeCurve", "Intersection" or
    ''' "SatinShapeCurve". Any other string leaves every role flag false on the copies.
    ''' </summary>
    Public Sub AddAddedHoleEmbossToObject(ByVal CurveToAddHoldTo As Integer, HoleCurve As Integer, AddedHoleEmboss As String)

        ' The donor's group GUID decides the path taken: an ungrouped donor is copied alone, while
        ' a grouped donor brings every member of its group.
        MultiStepGroupGUID = MyGraphicObjects(HoleCurve).GroupGUID

        ' The target is read here, before any RemoveAt, so later removals cannot change which
        ' graphic receives the children.
        Dim CurveSource = MyGraphicObjects(CurveToAddHoldTo)

        ' Every role except "Hole" strips the target's own anchors before the children are
        ' attached.
        If Not AddedHoleEmboss = "Hole" Then
            RemoveAnchors(CurveSource)
        End If

        If MultiStepGroupGUID = Nothing Then
            'Add to object with single graphic object.

            Dim NewCurve = New GraphicOject
            NewCurve.InitializeNonSerialiableComponents()
            NewCurve.SetToDefaults(StartUp.DefaultFileGraphicObject(0), StartUp.MyTopForm.CurrentColorNumber, Misc.GetColorFromIndex(StartUp.MyTopForm.CurrentColorNumber))
            CurveSource.ChildGraphic.Add(NewCurve)

            CurveSource.ChildGraphic.Last.InitializeNonSerialiableComponents()
            ' The placeholder just added is overwritten in place with CopyClasses.CopyClass of the
            ' donor, so the child carries the donor's geometry rather than the defaults.
            CurveSource.ChildGraphic(CurveSource.ChildGraphic.Count - 1) = CopyClasses.CopyClass(MyGraphicObjects(HoleCurve))
            ' The child takes the target's colour, and all role flags are cleared so that only the
            ' flag chosen below is set.
            CurveSource.ChildGraphic.Last.ColorNumber = CurveSource.ColorNumber
            CurveSource.ChildGraphic.Last.IsAdded = False
            CurveSource.ChildGraphic.Last.IsHole = False
            CurveSource.ChildGraphic.Last.IsSectionStartPath = False
            CurveSource.ChildGraphic.Last.IsUnderlay = False
            CurveSource.ChildGraphic.Last.IsEndPath = False
            CurveSource.ChildGraphic.Last.IsEmboss = False
            CurveSource.ChildGraphic.Last.IsShapeCurve = False
            CurveSource.ChildGraphic.Last.IsSatinShapeCurve = False
            CurveSource.ChildGraphic.Last.IsIntersection = False

            ' "Object" sets IsEmboss, like "Emboss", but keeps its anchors, and both shape-curve
            ' roles also keep their anchors.
            Select Case AddedHoleEmboss
                Case "Added"
                    CurveSource.ChildGraphic.Last.IsAdded = True
                    RemoveAnchors(CurveSource.ChildGraphic.Last)
                Case "Hole"
                    CurveSource.ChildGraphic.Last.IsHole = True
                    RemoveAnchors(CurveSource.ChildGraphic.Last)
                Case "Emboss"
                    CurveSource.ChildGraphic.Last.IsEmboss = True
                    RemoveAnchors(CurveSource.ChildGraphic.Last)
                Case "Object"
                    CurveSource.ChildGraphic.Last.IsEmboss = True
                Case "ShapeCurve"
                    CurveSource.ChildGraphic.Last.IsShapeCurve = True
                Case "Intersection"
                    CurveSource.ChildGraphic.Last.IsIntersection = True
                    RemoveAnchors(CurveSource.ChildGraphic.Last)
                Case "SatinShapeCurve"
                    CurveSource.ChildGraphic.Last.IsSatinShapeCurve = True
            End Select

            ' The donor is removed only after its copy is attached, and the method returns so the
            ' group loop below never runs.
            MyGraphicObjects.RemoveAt(HoleCurve)
            Exit Sub

        End If

        ' The loop runs backwards so that RemoveAt(i) only shifts items already visited. For
        ' example, with five items and group members at 1 and 3, index 3 is removed first and
        ' index 1 still names the same member. Children are therefore appended in reverse list
        ' order.
        For i = MyGraphicObjects.Count - 1 To 0 Step -1

            If MyGraphicObjects(i).GroupGUID = MultiStepGroupGUID Then

                Dim NewCurve = New GraphicOject
                NewCurve.InitializeNonSerialiableComponents()
                NewCurve.SetToDefaults(StartUp.DefaultFileGraphicObject(0), StartUp.MyTopForm.CurrentColorNumber, Misc.GetColorFromIndex(StartUp.MyTopForm.CurrentColorNumber))
                CurveSource.ChildGraphic.Add(NewCurve)

                CurveSource.ChildGraphic.Last.InitializeNonSerialiableComponents()
                CurveSource.ChildGraphic(CurveSource.ChildGraphic.Count - 1) = CopyClasses.CopyClass(MyGraphicObjects(i))
                CurveSource.ChildGraphic.Last.ColorNumber = CurveSource.ColorNumber
                CurveSource.ChildGraphic.Last.IsAdded = False
                CurveSource.ChildGraphic.Last.IsHole = False
                CurveSource.ChildGraphic.Last.IsSectionStartPath = False
                CurveSource.ChildGraphic.Last.IsUnderlay = False
                CurveSource.ChildGraphic.Last.IsEndPath = False
                CurveSource.ChildGraphic.Last.IsEmboss = False
                CurveSource.ChildGraphic.Last.IsShapeCurve = False
                CurveSource.ChildGraphic.Last.IsSatinShapeCurve = False
                CurveSource.ChildGraphic.Last.IsIntersection = False

                Select Case AddedHoleEmboss
                    Case "Added"
                        CurveSource.ChildGraphic.Last.IsAdded = True
                        RemoveAnchors(CurveSource.ChildGraphic.Last)
                    Case "Hole"
                        CurveSource.ChildGraphic.Last.IsHole = True
                        RemoveAnchors(CurveSource.ChildGraphic.Last)
                    Case "Intersection"
                        CurveSource.ChildGraphic.Last.IsIntersection = True
                        RemoveAnchors(CurveSource.ChildGraphic.Last)
                    Case "Emboss"
                        CurveSource.ChildGraphic.Last.IsEmboss = True
                        RemoveAnchors(CurveSource.ChildGraphic.Last)
                    Case "Object"
                        CurveSource.ChildGraphic.Last.IsEmboss = True
                    Case "ShapeCurve"
                        CurveSource.ChildGraphic.Last.IsShapeCurve = True
                    Case "SatinShapeCurve"
                        CurveSource.ChildGraphic.Last.IsSatinShapeCurve = True
                End Select

                ' Each group member leaves the canvas once its copy is in the target's children.
                MyGraphicObjects.RemoveAt(i)

            End If
        Next

    End Sub

    Public Sub AddUnderlay()

        Dim ParentCurve As Integer
        ' ParentCurve is filled by the hit test, and nothing happens when the pointer is not over
        ' a curve.
        If PathFunctions.IsOverWhichCurveAndHandle(Me, ParentCurve, 0, 0, False, False) Then
            AddUnderlay(ParentCurve)
        End If

    End Sub

    Public Sub AddUnderlay(ByVal ParentCurve As Integer)

        ' MultiStepIndex persists between clicks. A rejected click returns early without changing
        ' it, so the user stays on the same step.
        Select Case MultiStepIndex

            ' First click: the parent must not be an object or a construction graphic and must not
            ' already own an underlay child.
            Case 0
                ' 0 Add underlay & lStart path to what ever object was clicked on.
                If CheckIfAnObject(MyGraphicObjects(ParentCurve)) Then
                    Exit Sub
                End If
                If MyGraphicObjects(ParentCurve).TypeOfStichLine = "Construction" Then
                    MsgBox("Construction graphics cannot have an underlay Or start path.")
                    Exit Sub
                End If
                For Each ChildGraphic As GraphicOject In MyGraphicObjects(ParentCurve).ChildGraphic
                    If ChildGraphic.IsUnderlay Then
                        MsgBox("This graphic already has an underlay Or start path.")
                        Exit Sub
                    End If
                Next

                Misc.UpdateInstructionStatusBar(My.Resources.AddUnderlayStep2)

                ' The parent index is stored before the step advances, because step 1 needs it to
                ' build the child.
                MultiStepParentCurve1 = ParentCurve
                MultiStepIndex = 1

            Case 1
                ' 1 Add underlay/start path to the object.
                If MyGraphicObjects(ParentCurve).TypeOfStichLine = "Construction" Then
                    MsgBox("Construction graphics cannot be an underlay Or start path.")
                    Exit Sub
                End If
                For Each ChildGraphic As GraphicOject In MyGraphicObjects(ParentCurve).ChildGraphic
                    If ChildGraphic.IsUnderlay Then
                        MsgBox("This graphic already has an underlay Or start path.")
                        Exit Sub
                    End If
                Next

                ' The second pick is recorded before the self-check. Picking the same curve again
                ' shows a message and leaves the sequence at step 1.
                MultiStepParentCurve2 = ParentCurve

                If MultiStepParentCurve1 = MultiStepParentCurve2 Then
                    MsgBox("This graphic cannot be its own underlay Or start path.")
                    Exit Sub
                End If

                ' The sequence is reset to step 0 before the child is built, so the next click
                ' starts a new underlay.
                MultiStepIndex = 0
                MultiStepGroupGUID = MyGraphicObjects(MultiStepParentCurve2).GroupGUID
                Misc.UpdateInstructionStatusBar(My.Resources.AddUnderlayStep1)

                Dim NewCurve1 = New GraphicOject
                NewCurve1.InitializeNonSerialiableComponents()
                NewCurve1.SetToDefaults(StartUp.MyTopForm.CurrentColorNumber, Misc.GetColorFromIndex(StartUp.MyTopForm.CurrentColorNumber))

                With MyGraphicObjects(MultiStepParentCurve1)

                    .ChildGraphic.Add(NewCurve1)
                    .ChildGraphic.Last.InitializeNonSerialiableComponents()
                    .ChildGraphic.Last.SetToDefaults(StartUp.MyTopForm.CurrentColorNumber, Misc.GetColorFromIndex(StartUp.MyTopForm.CurrentColorNumber))
                    ' The underlay takes its geometry (points, point types and node snaps) from
                    ' the second pick.
                    .ChildGraphic.Last.PathPoints = CopyClasses.CopyClass(MyGraphicObjects(MultiStepParentCurve2).PathPoints)
                    .ChildGraphic.Last.PointTypes = CopyClasses.CopyClass(MyGraphicObjects(MultiStepParentCurve2).PointTypes)
                    .ChildGraphic.Last.NodeSnaps = CopyClasses.CopyClass(MyGraphicObjects(MultiStepParentCurve2).NodeSnaps)
                    .ChildGraphic.Last.ColorNumber = .ColorNumber
                    ' At this step ParentCurve equals MultiStepParentCurve2, so the stitch type
                    ' and length also come from the donor curve, not from the parent.
                    .ChildGraphic.Last.TypeOfStichLine = MyGraphicObjects(ParentCurve).TypeOfStichLine
                    .ChildGraphic.Last.StichLength = MyGraphicObjects(ParentCurve).StichLength
                    .ChildGraphic.Last.IsAdded = False
                    .ChildGraphic.Last.IsHole = False
                    .ChildGraphic.Last.IsSectionStartPath = False
                    ' IsUnderlay is the only role set, and it is the flag both steps check to
                    ' refuse a second underlay.
                    .ChildGraphic.Last.IsUnderlay = True
                    .ChildGraphic.Last.IsEndPath = False
                    .ChildGraphic.Last.IsEmboss = False
                    .ChildGraphic.Last.IsShapeCurve = False
                    .ChildGraphic.Last.IsSatinShapeCurve = False
                    .ChildGraphic.Last.IsIntersection = False
                    ' SetGraphicUpdateFlags runs before RemoveAt, while MultiStepParentCurve1
                    ' still names the parent. If the donor sits before it, for example parent 4
                    ' and donor 2, the parent shifts to index 3 after removal. The With block
                    ' evaluated its target once, so it stays on the parent.
                    SetGraphicUpdateFlags(MyGraphicObjects(MultiStepParentCurve1))
                    MyGraphicObjects.RemoveAt(MultiStepParentCurve2)

                    ' The undo snapshot is taken after the donor has been removed and the child
                    ' attached, so undoing reverts the whole step.
                    UpdateUndoBuffer(True, True)

                End With


        End Select

    End Sub

    Public Sub AddEndPath()

        Dim ParentCurve As Integer
        ' AddEndPath follows the same pattern: hit-test under the pointer, then forward the index
        ' to the Integer overload.
        If PathFunctions.IsOverWhichCurveAndHandle(Me, ParentCurve, 0, 0, False, False) Then
            AddEndPath(ParentCurve)
        End If

    End Sub

End Class
