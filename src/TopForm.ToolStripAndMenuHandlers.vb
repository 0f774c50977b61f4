Partial Public Class TopForm
    Inherits System.Windows.Forms.Form

    ' Handlers of the tool strip and menu controls. Each one starts as its siblings do: the click is
    ' first offered to the user-toolbar customisation (AddUsersToToolbar for the mode commands, the
    ' NoCheckChange variant for one-shot commands and text boxes, the ToggleCheck variant for the
    ' toggles that flip their own check state), then to help mode (RunHelpVideo).

#Region "Multi-step modes"

    ''' <summary>
    ''' Arms a multi-step canvas mode as AlignPointToGridInXMenu_Click does: the highlight of the
    ''' graphic under the mouse is turned on, the mode starts at its first step with no group
    ''' carried over, and the status bar shows the first instruction.
    ''' </summary>
    Private Sub ArmCanvasMode(ByVal Mode As String, ByVal Instruction As String)
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        IsOverHighlightedActive = True
        MyDoc.MyCanvasControl.MultiStepIndex = 0
        MyDoc.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
        MyDoc.MyCanvasControl.CurrentMode = Mode
        UpdateInstructionStatusBar(Instruction)
    End Sub

    Private Sub AddLineAfterMenu_Click(sender As Object, e As EventArgs) Handles AddLineAfterMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("AddLineAfter") Then Exit Sub
        If IsNothing(ActiveMdiChild) Then Exit Sub
        ' AddLineAfterButton forwards its click here, so both are checked together.
        SetButtonChecked("AddLineAfterMenu,AddLineAfterButton", True)
        ArmCanvasMode("AddLineAfter", My.Resources.AddLineAfterStep1)
    End Sub

    Private Sub AddCurveAfterMenu_Click(sender As Object, e As EventArgs) Handles AddCurveAfterMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("AddCurveAfter") Then Exit Sub
        ArmCanvasMode("AddCurveAfter", My.Resources.AddCurveAfterStep1)
    End Sub

    Private Sub AlignPointToGridInXYMenu_Click(sender As Object, e As EventArgs) Handles AlignPointToGridInXYMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("AlignPointToGridInXYMenu") Then Exit Sub
        ' The X, Y and XY commands share the first-step prompt; only the mode differs.
        ArmCanvasMode("AlignPointToGridXY", My.Resources.AlignPointToGridStep1)
    End Sub

    Private Sub MirrorCurveAboutTwoPointsMenu_Click(sender As Object, e As EventArgs) Handles MirrorCurveAboutTwoPointsMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("MirrorCurveAboutTwoPointsMenu") Then Exit Sub
        ArmCanvasMode("MirrorCurveAboutTwoPoints", My.Resources.MirrorCurveAboutTwoPointsStep1)
    End Sub

    Private Sub AddTangentMenu_Click(sender As Object, e As EventArgs) Handles AddTangentMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("AddTangentMenu") Then Exit Sub
        ArmCanvasMode("AddTangent", My.Resources.MakeTangent)
    End Sub

    Private Sub RemoveTangentMenu_Click(sender As Object, e As EventArgs) Handles RemoveTangentMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("RemoveTangentMenu") Then Exit Sub
        ArmCanvasMode("RemoveTangent", "Click the point where two curves meet to remove their tangent.")
    End Sub

    Private Sub AddEquationButton_Click(sender As Object, e As EventArgs) Handles AddEquationButton.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("AddEquationButton") Then Exit Sub
        ArmCanvasMode("AddEquation", My.Resources.EquationEditorSelectBasePoint)
    End Sub

    Private Sub RemoveEquationButton_Click(sender As Object, e As EventArgs) Handles RemoveEquationButton.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("RemoveEquationButton") Then Exit Sub
        ArmCanvasMode("RemoveEquation", "Click a point to remove its equation.")
    End Sub

    Private Sub MoveSelectedPointsMenu_Click(sender As Object, e As EventArgs) Handles MoveSelectedPointsMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("MoveSelectedPointsMenu") Then Exit Sub
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) OrElse IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        ' As for rotating selected points: no point is picked yet, and no satin point either.
        MyDoc.MyCanvasControl.MultiPointIndexes.Clear()
        ArmCanvasMode("MoveSelectedPoints", My.Resources.MoveSelectedPointsStep1)
        MyDoc.MyCanvasControl.ManualSatinPointSelected = False
    End Sub

    Private Sub RotateUsingTwoPoints_Click(sender As Object, e As EventArgs) Handles RotateUsingTwoPointsButton.Click, RotateUsingTwoPointsMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("RotateUsingTwoPoints") Then Exit Sub
        If IsNothing(ActiveMdiChild) Then Exit Sub
        SetButtonChecked("RotateUsingTwoPointsMenu,RotateUsingTwoPointsButton", True)
        ArmCanvasMode("FreeRotate", My.Resources.FreeRotateStep1)
    End Sub

    Private Sub ScaleUsingTwoPoints_Click(sender As Object, e As EventArgs) Handles ScaleUsingTwoPointsButton.Click, ScaleUsingTwoPointsMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("ScaleUsingTwoPoints") Then Exit Sub
        If IsNothing(ActiveMdiChild) Then Exit Sub
        SetButtonChecked("ScaleUsingTwoPointsMenu,ScaleUsingTwoPointsButton", True)
        ArmCanvasMode("ScaleUsingTwoPoints", My.Resources.ScaleTwoPointStep1)
    End Sub

    Private Sub SwapEndpointSameOpposite_Click(sender As Object, e As EventArgs) Handles SwapEndpointSameOppositeButton.Click, SwapEndpointSameOppositeMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("SwapEndpointSameOpposite") Then Exit Sub
        If IsNothing(ActiveMdiChild) Then Exit Sub
        SetButtonChecked("SwapEndpointSameOppositeMenu,SwapEndpointSameOppositeButton", True)
        ArmCanvasMode("SwapEndpointSameOpposite", "Click a graphic to swap its last end point between the start side and the opposite side.")
    End Sub

    Private Sub SwapInsideOutsideSatin_Click(sender As Object, e As EventArgs) Handles SwapInsideAndOutsideSatinButton.Click, SwapInsideOutsideSatinLinesMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("SwapInsideOutsideSatinLines") Then Exit Sub
        If IsNothing(ActiveMdiChild) Then Exit Sub
        SetButtonChecked("SwapInsideOutsideSatinLinesMenu,SwapInsideAndOutsideSatinButton", True)
        ArmCanvasMode("ReverseInsideOutside", "Click a satin graphic to swap its inside and outside lines.")
    End Sub

    ''' <summary>
    ''' Opens the point equation panel and puts the canvas in "EquationEditor", where each click
    ''' goes to CanvasControl.EquationEditor.
    ''' </summary>
    Private Sub EquationEditorButton_Click(sender As Object, e As EventArgs) Handles EquationEditorButton.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("EquationEditorButton") Then Exit Sub
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) OrElse IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        MyDoc.MyPointEquationControl.LoadMe()
        ArmCanvasMode("EquationEditor", My.Resources.EquationEditorSelectBasePoint)
    End Sub

    ''' <summary>
    ''' The select-then modes: the next click selects the graphic under the mouse (with its group)
    ''' and then starts the command, through CanvasControl.SelectItemThenEdit, ...Move, ...Rotate
    ''' and ...Scale.
    ''' </summary>
    Private Sub SelectThenButton_Click(sender As Object, e As EventArgs) Handles SelectThenEditButton.Click, SelectThenMoveButton.Click, SelectThenRotateButton.Click, SelectThenScaleButton.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo(sender.name) Then Exit Sub
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) OrElse IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        Select Case sender.name
            Case "SelectThenEditButton"
                MyDoc.MyCanvasControl.CurrentMode = "SelectThenEdit"
            Case "SelectThenMoveButton"
                MyDoc.MyCanvasControl.CurrentMode = "SelectThenMove"
            Case "SelectThenRotateButton"
                MyDoc.MyCanvasControl.CurrentMode = "SelectThenRotate"
            Case "SelectThenScaleButton"
                MyDoc.MyCanvasControl.CurrentMode = "SelectThenScale"
        End Select
        UpdateInstructionStatusBar(My.Resources.SelectStep1)
    End Sub

    ''' <summary>
    ''' The tablet's right mouse button: the same step a right click makes in the multi-step modes.
    ''' </summary>
    Private Sub TableRightMouseButton_Click(sender As Object, e As EventArgs) Handles TableRightMouseButton.Click
        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub
        If RunHelpVideo("TableRightMouseButton") Then Exit Sub
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) OrElse IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        MyDoc.MyCanvasControl.RightMouseButtonPressed()
    End Sub

    Private Sub UpdateAllObjects_Click(sender As Object, e As EventArgs) Handles UpdateAllObjects.Click
        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub
        If RunHelpVideo("UpdateAllObjects") Then Exit Sub
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) OrElse IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        ' Every point equation is worked out again, as the equation panel's Update button does.
        UpdateAllObjectsNow(MyDoc.MyCanvasControl.MyGraphicObjects)
        MyDoc.MyCanvasControl.UpdateUndoBuffer(True, True)
    End Sub

    Private Sub InOutButton_Click(sender As Object, e As EventArgs) Handles InButton.Click, OutButton.Click, BothButton.Click, NoneButton.Click
        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub
        If RunHelpVideo(sender.name) Then Exit Sub
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) OrElse IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        ' The same offsets as the IN, OUT, BOTH and NONE buttons of the point equation panel.
        Select Case sender.name
            Case "InButton"
                MyDoc.MyCanvasControl.SetInOutOffsets(5, 0)
            Case "OutButton"
                MyDoc.MyCanvasControl.SetInOutOffsets(0, 5)
            Case "BothButton"
                MyDoc.MyCanvasControl.SetInOutOffsets(5, 5)
            Case "NoneButton"
                MyDoc.MyCanvasControl.SetInOutOffsets(0, 0)
        End Select
        MyDoc.MyCanvasControl.UpdateUndoBuffer(True, True)
    End Sub

#End Region

#Region "Drawing"

    Private Sub LineColumnButton_Click(sender As Object, e As EventArgs) Handles LineColumnButton.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("ActivateCreatingLineColumnMode") Then Exit Sub
        ActivateColumnMode("CreatingColumnLine")
    End Sub

    Private Sub CurveColumnButton_Click(sender As Object, e As EventArgs) Handles CurveColumnButton.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("ActivateCreatingCurveColumnMode") Then Exit Sub
        ActivateColumnMode("CreatingColumnCurve")
    End Sub

    ''' <summary>
    ''' Starts drawing a column, as CurvedColumnThroughPointsButton_Click does. Switching between
    ''' the line and the curve column while drawing one (Space) keeps the column and its progress;
    ''' otherwise a line being drawn is finished first and a new column is started.
    ''' </summary>
    Private Sub ActivateColumnMode(ByVal ColumnMode As String)
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        If MyDoc.MyCanvasControl.CurrentMode <> "CreatingColumn" Then
            If MyDoc.MyCanvasControl.CurrentMode = "Creating" Then
                DoneDrawingAddGraphicToList(MyDoc.MyCanvasControl, True, False, False)
            End If
            UnselectAll()
            MyDoc.MyCanvasControl.MyCurrentGraphObject = CreateNewGraphObject()
            MyDoc.MyCanvasControl.CurrentColumnPoint = 0
            MyDoc.MyCanvasControl.ResetBezierPoints()
            MyDoc.MyCanvasControl.ClearColumnPoints()
        End If
        MyDoc.MyCanvasControl.CurrentMode = "CreatingColumn"
        MyDoc.MyCanvasControl.LastMode = ColumnMode
        ' An even point count means the inside edge is next.
        If ColumnMode = "CreatingColumnCurve" Then
            If IsOdd(MyDoc.MyCanvasControl.CurrentColumnPoint) Then
                UpdateInstructionStatusBar(My.Resources.OutsideCurveColumnEndPoint)
            Else
                UpdateInstructionStatusBar(My.Resources.InsideCurveColumnEndPoint)
            End If
        Else
            If IsOdd(MyDoc.MyCanvasControl.CurrentColumnPoint) Then
                UpdateInstructionStatusBar(My.Resources.OutsideLineColumnEndPoint)
            Else
                UpdateInstructionStatusBar(My.Resources.InsideLineColumnEndPoint)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Draws a construction line: a line tool whose graphic DoneDrawingAddGraphicToList gives the
    ''' "Construction" type, which is shown but not stitched.
    ''' </summary>
    Private Sub ConstructionLineButton_Click(sender As Object, e As EventArgs) Handles ConstructionLineButton.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("ConstructionLineButton") Then Exit Sub
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        If MyDoc.MyCanvasControl.CurrentMode <> "Creating" Then
            If MyDoc.MyCanvasControl.CurrentMode = "CreatingColumn" Then
                DoneDrawingAddGraphicToList(MyDoc.MyCanvasControl, True, False, False)
            End If
            UnselectAll()
            MyDoc.MyCanvasControl.MyCurrentGraphObject = CreateNewGraphObject()
        End If
        UpdateInstructionStatusBar(My.Resources.LineCreateStep1)
        MyDoc.MyCanvasControl.CurrentMode = "Creating"
        MyDoc.MyCanvasControl.LastMode = "CreatingConstructionLine"
    End Sub

    Private Sub CreatingCircle_Click(sender As Object, e As EventArgs) Handles CreatingCircle.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("CreatingCircle") Then Exit Sub
        ActivateSpecialShapeMode("CreatingCircleClosed")
    End Sub

    ''' <summary>
    ''' Removes the last point of the graphic being drawn, as the D key does.
    ''' </summary>
    Private Sub DeleteLastPointButton_Click(sender As Object, e As EventArgs) Handles DeleteLastPointButton.Click
        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub
        If RunHelpVideo("DeleteLastPointButton") Then Exit Sub
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) OrElse IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl.MyCurrentGraphObject) Then Exit Sub
        Select Case MyDoc.MyCanvasControl.CurrentMode
            Case "Creating", "Freehand"
                MyDoc.MyCanvasControl.DeleteLastPointLineOrCurve()
            Case "CreatingColumn"
                MyDoc.MyCanvasControl.DeleteLastPointLineOrCurveColumn()
            Case Else
                Exit Sub
        End Select
        MyDoc.MyCanvasControl.MyCurrentGraphObject.PathNeedsUpdate = True
        MyDoc.MyCanvasControl.DrawGraphicBeingCreated(MyDoc.MyCanvasControl.MyCurrentGraphObject)
    End Sub

    ''' <summary>
    ''' Ends the drawing, as the Return key does.
    ''' </summary>
    Private Sub EndDrawingSingle_Click(sender As Object, e As EventArgs) Handles OKButton.Click, EndDrawingSingleMenu.Click
        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub
        If RunHelpVideo("OKButton") Then Exit Sub
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) OrElse IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        Dim MyCanvas As CanvasControl = MyDoc.MyCanvasControl
        DoneDrawingAddGraphicToList(MyCanvas)
    End Sub

    ''' <summary>
    ''' Ends the drawing and starts another of the same kind, as Shift+Return does.
    ''' </summary>
    Private Sub EndDrawingSingleCreateAnother_Click(sender As Object, e As EventArgs) Handles OKContinueButton.Click, EndDrawingSingleCreateAnotherMenu.Click
        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub
        If RunHelpVideo("OKContinueButton") Then Exit Sub
        If IsNothing(ActiveMdiChild) Then Exit Sub
        DoneAddgraphicToListAndStartANewGraphic()
    End Sub

    ''' <summary>
    ''' Ends the drawing as a double stitch and starts another of the same kind, as Ctrl+Return
    ''' does.
    ''' </summary>
    Private Sub EndDrawingDoubleCreateAnother_Click(sender As Object, e As EventArgs) Handles OKContinueDoubleStitchButton.Click, EndDrawingDoubleCreateAnotherMenu.Click
        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub
        If RunHelpVideo("OKContinueDoubleStitchButton") Then Exit Sub
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) OrElse IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl.MyCurrentGraphObject) Then Exit Sub
        MyDoc.MyCanvasControl.MyCurrentGraphObject.TypeOfStichLine = "Double"
        DoneAddgraphicToListAndStartANewGraphic()
    End Sub

    ''' <summary>
    ''' Ends the drawing, keeps the new graphic selected and starts editing its points.
    ''' </summary>
    Private Sub EndDrawingSingleAndEditPoints_Click(sender As Object, e As EventArgs) Handles OKThenEditPointsButton.Click, EndDrawingSingleAndEditPointsMenu.Click
        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub
        If RunHelpVideo("OKThenEditPointsButton") Then Exit Sub
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) OrElse IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        Dim MyCanvas As CanvasControl = MyDoc.MyCanvasControl
        DoneDrawingAddGraphicToList(MyCanvas, True, False, True, EditPointsAfter:=True)
    End Sub

    ''' <summary>
    ''' Ends the drawing and gives the new graphic the stitch type the item names: the routine
    ''' of that stitch type runs on the new graphic alone, selected for it, as it would from its
    ''' own menu on a selection. A drawing that is not finished (fewer than two points, or no
    ''' drawing at all) gets nothing.
    ''' </summary>
    Private Sub EndDrawingWithStitchType_Click(sender As Object, e As EventArgs) Handles EndDrawingAutoSatinMenu.Click, EndDrawingLineSatinsMenu.Click, EndDrawingLetteringMenu.Click, EndDrawingEnvelopeLetteringMenu.Click, EndDrawingStitchPatternMenu.Click, EndDrawingMotifFillMenu.Click, EndDrawingFillUnderlayMenu.Click, EndDrawingFillTopStitchesMenu.Click, EndDrawingFillTopStitchesAndUnderlayMenu.Click
        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub
        If RunHelpVideo(sender.name) Then Exit Sub
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) OrElse IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        Dim MyCanvas As CanvasControl = MyDoc.MyCanvasControl
        Dim NewGraphic As GraphicOject = MyCanvas.MyCurrentGraphObject
        If IsNothing(NewGraphic) Then Exit Sub

        DoneDrawingAddGraphicToList(MyCanvas)
        If Not MyCanvas.MyGraphicObjects.Contains(NewGraphic) Then Exit Sub

        UnselectAll()
        NewGraphic.Selected = True
        Select Case sender.name
            Case "EndDrawingAutoSatinMenu"
                AutomaticSatin()
            Case "EndDrawingLineSatinsMenu"
                LineSatins()
            Case "EndDrawingLetteringMenu"
                LetteringQuickMenu()
            Case "EndDrawingEnvelopeLetteringMenu"
                EnvelopeLetteringQuickMenu()
            Case "EndDrawingStitchPatternMenu"
                StitchPatternQuickMenu()
            Case "EndDrawingMotifFillMenu"
                MotiffFillQuickMenu()
            Case "EndDrawingFillUnderlayMenu"
                AddFillUnderlay()
            Case "EndDrawingFillTopStitchesMenu"
                AddFillTopStitches()
            Case "EndDrawingFillTopStitchesAndUnderlayMenu"
                FillTopStitchesAndUnderlay()
        End Select
    End Sub

#End Region

#Region "Editing"

    Private Sub DuplicateButton_Click(sender As Object, e As EventArgs) Handles DuplicateButton.Click, DuplicateMenu.Click
        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub
        If RunHelpVideo("DuplicateButton") Then Exit Sub
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) OrElse IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        If NothingSelected() Then Exit Sub
        ' The copies are pasted on top of the originals and stay selected.
        CopyGraphics()
        Paste(0, 0)
        MyDoc.MyCanvasControl.UpdateUndoBuffer(True, True)
        SelectingItems()
    End Sub

    Private Sub DuplicateAndMakeSatin_Click(sender As Object, e As EventArgs) Handles DuplicateAndMakeSatinButton.Click
        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub
        If RunHelpVideo(NameOf(DuplicateAndMakeSatinButton)) Then Exit Sub
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) OrElse IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        If NothingSelected() Then Exit Sub
        ' As the other duplicate-and-make commands: one graphic is copied, and the copy gets the
        ' stitch type.
        SetIndexObject()
        CopyGraphics()
        Paste(0, 0)
        AutomaticSatin()
    End Sub

    Private Sub DuplicateAndMakeSingle_Click(sender As Object, e As EventArgs) Handles DuplicateAndMakeSingleButton.Click
        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub
        If RunHelpVideo(NameOf(DuplicateAndMakeSingleButton)) Then Exit Sub
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) OrElse IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        If NothingSelected() Then Exit Sub
        SetIndexObject()
        CopyGraphics()
        Paste(0, 0)
        RunningStitchMenuQuick()
    End Sub

    ''' <summary>
    ''' Moves the selection by the nudge distance, as the arrow keys do.
    ''' </summary>
    Private Sub NudgeButton_Click(sender As Object, e As EventArgs) Handles NudgeLeftButton.Click, NudgeRightButton.Click, NudgeUpButton.Click, NudgeDownButton.Click
        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub
        If RunHelpVideo(sender.name) Then Exit Sub
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) OrElse IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        Select Case sender.name
            Case "NudgeLeftButton"
                MyDoc.MyCanvasControl.NudgeObjects(-AppSettings.MoveByDimension.NudgeX, 0)
            Case "NudgeRightButton"
                MyDoc.MyCanvasControl.NudgeObjects(AppSettings.MoveByDimension.NudgeX, 0)
            Case "NudgeUpButton"
                MyDoc.MyCanvasControl.NudgeObjects(0, -AppSettings.MoveByDimension.NudgeY)
            Case "NudgeDownButton"
                MyDoc.MyCanvasControl.NudgeObjects(0, AppSettings.MoveByDimension.NudgeY)
        End Select
    End Sub

    Private Sub PasteGraphicsToStitchPatternFileMenu_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PasteGraphicsToStitchPatternFileMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("PasteGraphicsToStitchPatternFileMenu") Then Exit Sub

        ' As PasteStitchesToStitchPatternFileMenu_Click, with the copied graphics instead of the
        ' copied stitches.
        Try
            If CheckStitchPattern(MyCutCopyPasteGraphic) Then
                SelectingItems()
                Dim SaveFileDialog1 As SaveFileDialog = New SaveFileDialog()
                SaveFileDialog1.Title = "Save stich pattern"
                SaveFileDialog1.Filter = "Stitch Pattern files (*.stipat)|*.stipat"
                If System.IO.Directory.Exists(CommonApplicationDataFolderLocation & "\StitchPatterns") Then
                    SaveFileDialog1.InitialDirectory = CommonApplicationDataFolderLocation & "\StitchPatterns"
                End If
                If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                    If SaveFileDialog1.FileName <> "" Then
                        SaveStitches(SaveFileDialog1.FileName, MyCutCopyPasteGraphic)
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("Exception:" & ex.ToString, "Save error:")
        End Try

        SelectingItems()
    End Sub

    Private Sub CheckMissingStartPathsAllMenu_Click(sender As Object, e As EventArgs) Handles CheckMissingStartPathsAllMenu.Click
        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub
        If RunHelpVideo("CheckMissingStartPathsAllMenu") Then Exit Sub
        CheckForMissingStartPaths(True)
    End Sub

#End Region

#Region "Display"

    ''' <summary>
    ''' The display toggles of the show/hide menu: the item's check state is flipped here (the
    ''' items have no CheckOnClick), and the canvas, which reads it, is drawn again.
    ''' </summary>
    Private Sub DisplayToggleMenu_Click(sender As Object, e As EventArgs) Handles GraphicIDsMenu.Click, RulerMenu.Click, FillPathHandlesMenuItem.Click, StitchDistanceIndicatorMenu.Click
        If AddUsersToToolbarToggleCheck(sender.name) Then Exit Sub
        If RunHelpVideo(sender.name) Then Exit Sub
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        Unset3DView()
        If CType(sender, ToolStripMenuItem).Checked Then
            SetButtonChecked(sender.name, False)
        Else
            SetButtonChecked(sender.name, True)
        End If
        MyDoc.MyCanvasControl.UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
    End Sub

    ''' <summary>
    ''' The virtual Ctrl, 1 and 2 keys (for a tablet without a keyboard): each click turns the key
    ''' on or off, as holding it down would.
    ''' </summary>
    Private Sub KeyboardKeyMenu_Click(sender As Object, e As EventArgs) Handles CtrlMenu.Click, Key1Menu.Click, Key2Menu.Click
        If AddUsersToToolbarToggleCheck(sender.name) Then Exit Sub
        If RunHelpVideo(sender.name) Then Exit Sub
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) OrElse IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        Select Case sender.name
            Case "CtrlMenu"
                MyDoc.MyCanvasControl.SetControlKey(Not IsControlKeyPressed)
            Case "Key1Menu"
                MyDoc.MyCanvasControl.Set1Key(Not Is1KeyPressed)
            Case "Key2Menu"
                MyDoc.MyCanvasControl.Set2Key(Not Is2KeyPressed)
        End Select
    End Sub

    Private Sub FourthToolbarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FourthToolbarToolStripMenuItem.Click
        ' The toolbar's visibility follows the Checked value the menu item has when Click is
        ' raised.
        FourthToolStrip.Visible = FourthToolbarToolStripMenuItem.Checked
    End Sub

    Private Sub UsersToolbarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UsersToolbarToolStripMenuItem.Click
        ' The menu item stands for the first user toolbar, as in UpdateToolbars.
        UsersToolStrip1.Visible = UsersToolbarToolStripMenuItem.Checked
    End Sub

    Private Sub Set720WindowSizeMenu_Click(sender As Object, e As EventArgs) Handles Set720WindowSizeMenu.Click
        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub
        WindowState = FormWindowState.Normal
        Size = New Size(1280, 720)
    End Sub

    Private Sub Set1080WindowSizeMenu_Click(sender As Object, e As EventArgs) Handles Set1080WindowSizeMenu.Click
        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub
        WindowState = FormWindowState.Normal
        Size = New Size(1920, 1080)
    End Sub

#End Region

#Region "Zoom"

    ''' <summary>
    ''' Sets the zoom and keeps the design point at the centre of the canvas where it is, as ZoomIn
    ''' does. The zoom box shows the zoom times the calibration value.
    ''' </summary>
    Private Sub SetZoomKeepingCentre(ByVal NewZoomValue As Single)
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        Dim MyCentre As New PointF(MyDoc.MyCanvasControl.Width / 2, MyDoc.MyCanvasControl.Height / 2)
        Dim OldPoint As PointF = MyDoc.MyCanvasControl.GetTransformedMousePoint(MyCentre)
        MyDoc.MyCanvasControl.CurrentZoomValue = NewZoomValue
        Dim NewMouse As PointF = MyDoc.MyCanvasControl.GetMousePoint(OldPoint)
        MyDoc.MyCanvasControl.SetCanvasStart(NewMouse)
        SetTextBoxText("ZoomTextBox", Format(MyDoc.MyCanvasControl.CurrentZoomValue * AppSettings.CalibrationValue, "0"))
        UpdateZoom()
    End Sub

    Private Sub OneHunderedZoomButton_Click(sender As Object, e As EventArgs) Handles OneHunderedZoomButton.Click
        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub
        If RunHelpVideo("OneHunderedZoomButton") Then Exit Sub
        SetZoomKeepingCentre(100 / AppSettings.CalibrationValue)
    End Sub

    Private Sub SixHundredZoomButton_Click(sender As Object, e As EventArgs) Handles SixHundredZoomButton.Click
        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub
        If RunHelpVideo("SixHundredZoomButton") Then Exit Sub
        SetZoomKeepingCentre(600 / AppSettings.CalibrationValue)
    End Sub

    Private Sub ZoomTextBox_Click(sender As Object, e As EventArgs) Handles ZoomTextBox.Click
        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub
        If RunHelpVideo("ZoomTextBox") Then Exit Sub
        ZoomTextBox.SelectAll()
    End Sub

    Private Sub ZoomTextBox_KeyDown(sender As Object, e As KeyEventArgs) Handles ZoomTextBox.KeyDown
        ' Enter applies the zoom on KeyUp; the text box itself does nothing with it.
        If e.KeyCode = Keys.Enter Then e.SuppressKeyPress = True
    End Sub

    ''' <summary>
    ''' Enter applies the zoom typed in percent: the inverse of the zoom box's display.
    ''' </summary>
    Private Sub ZoomTextBox_KeyUp(sender As Object, e As KeyEventArgs) Handles ZoomTextBox.KeyUp
        If e.KeyCode <> Keys.Enter Then Exit Sub
        If Val(ZoomTextBox.Text) <= 0 Then Exit Sub
        SetZoomKeepingCentre(Val(ZoomTextBox.Text) / AppSettings.CalibrationValue)
    End Sub

    ''' <summary>
    ''' After calibrating, the zoom shown is kept, so 100 is the real size on the new calibration.
    ''' </summary>
    Private Sub CalibrateScreenSizeMenu_Click(sender As Object, e As EventArgs) Handles CalibrateScreenSizeMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo(NameOf(CalibrateScreenSizeMenu)) Then Exit Sub
        Dim ShownZoom As Single = Val(ZoomTextBox.Text)
        CalibrateScreenForm.ShowDialog()
        If ShownZoom > 0 Then SetZoomKeepingCentre(ShownZoom / AppSettings.CalibrationValue)
    End Sub

#End Region

#Region "Tool text boxes"

    ''' <summary>
    ''' A click in one of the tools' text boxes: it can be put on a user toolbar, or its help
    ''' played. The tool in use stays as it is.
    ''' </summary>
    Private Sub ParameterTextBox_Click(sender As Object, e As EventArgs) Handles AddEndPointsNumberTextBox.Click, AddEndPointsRatioTextBox.Click, FreehandCurvesDistanceTextBox.Click, FreehandLengthTextBox.Click, FreehandStitchesByMinuteTextBox.Click, InnerDiameterRatioTextBox.Click, NumberOfPointsTextbox.Click, ObjectSecondaryPointScaleTextbox.Click, RotateAngleTextBox.Click, ScaleThisAmountXTextBox.Click, ScaleThisAmountYTextBox.Click, WidthScaleTextBox.Click
        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub
        If RunHelpVideo(sender.name) Then Exit Sub
    End Sub

    ''' <summary>
    ''' Typing in a tool's text box: the value goes to the setting it feeds (the settings saved
    ''' with the defaults, StartUp.SaveDefaultsData), and the text to the box's user-toolbar
    ''' copies. The rotation angle is stored with the opposite sign to the one shown. The freehand
    ''' boxes have no setting; the freehand tools read them as they draw.
    ''' </summary>
    Private Sub ParameterTextBox_KeyUp(sender As Object, e As KeyEventArgs) Handles AddEndPointsNumberTextBox.KeyUp, AddEndPointsRatioTextBox.KeyUp, FreehandCurvesDistanceTextBox.KeyUp, FreehandLengthTextBox.KeyUp, FreehandStitchesByMinuteTextBox.KeyUp, InnerDiameterRatioTextBox.KeyUp, NumberOfPointsTextbox.KeyUp, ObjectSecondaryPointScaleTextbox.KeyUp, RotateAngleTextBox.KeyUp, ScaleThisAmountXTextBox.KeyUp, ScaleThisAmountYTextBox.KeyUp, WidthScaleTextBox.KeyUp
        Dim MyValue As Double = Val(sender.Text)
        Select Case sender.name
            Case "AddEndPointsNumberTextBox"
                AppSettings.Defaults.AddEndPointsNumber = CInt(MyValue)
            Case "AddEndPointsRatioTextBox"
                AppSettings.Defaults.AddEndPointsPercentage = MyValue
            Case "InnerDiameterRatioTextBox"
                AppSettings.Defaults.InnerDiameterRatio = MyValue
            Case "NumberOfPointsTextbox"
                AppSettings.Defaults.NumberOfPoints = CInt(MyValue)
            Case "ObjectSecondaryPointScaleTextbox"
                AppSettings.Defaults.ObjectSecondaryPointScale = MyValue
            Case "RotateAngleTextBox"
                AppSettings.Defaults.RotationAngle = -MyValue
            Case "ScaleThisAmountXTextBox"
                AppSettings.Defaults.ObjectScale = MyValue
            Case "ScaleThisAmountYTextBox"
                AppSettings.Defaults.ObjectYScale = MyValue
            Case "WidthScaleTextBox"
                AppSettings.Defaults.WidthScale = MyValue
        End Select
        SetTextBoxText(sender.name, sender.Text)
    End Sub

#End Region

#Region "User toolbars"

    ''' <summary>
    ''' Arms the add mode for the user toolbar of the button: the next command clicked is copied
    ''' onto that toolbar (CustomiseUserToolbar). A second click while the mode is on ends it.
    ''' </summary>
    Private Sub AddItemToUserToolbarButton_Click(sender As Object, e As EventArgs) Handles AddItemToUserToolbar1Button.Click, AddItemToUserToolbar2Button.Click, AddItemToUserToolbar3Button.Click, AddItemToUserToolbar4Button.Click
        If RunHelpVideo("AddUserToolbarButton") Then Exit Sub
        If AddCommandSelected = True Then
            EndUserToolbarMode()
        Else
            SetButtonChecked(sender.name, True)
            AddCommandSelected = True
            StartUp.UserToolBarName = sender.name
        End If
    End Sub

    ''' <summary>
    ''' Arms the remove mode for the user toolbar of the button: the next command clicked, or its
    ''' copy on that toolbar, is taken off it. A second click while the mode is on ends it.
    ''' </summary>
    Private Sub RemoveItemFromUserToolbarButton_Click(sender As Object, e As EventArgs) Handles RemoveItemFromUserToolbar1Button.Click, RemoveItemFromUserToolbar2Button.Click, RemoveItemFromUserToolbar3Button.Click, RemoveItemFromUserToolbar4Button.Click
        If RunHelpVideo("RemoveUserToolbarButton") Then Exit Sub
        If RemoveCommandSelected = True Then
            EndUserToolbarMode()
        Else
            SetButtonChecked(sender.name, True)
            RemoveCommandSelected = True
            StartUp.UserToolBarName = sender.name
        End If
    End Sub

    ''' <summary>
    ''' A toolbar's own separator adds a separator to that toolbar.
    ''' </summary>
    Private Sub UserToolbarSeperator_Click(sender As Object, e As EventArgs) Handles UserToolbar1Seperator.Click, UserToolbar2Seperator.Click, UserToolbar3Seperator.Click, UserToolbar4Seperator.Click
        Dim Added As Boolean
        Added = AddUsersToToolbar(sender.name)
    End Sub

#End Region

#Region "Files, layout and links"

    Private Sub OpenCustomFileMenu_Click(sender As Object, e As EventArgs) Handles OpenEdgePatternMenu.Click, OpenFillGradientMenu.Click, OpenFillPatternMenu.Click, OpenStitchPatternMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo(sender.name) Then Exit Sub
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        Select Case sender.name
            Case "OpenEdgePatternMenu"
                OpenOptions(1)
            Case "OpenFillGradientMenu"
                OpenOptions(2)
            Case "OpenFillPatternMenu"
                OpenOptions(3)
            Case "OpenStitchPatternMenu"
                OpenOptions(4)
        End Select
    End Sub

    Private Sub SaveAsCustomFileMenu_Click(sender As Object, e As EventArgs) Handles SaveAsEdgePatternMenu.Click, SaveAsFillGradientMenu.Click, SaveAsFillPatternMenu.Click, SaveAsStitchPatternMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo(sender.name) Then Exit Sub
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        Select Case sender.name
            Case "SaveAsEdgePatternMenu"
                SaveAsOptions(1, MyDoc.Text, MyDoc.MyCanvasControl.MyGraphicObjects)
            Case "SaveAsFillGradientMenu"
                SaveAsOptions(2, MyDoc.Text, MyDoc.MyCanvasControl.MyGraphicObjects)
            Case "SaveAsFillPatternMenu"
                SaveAsOptions(3, MyDoc.Text, MyDoc.MyCanvasControl.MyGraphicObjects)
            Case "SaveAsStitchPatternMenu"
                SaveAsOptions(4, MyDoc.Text, MyDoc.MyCanvasControl.MyGraphicObjects)
        End Select
    End Sub

    ''' <summary>
    ''' Installs the lettering, fill pattern and stitch pattern files of the zip files in a folder
    ''' the user picks.
    ''' </summary>
    Private Sub InstallLetteringAndPatternFilesMenu_Click(sender As Object, e As EventArgs) Handles InstallLetteringAndPatternFilesMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo(NameOf(InstallLetteringAndPatternFilesMenu)) Then Exit Sub
        Dim MyFolderBrowserDialog As New FolderBrowserDialog
        MyFolderBrowserDialog.Description = "Select the folder that holds the lettering and pattern zip files."
        If MyFolderBrowserDialog.ShowDialog() = DialogResult.OK Then
            ExtractZipFiles(MyFolderBrowserDialog.SelectedPath)
        End If
    End Sub

    Private Sub ToolStripLayoutMenuItem_Click(sender As Object, e As EventArgs) Handles ToolStripLayoutMenuItem.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo(NameOf(ToolStripLayoutMenuItem)) Then Exit Sub
        ToolStripConfiguration.ShowDialog()
    End Sub

    Private Sub RightClickLayoutMenuItem_Click(sender As Object, e As EventArgs) Handles RightClickLayoutMenuItem.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo(NameOf(RightClickLayoutMenuItem)) Then Exit Sub
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        MyDoc.MyRightClickConfigurationControl.LoadMe()
    End Sub

    Private Sub FacebookPageMenu_Click(ByVal sender As Object, ByVal e As EventArgs) Handles FacebookPageMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        System.Diagnostics.Process.Start("https://www.facebook.com/examplepage")
    End Sub

    Private Sub FacebookGroupMenu_Click(ByVal sender As Object, ByVal e As EventArgs) Handles FacebookGroupMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        System.Diagnostics.Process.Start("https://www.facebook.com/groups/000000000000000/")
    End Sub

    Private Sub TwitterMenu_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TwitterMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        System.Diagnostics.Process.Start("https://twitter.com/example_account")
    End Sub

    Private Sub StoreMenu_Click(ByVal sender As Object, ByVal e As EventArgs) Handles StoreMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        System.Diagnostics.Process.Start("https://www.vendor.example/product-category/digitizing-software/")
    End Sub

    ''' <summary>
    ''' A test window that shows the WPF canvas (WPFCanvasControl) in a Windows Forms window.
    ''' </summary>
    Private Sub WpfFormToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles WpfFormToolStripMenuItem.Click
        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub
        If RunHelpVideo("WpfFormToolStripMenuItem") Then Exit Sub
        Dim MyWpfForm As New Form
        MyWpfForm.Text = "WPF Canvas"
        MyWpfForm.Size = New Size(800, 500)
        Dim MyElementHost As New System.Windows.Forms.Integration.ElementHost
        MyElementHost.Dock = DockStyle.Fill
        MyElementHost.Child = New WPFCanvasControl
        MyWpfForm.Controls.Add(MyElementHost)
        MyWpfForm.Show(Me)
    End Sub

#End Region

#Region "Letters (engineering)"

    Private Sub CheckLettersButton_Click(sender As Object, e As EventArgs) Handles CheckLettersButton.Click
        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub
        If RunHelpVideo("CheckLettersButton") Then Exit Sub
        ' Stops at the first letter with missing start paths and leaves it open for editing.
        CheckForMissingStartPaths(False)
    End Sub

    ''' <summary>
    ''' Lists each letter of the lettering set in the active document with its number of objects
    ''' and how many of them have no stitches.
    ''' </summary>
    Private Sub InspectLettersToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InspectLettersToolStripMenuItem.Click
        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub
        If RunHelpVideo("InspectLettersToolStripMenuItem") Then Exit Sub
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        Dim MyReport As String = ""
        For Each MyLetter As GraphicOject In MyDoc.MyCanvasControl.MyGraphicObjects
            Dim NoStitches As Integer = 0
            For Each MyChildGraphic As GraphicOject In MyLetter.ChildGraphic
                If IsNothing(MyChildGraphic.StichLinePoints) OrElse MyChildGraphic.StichLinePoints.Count = 0 Then NoStitches += 1
            Next
            MyReport &= "Letter " & MyLetter.LetterID & ": " & MyLetter.ChildGraphic.Count & " objects, " & NoStitches & " without stitches" & vbCrLf
        Next
        MsgBox(MyReport)
    End Sub

    ''' <summary>
    ''' Removes the objects a letter holds more than once (the same points as an earlier object of
    ''' that letter).
    ''' </summary>
    Private Sub CleanLettersOfMultipleChildObjectsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CleanLettersOfMultipleChildObjectsToolStripMenuItem.Click
        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub
        If RunHelpVideo("CleanLettersOfMultipleChildObjectsToolStripMenuItem") Then Exit Sub
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        If MyDoc.EditingLetter Then Exit Sub
        Dim RemovedObjects As Integer = 0
        For Each MyLetter As GraphicOject In MyDoc.MyCanvasControl.MyGraphicObjects
            For i As Integer = MyLetter.ChildGraphic.Count - 1 To 1 Step -1
                For j As Integer = 0 To i - 1
                    If MyLetter.ChildGraphic(i).PathPoints.SequenceEqual(MyLetter.ChildGraphic(j).PathPoints) Then
                        MyLetter.ChildGraphic.RemoveAt(i)
                        RemovedObjects += 1
                        MyDoc.MyCanvasControl.SetGraphicUpdateFlags(MyLetter)
                        Exit For
                    End If
                Next
            Next
        Next
        MyDoc.MyCanvasControl.UpdateUndoBuffer(True, True)
        MsgBox(CStr(RemovedObjects) & " objects removed.")
    End Sub

    ''' <summary>
    ''' Copies the objects of the selected letters, so Paste puts them in as plain graphics.
    ''' </summary>
    Private Sub CopyLettersObjectsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopyLettersObjectsToolStripMenuItem.Click
        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub
        If RunHelpVideo("CopyLettersObjectsToolStripMenuItem") Then Exit Sub
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        If NothingSelected() Then Exit Sub
        MyCutCopyPasteGraphic.Clear()
        Clipboard.Clear()
        For Each MyLetter As GraphicOject In MyDoc.MyCanvasControl.MyGraphicObjects
            If MyLetter.Selected Then
                For Each MyChildGraphic As GraphicOject In MyLetter.ChildGraphic
                    MyCutCopyPasteGraphic.Add(CopyClass(MyChildGraphic))
                    MyCutCopyPasteGraphic.Last.Selected = False
                Next
                PasteOffset = 0
            End If
        Next
        SelectingItems()
    End Sub

    ''' <summary>
    ''' Scales every letter of the lettering set in the active document about the origin (the
    ''' letters' base point), by the factor the user enters.
    ''' </summary>
    Private Sub ScaleLettersMenu_Click(sender As Object, e As EventArgs) Handles ScaleLettersMenu.Click
        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub
        If RunHelpVideo("ScaleLettersMenu") Then Exit Sub
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        If MyDoc.EditingLetter Then Exit Sub
        Dim MyScale As Single = Val(InputBox("Enter the scale for the letters", , "1"))
        If MyScale <= 0 Then Exit Sub
        Dim MyMatrix As New Drawing2D.Matrix
        MyMatrix.Scale(MyScale, MyScale)
        For Each MyLetter As GraphicOject In MyDoc.MyCanvasControl.MyGraphicObjects
            TransformLetterTree(MyLetter, MyMatrix)
            MyDoc.MyCanvasControl.SetGraphicUpdateFlags(MyLetter)
        Next
        MyDoc.MyCanvasControl.UpdateUndoBuffer(True, True)
    End Sub

    Private Sub TransformLetterTree(ByVal MyGraphic As GraphicOject, ByVal MyMatrix As Drawing2D.Matrix)
        Dim MyPoints() As PointF
        If MyGraphic.PathPoints.Count > 0 Then
            MyPoints = MyGraphic.PathPoints.ToArray
            MyMatrix.TransformPoints(MyPoints)
            MyGraphic.PathPoints = MyPoints.ToList
        End If
        If Not IsNothing(MyGraphic.JumpAnchorPoints) AndAlso MyGraphic.JumpAnchorPoints.Count > 0 Then
            MyPoints = MyGraphic.JumpAnchorPoints.ToArray
            MyMatrix.TransformPoints(MyPoints)
            MyGraphic.JumpAnchorPoints = MyPoints.ToList
        End If
        MyGraphic.PathNeedsUpdate = True
        MyGraphic.StitchesNeedUpdate = True
        For Each MyChildGraphic As GraphicOject In MyGraphic.ChildGraphic
            TransformLetterTree(MyChildGraphic, MyMatrix)
        Next
    End Sub

    Private Sub CreateLetterButton_Click(sender As Object, e As EventArgs) Handles CreateLetterButton.Click
        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub
        If RunHelpVideo("CreateLetterButton") Then Exit Sub
        MakeItALetterNow()
    End Sub

    ''' <summary>
    ''' Applies Change to the selected graphics and to their parts, then rebuilds them.
    ''' </summary>
    Private Sub ChangeSelectedGraphicsAndParts(Change As Action(Of GraphicOject))
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        If NothingSelected() Then Exit Sub
        For Each MyGraphic As GraphicOject In MyDoc.MyCanvasControl.MyGraphicObjects
            If MyGraphic.Selected Then
                Change(MyGraphic)
                MyGraphic.ChildGraphic.ForEach(Change)
                MyDoc.MyCanvasControl.SetGraphicUpdateFlags(MyGraphic)
            End If
        Next
        MyDoc.MyCanvasControl.UpdatePropertyGrid()
        MyDoc.MyCanvasControl.UpdateUndoBuffer(True, False)
    End Sub

    ''' <summary>
    ''' Locks the start and end of the selected graphics and of their parts, as
    ''' LockEveryItemToolStripMenuItem_Click does for every graphic.
    ''' </summary>
    Private Sub SetLockButton_Click(sender As Object, e As EventArgs) Handles SetLockButton.Click
        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub
        If RunHelpVideo("SetLockButton") Then Exit Sub
        ChangeSelectedGraphicsAndParts(Sub(MyGraphic)
                                           MyGraphic.LockAtStart = True
                                           MyGraphic.LockAtEnd = True
                                       End Sub)
    End Sub

    ''' <summary>
    ''' Sets the stitch length of the single stitches among the selected graphics and their parts,
    ''' as SingleStitchesMenu_Click asks for it.
    ''' </summary>
    Private Sub SetSingleLengthButton_Click(sender As Object, e As EventArgs) Handles SetSingleLengthButton.Click
        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub
        If RunHelpVideo("SetSingleLengthButton") Then Exit Sub
        If IsNothing(ActiveMdiChild) Then Exit Sub
        Dim StichLength As Single = Val(InputBox("Enter stitch length", , CStr(25)))
        If StichLength <= 0 Then Exit Sub
        ChangeSelectedGraphicsAndParts(Sub(MyGraphic)
                                           If MyGraphic.TypeOfStichLine = "Single" Then MyGraphic.StichLength = StichLength
                                       End Sub)
    End Sub

    ''' <summary>
    ''' Gives the selected graphics and their parts the single underlay.
    ''' </summary>
    Private Sub SingleUnderlayButton_Click(sender As Object, e As EventArgs) Handles SingleUnderlayButton.Click
        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub
        If RunHelpVideo("SingleUnderlayButton") Then Exit Sub
        ChangeSelectedGraphicsAndParts(Sub(MyGraphic) MyGraphic.UnderlayType = "Single")
    End Sub

    ''' <summary>
    ''' Makes the selected graphics satin fills: satins at spacing 4 whose long stitches are split
    ''' with the fill pattern (the kind CheckIfNewLetteringTypeOrHasSatinFill recognises).
    ''' </summary>
    Private Sub SatinFillButton_Click(sender As Object, e As EventArgs) Handles SatinFillButton.Click
        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub
        If RunHelpVideo("SatinFillButton") Then Exit Sub
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        If NothingSelected() Then Exit Sub
        For Each MyGraphic As GraphicOject In MyDoc.MyCanvasControl.MyGraphicObjects
            If MyGraphic.Selected Then
                MyDoc.UpdateStitchType(MyGraphic, "Satin")
                MyGraphic.SatinSpacing = 4
            End If
        Next
        AddStitchWithFill("FillPattern")
    End Sub

    ''' <summary>
    ''' Points the edge tokens E(...) of every point equation at the design's first satin, the
    ''' graphic the equation editor's Auto mode writes them for, then works the equations out again.
    ''' </summary>
    Private Sub FixEValuesButton_Click(sender As Object, e As EventArgs) Handles FixEValuesButton.Click
        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub
        If RunHelpVideo("FixEValuesButton") Then Exit Sub
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        Dim SatinIndex As Integer = GetFirstSatinGraphic(MyDoc.MyCanvasControl.MyGraphicObjects)
        If SatinIndex = -1 Then Exit Sub
        Dim FixedValues As Integer = 0
        For Each MyGraphic As GraphicOject In MyDoc.MyCanvasControl.MyGraphicObjects
            FixedValues += FixEValues(MyGraphic, SatinIndex)
            For Each MyChildGraphic As GraphicOject In MyGraphic.ChildGraphic
                FixedValues += FixEValues(MyChildGraphic, SatinIndex)
            Next
        Next
        UpdateAllObjectsNow(MyDoc.MyCanvasControl.MyGraphicObjects)
        MyDoc.MyCanvasControl.UpdateUndoBuffer(True, True)
        MsgBox(CStr(FixedValues) & " E values fixed.")
    End Sub

    Private Function FixEValues(ByVal MyGraphic As GraphicOject, ByVal SatinIndex As Integer) As Integer
        Dim FixedValues As Integer = 0
        For Each MyNode As NodeSnapsClass In MyGraphic.NodeSnaps
            For Each MyList As List(Of String) In New List(Of String)() {MyNode.EqListX, MyNode.EqListY}
                For i As Integer = 0 To MyList.Count - 1
                    ' E(graphic,child,point,ischild,i or o): only the graphic index is replaced.
                    If MyList(i).StartsWith("E(") AndAlso InStr(MyList(i), ",") > 0 Then
                        Dim NewValue As String = "E(" & SatinIndex & Mid(MyList(i), InStr(MyList(i), ","))
                        If NewValue <> MyList(i) Then
                            MyList(i) = NewValue
                            FixedValues += 1
                        End If
                    End If
                Next
            Next
        Next
        Return FixedValues
    End Function

#End Region

#Region "Form events"

    ''' <summary>
    ''' Fills the colour palette with one swatch per PES thread colour (the table is built at the
    ''' start, in Main) and lays it out for the width the form now has.
    ''' </summary>
    Private Sub TopForm_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        For i As Integer = 1 To 64
            ColorsTableLayoutPanel.Controls.Add(New ThreadColorControl With {.Index = i})
        Next
        RedrawColorPalette()
    End Sub

    ''' <summary>
    ''' Keys pressed while the canvas does not have the focus (a tool strip or a panel button was
    ''' used last) go to the active document's canvas, as if it had. With the canvas focused,
    ''' MyDocument passes the keys on itself; keys typed into a text box, a list or a grid stay
    ''' there.
    ''' </summary>
    Private Sub TopForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) OrElse IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        If MyDoc.MyCanvasControl.ContainsFocus Then Exit Sub
        If IsTypingControl(FocusedControl(Me)) Then Exit Sub
        MyDoc.MyCanvasControl.CanvasControl_KeyDown(MyDoc.MyCanvasControl, e)
    End Sub

    ''' <summary>
    ''' The release of a key passed on by TopForm_KeyDown, so the held-key flags it set are cleared.
    ''' </summary>
    Private Sub TopForm_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) OrElse IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        If MyDoc.MyCanvasControl.ContainsFocus Then Exit Sub
        If IsTypingControl(FocusedControl(Me)) Then Exit Sub
        MyDoc.MyCanvasControl.CanvasControl_KeyUp(MyDoc.MyCanvasControl, e)
    End Sub

    Private Function FocusedControl(ByVal Parent As Control) As Control
        For Each MyControl As Control In Parent.Controls
            If MyControl.Focused Then Return MyControl
            If MyControl.ContainsFocus Then Return FocusedControl(MyControl)
        Next
        Return Nothing
    End Function

    Private Function IsTypingControl(ByVal MyControl As Control) As Boolean
        While Not IsNothing(MyControl)
            If TypeOf MyControl Is TextBoxBase OrElse TypeOf MyControl Is ListControl OrElse TypeOf MyControl Is UpDownBase OrElse TypeOf MyControl Is DataGridView OrElse TypeOf MyControl Is PropertyGrid Then Return True
            MyControl = MyControl.Parent
        End While
        Return False
    End Function

#End Region

End Class
