' Connects the document form's thumbnail grid, property grid and canvas control to canvas
' operations, and adds toolbar handlers that reorder, hide or walk through the graphic objects.
' Canvas key and mouse events are passed unchanged to MyCanvasControl's own handler methods. A
' mouse-up on the grid applies one new flag value to every row of a multi-cell selection.
' Reordering rewrites each selected object's ID and then calls Sort on MyGraphicObjects. After
' sorting, every object is flagged for the undo buffer before UpdateUndoBuffer runs, and the
' handlers then redraw the canvas and refresh the property grid.
Imports EmbroideryWare
Imports RalnoFen.Misc
Imports RalnoFen.GraphicFunctions

Partial Public Class MyDocument
    Inherits System.Windows.Forms.Form

#Region "Variables"
#End Region

#Region "Controls"
#End Region

#Region "Form Events"
    ''' <summary>
    ''' Acts only when more than one cell is selected. The first selected cell picks both the column
    ''' and the new value, which is the inverse of that one row's flag. Every matching row is set to
    ''' that same value rather than each row being toggled on its own.
    ''' </summary>
    Private Sub GraphicObjectThumbnailGrid_MouseUp(sender As Object, e As MouseEventArgs) Handles GraphicObjectThumbnailGrid.MouseUp

        If GraphicObjectThumbnailGrid.SelectedCells.Count > 1 Then
            Dim NewValue As Boolean
            Select Case GraphicObjectThumbnailGrid.SelectedCells(0).ColumnIndex
                ' Columns 3 to 6 do nothing on a multi-cell mouse-up.
                Case 3, 4, 5, 6
                Case 0
                    ' For example, if the first cell's object is currently selected, NewValue is
                    ' True and every chosen row is unselected.
                    NewValue = MyCanvasControl.MyGraphicObjects(GraphicObjectThumbnailGrid.SelectedCells(0).RowIndex).Selected
                    For i As Integer = 0 To GraphicObjectThumbnailGrid.SelectedCells.Count - 1
                        ' In a selection that spans several columns, cells outside the first
                        ' cell's column are left alone.
                        If GraphicObjectThumbnailGrid.SelectedCells(i).ColumnIndex = GraphicObjectThumbnailGrid.SelectedCells(0).ColumnIndex Then
                            If NewValue = True Then
                                MyCanvasControl.UnSelectItems(GraphicObjectThumbnailGrid.SelectedCells(i).RowIndex, True)
                            Else
                                MyCanvasControl.SelectItems(GraphicObjectThumbnailGrid.SelectedCells(i).RowIndex, True)
                            End If
                        End If
                    Next
                    ' The canvas is redrawn once after the whole loop, not once per row.
                    MyCanvasControl.RedrawObjectsOnTheCanvas(True)
                    ' Any exception from clearing the current cell is swallowed, so the handler
                    ' still returns normally.
                    Try
                        GraphicObjectThumbnailGrid.CurrentCell = Nothing
                    Catch ex As Exception
                    End Try
                Case 1
                    ' Follows the same pattern as column 0 using Hide. A hidden first row makes
                    ' every chosen row unhidden.
                    NewValue = MyCanvasControl.MyGraphicObjects(GraphicObjectThumbnailGrid.SelectedCells(0).RowIndex).Hide
                    For i As Integer = 0 To GraphicObjectThumbnailGrid.SelectedCells.Count - 1
                        If GraphicObjectThumbnailGrid.SelectedCells(i).ColumnIndex = GraphicObjectThumbnailGrid.SelectedCells(0).ColumnIndex Then
                            If NewValue = True Then
                                MyCanvasControl.UnHideItems(GraphicObjectThumbnailGrid.SelectedCells(i).RowIndex, True)
                            Else
                                MyCanvasControl.HideItems(GraphicObjectThumbnailGrid.SelectedCells(i).RowIndex, True)
                            End If
                        End If
                    Next
                    MyCanvasControl.RedrawObjectsOnTheCanvas(True)
                    Try
                        GraphicObjectThumbnailGrid.CurrentCell = Nothing
                    Catch ex As Exception
                    End Try
                Case 2
                    ' The construction-line flag is written directly on each object instead of
                    ' going through a canvas method.
                    NewValue = MyCanvasControl.MyGraphicObjects(GraphicObjectThumbnailGrid.SelectedCells(0).RowIndex).ConstructionLine
                    For i As Integer = 0 To GraphicObjectThumbnailGrid.SelectedCells.Count - 1
                        If GraphicObjectThumbnailGrid.SelectedCells(i).ColumnIndex = GraphicObjectThumbnailGrid.SelectedCells(0).ColumnIndex Then
                            If NewValue = True Then
                                MyCanvasControl.MyGraphicObjects(GraphicObjectThumbnailGrid.SelectedCells(i).RowIndex).ConstructionLine = False
                            Else
                                MyCanvasControl.MyGraphicObjects(GraphicObjectThumbnailGrid.SelectedCells(i).RowIndex).ConstructionLine = True
                            End If
                        End If
                    Next
                    MyCanvasControl.RedrawObjectsOnTheCanvas(True)
                    Try
                        GraphicObjectThumbnailGrid.CurrentCell = Nothing
                    Catch ex As Exception
                    End Try
                ' Columns 7 and up are per-hoop stitched flags. This branch skips cells in lower
                ' columns but otherwise does not filter by column, so each selected cell flips the
                ' hoop of its own column.
                Case Else
                    ' The hoop index is the column minus 7. For example, column 7 reads
                    ' MultiHoop(0) and column 9 reads MultiHoop(2).
                    NewValue = MyCanvasControl.MyGraphicObjects(GraphicObjectThumbnailGrid.SelectedCells(0).RowIndex).MultiHoop(GraphicObjectThumbnailGrid.SelectedCells(0).ColumnIndex - 7).IsStitched

                    For i As Integer = 0 To GraphicObjectThumbnailGrid.SelectedCells.Count - 1
                        If GraphicObjectThumbnailGrid.SelectedCells(i).ColumnIndex < 7 Then Continue For
                        ' Every hoop column receives the same value, the inverse of the first
                        ' cell's hoop flag, even when the cells sit in different hoop columns.
                        If NewValue = True Then
                            MyCanvasControl.MyGraphicObjects(GraphicObjectThumbnailGrid.SelectedCells(i).RowIndex).MultiHoop(GraphicObjectThumbnailGrid.SelectedCells(i).ColumnIndex - 7).IsStitched = False
                        Else
                            MyCanvasControl.MyGraphicObjects(GraphicObjectThumbnailGrid.SelectedCells(i).RowIndex).MultiHoop(GraphicObjectThumbnailGrid.SelectedCells(i).ColumnIndex - 7).IsStitched = True
                        End If
                    Next
                    MyCanvasControl.RedrawObjectsOnTheCanvas(True)
                    Try
                        GraphicObjectThumbnailGrid.CurrentCell = Nothing
                    Catch ex As Exception
                    End Try
            End Select
        End If

    End Sub

    ''' <summary>
    ''' The grid only takes focus on hover when every open form is named MyDocument or TopForm. The
    ''' first open form with any other name ends the handler without moving focus.
    ''' </summary>
    Private Sub GraphicObjectThumbnailGrid_MouseEnter(sender As Object, e As EventArgs) Handles GraphicObjectThumbnailGrid.MouseEnter
        For Each Ctrl As Form In My.Application.OpenForms
            If Ctrl.Name <> "MyDocument" And Ctrl.Name <> "TopForm" Then Exit Sub
        Next
        GraphicObjectThumbnailGrid.Focus()
    End Sub

    ''' <summary>
    ''' Uses the same open-form check as the thumbnail grid before the property grid takes focus.
    ''' </summary>
    Private Sub PropertyGrid1_MouseEnter(sender As Object, e As EventArgs) Handles MyPropertyGrid.MouseEnter
        For Each Ctrl As Form In My.Application.OpenForms
            If Ctrl.Name <> "MyDocument" And Ctrl.Name <> "TopForm" Then Exit Sub
        Next
        MyPropertyGrid.Focus()
    End Sub

    ''' <summary>
    ''' Registers this document as the canvas's current document and sets IsInCanvasControl. The
    ''' Leave handler below clears that flag again.
    ''' </summary>
    Private Sub CanvasControl_Enter(sender As Object, e As EventArgs) Handles MyCanvasControl.Enter
        MyCanvasControl.MyLocalCurrentDocument = Me
        UpdateSavedIcons()
        MyCanvasControl.IsInCanvasControl = True
        Me.Focus()
    End Sub

    Private Sub CanvasControl_Leave(sender As Object, e As EventArgs) Handles MyCanvasControl.Leave
        MyCanvasControl.IsInCanvasControl = False
    End Sub

    ''' <summary>
    ''' The handlers from here to MouseClick pass the event straight to the matching canvas method.
    ''' </summary>
    Private Sub MyCanvasControl_KeyDown(sender As Object, e As KeyEventArgs) Handles MyCanvasControl.KeyDown
        MyCanvasControl.CanvasControl_KeyDown(sender, e)
    End Sub

    Private Sub MyCanvasControl_KeyUp(sender As Object, e As KeyEventArgs) Handles MyCanvasControl.KeyUp
        MyCanvasControl.CanvasControl_KeyUp(sender, e)
    End Sub

    ''' <summary>
    ''' The name refers to the document, but the handler fires on the canvas control's Resize and
    ''' redraws it with False.
    ''' </summary>
    Private Sub MyDocument_Resize(sender As Object, e As EventArgs) Handles MyCanvasControl.Resize
        MyCanvasControl.RedrawObjectsOnTheCanvas(False)
    End Sub

    ''' <summary>
    ''' Only the wheel delta is passed on, and the top form handles it.
    ''' </summary>
    Private Sub MyDocument_MouseWheel(sender As Object, e As MouseEventArgs) Handles MyCanvasControl.MouseWheel
        StartUp.MyTopForm.UpdateMouseWheel(e.Delta)
    End Sub

    Private Sub MyCanvasControl_MouseMove(sender As Object, e As MouseEventArgs) Handles MyCanvasControl.MouseMove
        MyCanvasControl.CanvasControl_MouseMove(sender, e)
    End Sub

    Private Sub MyCanvasControl_MouseUp(sender As Object, e As MouseEventArgs) Handles MyCanvasControl.MouseUp
        MyCanvasControl.CanvasControl_MouseUp(sender, e)
    End Sub

    Private Sub MyCanvasControl_MouseDown(sender As Object, e As MouseEventArgs) Handles MyCanvasControl.MouseDown
        MyCanvasControl.CanvasControl_MouseDown(sender, e)
    End Sub

    Private Sub MyCanvasControl_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles MyCanvasControl.MouseDoubleClick
        MyCanvasControl.CanvasControl_MouseDoubleClick(sender, e)
    End Sub

    Private Sub MyCanvasControl_MouseClick(sender As Object, e As MouseEventArgs) Handles MyCanvasControl.MouseClick
        MyCanvasControl.CanvasControl_MouseClick(sender, e)
    End Sub

    ''' <summary>
    ''' Selected objects get IDs from Count plus 2.1 plus an increment that grows by 0.001 for each
    ''' selected object. For example, with 5 objects selected at indices 1 and 3, the expression
    ''' gives 7.101 and 7.102, which keeps their existing relative order.
    ''' </summary>
    Private Sub MoveDownToBottomOfStitchOrderButton_Click(sender As Object, e As EventArgs) Handles MoveDownToBottomOfStitchOrderButton.Click
        ' When RunHelpVideo returns True, the handler stops before any object is changed.
        If StartUp.MyTopForm.RunHelpVideo("MoveDownToBottomOfStitchOrderButton") = True Then Exit Sub
        Dim IDPlus As Single = 0
        StartUp.MyTopForm.Unset3DView()
        Dim MaxID As Integer = MyCanvasControl.MyGraphicObjects.Count
        For i As Integer = 0 To MyCanvasControl.MyGraphicObjects.Count - 1
            If MyCanvasControl.MyGraphicObjects(i).Selected = True Then
                IDPlus = IDPlus + 0.001
                MyCanvasControl.MyGraphicObjects(i).ID = (MaxID + 2.1 + IDPlus)
            End If
        Next
        ' IDPlus stays 0 only when nothing was selected. In that case no sort, undo entry or redraw
        ' happens.
        If IDPlus > 0 Then
            MyCanvasControl.MyGraphicObjects.Sort()
            ' Every object is flagged for undo, not only the moved ones, because sorting can shift
            ' the position of all of them.
            For i As Integer = 0 To MyCanvasControl.MyGraphicObjects.Count - 1
                MyCanvasControl.MyGraphicObjects(i).AddToUndoBuffer = True
            Next
            MyCanvasControl.UpdateUndoBuffer(True, False)
            MyCanvasControl.UpdatePropertyGrid()
            MyCanvasControl.ScrollToGraphicCell()
            MyCanvasControl.UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
        End If
    End Sub

    ''' <summary>
    ''' MinID is 0, so selected objects get IDs of -0.1 plus a growing increment. For example, two
    ''' selected objects get -0.099 and -0.098.
    ''' </summary>
    Private Sub MoveUpToTopOfStitchOrderButton_Click(sender As Object, e As EventArgs) Handles MoveUpToTopOfStitchOrderButton.Click
        If StartUp.MyTopForm.RunHelpVideo("MoveUpToTopOfStitchOrderButton") = True Then Exit Sub
        StartUp.MyTopForm.Unset3DView()
        Dim IDPlus As Single = 0
        Dim MinID As Integer = 0
        For i As Integer = 0 To MyCanvasControl.MyGraphicObjects.Count - 1
            If MyCanvasControl.MyGraphicObjects(i).Selected = True Then
                IDPlus = IDPlus + 0.001
                MyCanvasControl.MyGraphicObjects(i).ID = (MinID - 0.1 + IDPlus)
            End If
        Next
        ' As in the move-down handler, nothing is sorted or recorded when no object was selected.
        If IDPlus > 0 Then
            MyCanvasControl.MyGraphicObjects.Sort()
            For i As Integer = 0 To MyCanvasControl.MyGraphicObjects.Count - 1
                MyCanvasControl.MyGraphicObjects(i).AddToUndoBuffer = True
            Next
            MyCanvasControl.UpdateUndoBuffer(True, False)
            MyCanvasControl.UpdatePropertyGrid()
            MyCanvasControl.ScrollToGraphicCell()
            MyCanvasControl.UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
        End If
    End Sub

    ''' <summary>
    ''' The first click hides every selected object and then reveals the first one. Each later click
    ''' reveals the next one. For example, with objects 2, 5 and 7 selected, the first click hides
    ''' all three and shows 2, the second shows 5 and the third shows 7.
    ''' </summary>
    Private Sub WalkThroughSelectedItemsMenu_Click(sender As Object, e As EventArgs) Handles WalkThroughSelectedItemsMenu.Click
        If StartUp.MyTopForm.RunHelpVideo("WalkThroughSelectedItemsMenu") = True Then Exit Sub
        ' Runs before the active-state check, so clicks with nothing selected only show the
        ' message.
        If Not IsAnyGraphicSelected(MyCanvasControl.MyGraphicObjects) Then
            MsgBox("No graphics selected, select graphics you want to walk through.", MsgBoxStyle.OkOnly)
            Exit Sub
        End If
        If Not WalkThroughSelectedItemsMenuActive Then
            StartUp.MyTopForm.DeselectToolBoxes()
            WalkThroughSelectedItemsMenuActive = True
            WalkThroughSelectedItemsMenu.Checked = True
            ' Hides every selected object while keeping it selected, so later clicks can still
            ' find it by its Selected flag.
            For IndexI As Integer = 0 To MyCanvasControl.MyGraphicObjects.Count - 1
                If MyCanvasControl.MyGraphicObjects(IndexI).Selected Then
                    MyCanvasControl.MyGraphicObjects(IndexI).Hide = True
                    MyCanvasControl.HasSelectedStateChanged = True
                End If
            Next
            ' Clears Selected and Hide on the first selected object only. Exit For limits each
            ' click to revealing one object.
            For IndexI As Integer = 0 To MyCanvasControl.MyGraphicObjects.Count - 1
                If MyCanvasControl.MyGraphicObjects(IndexI).Selected Then
                    MyCanvasControl.MyGraphicObjects(IndexI).Selected = False
                    MyCanvasControl.MyGraphicObjects(IndexI).Hide = False
                    Exit For
                End If
            Next
            MyCanvasControl.HasSelectedStateChanged = True
            MyCanvasControl.UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
            MyCanvasControl.UpdatePropertyGrid()
            ' Once the last selected object has been revealed, the top form is switched to item
            ' selection.
            If IsAnyGraphicSelected(MyCanvasControl.MyGraphicObjects) = False Then
                StartUp.MyTopForm.SelectingItems()
            End If
        Else
            ' On a later click, the next still-selected object in list order is revealed and
            ' deselected.
            For IndexI As Integer = 0 To MyCanvasControl.MyGraphicObjects.Count - 1
                If MyCanvasControl.MyGraphicObjects(IndexI).Selected Then
                    MyCanvasControl.MyGraphicObjects(IndexI).Selected = False
                    MyCanvasControl.MyGraphicObjects(IndexI).Hide = False
                    Exit For
                End If
            Next
            MyCanvasControl.HasSelectedStateChanged = True
            MyCanvasControl.UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
            MyCanvasControl.UpdatePropertyGrid()
            If IsAnyGraphicSelected(MyCanvasControl.MyGraphicObjects) = False Then
                StartUp.MyTopForm.SelectingItems()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fits the grid to the splitter's upper panel minus the toolstrip height. Any exception from
    ''' setting the height is swallowed.
    ''' </summary>
    Private Sub SplitContainer2_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SplitContainer2.SplitterMoved
        Try
            GraphicObjectThumbnailGrid.Height = (SplitContainer2.Panel1.Height - MyPropertyGridToolStrip.Height)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Copies every object's current ID into GraphicObjectOrderingList and selects all objects
    ''' before switching the canvas into ID-ordering mode.
    ''' </summary>
    Private Sub OrderWithId_Click(sender As Object, e As EventArgs) Handles OrderWithId.Click
        StartUp.MyTopForm.DeselectToolBoxes()
        ' VB's ReDim bound is inclusive, so the array gets Count + 1 slots and the last slot is
        ' never filled by the loop.
        ReDim GraphicObjectOrderingList(MyCanvasControl.MyGraphicObjects.Count)
        For IndexI As Integer = 0 To MyCanvasControl.MyGraphicObjects.Count - 1
            GraphicObjectOrderingList(IndexI) = MyCanvasControl.MyGraphicObjects(IndexI).ID
            MyCanvasControl.MyGraphicObjects(IndexI).Selected = True
        Next
        StartUp.MyTopForm.IsOverHighlightedActive = True
        OrderGraphicObjectsButton.Checked = True
        MyCanvasControl.CurrentMode = "OrderGraphicObjectsID"
        UpdateInstructionStatusBar(My.Resources.SortObjects1)
        MyCanvasControl.UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
        MyCanvasControl.HasSelectedStateChanged = True
        MyCanvasControl.UpdatePropertyGrid()
    End Sub

    ''' <summary>
    ''' The typed value is read as a 1-based count of list positions, not as an ID property. For
    ''' example, entering 5 gives 4 and leaves indices 0 to 4 visible. Entering 0 gives -1, so the
    ''' second loop never runs and every object stays hidden.
    ''' </summary>
    Private Sub UnhideToIDButton_Click(sender As Object, e As EventArgs) Handles UnhideToIDButton.Click
        Try
            ' Empty or non-numeric input makes CDbl throw before any object is changed, and the
            ' catch ends the handler silently. CInt rounds fractional results, so 5.5 becomes 4.5
            ' and then 4.
            Dim ID As Integer = CInt(CDbl(InputBox("Enter ID to unhide to.")) - 1)
            For IndexI As Integer = 0 To MyCanvasControl.MyGraphicObjects.Count - 1
                MyCanvasControl.MyGraphicObjects(IndexI).Selected = False
                MyCanvasControl.MyGraphicObjects(IndexI).Hide = True
            Next
            ' Math.Min caps the loop at the last index, so a value larger than the list simply
            ' unhides every object.
            For IndexI As Integer = 0 To Math.Min(ID, MyCanvasControl.MyGraphicObjects.Count - 1)
                MyCanvasControl.MyGraphicObjects(IndexI).Hide = False
            Next
            MyCanvasControl.HasSelectedStateChanged = True
            MyCanvasControl.UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Acts as a toggle. When the button is already checked, clicking the top form's SelectButton
    ''' leaves picking mode instead.
    ''' </summary>
    Private Sub OrderGraphicByPickingButton_Click(sender As Object, e As EventArgs) Handles OrderGraphicByPickingButton.Click
        If OrderGraphicByPickingButton.Checked = True Then
            StartUp.MyTopForm.SelectButton.PerformClick()
            Exit Sub
        End If
        StartUp.MyTopForm.DeselectToolBoxes()
        StartUp.MyTopForm.IsOverHighlightedActive = True
        OrderGraphicByPickingButton.Checked = True
        ' MultiStepIndex is reset to 0 every time picking mode is entered.
        MyCanvasControl.MultiStepIndex = 0
        MyCanvasControl.CurrentMode = "OrderGraphicByPicking"
        UpdateInstructionStatusBar(My.Resources.OrderByClicking1)
        MyCanvasControl.UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
        MyCanvasControl.HasSelectedStateChanged = True
        MyCanvasControl.UpdatePropertyGrid()
    End Sub
#End Region

End Class
