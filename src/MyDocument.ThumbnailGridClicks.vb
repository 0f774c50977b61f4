' Routes clicks and edits on the object thumbnail grid to the canvas control's object list. Each
' grid row index is used directly as an index into MyCanvasControl.MyGraphicObjects, and the
' column index picks the property: 0 selected, 1 hidden, 2 construction line, 3 ID, 5 go-to
' action, 6 comments, and hoop flags from column 7 upward. CellClick and CellContentClick set
' EditingGraphicObjectThumbnailGrid, and CellEndEdit acts on ID or comment edits only while that
' flag is set, clearing it first. The order button enters and leaves "OrderGraphicObjects" mode,
' keeping the old IDs in GraphicObjectOrderingList so they can be written back.
Option Explicit On
Option Strict On

Partial Public Class MyDocument
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A single click toggles one flag per click and then redraws. Row -1 is the column header row:
    ''' clicking a header applies one value to every object, taken as the opposite of object 0's
    ''' current value. With an empty object list, MyGraphicObjects(0) raises, and the empty Catch
    ''' ends the handler without changing anything.
    ''' </summary>
    Private Sub GraphicObjectThumbnailGrid_CellContentClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GraphicObjectThumbnailGrid.CellContentClick
        Try

            ' The row and column are stored before any branch runs, including header clicks where
            ' the row is -1.
            CurrentRowObjectThumbnailGrid = e.RowIndex
            CurrentColumnObjectThumbnailGrid = e.ColumnIndex
            MyTopForm.Unset3DView()
            Select Case e.ColumnIndex
                Case 0 'Selected
                    If e.RowIndex = -1 Then 'select all column clicked
                        Dim Selected As Boolean = False
                        ' Only object 0 decides the new value. With objects whose Selected values
                        ' are False, True, True, a header click sets all three to True.
                        If MyCanvasControl.MyGraphicObjects(0).Selected Then
                            Selected = False
                        Else
                            Selected = True
                        End If
                        For Each MyGraphicObject In MyCanvasControl.MyGraphicObjects
                            MyGraphicObject.Selected = Selected
                        Next
                    Else
                        ' Besides flipping the flag, this calls UnSelectItems or SelectItems with
                        ' False. The double-click handler calls the same methods with True for the
                        ' same row.
                        If MyCanvasControl.MyGraphicObjects(e.RowIndex).Selected Then
                            MyCanvasControl.MyGraphicObjects(e.RowIndex).Selected = False
                            MyCanvasControl.UnSelectItems(e.RowIndex, False)
                        Else
                            MyCanvasControl.MyGraphicObjects(e.RowIndex).Selected = True
                            MyCanvasControl.SelectItems(e.RowIndex, False)
                        End If
                    End If
                    ' Only selection changes raise HasSelectedStateChanged. Hide,
                    ' construction-line and hoop changes redraw without it.
                    MyCanvasControl.HasSelectedStateChanged = True 'Update Menus
                    MyCanvasControl.UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
                Case 1 'Hide
                    If e.RowIndex = -1 Then 'select all column clicked
                        Dim Hide As Boolean = False
                        If MyCanvasControl.MyGraphicObjects(0).Hide Then
                            Hide = False
                        Else
                            Hide = True
                        End If
                        For Each MyGraphicObject In MyCanvasControl.MyGraphicObjects
                            MyGraphicObject.Hide = Hide
                        Next
                    Else
                        If MyCanvasControl.MyGraphicObjects(e.RowIndex).Hide Then
                            MyCanvasControl.MyGraphicObjects(e.RowIndex).Hide = False
                            MyCanvasControl.UnHideItems(e.RowIndex, False)
                        Else
                            MyCanvasControl.MyGraphicObjects(e.RowIndex).Hide = True
                            MyCanvasControl.HideItems(e.RowIndex, False)
                        End If
                    End If
                    MyCanvasControl.UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
                Case 2 'FixAsConstructionLine
                    If e.RowIndex = -1 Then 'select all column clicked
                        ' Same header rule as the other flag columns: object 0's ConstructionLine
                        ' decides the value written to all objects.
                        If MyCanvasControl.MyGraphicObjects(0).ConstructionLine Then
                            For Each MyGraphicObject In MyCanvasControl.MyGraphicObjects
                                MyGraphicObject.ConstructionLine = False
                            Next
                        Else
                            For Each MyGraphicObject In MyCanvasControl.MyGraphicObjects
                                MyGraphicObject.ConstructionLine = True
                            Next
                        End If
                    Else
                        If MyCanvasControl.MyGraphicObjects(e.RowIndex).ConstructionLine Then
                            MyCanvasControl.MyGraphicObjects(e.RowIndex).ConstructionLine = False
                        Else
                            MyCanvasControl.MyGraphicObjects(e.RowIndex).ConstructionLine = True
                        End If
                    End If
                    MyCanvasControl.UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
                Case 3 'Id
                    ' Clicking the ID cell only arms CellEndEdit. The renumbering itself happens
                    ' when the edit ends.
                    EditingGraphicObjectThumbnailGrid = True 'this is used to turn on the CellEndEdit Control
                Case 5 'Go To
                    ' LastItemClicked is recorded even for a header click. With row -1, the mode
                    ' dispatch and the redraw below are skipped.
                    MyCanvasControl.LastItemClicked = e.RowIndex
                    If e.RowIndex <> -1 Then
                        Select Case MyCanvasControl.CurrentMode
                            Case "OrderGraphicObjects"
                                MyCanvasControl.UpdateSelectItemsOrder(e.RowIndex)
                            Case "OrderGraphicObjectsID"
                                MyCanvasControl.UpdateSelectItemsOrderID(e.RowIndex)
                            Case "OrderGraphicByPicking"
                                ' Ordering by picking takes two clicks, tracked by MultiStepIndex.
                                ' Step 0 stores the row of the object to move; step 1 stores the
                                ' target row and resets the index to 0 for the next pair.
                                Select Case MyCanvasControl.MultiStepIndex
                                    Case 0
                                        GraphicOrderFirstObject = e.RowIndex
                                        Misc.UpdateInstructionStatusBar(My.Resources.OrderByClicking2)
                                        MyCanvasControl.MultiStepIndex = 1
                                    Case 1
                                        ' The target is the clicked row plus one and is compared
                                        ' with the moved object's ID. For example, a second click
                                        ' on row 2 gives 3; if the moved object's ID is 5, then 3
                                        ' < 5, so its ID becomes 2.9. That puts it just below 3,
                                        ' while a larger old ID is moved to 3.1, just above. CSng
                                        ' keeps the result in the Single ID.
                                        GraphicOrderLastObject = e.RowIndex + 1
                                        If GraphicOrderLastObject < MyCanvasControl.MyGraphicObjects.Item(GraphicOrderFirstObject).ID Then
                                            MyCanvasControl.MyGraphicObjects.Item(GraphicOrderFirstObject).ID = CSng(GraphicOrderLastObject - 0.1)
                                        Else
                                            MyCanvasControl.MyGraphicObjects.Item(GraphicOrderFirstObject).ID = CSng(GraphicOrderLastObject + 0.1)
                                        End If
                                        MyCanvasControl.SetGraphicUpdateFlags(MyCanvasControl.MyGraphicObjects.Item(GraphicOrderFirstObject))
                                        ' Sort runs after the ID change, so list positions, and
                                        ' therefore grid row indexes, can change here. The
                                        ' property grid, undo buffer and canvas are refreshed
                                        ' afterwards.
                                        MyCanvasControl.MyGraphicObjects.Sort()
                                        MyCanvasControl.UpdatePropertyGrid()
                                        MyCanvasControl.UpdateUndoBuffer(False, False)
                                        MyCanvasControl.UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
                                        Misc.UpdateInstructionStatusBar(My.Resources.OrderByClicking1)
                                        MyCanvasControl.MultiStepIndex = 0
                                End Select
                            Case "AddShapeCurve"
                                MyCanvasControl.AddShapeCurve(e.RowIndex)
                            Case "AddHole"
                                MyCanvasControl.AddHole(e.RowIndex)
                            Case "AddEmboss"
                                MyCanvasControl.AddEmboss(e.RowIndex)
                            Case "AddObject"
                                MyCanvasControl.AddObject(e.RowIndex)
                            Case "AddUnion"
                                MyCanvasControl.AddUnion(e.RowIndex)
                            Case "AddIntersection"
                                MyCanvasControl.AddIntersection(e.RowIndex)
                            Case "AddSatinShapeCurve"
                                MyCanvasControl.AddSatinShapeCurve(e.RowIndex)
                            Case "ReversePointOrder"
                                ' These three actions take the object itself or its index. Each
                                ' then updates the undo buffer with (True, True) and calls
                                ' ProcessClickAndThenReset, which the other modes here do not
                                ' call.
                                MyCanvasControl.ReversePointOrder(MyCanvasControl.MyGraphicObjects.Item(e.RowIndex))
                                MyCanvasControl.UpdateUndoBuffer(True, True)
                                MyCanvasControl.ProcessClickAndThenReset()
                            Case "SwapEndpointSameOpposite"
                                MyCanvasControl.SwapEndpointSame(MyCanvasControl.MyGraphicObjects.Item(e.RowIndex))
                                MyCanvasControl.UpdateUndoBuffer(True, True)
                                MyCanvasControl.ProcessClickAndThenReset()
                            Case "ReverseInsideOutside"
                                MyCanvasControl.ReverseInsideOutsideOrder(e.RowIndex)
                                MyCanvasControl.UpdateUndoBuffer(True, True)
                                MyCanvasControl.ProcessClickAndThenReset()
                            Case "JoinCurves"
                                MyCanvasControl.JoinCurves(e.RowIndex)
                            Case "AddUnderlay"
                                MyCanvasControl.AddUnderlay(e.RowIndex)
                            Case "AddEndPath"
                                MyCanvasControl.AddEndPath(e.RowIndex)
                            Case "ClipGraphicInside"
                                MyCanvasControl.ClipGraphicJustInside(e.RowIndex)
                            Case "ClipGraphicOutside"
                                MyCanvasControl.ClipGraphicJustOutside(e.RowIndex)
                            Case "DeletePointsInside"
                                MyCanvasControl.DeletePointsInside(e.RowIndex)
                            Case "DeletePointsOutside"
                                MyCanvasControl.DeletePointsOutside((e.RowIndex))
                            Case "CreateSatinFromOutline"
                                MyCanvasControl.CreateSatinFromOutline((e.RowIndex))
                        End Select
                        MyCanvasControl.UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
                    End If
                Case 6 'comments
                    EditingGraphicObjectThumbnailGrid = True 'this is used to turn on the CellEndEdit Control
                Case 4 'Object Icon
                Case Else ' hoop borders
                    If e.RowIndex = -1 Then
                        ' Columns from 7 upward map to MultiHoop entries starting at 0. Column 7
                        ' is hoop 0, and column 9 is hoop 2. A header click sets that hoop's
                        ' IsStitched on every object to the opposite of object 0's value.
                        If MyCanvasControl.MyGraphicObjects(0).MultiHoop(e.ColumnIndex - 7).IsStitched Then
                            For Each MyGraphicObject In MyCanvasControl.MyGraphicObjects
                                MyGraphicObject.MultiHoop(e.ColumnIndex - 7).IsStitched = False
                            Next
                        Else
                            For Each MyGraphicObject In MyCanvasControl.MyGraphicObjects
                                MyGraphicObject.MultiHoop(e.ColumnIndex - 7).IsStitched = True
                            Next
                        End If
                    Else
                        If MyCanvasControl.MyGraphicObjects(e.RowIndex).MultiHoop(e.ColumnIndex - 7).IsStitched Then
                            MyCanvasControl.MyGraphicObjects(e.RowIndex).MultiHoop(e.ColumnIndex - 7).IsStitched = False
                        Else
                            MyCanvasControl.MyGraphicObjects(e.RowIndex).MultiHoop(e.ColumnIndex - 7).IsStitched = True
                        End If
                    End If
                    MyCanvasControl.UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
            End Select
            ' Runs after every column, including 3, 4 and 6, which change nothing else here.
            MyCanvasControl.UpdatePropertyGrid()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Clicking or entering the property grid leaves the 3D view, as the thumbnail grid handlers
    ''' do.
    ''' </summary>
    Private Sub MyPropertyGrid_Click(sender As Object, e As System.EventArgs) Handles MyPropertyGrid.Click
        MyTopForm.Unset3DView()
    End Sub
    Private Sub MyPropertyGrid_Enter(sender As Object, e As System.EventArgs) Handles MyPropertyGrid.Enter
        MyTopForm.Unset3DView()
    End Sub
    ''' <summary>
    ''' RunHelpVideo returning True ends the click before any tool or mode state is touched.
    ''' </summary>
    Private Sub OrderGraphicObjectsButton_Click(sender As Object, e As System.EventArgs) Handles OrderGraphicObjectsButton.Click
        If MyTopForm.RunHelpVideo("OrderGraphicObjectsButton") Then Return
        MyTopForm.DeselectToolBoxes()
        ' The first press enters ordering mode; a second press while in that mode leaves it.
        If MyCanvasControl.CurrentMode <> "OrderGraphicObjects" Then
            'Create an array for order list so user can cancel the order if needed
            ReDim GraphicObjectOrderingList(MyCanvasControl.MyGraphicObjects.Count)
            ' The array is sized Count, which in Visual Basic gives Count + 1 slots; only indexes
            ' 0 to Count - 1 are filled. Every object is also marked as selected.
            For I = 0 To MyCanvasControl.MyGraphicObjects.Count - 1
                GraphicObjectOrderingList(I) = MyCanvasControl.MyGraphicObjects.Item(I).ID
                MyCanvasControl.MyGraphicObjects(I).Selected = True
            Next
            MyTopForm.IsOverHighlightedActive = True
            OrderGraphicObjectsButton.Checked = True
            ' Both counters start at 0. GraphicOrderFirstObject staying 0 is what the leave branch
            ' tests below.
            GraphicOrderFirstObject = 0
            GraphicOrderObjectIndex = 0
            MyCanvasControl.CurrentMode = "OrderGraphicObjects"
            Misc.UpdateInstructionStatusBar(My.Resources.SortObjects1)
            MyCanvasControl.UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
            MyCanvasControl.HasSelectedStateChanged = True 'Tell mainform to update menu
            MyCanvasControl.UpdatePropertyGrid()
        Else
            ' The saved IDs are written back only when GraphicOrderFirstObject is nonzero. They
            ' are matched by the object's current list position I, not by which object held the
            ' ID, and then the list is re-sorted.
            If GraphicOrderFirstObject <> 0 Then
                For I = 0 To MyCanvasControl.MyGraphicObjects.Count - 1
                    MyCanvasControl.MyGraphicObjects.Item(I).ID = GraphicObjectOrderingList(I)
                Next
                MyCanvasControl.MyGraphicObjects.Sort()
                For I = 0 To MyCanvasControl.MyGraphicObjects.Count - 1
                    ' Every object is flagged for the undo buffer before the single
                    ' UpdateUndoBuffer call, so the rewritten IDs of all objects are recorded
                    ' together.
                    MyCanvasControl.MyGraphicObjects.Item(I).AddToUndoBuffer = True
                Next
                MyCanvasControl.UpdateUndoBuffer(True, False)
                MyCanvasControl.UpdatePropertyGrid()
                MyCanvasControl.ScrollToGraphicCell()
            End If
            MyTopForm.SelectingItems()    ' if something has been selected then consider unselecting the order tool
            MyCanvasControl.UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
            MyTopForm.Unset3DView()
        End If
    End Sub

    ''' <summary>
    ''' A double click reads the flag instead of toggling it, so it acts on the value left by the
    ''' click handler. For example, Selected True leads to SelectItems(row, True), and False leads
    ''' to UnSelectItems(row, True). The redraw uses RedrawObjectsOnTheCanvas(True) rather than the
    ''' paths-only redraw used on single click.
    ''' </summary>
    Private Sub GraphicObjectThumbnailGrid_CellContentDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GraphicObjectThumbnailGrid.CellContentDoubleClick
        Try

            MyTopForm.Unset3DView()
            Select Case e.ColumnIndex
                Case 0 'Selected
                    If e.RowIndex <> -1 Then
                        If MyCanvasControl.MyGraphicObjects(e.RowIndex).Selected Then
                            MyCanvasControl.SelectItems(e.RowIndex, True)
                        Else
                            MyCanvasControl.UnSelectItems(e.RowIndex, True)
                        End If
                    End If
                    MyCanvasControl.RedrawObjectsOnTheCanvas(True)
                Case 1 'Hide
                    If e.RowIndex <> -1 Then
                        If MyCanvasControl.MyGraphicObjects(e.RowIndex).Hide Then
                            MyCanvasControl.HideItems(e.RowIndex, True)
                        Else
                            MyCanvasControl.UnHideItems(e.RowIndex, True)
                        End If
                    End If
                    MyCanvasControl.RedrawObjectsOnTheCanvas(True)
                Case 2 'FixAsConstructionLine
                    If e.RowIndex <> -1 Then
                        If MyCanvasControl.MyGraphicObjects(e.RowIndex).ConstructionLine Then
                            MyCanvasControl.FixItems(e.RowIndex, True)
                        Else
                            MyCanvasControl.UnFixItems(e.RowIndex, True)
                        End If
                    End If
                    MyCanvasControl.RedrawObjectsOnTheCanvas(True)
                ' Column 5 only records the row; no mode action runs on a double click.
                Case 5
                    MyCanvasControl.LastItemClicked = e.RowIndex
                Case 3 'Id
                Case 4 'Object Icon
                Case 6 'Comments
                Case Else ' hoop borders
                    ' Unlike the other columns, this branch has no row -1 check. Double-clicking a
                    ' hoop header indexes MyGraphicObjects(-1), which raises, and the empty Catch
                    ' ends the handler.
                    If MyCanvasControl.MyGraphicObjects(e.RowIndex).MultiHoop(e.ColumnIndex - 7).IsStitched Then
                        MyCanvasControl.HoopOnItems(e.RowIndex, e.ColumnIndex - 7, True)
                    Else
                        MyCanvasControl.HoopOffItems(e.RowIndex, e.ColumnIndex - 7, True)
                    End If
                    MyCanvasControl.RedrawObjectsOnTheCanvas(True)
            End Select
            MyCanvasControl.UpdatePropertyGrid()

        Catch ex As Exception
        End Try
    End Sub

    Private Sub MyDocument_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' The splitter positions are stored on every close attempt, even one later cancelled.
        AppSettings.Defaults.Splitter1Distace = SplitContainer1.SplitterDistance
        AppSettings.Defaults.Splitter2Distace = SplitContainer2.SplitterDistance
        ' The flag is reset here and read after the prompt, so a Cancel answer is what sets it in
        ' this code.
        MyTopForm.CancelClosing = False
        ' The prompt appears only when DocumentStatus is not "Saved" and no letter is being
        ' edited. Answering No closes without saving.
        If DocumentStatus <> "Saved" And EditingLetter = False Then
            Select Case MessageBox.Show("Do you want To save the changes To this stich file? " & Me.Text, "", MessageBoxButtons.YesNoCancel)
                Case DialogResult.No
                Case DialogResult.Yes
                    ' A window title containing a backslash is treated as a file path and saved in
                    ' place. Any other title goes through SaveAsOptions with 0 as the first
                    ' argument.
                    If InStr(Me.Text, "\") > 0 Then
                        MyTopForm.Save(Me.Text, MyCanvasControl.MyGraphicObjects)
                    Else
                        MyTopForm.SaveAsOptions(0, Me.Text, MyCanvasControl.MyGraphicObjects)
                    End If
                Case DialogResult.Cancel
                    MyTopForm.CancelClosing = True
            End Select
        End If
        If MyTopForm.CancelClosing Then e.Cancel = True
    End Sub

    ''' <summary>
    ''' Any cell click arms CellEndEdit, not just clicks on the ID and comment columns.
    ''' </summary>
    Private Sub GraphicObjectThumbnailGrid_CellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GraphicObjectThumbnailGrid.CellClick
        CurrentRowObjectThumbnailGrid = e.RowIndex
        CurrentColumnObjectThumbnailGrid = e.ColumnIndex
        EditingGraphicObjectThumbnailGrid = True
    End Sub
    Private Sub GraphicObjectThumbnailGrid_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles GraphicObjectThumbnailGrid.CellEndEdit
        ' The flag is cleared before any work. The EndEdit call and CurrentCell change below
        ' therefore find it False and cannot repeat the update.
        If EditingGraphicObjectThumbnailGrid Then
            EditingGraphicObjectThumbnailGrid = False
            Select Case e.ColumnIndex
                Case 3 ' Id Column
                    ' This local hides the field of the same name set by the order button. It
                    ' starts at 0 on every edit.
                    Dim GraphicOrderObjectIndex As Single = 0
                    ' When the edited row is selected, every selected object is renumbered around
                    ' the typed value. Each gets a growing offset of 0.001, 0.002 and so on, which
                    ' keeps their relative order. For example, typing 4 with selected IDs 7, 8 and
                    ' 2 gives 3.901, 3.902 and 4.103.
                    If MyCanvasControl.MyGraphicObjects(e.RowIndex).Selected Then
                        For Each item In MyCanvasControl.MyGraphicObjects
                            If item.Selected Then
                                GraphicOrderObjectIndex = CSng(GraphicOrderObjectIndex + 0.001)
                                ' The new number is read from the edited row, e.RowIndex. Val
                                ' gives 0 for text that does not start with a number.
                                If Val(GraphicObjectThumbnailGrid.Item(3, e.RowIndex).Value) < Val(item.ID) Then
                                    item.ID = CSng(Val(GraphicObjectThumbnailGrid.Item(3, e.RowIndex).Value) - 0.1 + GraphicOrderObjectIndex)
                                Else
                                    item.ID = CSng(Val(GraphicObjectThumbnailGrid.Item(3, e.RowIndex).Value) + 0.1 + GraphicOrderObjectIndex)
                                End If
                            End If
                        Next
                    Else
                        ' An unselected row is moved alone. The local offset is still 0 here, so
                        ' typing 4 over an old ID of 7 gives 3.9, and over an old ID of 2 gives
                        ' 4.1.
                        If Val(GraphicObjectThumbnailGrid.Item(3, e.RowIndex).Value) < Val(MyCanvasControl.MyGraphicObjects(e.RowIndex).ID) Then
                            MyCanvasControl.MyGraphicObjects(e.RowIndex).ID = CSng(Val(GraphicObjectThumbnailGrid.Item(3, e.RowIndex).Value) - 0.1 + GraphicOrderObjectIndex)
                        Else
                            MyCanvasControl.MyGraphicObjects(e.RowIndex).ID = CSng(Val(GraphicObjectThumbnailGrid.Item(3, e.RowIndex).Value) + 0.1 + GraphicOrderObjectIndex)
                        End If
                    End If
                    GraphicObjectThumbnailGrid.EndEdit()
                    Try
                        ' Setting CurrentCell can raise InvalidOperationException while the grid
                        ' is inside an edit event. The empty Catch lets the sort and refresh still
                        ' run.
                        GraphicObjectThumbnailGrid.CurrentCell = Nothing
                    Catch ex As Exception
                    End Try
                    ' Sort runs after the IDs change, so the renumbered objects move to their new
                    ' positions before the grid, undo buffer and canvas are refreshed.
                    MyCanvasControl.MyGraphicObjects.Sort()
                    MyCanvasControl.UpdatePropertyGrid()
                    MyCanvasControl.UpdateUndoBuffer(True, False)
                    MyCanvasControl.UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
                Case 6 ' comments
                    ' EditedFormattedValue holds the text as typed in the cell, which is copied
                    ' into the object's Comments before EndEdit.
                    MyCanvasControl.MyGraphicObjects(e.RowIndex).Comments = CStr(GraphicObjectThumbnailGrid.Item(6, e.RowIndex).EditedFormattedValue)
                    GraphicObjectThumbnailGrid.EndEdit()
                    Try
                        GraphicObjectThumbnailGrid.CurrentCell = Nothing
                    Catch ex As Exception
                    End Try
                    ' The comment change only flags this one object for update. Unlike an ID edit,
                    ' no sort is needed because the order does not change.
                    MyCanvasControl.SetGraphicUpdateFlags(MyCanvasControl.MyGraphicObjects.Item(e.RowIndex))
                    MyCanvasControl.UpdatePropertyGrid()
                    MyCanvasControl.UpdateUndoBuffer(True, False)
                    MyCanvasControl.UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
            End Select
        End If
    End Sub

End Class
