' Edits the order, visibility, fill direction, start path and start/stop direction of the sections
' of the fill graphic being edited in the active document window. SectionsDataGridView mirrors
' Graphic.SectionOrdering. Column 0 is the show flag, column 1 the section ID, column 2 the fill
' direction, column 3 the Add/Delete start-path action, and column 4 the start/stop direction.
' UpdateMe rebuilds the grid from Graphic, and UpdateEverything writes the grid, angle and
' checkbox back, then has the canvas set update flags and record undo. LoadMe has to run first
' because it assigns Graphic, which the other methods use without a null check. Manual ordering
' takes two presses of SetSectionOrderButton, with grid clicks collected into
' GraphicObjectOrderingList between the presses.
Imports EmbroideryWare

Public Class SectionOrderingControlNew
    Public AddingStartLines As Boolean = False
    Public NumberClicksForCombiningSection As Integer = 0
    Public CurrentMode As String = ""
    ''' <summary>
    ''' Both are set from each grid click. CurrentRowIndex is also the row that MoveSectionsUpDown
    ''' moves, and it follows that row to its new position.
    ''' </summary>
    Public CurrentColumnIndex As Integer
    Public CurrentRowIndex As Integer
    ''' <summary>
    ''' The fill graphic under edit. In this class it is assigned only in LoadMe, to the canvas's
    ''' CurrentEditingGraphic.
    ''' </summary>
    Public Graphic As GraphicOject
    Public CombineObject1 As Integer
    Public CombineObject2 As Integer
    ''' <summary>
    ''' Section IDs picked while the canvas mode is "OrderFillSections", kept in click order. The
    ''' second press of SetSectionOrderButton turns them into the new order. ResetEnvironment and
    ''' SelectToMyLastItem clear the list, and DeleteButton removes its last entry.
    ''' </summary>
    Public GraphicObjectOrderingList As New List(Of Integer)
    ''' <summary>
    ''' Space in pixels that LoadMe keeps beside the document's two splitters for this control:
    ''' XDimension across SplitContainer1 and YDimension down SplitContainer2.
    ''' </summary>
    Public XDimension As Integer = 470
    Public YDimension As Integer = 392
    ''' <summary>
    ''' Section ID of the last section placed by manual ordering; -1 means none, and the label then
    ''' shows blank. SelectToMyLastItem marks rows down to this ID, and SetButton sets it from user
    ''' input.
    ''' </summary>
    Public MyLastItem As Integer = -1
    ''' <summary>
    ''' Set by SplitSectionButton_Click, and by PercentTextbox_KeyUp from the stored split before it
    ''' overwrites the percent.
    ''' </summary>
    Public SectionNumberToSplit As Integer
    ''' <summary>
    ''' Percent half of the split written to Graphic.CombineSections. SplitSectionButton_Click
    ''' accepts only 1 to 99, but PercentTextbox_KeyUp stores whatever Val returns.
    ''' </summary>
    Public PercentSectionToSplit As Integer

    ''' <summary>
    ''' Binds the control to the active document's current editing graphic and prepares the canvas
    ''' and layout. It does nothing without a document, when the canvas holds no graphic objects, or
    ''' when that graphic's TypeOfStichLine is not "Fill".
    ''' </summary>
    Public Sub LoadMe()
        Dim MyTempDocument As MyDocument
        MyTempDocument = StartUp.MyTopForm.ActiveMdiChild
        If Not IsNothing(MyTempDocument) Then
            If MyTempDocument.MyCanvasControl.MyGraphicObjects.Count = 0 Then
            Else
                If MyLastItem = -1 Then
                    LastSelectedItemLabel.Text = ""
                Else
                    LastSelectedItemLabel.Text = MyLastItem
                End If
                Graphic = MyTempDocument.MyCanvasControl.MyGraphicObjects(MyTempDocument.MyCanvasControl.CurrentEditingGraphic)
                If Graphic.TypeOfStichLine = "Fill" Then
                    ' Deselects every other graphic so that only the one being edited stays
                    ' selected on the canvas.
                    For I = 0 To MyTempDocument.MyCanvasControl.MyGraphicObjects.Count - 1
                        If I <> MyTempDocument.MyCanvasControl.CurrentEditingGraphic Then
                            MyTempDocument.MyCanvasControl.MyGraphicObjects(I).Selected = False
                        End If
                    Next
                    ' CurrentSectionSelectedItem is a row position. A stale value past the end,
                    ' such as 9 with 8 sections, is reset to 1; a value equal to Count is left as
                    ' it is.
                    If Graphic.CurrentSectionSelectedItem > Graphic.SectionOrdering.Count Then
                        Graphic.CurrentSectionSelectedItem = 1
                    End If
                    MyTempDocument.MyCanvasControl.SetGraphicUpdateFlags(Graphic)
                    StartUp.MyTopForm.UpdateZoom()
                    MyTempDocument.MyCanvasControl.UpdatePropertyGrid()
                    Try
                        ' Keeps at least XDimension pixels to the right of SplitContainer1's
                        ' splitter; a width of 1200 caps the splitter at 730. The second check
                        ' limits SplitContainer2's splitter to its own height minus
                        ' YDimension. If a result is out of range, such as a container narrower
                        ' than XDimension, the Catch leaves the layout as it was.
                        If MyTempDocument.SplitContainer1.SplitterDistance > MyTempDocument.SplitContainer1.Width - XDimension Then
                            MyTempDocument.SplitContainer1.SplitterDistance = MyTempDocument.SplitContainer1.Width - XDimension
                        End If
                        If MyTempDocument.SplitContainer2.SplitterDistance > MyTempDocument.SplitContainer2.Height - YDimension Then
                            MyTempDocument.SplitContainer2.SplitterDistance = MyTempDocument.SplitContainer2.Height - YDimension
                        End If
                    Catch ex As Exception
                    End Try
                    ' Rebuilds the grid from scratch (Clear = True) before the property controls
                    ' are switched and the canvas paths are redrawn.
                    UpdateMe(True)
                    SetPropertyControls("MySectionOrderingControl")
                    MyTempDocument.MyCanvasControl.UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
                End If
            End If

        End If
    End Sub
    ''' <summary>
    ''' Hands the document back to its property grid, reselects items and records an undo step. The
    ''' whole step is skipped while the canvas mode is "AddingSectionStartPath".
    ''' </summary>
    Public Sub CloseMe()
        Dim MyTempDocument As MyDocument
        MyTempDocument = StartUp.MyTopForm.ActiveMdiChild
        Dim NewGraphic As GraphicOject
        If Not IsNothing(MyTempDocument) Then
            If MyTempDocument.MyCanvasControl.CurrentMode <> "AddingSectionStartPath" Then
                ' Unchecking raises ThreeDModeCheckBox_CheckedChanged, which unsets the 3D view
                ' before the editor closes.
                If ThreeDModeCheckBox.Checked Then
                    ThreeDModeCheckBox.Checked = False
                End If
                SetPropertyControls("MyPropertyGrid")
                StartUp.MyTopForm.SelectingItems()
                MyTempDocument.MyCanvasControl.SetGraphicUpdateFlags(Graphic)
                MyTempDocument.MyCanvasControl.DoubleUpdate = True
                MyTempDocument.MyCanvasControl.UpdateUndoBuffer(True, True)
                MyTempDocument.MyPropertyGridToolStrip.Enabled = True
                MyTempDocument.MyPropertyGrid.Visible = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the grid from Graphic and sets control states for Auto or Manual mode. With Clear
    ''' set the rows are emptied first; otherwise the existing rows are overwritten. Row ii takes
    ''' its ID from the entry at position ii. Its show, direction and start/stop values come from
    ''' the entry whose index equals that ID. For example, if SectionOrdering(0).SectionID is 3, row
    ''' 0 shows ID 3 with the flags of SectionOrdering(3).
    ''' </summary>
    Public Sub UpdateMe(Clear As Boolean)
        Dim MyTempDocument As MyDocument

        Dim NewGraphic As GraphicOject
        MyTempDocument = StartUp.MyTopForm.ActiveMdiChild
        If IsNothing(MyTempDocument) = False Then
        Else
            Exit Sub
        End If
        UpdateInstructionStatusBar(My.Resources.EditFillSections)
        If Clear Then
            SectionsDataGridView.Rows.Clear()
        End If

        ' Manual mode enables the ordering, direction and start-path tools. Auto mode enables the
        ' angle, rotation, 3D and split tools. Each branch disables the other mode's set.
        If Graphic.EditFillOrder = "Manual" Then
            ManualRadioButton.Checked = True

            DownButton.Enabled = True
            UpButton.Enabled = True
            SectionsDataGridView.Enabled = True
            UpdateButton.Enabled = True
            SelectAllButton.Enabled = True
            UnselectAllButton.Enabled = True
            AngleLabel.Enabled = False
            AngleTextBox.Enabled = False
            AngleSolveButton.Enabled = False
            PreviousGraphicStartPathCheckBox.Enabled = False
            AllRadioButton.Enabled = False
            SelectedRadioButton.Enabled = False
            ThreeDModeCheckBox.Enabled = False
            ' 3D preview is forced off in Manual mode, along with its checkbox being disabled.
            ThreeDModeCheckBox.Checked = False
            RotateClockwiseButton.Enabled = False
            RotateCounterClockwiseButton.Enabled = False
            SetSectionOrderButton.Enabled = True
            SetFillDirectionButton.Enabled = True
            SetFillDirectionButton.Enabled = True
            ResetFillDirectionButton.Enabled = True
            ResetStartPathButton.Enabled = True
            ResetStartEndDirectionButton.Enabled = True
            SetStartEndDirectionButton.Enabled = True
            SplitSectionButton.Enabled = False
            DeleteButton.Enabled = True
            SetButton.Enabled = True
            FindPathsButton.Enabled = True
        Else
            AutoRadioButton.Checked = True

            DownButton.Enabled = False
            UpButton.Enabled = False
            SectionsDataGridView.Enabled = False
            UpdateButton.Enabled = True
            SelectAllButton.Enabled = False
            UnselectAllButton.Enabled = False
            AngleLabel.Enabled = True
            AngleTextBox.Enabled = True
            AngleSolveButton.Enabled = True
            PreviousGraphicStartPathCheckBox.Enabled = True
            AllRadioButton.Enabled = True
            SelectedRadioButton.Enabled = True
            ThreeDModeCheckBox.Enabled = True
            RotateClockwiseButton.Enabled = True
            RotateCounterClockwiseButton.Enabled = True
            SetSectionOrderButton.Enabled = False
            SetFillDirectionButton.Enabled = False
            SetFillDirectionButton.Enabled = False
            ResetFillDirectionButton.Enabled = False
            ResetStartPathButton.Enabled = False
            ResetStartEndDirectionButton.Enabled = False
            SetStartEndDirectionButton.Enabled = False
            SplitSectionButton.Enabled = True
            DeleteButton.Enabled = False
            SetButton.Enabled = False
            FindPathsButton.Enabled = False
        End If
        ' Row count follows the section count, so every loop below can index SectionOrdering by
        ' row position.
        SectionsDataGridView.RowCount = Graphic.SectionOrdering.Count
        AngleTextBox.Text = Graphic.Angle
        PreviousGraphicStartPathCheckBox.Checked = Graphic.UsePreviousGraphicsLastPointForStartPath
        SectionsDataGridView.TopLeftHeaderCell.Value = "Reset Path Selection"
        For ii = 0 To SectionsDataGridView.RowCount - 1
            SectionsDataGridView.Rows(ii).HeaderCell.Value = "Select " & Graphic.SectionOrdering.Item(ii).SectionID
            SectionsDataGridView(0, ii).Value = Graphic.SectionOrdering.Item(Graphic.SectionOrdering.Item(ii).SectionID).ShowSection
            SectionsDataGridView(1, ii).Value = Graphic.SectionOrdering(ii).SectionID
            If Graphic.SectionOrdering.Item(Graphic.SectionOrdering.Item(ii).SectionID).IsBackwards Then
                SectionsDataGridView(2, ii).Value = "Reverse"
            Else
                SectionsDataGridView(2, ii).Value = "Forward"
            End If
            ' Each section's start-path graphic is looked up with SectionID + 1, the same offset
            ' used by CellClick, DeleteAllStartPaths and UpdateManualMode. Column 3 reads "Delete"
            ' only when that graphic has points and is flagged as a section start path. When no
            ' graphic is returned, the cell is left as it was.
            NewGraphic = MyTempDocument.MyCanvasControl.ReturnGraphicForSectionID(Graphic, Graphic.SectionOrdering.Item(ii).SectionID + 1)
            If IsNothing(NewGraphic) Then
            Else
                If NewGraphic.PathPoints.Count > 0 And NewGraphic.IsSectionStartPath = True Then
                    SectionsDataGridView(3, ii).Value = "Delete"
                Else
                    SectionsDataGridView(3, ii).Value = "Add"
                End If
            End If
            If Graphic.SectionOrdering.Item(Graphic.SectionOrdering.Item(ii).SectionID).IsStartStopReversed Then
                SectionsDataGridView(4, ii).Value = "Reverse"
            Else
                SectionsDataGridView(4, ii).Value = "Forward"
            End If
        Next ii
        ' Restores the scroll position that CellClick saved, clamping negative or too-large values
        ' to 0. An index the grid still rejects, such as one equal to RowCount, is ignored by the
        ' Catch.
        If Graphic.CurrentTopOfGridItem > SectionsDataGridView.RowCount Then
            Graphic.CurrentTopOfGridItem = 0
        End If
        If Graphic.CurrentTopOfGridItem < 0 Then
            Graphic.CurrentTopOfGridItem = 0
        End If
        Try
            SectionsDataGridView.FirstDisplayedScrollingRowIndex = Graphic.CurrentTopOfGridItem
        Catch ex As Exception
        End Try
        RedIndicatedCells()
        If MyLastItem = -1 Then
            LastSelectedItemLabel.Text = ""
        Else
            LastSelectedItemLabel.Text = MyLastItem
        End If
        ' CombineSections holds "SPLIT:section:percent", so field 2 is the percent. For example,
        ' "SPLIT:2:40" puts 40 in the box.
        If SectionIsSplit(Graphic) Then
            SplitSectionButton.Text = "Delete Split"
            PercentLabel.Visible = True
            PercentTextbox.Visible = True
            Dim SplitString() As String = Split(Graphic.CombineSections, ":")
            PercentTextbox.Text = SplitString(2)
        Else
            SplitSectionButton.Text = "Split Section"
            PercentLabel.Visible = False
            PercentTextbox.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Paints column 1 pink for the rows already placed in order, which are rows 0 through
    ''' CurrentSectionSelectedItem inclusive. A value of 2 marks rows 0 to 2; -1 marks none.
    ''' </summary>
    Public Sub RedIndicatedCells()
        For I = 0 To SectionsDataGridView.RowCount - 1
            SectionsDataGridView(1, I).Style.BackColor = Color.White
        Next
        If Graphic.CurrentSectionSelectedItem >= 0 And Graphic.CurrentSectionSelectedItem < Graphic.SectionOrdering.Count Then
            For I = 0 To Graphic.CurrentSectionSelectedItem
                SectionsDataGridView(1, I).Style.BackColor = Color.LightPink
            Next
        End If
    End Sub
    ''' <summary>
    ''' Drops the placed-rows marker and makes every section visible again. Each row's entry is
    ''' found by the ID in column 1, then the canvas and grid are refreshed.
    ''' </summary>
    Public Sub ResetSelectedAndRedIndicatedCells()
        Graphic.CurrentSectionSelectedItem = -1
        For I = 0 To SectionsDataGridView.RowCount - 1
            SectionsDataGridView(1, I).Style.BackColor = Color.White
        Next
        For ii = 0 To SectionsDataGridView.RowCount - 1
            Graphic.SectionOrdering(SectionsDataGridView(1, ii).Value).ShowSection = True
        Next ii
        UpdateCanvas()
        UpdateMe(False)
        SectionsDataGridView.Invalidate()
    End Sub
    ''' <summary>
    ''' Writes the grid back into Graphic. Position ii takes the ID in row ii, which stores the new
    ''' order. The direction and start/stop flags go to the entry indexed by that ID, matching how
    ''' UpdateMe reads them.
    ''' </summary>
    Public Sub UpdateGraphicObject()
        For ii = 0 To SectionsDataGridView.RowCount - 1
            Graphic.SectionOrdering(ii).SectionID = SectionsDataGridView(1, ii).Value
            If SectionsDataGridView(2, ii).Value = "Reverse" Then
                Graphic.SectionOrdering(SectionsDataGridView(1, ii).Value).IsBackwards = True
            Else
                Graphic.SectionOrdering(SectionsDataGridView(1, ii).Value).IsBackwards = False
            End If
            If SectionsDataGridView(4, ii).Value = "Reverse" Then
                Graphic.SectionOrdering(SectionsDataGridView(1, ii).Value).IsStartStopReversed = True
            Else
                Graphic.SectionOrdering(SectionsDataGridView(1, ii).Value).IsStartStopReversed = False
            End If
        Next ii
    End Sub
    ''' <summary>
    ''' Refreshes the zoomed 2D view unless the 3D preview is checked, then refreshes the grid
    ''' without clearing rows.
    ''' </summary>
    Public Sub UpdateCanvas()
        Dim MyTempDocument As MyDocument
        If ThreeDModeCheckBox.Checked Then
        Else
            StartUp.MyTopForm.UpdateZoom()
        End If
        UpdateMe(False)
    End Sub
    ''' <summary>
    ''' Column -1 is the row header and row -1 is the column header. The scroll position is saved
    ''' first so that the UpdateMe calls below can restore it.
    ''' </summary>
    Private Sub SectionsDataGridView_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles SectionsDataGridView.CellClick
        Dim MyTempDocument As MyDocument
        MyTempDocument = StartUp.MyTopForm.ActiveMdiChild
        If Not IsNothing(MyTempDocument) Then
            CurrentRowIndex = e.RowIndex
            CurrentColumnIndex = e.ColumnIndex
            Graphic.CurrentTopOfGridItem = SectionsDataGridView.FirstDisplayedScrollingRowIndex
            Dim NewGraphic As GraphicOject
            Select Case e.ColumnIndex
                ' The top-left header cell ("Reset Path Selection") resets the ordering state and
                ' shows all sections.
                Case -1
                    If e.RowIndex = -1 Then
                        ResetEnvironment()
                        UpdateEverything(True)
                        UpdateCurrentSectionSelectedItem()
                    Else
                        ' While ordering, a row-header click picks that row's section, just as a
                        ' column 1 click does. Otherwise it marks every row above as placed. For
                        ' example, clicking row 4 sets CurrentSectionSelectedItem to 3, which
                        ' shows rows 0 to 4 and selects row 4.
                        If MyTempDocument.MyCanvasControl.CurrentMode = "OrderFillSections" Then
                            Dim AlreadyPlaced As Boolean = False
                            ' Only IDs at positions 0 through CurrentSectionSelectedItem count as
                            ' already placed; IDs picked earlier in this ordering pass are not
                            ' checked here.
                            For I = 0 To Graphic.CurrentSectionSelectedItem
                                If SectionsDataGridView(1, e.RowIndex).Value = Graphic.SectionOrdering(I).SectionID Then
                                    AlreadyPlaced = True
                                    Exit For
                                End If
                            Next
                            If AlreadyPlaced Then
                            Else
                                SectionsDataGridView(1, e.RowIndex).Style.BackColor = Color.LightPink
                                GraphicObjectOrderingList.Add(SectionsDataGridView(1, e.RowIndex).Value)
                            End If
                            MyTempDocument.MyCanvasControl.RedrawObjectsOnTheCanvas(False)
                        Else
                            Graphic.CurrentSectionSelectedItem = e.RowIndex - 1
                            UpdateCurrentSectionSelectedItem()
                        End If
                    End If
                ' The column 0 header flips visibility for all rows based on the first row: if it
                ' is shown, all rows are hidden; otherwise all are shown.
                Case 0
                    If e.RowIndex = -1 Then
                        Dim MyNewValue As Boolean = False
                        If Graphic.SectionOrdering(SectionsDataGridView(1, 0).Value).ShowSection = True Then
                            MyNewValue = False
                        Else
                            MyNewValue = True
                        End If
                        For I = 0 To SectionsDataGridView.RowCount - 1
                            Graphic.SectionOrdering(SectionsDataGridView(1, I).Value).ShowSection = MyNewValue
                        Next
                    Else
                        If Graphic.SectionOrdering(SectionsDataGridView(1, e.RowIndex).Value).ShowSection Then
                            Graphic.SectionOrdering(SectionsDataGridView(1, e.RowIndex).Value).ShowSection = False
                        Else
                            Graphic.SectionOrdering(SectionsDataGridView(1, e.RowIndex).Value).ShowSection = True
                        End If
                    End If
                    UpdateCanvas()
                    UpdateMe(False)
                Case 1
                    If e.RowIndex = -1 Then
                    Else
                        If MyTempDocument.MyCanvasControl.CurrentMode = "OrderFillSections" Then
                            Dim AlreadyPlaced As Boolean = False
                            For I = 0 To Graphic.CurrentSectionSelectedItem
                                If SectionsDataGridView(1, e.RowIndex).Value = Graphic.SectionOrdering(I).SectionID Then
                                    AlreadyPlaced = True
                                    Exit For
                                End If
                            Next
                            If AlreadyPlaced Then
                            Else
                                SectionsDataGridView(1, e.RowIndex).Style.BackColor = Color.LightPink
                                GraphicObjectOrderingList.Add(SectionsDataGridView(1, e.RowIndex).Value)
                            End If
                            MyTempDocument.MyCanvasControl.RedrawObjectsOnTheCanvas(False)
                        End If
                    End If
                ' Flips the row's fill direction in both the grid and the entry for that ID, and
                ' records undo without rebuilding the grid.
                Case 2
                    If e.RowIndex = -1 Then
                    Else
                        If SectionsDataGridView(2, e.RowIndex).Value = "Reverse" Then
                            SectionsDataGridView(2, e.RowIndex).Value = "Forward"
                            Graphic.SectionOrdering(SectionsDataGridView(1, e.RowIndex).Value).IsBackwards = False
                        Else
                            SectionsDataGridView(2, e.RowIndex).Value = "Reverse"
                            Graphic.SectionOrdering(SectionsDataGridView(1, e.RowIndex).Value).IsBackwards = True
                        End If
                        MyTempDocument.MyCanvasControl.SetGraphicUpdateFlags(Graphic)
                        MyTempDocument.MyCanvasControl.UpdateUndoBuffer(True, False)
                    End If
                ' "Delete" empties the start-path graphic's points, point types and node snaps,
                ' and the cell becomes "Add". "Add" starts drawing a start path for that section's
                ' ID + 1 and closes the editor.
                Case 3
                    If e.RowIndex = -1 Then
                    Else
                        If SectionsDataGridView(3, e.RowIndex).Value = "Delete" Then
                            NewGraphic = MyTempDocument.MyCanvasControl.ReturnGraphicForSectionID(Graphic, SectionsDataGridView(1, e.RowIndex).Value + 1)
                            If IsNothing(NewGraphic) Then
                            Else
                                NewGraphic.PathPoints.Clear()
                                NewGraphic.PointTypes.Clear()
                                NewGraphic.NodeSnaps.Clear()
                                SectionsDataGridView(3, e.RowIndex).Value = "Add"
                            End If
                        Else
                            MyTempDocument.MyCanvasControl.InitateStartPathDrawing(SectionsDataGridView(1, e.RowIndex).Value + 1)
                            UpdateInstructionStatusBar(My.Resources.SectionStartingPath)
                            CloseMe()
                        End If
                        MyTempDocument.MyCanvasControl.SetGraphicUpdateFlags(Graphic)
                        MyTempDocument.MyCanvasControl.UpdateUndoBuffer(True, False)
                        UpdateCanvas()
                        UpdateMe(False)
                    End If
                ' Flips the row's start/stop direction in both the grid and the entry for that ID,
                ' and records undo.
                Case 4
                    If e.RowIndex = -1 Then
                    Else
                        If SectionsDataGridView(4, e.RowIndex).Value = "Reverse" Then
                            SectionsDataGridView(4, e.RowIndex).Value = "Forward"
                            Graphic.SectionOrdering(SectionsDataGridView(1, e.RowIndex).Value).IsStartStopReversed = False
                        Else
                            SectionsDataGridView(4, e.RowIndex).Value = "Reverse"
                            Graphic.SectionOrdering(SectionsDataGridView(1, e.RowIndex).Value).IsStartStopReversed = True
                        End If
                        MyTempDocument.MyCanvasControl.SetGraphicUpdateFlags(Graphic)
                        MyTempDocument.MyCanvasControl.UpdateUndoBuffer(True, False)
                    End If
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Shows rows 0 through CurrentSectionSelectedItem + 1 and hides the rest, then selects row
    ''' CurrentSectionSelectedItem + 1. With -1 only row 0 is shown and selected. When the marker is
    ''' on the last row, selecting one past the end throws and the Catch skips only that step.
    ''' </summary>
    Public Sub UpdateCurrentSectionSelectedItem()
        Try
            For ii = 0 To SectionsDataGridView.RowCount - 1
                Graphic.SectionOrdering(SectionsDataGridView(1, ii).Value).ShowSection = False
                SectionsDataGridView.Rows(ii).Selected = False
            Next ii
            For ii = 0 To Graphic.CurrentSectionSelectedItem + 1
                If ii < SectionsDataGridView.RowCount Then
                    Graphic.SectionOrdering(SectionsDataGridView(1, ii).Value).ShowSection = True
                End If
            Next ii
            UpdateCanvas()
            UpdateMe(False)
            SectionsDataGridView.Rows(Graphic.CurrentSectionSelectedItem + 1).Selected = True
        Catch ex As Exception
        End Try
        SectionsDataGridView.Invalidate()
    End Sub
    ''' <summary>
    ''' Bound to Click rather than CheckedChanged, so setting Checked in UpdateMe does not re-enter
    ''' this handler.
    ''' </summary>
    Private Sub AutoRadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles AutoRadioButton.Click
        UpdateAutoMode(True)
    End Sub
    ''' <summary>
    ''' Switching to Manual here keeps the current order and flags, unlike UpdateManualMode, which
    ''' resets them.
    ''' </summary>
    Private Sub ManualRadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles ManualRadioButton.Click
        Dim MyTempDocument As MyDocument
        MyTempDocument = StartUp.MyTopForm.ActiveMdiChild
        If Not IsNothing(MyTempDocument) Then
            Graphic.EditFillOrder = "Manual"
            MyTempDocument.MyCanvasControl.SetGraphicUpdateFlags(Graphic)
            MyTempDocument.MyCanvasControl.UpdateUndoBuffer(True, False)
            MyTempDocument.MyCanvasControl.UpdatePropertyGrid()
            UpdateMe(True)
        End If
    End Sub
    ''' <summary>
    ''' The argument is passed on as the first argument of the canvas's UpdateUndoBuffer.
    ''' </summary>
    Public Sub UpdateAutoMode(ByVal UpdateUndoBuffer As Boolean)
        Dim MyTempDocument As MyDocument
        MyTempDocument = StartUp.MyTopForm.ActiveMdiChild
        If Not IsNothing(MyTempDocument) Then
            Graphic.EditFillOrder = "Auto"
            MyTempDocument.MyCanvasControl.UpdatePropertyGrid()
            MyTempDocument.MyCanvasControl.SetGraphicUpdateFlags(Graphic)
            MyTempDocument.MyCanvasControl.UpdateUndoBuffer(UpdateUndoBuffer, False)
            UpdateMe(True)
        End If
    End Sub
    ''' <summary>
    ''' Switches to Manual and resets every section: fill direction forward, start path emptied,
    ''' start/stop forward, and entries put back in ID order. Each entry goes into the slot equal to
    ''' its SectionID, so IDs must lie in 0 to Count - 1. For example, an order of IDs 2, 0, 1 comes
    ''' back as 0, 1, 2.
    ''' </summary>
    Public Sub UpdateManualMode(ByVal UpdateUndoBuffer As Boolean)
        Dim MyTempDocument As MyDocument
        MyTempDocument = StartUp.MyTopForm.ActiveMdiChild
        If Not IsNothing(MyTempDocument) Then
            Graphic.EditFillOrder = "Manual"
            Dim TempSortArray(Graphic.SectionOrdering.Count - 1) As SectionOrderingClass
            For ii = 0 To Graphic.SectionOrdering.Count - 1
                Graphic.SectionOrdering(ii).IsBackwards = False
                Dim NewGraphic As GraphicOject = MyTempDocument.MyCanvasControl.ReturnGraphicForSectionID(Graphic, ii + 1)
                If IsNothing(NewGraphic) Then
                Else
                    NewGraphic.PathPoints.Clear()
                    NewGraphic.PointTypes.Clear()
                    NewGraphic.NodeSnaps.Clear()
                End If
                Graphic.SectionOrdering(ii).IsStartStopReversed = False
                TempSortArray(Graphic.SectionOrdering(ii).SectionID) = CopyClass(Graphic.SectionOrdering(ii))
            Next ii
            For ii = 0 To Graphic.SectionOrdering.Count - 1
                Graphic.SectionOrdering(ii) = CopyClass(TempSortArray(ii))
            Next ii
            MyTempDocument.MyCanvasControl.SetGraphicUpdateFlags(Graphic)
            MyTempDocument.MyCanvasControl.UpdateUndoBuffer(UpdateUndoBuffer, False)
            MyTempDocument.MyCanvasControl.UpdatePropertyGrid()
            UpdateMe(True)
        End If
    End Sub
    Private Sub UpButton_Click(sender As Object, e As EventArgs) Handles UpButton.Click
        MoveSectionsUpDown(-1)
    End Sub
    Private Sub DownButton_Click(sender As Object, e As EventArgs) Handles DownButton.Click
        MoveSectionsUpDown(1)
    End Sub
    ''' <summary>
    ''' Moves the current row by Increment (-1 up, 1 down) in the grid only; Graphic takes the new
    ''' order when UpdateEverything runs. The five columns are copied into lists, the row's values
    ''' are removed and reinserted, and then written back. For example, rows A, B, C with
    ''' CurrentRowIndex 1 and Increment -1 become B, A, C with CurrentRowIndex 0.
    ''' </summary>
    Public Sub MoveSectionsUpDown(Increment As Integer)
        Dim ShowP As New List(Of Boolean)
        Dim SectionIDP As New List(Of String)
        Dim DirectionP As New List(Of String)
        Dim AddDeleteStart As New List(Of String)
        Dim StartStopP As New List(Of String)
        ' A negative index, such as -1 from a header click, is treated as row 0.
        If CurrentRowIndex < 1 Then
            CurrentRowIndex = 0
        End If
        Try
            For I = 0 To SectionsDataGridView.RowCount - 1
                ShowP.Add(SectionsDataGridView(0, I).Value)
                SectionIDP.Add(SectionsDataGridView(1, I).Value)
                DirectionP.Add(SectionsDataGridView(2, I).Value)
                AddDeleteStart.Add(SectionsDataGridView(3, I).Value)
                StartStopP.Add(SectionsDataGridView(4, I).Value)
            Next
            Dim TempShow As String
            Dim TempSectionID As String
            Dim TempDirection As String
            Dim TempAddDelete As String
            Dim TempStartStop As String
            TempShow = ShowP.Item(CurrentRowIndex)
            TempSectionID = SectionIDP.Item(CurrentRowIndex)
            TempDirection = DirectionP.Item(CurrentRowIndex)
            TempAddDelete = AddDeleteStart.Item(CurrentRowIndex)
            TempStartStop = StartStopP.Item(CurrentRowIndex)
            ' Moving the first row up or the last row down makes Insert throw before the grid is
            ' written, so the Catch leaves the grid and CurrentRowIndex as they were.
            ShowP.RemoveAt(CurrentRowIndex)
            ShowP.Insert(CurrentRowIndex + Increment, TempShow)
            SectionIDP.RemoveAt(CurrentRowIndex)
            SectionIDP.Insert(CurrentRowIndex + Increment, TempSectionID)
            DirectionP.RemoveAt(CurrentRowIndex)
            DirectionP.Insert(CurrentRowIndex + Increment, TempDirection)

            AddDeleteStart.RemoveAt(CurrentRowIndex)
            AddDeleteStart.Insert(CurrentRowIndex + Increment, TempAddDelete)
            StartStopP.RemoveAt(CurrentRowIndex)
            StartStopP.Insert(CurrentRowIndex + Increment, TempStartStop)
            For I = 0 To SectionsDataGridView.RowCount - 1
                SectionsDataGridView(0, I).Value = ShowP.Item(I)
                SectionsDataGridView(1, I).Value = SectionIDP.Item(I)
                SectionsDataGridView(1, I).Style.BackColor = Color.White
                SectionsDataGridView(2, I).Value = DirectionP.Item(I)
                SectionsDataGridView(3, I).Value = AddDeleteStart.Item(I)
                SectionsDataGridView(4, I).Value = StartStopP.Item(I)
            Next
            SectionsDataGridView.ClearSelection()
            CurrentRowIndex += Increment
            RedIndicatedCells()
            ' The moved row is highlighted after the placed rows are repainted pink, so this color
            ' wins on that cell.
            SectionsDataGridView(1, CurrentRowIndex).Style.BackColor = SystemColors.MenuHighlight
        Catch ex As Exception
        End Try
    End Sub
    Private Sub UpdateButton_Click(sender As Object, e As EventArgs) Handles UpdateButton.Click
        ResetEnvironment()
        UpdateEverything(True)
    End Sub
    ''' <summary>
    ''' Commits the editor to Graphic: angle text, previous-start-path checkbox and grid order and
    ''' flags. It then sets update flags and records undo as asked. If 3D is checked it redraws the
    ''' 3D view, and finally it rebuilds the grid. In Auto mode CurrentRowIndex goes back to 0.
    ''' </summary>
    Public Sub UpdateEverything(ByVal UpdateUndoBufferNow As Boolean)
        Dim MyTempDocument As MyDocument
        MyTempDocument = StartUp.MyTopForm.ActiveMdiChild
        If Not IsNothing(MyTempDocument) Then
            If AutoRadioButton.Checked Then
                CurrentRowIndex = 0
            End If
            Graphic.Angle = AngleTextBox.Text
            Graphic.UsePreviousGraphicsLastPointForStartPath = PreviousGraphicStartPathCheckBox.Checked
            MyTempDocument.MyCanvasControl.UpdatePropertyGrid()
            UpdateGraphicObject()
            MyTempDocument.MyCanvasControl.SetGraphicUpdateFlags(Graphic)
            MyTempDocument.MyCanvasControl.UpdateUndoBuffer(UpdateUndoBufferNow, False)
            If ThreeDModeCheckBox.Checked Then
                StartUp.MyTopForm.Unset3DView(MyTempDocument.MyCanvasControl)
                StartUp.MyTopForm.ThreeDButton.Checked = True
                ' A 1x1 bitmap is handed to SetAndDraw3DView and disposed afterwards. With neither
                ' radio button checked, the 3D view is unset and not redrawn.
                Dim NewBitmap As New Bitmap(1, 1)
                If SelectedRadioButton.Checked Then
                    StartUp.MyTopForm.SetAndDraw3DView(NewBitmap, MyTempDocument.MyCanvasControl, False, Enums.IsAllOrSelected.Selected)
                End If
                If AllRadioButton.Checked Then
                    StartUp.MyTopForm.SetAndDraw3DView(NewBitmap, MyTempDocument.MyCanvasControl, False, Enums.IsAllOrSelected.All)
                End If
                NewBitmap.Dispose()
            End If
            UpdateMe(True)
            UpdateCanvas()
        End If
    End Sub
    Private Sub SelectAllButton_Click(sender As Object, e As EventArgs) Handles SelectAllButton.Click
        ResetEnvironment()
        UpdateCanvas()
        UpdateMe(False)
    End Sub
    ''' <summary>
    ''' Leaves ordering mode and clears its state: the picked IDs, the canvas mode, hidden sections,
    ''' the placed marker, MyLastItem and the pressed look of the three mode buttons. It does not
    ''' redraw; callers follow with UpdateCanvas or UpdateEverything.
    ''' </summary>
    Private Sub ResetEnvironment()
        Dim MyTempDocument As MyDocument
        MyTempDocument = StartUp.MyTopForm.ActiveMdiChild
        If Not IsNothing(MyTempDocument) Then
            GraphicObjectOrderingList.Clear()
            MyTempDocument.MyCanvasControl.CurrentMode = ""
            For ii = 0 To Graphic.SectionOrdering.Count - 1
                Graphic.SectionOrdering.Item(ii).ShowSection = True
            Next ii
            Graphic.CurrentSectionSelectedItem = -1
            MyLastItem = -1
            SetSectionOrderButton.BackColor = SystemColors.ControlLight
            SetFillDirectionButton.BackColor = SystemColors.ControlLight
            SetStartEndDirectionButton.BackColor = SystemColors.ControlLight
        End If
    End Sub
    ''' <summary>
    ''' Hides every section, then refreshes the canvas and grid.
    ''' </summary>
    Private Sub UnselectAllButton_Click(sender As Object, e As EventArgs) Handles UnselectAllButton.Click
        For I = 0 To Graphic.SectionOrdering.Count - 1
            Graphic.SectionOrdering(I).ShowSection = False
        Next
        UpdateCanvas()
        UpdateMe(False)
    End Sub
    Private Sub RotateCounterClockwiseButton_Click(sender As Object, e As EventArgs) Handles RotateCounterClockwiseButton.Click
        ' Val reads the leading number, so a box holding "abc" becomes 1 after this step. The
        ' angle is applied without an undo step.
        AngleTextBox.Text = Val(AngleTextBox.Text) + 1
        UpdateEverything(False)
    End Sub
    Private Sub RotateClockwiseButton_Click(sender As Object, e As EventArgs) Handles RotateClockwiseButton.Click
        AngleTextBox.Text = Val(AngleTextBox.Text) - 1
        UpdateEverything(False)
    End Sub
    ''' <summary>
    ''' Any change of the box unsets the 3D view; only UpdateEverything draws it again.
    ''' </summary>
    Private Sub ThreeDModeCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles ThreeDModeCheckBox.CheckedChanged
        If IsNothing(StartUp.MyTopForm.ActiveMdiChild) Then
        Else
            Dim MyTempDocument As MyDocument = StartUp.MyTopForm.ActiveMdiChild
            StartUp.MyTopForm.Unset3DView(MyTempDocument.MyCanvasControl)
        End If
    End Sub
    ''' <summary>
    ''' Bound to OKButton. It clears the ordering state before handing the document back.
    ''' </summary>
    Private Sub CloseButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click
        ResetEnvironment()
        CloseMe()
    End Sub
    ''' <summary>
    ''' Rebuilds the picked list from the top row down to and including the row whose ID equals
    ''' MyLastItem, painting those rows pink. If no row holds that ID, every row is picked. For
    ''' example, IDs 2, 5, 1 with MyLastItem 5 give the list 2, 5.
    ''' </summary>
    Private Sub SelectToMyLastItem()
        GraphicObjectOrderingList.Clear()
        If MyLastItem = -1 Then
        Else
            For I = 0 To SectionsDataGridView.RowCount - 1
                SectionsDataGridView(1, I).Style.BackColor = Color.LightPink

                GraphicObjectOrderingList.Add(SectionsDataGridView(1, I).Value)
                If SectionsDataGridView(1, I).Value = MyLastItem Then
                    Exit For
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' The first press enters ordering mode and preloads the picks with SelectToMyLastItem. The
    ''' second press rebuilds the order: picked IDs in click order, then the unpicked sections by
    ''' ascending ID. Because ResetSelectedAndRedIndicatedCells runs first on every press,
    ''' CurrentSectionSelectedItem is -1 during the rebuild.
    ''' </summary>
    Private Sub SetSectionOrderButton_Click(sender As Object, e As EventArgs) Handles SetSectionOrderButton.Click
        Dim MyTempDocument As MyDocument
        Dim I As Integer
        MyTempDocument = StartUp.MyTopForm.ActiveMdiChild
        If Not IsNothing(MyTempDocument) Then
            ResetSelectedAndRedIndicatedCells()
            SetFillDirectionButton.BackColor = SystemColors.ControlLight
            SetStartEndDirectionButton.BackColor = SystemColors.ControlLight
            Try
                If MyTempDocument.MyCanvasControl.CurrentMode <> "OrderFillSections" Then
                    MyTempDocument.MyCanvasControl.CurrentMode = "OrderFillSections"
                    UpdateInstructionStatusBar(My.Resources.SortObjects1)
                    SetSectionOrderButton.BackColor = SystemColors.ControlDark
                    SelectToMyLastItem()
                Else
                    Dim TempShowP1 As New List(Of Boolean)
                    Dim TempSectionIDP1 As New List(Of String)
                    Dim TempDirectionP1 As New List(Of String)
                    Dim TempAddDeleteP1 As New List(Of String)
                    Dim TempStartStop1 As New List(Of String)
                    Dim ItemAccountedFor As New List(Of Boolean)
                    For I = 0 To SectionsDataGridView.RowCount - 1
                        TempShowP1.Add(SectionsDataGridView(0, I).Value)
                        TempSectionIDP1.Add(SectionsDataGridView(1, I).Value)
                        TempDirectionP1.Add(SectionsDataGridView(2, I).Value)
                        TempAddDeleteP1.Add(SectionsDataGridView(3, I).Value)
                        TempStartStop1.Add(SectionsDataGridView(4, I).Value)
                        ItemAccountedFor.Add(False)
                    Next
                    Dim TempShowP2 As New List(Of Boolean)
                    Dim TempSectionIDP2 As New List(Of String)
                    Dim TempDirectionP2 As New List(Of String)
                    Dim TempAddDeleteP2 As New List(Of String)
                    Dim TempStartStop2 As New List(Of String)
                    ' SearchIndex receives the row from ReturnIdThatMatches; ItemNumber walks
                    ' GraphicObjectOrderingList.
                    Dim SearchIndex As Integer = -1
                    Dim ItemNumber As Integer = 0
                    For ii = 0 To SectionsDataGridView.RowCount - 1
                        If ii <= Graphic.CurrentSectionSelectedItem Then
                            TempShowP2.Add(SectionsDataGridView(0, ii).Value)
                            TempSectionIDP2.Add(SectionsDataGridView(1, ii).Value)
                            TempDirectionP2.Add(SectionsDataGridView(2, ii).Value)
                            TempAddDeleteP2.Add(SectionsDataGridView(3, ii).Value)
                            TempStartStop2.Add(SectionsDataGridView(4, ii).Value)
                            ItemAccountedFor(ii) = True
                        Else
                            ' The next picked ID fills this position and becomes MyLastItem. For
                            ' example, rows with IDs 3, 1, 0, 2 and picks 2, 0 give the order 2,
                            ' 0, then 1, 3, with MyLastItem 0.
                            If ii <= Graphic.CurrentSectionSelectedItem + GraphicObjectOrderingList.Count Then
                                ReturnIdThatMatches(TempSectionIDP1, ItemAccountedFor, GraphicObjectOrderingList(ItemNumber), SearchIndex)
                                If SearchIndex = -1 Then

                                Else
                                    MyLastItem = GraphicObjectOrderingList(ItemNumber)

                                    TempShowP2.Add(SectionsDataGridView(0, SearchIndex).Value)
                                    TempSectionIDP2.Add(SectionsDataGridView(1, SearchIndex).Value)
                                    TempDirectionP2.Add(SectionsDataGridView(2, SearchIndex).Value)
                                    TempAddDeleteP2.Add(SectionsDataGridView(3, SearchIndex).Value)
                                    TempStartStop2.Add(SectionsDataGridView(4, SearchIndex).Value)
                                    ItemAccountedFor(SearchIndex) = True
                                End If
                                ItemNumber += 1
                            Else
                                ' Appends every remaining row in ascending ID order. Later
                                ' positions find nothing left, because those rows are already
                                ' marked as accounted for.
                                For I = 0 To SectionsDataGridView.RowCount - 1
                                    ReturnIdThatMatches(TempSectionIDP1, ItemAccountedFor, I, SearchIndex)
                                    If SearchIndex = -1 Then
                                    Else
                                        TempShowP2.Add(SectionsDataGridView(0, SearchIndex).Value)
                                        TempSectionIDP2.Add(SectionsDataGridView(1, SearchIndex).Value)
                                        TempDirectionP2.Add(SectionsDataGridView(2, SearchIndex).Value)
                                        TempAddDeleteP2.Add(SectionsDataGridView(3, SearchIndex).Value)
                                        TempStartStop2.Add(SectionsDataGridView(4, SearchIndex).Value)

                                        ItemAccountedFor(SearchIndex) = True
                                    End If
                                Next I
                            End If
                        End If
                    Next ii
                    For ii = 0 To SectionsDataGridView.RowCount - 1
                        SectionsDataGridView(0, ii).Value = TempShowP2.Item(ii)
                        SectionsDataGridView(1, ii).Value = TempSectionIDP2.Item(ii)
                        SectionsDataGridView(2, ii).Value = TempDirectionP2.Item(ii)
                        SectionsDataGridView(3, ii).Value = TempAddDeleteP2.Item(ii)
                        SectionsDataGridView(4, ii).Value = TempStartStop2.Item(ii)
                    Next
                    ' When the last row's ID is the last one picked, ordering has reached the end
                    ' and the state is cleared. Otherwise ordering mode is left with the picked
                    ' rows still marked by SelectToMyLastItem.
                    If SectionsDataGridView(1, SectionsDataGridView.RowCount - 1).Value = MyLastItem Then
                        ResetEnvironment()
                    End If
                    UpdateEverything(True)
                    MyTempDocument.MyCanvasControl.CurrentMode = ""
                    SetSectionOrderButton.BackColor = SystemColors.ControlLight
                    SelectToMyLastItem()
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Toggles the canvas mode "SetStartEndDirection". The other two mode buttons are set back to
    ''' light, so only this one can look pressed.
    ''' </summary>
    Private Sub SetStartEndDirectionButton_Click(sender As Object, e As EventArgs) Handles SetStartEndDirectionButton.Click
        Dim MyTempDocument As MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If Not IsNothing(MyTempDocument) Then
            SetSectionOrderButton.BackColor = SystemColors.ControlLight
            SetFillDirectionButton.BackColor = SystemColors.ControlLight
            If MyTempDocument.MyCanvasControl.CurrentMode <> "SetStartEndDirection" Then
                MyTempDocument.MyCanvasControl.CurrentMode = "SetStartEndDirection"
                UpdateInstructionStatusBar(My.Resources.SortObjects1)
                SetStartEndDirectionButton.BackColor = SystemColors.ControlDark
            Else
                MyTempDocument.MyCanvasControl.CurrentMode = ""
                UpdateInstructionStatusBar(My.Resources.SortObjects1)
                SetStartEndDirectionButton.BackColor = SystemColors.ControlLight
            End If
        End If
    End Sub
    ''' <summary>
    ''' Toggles the canvas mode "SetFillDirection", with the same button handling as
    ''' SetStartEndDirectionButton_Click.
    ''' </summary>
    Private Sub SetFillDirectionButton_Click(sender As Object, e As EventArgs) Handles SetFillDirectionButton.Click
        Dim MyTempDocument As MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If Not IsNothing(MyTempDocument) Then
            SetSectionOrderButton.BackColor = SystemColors.ControlLight
            SetStartEndDirectionButton.BackColor = SystemColors.ControlLight
            If MyTempDocument.MyCanvasControl.CurrentMode <> "SetFillDirection" Then
                MyTempDocument.MyCanvasControl.CurrentMode = "SetFillDirection"
                UpdateInstructionStatusBar(My.Resources.SortObjects1)
                SetFillDirectionButton.BackColor = SystemColors.ControlDark
            Else
                MyTempDocument.MyCanvasControl.CurrentMode = ""
                UpdateInstructionStatusBar(My.Resources.SortObjects1)
                SetFillDirectionButton.BackColor = SystemColors.ControlLight
            End If
        End If
    End Sub
    ''' <summary>
    ''' Puts every section back in ID order with default direction and start settings, and no start
    ''' paths.
    ''' </summary>
    Private Sub ResetAllButton_Click(sender As Object, e As EventArgs) Handles ResetAllButton.Click
        ResetEnvironment()
        UpdateManualMode(True)
    End Sub
    ''' <summary>
    ''' Sets every section's fill direction to forward, in both the grid and the entry for each ID,
    ''' then records undo.
    ''' </summary>
    Private Sub ResetFillDirectionButton_Click(sender As Object, e As EventArgs) Handles ResetFillDirectionButton.Click
        Dim MyTempDocument As MyDocument
        Dim NewGraphic As GraphicOject
        MyTempDocument = StartUp.MyTopForm.ActiveMdiChild
        If Not IsNothing(MyTempDocument) Then
            For ii = 0 To SectionsDataGridView.RowCount - 1
                SectionsDataGridView(2, ii).Value = "Forward"
                Graphic.SectionOrdering(SectionsDataGridView(1, ii).Value).IsBackwards = False
            Next
            MyTempDocument.MyCanvasControl.SetGraphicUpdateFlags(Graphic)
            MyTempDocument.MyCanvasControl.UpdateUndoBuffer(True, False)
        End If
    End Sub
    Private Sub ResetStartPathButton_Click(sender As Object, e As EventArgs) Handles ResetStartPathButton.Click
        Dim MyTempDocument As MyDocument
        MyTempDocument = StartUp.MyTopForm.ActiveMdiChild
        If Not IsNothing(MyTempDocument) Then
            DeleteAllStartPaths()
            MyTempDocument.MyCanvasControl.SetGraphicUpdateFlags(Graphic)
            MyTempDocument.MyCanvasControl.UpdateUndoBuffer(True, False)
        End If
    End Sub
    ''' <summary>
    ''' Empties each row's start-path graphic, looked up with its ID + 1, and sets column 3 to
    ''' "Add". Callers record undo themselves.
    ''' </summary>
    Public Sub DeleteAllStartPaths()
        Dim MyTempDocument As MyDocument
        MyTempDocument = StartUp.MyTopForm.ActiveMdiChild
        If Not IsNothing(MyTempDocument) Then
            For ii = 0 To SectionsDataGridView.RowCount - 1
                Dim NewGraphic As GraphicOject = MyTempDocument.MyCanvasControl.ReturnGraphicForSectionID(Graphic, SectionsDataGridView(1, ii).Value + 1)
                If IsNothing(NewGraphic) Then
                Else
                    NewGraphic.PathPoints.Clear()
                    NewGraphic.PointTypes.Clear()
                    NewGraphic.NodeSnaps.Clear()
                    SectionsDataGridView(3, ii).Value = "Add"
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Sets every section's start/stop direction to forward, in both the grid and the entry for
    ''' each ID.
    ''' </summary>
    Private Sub ResetStartEndDirectionButton_Click(sender As Object, e As EventArgs) Handles ResetStartEndDirectionButton.Click
        Dim MyTempDocument As MyDocument
        Dim NewGraphic As GraphicOject
        MyTempDocument = StartUp.MyTopForm.ActiveMdiChild
        If Not IsNothing(MyTempDocument) Then
            For ii = 0 To SectionsDataGridView.RowCount - 1
                SectionsDataGridView(4, ii).Value = "Forward"
                Graphic.SectionOrdering(SectionsDataGridView(1, ii).Value).IsStartStopReversed = False
                MyTempDocument.MyCanvasControl.SetGraphicUpdateFlags(Graphic)
                MyTempDocument.MyCanvasControl.UpdateUndoBuffer(True, False)
            Next
            MyTempDocument.MyCanvasControl.SetGraphicUpdateFlags(Graphic)
            MyTempDocument.MyCanvasControl.UpdateUndoBuffer(True, False)
        End If
    End Sub
    ''' <summary>
    ''' Finds the row whose ID matches and is not yet accounted for, marks it, and returns its index
    ''' in Result, or -1 if there is none. The string ID is compared to the integer by VB's implicit
    ''' conversion. For example, IDs "3", "1" searched for 1 return 1.
    ''' </summary>
    Public Sub ReturnIdThatMatches(ByRef SectionIDs As List(Of String), ByRef ItemAccountedFor As List(Of Boolean), ByVal IntegerSearchingFor As Integer, ByRef Result As Integer)
        Result = -1
        For I = 0 To SectionIDs.Count - 1
            If ItemAccountedFor(I) = False Then
                If SectionIDs(I) = IntegerSearchingFor Then
                    Result = I
                    ItemAccountedFor(I) = True
                End If
            End If
        Next
    End Sub
    Private Sub ShowOutlineCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles ShowOutlineCheckBox.CheckedChanged
        UpdateCanvas()
        UpdateMe(False)
    End Sub
    ''' <summary>
    ''' Steps the angle up by one and reapplies it until the canvas reports a solution for Graphic.
    ''' Each step is applied without undo, and one undo step is recorded at the end. After 21 failed
    ''' steps the user is asked whether to go on; Yes starts another 21-step round.
    ''' </summary>
    Private Sub AngleSolveButton_Click(sender As Object, e As EventArgs) Handles AngleSolveButton.Click
        Dim MyTempDocument As MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If Not IsNothing(MyTempDocument) Then
            ' 3D is turned off so that UpdateEverything does not redraw the 3D view on every try.
            If ThreeDModeCheckBox.Checked Then
                ThreeDModeCheckBox.Checked = False
            End If
            Dim QuestionIndex As Integer = 0
            While Not MyTempDocument.MyCanvasControl.IsASolutionFound(Graphic)
                GC.Collect()
                GC.WaitForPendingFinalizers()
                AngleTextBox.Text = Val(AngleTextBox.Text) + 1
                UpdateEverything(False)
                QuestionIndex += 1
                If QuestionIndex > 20 Then
                    Select Case MsgBox("No solution was found in twenty tries. Do you want to continue searching?", vbYesNo)
                        Case vbYes
                            QuestionIndex = 0
                        Case vbNo
                            Exit While
                    End Select
                End If
            End While
            UpdateEverything(True)
        End If
    End Sub
    ''' <summary>
    ''' Toggles the split. An existing split is removed; otherwise the user gives a section position
    ''' from 0 to Count - 1 and a percent from 1 to 99. For example, 2 and 40 store "SPLIT:2:40".
    ''' The state is reset and reapplied even when input was rejected.
    ''' </summary>
    Private Sub SplitSectionButton_Click(sender As Object, e As EventArgs) Handles SplitSectionButton.Click
        If SectionIsSplit(Graphic) Then
            Graphic.CombineSections = ""
        Else
            ' Text that is not an integer becomes -1, which fails the range check below.
            If Not Integer.TryParse(InputBox("Enter section number"), SectionNumberToSplit) Then
                SectionNumberToSplit = -1
            End If
            If SectionNumberToSplit >= 0 And SectionNumberToSplit < Graphic.SectionOrdering.Count Then
                PercentSectionToSplit = Val(InputBox("Enter percent of split"))
                If PercentSectionToSplit > 0 And PercentSectionToSplit < 100 Then
                    Graphic.CombineSections = "SPLIT:" & SectionNumberToSplit & ":" & PercentSectionToSplit
                Else
                    MsgBox("Percent must be greater than 0 and less than 100")
                End If
            Else
                MsgBox("This section does not exist enter a valid number")
            End If
        End If
        ResetEnvironment()
        UpdateEverything(True)
    End Sub
    ''' <summary>
    ''' Enter applies the typed angle with undo; exceptions raised while applying it are swallowed.
    ''' </summary>
    Private Sub AngleTextBox_KeyDown(sender As Object, e As KeyEventArgs) Handles AngleTextBox.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                UpdateEverything(True)
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Sets MyLastItem to a typed number, clamped to 0 through RowCount - 1. For example, 9 in a
    ''' grid of 6 rows becomes 5. Non-numeric input throws on comparison and the Catch leaves
    ''' everything unchanged.
    ''' </summary>
    Private Sub SetButton_Click(sender As Object, e As EventArgs) Handles SetButton.Click
        Try
            Dim TempInput As String = InputBox("Enter last section number you want to continue from.")
            If TempInput <= 0 Then
                TempInput = 0
            End If
            If TempInput >= SectionsDataGridView.RowCount - 1 Then
                TempInput = SectionsDataGridView.RowCount - 1
            End If
            ' ResetEnvironment sets MyLastItem to -1, so it must run before the typed value is
            ' stored.
            ResetEnvironment()
            MyLastItem = TempInput
            UpdateCanvas()
            UpdateMe(False)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Removes the most recently picked ID and repaints pink only the rows still in the list. With
    ''' an empty list RemoveAt throws, and the Catch leaves the grid as it was.
    ''' </summary>
    Private Sub DeleteButton_Click(sender As Object, e As EventArgs) Handles DeleteButton.Click
        Try
            Dim MyTempDocument As MyDocument
            MyTempDocument = StartUp.MyTopForm.ActiveMdiChild
            If Not IsNothing(MyTempDocument) Then
                GraphicObjectOrderingList.RemoveAt(GraphicObjectOrderingList.Count - 1)
                For ii = 0 To SectionsDataGridView.RowCount - 1
                    SectionsDataGridView(1, ii).Style.BackColor = Color.White
                Next
                For ii = 0 To GraphicObjectOrderingList.Count - 1
                    For I = 0 To SectionsDataGridView.RowCount - 1
                        If SectionsDataGridView(1, I).Value = GraphicObjectOrderingList(ii) Then
                            SectionsDataGridView(1, I).Style.BackColor = Color.LightPink
                        End If
                    Next
                Next
                MyTempDocument.MyCanvasControl.RedrawObjectsOnTheCanvas(False)
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Empties every start path, sets the canvas's FindPaths flag, then clears the ordering state
    ''' and reapplies everything with undo.
    ''' </summary>
    Private Sub FindPathsButton_Click(sender As Object, e As EventArgs) Handles FindPathsButton.Click
        Dim MyTempDocument As MyDocument
        MyTempDocument = StartUp.MyTopForm.ActiveMdiChild
        If Not IsNothing(MyTempDocument) Then
            DeleteAllStartPaths()
            MyTempDocument.MyCanvasControl.FindPaths = True
            ResetEnvironment()
            UpdateEverything(True)
        End If
    End Sub
    Private Sub HelpVideoButton_Click(sender As Object, e As EventArgs) Handles HelpVideoButton.Click
        StartUp.MyTopForm.HelpVideoSelected = True
        StartUp.MyTopForm.RunHelpVideo("SectionOrderingControlNew")
    End Sub
    ''' <summary>
    ''' Runs on every key release, so the stored split follows each keystroke: typing 4 then 5
    ''' stores percent 4 and then 45. Val gives 0 for an empty box or leading non-digits. The
    ''' section number is taken from the split stored on Graphic.
    ''' </summary>
    Private Sub PercentTextbox_KeyUp(sender As Object, e As KeyEventArgs) Handles PercentTextbox.KeyUp
        ' The box is shown only when UpdateMe finds a split, so field 1 of CombineSections holds
        ' the section number that is kept.
        Dim SplitString() As String = Split(Graphic.CombineSections, ":")
        SectionNumberToSplit = SplitString(1)
        PercentSectionToSplit = Val(PercentTextbox.Text)
        Graphic.CombineSections = "SPLIT:" & SectionNumberToSplit & ":" & PercentSectionToSplit
    End Sub
End Class
