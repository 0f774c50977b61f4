' Switches the active document's canvas into a curve-editing mode, or flips a display option, in
' response to menu and toolbar clicks on the main MDI form. Most handlers first pass the sender's
' name to an AddUsersToToolbar variant, and many also pass a name to RunHelpVideo; they go on only
' when those calls return False. They then cast the active MDI child to MyDocument and act only
' when it and its canvas exist. Mode entry resets MultiStepIndex and MultiStepGroupGUID, sets the
' CurrentMode string and IsOverHighlightedActive, and shows the first instruction step in the
' status bar. Display toggles change a flag or check state and then ask the canvas to rebuild
' paths and redraw.
Imports System.Runtime.InteropServices
Imports System.Windows.Forms.DataVisualization.Charting
Imports EmbroideryWare

Partial Public Class TopForm
    ''' <summary>
    ''' Commits the graphic just drawn on the active canvas, then re-clicks the tool matching the
    ''' canvas's LastMode so the user can start drawing another graphic of the same kind straight
    ''' away. The control a mode maps to does not always share its name:
    ''' "CreatingCurveThroughPoints" re-clicks FreeHandCurvesMenu and "CreatingSpline" re-clicks
    ''' CurveThroughPointsButton.
    ''' </summary>
    Public Sub DoneAddgraphicToListAndStartANewGraphic()
        Dim MyDocumentToUse As MyDocument
        ' CType returns Nothing when no MDI child is active, which the checks below handle; an
        ' active child of a different form type would raise InvalidCastException here instead.
        MyDocumentToUse = CType(ActiveMdiChild, MyDocument)
        If Not IsNothing(MyDocumentToUse) Then
            If Not IsNothing(MyDocumentToUse.MyCanvasControl) Then
                ' The graphic is handed over through MyTopForm rather than Me. LastMode is read
                ' only after this call has returned.
                MyTopForm.DoneDrawingAddGraphicToList(MyDocumentToUse.MyCanvasControl)
                Select Case MyDocumentToUse.MyCanvasControl.LastMode
                    Case "CreatingLine"
                        LineButton.PerformClick()
                    Case "CreatingCurve"
                        CurveButton.PerformClick()
                    Case "CreatingColumnLine"
                        LineColumnButton.PerformClick()
                    Case "CreatingColumnCurve"
                        CurveColumnButton.PerformClick()
                    Case "Text"
                        TextButton.PerformClick()
                    Case "FreehandByLength"
                        FreeHandByLengthMenu.PerformClick()
                    Case "FreehandByTime"
                        FreeHandByTimeMenu.PerformClick()
                    Case "FreehandCurves"
                        FreeHandCurvesMenu.PerformClick()
                    Case "FreehandZigZagPerMinute"
                        ZigZagByStitchesPerMinuteFixedWidthMenu.PerformClick()
                    Case "FreehandZigZagVariableWidth"
                        ZigZagByStitchesPerMinuteVariableWidthMenu.PerformClick()
                    Case "CreatingCurveThroughPoints"
                        FreeHandCurvesMenu.PerformClick()
                    Case "CreatingCurveColumnThroughPoints"
                        CurvedColumnThroughPointsButton.PerformClick()
                    Case "CreatingSpline"
                        CurveThroughPointsButton.PerformClick()
                    Case Else
                        ' InStr is 1-based and returns 0 when the text is absent, so any unlisted
                        ' mode containing "Creating" anywhere (for example "CreatingX" gives 1)
                        ' goes to ActivateSpecialShapeMode. A mode without it, such as "Moving"
                        ' (0), leaves no tool re-activated.
                        If InStr(MyDocumentToUse.MyCanvasControl.LastMode, "Creating") > 0 Then
                            ActivateSpecialShapeMode(MyDocumentToUse.MyCanvasControl.LastMode)
                        End If

                End Select
            End If
        End If
    End Sub
    ''' <summary>
    ''' Toggles Closed on every selected graphic of the active canvas. AndAlso short-circuits, so
    ''' RunHelpVideo runs only when AddUsersToToolbarNoCheckChange returns False.
    ''' </summary>
    Private Sub CloseUncloseButton_Click(sender As Object, e As EventArgs) Handles CloseUncloseButton.Click
        If Not AddUsersToToolbarNoCheckChange(sender.name) AndAlso Not RunHelpVideo("CloseUncloseButton") Then
            Dim MyDocumentToUse As MyDocument
            MyDocumentToUse = CType(ActiveMdiChild, MyDocument)
            If Not IsNothing(MyDocumentToUse) AndAlso Not IsNothing(MyDocumentToUse.MyCanvasControl) Then
                ' The 3D view is turned off before any graphic is changed.
                Unset3DView()
                Dim Index As Integer
                For Index = 0 To MyDocumentToUse.MyCanvasControl.MyGraphicObjects.Count - 1
                    If MyDocumentToUse.MyCanvasControl.MyGraphicObjects(Index).Selected = True Then
                        ' Update flags are set on each selected graphic before its Closed value
                        ' flips, so both the open and close branches are covered by it.
                        MyDocumentToUse.MyCanvasControl.SetGraphicUpdateFlags(MyDocumentToUse.MyCanvasControl.MyGraphicObjects(Index))
                        If MyDocumentToUse.MyCanvasControl.MyGraphicObjects(Index).Closed = True Then
                            MyDocumentToUse.MyCanvasControl.MyGraphicObjects(Index).Closed = False
                        Else
                            MyDocumentToUse.MyCanvasControl.MyGraphicObjects(Index).Closed = True
                            ' Only the closing direction calls MatchEndpointToStartPointIfNeeded;
                            ' reopening a shape leaves its points as they are.
                            MyDocumentToUse.MyCanvasControl.MatchEndpointToStartPointIfNeeded(MyDocumentToUse.MyCanvasControl.MyGraphicObjects(Index))
                        End If
                    End If
                Next
                ' Called once after the loop, so all the toggles made in one click go through a
                ' single UpdateUndoBuffer call; it runs even when no graphic was selected.
                MyDocumentToUse.MyCanvasControl.UpdateUndoBuffer(True)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Thin click handler; the mode setup lives in the public AddLineBefore so other code can enter
    ''' the mode without a click.
    ''' </summary>
    Private Sub AddLineBefore_Click(sender As Object, e As EventArgs) Handles AddLineBeforeMenu.Click

        If Not AddUsersToToolbar(sender.name) Then
            AddLineBefore()
        End If
    End Sub
    ''' <summary>
    ''' Puts the canvas into "InsertLineBefore" mode and checks both the menu item and the button
    ''' that represent this command.
    ''' </summary>
    Public Sub AddLineBefore()
        If Not RunHelpVideo("AddLineBefore") Then
            Dim MyDocumentToUse As MyDocument
            MyDocumentToUse = CType(ActiveMdiChild, MyDocument)
            If Not IsNothing(MyDocumentToUse) AndAlso Not IsNothing(MyDocumentToUse.MyCanvasControl) Then
                ' SetButtonChecked receives a comma-separated list of control names, so one call
                ' updates every control for the same command.
                SetButtonChecked("AddLineBeforeMenu,AddLineBeforeButton", True)
                IsOverHighlightedActive = True

                ' Index 0 and an empty group GUID make the new mode start from its first step,
                ' with nothing carried over from a multi-step operation left unfinished.
                MyDocumentToUse.MyCanvasControl.MultiStepIndex = 0
                MyDocumentToUse.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
                MyDocumentToUse.MyCanvasControl.CurrentMode = "InsertLineBefore"
                Misc.UpdateInstructionStatusBar(My.Resources.Resources.InsertLineBeforeStep1)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Enters "InsertCurveBefore" mode inline. Unlike AddLineBefore, it sets no checked state on
    ''' any control and has no public entry point.
    ''' </summary>
    Private Sub AddCurveBefore_Click(sender As Object, e As EventArgs) Handles AddCurveBeforeMenu.Click
        Dim MyDocumentToUse As MyDocument

        If Not AddUsersToToolbar(sender.name) Then
            If Not RunHelpVideo("AddCurveBefore") Then
                MyDocumentToUse = CType(ActiveMdiChild, MyDocument)
                If Not IsNothing(MyDocumentToUse) AndAlso Not IsNothing(MyDocumentToUse.MyCanvasControl) Then
                    IsOverHighlightedActive = True

                    MyDocumentToUse.MyCanvasControl.MultiStepIndex = 0
                    MyDocumentToUse.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
                    MyDocumentToUse.MyCanvasControl.CurrentMode = "InsertCurveBefore"
                    Misc.UpdateInstructionStatusBar(My.Resources.Resources.InsertCurveBeforeStep1)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles DeleteEndPointMenu clicks and delegates to DeleteLine, which puts the canvas into
    ''' "RemoveLine" mode.
    ''' </summary>
    Private Sub DeleteLineBefore_Click(sender As Object, e As EventArgs) Handles DeleteEndPointMenu.Click
        If Not AddUsersToToolbar(sender.name) Then
            DeleteLine()
        End If
    End Sub
    ''' <summary>
    ''' Same setup as the other modes, except that CurrentMode is assigned before the multi-step
    ''' fields are reset rather than after.
    ''' </summary>
    Public Sub DeleteLine()
        If Not RunHelpVideo("DeleteLine") Then
            Dim MyDocumentToUse As MyDocument
            MyDocumentToUse = CType(ActiveMdiChild, MyDocument)
            If Not IsNothing(MyDocumentToUse) AndAlso Not IsNothing(MyDocumentToUse.MyCanvasControl) Then
                SetButtonChecked("DeleteEndPointMenu,DeleteEndPointButton", True)
                MyDocumentToUse.MyCanvasControl.CurrentMode = "RemoveLine"
                IsOverHighlightedActive = True

                MyDocumentToUse.MyCanvasControl.MultiStepIndex = 0
                MyDocumentToUse.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
                Misc.UpdateInstructionStatusBar(My.Resources.Resources.RemoveLineStep1)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Uses the ToggleCheck variant of AddUsersToToolbar, the same one used by the display toggles
    ''' below.
    ''' </summary>
    Private Sub MoveGraphicButton_Click(sender As Object, e As EventArgs) Handles MoveButton.Click
        If Not AddUsersToToolbarToggleCheck(sender.name) Then
            MoveGraphic()
        End If
    End Sub
    ''' <summary>
    ''' Acts as a toggle: when MoveButton is already checked, it returns to item selection;
    ''' otherwise it clears the other tool boxes and enters "Moving" mode.
    ''' </summary>
    Public Sub MoveGraphic()
        If Not RunHelpVideo("MoveGraphic") Then
            Dim MyDocumentToUse As MyDocument
            MyDocumentToUse = CType(ActiveMdiChild, MyDocument)
            If Not IsNothing(MyDocumentToUse) AndAlso Not IsNothing(MyDocumentToUse.MyCanvasControl) Then
                If MoveButton.Checked Then
                    ' This is the same SelectingItems call that Undo and Redo make after changing
                    ' the canvas.
                    SelectingItems()
                Else
                    ' Tool boxes are deselected before MoveButton is checked, so that checking
                    ' MoveButton afterwards is not undone.
                    DeselectToolBoxes()
                    MoveButton.Checked = True

                    IsOverHighlightedActive = True

                    MyDocumentToUse.MyCanvasControl.MultiStepIndex = 0
                    MyDocumentToUse.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
                    MyDocumentToUse.MyCanvasControl.CurrentMode = "Moving"
                    ' MoveActivated is cleared together with the multi-step fields, so the new
                    ' Moving session starts with it False.
                    MyDocumentToUse.MyCanvasControl.MoveActivated = False
                    Misc.UpdateInstructionStatusBar(My.Resources.Resources.MoveStep1)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Flips the shared StitchLines flag, mirrors it onto StitchPointsMenu.Checked, refreshes the
    ''' show/hide icon and redraws the canvas.
    ''' </summary>
    Private Sub StichPointsButton_Click(sender As Object, e As EventArgs) Handles StitchLinesMenu.Click
        Dim MyDocumentToUse As MyDocument

        If Not AddUsersToToolbarToggleCheck(sender.name) Then
            If Not RunHelpVideo("StitchLinesMenu") Then
                MyDocumentToUse = CType(ActiveMdiChild, MyDocument)
                If Not IsNothing(MyDocumentToUse) AndAlso Not IsNothing(MyDocumentToUse.MyCanvasControl) Then
                    Unset3DView()
                    ' The flag and the menu check are set together in each branch, so they stay
                    ' equal after every click.
                    If StitchLines = True Then
                        StitchLines = False
                        StitchPointsMenu.Checked = False
                    Else
                        StitchLines = True
                        StitchPointsMenu.Checked = True
                    End If
                    ' The icon is refreshed after the flag changes, because
                    ' UpdateShowHideStitchesMenu picks its image by reading StitchLines.
                    UpdateShowHideStitchesMenu()
                    ' Paths are rebuilt and the canvas redrawn only after the flag and icon are
                    ' updated, so the redraw sees the new setting.
                    MyDocumentToUse.MyCanvasControl.UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Sets the same icon on both named controls according to StitchLines: ShowStitchesIcon when
    ''' True, HideStitchesIcon when False. It is public so it can be called after StitchLines
    ''' changes anywhere.
    ''' </summary>
    Public Sub UpdateShowHideStitchesMenu()
        If StitchLines = True Then
            SetButtonImage("ShowOrHideStitchesButton,StitchLinesMenu", ShowStitchesIcon.Image)
        Else
            SetButtonImage("ShowOrHideStitchesButton,StitchLinesMenu", HideStitchesIcon.Image)
        End If
    End Sub
    ''' <summary>
    ''' Inverts the PathPointsMenu check state, then rebuilds paths and redraws so the canvas
    ''' reflects the new state.
    ''' </summary>
    Private Sub PathPointsButton_Click(sender As Object, e As EventArgs) Handles PathPointsMenu.Click
        Dim MyDocumentToUse As MyDocument

        If Not AddUsersToToolbarToggleCheck(sender.name) Then
            If Not RunHelpVideo("PathPointsMenu") Then
                MyDocumentToUse = CType(ActiveMdiChild, MyDocument)
                If Not IsNothing(MyDocumentToUse) AndAlso Not IsNothing(MyDocumentToUse.MyCanvasControl) Then
                    Unset3DView()
                    ' The new state is the inverse of the current Checked value, written through
                    ' SetButtonChecked rather than set directly.
                    If PathPointsMenu.Checked Then
                        SetButtonChecked("PathPointsMenu", False)
                    Else
                        SetButtonChecked("PathPointsMenu", True)
                    End If
                    MyDocumentToUse.MyCanvasControl.UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same pattern as the path-points toggle, applied to CurveHandlesMenu.
    ''' </summary>
    Private Sub ShowAllHandlesButton_Click(sender As Object, e As EventArgs) Handles CurveHandlesMenu.Click
        Dim MyDocumentToUse As MyDocument

        If Not AddUsersToToolbarToggleCheck(sender.name) Then
            If Not RunHelpVideo("CurveHandlesMenu") Then
                MyDocumentToUse = CType(ActiveMdiChild, MyDocument)
                If Not IsNothing(MyDocumentToUse) AndAlso Not IsNothing(MyDocumentToUse.MyCanvasControl) Then
                    Unset3DView()
                    If CurveHandlesMenu.Checked Then
                        SetButtonChecked("CurveHandlesMenu", False)
                    Else
                        SetButtonChecked("CurveHandlesMenu", True)
                    End If
                    ' The redraw follows the check change so the new handle visibility is applied
                    ' in the same click.
                    MyDocumentToUse.MyCanvasControl.UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Enters "MirrorCurveInX" mode with ClickAndThenReset forced to True.
    ''' </summary>
    Private Sub MirrorCurveInXButton_Click(sender As Object, e As EventArgs) Handles MirrorCurveInXAboutAPointMenu.Click
        Dim MyDocumentToUse As MyDocument

        If Not AddUsersToToolbar(sender.name) Then
            If Not RunHelpVideo("MirrorCurveInXAboutAPointMenu") Then
                MyDocumentToUse = CType(ActiveMdiChild, MyDocument)
                If Not IsNothing(MyDocumentToUse) AndAlso Not IsNothing(MyDocumentToUse.MyCanvasControl) Then
                    IsOverHighlightedActive = True

                    MyDocumentToUse.MyCanvasControl.MultiStepIndex = 0
                    MyDocumentToUse.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
                    MyDocumentToUse.MyCanvasControl.CurrentMode = "MirrorCurveInX"
                    ' Always True here, whereas JoinCurves lets its caller choose this value and
                    ' defaults it to False.
                    MyDocumentToUse.MyCanvasControl.ClickAndThenReset = True
                    Misc.UpdateInstructionStatusBar(My.Resources.Resources.MirrorCurveInXStep1)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Mirror image of the X handler: the mode string, help name and instruction resource are the
    ''' only differences.
    ''' </summary>
    Private Sub MirrorCurveInYButton_Click(sender As Object, e As EventArgs) Handles MirrorCurveInYAboutAPointMenu.Click
        Dim MyDocumentToUse As MyDocument

        If Not AddUsersToToolbar(sender.name) Then
            If Not RunHelpVideo("MirrorCurveInYAboutAPointMenu") Then
                MyDocumentToUse = CType(ActiveMdiChild, MyDocument)
                If Not IsNothing(MyDocumentToUse) AndAlso Not IsNothing(MyDocumentToUse.MyCanvasControl) Then
                    IsOverHighlightedActive = True

                    MyDocumentToUse.MyCanvasControl.MultiStepIndex = 0
                    MyDocumentToUse.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
                    MyDocumentToUse.MyCanvasControl.CurrentMode = "MirrorCurveInY"
                    MyDocumentToUse.MyCanvasControl.ClickAndThenReset = True
                    Misc.UpdateInstructionStatusBar(My.Resources.Resources.MirrorCurveInYStep1)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Shared by the menu item and the quick button, and both are checked together.
    ''' </summary>
    Private Sub ModifyPointsButton_Click(sender As Object, e As EventArgs) Handles EditPointsMenu.Click, EditPointsQuickButton.Click
        Dim MyDocumentToUse As MyDocument

        If Not AddUsersToToolbar(sender.name) Then
            If Not RunHelpVideo("ModifyPoints") Then
                MyDocumentToUse = CType(ActiveMdiChild, MyDocument)
                If Not IsNothing(MyDocumentToUse) AndAlso Not IsNothing(MyDocumentToUse.MyCanvasControl) Then
                    SetButtonChecked("EditPointsQuickButton,EditPointsMenu", True)
                    IsOverHighlightedActive = True

                    MyDocumentToUse.MyCanvasControl.MultiStepIndex = 0
                    MyDocumentToUse.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
                    MyDocumentToUse.MyCanvasControl.CurrentMode = "ModifyPoints"
                    Misc.UpdateInstructionStatusBar(My.Resources.Resources.ModifyStep1)
                    ' A manual satin point selection is cleared after the mode switch, so
                    ' ModifyPoints starts with none selected.
                    MyDocumentToUse.MyCanvasControl.ManualSatinPointSelected = False
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Enters "AlignPointInX" mode with the standard multi-step reset; no control is checked.
    ''' </summary>
    Private Sub AlignPointXButton_Click(sender As Object, e As EventArgs) Handles AlignPointXMenu.Click
        Dim MyDocumentToUse As MyDocument

        If Not AddUsersToToolbar(sender.name) Then
            If Not RunHelpVideo("AlignPointX") Then
                MyDocumentToUse = CType(ActiveMdiChild, MyDocument)
                If Not IsNothing(MyDocumentToUse) AndAlso Not IsNothing(MyDocumentToUse.MyCanvasControl) Then
                    IsOverHighlightedActive = True

                    MyDocumentToUse.MyCanvasControl.MultiStepIndex = 0
                    MyDocumentToUse.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
                    MyDocumentToUse.MyCanvasControl.CurrentMode = "AlignPointInX"
                    Misc.UpdateInstructionStatusBar(My.Resources.Resources.AlignPointInXStep1)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Y counterpart of AlignPointXButton_Click, differing only in mode string, help name and
    ''' instruction resource.
    ''' </summary>
    Private Sub AlignPointYButton_Click(sender As Object, e As EventArgs) Handles AlignPointYMenu.Click
        Dim MyDocumentToUse As MyDocument
        If Not AddUsersToToolbar(sender.name) Then
            If Not RunHelpVideo("AlignPointY") Then
                MyDocumentToUse = CType(ActiveMdiChild, MyDocument)
                If Not IsNothing(MyDocumentToUse) AndAlso Not IsNothing(MyDocumentToUse.MyCanvasControl) Then
                    IsOverHighlightedActive = True

                    MyDocumentToUse.MyCanvasControl.MultiStepIndex = 0
                    MyDocumentToUse.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
                    MyDocumentToUse.MyCanvasControl.CurrentMode = "AlignPointInY"
                    Misc.UpdateInstructionStatusBar(My.Resources.Resources.AlignPointInYStep1)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Handles both the Undo menu item and the Undo button. Unlike the mode handlers, it skips
    ''' RunHelpVideo and acts right away: after UndoOperation it calls SelectingItems.
    ''' </summary>
    Private Sub UndoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UndoMenu.Click, UndoButton.Click
        Dim MyDocumentToUse As MyDocument

        If Not AddUsersToToolbar(sender.name) Then
            MyDocumentToUse = CType(ActiveMdiChild, MyDocument)
            If Not IsNothing(MyDocumentToUse) AndAlso Not IsNothing(MyDocumentToUse.MyCanvasControl) Then
                MyDocumentToUse.MyCanvasControl.UndoOperation()
                SelectingItems()
            End If
        End If
    End Sub
    ''' <summary>
    ''' The two controls have different spellings (ReversePointOrderMenu, ReverserPointOrderButton),
    ''' and the same spellings are used in the SetButtonChecked list below.
    ''' </summary>
    Private Sub ReversePointOrderButton_Click(sender As Object, e As EventArgs) Handles ReversePointOrderMenu.Click, ReverserPointOrderButton.Click
        If Not AddUsersToToolbar(sender.name) Then
            ReversePointOrder()
        End If
    End Sub
    ''' <summary>
    ''' Enters "ReversePointOrder" mode. Its status text comes from a resource without a step
    ''' suffix, unlike the other modes.
    ''' </summary>
    Public Sub ReversePointOrder()
        If Not RunHelpVideo("ReversePointOrder") Then
            Dim MyDocumentToUse As MyDocument
            MyDocumentToUse = CType(ActiveMdiChild, MyDocument)
            If Not IsNothing(MyDocumentToUse) AndAlso Not IsNothing(MyDocumentToUse.MyCanvasControl) Then
                SetButtonChecked("ReversePointOrderMenu,ReverserPointOrderButton", True)
                IsOverHighlightedActive = True

                MyDocumentToUse.MyCanvasControl.MultiStepIndex = 0
                MyDocumentToUse.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
                MyDocumentToUse.MyCanvasControl.CurrentMode = "ReversePointOrder"
                Misc.UpdateInstructionStatusBar(My.Resources.Resources.ReversePointOrder)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Redo counterpart of the Undo handler: RedoOperation, then SelectingItems, with no help-video
    ''' check.
    ''' </summary>
    Private Sub RedoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RedoMenu.Click, RedoButton.Click
        Dim MyDocumentToUse As MyDocument

        If Not AddUsersToToolbar(sender.name) Then
            MyDocumentToUse = CType(ActiveMdiChild, MyDocument)
            If Not IsNothing(MyDocumentToUse) AndAlso Not IsNothing(MyDocumentToUse.MyCanvasControl) Then
                MyDocumentToUse.MyCanvasControl.RedoOperation()
                SelectingItems()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Calls JoinCurves without an argument, so a click always enters the mode with
    ''' ClickAndThenReset False.
    ''' </summary>
    Private Sub JoinCurvesMenu_Click(sender As Object, e As EventArgs) Handles JoinCurvesMenu.Click, JoinCurvesButton.Click
        If Not AddUsersToToolbar(sender.name) Then
            JoinCurves()
        End If
    End Sub
    ''' <summary>
    ''' Public so other code can enter "JoinCurves" mode and choose ClickAndThenReset; the click
    ''' handler leaves it at the default False.
    ''' </summary>
    Public Sub JoinCurves(Optional ClickAndThenReset As Boolean = False)
        ' Joins two curves

        If Not RunHelpVideo("JoinCurves") Then
            Dim MyDocumentToUse As MyDocument
            MyDocumentToUse = CType(ActiveMdiChild, MyDocument)
            If Not IsNothing(MyDocumentToUse) AndAlso Not IsNothing(MyDocumentToUse.MyCanvasControl) Then
                SetButtonChecked("JoinCurvesMenu,JoinCurvesButton", True)
                IsOverHighlightedActive = True

                MyDocumentToUse.MyCanvasControl.MultiStepIndex = 0
                MyDocumentToUse.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
                MyDocumentToUse.MyCanvasControl.CurrentMode = "JoinCurves"
                ' Copies the caller's choice onto the canvas, replacing whatever an earlier mode
                ' such as the mirror modes left there.
                MyDocumentToUse.MyCanvasControl.ClickAndThenReset = ClickAndThenReset
                Misc.UpdateInstructionStatusBar(My.Resources.Resources.JoinCurvesStep1)

            End If
        End If
    End Sub
    ''' <summary>
    ''' Enters "AlignCurveInX" mode; no control is checked.
    ''' </summary>
    Private Sub AlignCurvesXButton_Click(sender As Object, e As EventArgs) Handles AlignCurvesXMenu.Click
        Dim MyDocumentToUse As MyDocument

        If Not AddUsersToToolbar(sender.name) Then
            If Not RunHelpVideo("AlignCurvesX") Then
                MyDocumentToUse = CType(ActiveMdiChild, MyDocument)
                If Not IsNothing(MyDocumentToUse) AndAlso Not IsNothing(MyDocumentToUse.MyCanvasControl) Then
                    IsOverHighlightedActive = True

                    MyDocumentToUse.MyCanvasControl.MultiStepIndex = 0
                    MyDocumentToUse.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
                    MyDocumentToUse.MyCanvasControl.CurrentMode = "AlignCurveInX"
                    Misc.UpdateInstructionStatusBar(My.Resources.Resources.AlignCurveInXStep1)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Y counterpart of AlignCurvesXButton_Click.
    ''' </summary>
    Private Sub AlignCurvesYButton_Click(sender As Object, e As EventArgs) Handles AlignCurvesYMenu.Click
        Dim MyDocumentToUse As MyDocument
        If Not AddUsersToToolbar(sender.name) Then
            If Not RunHelpVideo("AlignCurvesY") Then
                MyDocumentToUse = CType(ActiveMdiChild, MyDocument)
                If Not IsNothing(MyDocumentToUse) AndAlso Not IsNothing(MyDocumentToUse.MyCanvasControl) Then
                    IsOverHighlightedActive = True

                    MyDocumentToUse.MyCanvasControl.MultiStepIndex = 0
                    MyDocumentToUse.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
                    MyDocumentToUse.MyCanvasControl.CurrentMode = "AlignCurveInY"
                    Misc.UpdateInstructionStatusBar(My.Resources.Resources.AlignCurveInYStep1)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Enters the shared "Rotate" mode with the stored rotation angle preset to -90.
    ''' </summary>
    Private Sub Rotate90Button_Click(sender As Object, e As EventArgs) Handles Rotate90Menu.Click
        Dim MyDocumentToUse As MyDocument
        If Not AddUsersToToolbar(sender.name) Then
            If Not RunHelpVideo("Rotate90Menu") Then
                MyDocumentToUse = CType(ActiveMdiChild, MyDocument)
                If Not IsNothing(MyDocumentToUse) AndAlso Not IsNothing(MyDocumentToUse.MyCanvasControl) Then
                    IsOverHighlightedActive = True
                    MyDocumentToUse.MyCanvasControl.MultiStepIndex = 0
                    MyDocumentToUse.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
                    MyDocumentToUse.MyCanvasControl.CurrentMode = "Rotate"
                    ' The angle is stored as a negative value and shown negated, so the box
                    ' displays a positive number.
                    AppSettings.Defaults.RotationAngle = -90
                    ' Trace: RotationAngle -90 gives -(-90) = 90, which is assigned to Text
                    ' through an implicit Integer-to-String conversion and shows "90".
                    RotateAngleTextBox.Text = -AppSettings.Defaults.RotationAngle
                    Misc.UpdateInstructionStatusBar(My.Resources.Resources.Rotate)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same as Rotate90Button_Click apart from the angle; both use mode "Rotate" and the Rotate
    ''' instruction text.
    ''' </summary>
    Private Sub Rotate180ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Rotate180Menu.Click
        Dim MyDocumentToUse As MyDocument

        If Not AddUsersToToolbar(sender.name) Then
            If Not RunHelpVideo("Rotate180Menu") Then
                MyDocumentToUse = CType(ActiveMdiChild, MyDocument)
                If Not IsNothing(MyDocumentToUse) AndAlso Not IsNothing(MyDocumentToUse.MyCanvasControl) Then
                    IsOverHighlightedActive = True
                    MyDocumentToUse.MyCanvasControl.MultiStepIndex = 0
                    MyDocumentToUse.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
                    MyDocumentToUse.MyCanvasControl.CurrentMode = "Rotate"
                    AppSettings.Defaults.RotationAngle = -180
                    ' RotationAngle -180 gives -(-180) = 180, so the box shows "180".
                    RotateAngleTextBox.Text = -AppSettings.Defaults.RotationAngle
                    Misc.UpdateInstructionStatusBar(My.Resources.Resources.Rotate)
                End If
            End If
        End If
    End Sub
End Class
