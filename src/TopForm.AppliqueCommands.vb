' Menu and toolbar handlers on the main form that change the stitch type of selected shapes, turn
' them into applique steps, toggle display options and move objects. Most handlers pass the same
' gates in order: an AddUsersToToolbar variant can consume the click, RunHelpVideo can consume it,
' and then the active MDI child and its canvas control must both exist. The applique step methods
' reset each selected graphic object from one DefaultFileGraphicObject entry, tag its AppliqueStep
' and then unselect everything. The duplicate routines copy and paste the selection before
' applying a step. TurnIntoApplique chains all four steps on one shape.
Imports System.Math
Imports EmbroideryWare

Partial Public Class TopForm
    Inherits System.Windows.Forms.Form

    Private Sub RunningStitchMenu_Click(sender As Object, e As EventArgs) Handles RunningStitchMenu.Click
        ' If the toolbar customisation call returns True, it has consumed the click and no command
        ' runs. The same early exit opens most handlers below.
        If AddUsersToToolbar(sender.name) Then Exit Sub
        RunningStitchMenuQuick()
    End Sub

    ''' <summary>
    ''' Public so that it can run without a click event. For every selected graphic object it sets
    ''' the stitch type to "Single" and flags the object for update. It then refreshes the property
    ''' grid and the undo buffer once for the whole batch.
    ''' </summary>
    Public Sub RunningStitchMenuQuick()

        If RunHelpVideo(NameOf(RunningStitchMenuQuick)) Then Exit Sub
        Dim TheMdiChild As MyDocument = ActiveMDIChild

        If IsNothing(TheMdiChild) Then Exit Sub
        If IsNothing(TheMdiChild.MyCanvasControl) Then Exit Sub
        If NothingSelected() Then Exit Sub

        For I = 0 To TheMdiChild.MyCanvasControl.MyGraphicObjects.Count - 1

            Dim TheGraphic As New GraphicOject

            TheGraphic = TheMdiChild.MyCanvasControl.MyGraphicObjects(I)

            If TheGraphic.Selected Then
                TheMdiChild.UpdateStitchType(TheGraphic, "Single")
                TheMdiChild.MyCanvasControl.SetGraphicUpdateFlags(TheGraphic)
            End If

        Next

        TheMdiChild.MyCanvasControl.UpdatePropertyGrid()
        ' Called once after the loop, so converting many objects makes a single undo entry instead
        ' of one per object.
        TheMdiChild.MyCanvasControl.UpdateUndoBuffer(True, False)

        SelectingItems()

    End Sub

    Private Sub ColorsMenu_Click(sender As Object, e As EventArgs) Handles ColorsMenu.Click

        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo(NameOf(ColorsMenu)) Then Exit Sub

        ColorsForm.Show()

    End Sub

    Private Sub DefaultsMenu_Click(sender As Object, e As EventArgs) Handles DefaultsMenu.Click

        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo(NameOf(DefaultsMenu)) Then Exit Sub

        DefaultsForm.ShowDialog()

    End Sub

    Private Sub ControlPointTangentsMenu_Click(sender As Object, e As EventArgs) Handles ControlPointTangentsMenu.Click

        ' The toggle-check variant of the gate is used here because the command itself flips this
        ' menu item's checked state further down.
        If AddUsersToToolbarToggleCheck(sender.name) Then Exit Sub
        If RunHelpVideo(NameOf(ControlPointTangentsMenu)) Then Exit Sub

        Dim TheMdiChild As MyDocument = ActiveMDIChild

        If IsNothing(TheMdiChild) Then Exit Sub
        If IsNothing(TheMdiChild.MyCanvasControl) Then Exit Sub

        ' Leaves the 3D view before the display option changes, as the stitch toggle does further
        ' down.
        Unset3DView()

        ' Sets the opposite of the current check. For example, a click on a checked item calls
        ' SetButtonChecked with False, and the canvas paths are then rebuilt under the new
        ' setting.
        If ControlPointTangentsMenu.Checked Then
            SetButtonChecked(NameOf(ControlPointTangentsMenu), False)
        Else
            SetButtonChecked(NameOf(ControlPointTangentsMenu), True)
        End If

        TheMdiChild.MyCanvasControl.UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()

    End Sub

    Private Sub TabletToolbarMenu_Click(sender As Object, e As EventArgs) Handles FirstToolbarMenu.Click
        ' The toolbar's visibility follows the menu item's Checked state directly. Unlike the
        ' second toolbar handler, there is no toolbar-customisation gate here.
        FirstToolStrip.Visible = FirstToolbarMenu.Checked
    End Sub

    Private Sub SplitCurvesAtNewPointMenu_Click(sender As Object, e As EventArgs) Handles SplitCurvesAtNewEndPointMenu.Click, SplitCurvesAtPointButton.Click

        If AddUsersToToolbar(sender.name) Then Exit Sub
        ActivateSplitCurvesAtNewPoint()

    End Sub

    ''' <summary>
    ''' Puts the canvas into the "SplitCurvesAtNewPoint" interactive mode. The canvas then handles
    ''' the actual split on later mouse input.
    ''' </summary>
    Public Sub ActivateSplitCurvesAtNewPoint()

        If RunHelpVideo(NameOf(ActivateSplitCurvesAtNewPoint)) Then Exit Sub
        Dim TheMdiChild As MyDocument = ActiveMDIChild

        If IsNothing(TheMdiChild) Then Exit Sub
        If IsNothing(TheMdiChild.MyCanvasControl) Then Exit Sub

        SetButtonChecked("SplitCurvesAtNewEndPointMenu,SplitCurvesAtPointButton", True)
        IsOverHighlightedActive = True
        ' Clears the multi-step counter and group id before the mode changes, so the interactive
        ' sequence starts from step 0 and not from state left by an earlier multi-step command.
        TheMdiChild.MyCanvasControl.MultiStepIndex = 0
        TheMdiChild.MyCanvasControl.MultiStepGroupGUID = Nothing
        TheMdiChild.MyCanvasControl.CurrentMode = "SplitCurvesAtNewPoint"

        UpdateInstructionStatusBar(My.Resources.SplitCurvesAtNewPoint)

    End Sub

    Private Sub MeasureMenu_Click(sender As Object, e As EventArgs) Handles MeasureMenu.Click

        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub
        If RunHelpVideo(NameOf(MeasureMenu)) Then Exit Sub

        Dim TheMdiChild As MyDocument = ActiveMDIChild

        If IsNothing(TheMdiChild) Then Exit Sub
        If IsNothing(TheMdiChild.MyCanvasControl) Then Exit Sub

        ' A click while Measure is already checked goes back to selecting items. Otherwise the
        ' other tool buttons are cleared, Measure is checked, the step state is reset and the
        ' canvas enters "Measure" mode showing the first-step instruction.
        If MeasureMenu.Checked Then
            SelectingItems()
        Else
            DeselectToolBoxes()
            SetButtonChecked(NameOf(MeasureMenu), True)
            IsOverHighlightedActive = True
            TheMdiChild.MyCanvasControl.MultiStepIndex = 0
            TheMdiChild.MyCanvasControl.MultiStepGroupGUID = Nothing
            TheMdiChild.MyCanvasControl.CurrentMode = "Measure"
            UpdateInstructionStatusBar(My.Resources.MeasureStep1)
        End If

    End Sub

    Private Sub PlacementLineButton_Click(sender As Object, e As EventArgs) Handles PlacementLineButton.Click

        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub
        If NothingSelected() Then Exit Sub

        PlacementLineAdd(True)

        Exit Sub


    End Sub

    ''' <summary>
    ''' Turns every selected object into a placement line by copying all parameters from default
    ''' entry 1. The cut line, tackdown and top stitch methods below differ only in the entry they
    ''' use (2, 3 and 4) and in the AppliqueStep tag. There is no selection check here, so the
    ''' callers check. With nothing selected the loop changes nothing, but the undo update and
    ''' UnselectAll still run.
    ''' </summary>
    Public Sub PlacementLineAdd(ByVal SaveToUndoBuffer As Boolean)

        If RunHelpVideo(NameOf(PlacementLineAdd)) Then Exit Sub

        Dim TheMdiChild As MyDocument = ActiveMDIChild

        If IsNothing(TheMdiChild) Then Exit Sub
        If IsNothing(TheMdiChild.MyCanvasControl) Then Exit Sub

        For Each TheGraphic As GraphicOject In TheMdiChild.MyCanvasControl.MyGraphicObjects
            If TheGraphic.Selected Then
                ' Closed and Comments are captured before the parameter copy and written back
                ' after it, so the shape keeps its own values for them.
                Dim ClosedFlag As Boolean = TheGraphic.Closed
                Dim comment As String = TheGraphic.Comments

                CopyAllParameters(DefaultFileGraphicObject(1), TheGraphic)
                ' Child graphics are cleared as part of resetting the object to the chosen step.
                TheGraphic.ChildGraphic.Clear()
                TheGraphic.AppliqueStep = "PlacementLine"
                ' Selected is set again after the copy, so the object is still selected when the
                ' update flags are set.
                TheGraphic.Selected = True
                TheGraphic.Closed = ClosedFlag
                TheGraphic.Comments = comment

                TheMdiChild.MyCanvasControl.SetGraphicUpdateFlags(TheGraphic)
            End If

        Next
        ' The same flag is passed for both undo arguments. Callers pass False for intermediate
        ' steps, so that a chain such as TurnIntoApplique records the undo state only on its final
        ' call.
        TheMdiChild.MyCanvasControl.UpdateUndoBuffer(SaveToUndoBuffer, SaveToUndoBuffer)
        ' Unselecting at the end means a caller must reselect before starting another step, which
        ' TurnIntoApplique does through the object index.
        UnselectAll()


    End Sub

    Private Sub CutLineButton_Click(sender As Object, e As EventArgs) Handles CutLineButton.Click

        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub
        If NothingSelected() Then Exit Sub

        CutLineAdd(True)

        Exit Sub


    End Sub

    ''' <summary>
    ''' Same sequence as the placement line method, using default entry 2 and the "CuttingLine" tag.
    ''' </summary>
    Public Sub CutLineAdd(ByVal SaveToUndoBuffer As Boolean)

        If RunHelpVideo(NameOf(CutLineAdd)) Then Exit Sub

        Dim TheMdiChild As MyDocument = ActiveMDIChild

        If IsNothing(TheMdiChild) Then Exit Sub
        If IsNothing(TheMdiChild.MyCanvasControl) Then Exit Sub

        For Each TheGraphic As GraphicOject In TheMdiChild.MyCanvasControl.MyGraphicObjects
            If TheGraphic.Selected Then
                Dim ClosedFlag As Boolean = TheGraphic.Closed
                Dim comment As String = TheGraphic.Comments

                CopyAllParameters(DefaultFileGraphicObject(2), TheGraphic)
                TheGraphic.ChildGraphic.Clear()
                TheGraphic.AppliqueStep = "CuttingLine"
                TheGraphic.Selected = True
                TheGraphic.Closed = ClosedFlag
                TheGraphic.Comments = comment

                TheMdiChild.MyCanvasControl.SetGraphicUpdateFlags(TheGraphic)
            End If

        Next
        TheMdiChild.MyCanvasControl.UpdateUndoBuffer(SaveToUndoBuffer, SaveToUndoBuffer)
        UnselectAll()


    End Sub

    Private Sub TackdownButton_Click(sender As Object, e As EventArgs) Handles TackdownButton.Click

        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub
        If NothingSelected() Then Exit Sub

        TackDownAdd(True)

        Exit Sub

    End Sub

    ''' <summary>
    ''' Same sequence, using default entry 3 and the "Tackdown" tag.
    ''' </summary>
    Public Sub TackDownAdd(ByVal SaveToUndoBuffer As Boolean)

        If RunHelpVideo(NameOf(TackDownAdd)) Then Exit Sub

        Dim TheMdiChild As MyDocument = ActiveMDIChild

        If IsNothing(TheMdiChild) Then Exit Sub
        If IsNothing(TheMdiChild.MyCanvasControl) Then Exit Sub

        For Each TheGraphic As GraphicOject In TheMdiChild.MyCanvasControl.MyGraphicObjects
            If TheGraphic.Selected Then
                Dim ClosedFlag As Boolean = TheGraphic.Closed
                Dim comment As String = TheGraphic.Comments

                CopyAllParameters(DefaultFileGraphicObject(3), TheGraphic)
                TheGraphic.ChildGraphic.Clear()
                TheGraphic.AppliqueStep = "Tackdown"
                TheGraphic.Selected = True
                TheGraphic.Closed = ClosedFlag
                TheGraphic.Comments = comment

                TheMdiChild.MyCanvasControl.SetGraphicUpdateFlags(TheGraphic)
            End If

        Next
        TheMdiChild.MyCanvasControl.UpdateUndoBuffer(SaveToUndoBuffer, SaveToUndoBuffer)
        UnselectAll()


    End Sub

    Private Sub TopStitchesButton_Click(sender As Object, e As EventArgs) Handles TopStitchesButton.Click

        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub
        If NothingSelected() Then Exit Sub

        TopStitchesAdd(True)

        Exit Sub

    End Sub

    ''' <summary>
    ''' Same sequence, using default entry 4 and the "TopStitches" tag. TurnIntoApplique applies it
    ''' to the original shape and not to a copy.
    ''' </summary>
    Public Sub TopStitchesAdd(ByVal SaveToUndoBuffer As Boolean)

        If RunHelpVideo(NameOf(TopStitchesAdd)) Then Exit Sub

        Dim TheMdiChild As MyDocument = ActiveMDIChild

        If IsNothing(TheMdiChild) Then Exit Sub
        If IsNothing(TheMdiChild.MyCanvasControl) Then Exit Sub

        For Each TheGraphic As GraphicOject In TheMdiChild.MyCanvasControl.MyGraphicObjects
            If TheGraphic.Selected Then
                Dim ClosedFlag As Boolean = TheGraphic.Closed
                Dim comment As String = TheGraphic.Comments

                CopyAllParameters(DefaultFileGraphicObject(4), TheGraphic)
                TheGraphic.ChildGraphic.Clear()
                TheGraphic.AppliqueStep = "TopStitches"
                TheGraphic.Selected = True
                TheGraphic.Closed = ClosedFlag
                TheGraphic.Comments = comment

                TheMdiChild.MyCanvasControl.SetGraphicUpdateFlags(TheGraphic)
            End If

        Next
        TheMdiChild.MyCanvasControl.UpdateUndoBuffer(SaveToUndoBuffer, SaveToUndoBuffer)

        UnselectAll()

    End Sub

    Private Sub AppliqueToolbarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SecondToolbarMenu.Click

        If AddUsersToToolbar(sender.name) Then Exit Sub

        ' Like the first toolbar, visibility mirrors the menu item's checked state, but only after
        ' the customisation gate lets the click through.
        SecondToolStrip.Visible = SecondToolbarMenu.Checked
    End Sub

    ''' <summary>
    ''' Finds the first selected object and unselects every object after it, so at most one object
    ''' stays selected. For example, with objects 2 and 5 selected, object 5 is unselected,
    ''' LastItemClicked becomes 1 and the function returns 2. It returns 0 when there is no document
    ''' or canvas, when nothing is selected, and also when object 0 is the first selection.
    ''' </summary>
    Function SetIndexObject() As Integer

        SetIndexObject = 0
        Dim TheMdiChild As MyDocument = ActiveMDIChild

        If IsNothing(TheMdiChild) Then Exit Function
        If IsNothing(TheMdiChild.MyCanvasControl) Then Exit Function

        Dim FoundSelected As Boolean
        For I = 0 To TheMdiChild.MyCanvasControl.MyGraphicObjects.Count - 1
            ' Objects after the first selected one are cleared before their own Selected test, so
            ' the test below only succeeds once.
            If FoundSelected Then TheMdiChild.MyCanvasControl.MyGraphicObjects(I).Selected = False
            If TheMdiChild.MyCanvasControl.MyGraphicObjects(I).Selected Then
                TheMdiChild.MyCanvasControl.LastItemClicked = I - 1
                SetIndexObject = I
                FoundSelected = True
            End If
        Next

    End Function

    Private Sub DuplicateAndMakePlacement_Click(sender As Object, e As EventArgs) Handles DuplicateAndMakePlacementButton.Click

        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub
        If RunHelpVideo(NameOf(DuplicateAndMakePlacementButton)) Then Exit Sub

        Dim TheMdiChild As MyDocument = ActiveMDIChild

        If IsNothing(TheMdiChild) Then Exit Sub
        If IsNothing(TheMdiChild.MyCanvasControl) Then Exit Sub

        If NothingSelected() Then Exit Sub

        DuplicateAndMakePlacementRoutine(True)


    End Sub

    ''' <summary>
    ''' The index from SetIndexObject is not used. The call is made for its effect of reducing the
    ''' selection to one object before the copy. The paste at 0, 0 is followed by the placement line
    ''' step, which acts on whatever is selected once the paste has finished.
    ''' </summary>
    Public Sub DuplicateAndMakePlacementRoutine(ByVal SaveToUndoBuffer As Boolean)

        Dim TheIndex As Integer
        TheIndex = SetIndexObject()
        CopyGraphics()
        Paste(0, 0)
        PlacementLineAdd(SaveToUndoBuffer)


    End Sub

    Private Sub DuplicateAndMakeCutline_Click(sender As Object, e As EventArgs) Handles DuplicateAndMakeCutlineButton.Click

        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub
        If RunHelpVideo(NameOf(DuplicateAndMakeCutlineButton)) Then Exit Sub

        Dim TheMdiChild As MyDocument = ActiveMDIChild

        If IsNothing(TheMdiChild) Then Exit Sub
        If IsNothing(TheMdiChild.MyCanvasControl) Then Exit Sub

        If NothingSelected() Then Exit Sub

        DuplicateAndMakeCutlineRoutine(True)


    End Sub

    ''' <summary>
    ''' Same order as the placement routine, ending with the cut line step.
    ''' </summary>
    Public Sub DuplicateAndMakeCutlineRoutine(ByVal SaveToUndoBuffer As Boolean)

        Dim TheIndex As Integer
        TheIndex = SetIndexObject()
        CopyGraphics()
        Paste(0, 0)
        CutLineAdd(SaveToUndoBuffer)


    End Sub

    Private Sub DuplicateAndMakeTackdown_Click(sender As Object, e As EventArgs) Handles DuplicateAndMakeTackdownButton.Click

        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub
        If RunHelpVideo(NameOf(DuplicateAndMakeTackdownButton)) Then Exit Sub

        Dim TheMdiChild As MyDocument = ActiveMDIChild

        If IsNothing(TheMdiChild) Then Exit Sub
        If IsNothing(TheMdiChild.MyCanvasControl) Then Exit Sub

        If NothingSelected() Then Exit Sub

        DuplicateAndMakeTackdownRoutine(True)


    End Sub

    ''' <summary>
    ''' Same order again, ending with the tackdown step.
    ''' </summary>
    Public Sub DuplicateAndMakeTackdownRoutine(ByVal SaveToUndoBuffer As Boolean)

        Dim TheIndex As Integer
        TheIndex = SetIndexObject()
        CopyGraphics()
        Paste(0, 0)
        TackDownAdd(SaveToUndoBuffer)

    End Sub

    Private Sub ShowOrHideStitchesMenu_Click(sender As Object, e As EventArgs) Handles ShowOrHideStitchesButton.Click

        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub
        If RunHelpVideo(NameOf(ShowOrHideStitchesButton)) Then Exit Sub

        Dim TheMdiChild As MyDocument = ActiveMDIChild

        If IsNothing(TheMdiChild) Then Exit Sub
        If IsNothing(TheMdiChild.MyCanvasControl) Then Exit Sub

        Unset3DView()
        ' Flips the global stitch line display flag, then updates the menu state to match and
        ' redraws the canvas.
        If StitchLines Then
            StitchLines = False
        Else
            StitchLines = True
        End If
        UpdateShowHideStitchesMenu()
        TheMdiChild.MyCanvasControl.RedrawObjectsOnTheCanvas(True)

    End Sub

    Private Sub InverseSelectButton_Click_1(sender As Object, e As EventArgs) Handles InverseSelectButton.Click

        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo(NameOf(InverseSelectButton)) Then Exit Sub

        Dim TheMdiChild As MyDocument = ActiveMDIChild

        If IsNothing(TheMdiChild) Then Exit Sub
        If IsNothing(TheMdiChild.MyCanvasControl) Then Exit Sub

        For I = 0 To TheMdiChild.MyCanvasControl.MyGraphicObjects.Count - 1

            ' Construction lines keep their selection state. Every other object has its selection
            ' flipped and is marked for a path update, so the redraw reflects the new state.
            If Not TheMdiChild.MyCanvasControl.MyGraphicObjects(I).ConstructionLine Then
                If TheMdiChild.MyCanvasControl.MyGraphicObjects(I).Selected Then
                    TheMdiChild.MyCanvasControl.MyGraphicObjects(I).Selected = False
                    TheMdiChild.MyCanvasControl.MyGraphicObjects(I).PathNeedsUpdate = True
                Else
                    TheMdiChild.MyCanvasControl.MyGraphicObjects(I).Selected = True
                    TheMdiChild.MyCanvasControl.MyGraphicObjects(I).PathNeedsUpdate = True

                End If
            End If
        Next

        ' The selection has changed, so the selection tooling is refreshed before the canvas is
        ' redrawn.
        SelectingItems()
        TheMdiChild.MyCanvasControl.RedrawObjectsOnTheCanvas(True)

    End Sub

    Private Sub GridLinesButton_Click(sender As Object, e As EventArgs) Handles GridLinesMenu.Click, GridLinesButton.Click

        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub
        UpdateGridLinesOnOrOff()

    End Sub

    Private Sub OffsetCurveButton_Click(sender As Object, e As EventArgs) Handles OffsetCurveButton.Click, OffsetCurveMenu.Click

        If AddUsersToToolbar(sender.name) Then Exit Sub
        ' The help video key is a fixed string rather than NameOf, so it does not follow either
        ' the button name or the menu name.
        If RunHelpVideo("ShowOffsetGraphicControl") Then Exit Sub

        Dim TheMdiChild As MyDocument = ActiveMDIChild

        If IsNothing(TheMdiChild) Then Exit Sub
        If IsNothing(TheMdiChild.MyCanvasControl) Then Exit Sub

        ' The offset command is delegated to the document's offset graphic control, which is
        ' loaded only after both null checks pass.
        TheMdiChild.MyOffsetGraphicControl.LoadMe()

    End Sub

    Private Sub AddHoleButton_Click(sender As Object, e As EventArgs) Handles AddHoleButton.Click

        If AddUsersToToolbar(sender.name) Then Exit Sub
        AddHoleOptionSelected()

    End Sub

    Private Sub AddGraphicButton_Click(sender As Object, e As EventArgs) Handles AddUnionButton.Click

        If AddUsersToToolbar(sender.name) Then Exit Sub
        AddUnionOption()

    End Sub

    Private Sub DeleteLineOrCurveBeforeButton_Click(sender As Object, e As EventArgs) Handles DeleteEndPointButton.Click

        If AddUsersToToolbar(sender.name) Then Exit Sub
        DeleteLine()

    End Sub

    Private Sub MoveToXOriginButton_Click(sender As Object, e As EventArgs) Handles MoveToXOriginButton.Click

        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo(NameOf(MoveToXOriginButton)) Then Exit Sub

        Dim TheMdiChild As MyDocument = ActiveMDIChild

        If IsNothing(TheMdiChild) Then Exit Sub
        If IsNothing(TheMdiChild.MyCanvasControl) Then Exit Sub

        ' This puts the left edge on X = 0 and leaves Y unchanged. The Y-origin
        ' button swaps these flags.
        Dim MoveX As Boolean = True
        Dim MoveY As Boolean = False
        Dim SetX As Single = 0.0F
        Dim SetY As Single = 0.0F
        MoveObjectsToOrigin(MoveX, MoveY, SetX, SetY, True)
        SelectingItems()

    End Sub

    ''' <summary>
    ''' Uses the same flag values as the left X-origin button but calls the right-hand variant of
    ''' the move routine.
    ''' </summary>
    Private Sub MoveToXOriginRightButton_Click(sender As Object, e As EventArgs) Handles MoveToXOriginRightButton.Click

        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo(NameOf(MoveToXOriginRightButton)) Then Exit Sub

        Dim TheMdiChild As MyDocument = ActiveMDIChild

        If IsNothing(TheMdiChild) Then Exit Sub
        If IsNothing(TheMdiChild.MyCanvasControl) Then Exit Sub

        Dim MoveX As Boolean = True
        Dim MoveY As Boolean = False
        Dim SetX As Single = 0.0F
        Dim SetY As Single = 0.0F
        MoveObjectsToOriginRight(MoveX, MoveY, SetX, SetY, True)
        SelectingItems()

    End Sub

    Private Sub MoveToYOriginButton_Click(sender As Object, e As EventArgs) Handles MoveToYOriginButton.Click

        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo(NameOf(MoveToYOriginButton)) Then Exit Sub

        Dim TheMdiChild As MyDocument = ActiveMDIChild

        If IsNothing(TheMdiChild) Then Exit Sub
        If IsNothing(TheMdiChild.MyCanvasControl) Then Exit Sub

        Dim MoveX As Boolean = False
        Dim MoveY As Boolean = True
        Dim SetX As Single = 0.0F
        Dim SetY As Single = 0.0F
        MoveObjectsToOrigin(MoveX, MoveY, SetX, SetY, True)
        SelectingItems()

    End Sub

    Private Sub MoveToCenterButton_Click(sender As Object, e As EventArgs) Handles MoveToCenterButton.Click

        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo(NameOf(MoveToCenterButton)) Then Exit Sub
        Dim TheMdiChild As MyDocument = ActiveMDIChild

        If IsNothing(TheMdiChild) Then Exit Sub
        If IsNothing(TheMdiChild.MyCanvasControl) Then Exit Sub

        ' The helper object is loaded, asked to move the objects to the centre, and closed, in
        ' that order. The argument passed to CloseClass is chosen inside the helper and is not
        ' interpreted here.
        Dim MoveQuick = New MoveByDimensionClass
        MoveQuick.LoadClass()

        MoveQuick.MoveObjectsToCenter(False)
        MoveQuick.CloseClass(True)

        SelectingItems()

    End Sub

    ''' <summary>
    ''' Builds a full applique set from the first selected shape. The shape itself becomes top
    ''' stitches, and tackdown, cut line and placement line copies are then made from it in that
    ''' order. Only the final placement call saves to the undo buffer, so the earlier steps pass
    ''' False.
    ''' </summary>
    Private Sub TurnIntoApplique_Click(sender As Object, e As EventArgs) Handles TurnIntoAppliqueButton.Click

        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub
        If RunHelpVideo(NameOf(TurnIntoAppliqueButton)) Then Exit Sub

        Dim TheMdiChild As MyDocument = ActiveMDIChild

        If IsNothing(TheMdiChild) Then Exit Sub
        If IsNothing(TheMdiChild.MyCanvasControl) Then Exit Sub

        If NothingSelected() Then Exit Sub

        ' SetIndexObject also reduces the selection to this one object, so only that shape is
        ' converted and duplicated.
        Dim TheIndex As Integer = SetIndexObject()
        TopStitchesAdd(False)

        Try
            ' Each step ends by unselecting everything, so the original shape is reselected by
            ' index before every duplicate routine.
            TheMdiChild.MyCanvasControl.MyGraphicObjects(TheIndex).Selected = True
            DuplicateAndMakeTackdownRoutine(False)
            TheMdiChild.MyCanvasControl.MyGraphicObjects(TheIndex).Selected = True
            DuplicateAndMakeCutlineRoutine(False)
            TheMdiChild.MyCanvasControl.MyGraphicObjects(TheIndex).Selected = True
            ' Any exception in this block ends the sequence without a message. Steps already
            ' completed stay in place, and no undo entry is written unless the last call was
            ' reached.
            DuplicateAndMakePlacementRoutine(True)

        Catch ex As Exception

        End Try

    End Sub

    Private Sub AlignPointXYButton_Click(sender As Object, e As EventArgs) Handles AlignPointXYButton.Click

        If AddUsersToToolbar(sender.name) Then Exit Sub
        ' Forwards to the matching menu item through PerformClick, so the menu item's own handler
        ' runs along with any gates it has.
        AlignPointXYMenu.PerformClick()

    End Sub

    Private Sub AddEmbossButton_Click(sender As Object, e As EventArgs) Handles AddEmbossButton.Click, AddEmbossMenu.Click

        If AddUsersToToolbar(sender.name) Then Exit Sub
        AddEmbossOption()

    End Sub

End Class
