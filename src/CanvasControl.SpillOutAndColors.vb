' Handles three canvas actions: clearing key-state flags when a key is released, cancelling the
' current tool or quick-modify session, and applying one color number to a graphic and all its
' descendants. SpillOut relies on UndoOperation, RedoOperation and the top form's selection mode
' to back out of work in progress. ChangeAllColors calls itself on each child graphic.
Imports System.Windows.Forms
Imports System.Drawing
Imports EmbroideryWare

Partial Public Class CanvasControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Every tracked key flag is cleared on any key release, whichever key came up, so a key still
    ''' held loses its pressed state until it is reported again.
    ''' </summary>
    Public Sub CanvasControl_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs)
        SetControlKey(False)
        IsShiftKeyPressed = False
        IsInsertKeyPressed = False
        IsEndKeyPressed = False
        Set1Key(False)
        Set2Key(False)
        IsBKeyPressed = False
    End Sub
    Public Sub SpillOut()
        ' Quick modify takes precedence: it is ended and one undo step is applied, and the mode
        ' switch below is skipped.
        If ActivatedQuickModify Then
            EndQuickModify()
            UndoOperation()
            Exit Sub
        End If
        ' Modes not named in either case are left untouched.
        Select Case CurrentMode
            Case "Selecting", "Scale", "MirrorPointInX", "MirrorPointInY", "MirrorCurveInX", "MirrorCurveInY", _
                 "AlignPointInX", "AlignPointInY", "AlignCurveInX", "AlignCurveInY", "AlignPointToGridXY", _
                 "AlignPointToGridX", "AlignPointToGridY", "ReversePointOrder", "SwapEndpointSameOpposite", "Rotate", _
                 "JoinCurves", "SplitCurves", "AlignCurveInXY", "AlignCurveToGridXY", "AlignCurveToGridX", _
                 "AlignCurveToGridY", "AlignPointInXY", "RemoveGraphic", "AddUnderlay", "AddEndPath", "AddHole", "AddUnion", _
                 "RemoveUnderlay", "RemoveEndPath", "SliceBezier", "MirrorCurveAboutTwoPoints", "ReverseInsideOutside", _
                 "AddTangent", "AddTangetToAllCurves", "RemoveTangent", "AddEmboss", "RemoveLine", "MakeAnchor", "RemoveAnchor", _
                 "AddEquation", "RemoveEquation", "MoveStartStopToANewEndpoint", "Unselecting", "AddObject", "SplitCurvesAtNewPoint", _
                 "ClipGraphicInside", "ClipGraphicOutside", "DeletePointsInside", "DeletePointsOutside", _
                 "TurnLineIntoCurve", "TurnCurveIntoLine", "AddCap", "CreateSatinFromOutline", _
                 "AddAnchorToAllEndpoints", "RemoveAnchorsOnAllEndpoints", _
                 "DeleteLineCurve", "AddShapeCurve", "AddIntersection", "AddSatinShapeCurve", "AddTangentWithOutAdding", _
                 "SkewXYByAmount", "ModifyPoints", "InsertLineBefore", _
                 "AddLineAfter", "InsertCurveBefore", "AddCurveAfter", "Moving", _
                 "AlignPointHorizontally", "AlignPointVertically", "SpacePointsEquallyVertically", _
                 "SpacePointsEquallyHorizontally", "SpacePointsEquallyBoth", "SpaceCurveEquallyVertical", _
                 "SpaceCurveEquallyHorizontal", "SpaceCurveEquallyBoth", _
                 "MoveSelectedPoints", "RotateSelectedPoints", "MoveSelectedChild", "ScaleSelectedChild", "RotateSelectedChild", _
                 "FreeRotate", "ScaleUsingTwoPoints", "CircularPatternSelectCenter", "SelectOffset", _
                 "DynamicSpacingBoth", "DynamicSpacingD1", "DynamicSpacingD2", "DynamicSpacingD1DrivesD2", _
                 "DynamicSpacingD1DrivesNegativeD2", "Pan", "ZoomToArea", "WindowSelect", _
                 "Creating", "CreatingColumn"
                ' An undo immediately followed by a redo leaves the undo position where it was.
                ' The pair runs for every listed mode before the form returns to item selection.
                UndoOperation()
                RedoOperation()
                StartUp.MyTopForm.SelectingItems()
            Case "MirrorYPickDynamicPoint", "MirrorXPickDynamicPoint", "MirrorXYPickDynamicPoint"
                ' The dynamic-point mirror modes skip the undo and redo pair. They turn stitch
                ' generation back on and force a refresh instead.
                SupressStitchGeneration = False
                StartUp.MyTopForm.SelectingItems()
                StartUp.MyTopForm.ForceUpdate()
        End Select
    End Sub

    Public Sub ChangeAllColors(ByRef Graphic As GraphicOject, ByVal ColorNumber As Integer)
        ' A multi-color graphic is never recolored here, and its children are not visited. The
        ' user is warned only while the lettering color control is hidden.
        If Graphic.IsMultiColor Then
            If MyLocalCurrentDocument.MyLetteringColorSelectionControl.Visible = False Then
                MsgBox("This lettering set has multiple colors, modify the colors using Edit Colors in the property list.")
                Exit Sub
            End If
        Else
            Graphic.ColorNumber = ColorNumber
            Graphic.Color = Misc.GetColorFromIndex(Graphic.ColorNumber)
            ' These flags mark the cached path, stitches and thumbnail for rebuilding and queue
            ' the change for undo.
            Graphic.PathNeedsUpdate = True
            Graphic.StitchesPathNeedUpdate = True
            Graphic.ThumbnailNeedsUpdate = True
            Graphic.AddToUndoBuffer = True
            If IsNothing(Graphic.StitchLineInfo) = False Then
                For Each StitchInfo As StitchPointProperties In Graphic.StitchLineInfo
                    ' Each stitch point gets the same index, so stitch colors match the graphic.
                    StitchInfo.ColorNumber = Graphic.ColorNumber
                Next
            End If
            For Each SubGraphic As GraphicOject In Graphic.ChildGraphic
                ' Example: color 3 on a group with two children gives the group and both children
                ' index 3 and the color for index 3.
                ChangeAllColors(SubGraphic, ColorNumber)
            Next
        End If
    End Sub

End Class
