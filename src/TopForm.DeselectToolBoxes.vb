' Switches the active document's canvas between drawing modes, zooms it, closes its side panels
' and clears the checked state of tool buttons and menus. Toolbar click handlers act only when
' both the toolbar-customisation call and RunHelpVideo return False. Line and curve creation set
' CurrentMode to the shared value "Creating" and record the specific kind in LastMode. If the
' canvas was not already creating, they first finish any column in progress, unselect everything
' and start a new graph object. DeselectToolBoxes walks each toolbar and menu and unchecks items,
' except those whose names SkipTheseNames lists.
Partial Public Class TopForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Zooms by a factor of 1.1 about the centre of the canvas. The centre is converted with
    ''' GetTransformedMousePoint before the zoom changes, then converted back with GetMousePoint at
    ''' the new zoom and passed to SetCanvasStart. This keeps the view anchored on the point that
    ''' was at the centre. Two calls take a zoom of 1.0 to 1.1 and then to 1.21.
    ''' </summary>
    Public Sub ZoomIn()
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) = False Then
            If (IsNothing(MyDoc.MyCanvasControl) = False) Then
                Dim MyPointF As PointF
                ' The / operator divides as floating point, so an odd size keeps its half: a width
                ' of 801 gives an x of 400.5.
                MyPointF = New PointF(MyDoc.MyCanvasControl.Width / 2, MyDoc.MyCanvasControl.Height / 2)

                ' This must run before CurrentZoomValue changes, because the conversion depends on
                ' the current zoom.
                Dim OldPoint As PointF = MyDoc.MyCanvasControl.GetTransformedMousePoint(MyPointF)
                MyDoc.MyCanvasControl.CurrentZoomValue *= 1.1
                Dim NewMouse As PointF = MyDoc.MyCanvasControl.GetMousePoint(OldPoint)
                MyDoc.MyCanvasControl.SetCanvasStart(NewMouse)
                ' The displayed value is the zoom times the calibration value, rounded to a whole
                ' number by the "0" format. For example, a zoom of 1.21 with a calibration of 100
                ' shows as 121.
                SetTextBoxText("ZoomTextBox", Format(MyDoc.MyCanvasControl.CurrentZoomValue * StartUp.AppSettings.CalibrationValue, "0"))
                UpdateZoom()
            End If
        End If
    End Sub
    ''' <summary>
    ''' ZoomOut runs only when AddUsersToToolbarNoCheckChange and RunHelpVideo both return False for
    ''' this click. sender.name is resolved by late binding.
    ''' </summary>
    Private Sub SubZoomOutMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomOutButton.Click
        If AddUsersToToolbarNoCheckChange(sender.name) = False Then If RunHelpVideo("ZoomOutButton") = False Then ZoomOut()
    End Sub

    ''' <summary>
    ''' Uses the same guard chain as the zoom-out handler. It calls the NoCheckChange variant,
    ''' whereas the creation-mode buttons call AddUsersToToolbar.
    ''' </summary>
    Private Sub ZoomInButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomInButton.Click
        If AddUsersToToolbarNoCheckChange(sender.name) = False Then If RunHelpVideo("ZoomInButton") = False Then ZoomIn()
    End Sub

    ''' <summary>
    ''' Enters line-creation mode on the active canvas, once the customisation and help-video checks
    ''' have both returned False.
    ''' </summary>
    Private Sub LineButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LineButton.Click
        If AddUsersToToolbar(sender.name) = False Then
            If RunHelpVideo("ActivateCreatingLineMode") = False Then
                Dim MyDoc As MyDocument = ActiveMdiChild
                If IsNothing(MyDoc) = False Then
                    If (IsNothing(MyDoc.MyCanvasControl) = False) Then
                        ' If the canvas is already in "Creating" mode (for example, part way
                        ' through a curve), the current graph object is kept and only LastMode
                        ' switches to line.
                        If MyDoc.MyCanvasControl.CurrentMode <> "Creating" Then
                            ' A column still being drawn is handed to DoneDrawingAddGraphicToList
                            ' before UnselectAll runs and MyCurrentGraphObject is replaced.
                            If MyDoc.MyCanvasControl.CurrentMode = "CreatingColumn" Then
                                StartUp.MyTopForm.DoneDrawingAddGraphicToList(MyDoc.MyCanvasControl, True, False, False)
                            End If
                            StartUp.MyTopForm.UnselectAll()
                            MyDoc.MyCanvasControl.MyCurrentGraphObject = CreateNewGraphObject()
                        End If
                        ' The instruction text and both modes are set whether or not a new object
                        ' was started. LastMode is what tells a line apart from a curve under the
                        ' shared "Creating" mode.
                        UpdateInstructionStatusBar(My.Resources.LineCreateStep1)
                        MyDoc.MyCanvasControl.CurrentMode = "Creating"
                        MyDoc.MyCanvasControl.LastMode = "CreatingLine"
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Closes only the panels that are currently visible, so hidden ones get no CloseMe call. Only
    ''' the move-by-dimension panel receives an argument (True). The guard checks MyCanvasControl,
    ''' although the panels themselves hang off MyDoc.
    ''' </summary>
    Public Sub CloseActivePanelControls()
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) = False Then
            If (IsNothing(MyDoc.MyCanvasControl) = False) Then
                If MyDoc.MySectionOrderingControl.Visible = True Then MyDoc.MySectionOrderingControl.CloseMe()
                If MyDoc.MyMoveByDimensionControl.Visible = True Then MyDoc.MyMoveByDimensionControl.CloseMe(True)
                If MyDoc.MyLinearPatternControl.Visible = True Then MyDoc.MyLinearPatternControl.CloseMe()
                If MyDoc.MyCircularPatternControl.Visible = True Then MyDoc.MyCircularPatternControl.CloseMe()
                If MyDoc.MyOffsetGraphicControl.Visible = True Then MyDoc.MyOffsetGraphicControl.CloseMe()
                If MyDoc.MyTransformControl.Visible = True Then MyDoc.MyTransformControl.CloseMe()
                If MyDoc.MyEditJumpStichesControl.Visible = True Then MyDoc.MyEditJumpStichesControl.CloseMe()
                If MyDoc.MyStitchSimulatorControl.Visible = True Then MyDoc.MyStitchSimulatorControl.CloseMe()
                If MyDoc.MyDynamicSplitControl.Visible = True Then MyDoc.MyDynamicSplitControl.CloseMe()
                If MyDoc.MyEmbossControl.Visible = True Then MyDoc.MyEmbossControl.CloseMe()
                If MyDoc.MyEmbossedControlAbridged.Visible = True Then MyDoc.MyEmbossedControlAbridged.CloseMe()
                If MyDoc.MyFillPatternSelectionControl.Visible = True Then MyDoc.MyFillPatternSelectionControl.CloseMe()
                If MyDoc.MyThreadColorPickerControl.Visible = True Then MyDoc.MyThreadColorPickerControl.CloseMe()
                If MyDoc.MyPointEquationControl.Visible = True Then MyDoc.MyPointEquationControl.CloseMe()
                If MyDoc.MyRightClickConfigurationControl.Visible = True Then MyDoc.MyRightClickConfigurationControl.CloseMe()
                If MyDoc.MyLetteringFileSelectionControl.Visible = True Then MyDoc.MyLetteringFileSelectionControl.CloseMe()
                If MyDoc.MyMotifControl.Visible = True Then MyDoc.MyMotifControl.CloseMe()
                If MyDoc.MyStitchPatternSelectionControl.Visible = True Then MyDoc.MyStitchPatternSelectionControl.CloseMe()
                If MyDoc.MyEdgePatternSelectionControl.Visible = True Then MyDoc.MyEdgePatternSelectionControl.CloseMe()
                If MyDoc.MyLetteringSpacingControl.Visible = True Then MyDoc.MyLetteringSpacingControl.CloseMe()
                If MyDoc.MyEnvelopeLetteringControl.Visible = True Then MyDoc.MyEnvelopeLetteringControl.CloseMe()
                ' Stitch generation is switched back on after every panel has been closed.
                MyDoc.MyCanvasControl.SupressStitchGeneration = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enters curve-creation mode. It follows the same pattern as the line button, but also resets
    ''' the curve point state when a new object is started.
    ''' </summary>
    Private Sub CurveButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CurveButton.Click
        If AddUsersToToolbar(sender.name) = False Then
            If RunHelpVideo("ActivateCreatingCurveMode") = False Then
                Dim MyDoc As MyDocument = ActiveMdiChild
                If IsNothing(MyDoc) = False Then
                    If (IsNothing(MyDoc.MyCanvasControl) = False) Then
                        If MyDoc.MyCanvasControl.CurrentMode <> "Creating" Then
                            If MyDoc.MyCanvasControl.CurrentMode = "CreatingColumn" Then
                                StartUp.MyTopForm.DoneDrawingAddGraphicToList(MyDoc.MyCanvasControl, True, False, False)
                            End If
                            StartUp.MyTopForm.UnselectAll()
                            ' Clearing ColumnPoints0 and zeroing CurrentBiezerPoint0 starts the
                            ' curve from its first point. Both stay untouched when the canvas is
                            ' already creating.
                            MyDoc.MyCanvasControl.ColumnPoints0.Clear()
                            MyDoc.MyCanvasControl.CurrentBiezerPoint0 = 0
                            MyDoc.MyCanvasControl.MyCurrentGraphObject = CreateNewGraphObject()
                        End If

                        ' The instruction depends on the point counter: 0 or 3 shows step 1, and 1
                        ' or 2 shows step 2. Any other value leaves the status bar unchanged.
                        ' Clicking again after one point has been placed keeps the counter at 1,
                        ' so step 2 is shown.
                        Select Case MyDoc.MyCanvasControl.CurrentBiezerPoint0
                            Case 0, 3
                                UpdateInstructionStatusBar(My.Resources.CurveCreateStep1)
                            Case 1, 2
                                UpdateInstructionStatusBar(My.Resources.CurveCreateStep2)

                        End Select

                        MyDoc.MyCanvasControl.CurrentMode = "Creating"
                        MyDoc.MyCanvasControl.LastMode = "CreatingCurve"
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Resets the interaction state on the active document. This covers the cursor, the 3D view,
    ''' the paste and add/remove flags, and the checked marks on every toolbar and menu, except
    ''' names that SkipTheseNames protects. It finishes by refreshing the property grid. It does
    ''' nothing when there is no active child.
    ''' </summary>
    Public Sub DeselectToolBoxes()
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) = False Then
            MyDoc.MyCanvasControl.Cursor = Cursors.Default
            Unset3DView()
            IsOverHighlightedActive = False
            PasteAtMouseClickMenu.Checked = False
            PasteStitchesToNewPathAtMouseClickMenu.Checked = False
            AddCommandSelected = False
            RemoveCommandSelected = False

            For i As Integer = 0 To StartUp.MyTopForm.MainToolStrip.Items.Count - 1
                ' Plain ToolStripButtons are unchecked unless protected. Because And does not
                ' short-circuit, SkipTheseNames is called for every item, whatever its type.
                If TypeOf StartUp.MyTopForm.MainToolStrip.Items.Item(i) Is Windows.Forms.ToolStripButton And SkipTheseNames(StartUp.MyTopForm.MainToolStrip.Items(i).Name) = False Then CType(StartUp.MyTopForm.MainToolStrip.Items.Item(i), ToolStripButton).Checked = False

                ' Drop-down buttons are searched two levels deep: their menu items, then each
                ' item's own submenu items.
                If TypeOf StartUp.MyTopForm.MainToolStrip.Items.Item(i) Is Windows.Forms.ToolStripDropDownButton AndAlso SkipTheseNames(StartUp.MyTopForm.MainToolStrip.Items(i).Name) = False Then

                    Dim MyDropDown As ToolStripDropDownButton = StartUp.MyTopForm.MainToolStrip.Items.Item(i)
                    For ii As Integer = 0 To MyDropDown.DropDownItems.Count - 1
                        If TypeOf MyDropDown.DropDownItems.Item(ii) Is Windows.Forms.ToolStripMenuItem Then
                            ' This parses as (Name = "JoinAfterMirrorMenu") = False, so every menu
                            ' item except JoinAfterMirrorMenu is unchecked. That item keeps its
                            ' state.
                            If MyDropDown.DropDownItems.Item(ii).Name = "JoinAfterMirrorMenu" = False Then
                                CType(MyDropDown.DropDownItems.Item(ii), ToolStripMenuItem).Checked = False
                            End If
                            ' The submenu pass still runs for JoinAfterMirrorMenu. Its children
                            ' are unchecked without any SkipTheseNames filtering.
                            Dim MyMenu As ToolStripMenuItem = MyDropDown.DropDownItems.Item(ii)
                            For iii As Integer = 0 To MyMenu.DropDownItems.Count - 1
                                If TypeOf MyMenu.DropDownItems.Item(iii) Is Windows.Forms.ToolStripMenuItem Then
                                    CType(MyMenu.DropDownItems.Item(iii), ToolStripMenuItem).Checked = False
                                End If
                            Next
                        End If
                    Next
                End If
            Next
            ' For the File, OpenCustomFiles, Import, Edit and FillShapeCurve menus, only the
            ' direct menu items are unchecked. Nested submenus are not visited.
            For i As Integer = 0 To StartUp.MyTopForm.FileMenu.DropDownItems.Count - 1
                If TypeOf StartUp.MyTopForm.FileMenu.DropDownItems.Item(i) Is Windows.Forms.ToolStripMenuItem And SkipTheseNames(StartUp.MyTopForm.FileMenu.DropDownItems(i).Name) = False Then CType(StartUp.MyTopForm.FileMenu.DropDownItems.Item(i), ToolStripMenuItem).Checked = False
            Next
            For i As Integer = 0 To StartUp.MyTopForm.OpenCustomFilesMenu.DropDownItems.Count - 1
                If TypeOf StartUp.MyTopForm.OpenCustomFilesMenu.DropDownItems.Item(i) Is Windows.Forms.ToolStripMenuItem And SkipTheseNames(StartUp.MyTopForm.OpenCustomFilesMenu.DropDownItems(i).Name) = False Then CType(StartUp.MyTopForm.OpenCustomFilesMenu.DropDownItems.Item(i), ToolStripMenuItem).Checked = False
            Next
            For i As Integer = 0 To StartUp.MyTopForm.ImportFileMenu.DropDownItems.Count - 1
                If TypeOf StartUp.MyTopForm.ImportFileMenu.DropDownItems.Item(i) Is Windows.Forms.ToolStripMenuItem And SkipTheseNames(StartUp.MyTopForm.ImportFileMenu.DropDownItems(i).Name) = False Then CType(StartUp.MyTopForm.ImportFileMenu.DropDownItems.Item(i), ToolStripMenuItem).Checked = False
            Next

            For i As Integer = 0 To StartUp.MyTopForm.EditMenu.DropDownItems.Count - 1
                If TypeOf StartUp.MyTopForm.EditMenu.DropDownItems.Item(i) Is Windows.Forms.ToolStripMenuItem And SkipTheseNames(StartUp.MyTopForm.EditMenu.DropDownItems(i).Name) = False Then CType(StartUp.MyTopForm.EditMenu.DropDownItems.Item(i), ToolStripMenuItem).Checked = False
            Next

            For i As Integer = 0 To StartUp.MyTopForm.FillShapeCurveDropDownButton.DropDownItems.Count - 1
                If TypeOf StartUp.MyTopForm.FillShapeCurveDropDownButton.DropDownItems.Item(i) Is Windows.Forms.ToolStripMenuItem And SkipTheseNames(StartUp.MyTopForm.FillShapeCurveDropDownButton.DropDownItems(i).Name) = False Then CType(StartUp.MyTopForm.FillShapeCurveDropDownButton.DropDownItems.Item(i), ToolStripMenuItem).Checked = False
            Next

            ' On the numbered toolbars only ToolStripButtons are unchecked. Drop-down buttons on
            ' these strips are not searched.
            For i As Integer = 0 To StartUp.MyTopForm.FirstToolStrip.Items.Count - 1
                If TypeOf StartUp.MyTopForm.FirstToolStrip.Items.Item(i) Is Windows.Forms.ToolStripButton And SkipTheseNames(StartUp.MyTopForm.FirstToolStrip.Items(i).Name) = False Then CType(StartUp.MyTopForm.FirstToolStrip.Items.Item(i), ToolStripButton).Checked = False
            Next
            For i As Integer = 0 To StartUp.MyTopForm.SecondToolStrip.Items.Count - 1
                If TypeOf StartUp.MyTopForm.SecondToolStrip.Items.Item(i) Is Windows.Forms.ToolStripButton And SkipTheseNames(StartUp.MyTopForm.SecondToolStrip.Items(i).Name) = False Then CType(StartUp.MyTopForm.SecondToolStrip.Items.Item(i), ToolStripButton).Checked = False
            Next
            For i As Integer = 0 To StartUp.MyTopForm.ThirdToolStrip.Items.Count - 1
                If TypeOf StartUp.MyTopForm.ThirdToolStrip.Items.Item(i) Is Windows.Forms.ToolStripButton And SkipTheseNames(StartUp.MyTopForm.ThirdToolStrip.Items(i).Name) = False Then CType(StartUp.MyTopForm.ThirdToolStrip.Items.Item(i), ToolStripButton).Checked = False
            Next
            For i As Integer = 0 To StartUp.MyTopForm.FourthToolStrip.Items.Count - 1
                ' On the fourth toolbar only buttons whose names contain "Puff" are unchecked.
                ' InStr returns a 1-based position, or 0 when the text is absent, so every other
                ' button keeps its state.
                If TypeOf StartUp.MyTopForm.FourthToolStrip.Items.Item(i) Is Windows.Forms.ToolStripButton And SkipTheseNames(StartUp.MyTopForm.FourthToolStrip.Items(i).Name) = False Then
                    If InStr(StartUp.MyTopForm.FourthToolStrip.Items(i).Name, "Puff") > 0 Then
                        CType(StartUp.MyTopForm.FourthToolStrip.Items.Item(i), ToolStripButton).Checked = False
                    End If
                End If
            Next
            For i As Integer = 0 To StartUp.MyTopForm.FifthToolStrip.Items.Count - 1
                If TypeOf StartUp.MyTopForm.FifthToolStrip.Items.Item(i) Is Windows.Forms.ToolStripButton And SkipTheseNames(StartUp.MyTopForm.FifthToolStrip.Items(i).Name) = False Then CType(StartUp.MyTopForm.FifthToolStrip.Items.Item(i), ToolStripButton).Checked = False
            Next

            ' The four user toolbars hold copies of buttons. Their -UserNButton names are what the
            ' skip list matches.
            For i As Integer = 0 To StartUp.MyTopForm.UsersToolStrip1.Items.Count - 1
                If TypeOf StartUp.MyTopForm.UsersToolStrip1.Items.Item(i) Is Windows.Forms.ToolStripButton And SkipTheseNames(StartUp.MyTopForm.UsersToolStrip1.Items(i).Name) = False Then CType(StartUp.MyTopForm.UsersToolStrip1.Items.Item(i), ToolStripButton).Checked = False
            Next
            For i As Integer = 0 To StartUp.MyTopForm.UsersToolStrip2.Items.Count - 1
                If TypeOf StartUp.MyTopForm.UsersToolStrip2.Items.Item(i) Is Windows.Forms.ToolStripButton And SkipTheseNames(StartUp.MyTopForm.UsersToolStrip2.Items(i).Name) = False Then CType(StartUp.MyTopForm.UsersToolStrip2.Items.Item(i), ToolStripButton).Checked = False
            Next
            For i As Integer = 0 To StartUp.MyTopForm.UsersToolStrip3.Items.Count - 1
                If TypeOf StartUp.MyTopForm.UsersToolStrip3.Items.Item(i) Is Windows.Forms.ToolStripButton And SkipTheseNames(StartUp.MyTopForm.UsersToolStrip3.Items(i).Name) = False Then CType(StartUp.MyTopForm.UsersToolStrip3.Items.Item(i), ToolStripButton).Checked = False
            Next
            For i As Integer = 0 To StartUp.MyTopForm.UsersToolStrip4.Items.Count - 1
                If TypeOf StartUp.MyTopForm.UsersToolStrip4.Items.Item(i) Is Windows.Forms.ToolStripButton And SkipTheseNames(StartUp.MyTopForm.UsersToolStrip4.Items(i).Name) = False Then CType(StartUp.MyTopForm.UsersToolStrip4.Items.Item(i), ToolStripButton).Checked = False
            Next

            ' These three right-click menus belong to the document's configuration control, not to
            ' the top form.
            For i As Integer = 0 To MyDoc.MyRightClickConfigurationControl.RightClickMenuCreating.Items.Count - 1
                If TypeOf MyDoc.MyRightClickConfigurationControl.RightClickMenuCreating.Items.Item(i) Is Windows.Forms.ToolStripButton And SkipTheseNames(MyDoc.MyRightClickConfigurationControl.RightClickMenuCreating.Items(i).Name) = False Then CType(MyDoc.MyRightClickConfigurationControl.RightClickMenuCreating.Items.Item(i), ToolStripButton).Checked = False
            Next
            For i As Integer = 0 To MyDoc.MyRightClickConfigurationControl.RightClickMenuCreatingColumn.Items.Count - 1
                If TypeOf MyDoc.MyRightClickConfigurationControl.RightClickMenuCreatingColumn.Items.Item(i) Is Windows.Forms.ToolStripButton And SkipTheseNames(MyDoc.MyRightClickConfigurationControl.RightClickMenuCreatingColumn.Items(i).Name) = False Then CType(MyDoc.MyRightClickConfigurationControl.RightClickMenuCreatingColumn.Items.Item(i), ToolStripButton).Checked = False
            Next
            For i As Integer = 0 To MyDoc.MyRightClickConfigurationControl.RightClickMenuGeneral.Items.Count - 1
                If TypeOf MyDoc.MyRightClickConfigurationControl.RightClickMenuGeneral.Items.Item(i) Is Windows.Forms.ToolStripButton And SkipTheseNames(MyDoc.MyRightClickConfigurationControl.RightClickMenuGeneral.Items(i).Name) = False Then CType(MyDoc.MyRightClickConfigurationControl.RightClickMenuGeneral.Items.Item(i), ToolStripButton).Checked = False
            Next

            ' The document's property-grid toolbar gets the same unchecking of
            ' protected-name-filtered buttons.
            For i As Integer = 0 To MyDoc.MyPropertyGridToolStrip.Items.Count - 1
                If TypeOf MyDoc.MyPropertyGridToolStrip.Items.Item(i) Is Windows.Forms.ToolStripButton And SkipTheseNames(MyDoc.MyPropertyGridToolStrip.Items(i).Name) = False Then CType(MyDoc.MyPropertyGridToolStrip.Items.Item(i), ToolStripButton).Checked = False
            Next
            MyDoc.WalkThroughSelectedItemsMenuActive = False
            ' Every item in the cap drop-down is unchecked through late binding, with no type test
            ' or name filter. Each item must therefore expose a Checked property.
            For Each MyDrop In StartUp.MyTopForm.CapDropDownButton.DropDownItems
                MyDrop.checked = False
            Next
            StartUp.MyTopForm.SpaceSelectedPointsVerticalMenu.Checked = False
            StartUp.MyTopForm.SpaceSelectPointsHorizontalMenu.Checked = False
            StartUp.MyTopForm.SpaceSelectedPointsBothMenu.Checked = False
            MyDoc.OrderGraphicObjectsButton.Checked = False
            StartUp.MyTopForm.MeasureMenu.Checked = False
            ' RepeatObjectButton is on the skip list, so the loops leave it alone. Here its check
            ' is set to mirror the canvas AutoObjectSet flag.
            If MyDoc.MyCanvasControl.AutoObjectSet = True Then RepeatObjectButton.Checked = True Else RepeatObjectButton.Checked = False

            ' The refresh runs last so that the grid reflects the fully reset state.
            MyDoc.MyCanvasControl.UpdatePropertyGrid()
        End If
    End Sub
    ''' <summary>
    ''' Returns True for toolbar and menu names that DeselectToolBoxes must leave checked, mostly
    ''' display toggles and drop-down buttons. Each base name is listed together with its
    ''' -User1Button to -User4Button copies, for buttons placed on the user toolbars. Matching is
    ''' whole-name equality, so "GridLinesButton-User2Button" returns True and "LineButton" returns
    ''' False.
    ''' </summary>
    Public Function SkipTheseNames(ByVal MyName As String) As Boolean
        Dim MyFilters() As String = {"RepeatObjectButton", "QuickEditBoxButton", "QuickEditBoxAllSelectedButton", "HoopDropDownButton", "EngineeringModeDropDownButton", "ShowHideDropDownButton",
                                     "QuickEditBoxMenu", "QuickEditBoxMenu-User1Button", "QuickEditBoxMenu-User2Button", "QuickEditBoxMenu-User3Button", "QuickEditBoxMenu-User4Button",
                                     "QuickEditBoxAllSelectedMenu", "QuickEditBoxAllSelectedMenu-User1Button", "QuickEditBoxAllSelectedMenu-User2Button", "QuickEditBoxAllSelectedMenu-User3Button", "QuickEditBoxAllSelectedMenu-User4Button",
                                     "GridLinesMenu", "GridLinesMenu-User1Button", "GridLinesMenu-User2Button", "GridLinesMenu-User3Button", "GridLinesMenu-User4Button",
                                     "GridLinesButton", "GridLinesButton-User1Button", "GridLinesButton-User2Button", "GridLinesButton-User3Button", "GridLinesButton-User4Button",
                                     "ConstructionLinesMenu", "ConstructionLinesMenu-User1Button", "ConstructionLinesMenu-User2Button", "ConstructionLinesMenu-User3Button", "ConstructionLinesMenu-User4Button",
                                     "PathPointsMenu", "PathPointsMenu-User1Button", "PathPointsMenu-User2Button", "PathPointsMenu-User3Button", "PathPointsMenu-User4Button",
                                     "StitchPointsMenu", "StitchPointsMenu-User1Button", "StitchPointsMenu-User2Button", "StitchPointsMenu-User3Button", "StitchPointsMenu-User4Button",
                                     "StitchStartStopMenu", "StitchStartStopMenu-User1Button", "StitchStartStopMenu-User2Button", "StitchStartStopMenu-User3Button", "StitchStartStopMenu-User4Button",
                                     "JumpStichesMenu", "JumpStichesMenu-User1Button", "JumpStichesMenu-User2Button", "JumpStichesMenu-User3Button", "JumpStichesMenu-User4Button",
                                     "CurveHandlesMenu", "CurveHandlesMenu-User1Button", "CurveHandlesMenu-User2Button", "CurveHandlesMenu-User3Button", "CurveHandlesMenu-User4Button",
                                     "ControlPointTangentsMenu", "ControlPointTangentsMenu-User1Button", "ControlPointTangentsMenu-User2Button", "ControlPointTangentsMenu-User3Button", "ControlPointTangentsMenu-User4Button",
                                     "FillPathHandlesMenuItem", "FillPathHandlesMenuItem-User1Button", "FillPathHandlesMenuItem-User2Button", "FillPathHandlesMenuItem-User3Button", "FillPathHandlesMenuItem-User4Button",
                                     "HandleIDsMenu", "HandleIDsMenu-User1Button", "HandleIDsMenu-User2Button", "HandleIDsMenu-User3Button", "HandleIDsMenu-User4Button",
                                     "GraphicIDsMenu", "GraphicIDsMenu-User1Button", "GraphicIDsMenu-User2Button", "GraphicIDsMenu-User3Button", "GraphicIDsMenu-User4Button",
                                     "RulerMenu", "RulerMenu-User1Button", "RulerMenu-User2Button", "RulerMenu-User3Button", "RulerMenu-User4Button",
                                     "StitchDistanceGuideMarkerMenu", "StitchDistanceGuideMarkerMenu-User1Button", "StitchDistanceGuideMarkerMenu-User2Button", "StitchDistanceGuideMarkerMenu-User3Button", "StitchDistanceGuideMarkerMenu-User4Button",
                                     "StitchDistanceIndicatorMenu", "StitchDistanceIndicatorMenu-User1Button", "StitchDistanceIndicatorMenu-User2Button", "StitchDistanceIndicatorMenu-User3Button", "StitchDistanceIndicatorMenu-User4Button"}
        ' A linear scan over the array, which is rebuilt on every call. It returns at the first
        ' match and gives False when no entry equals the name.
        For i As Integer = 0 To MyFilters.Length - 1
            If MyFilters(i) = MyName Then Return True
        Next
        Return False
    End Function
End Class
