' Handles toolbar and menu clicks that put the active MDI document's canvas into a drawing or
' editing mode, apply stitch presets to selected graphic objects, and pan the view. Many handlers
' first pass the sender's control name to AddUsersToToolbar and the command name to RunHelpVideo,
' and stop if either returns True. They then cast ActiveMdiChild to MyDocument and do nothing when
' it or its MyCanvasControl is Nothing. Mode commands reset the canvas's multi-step state, set
' CurrentMode to a string the canvas acts on, and show the first instruction in the status bar.
' Batch commands walk MyGraphicObjects, change only Selected objects, and end with an undo buffer
' update, while pan commands shift the canvas start by 100 and redraw.
Imports Microsoft.Toolkit.Wpf.UI.Controls
Imports EmbroideryWare

Partial Public Class TopForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starts puff-column drawing. CurrentMode becomes the shared "CreatingColumn", and LastMode
    ''' "CreatingColumnPuff" records the puff variant. When a column is already being created, the
    ''' current graph object is kept and only its bezier and column points are cleared. Otherwise a
    ''' shape still in "Creating" mode is first committed to the list, the selection is cleared and
    ''' a fresh object is started.
    ''' </summary>
    Private Sub PuffCapTransitionMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PuffCapTransitionButton.Click

        ' When AddUsersToToolbar returns True for the sender's control name, the handler stops
        ' here and the command does not run.
        If AddUsersToToolbar(CStr(sender.name)) Then Exit Sub

        ' A True result from RunHelpVideo likewise ends the handler before the canvas is touched.
        If RunHelpVideo("PuffCapTransitionButton") = True Then Exit Sub

        Dim TMyDocument As MyDocument = CType(Me.ActiveMdiChild, MyDocument)
        If IsNothing(TMyDocument) = False Then
            If IsNothing(TMyDocument.MyCanvasControl) = False Then
                ' The point counter is reset before the mode test, so the odd/even check further
                ' down sees 0 on every click.
                TMyDocument.MyCanvasControl.CurrentColumnPoint = 0
                If TMyDocument.MyCanvasControl.CurrentMode <> "CreatingColumn" Then
                    ' Committing must come before UnselectAll and the replacement of
                    ' MyCurrentGraphObject, because the assignment below drops the reference to
                    ' the shape being drawn.
                    If TMyDocument.MyCanvasControl.CurrentMode = "Creating" Then
                        StartUp.MyTopForm.DoneDrawingAddGraphicToList(TMyDocument.MyCanvasControl)
                    End If

                    StartUp.MyTopForm.UnselectAll()
                    TMyDocument.MyCanvasControl.MyCurrentGraphObject = GraphicFunctions.CreateNewGraphObject()
                End If
                ' Runs in both branches, so clicking again while already in column mode restarts
                ' the column's points on the same object.
                TMyDocument.MyCanvasControl.ResetBezierPoints()
                TMyDocument.MyCanvasControl.ClearColumnPoints()

                TMyDocument.MyCanvasControl.CurrentMode = "CreatingColumn"

                TMyDocument.MyCanvasControl.LastMode = "CreatingColumnPuff"

                ' With CurrentColumnPoint at 0, IsOdd is False and the inside-line prompt is
                ' shown; the outside-line branch would apply to an odd index such as 1.
                If IsOdd(TMyDocument.MyCanvasControl.CurrentColumnPoint) = True Then
                    UpdateInstructionStatusBar(My.Resources.OutsideLineColumnEndPoint)
                Else
                    UpdateInstructionStatusBar(My.Resources.InsideLineColumnEndPoint)
                End If

            End If
        End If
    End Sub
    ''' <summary>
    ''' The menu entry and AddSatinShapeCurveButton both route to
    ''' AddSatinShapeCurveMenuItemOptionSelected, so the two controls behave alike apart from the
    ''' name they pass to the toolbar check.
    ''' </summary>
    Private Sub AddSatinShapeCurveMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddShapeCurveMenu.Click

        If AddUsersToToolbar(CStr(sender.name)) Then Exit Sub

        AddSatinShapeCurveMenuItemOptionSelected()
    End Sub
    ''' <summary>
    ''' Public, so other code can enter the mode without a click; the help-video check sits here
    ''' rather than in the click handlers, so it applies on every path.
    ''' </summary>
    Public Sub AddSatinShapeCurveMenuItemOptionSelected()

        If RunHelpVideo("AddSatinShapeCurveMenuItemOptionSelected") = True Then Exit Sub

        Dim AActiveMdiChild As MyDocument = CType(Me.ActiveMdiChild, MyDocument)
        If IsNothing(AActiveMdiChild) = False Then
            If IsNothing(AActiveMdiChild.MyCanvasControl) = False Then
                ' The comma-separated names check the menu item and the toolbar button together,
                ' so both controls show the active mode.
                SetButtonChecked("AddShapeCurveMenu,AddSatinShapeCurveButton", True)
                IsOverHighlightedActive = True
                ' Resetting MultiStepIndex to 0 and MultiStepGroupGUID to Guid.Empty starts the
                ' operation at its first step and drops any progress left by an earlier multi-step
                ' command.
                AActiveMdiChild.MyCanvasControl.MultiStepIndex = 0
                AActiveMdiChild.MyCanvasControl.MultiStepGroupGUID = System.Guid.Empty
                AActiveMdiChild.MyCanvasControl.CurrentMode = "AddSatinShapeCurve"

                UpdateInstructionStatusBar(My.Resources.AddSatinShapeCurve1)
            End If
        End If
    End Sub
    Private Sub AddIntersectionToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddIntersectionMenu.Click

        If AddUsersToToolbar(CStr(sender.name)) Then Exit Sub

        AddIntersectionOptionSelected()
    End Sub
    ''' <summary>
    ''' Same setup as the satin shape curve mode. Only the checked controls, the CurrentMode string
    ''' and the first instruction differ.
    ''' </summary>
    Public Sub AddIntersectionOptionSelected()

        If RunHelpVideo("AddIntersectionOptionSelected") = True Then Exit Sub

        Dim AActiveMdiChild As MyDocument = CType(Me.ActiveMdiChild, MyDocument)
        If IsNothing(AActiveMdiChild) = False Then
            If IsNothing(AActiveMdiChild.MyCanvasControl) = False Then
                SetButtonChecked("AddIntersectionMenu,IntersectionButton", True)
                IsOverHighlightedActive = True
                AActiveMdiChild.MyCanvasControl.MultiStepIndex = 0
                AActiveMdiChild.MyCanvasControl.MultiStepGroupGUID = System.Guid.Empty
                AActiveMdiChild.MyCanvasControl.CurrentMode = "AddIntersection"

                UpdateInstructionStatusBar(My.Resources.AddIntersection1)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Toolbar twin of AddIntersectionMenu; both end in AddIntersectionOptionSelected.
    ''' </summary>
    Private Sub IntersectionButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles IntersectionButton.Click

        If AddUsersToToolbar(CStr(sender.name)) Then Exit Sub

        AddIntersectionOptionSelected()
    End Sub
    Private Sub AddSatinShapeCurveButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AddSatinShapeCurveButton.Click

        If AddUsersToToolbar(CStr(sender.name)) Then Exit Sub

        AddSatinShapeCurveMenuItemOptionSelected()
    End Sub
    Private Sub RemoveGraphicButton_Click(sender As Object, e As EventArgs) Handles RemoveGraphicButton.Click

        If AddUsersToToolbar(CStr(sender.name)) Then Exit Sub

        RemoveGraphicOperationActivated()
    End Sub
    ''' <summary>
    ''' Unlike the other mode setups, this one redraws the canvas right after switching to
    ''' "RemoveGraphic", before the first instruction is shown.
    ''' </summary>
    Public Sub RemoveGraphicOperationActivated()

        If RunHelpVideo("RemoveGraphicOperationActivated") Then Exit Sub

        Dim AActiveMdiChild As MyDocument = CType(Me.ActiveMdiChild, MyDocument)
        If IsNothing(AActiveMdiChild) = False Then
            If IsNothing(AActiveMdiChild.MyCanvasControl) = False Then
                SetButtonChecked("RemoveGraphicMenu,RemoveGraphicButton", True)
                IsOverHighlightedActive = True
                AActiveMdiChild.MyCanvasControl.MultiStepIndex = 0
                AActiveMdiChild.MyCanvasControl.MultiStepGroupGUID = System.Guid.Empty
                AActiveMdiChild.MyCanvasControl.CurrentMode = "RemoveGraphic"
                AActiveMdiChild.MyCanvasControl.UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
                UpdateInstructionStatusBar(My.Resources.RemoveGraphicStep1)
            End If
        End If
    End Sub
    ''' <summary>
    ''' The stitch-type buttons use AddUsersToToolbarNoCheckChange rather than AddUsersToToolbar.
    ''' Each applies its change at once instead of entering a canvas mode, passing its own type
    ''' string to AddStitchWithFill.
    ''' </summary>
    Private Sub AddStitchesToLongLineNormalButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddStitchesToLongLineNormalButton.Click

        If AddUsersToToolbarNoCheckChange(CStr(sender.name)) Then Exit Sub
        If RunHelpVideo("AddStitchesToLongLineNormalButton") Then Exit Sub

        AddStitchWithFill("Normal")
    End Sub
    Private Sub AddStitchesToLongLineRandomButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddStitchesToLongLineRandomButton.Click
        If AddUsersToToolbarNoCheckChange(CStr(sender.name)) Then Exit Sub
        If RunHelpVideo("AddStitchesToLongLineRandomButton") Then Exit Sub

        AddStitchWithFill("Random")
    End Sub
    Private Sub AddStitchesToLongLineNumberSplitsButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddStitchesToLongLineNumberSplitsButton.Click
        If AddUsersToToolbarNoCheckChange(CStr(sender.name)) Then Exit Sub
        If RunHelpVideo("AddStitchesToLongLineNumberSplitsButton") Then Exit Sub

        AddStitchWithFill("NumberOfSplits")
    End Sub
    Private Sub AddStitchesToLongLineFillPatternButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddStitchesToLongLineFillPatternButton.Click
        If AddUsersToToolbarNoCheckChange(CStr(sender.name)) Then Exit Sub
        If RunHelpVideo("AddStitchesToLongLineFillPatternButton") Then Exit Sub

        AddStitchWithFill("FillPattern")
    End Sub
    Private Sub AddStitchesToLongLineFillPatternWithGuideCurveButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddStitchesToLongLineFillPatternWithGuideCurveButton.Click
        If AddUsersToToolbarNoCheckChange(CStr(sender.name)) Then Exit Sub
        If RunHelpVideo("AddStitchesToLongLineFillPatternWithGuideCurveButton") Then Exit Sub

        AddStitchWithFill("FillPatternWithGuideCurve")
    End Sub
    Private Sub AddStitchesToLongLineEmbossesButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddStitchesToLongLineEmbossesButton.Click
        If AddUsersToToolbarNoCheckChange(CStr(sender.name)) Then Exit Sub
        If RunHelpVideo("AddStitchesToLongLineEmbossesButton") Then Exit Sub

        AddStitchWithFill("Embosses")
    End Sub
    ''' <summary>
    ''' Applies one AddStitchesToLinesType value to every selected graphic object in the active
    ''' document. Each object is flagged through SetGraphicUpdateFlags before its properties change.
    ''' The property grid and undo buffer are updated once after the loop, and these two calls still
    ''' run when nothing is selected. Callers in this file pass "Normal", "Random",
    ''' "NumberOfSplits", "FillPattern", "FillPatternWithGuideCurve" or "Embosses", and the string
    ''' is stored as given without checking.
    ''' </summary>
    Public Sub AddStitchWithFill(ByVal AddStitchesToLinesType As String)
        Dim AActiveMdiChild As MyDocument = CType(Me.ActiveMdiChild, MyDocument)
        If IsNothing(AActiveMdiChild) = False Then
            If IsNothing(AActiveMdiChild.MyCanvasControl) = False Then
                For Count As Integer = 0 To AActiveMdiChild.MyCanvasControl.MyGraphicObjects.Count - 1
                    Dim TGraphicObject As New EmbroideryWare.GraphicOject
                    TGraphicObject = AActiveMdiChild.MyCanvasControl.MyGraphicObjects.Item(Count)
                    If TGraphicObject.Selected = True Then
                        AActiveMdiChild.MyCanvasControl.SetGraphicUpdateFlags(TGraphicObject)
                        TGraphicObject.AddStitchesToLines = True
                        TGraphicObject.AddStitchesToLinesType = AddStitchesToLinesType
                        ' Only an empty Filename gets the default pattern. An object that
                        ' already names a pattern file keeps it.
                        If TGraphicObject.Filename = "" Then
                            ' The default is a path built under
                            ' CommonApplicationDataFolderLocation; it is stored as text here and
                            ' its existence is not checked.
                            TGraphicObject.Filename = CommonApplicationDataFolderLocation & "\FillPatterns\DefaultFillPattern.filpat"
                        End If
                    End If
                Next
                AActiveMdiChild.MyCanvasControl.UpdatePropertyGrid()
                AActiveMdiChild.MyCanvasControl.UpdateUndoBuffer(True, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resets each selected object from the first entry of StartUp.DefaultFileGraphicObject while
    ''' keeping its stitch line type and SatinManual flag.
    ''' </summary>
    Private Sub SetToDefaultsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetToDefaultsButton.Click
        If AddUsersToToolbarNoCheckChange(CStr(sender.name)) Then Exit Sub
        If RunHelpVideo("SetToDefaultsButton") Then Exit Sub

        Dim AActiveMdiChild As MyDocument = CType(Me.ActiveMdiChild, MyDocument)
        If IsNothing(AActiveMdiChild) = False Then
            If IsNothing(AActiveMdiChild.MyCanvasControl) = False Then
                For Count As Integer = 0 To AActiveMdiChild.MyCanvasControl.MyGraphicObjects.Count - 1
                    Dim TGraphicObject As New EmbroideryWare.GraphicOject
                    TGraphicObject = AActiveMdiChild.MyCanvasControl.MyGraphicObjects.Item(Count)
                    If TGraphicObject.Selected = True Then
                        AActiveMdiChild.MyCanvasControl.SetGraphicUpdateFlags(TGraphicObject)
                        ' Both values are captured before SetToDefaults and written back after it.
                        ' Whatever the reset does to them, the object keeps the stitch line type
                        ' and manual-satin setting it had.
                        Dim SaveTypeOfStitchLine As String = TGraphicObject.TypeOfStichLine
                        Dim SaveSatinManual As Boolean = TGraphicObject.SatinManual
                        ' The arguments are the default template, the object's own ColorNumber,
                        ' and the color that GetColorFromIndex returns for the form's
                        ' CurrentColorNumber.
                        TGraphicObject.SetToDefaults(StartUp.DefaultFileGraphicObject(0), TGraphicObject.ColorNumber, GetColorFromIndex(StartUp.MyTopForm.CurrentColorNumber))
                        TGraphicObject.TypeOfStichLine = SaveTypeOfStitchLine
                        TGraphicObject.SatinManual = SaveSatinManual
                    End If
                Next
                AActiveMdiChild.MyCanvasControl.UpdatePropertyGrid()
                AActiveMdiChild.MyCanvasControl.UpdateUndoBuffer(True, False)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Enters freehand drawing with LastMode "InkingScreen" recording inking as the origin, while
    ''' CurrentMode is the general "Freehand". This handler has a help-video check but no
    ''' AddUsersToToolbar check.
    ''' </summary>
    Private Sub InkTheScreenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InkTheScreenMenu.Click
        If RunHelpVideo("InkTheScreenMenu") = True Then Exit Sub

        Dim AActiveMdiChild As MyDocument = CType(Me.ActiveMdiChild, MyDocument)
        If IsNothing(AActiveMdiChild) = False Then
            If IsNothing(AActiveMdiChild.MyCanvasControl) = False Then
                AActiveMdiChild.MyCanvasControl.LastMode = "InkingScreen"
                AActiveMdiChild.MyCanvasControl.CurrentMode = "Freehand"
                ' InkTheScreenMenu is checked after DeselectToolBoxes, so that call's changes to
                ' tool state come first and cannot clear this check.
                DeselectToolBoxes()
                InkTheScreenMenu.Checked = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' The letter-editing buttons skip the toolbar and help-video checks and only require an open
    ''' document with a canvas.
    ''' </summary>
    Private Sub EditLetterButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditLetterButton.Click
        Dim AActiveMdiChild As MyDocument = CType(Me.ActiveMdiChild, MyDocument)
        If IsNothing(AActiveMdiChild) = True Then Exit Sub
        If IsNothing(AActiveMdiChild.MyCanvasControl) = True Then Exit Sub
        ' A click while a letter is already being edited does nothing, so this button never
        ' restarts EditLetter over an edit in progress.
        If AActiveMdiChild.EditingLetter = True Then Exit Sub

        EditLetter()
    End Sub

    Private Sub SaveLetterButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveLetterButton.Click
        Dim AActiveMdiChild As MyDocument = CType(Me.ActiveMdiChild, MyDocument)
        If IsNothing(AActiveMdiChild) = True Then Exit Sub
        If IsNothing(AActiveMdiChild.MyCanvasControl) = True Then Exit Sub

        ' There is no EditingLetter check here; SaveEditToCurrentLetter is called whenever a
        ' canvas exists.
        SaveEditToCurrentLetter()
    End Sub
    ''' <summary>
    ''' Marks selected objects as running-stitch parts of a letter: Comments holds the tag "RUNNING"
    ''' and the stitch type becomes "Single".
    ''' </summary>
    Private Sub RunningStitchLetterButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RunningStitchLetterButton.Click
        Dim AActiveMdiChild As MyDocument = CType(Me.ActiveMdiChild, MyDocument)
        If IsNothing(AActiveMdiChild) = True Then Exit Sub
        If IsNothing(AActiveMdiChild.MyCanvasControl) = True Then Exit Sub

        For Count As Integer = 0 To AActiveMdiChild.MyCanvasControl.MyGraphicObjects.Count - 1
            Dim TGraphicObject As New EmbroideryWare.GraphicOject
            TGraphicObject = AActiveMdiChild.MyCanvasControl.MyGraphicObjects.Item(Count)
            If TGraphicObject.Selected = True Then
                TGraphicObject.Comments = "RUNNING"
                AActiveMdiChild.UpdateStitchType(TGraphicObject, "Single")
                ' Here the update flags are set after the stitch type change, the reverse of the
                ' order used by the other letter presets.
                AActiveMdiChild.MyCanvasControl.SetGraphicUpdateFlags(TGraphicObject)
            End If
        Next
        AActiveMdiChild.MyCanvasControl.UpdatePropertyGrid()
        AActiveMdiChild.MyCanvasControl.UpdateUndoBuffer(True, False)
    End Sub

    ''' <summary>
    ''' Under-fill preset for letters. It uses feather values of -2 with "Offset" edges,
    ''' SatinSpacing 15 (against 4 in the top presets) and a "ZigZag" shape. Lines get "Normal"
    ''' added stitches, and Comments takes the tag "SATIN:UNDER:FILL".
    ''' </summary>
    Private Sub FillUnderLetterButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FillUnderLetterButton.Click
        Dim AActiveMdiChild As MyDocument = CType(Me.ActiveMdiChild, MyDocument)
        If IsNothing(AActiveMdiChild) = True Then Exit Sub
        If IsNothing(AActiveMdiChild.MyCanvasControl) = True Then Exit Sub

        For Each TGraphicObject As EmbroideryWare.GraphicOject In AActiveMdiChild.MyCanvasControl.MyGraphicObjects
            If TGraphicObject.Selected = True Then
                AActiveMdiChild.MyCanvasControl.SetGraphicUpdateFlags(TGraphicObject)
                AActiveMdiChild.UpdateStitchType(TGraphicObject, "Satin")
                TGraphicObject.FeatherInside = -2
                TGraphicObject.FeatherOutside = -2
                TGraphicObject.FeatherEdgeType = "Offset"
                TGraphicObject.SatinSpacing = 15
                TGraphicObject.SatinShape = "ZigZag"
                TGraphicObject.AddStitchesToLines = True
                TGraphicObject.AddStitchesToLinesType = "Normal"
                TGraphicObject.Comments = "SATIN:UNDER:FILL"
            End If
        Next
        ' No property grid refresh is made here, unlike in FillTopLetterButton, and the undo call
        ' passes True as its second argument instead of False.
        AActiveMdiChild.MyCanvasControl.UpdateUndoBuffer(True, True)
    End Sub
    ''' <summary>
    ''' Top-fill preset: zero feather, SatinSpacing 4, "Satin" shape and "FillPattern" added
    ''' stitches, tagged "SATIN:TOP:FILL". The grid is refreshed before the undo call, which passes
    ''' False as its second argument.
    ''' </summary>
    Private Sub FillTopLetterButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FillTopLetterButton.Click
        Dim AActiveMdiChild As MyDocument = CType(Me.ActiveMdiChild, MyDocument)
        If IsNothing(AActiveMdiChild) = True Then Exit Sub
        If IsNothing(AActiveMdiChild.MyCanvasControl) = True Then Exit Sub

        For Count As Integer = 0 To AActiveMdiChild.MyCanvasControl.MyGraphicObjects.Count - 1
            Dim TGraphicObject As New EmbroideryWare.GraphicOject
            TGraphicObject = AActiveMdiChild.MyCanvasControl.MyGraphicObjects.Item(Count)
            If TGraphicObject.Selected = True Then
                AActiveMdiChild.MyCanvasControl.SetGraphicUpdateFlags(TGraphicObject)
                AActiveMdiChild.UpdateStitchType(TGraphicObject, "Satin")
                TGraphicObject.FeatherInside = 0
                TGraphicObject.FeatherOutside = 0
                TGraphicObject.FeatherEdgeType = "Offset"
                TGraphicObject.SatinSpacing = 4
                TGraphicObject.AddStitchesToLines = True
                TGraphicObject.AddStitchesToLinesType = "FillPattern"
                TGraphicObject.Comments = "SATIN:TOP:FILL"
                TGraphicObject.SatinShape = "Satin"
            End If
        Next
        AActiveMdiChild.MyCanvasControl.UpdatePropertyGrid()
        AActiveMdiChild.MyCanvasControl.UpdateUndoBuffer(True, False)
    End Sub

    ''' <summary>
    ''' Edge underlay preset. It sets the same values as the under-fill preset, so the two differ
    ''' only by the Comments tag "SATIN:UNDER:EDGE".
    ''' </summary>
    Private Sub EdgeUnderLetterButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EdgeUnderLetterButton.Click
        Dim AActiveMdiChild As MyDocument = CType(Me.ActiveMdiChild, MyDocument)
        If IsNothing(AActiveMdiChild) = True Then Exit Sub
        If IsNothing(AActiveMdiChild.MyCanvasControl) = True Then Exit Sub

        For Each TGraphicObject As EmbroideryWare.GraphicOject In AActiveMdiChild.MyCanvasControl.MyGraphicObjects
            If TGraphicObject.Selected = True Then
                AActiveMdiChild.MyCanvasControl.SetGraphicUpdateFlags(TGraphicObject)
                AActiveMdiChild.UpdateStitchType(TGraphicObject, "Satin")
                TGraphicObject.FeatherInside = -2
                TGraphicObject.FeatherOutside = -2
                TGraphicObject.FeatherEdgeType = "Offset"
                TGraphicObject.SatinSpacing = 15
                TGraphicObject.AddStitchesToLines = True
                TGraphicObject.AddStitchesToLinesType = "Normal"
                TGraphicObject.Comments = "SATIN:UNDER:EDGE"
                TGraphicObject.SatinShape = "ZigZag"
            End If
        Next
        AActiveMdiChild.MyCanvasControl.UpdateUndoBuffer(True, True)
    End Sub
    ''' <summary>
    ''' Top edge preset, tagged "SATIN:TOP:EDGE". It matches the top fill except that
    ''' AddStitchesToLines is False, so the "Normal" type stored with it is set but switched off.
    ''' </summary>
    Private Sub EdgeTopLetterButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EdgeTopLetterButton.Click
        Dim AActiveMdiChild As MyDocument = CType(Me.ActiveMdiChild, MyDocument)
        If IsNothing(AActiveMdiChild) = True Then Exit Sub
        If IsNothing(AActiveMdiChild.MyCanvasControl) = True Then Exit Sub

        For Each TGraphicObject As EmbroideryWare.GraphicOject In AActiveMdiChild.MyCanvasControl.MyGraphicObjects
            If TGraphicObject.Selected = True Then
                AActiveMdiChild.MyCanvasControl.SetGraphicUpdateFlags(TGraphicObject)
                AActiveMdiChild.UpdateStitchType(TGraphicObject, "Satin")
                TGraphicObject.FeatherInside = 0
                TGraphicObject.FeatherOutside = 0
                TGraphicObject.FeatherEdgeType = "Offset"
                TGraphicObject.SatinSpacing = 4
                TGraphicObject.AddStitchesToLines = False
                TGraphicObject.AddStitchesToLinesType = "Normal"
                TGraphicObject.Comments = "SATIN:TOP:EDGE"
                TGraphicObject.SatinShape = "Satin"
            End If
        Next
        AActiveMdiChild.MyCanvasControl.UpdateUndoBuffer(True, True)
    End Sub

    Private Sub StepByStepTrainingMenu_Click(sender As Object, e As EventArgs) Handles StepByStepTrainingMenu.Click

        If AddUsersToToolbar(CStr(sender.name)) Then Exit Sub
        If RunHelpVideo("StepByStepTrainingMenu") = True Then Exit Sub

        ' TrainingForm is the Visual Basic default form instance, so Show reuses that instance
        ' while it exists rather than building a new form on each click.
        TrainingForm.Show()
    End Sub

    ''' <summary>
    ''' Each pan click moves the canvas start by 100 units on one axis. Pan Up subtracts from
    ''' CanvasStartY, so a start of 250 becomes 150.
    ''' </summary>
    Private Sub PanUpButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PanUpButton.Click
        If AddUsersToToolbarNoCheckChange(CStr(sender.name)) Then Exit Sub
        If RunHelpVideo("PanUpButton") Then Exit Sub

        ' The document is read through StartUp.MyTopForm rather than Me, unlike the mode handlers.
        Dim AActiveMdiChild As MyDocument = CType(StartUp.MyTopForm.ActiveMdiChild, MyDocument)
        If IsNothing(AActiveMdiChild) = True Then Exit Sub

        AActiveMdiChild.MyCanvasControl.CanvasStartX += 0
        AActiveMdiChild.MyCanvasControl.CanvasStartY += -100

        UpdateScreen()
    End Sub
    ''' <summary>
    ''' Pan Down adds 100 to CanvasStartY, the inverse of Pan Up, so 150 goes back to 250.
    ''' </summary>
    Private Sub PanDownButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PanDownButton.Click
        If AddUsersToToolbarNoCheckChange(CStr(sender.name)) Then Exit Sub
        If RunHelpVideo("PanDownButton") Then Exit Sub

        Dim AActiveMdiChild As MyDocument = CType(StartUp.MyTopForm.ActiveMdiChild, MyDocument)
        If IsNothing(AActiveMdiChild) = True Then Exit Sub

        AActiveMdiChild.MyCanvasControl.CanvasStartX += 0
        AActiveMdiChild.MyCanvasControl.CanvasStartY += 100

        UpdateScreen()
    End Sub
    ''' <summary>
    ''' Pan Right adds 100 to CanvasStartX and Pan Left subtracts it, so a right click followed by a
    ''' left click returns to the same start.
    ''' </summary>
    Private Sub PanRightButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PanRightButton.Click
        If AddUsersToToolbarNoCheckChange(CStr(sender.name)) Then Exit Sub
        If RunHelpVideo("PanRightButton") Then Exit Sub

        Dim AActiveMdiChild As MyDocument = CType(StartUp.MyTopForm.ActiveMdiChild, MyDocument)
        If IsNothing(AActiveMdiChild) = True Then Exit Sub

        AActiveMdiChild.MyCanvasControl.CanvasStartX += 100
        AActiveMdiChild.MyCanvasControl.CanvasStartY += 0

        UpdateScreen()
    End Sub
    Private Sub PanLeftButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PanLeftButton.Click
        If AddUsersToToolbarNoCheckChange(CStr(sender.name)) Then Exit Sub
        If RunHelpVideo("PanLeftButton") Then Exit Sub

        Dim AActiveMdiChild As MyDocument = CType(StartUp.MyTopForm.ActiveMdiChild, MyDocument)
        If IsNothing(AActiveMdiChild) = True Then Exit Sub

        AActiveMdiChild.MyCanvasControl.CanvasStartX += -100
        AActiveMdiChild.MyCanvasControl.CanvasStartY += 0

        UpdateScreen()
    End Sub
    ''' <summary>
    ''' Redraws the active document after a pan. Any exception from the redraw is caught and
    ''' dropped, so this step never raises an error out of a pan click.
    ''' </summary>
    Private Sub UpdateScreen()
        Dim AActiveMdiChild As MyDocument = CType(StartUp.MyTopForm.ActiveMdiChild, MyDocument)
        If IsNothing(AActiveMdiChild) = True Then Exit Sub
        Try
            AActiveMdiChild.MyCanvasControl.UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Raises AddAnchorMenu's Click event through PerformClick, so the work is done by that menu's
    ''' handler; this handler has no help-video check of its own.
    ''' </summary>
    Private Sub AddAnchorButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddAnchorButton.Click
        If AddUsersToToolbar(CStr(sender.name)) Then Exit Sub

        Me.AddAnchorMenu.PerformClick()
    End Sub
    ''' <summary>
    ''' Starts the rotate-selected-points mode, with the same multi-step reset as the other mode
    ''' commands.
    ''' </summary>
    Private Sub RotateSelectedPointsMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RotateSelectedPointsMenu.Click

        If AddUsersToToolbar(CStr(sender.name)) Then Exit Sub
        If RunHelpVideo("RotateSelectedPointsMenu") = True Then Exit Sub

        Dim AActiveMdiChild As MyDocument = CType(Me.ActiveMdiChild, MyDocument)
        If IsNothing(AActiveMdiChild) = False Then
            If IsNothing(AActiveMdiChild.MyCanvasControl) = False Then
                IsOverHighlightedActive = True
                AActiveMdiChild.MyCanvasControl.MultiStepIndex = 0
                AActiveMdiChild.MyCanvasControl.MultiStepGroupGUID = System.Guid.Empty
                ' MultiPointIndexes is cleared so that point indexes picked in an earlier
                ' operation are not carried into this one.
                AActiveMdiChild.MyCanvasControl.MultiPointIndexes.Clear()
                AActiveMdiChild.MyCanvasControl.CurrentMode = "RotateSelectedPoints"

                UpdateInstructionStatusBar(My.Resources.RotateSelectedPoints1)

                ' ManualSatinPointSelected is cleared so the new mode begins with no manual satin
                ' point chosen.
                AActiveMdiChild.MyCanvasControl.ManualSatinPointSelected = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Acts at once rather than entering a mode, passing False to AngleSolveToFixFill.
    ''' </summary>
    Private Sub AngleSolveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AngleSolveButton.Click
        If AddUsersToToolbar(CStr(sender.name)) Then Exit Sub
        If RunHelpVideo("AngleSolveButton") Then Exit Sub

        AngleSolveToFixFill(False)
    End Sub
    ''' <summary>
    ''' Sets the align-to-grid mode for X. Both this handler and the Y handler show the same first
    ''' instruction, AlignPointToGridStep1.
    ''' </summary>
    Private Sub AlignPointToGridInXMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlignPointToGridInXMenu.Click

        If AddUsersToToolbar(CStr(sender.name)) Then Exit Sub
        If RunHelpVideo("AlignPointToGridInXMenu") = True Then Exit Sub

        Dim AActiveMdiChild As MyDocument = CType(Me.ActiveMdiChild, MyDocument)
        If IsNothing(AActiveMdiChild) = False Then
            If IsNothing(AActiveMdiChild.MyCanvasControl) = False Then
                IsOverHighlightedActive = True
                AActiveMdiChild.MyCanvasControl.MultiStepIndex = 0
                AActiveMdiChild.MyCanvasControl.MultiStepGroupGUID = System.Guid.Empty
                AActiveMdiChild.MyCanvasControl.CurrentMode = "AlignPointToGridX"

                UpdateInstructionStatusBar(My.Resources.AlignPointToGridStep1)

            End If
        End If

    End Sub
    ''' <summary>
    ''' Y counterpart of the X handler; the CurrentMode string "AlignPointToGridY" is the only
    ''' difference.
    ''' </summary>
    Private Sub AlignPointToGridInYMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlignPointToGridInYMenu.Click

        If AddUsersToToolbar(CStr(sender.name)) Then Exit Sub
        If RunHelpVideo("AlignPointToGridInYMenu") = True Then Exit Sub

        Dim AActiveMdiChild As MyDocument = CType(Me.ActiveMdiChild, MyDocument)
        If IsNothing(AActiveMdiChild) = False Then
            If IsNothing(AActiveMdiChild.MyCanvasControl) = False Then
                IsOverHighlightedActive = True
                AActiveMdiChild.MyCanvasControl.MultiStepIndex = 0
                AActiveMdiChild.MyCanvasControl.MultiStepGroupGUID = System.Guid.Empty
                AActiveMdiChild.MyCanvasControl.CurrentMode = "AlignPointToGridY"

                UpdateInstructionStatusBar(My.Resources.AlignPointToGridStep1)

            End If
        End If

    End Sub
End Class
