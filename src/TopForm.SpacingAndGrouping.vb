' Menu and toolbar click handlers for the active MDI document's canvas. Most handlers first hand
' the click to AddUsersToToolbar (or one of its variants) and RunHelpVideo, and stop if either
' returns True. They then check that a MyDocument with a canvas is active. The immediate actions
' (even point spacing, grouping, ungrouping) run over the selected, non-construction graphics and
' then call UpdateUndoBuffer. The multi-step actions instead reset MultiStepIndex and
' MultiStepGroupGuid, set CurrentMode to a string the canvas acts on, and show the matching
' first-step prompt.
Imports System.Drawing.Drawing2D
Imports EmbroideryWare
Imports RalnoFen.Globals.Constants
Imports RalnoFen.Globals.Globals
Imports RalnoFen.Machine.Control
Imports RalnoFen.Machine.SewingMachine
Imports RalnoFen.Machine.Tools
Imports RalnoFen.Utilities
Imports RalnoFen.Utilities.Files
Imports RalnoFen.Utilities.Graphic
Imports RalnoFen.Utilities.Graphic.Transform
Imports RalnoFen.Utilities.Graphic.Utils
Imports RalnoFen.Utilities.Sew.File
Imports RalnoFen.Utilities.Settings
Imports RalnoFen.Utilities.Stitch
Imports RalnoFen.Utilities.Stitch.Path
Imports RalnoFen.Utilities.Thread
Imports RalnoFen.Utilities.UI.Common
Imports RalnoFen.Utilities.View
Imports SewingMachineScreenScan

Partial Public Class TopForm
    Inherits Form

    ''' <summary>
    ''' Evenly respaces the points of every selected graphic and its children on both axes. It sends
    ''' the "All" mode string to EvenlySpacePoints.
    ''' </summary>
    Private Sub SpaceAllPointsBothMenu_Click(sender As Object, e As EventArgs) _
            Handles SpaceAllPointsBothMenu.Click
        ' OrElse short-circuits, so RunHelpVideo runs only when AddUsersToToolbarNoCheckChange
        ' returns False, and a True from either one consumes the click.
        If _
            AddUsersToToolbarNoCheckChange(sender.name) OrElse
            RunHelpVideo("SpaceAllPointsBothMenu") Then Return
        ' ActiveMdiChild is Nothing when no document is open, so this guard returns before any
        ' canvas member is touched.
        Dim tempDocument As MyDocument = ActiveMdiChild
        If Information.IsNothing(tempDocument) OrElse Information.IsNothing(tempDocument.MyCanvasControl) Then
            Return
        End If
        DeselectToolBoxes()
        ' Clearing the multi-step index and group guid stops a half-finished multi-step mode from
        ' carrying its progress into this edit.
        tempDocument.MyCanvasControl.MultiStepIndex = 0
        tempDocument.MyCanvasControl.MultiStepGroupGuid = Guid.Empty
        For Each tempGraphic As GraphicOject In tempDocument.MyCanvasControl.MyGraphicObjects
            With tempGraphic
                ' The filter keeps only graphics that are selected and not construction lines.
                ' Because this uses And rather than AndAlso, both properties are read every time.
                If Not (.Selected And Not .ConstructionLine) Then
                    Continue For
                End If
                ' Return leaves the whole handler, not just this graphic. Graphics later in the
                ' list are not processed, and the undo buffer and status bar calls after the loop
                ' do not run. Graphics already respaced keep their new points.
                If tempDocument.MyCanvasControl.CheckIfAnObject(tempGraphic) Then
                    Return
                End If
                ' The graphic is flagged for update before its point lists are changed.
                tempDocument.MyCanvasControl.SetGraphicUpdateFlags(tempGraphic)
                ' The mode string picks the axis inside EvenlySpacePoints, and the three spacing
                ' handlers differ only in this literal. Child graphics receive the same mode, so a
                ' parent and its children are respaced alike.
                tempDocument.MyCanvasControl.EvenlySpacePoints(.PathPoints, "All")
                For Each childGraphic As GraphicOject In .ChildGraphic
                    tempDocument.MyCanvasControl.EvenlySpacePoints(childGraphic.PathPoints, "All")
                Next
            End With
        Next
        ' UpdateUndoBuffer is called once, after every selected graphic has been edited.
        tempDocument.MyCanvasControl.UpdateUndoBuffer()
        UpdateInstructionStatusBar(My.Resources.BlankString)
    End Sub

    ''' <summary>
    ''' Same flow as the both-axes handler, but it passes "Vertical" to EvenlySpacePoints for each
    ''' selected graphic and its children.
    ''' </summary>
    Private Sub SpaceAllPointsVerticalMenu_Click(sender As Object, e As EventArgs) _
            Handles SpaceAllPointsVerticalMenu.Click
        If _
            AddUsersToToolbarNoCheckChange(sender.name) OrElse
            RunHelpVideo("SpaceAllPointsVerticalMenu") Then Return
        Dim tempDocument As MyDocument = ActiveMdiChild
        If Information.IsNothing(tempDocument) OrElse Information.IsNothing(tempDocument.MyCanvasControl) Then
            Return
        End If
        DeselectToolBoxes()
        tempDocument.MyCanvasControl.MultiStepIndex = 0
        tempDocument.MyCanvasControl.MultiStepGroupGuid = Guid.Empty
        For Each tempGraphic As GraphicOject In tempDocument.MyCanvasControl.MyGraphicObjects
            With tempGraphic
                If Not (.Selected And Not .ConstructionLine) Then
                    Continue For
                End If
                ' As in the other spacing handlers, a True here returns from the handler, and the
                ' undo update after the loop is skipped.
                If tempDocument.MyCanvasControl.CheckIfAnObject(tempGraphic) Then
                    Return
                End If
                tempDocument.MyCanvasControl.SetGraphicUpdateFlags(tempGraphic)
                tempDocument.MyCanvasControl.EvenlySpacePoints(.PathPoints, "Vertical")
                For Each childGraphic As GraphicOject In .ChildGraphic
                    tempDocument.MyCanvasControl.EvenlySpacePoints(childGraphic.PathPoints, "Vertical")
                Next
            End With
        Next
        tempDocument.MyCanvasControl.UpdateUndoBuffer()
        UpdateInstructionStatusBar(My.Resources.BlankString)
    End Sub

    ''' <summary>
    ''' Same flow again, passing "Horizontal" to EvenlySpacePoints.
    ''' </summary>
    Private Sub SpaceAllPointsHorizontalMenu_Click(sender As Object, e As EventArgs) _
            Handles SpaceAllPointsHorizontalMenu.Click
        If _
            AddUsersToToolbarNoCheckChange(sender.name) OrElse
            RunHelpVideo("SpaceAllPointsHorizontalMenu") Then Return
        Dim tempDocument As MyDocument = ActiveMdiChild
        If Information.IsNothing(tempDocument) OrElse Information.IsNothing(tempDocument.MyCanvasControl) Then
            Return
        End If
        DeselectToolBoxes()
        tempDocument.MyCanvasControl.MultiStepIndex = 0
        tempDocument.MyCanvasControl.MultiStepGroupGuid = Guid.Empty
        For Each tempGraphic As GraphicOject In tempDocument.MyCanvasControl.MyGraphicObjects
            With tempGraphic
                If Not (.Selected And Not .ConstructionLine) Then
                    Continue For
                End If
                If tempDocument.MyCanvasControl.CheckIfAnObject(tempGraphic) Then
                    Return
                End If
                tempDocument.MyCanvasControl.SetGraphicUpdateFlags(tempGraphic)
                ' The literal must match one that EvenlySpacePoints recognises. Parent and
                ' children are treated alike.
                tempDocument.MyCanvasControl.EvenlySpacePoints(.PathPoints, "Horizontal")
                For Each childGraphic As GraphicOject In .ChildGraphic
                    tempDocument.MyCanvasControl.EvenlySpacePoints(childGraphic.PathPoints, "Horizontal")
                Next
            End With
        Next
        tempDocument.MyCanvasControl.UpdateUndoBuffer()
        UpdateInstructionStatusBar(My.Resources.BlankString)
    End Sub

    ''' <summary>
    ''' Clears the selection through UnselectAll and then calls SelectingItems. It uses
    ''' AddUsersToToolbar rather than the NoCheckChange variant used by the spacing handlers.
    ''' </summary>
    Private Sub UnSelectAllButton_Click(sender As Object, e As EventArgs) Handles UnSelectAllButton.Click
        If _
            AddUsersToToolbar(sender.name) OrElse
            RunHelpVideo("UnSelectAllButton") Then Return
        Dim tempDocument As MyDocument = ActiveMdiChild
        If Information.IsNothing(tempDocument) OrElse Information.IsNothing(tempDocument.MyCanvasControl) Then
            Return
        End If
        DeselectToolBoxes()
        ' UnselectAll runs before SelectingItems, so SelectingItems sees the emptied selection.
        UnselectAll()
        SelectingItems()
    End Sub

    ''' <summary>
    ''' Mirrors the unselect handler, with SelectAll followed by SelectingItems.
    ''' </summary>
    Private Sub SelectAllButton_Click(sender As Object, e As EventArgs) Handles SelectAllButton.Click
        If _
            AddUsersToToolbar(sender.name) OrElse
            RunHelpVideo("SelectAllButton") Then Return
        Dim tempDocument As MyDocument = ActiveMdiChild
        If Information.IsNothing(tempDocument) OrElse Information.IsNothing(tempDocument.MyCanvasControl) Then
            Return
        End If
        DeselectToolBoxes()
        SelectAll()
        SelectingItems()
    End Sub

    ''' <summary>
    ''' Enters the "AlignPointInXY" canvas mode instead of acting at once, so the later clicks on
    ''' the canvas carry out the alignment. The help-video key passed here is spelled differently
    ''' from the menu name.
    ''' </summary>
    Private Sub AlignPointXYMenu_Click(sender As Object, e As EventArgs) Handles AlignPointXYMenu.Click
        If _
            AddUsersToToolbar(sender.name) OrElse
            RunHelpVideo("ALignPointXYGraphic") Then Return
        Dim tempDocument As MyDocument = ActiveMdiChild
        If Information.IsNothing(tempDocument) OrElse Information.IsNothing(tempDocument.MyCanvasControl) Then
            Return
        End If
        ' SetButtonChecked takes a comma-separated list of control names, so the menu item and its
        ' toolbar button are checked together.
        SetButtonChecked("AlignPointXYMenu,AlignPointXYButton", True)
        ' IsOverHighlightedActive is set True before each click-driven mode in this file.
        IsOverHighlightedActive = True
        ' Starting at index 0 matches the Step1 prompt shown below.
        tempDocument.MyCanvasControl.MultiStepIndex = 0
        tempDocument.MyCanvasControl.MultiStepGroupGuid = Guid.Empty
        tempDocument.MyCanvasControl.CurrentMode = "AlignPointInXY"
        UpdateInstructionStatusBar(My.Resources.AlignPointInXYStep1)
    End Sub

    ''' <summary>
    ''' Puts every selected, non-construction graphic into one new group by giving them all the same
    ''' freshly made guid.
    ''' </summary>
    Private Sub GroupButton_Click(sender As Object, e As EventArgs) Handles GroupButton.Click
        If _
            AddUsersToToolbar(sender.name) OrElse
            RunHelpVideo("GroupButton") Then Return
        Dim tempDocument As MyDocument = ActiveMdiChild
        ' The line continuation makes Return the body of this single-line If.
        If Information.IsNothing(tempDocument) OrElse Information.IsNothing(tempDocument.MyCanvasControl) Then _
                Return
        DeselectToolBoxes()
        tempDocument.MyCanvasControl.MultiStepIndex = 0
        tempDocument.MyCanvasControl.MultiStepGroupGuid = Guid.Empty
        ' A single guid is made before the loop, so all selected graphics share it. A graphic that
        ' was already in another group is moved into this one. With nothing selected the guid goes
        ' unused, but the mode, status bar and undo buffer calls still run.
        Dim NewGroupGuid As Guid = Guid.NewGuid
        For Each tempGraphic As GraphicOject In tempDocument.MyCanvasControl.MyGraphicObjects
            With tempGraphic
                If Not (.Selected And Not .ConstructionLine) Then
                    Continue For
                End If
                tempDocument.MyCanvasControl.SetGraphicUpdateFlags(tempGraphic)
                ' The graphic is flagged before its GroupGuid changes, as the spacing handlers do
                ' before changing points.
                .GroupGuid = NewGroupGuid
            End With
        Next
        ' Leaves the canvas in plain "Selecting" mode once grouping is done.
        tempDocument.MyCanvasControl.CurrentMode = "Selecting"
        UpdateInstructionStatusBar(My.Resources.BlankString)
        tempDocument.MyCanvasControl.UpdateUndoBuffer()
    End Sub

    ''' <summary>
    ''' Removes the selected, non-construction graphics from their groups. Graphics that are not
    ''' selected keep their guid, so the rest of a partly selected group stays grouped.
    ''' </summary>
    Private Sub UnGroupButton_Click(sender As Object, e As EventArgs) Handles UnGroupButton.Click
        If _
            AddUsersToToolbar(sender.name) OrElse
            RunHelpVideo("UnGroupButton") Then Return
        Dim tempDocument As MyDocument = ActiveMdiChild
        If Information.IsNothing(tempDocument) OrElse Information.IsNothing(tempDocument.MyCanvasControl) Then
            Return
        End If
        DeselectToolBoxes()
        tempDocument.MyCanvasControl.MultiStepIndex = 0
        tempDocument.MyCanvasControl.MultiStepGroupGuid = Guid.Empty
        For Each tempGraphic As GraphicOject In tempDocument.MyCanvasControl.MyGraphicObjects
            With tempGraphic
                If Not (.Selected And Not .ConstructionLine) Then
                    Continue For
                End If
                tempDocument.MyCanvasControl.SetGraphicUpdateFlags(tempGraphic)
                ' Guid.Empty is the ungrouped value, the same value used here to clear
                ' MultiStepGroupGuid.
                .GroupGuid = Guid.Empty
            End With
        Next
        tempDocument.MyCanvasControl.CurrentMode = "Selecting"
        UpdateInstructionStatusBar(My.Resources.BlankString)
        tempDocument.MyCanvasControl.UpdateUndoBuffer()
    End Sub

    ''' <summary>
    ''' Public entry into the "Scale" canvas mode, with no toolbar or help-video check. The
    ''' about-center or about-origin menu item is checked to reflect the canvas's IsAboutCenter
    ''' flag.
    ''' </summary>
    Public Sub ScaleGraphic()
        Dim tempDocument As MyDocument = ActiveMdiChild
        If Information.IsNothing(tempDocument) OrElse Information.IsNothing(tempDocument.MyCanvasControl) Then
            Return
        End If
        DeselectToolBoxes()
        If tempDocument.MyCanvasControl.IsAboutCenter Then
            ScaleThisAmountAboutCenterMenu.Checked = True
        Else
            ScaleThisAmountAboutOriginMenu.Checked = True
        End If
        IsOverHighlightedActive = True
        tempDocument.MyCanvasControl.MultiStepIndex = 0
        tempDocument.MyCanvasControl.MultiStepGroupGuid = Guid.Empty
        tempDocument.MyCanvasControl.CurrentMode = "Scale"
        UpdateInstructionStatusBar(My.Resources.Scale)
        ' Val reads only the leading numeric part of the text and gives 0 when there is none. For
        ' example, "1.5x" stores 1.5, while "" or "abc" stores 0. Val always expects a period as
        ' the decimal mark, whatever the culture.
        AppSettings.Defaults.ObjectScale = Val(ScaleThisAmountXTextBox.Text)
        ' The Y factor is stored separately from the X factor, so the two axes can scale by
        ' different amounts.
        AppSettings.Defaults.ObjectYScale = Val(ScaleThisAmountYTextBox.Text)
    End Sub

    ''' <summary>
    ''' Only the toolbar check is done here, because ToggleSnap runs its own help-video check.
    ''' </summary>
    Private Sub SnapToHoopMenuItem_Click(sender As Object, e As EventArgs) Handles SnapToHoopMenu.Click
        If AddUsersToToolbarNoCheckChange(sender.name) Then Return
        ToggleSnap()
    End Sub

    ''' <summary>
    ''' Public so it can be called without a click. It flips the SnapToHoop flag and then refreshes
    ''' the icons, so the image always follows the new state.
    ''' </summary>
    Public Sub ToggleSnap()
        If RunHelpVideo("ToggleSnap") Then Return
        If SnapToHoop Then
            SnapToHoop = False
        Else
            SnapToHoop = True
        End If
        UpdateSnapMenu()
    End Sub

    ''' <summary>
    ''' Both the toolbar button and the menu item get the same on or off image, chosen by the
    ''' current SnapToHoop value.
    ''' </summary>
    Public Sub UpdateSnapMenu()
        If SnapToHoop Then
            SetButtonImage("SnapOnOffButton,SnapToHoopMenu", SnapOnIcon.Image)
        Else
            SetButtonImage("SnapOnOffButton,SnapToHoopMenu", SnapOffIcon.Image)
        End If
    End Sub

    ''' <summary>
    ''' Turns off the 3D view and then shows the hoop settings form modelessly through its default
    ''' instance.
    ''' </summary>
    Private Sub SetHoopMenuItem_Click(sender As Object, e As EventArgs) Handles SetHoopMenu.Click
        If _
            AddUsersToToolbar(sender.name) OrElse
            RunHelpVideo("SetHoopMenu") Then Return
        Dim tempDocument As MyDocument = ActiveMdiChild
        If Information.IsNothing(tempDocument) OrElse Information.IsNothing(tempDocument.MyCanvasControl) Then _
                Return
        Unset3DView()
        HoopSettings.Show()
    End Sub

    ''' <summary>
    ''' Enters the "AlignCurveToGridXY" mode. Unlike the point-align handler, it does not check any
    ''' button.
    ''' </summary>
    Private Sub AlignCurveToGridButton_Click(sender As Object, e As EventArgs) _
            Handles AlignCurveToGridXYMenu.Click
        If _
            AddUsersToToolbar(sender.name) OrElse
            RunHelpVideo("AlignCurveToGridGraphic") Then Return
        Dim tempDocument As MyDocument = ActiveMdiChild
        If Information.IsNothing(tempDocument) OrElse Information.IsNothing(tempDocument.MyCanvasControl) Then
            Return
        End If
        IsOverHighlightedActive = True
        tempDocument.MyCanvasControl.MultiStepIndex = 0
        tempDocument.MyCanvasControl.MultiStepGroupGuid = Guid.Empty
        tempDocument.MyCanvasControl.CurrentMode = "AlignCurveToGridXY"
        UpdateInstructionStatusBar(My.Resources.AlignCurvesToGridStep1)
    End Sub

    ''' <summary>
    ''' The ToggleCheck variant of the toolbar hook is used here. The menu's checked state is then
    ''' flipped by hand and the canvas is redrawn, so stitch points appear or disappear at once.
    ''' </summary>
    Private Sub StichPointsButton_Click_1(sender As Object, e As EventArgs) Handles StitchPointsMenu.Click
        If AddUsersToToolbarToggleCheck(sender.name) OrElse RunHelpVideo("StitchPointsMenu") Then Return
        Dim tempDocument As MyDocument = ActiveMdiChild
        If Information.IsNothing(tempDocument) OrElse Information.IsNothing(tempDocument.MyCanvasControl) Then
            Return
        End If
        Unset3DView()
        ' The new state is the opposite of the current Checked value, so each click alternates on
        ' and off.
        If StitchPointsMenu.Checked Then
            SetButtonChecked("StitchPointsMenu", False)
        Else
            SetButtonChecked("StitchPointsMenu", True)
        End If
        ' The redraw comes after the check change so the canvas reads the new state.
        tempDocument.MyCanvasControl.UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
    End Sub

    ''' <summary>
    ''' Same toggle-and-redraw pattern as the stitch points handler, applied to the construction
    ''' lines menu.
    ''' </summary>
    Private Sub ConstructionLinesButton_Click(sender As Object, e As EventArgs) _
            Handles ConstructionLinesMenu.Click
        If AddUsersToToolbarToggleCheck(sender.name) OrElse RunHelpVideo("ConstructionLinesMenu") Then Return
        Dim tempDocument As MyDocument = ActiveMdiChild
        If Information.IsNothing(tempDocument) OrElse Information.IsNothing(tempDocument.MyCanvasControl) Then
            Return
        End If
        Unset3DView()
        If ConstructionLinesMenu.Checked Then
            SetButtonChecked("ConstructionLinesMenu", False)
        Else
            SetButtonChecked("ConstructionLinesMenu", True)
        End If
        tempDocument.MyCanvasControl.UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
    End Sub

    ''' <summary>
    ''' Pastes at once with a zero offset, then records the result in the undo buffer and returns to
    ''' selection handling.
    ''' </summary>
    Private Sub PasteAtSameLocationMenuItem_Click(sender As Object, e As EventArgs) _
            Handles PasteAtSameLocationMenu.Click
        If _
            AddUsersToToolbar(sender.name) OrElse
            RunHelpVideo("PasteAtSameLocationMenu") Then Return
        Dim tempDocument As MyDocument = ActiveMdiChild
        If Information.IsNothing(tempDocument) OrElse Information.IsNothing(tempDocument.MyCanvasControl) Then
            Return
        End If
        Paste(0, 0)
        ' The two True arguments select an UpdateUndoBuffer behaviour that the handlers without
        ' arguments do not use.
        tempDocument.MyCanvasControl.UpdateUndoBuffer(True, True)
        SelectingItems()
    End Sub

    ''' <summary>
    ''' Nothing is pasted yet. The "Pasting" mode leaves the actual paste to the next canvas click.
    ''' </summary>
    Private Sub PasteAtMouseClickMenuItem_Click(sender As Object, e As EventArgs) _
            Handles PasteAtMouseClickMenu.Click
        If AddUsersToToolbar(sender.name) OrElse RunHelpVideo("PasteAtMouseClickMenu") Then Return
        Dim tempDocument As MyDocument = ActiveMdiChild
        If Information.IsNothing(tempDocument) OrElse Information.IsNothing(tempDocument.MyCanvasControl) Then
            Return
        End If
        tempDocument.MyCanvasControl.CurrentMode = "Pasting"
        UpdateInstructionStatusBar(My.Resources.PasteAtClick)
    End Sub

    ''' <summary>
    ''' The help-video check is left to AddHoleOptionSelected, so only the toolbar hook runs here.
    ''' </summary>
    Private Sub AddHoleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddHoleMenu.Click
        If AddUsersToToolbar(sender.name) Then Return
        AddHoleOptionSelected()
    End Sub

    ''' <summary>
    ''' Public entry into the "AddHole" mode, checking both the menu item and the toolbar button.
    ''' </summary>
    Public Sub AddHoleOptionSelected()
        If RunHelpVideo("AddHoleOptionSelected") Then Return
        Dim tempDocument As MyDocument = ActiveMdiChild
        If Information.IsNothing(tempDocument) OrElse Information.IsNothing(tempDocument.MyCanvasControl) Then
            Return
        End If
        SetButtonChecked("AddHoleMenu,AddHoleButton", True)
        IsOverHighlightedActive = True
        tempDocument.MyCanvasControl.MultiStepIndex = 0
        tempDocument.MyCanvasControl.MultiStepGroupGuid = Guid.Empty
        tempDocument.MyCanvasControl.CurrentMode = "AddHole"
        UpdateInstructionStatusBar(My.Resources.AddHoleStep1)
    End Sub

    ''' <summary>
    ''' Checks both the parent menu and the vertical item, then enters the vertical equal-spacing
    ''' mode. Unlike the point-spacing handlers, it edits nothing until the canvas is clicked.
    ''' </summary>
    Private Sub SpaceCurveEquallyVertical_Click(sender As Object, e As EventArgs) _
            Handles SpaceCurveEquallyVerticalMenu.Click
        If _
            AddUsersToToolbar(sender.name) OrElse
            RunHelpVideo("SpaceCurveEquallyVerticalMenu") Then Return
        Dim tempDocument As MyDocument = ActiveMdiChild
        If Information.IsNothing(tempDocument) OrElse Information.IsNothing(tempDocument.MyCanvasControl) Then
            Return
        End If
        SetButtonChecked("SpaceCurvesEquallyMenu,SpaceCurveEquallyVerticalMenu", True)
        IsOverHighlightedActive = True
        tempDocument.MyCanvasControl.MultiStepIndex = 0
        tempDocument.MyCanvasControl.MultiStepGroupGuid = Guid.Empty
        tempDocument.MyCanvasControl.CurrentMode = "SpaceCurveEquallyVertical"
        UpdateInstructionStatusBar(My.Resources.SpaceCurvesEquallyVerical)
    End Sub

    ''' <summary>
    ''' Horizontal counterpart of the handler above. It uses its own mode string and its own prompt.
    ''' </summary>
    Private Sub SpaceCurveEquallyHorizontal_Click(sender As Object, e As EventArgs) _
            Handles SpaceCurveEquallyHorizontalMenu.Click
        If AddUsersToToolbar(sender.name) OrElse RunHelpVideo("SpaceCurveEquallyHorizontalMenu") Then Return
        Dim tempDocument As MyDocument = ActiveMdiChild
        If Information.IsNothing(tempDocument) OrElse Information.IsNothing(tempDocument.MyCanvasControl) Then
            Return
        End If
        SetButtonChecked("SpaceCurvesEquallyMenu,SpaceCurveEquallyHorizontalMenu", True)
        IsOverHighlightedActive = True
        tempDocument.MyCanvasControl.MultiStepIndex = 0
        tempDocument.MyCanvasControl.MultiStepGroupGuid = Guid.Empty
        tempDocument.MyCanvasControl.CurrentMode = "SpaceCurveEquallyHorizontal"
        UpdateInstructionStatusBar(My.Resources.SpaceCurvesEquallyHorizontal)
    End Sub

    ''' <summary>
    ''' Both-axes counterpart. The parent menu is checked in all three cases.
    ''' </summary>
    Private Sub SpaceCurveEquallyBoth_Click(sender As Object, e As EventArgs) _
            Handles SpaceCurveEquallyBothMenu.Click
        If AddUsersToToolbar(sender.name) OrElse RunHelpVideo("SpaceCurveEquallyBothMenu") Then Return
        Dim tempDocument As MyDocument = ActiveMdiChild
        If Information.IsNothing(tempDocument) OrElse Information.IsNothing(tempDocument.MyCanvasControl) Then
            Return
        End If
        SetButtonChecked("SpaceCurvesEquallyMenu,SpaceCurveEquallyBothMenu", True)
        IsOverHighlightedActive = True
        tempDocument.MyCanvasControl.MultiStepIndex = 0
        tempDocument.MyCanvasControl.MultiStepGroupGuid = Guid.Empty
        tempDocument.MyCanvasControl.CurrentMode = "SpaceCurveEquallyBoth"
        UpdateInstructionStatusBar(My.Resources.SpaceCurvesEquallyBoth)
    End Sub

    Private Sub CreateAPatternFromSelectedObject_Click(sender As Object, e As EventArgs) _
            Handles CreateLinearPatternFromSelectedObjectMenu.Click
        If AddUsersToToolbar(sender.name) Then Return
        ActivateCreateLinearPatternFromSelectedObject()
    End Sub

    ''' <summary>
    ''' Public entry for the linear pattern tool. It loads the document's pattern control instead of
    ''' changing CurrentMode, and it leaves the multi-step state as it is.
    ''' </summary>
    Public Sub ActivateCreateLinearPatternFromSelectedObject()
        If RunHelpVideo("ActivateCreateLinearPatternFromSelectedObject") Then Return
        Dim tempDocument As MyDocument = ActiveMdiChild
        If Information.IsNothing(tempDocument) OrElse Information.IsNothing(tempDocument.MyCanvasControl) Then
            Return
        End If
        SetButtonChecked("CreateLinearPatternFromSelectedObjectMenu,CreateLinearPatternFromSelectedObjectButton", True)
        tempDocument.MyLinearPatternControl.LoadMe()
    End Sub

    ''' <summary>
    ''' The start path menu puts the canvas into the mode named "AddUnderlay", with the matching
    ''' Step1 prompt.
    ''' </summary>
    Private Sub AddStartPathMenu_Click(sender As Object, e As EventArgs) Handles AddStartPathMenu.Click
        If _
            AddUsersToToolbar(sender.name) OrElse
            RunHelpVideo("AddStartPathMenu") Then Return
        Dim tempDocument As MyDocument = ActiveMdiChild
        If Information.IsNothing(tempDocument) OrElse Information.IsNothing(tempDocument.MyCanvasControl) Then
            Return
        End If
        IsOverHighlightedActive = True
        tempDocument.MyCanvasControl.MultiStepIndex = 0
        tempDocument.MyCanvasControl.MultiStepGroupGuid = Guid.Empty
        tempDocument.MyCanvasControl.CurrentMode = "AddUnderlay"
        UpdateInstructionStatusBar(My.Resources.AddUnderlayStep1)
    End Sub

    ''' <summary>
    ''' Enters the "AddEndPath" mode using the same reset-then-prompt steps.
    ''' </summary>
    Private Sub AddEndPathMenu_Click(sender As Object, e As EventArgs) Handles AddEndPathMenu.Click
        If AddUsersToToolbar(sender.name) OrElse RunHelpVideo("AddEndPathMenu") Then Return
        Dim tempDocument As MyDocument = ActiveMdiChild
        If Information.IsNothing(tempDocument) OrElse Information.IsNothing(tempDocument.MyCanvasControl) Then
            Return
        End If
        IsOverHighlightedActive = True
        tempDocument.MyCanvasControl.MultiStepIndex = 0
        tempDocument.MyCanvasControl.MultiStepGroupGuid = Guid.Empty
        tempDocument.MyCanvasControl.CurrentMode = "AddEndPath"
        UpdateInstructionStatusBar(My.Resources.AddEndPathStep1)
    End Sub

    ''' <summary>
    ''' The remove start path menu sets the mode named "RemoveUnderlay", pairing with the add
    ''' handler above.
    ''' </summary>
    Private Sub RemoveStartPathMenu_Click(sender As Object, e As EventArgs) Handles RemoveStartPathMenu.Click
        If AddUsersToToolbar(sender.name) OrElse RunHelpVideo("RemoveStartPathMenu") Then Return
        Dim tempDocument As MyDocument = ActiveMdiChild
        If Information.IsNothing(tempDocument) OrElse Information.IsNothing(tempDocument.MyCanvasControl) Then
            Return
        End If
        IsOverHighlightedActive = True
        tempDocument.MyCanvasControl.MultiStepIndex = 0
        tempDocument.MyCanvasControl.MultiStepGroupGuid = Guid.Empty
        tempDocument.MyCanvasControl.CurrentMode = "RemoveUnderlay"
        UpdateInstructionStatusBar(My.Resources.RemoveUnderlayStep1)
    End Sub
End Class
