' Applies matrix transforms (shear, uniform or per-axis scale, translation) to graphics' point
' lists, and runs two-click commands that attach one graphic to another as a shape curve,
' intersection, satin shape curve, hole, union, object pattern or emboss. Each transform builds a
' System.Drawing.Drawing2D.Matrix, turns a point list into an array, transforms that array in
' place and assigns the result back as a list. The two-click commands share the fields
' MultiStepIndex and MultiStepParentCurveGuid1. The first click tags the parent graphic with a
' fresh TempGuid and moves MultiStepIndex to 1. The second click finds the parent again by that
' guid, calls AddAddedHoleEmbossToObject, marks the parent for update, records undo and returns
' MultiStepIndex to 0.
Imports System.Drawing.Drawing2D
Imports EmbroideryWare


Partial Public Class CanvasControl
    Inherits UserControl

    ''' <summary>
    ''' Shears every selected graphic that is not a construction line, along with its children and
    ''' its emboss children's children, all with one matrix built from the default scale settings,
    ''' then records a single undo step.
    ''' </summary>
    Public Sub SkewCurveObjects()

        Dim gra As GraphicOject
        Dim TempPoints() As PointF
        Dim CurveRectangle As RectangleF
        ' True only while GetMaxRectangle handles the first selected graphic; after that call it
        ' is cleared, so later graphics are passed False.
        Dim FirstTime As Boolean = True

        ' This pass includes selected construction lines, which the transform pass below skips.
        For i As Integer = 0 To MyGraphicObjects.Count - 1
            gra = MyGraphicObjects(i)
            If gra.Selected = True Then
                GetMaxRectangle(CurveRectangle, gra, FirstTime)
                FirstTime = False
            End If
        Next


        Dim mx As New Matrix
        ' ObjectScale is the horizontal shear factor and ObjectYScale the vertical one: x' = x +
        ' ObjectScale*y and y' = y + ObjectYScale*x. With 0.5 and 0, the point (10, 20) becomes
        ' (20, 20).
        mx.Shear(StartUp.AppSettings.Defaults.ObjectScale, StartUp.AppSettings.Defaults.ObjectYScale)

        For i As Integer = 0 To MyGraphicObjects.Count - 1
            gra = MyGraphicObjects(i)
            ' Construction lines stay selected but are not moved.
            If gra.Selected = True AndAlso gra.ConstructionLine = False Then
                ' The update flags are set before the points change, so a graphic is flagged even
                ' when all its point lists are empty.
                SetGraphicUpdateFlags(gra)

                ' Empty lists are skipped and left as they are.
                If gra.PathPoints.Count > 0 Then
                    TempPoints = gra.PathPoints.ToArray
                    TempPoints = CopyClasses.CopyClass(TempPoints)
                    ' TransformPoints overwrites the array's elements, so the assignment on the
                    ' next line is what puts the moved points back on the graphic.
                    mx.TransformPoints(TempPoints)
                    gra.PathPoints = CopyClasses.CopyClass(TempPoints.ToList)
                End If

                ' Jump anchors get the same shear, so they stay in the same place relative to the
                ' path.
                If gra.JumpAnchorPoints.Count > 0 Then
                    TempPoints = gra.JumpAnchorPoints.ToArray
                    TempPoints = CopyClasses.CopyClass(TempPoints)
                    mx.TransformPoints(TempPoints)
                    gra.JumpAnchorPoints = CopyClasses.CopyClass(TempPoints.ToList)
                End If

                ' Direct children are sheared with the parent's matrix, so their offset from the
                ' parent is sheared too.
                For Each GraphicChild As GraphicOject In gra.ChildGraphic
                    If GraphicChild.PathPoints.Count > 0 Then
                        TempPoints = GraphicChild.PathPoints.ToArray
                        TempPoints = CopyClasses.CopyClass(TempPoints)
                        mx.TransformPoints(TempPoints)
                        GraphicChild.PathPoints = CopyClasses.CopyClass(TempPoints.ToList)
                    End If
                    ' Only emboss children have their own children transformed; other children are
                    ' handled one level deep.
                    If GraphicChild.IsEmboss = True Then
                        For Each EmbossChild As GraphicOject In GraphicChild.ChildGraphic
                            If EmbossChild.PathPoints.Count > 0 Then
                                TempPoints = EmbossChild.PathPoints.ToArray
                                TempPoints = CopyClasses.CopyClass(TempPoints)
                                mx.TransformPoints(TempPoints)
                                EmbossChild.PathPoints = CopyClasses.CopyClass(TempPoints.ToList)
                            End If
                        Next
                    End If
                Next
            End If
        Next

        ' The matrix holds a GDI+ handle, so it is released once every selected graphic has been
        ' processed.
        mx.Dispose()
        ' Called once after the loop, whatever number of graphics were selected, including none.
        UpdateUndoBuffer(True, False)
    End Sub

    ''' <summary>
    ''' Scales one graphic and its direct children by the same factor on both axes about the origin
    ''' (0, 0), not about the graphic's centre, and records no undo step.
    ''' </summary>
    Public Sub ScaleOnlyThisGraphic(ByRef Graphic As GraphicOject, ScaleXY As Single)

        Dim mx As New Matrix
        Dim TempPoints() As PointF

        mx.Scale(ScaleXY, ScaleXY)

        ' The path and stitch flags are set only when the parent's path has points; moving jump
        ' anchors alone sets neither flag.
        If Graphic.PathPoints.Count > 0 Then
            TempPoints = Graphic.PathPoints.ToArray
            TempPoints = CopyClasses.CopyClass(TempPoints)
            mx.TransformPoints(TempPoints)
            Graphic.PathPoints = CopyClasses.CopyClass(TempPoints.ToList)
            Graphic.PathNeedsUpdate = True
            Graphic.StitchesNeedUpdate = True
        End If

        ' For a factor of 2, a jump anchor at (5, 3) moves to (10, 6), matching the path points.
        If Graphic.JumpAnchorPoints.Count > 0 Then
            TempPoints = Graphic.JumpAnchorPoints.ToArray
            TempPoints = CopyClasses.CopyClass(TempPoints)
            mx.TransformPoints(TempPoints)
            Graphic.JumpAnchorPoints = CopyClasses.CopyClass(TempPoints.ToList)
        End If

        ' Only direct children are scaled; each child is flagged only if its own path has points.
        For Each GraphicChild As GraphicOject In Graphic.ChildGraphic
            If GraphicChild.PathPoints.Count > 0 Then
                TempPoints = GraphicChild.PathPoints.ToArray
                TempPoints = CopyClasses.CopyClass(TempPoints)
                mx.TransformPoints(TempPoints)
                GraphicChild.PathPoints = CopyClasses.CopyClass(TempPoints.ToList)
                GraphicChild.PathNeedsUpdate = True
                GraphicChild.StitchesNeedUpdate = True
            End If
        Next

    End Sub

    ''' <summary>
    ''' Per-axis version of the method above, again scaling about the origin. With ScaleX = 2 and
    ''' ScaleY = 0.5, the point (4, 6) becomes (8, 3).
    ''' </summary>
    Public Sub ScaleOnlyThisGraphic(ByRef Graphic As GraphicOject, ScaleX As Single, ScaleY As Single)

        Dim mx As New Matrix
        Dim TempPoints() As PointF

        ' A factor of 1 leaves that axis unchanged, and a negative factor mirrors across the other
        ' axis.
        mx.Scale(ScaleX, ScaleY)

        If Graphic.PathPoints.Count > 0 Then
            TempPoints = Graphic.PathPoints.ToArray
            TempPoints = CopyClasses.CopyClass(TempPoints)
            mx.TransformPoints(TempPoints)
            Graphic.PathPoints = CopyClasses.CopyClass(TempPoints.ToList)
            Graphic.PathNeedsUpdate = True
            Graphic.StitchesNeedUpdate = True
        End If

        If Graphic.JumpAnchorPoints.Count > 0 Then
            TempPoints = Graphic.JumpAnchorPoints.ToArray
            TempPoints = CopyClasses.CopyClass(TempPoints)
            mx.TransformPoints(TempPoints)
            Graphic.JumpAnchorPoints = CopyClasses.CopyClass(TempPoints.ToList)
        End If

        For Each GraphicChild As GraphicOject In Graphic.ChildGraphic
            If GraphicChild.PathPoints.Count > 0 Then
                TempPoints = GraphicChild.PathPoints.ToArray
                TempPoints = CopyClasses.CopyClass(TempPoints)
                mx.TransformPoints(TempPoints)
                GraphicChild.PathPoints = CopyClasses.CopyClass(TempPoints.ToList)
                GraphicChild.PathNeedsUpdate = True
                GraphicChild.StitchesNeedUpdate = True
            End If
        Next


    End Sub

    ''' <summary>
    ''' Moves one graphic, its jump anchors and its direct children by a fixed offset. It sets the
    ''' same update flags as the scale methods and records no undo step.
    ''' </summary>
    Public Sub TransformOnlyThisGraphic(ByRef Graphic As GraphicOject, OffsetX As Single, OffsetY As Single)

        Dim mx As New Matrix
        Dim TempPoints() As PointF

        ' A pure translation, so (1, 2) with offsets (10, -5) becomes (11, -3) whatever the
        ' point's position.
        mx.Translate(OffsetX, OffsetY)

        If Graphic.PathPoints.Count > 0 Then
            TempPoints = Graphic.PathPoints.ToArray
            TempPoints = CopyClasses.CopyClass(TempPoints)
            mx.TransformPoints(TempPoints)
            Graphic.PathPoints = CopyClasses.CopyClass(TempPoints.ToList)
            Graphic.PathNeedsUpdate = True
            Graphic.StitchesNeedUpdate = True
        End If

        If Graphic.JumpAnchorPoints.Count > 0 Then
            TempPoints = Graphic.JumpAnchorPoints.ToArray
            TempPoints = CopyClasses.CopyClass(TempPoints)
            mx.TransformPoints(TempPoints)
            Graphic.JumpAnchorPoints = CopyClasses.CopyClass(TempPoints.ToList)
        End If

        For Each GraphicChild As GraphicOject In Graphic.ChildGraphic
            If GraphicChild.PathPoints.Count > 0 Then
                TempPoints = GraphicChild.PathPoints.ToArray
                TempPoints = CopyClasses.CopyClass(TempPoints)
                mx.TransformPoints(TempPoints)
                GraphicChild.PathPoints = CopyClasses.CopyClass(TempPoints.ToList)
                GraphicChild.PathNeedsUpdate = True
                GraphicChild.StitchesNeedUpdate = True
            End If
        Next

    End Sub

    ''' <summary>
    ''' Click handler for the shape-curve command: hit-tests the pointer and, on a hit, passes the
    ''' reported curve index to the step logic.
    ''' </summary>
    Public Sub AddShapeCurve()
        ' Nothing assigned to an Integer gives 0, so each output starts at 0 until the hit test
        ' sets it.
        Dim ClickedControlPoint As Integer = Nothing
        Dim ClickedCurve As Integer = Nothing
        Dim ClickedGraphic As Integer = Nothing
        Dim TouchingObject As Boolean = False
        Dim Selected As Boolean
        ' The final False argument is passed unchanged by every click handler in this class.
        Selected = PathFunctions.IsOverWhichCurveAndHandle(Me, ClickedCurve, ClickedControlPoint, ClickedGraphic, TouchingObject, False)
        If Selected = True Then
            AddShapeCurve(ClickedCurve)
        End If
    End Sub
    ''' <summary>
    ''' Two-click step logic. With MultiStepIndex 0 the clicked curve becomes the parent; with 1 it
    ''' becomes the shape curve added to that parent. Any other MultiStepIndex value does nothing.
    ''' </summary>
    Public Sub AddShapeCurve(ParentCurve As Integer)
        Select Case MultiStepIndex
            Case 0
                ' A construction parent is refused with a message, and MultiStepIndex stays at 0.
                If MyGraphicObjects(ParentCurve).TypeOfStichLine = "Construction" Then
                    MsgBox("Construction graphics cannot have shape graphics.")
                    Exit Sub
                End If
                ' The new guid identifies the parent between clicks, because the second click
                ' works from the guid rather than from the stored index.
                MyGraphicObjects(ParentCurve).TempGuid = Guid.NewGuid
                MultiStepParentCurveGuid1 = MyGraphicObjects(ParentCurve).TempGuid
                ' From here the next call to this method is treated as the second click.
                MultiStepIndex = 1
                Misc.UpdateInstructionStatusBar(My.Resources.AddFillShapeCurve2)
            Case 1
                ' A refused second click leaves MultiStepIndex at 1, so the user can pick another
                ' curve without repeating the first click.
                If MyGraphicObjects(ParentCurve).TypeOfStichLine = "Construction" Then
                    MsgBox("Construction graphics cannot be a shape graphic.")
                    Exit Sub
                End If
                Misc.UpdateInstructionStatusBar(My.Resources.Updating)
                ' The parent index is looked up from the guid, not from the first click's
                ' ParentCurve.
                Dim index As Integer = Misc.ReturnGraphicID(MyGraphicObjects, MultiStepParentCurveGuid1)
                AddAddedHoleEmbossToObject(index, ParentCurve, "ShapeCurve")
                ' The lookup is repeated after the attach call, so the flags below go to the
                ' parent even if that call changed the positions in MyGraphicObjects.
                index = Misc.ReturnGraphicID(MyGraphicObjects, MultiStepParentCurveGuid1)
                SetGraphicUpdateFlags(index)
                ' One undo step covers the whole attach operation.
                UpdateUndoBuffer(True, True)
                ' Resetting to 0 lets the next click start a new pair. The status bar then shows
                ' the first-step prompt again.
                MultiStepIndex = 0
                Misc.UpdateInstructionStatusBar(My.Resources.AddFillShapeCurve1)
        End Select
    End Sub
    ''' <summary>
    ''' Click handler for the intersection command; it hit-tests the same way as AddShapeCurve.
    ''' </summary>
    Public Sub AddIntersection()
        Dim ClickedControlPoint As Integer = Nothing
        Dim ClickedCurve As Integer = Nothing
        Dim ClickedGraphic As Integer = Nothing
        Dim TouchingObject As Boolean = False
        Dim Selected As Boolean
        Selected = PathFunctions.IsOverWhichCurveAndHandle(Me, ClickedCurve, ClickedControlPoint, ClickedGraphic, TouchingObject, False)
        If Selected = True Then
            AddIntersection(ClickedCurve)
        End If
    End Sub
    ''' <summary>
    ''' Same two-click flow as AddShapeCurve(ParentCurve), with the same construction checks and
    ''' messages; it differs only in the kind passed to the attach call and in its prompts.
    ''' </summary>
    Public Sub AddIntersection(ParentCurve As Integer)
        Select Case MultiStepIndex
            Case 0
                If MyGraphicObjects(ParentCurve).TypeOfStichLine = "Construction" Then
                    MsgBox("Construction graphics cannot have shape graphics.")
                    Exit Sub
                End If
                MyGraphicObjects(ParentCurve).TempGuid = Guid.NewGuid
                MultiStepParentCurveGuid1 = MyGraphicObjects(ParentCurve).TempGuid
                MultiStepIndex = 1
                Misc.UpdateInstructionStatusBar(My.Resources.AddIntersection2)
            Case 1
                If MyGraphicObjects(ParentCurve).TypeOfStichLine = "Construction" Then
                    MsgBox("Construction graphics cannot be a shape graphic.")
                    Exit Sub
                End If
                Misc.UpdateInstructionStatusBar(My.Resources.Updating)
                Dim index As Integer = Misc.ReturnGraphicID(MyGraphicObjects, MultiStepParentCurveGuid1)
                ' The string "Intersection" tells AddAddedHoleEmbossToObject what kind of child to
                ' make from the second curve.
                AddAddedHoleEmbossToObject(index, ParentCurve, "Intersection")
                index = Misc.ReturnGraphicID(MyGraphicObjects, MultiStepParentCurveGuid1)
                SetGraphicUpdateFlags(index)
                UpdateUndoBuffer(True, True)
                MultiStepIndex = 0
                Misc.UpdateInstructionStatusBar(My.Resources.AddIntersection1)
        End Select
    End Sub
    ''' <summary>
    ''' Click handler for the satin shape-curve command.
    ''' </summary>
    Public Sub AddSatinShapeCurve()
        Dim ClickedControlPoint As Integer = Nothing
        Dim ClickedCurve As Integer = Nothing
        Dim ClickedGraphic As Integer = Nothing
        Dim TouchingObject As Boolean = False
        Dim Selected As Boolean
        Selected = PathFunctions.IsOverWhichCurveAndHandle(Me, ClickedCurve, ClickedControlPoint, ClickedGraphic, TouchingObject, False)
        If Selected = True Then
            AddSatinShapeCurve(ClickedCurve)
        End If
    End Sub
    ''' <summary>
    ''' Same two-click flow as AddShapeCurve(ParentCurve), using the kind "SatinShapeCurve" and the
    ''' satin prompts.
    ''' </summary>
    Public Sub AddSatinShapeCurve(ParentCurve As Integer)
        Select Case MultiStepIndex
            Case 0
                If MyGraphicObjects(ParentCurve).TypeOfStichLine = "Construction" Then
                    MsgBox("Construction graphics cannot have shape graphics.")
                    Exit Sub
                End If
                MyGraphicObjects(ParentCurve).TempGuid = Guid.NewGuid
                MultiStepParentCurveGuid1 = MyGraphicObjects(ParentCurve).TempGuid
                MultiStepIndex = 1
                Misc.UpdateInstructionStatusBar(My.Resources.AddSatinShapeCurve2)
            Case 1
                If MyGraphicObjects(ParentCurve).TypeOfStichLine = "Construction" Then
                    MsgBox("Construction graphics cannot be a shape graphic.")
                    Exit Sub
                End If
                Misc.UpdateInstructionStatusBar(My.Resources.Updating)
                Dim index As Integer = Misc.ReturnGraphicID(MyGraphicObjects, MultiStepParentCurveGuid1)
                AddAddedHoleEmbossToObject(index, ParentCurve, "SatinShapeCurve")
                index = Misc.ReturnGraphicID(MyGraphicObjects, MultiStepParentCurveGuid1)
                SetGraphicUpdateFlags(index)
                UpdateUndoBuffer(True, True)
                MultiStepIndex = 0
                Misc.UpdateInstructionStatusBar(My.Resources.AddSatinShapeCurve1)
        End Select
    End Sub
    ''' <summary>
    ''' Click handler for the hole command.
    ''' </summary>
    Public Sub AddHole()
        Dim ClickedControlPoint As Integer = Nothing
        Dim ClickedCurve As Integer = Nothing
        Dim ClickedGraphic As Integer = Nothing
        Dim TouchingObject As Boolean = False
        Dim Selected As Boolean
        Selected = PathFunctions.IsOverWhichCurveAndHandle(Me, ClickedCurve, ClickedControlPoint, ClickedGraphic, TouchingObject, False)
        If Selected = True Then
            AddHole(ClickedCurve)
        End If
    End Sub
    ''' <summary>
    ''' Two-click flow that attaches the second curve to the first as a hole. Unlike the shape-curve
    ''' commands, it checks both clicks with CheckIfAnObject first.
    ''' </summary>
    Public Sub AddHole(ParentCurve As Integer)
        Select Case MultiStepIndex
            Case 0
                ' When CheckIfAnObject returns True the click is dropped with no message and
                ' MultiStepIndex is unchanged.
                If CheckIfAnObject(MyGraphicObjects(ParentCurve)) = True Then
                    Exit Sub
                End If
                If MyGraphicObjects(ParentCurve).TypeOfStichLine = "Construction" Then
                    MsgBox("Construction graphics cannot have holes.")
                    Exit Sub
                End If
                MyGraphicObjects(ParentCurve).TempGuid = Guid.NewGuid
                MultiStepParentCurveGuid1 = MyGraphicObjects(ParentCurve).TempGuid
                MultiStepIndex = 1
                Misc.UpdateInstructionStatusBar(My.Resources.AddHoleStep2)
            Case 1
                If CheckIfAnObject(MyGraphicObjects(ParentCurve)) = True Then
                    Exit Sub
                End If
                If MyGraphicObjects(ParentCurve).TypeOfStichLine = "Construction" Then
                    MsgBox("Construction graphics cannot be a hole.")
                    Exit Sub
                End If
                Misc.UpdateInstructionStatusBar(My.Resources.Updating)
                Dim index As Integer = Misc.ReturnGraphicID(MyGraphicObjects, MultiStepParentCurveGuid1)
                AddAddedHoleEmbossToObject(index, ParentCurve, "Hole")
                index = Misc.ReturnGraphicID(MyGraphicObjects, MultiStepParentCurveGuid1)
                SetGraphicUpdateFlags(index)
                UpdateUndoBuffer(True, True)
                MultiStepIndex = 0
                Misc.UpdateInstructionStatusBar(My.Resources.AddHoleStep1)
        End Select
    End Sub
    ''' <summary>
    ''' Click handler for the union command; it forwards the hit curve to AddUnion.
    ''' </summary>
    Public Sub AddGraphic()
        Dim ClickedControlPoint As Integer = Nothing
        Dim ClickedCurve As Integer = Nothing
        Dim ClickedGraphic As Integer = Nothing
        Dim TouchingObject As Boolean = False
        Dim Selected As Boolean
        Selected = PathFunctions.IsOverWhichCurveAndHandle(Me, ClickedCurve, ClickedControlPoint, ClickedGraphic, TouchingObject, False)
        If Selected = True Then
            AddUnion(ClickedCurve)
        End If
    End Sub
    ''' <summary>
    ''' Two-click flow that merges the second curve into the first using the kind "Added". It
    ''' applies the same CheckIfAnObject and construction checks to both clicks.
    ''' </summary>
    Public Sub AddUnion(ParentCurve As Integer)
        Select Case MultiStepIndex
            Case 0
                If CheckIfAnObject(MyGraphicObjects(ParentCurve)) = True Then
                    Exit Sub
                End If
                If MyGraphicObjects(ParentCurve).TypeOfStichLine = "Construction" Then
                    MsgBox("Construction graphics cannot be added To.")
                    Exit Sub
                End If
                MyGraphicObjects(ParentCurve).TempGuid = Guid.NewGuid
                MultiStepParentCurveGuid1 = MyGraphicObjects(ParentCurve).TempGuid
                MultiStepIndex = 1
                Misc.UpdateInstructionStatusBar(My.Resources.AddGraphicStep2)
            Case 1
                If CheckIfAnObject(MyGraphicObjects(ParentCurve)) = True Then
                    Exit Sub
                End If
                If MyGraphicObjects(ParentCurve).TypeOfStichLine = "Construction" Then
                    MsgBox("Construction graphics cannot be added.")
                    Exit Sub
                End If
                Misc.UpdateInstructionStatusBar(My.Resources.Updating)
                Dim index As Integer = Misc.ReturnGraphicID(MyGraphicObjects, MultiStepParentCurveGuid1)
                ' Nothing here stops the second click from naming the parent itself; in that case
                ' index and ParentCurve are equal when passed.
                AddAddedHoleEmbossToObject(index, ParentCurve, "Added")
                index = Misc.ReturnGraphicID(MyGraphicObjects, MultiStepParentCurveGuid1)
                SetGraphicUpdateFlags(index)
                UpdateUndoBuffer(True, True)
                MultiStepIndex = 0
                Misc.UpdateInstructionStatusBar(My.Resources.AddGraphicStep1)
        End Select
    End Sub
    ''' <summary>
    ''' Click handler for the object-pattern command.
    ''' </summary>
    Public Sub AddObject()
        Dim ClickedControlPoint As Integer = Nothing
        Dim ClickedCurve As Integer = Nothing
        Dim ClickedGraphic As Integer = Nothing
        Dim TouchingObject As Boolean = False
        Dim Selected As Boolean
        Selected = PathFunctions.IsOverWhichCurveAndHandle(Me, ClickedCurve, ClickedControlPoint, ClickedGraphic, TouchingObject, False)
        If Selected = True Then
            AddObject(ClickedCurve)
        End If
    End Sub
    ''' <summary>
    ''' Two-click flow that fills the first graphic with an embroidery object. The two clicks are
    ''' checked differently: the parent must pass CheckIfAnObject and must not be a construction
    ''' graphic, and the second graphic must be an object.
    ''' </summary>
    Public Sub AddObject(ParentCurve As Integer)
        Select Case MultiStepIndex
            Case 0
                If CheckIfAnObject(MyGraphicObjects(ParentCurve)) = True Then
                    Exit Sub
                End If
                If MyGraphicObjects(ParentCurve).TypeOfStichLine = "Construction" Then
                    MsgBox("Construction graphics cannot be an Object pattern.")
                    Exit Sub
                End If
                MyGraphicObjects(ParentCurve).TempGuid = Guid.NewGuid
                MultiStepParentCurveGuid1 = MyGraphicObjects(ParentCurve).TempGuid
                MultiStepIndex = 1
                Misc.UpdateInstructionStatusBar(My.Resources.AddObjectStep2)
            Case 1
                ' Only a graphic whose TypeOfStichLine is exactly "Object" is accepted as the
                ' second click; anything else, construction lines included, shows a message and
                ' keeps MultiStepIndex at 1.
                If MyGraphicObjects(ParentCurve).TypeOfStichLine <> "Object" Then
                    MsgBox("This Is Not an embroidery Object.")
                    Exit Sub
                End If
                Misc.UpdateInstructionStatusBar(My.Resources.Updating)
                Dim index As Integer = Misc.ReturnGraphicID(MyGraphicObjects, MultiStepParentCurveGuid1)
                AddAddedHoleEmbossToObject(index, ParentCurve, "Object")
                index = Misc.ReturnGraphicID(MyGraphicObjects, MultiStepParentCurveGuid1)
                ' The parent's stitch type is changed to "ObjectPattern" only after the attach
                ' call and the second lookup, so the change goes to the parent at its current
                ' position.
                MyGraphicObjects(index).TypeOfStichLine = "ObjectPattern"
                SetGraphicUpdateFlags(index)
                UpdateUndoBuffer(True, True)
                MultiStepIndex = 0
                Misc.UpdateInstructionStatusBar(My.Resources.AddObjectStep1)
        End Select
    End Sub
    ''' <summary>
    ''' Click handler for the emboss command.
    ''' </summary>
    Public Sub AddEmboss()
        Dim ClickedControlPoint As Integer = Nothing
        Dim ClickedCurve As Integer = Nothing
        Dim ClickedGraphic As Integer = Nothing
        Dim TouchingObject As Boolean = False
        Dim Selected As Boolean
        Selected = PathFunctions.IsOverWhichCurveAndHandle(Me, ClickedCurve, ClickedControlPoint, ClickedGraphic, TouchingObject, False)
        If Selected = True Then
            AddEmboss(ClickedCurve)
        End If
    End Sub
    ''' <summary>
    ''' Two-click flow that attaches the second curve to the first as an emboss. It has the same
    ''' checks as AddHole. The result is an emboss child, whose own children SkewCurveObjects also
    ''' transforms.
    ''' </summary>
    Public Sub AddEmboss(ParentCurve As Integer)
        Select Case MultiStepIndex
            Case 0
                If CheckIfAnObject(MyGraphicObjects(ParentCurve)) = True Then
                    Exit Sub
                End If
                If MyGraphicObjects(ParentCurve).TypeOfStichLine = "Construction" Then
                    MsgBox("Construction graphics cannot have embosses Or motifs.")
                    Exit Sub
                End If
                MyGraphicObjects(ParentCurve).TempGuid = Guid.NewGuid
                MultiStepParentCurveGuid1 = MyGraphicObjects(ParentCurve).TempGuid
                MultiStepIndex = 1
                Misc.UpdateInstructionStatusBar(My.Resources.AddEmbossStep2)
            Case 1
                If CheckIfAnObject(MyGraphicObjects(ParentCurve)) = True Then
                    Exit Sub
                End If
                If MyGraphicObjects(ParentCurve).TypeOfStichLine = "Construction" Then
                    MsgBox("Construction graphics cannot be an emboss Or motifs.")
                    Exit Sub
                End If
                Misc.UpdateInstructionStatusBar(My.Resources.Updating)
                Dim index As Integer = Misc.ReturnGraphicID(MyGraphicObjects, MultiStepParentCurveGuid1)
                ' The kind string "Emboss" is what later sets IsEmboss handling apart from the
                ' other attach kinds, as far as this class reads it.
                AddAddedHoleEmbossToObject(index, ParentCurve, "Emboss")
                index = Misc.ReturnGraphicID(MyGraphicObjects, MultiStepParentCurveGuid1)
                SetGraphicUpdateFlags(index)
                UpdateUndoBuffer(True, True)
                MultiStepIndex = 0
                Misc.UpdateInstructionStatusBar(My.Resources.AddEmbossStep1)
        End Select
    End Sub

End Class
