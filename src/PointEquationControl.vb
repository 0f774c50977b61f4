' Attaches ordered lists of X and Y equation strings to one node of a curve, or of one of its
' child curves, on the active document's canvas, and offers canvas modes for adding, removing or
' auto-generating those equations. ParentCurve, ChildCurve, IsChildCurve and HandleIndex select
' the node; each routine looks the graphic up again from the active MDI child, so these fields
' must be valid before any of them runs. LoadGridsFromNode copies the node's EqListX and EqListY
' into the two grids, and UpdateGraphics copies the grid cells back, flags every graphic for a
' path rebuild and records an undo step. LoadMe prepares the layout, UpdateMe reacts to the mode
' radio buttons, and CloseMe writes back and redraws.
Option Explicit On
Imports EmbroideryWare
Public Class PointEquationControl
    ''' <summary>
    ''' Last row touched in each grid; -1 until a row is chosen, and reset to -1 when a delete
    ''' cannot refocus a row.
    ''' </summary>
    Public CurrentXRow As Integer = -1
    Public CurrentYRow As Integer = -1
    ''' <summary>
    ''' 0 means the X grid is active and 1 means the Y grid; set by clicks and by the add, delete
    ''' and insert buttons.
    ''' </summary>
    Public XorYGridSelected As Integer = 0
    ''' <summary>
    ''' Index into MyGraphicObjects. ChildCurve indexes that graphic's ChildGraphic list and is used
    ''' only when IsChildCurve is True; HandleIndex indexes the chosen graphic's NodeSnaps.
    ''' </summary>
    Public ParentCurve As Integer
    Public ChildCurve As Integer
    Public HandleIndex As Integer
    Public IsChildCurve As Boolean
    Public CutPasteData As String
    ''' <summary>
    ''' Width and height, in pixels, that LoadMe keeps free beyond the splitters of the document's
    ''' two split containers.
    ''' </summary>
    Public XDimension As Integer = 360
    Public YDimension As Integer = 300

    ''' <summary>
    ''' Writes the grids back to the node before the redraw so the canvas shows the latest edits,
    ''' then returns the property area to the property grid. Any exception silently skips the
    ''' remaining steps.
    ''' </summary>
    Public Sub CloseMe()
        Dim MyDocument As MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If IsNothing(MyDocument) Then Return
        Try
            UpdateGraphics()
            MyDocument.MyCanvasControl.RedrawObjectsOnTheCanvas(True)

            SetPropertyControls("MyPropertyGrid")
            StartUp.MyTopForm.SelectingItems()

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Caps each splitter distance so that at least XDimension pixels of width and YDimension
    ''' pixels of height remain. Example: a width of 1200 with a distance of 1000 gives 1000 &gt;
    ''' 840, so the distance becomes 840. Errors while moving the splitters are ignored, and the
    ''' property controls are switched either way because that call sits outside the Try.
    ''' </summary>
    Public Sub LoadMe()
        Dim MyDocument As MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If IsNothing(MyDocument) Then Return
        UpdateInstructionStatusBar(My.Resources.EquationEditorEditing)
        Try
            If MyDocument.SplitContainer1.SplitterDistance > MyDocument.SplitContainer1.Width - XDimension Then MyDocument.SplitContainer1.SplitterDistance = MyDocument.SplitContainer1.Width - XDimension
            If MyDocument.SplitContainer2.SplitterDistance > MyDocument.SplitContainer2.Height - YDimension Then MyDocument.SplitContainer2.SplitterDistance = MyDocument.SplitContainer2.Height - YDimension

        Catch ex As Exception
        End Try
        SetPropertyControls("MyPointEquationControl")

    End Sub
    ''' <summary>
    ''' Applies the checked mode to the selected node. Add and Delete attach or remove the "EQ" node
    ''' type, mark the parent graphic for update (the parent even when a child curve is selected)
    ''' and record an undo step; Auto empties both grids and both node lists.
    ''' </summary>
    Public Sub UpdateMe()
        Dim MyDocument As MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If IsNothing(MyDocument) Then Return

        Dim MyGraphic As GraphicOject = MyDocument.MyCanvasControl.MyGraphicObjects.Item(ParentCurve)
        If IsChildCurve Then MyGraphic = MyDocument.MyCanvasControl.MyGraphicObjects.Item(ParentCurve).ChildGraphic(ChildCurve)
        If AddRadioButton.Checked Then
            MyDocument.MyCanvasControl.AddNodeType(MyGraphic.NodeSnaps(HandleIndex), "EQ")
            MyDocument.MyCanvasControl.SetGraphicUpdateFlags(ParentCurve)
            MyDocument.MyCanvasControl.UpdateUndoBuffer(False, False)

        End If
        If DeleteRadioButton.Checked Then
            MyDocument.MyCanvasControl.RemoveNodeType(MyGraphic.NodeSnaps(HandleIndex), "EQ")
            MyDocument.MyCanvasControl.SetGraphicUpdateFlags(ParentCurve)
            MyDocument.MyCanvasControl.UpdateUndoBuffer(False, False)
        End If
        ' Add, Select and Delete reload the grids from the node. Other modes leave the grid rows as
        ' they were.
        If AddRadioButton.Checked Or SelectRadioButton.Checked Or DeleteRadioButton.Checked Then
            LoadGridsFromNode()
        End If
        If AutoRadioButton.Checked Then
            PointEquationXDataGrid.RowCount = 0
            MyGraphic.NodeSnaps(HandleIndex).EqListX.Clear()
            PointEquationYDataGrid.RowCount = 0
            MyGraphic.NodeSnaps(HandleIndex).EqListY.Clear()
        End If
        ' For Add, Select and Delete this writes the freshly loaded rows back unchanged; for Auto
        ' it writes the empty grids, so the node lists stay empty.
        UpdateGraphics()
        UpdateAllObjectsNow(MyDocument.MyCanvasControl.MyGraphicObjects)
    End Sub
    ''' <summary>
    ''' Grid-to-node write-back. Each node list is cleared and refilled in grid row order, so it
    ''' mirrors its grid exactly; an empty grid leaves an empty list. Every graphic, not only the
    ''' edited one, is flagged for a path rebuild before the undo step is recorded.
    ''' </summary>
    Public Sub UpdateGraphics()
        Dim MyDocument As MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If IsNothing(MyDocument) Then Return

        Dim row As Integer
        Dim MyGraphic As GraphicOject = MyDocument.MyCanvasControl.MyGraphicObjects.Item(ParentCurve)
        If IsChildCurve Then MyGraphic = MyDocument.MyCanvasControl.MyGraphicObjects.Item(ParentCurve).ChildGraphic(ChildCurve)

        ' MyList refers to the node's own list, so the Clear and Add calls change the node
        ' directly.
        Dim MyList As List(Of String) = MyGraphic.NodeSnaps(HandleIndex).EqListX
        MyList.Clear()
        For row = 0 To PointEquationXDataGrid.RowCount - 1
            ' EditedFormattedValue includes text in a cell that is still being edited and not yet
            ' committed.
            MyList.Add(PointEquationXDataGrid.Item(0, row).EditedFormattedValue)
        Next
        MyList = MyGraphic.NodeSnaps(HandleIndex).EqListY
        MyList.Clear()
        For row = 0 To PointEquationYDataGrid.RowCount - 1
            MyList.Add(PointEquationYDataGrid.Item(0, row).EditedFormattedValue)
        Next
        For i = 0 To MyDocument.MyCanvasControl.MyGraphicObjects.Count - 1
            MyDocument.MyCanvasControl.MyGraphicObjects.Item(i).PathNeedsUpdate = True
        Next
        MyDocument.MyCanvasControl.UpdateUndoBuffer(False, False)
    End Sub
    ''' <summary>
    ''' The flag is set before RunHelpVideo is called.
    ''' </summary>
    Private Sub HelpVideoButton_Click(sender As Object, e As EventArgs)
        StartUp.MyTopForm.HelpVideoSelected = True
        StartUp.MyTopForm.RunHelpVideo("EquationEditorForm")

    End Sub

    Private Sub CloseButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click
        CloseMe()
    End Sub

    ''' <summary>
    ''' Records the X grid and the clicked row, then writes back. A click on a header row gives
    ''' RowIndex -1.
    ''' </summary>
    Private Sub PointEquationXDataGrid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles PointEquationXDataGrid.CellClick
        XorYGridSelected = 0
        CurrentXRow = e.RowIndex
        UpdateGraphics()
    End Sub

    Private Sub PointEquationYDataGrid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles PointEquationYDataGrid.CellClick
        XorYGridSelected = 1
        CurrentYRow = e.RowIndex
        UpdateGraphics()
    End Sub

    ''' <summary>
    ''' The new row's index equals the old row count; for example, 3 rows put the new row at index
    ''' 3. It gets focus and opens for editing, and it reaches the node only on a later write-back
    ''' such as a key-up or a cell click.
    ''' </summary>
    Private Sub AddEqButton_Click(sender As Object, e As EventArgs) Handles AddEqXButton.Click
        XorYGridSelected = 0
        CurrentXRow = PointEquationXDataGrid.RowCount
        PointEquationXDataGrid.Rows.Add(1)
        PointEquationXDataGrid.CurrentCell = PointEquationXDataGrid.Item(0, CurrentXRow)
        PointEquationXDataGrid.BeginEdit(True)
    End Sub

    ''' <summary>
    ''' Remembers the row above the selected one, removes the selected row, then moves the edit
    ''' focus up. Deleting row 0 gives index -1, which throws when the cell is fetched; an empty
    ''' selection throws earlier. Both cases end with CurrentXRow = -1.
    ''' </summary>
    Private Sub DeleteEqButton_Click(sender As Object, e As EventArgs) Handles DeleteEqXButton.Click
        Try
            XorYGridSelected = 0
            CurrentXRow = PointEquationXDataGrid.SelectedCells.Item(0).RowIndex - 1
            PointEquationXDataGrid.Rows.Remove(PointEquationXDataGrid.Rows.Item(PointEquationXDataGrid.SelectedCells.Item(0).RowIndex))

            PointEquationXDataGrid.CurrentCell = PointEquationXDataGrid.Item(0, CurrentXRow)
            PointEquationXDataGrid.BeginEdit(True)
        Catch ex As Exception
            CurrentXRow = -1
        End Try
    End Sub

    ''' <summary>
    ''' Inserts a blank row at the selected index and pushes the selected row down: with row 2
    ''' selected, the blank row becomes row 2 and the old row 2 becomes row 3. Nothing happens when
    ''' no cell is selected.
    ''' </summary>
    Private Sub InsertEqButton_Click(sender As Object, e As EventArgs) Handles InsertEqXButton.Click
        XorYGridSelected = 0
        If PointEquationXDataGrid.SelectedCells.Count = 0 Then Return
        CurrentXRow = PointEquationXDataGrid.SelectedCells.Item(0).RowIndex
        PointEquationXDataGrid.Rows.Insert(PointEquationXDataGrid.SelectedCells.Item(0).RowIndex, 1)

        PointEquationXDataGrid.CurrentCell = PointEquationXDataGrid.Item(0, CurrentXRow)
        PointEquationXDataGrid.BeginEdit(True)
    End Sub

    ''' <summary>
    ''' Writes back on every key release, so typed text reaches the node list as it is entered.
    ''' </summary>
    Private Sub PointEquationXDataGrid_KeyUp(sender As Object, e As KeyEventArgs) Handles PointEquationXDataGrid.KeyUp
        UpdateGraphics()
    End Sub
    Private Sub PointEquationYDataGrid_KeyUp(sender As Object, e As KeyEventArgs) Handles PointEquationYDataGrid.KeyUp
        UpdateGraphics()
    End Sub

    ''' <summary>
    ''' Switching to Add or Delete sets the canvas MultiStepIndex to 0, as AutoRadioButton_Click
    ''' does after its options are chosen.
    ''' </summary>
    Private Sub AddRadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles AddRadioButton.Click
        Dim MyDocument As MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If IsNothing(MyDocument) Then Return
        MyDocument.MyCanvasControl.MultiStepIndex = 0
    End Sub

    Private Sub DeleteRadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles DeleteRadioButton.Click
        Dim MyDocument As MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If IsNothing(MyDocument) Then Return
        MyDocument.MyCanvasControl.MultiStepIndex = 0
    End Sub

    ''' <summary>
    ''' A plain click only marks which grid is active; the CellClick handlers do the write-back.
    ''' </summary>
    Private Sub PointEquationXDataGrid_Click(sender As Object, e As EventArgs) Handles PointEquationXDataGrid.Click
        XorYGridSelected = 0
    End Sub

    Private Sub PointEquationYDataGrid_Click(sender As Object, e As EventArgs) Handles PointEquationYDataGrid.Click
        XorYGridSelected = 1
    End Sub

    ''' <summary>
    ''' Unlike the other write-back paths, this one rebuilds all objects immediately and calls
    ''' UpdateUndoBuffer with (True, True) rather than (False, False).
    ''' </summary>
    Private Sub UpdateButton_Click(sender As Object, e As EventArgs) Handles UpdateButton.Click
        Dim MyDocument As MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If IsNothing(MyDocument) OrElse IsNothing(MyDocument.MyCanvasControl) Then Return
        UpdateGraphics()
        UpdateAllObjectsNow(MyDocument.MyCanvasControl.MyGraphicObjects)
        MyDocument.MyCanvasControl.UpdateUndoBuffer(True, True)
    End Sub

    ''' <summary>
    ''' Y-grid counterpart of AddEqButton_Click, with the same indexing.
    ''' </summary>
    Private Sub AddEqYButton_Click(sender As Object, e As EventArgs) Handles AddEqYButton.Click
        XorYGridSelected = 1
        CurrentYRow = PointEquationYDataGrid.RowCount
        PointEquationYDataGrid.Rows.Add(1)
        PointEquationYDataGrid.CurrentCell = PointEquationYDataGrid.Item(0, CurrentYRow)
        PointEquationYDataGrid.BeginEdit(True)
    End Sub

    ''' <summary>
    ''' Y-grid counterpart of DeleteEqButton_Click: deleting row 0 or having no selection ends with
    ''' CurrentYRow = -1.
    ''' </summary>
    Private Sub DeleteEqYButton_Click(sender As Object, e As EventArgs) Handles DeleteEqYButton.Click
        Try
            XorYGridSelected = 1
            CurrentYRow = PointEquationYDataGrid.SelectedCells.Item(0).RowIndex - 1
            PointEquationYDataGrid.Rows.Remove(PointEquationYDataGrid.Rows.Item(PointEquationYDataGrid.SelectedCells.Item(0).RowIndex))

            PointEquationYDataGrid.CurrentCell = PointEquationYDataGrid.Item(0, CurrentYRow)
            PointEquationYDataGrid.BeginEdit(True)
        Catch ex As Exception
            CurrentYRow = -1
        End Try
    End Sub

    ''' <summary>
    ''' Y-grid counterpart of InsertEqButton_Click.
    ''' </summary>
    Private Sub InsertEqYButton_Click(sender As Object, e As EventArgs) Handles InsertEqYButton.Click
        XorYGridSelected = 1
        If PointEquationYDataGrid.SelectedCells.Count = 0 Then Return
        CurrentYRow = PointEquationYDataGrid.SelectedCells.Item(0).RowIndex
        PointEquationYDataGrid.Rows.Insert(PointEquationYDataGrid.SelectedCells.Item(0).RowIndex, 1)
        PointEquationYDataGrid.CurrentCell = PointEquationYDataGrid.Item(0, CurrentYRow)
        PointEquationYDataGrid.BeginEdit(True)
    End Sub

    ''' <summary>
    ''' In, Out, None and Both pass the offset pairs (5,0), (0,5), (0,0) and (5,5) to
    ''' SetInOutOffsets, then highlight only the clicked button and write back.
    ''' </summary>
    Private Sub InButton_Click(sender As Object, e As EventArgs) Handles InButton.Click
        Dim MyDocument As MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If IsNothing(MyDocument) Then Return
        MyDocument.MyCanvasControl.SetInOutOffsets(5, 0)
        SetButtons()
        InButton.BackColor = SystemColors.ControlDark
        UpdateGraphics()
    End Sub
    ''' <summary>
    ''' Resets all four offset buttons to the normal colour so that the caller can darken just one.
    ''' </summary>
    Public Sub SetButtons()
        InButton.BackColor = SystemColors.Control
        OutButton.BackColor = SystemColors.Control
        NoneButton.BackColor = SystemColors.Control
        BothButton.BackColor = SystemColors.Control
    End Sub
    Private Sub OutButton_Click(sender As Object, e As EventArgs) Handles OutButton.Click
        Dim MyDocument As MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If IsNothing(MyDocument) Then Return
        MyDocument.MyCanvasControl.SetInOutOffsets(0, 5)
        SetButtons()
        OutButton.BackColor = SystemColors.ControlDark
        UpdateGraphics()
    End Sub

    Private Sub NoneButton_Click(sender As Object, e As EventArgs) Handles NoneButton.Click
        Dim MyDocument As MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If IsNothing(MyDocument) Then Return
        MyDocument.MyCanvasControl.SetInOutOffsets(0, 0)
        SetButtons()
        NoneButton.BackColor = SystemColors.ControlDark
        UpdateGraphics()
    End Sub

    Private Sub BothButton_Click(sender As Object, e As EventArgs) Handles BothButton.Click
        Dim MyDocument As MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If IsNothing(MyDocument) Then Return
        MyDocument.MyCanvasControl.SetInOutOffsets(5, 5)
        SetButtons()
        BothButton.BackColor = SystemColors.ControlDark
        UpdateGraphics()
    End Sub

    ''' <summary>
    ''' Asks for an equation type and then an offset type, and stores the two dialog results in
    ''' AutoEqOption in that order. The list is cleared first, so a cancel on the first dialog
    ''' leaves it empty and a cancel on the second leaves only the type. Either cancel returns
    ''' before MultiStepIndex is reset.
    ''' </summary>
    Private Sub AutoRadioButton_Click(sender As Object, e As EventArgs) Handles AutoRadioButton.Click
        Dim MyDocument As MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If IsNothing(MyDocument) OrElse IsNothing(MyDocument.MyCanvasControl) Then Return
        UpdateInstructionStatusBar(My.Resources.EquationEditorSelectOptions)
        MyDocument.MyCanvasControl.AutoEqOption.Clear()

        Dim MyAutoEqOptions As New AutoEqOptions
        ' Cancel sits at button slot 2 in this dialog but at slot 6 in the offset dialog.
        MyAutoEqOptions.ButtonText(0) = "Select eq type"
        MyAutoEqOptions.ButtonText(1) = "Push Up"
        MyAutoEqOptions.ButtonText(3) = "Push Down"
        MyAutoEqOptions.ButtonText(4) = "Push Left"
        MyAutoEqOptions.ButtonText(5) = "Push Right"
        MyAutoEqOptions.ButtonText(6) = "Push Angle"
        MyAutoEqOptions.ButtonText(7) = "Def Line"
        MyAutoEqOptions.ButtonText(2) = "Cancel"
        MyAutoEqOptions.SetDialog()
        Dim result As DialogResult = MyAutoEqOptions.ShowDialog()
        If result = DialogResult.Cancel Then Return
        MyDocument.MyCanvasControl.AutoEqOption.Add(result)
        Dim MyAutoEqOptions2 As New AutoEqOptions
        MyAutoEqOptions2.ButtonText(0) = "Select offset type"
        MyAutoEqOptions2.ButtonText(1) = "Inside"
        MyAutoEqOptions2.ButtonText(3) = "Outside"
        MyAutoEqOptions2.ButtonText(4) = "Inside Overlap"
        MyAutoEqOptions2.ButtonText(5) = "Outside Overlap"
        MyAutoEqOptions2.ButtonText(6) = "Cancel"
        MyAutoEqOptions2.SetDialog()
        result = MyAutoEqOptions2.ShowDialog()
        If result = DialogResult.Cancel Then Return
        MyDocument.MyCanvasControl.AutoEqOption.Add(result)
        UpdateInstructionStatusBar(My.Resources.EquationEditorSelectBasePoint)
        MyDocument.MyCanvasControl.MultiStepIndex = 0
    End Sub

    ''' <summary>
    ''' After a yes/no confirmation, strips the "EQ" node type from every node of each graphic, and
    ''' of its child graphics, that is neither a construction line nor reported by CheckIfAnObject.
    ''' One undo step covers the whole clear.
    ''' </summary>
    Private Sub ClearButton_Click(sender As Object, e As EventArgs) Handles ClearButton.Click
        Dim MyDocument As MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If IsNothing(MyDocument) OrElse IsNothing(MyDocument.MyCanvasControl) Then Return
        If MsgBox("Equations will be removed, Continue.", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Return

        With MyDocument.MyCanvasControl
            Dim MyGraphicObjects As List(Of GraphicOject) = .MyGraphicObjects
            For i = 0 To MyGraphicObjects.Count - 1
                'bypass construction lines, do not clear out other doc comparison
                If Not MyGraphicObjects.Item(i).ConstructionLine And Not .CheckIfAnObject(i) Then
                    ' PathPoints.Count sets the loop bound, so each processed graphic's NodeSnaps
                    ' is indexed up to that count.
                    For j = 0 To MyGraphicObjects.Item(i).PathPoints.Count - 1
                        .RemoveNodeType(MyGraphicObjects.Item(i).NodeSnaps(j), "EQ")
                        ' This child loop runs once for every parent node, so each child's nodes
                        ' are processed as many times as the parent has points.
                        For Each G As GraphicOject In MyGraphicObjects.Item(i).ChildGraphic
                            For k = 0 To G.PathPoints.Count - 1
                                .RemoveNodeType(G.NodeSnaps(k), "EQ")
                            Next
                        Next
                    Next
                    .SetGraphicUpdateFlags(MyGraphicObjects.Item(i))
                End If
            Next
            .UpdateUndoBuffer(True, True)
        End With
    End Sub

    ''' <summary>
    ''' Reloads the grids after the undo so that they show the restored equation lists.
    ''' </summary>
    Private Sub UndoButton_Click(sender As Object, e As EventArgs) Handles UndoButton.Click
        Dim MyDocument As MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If IsNothing(MyDocument) Then Return
        MyDocument.MyCanvasControl.UndoOperation()
        LoadGridsFromNode()
    End Sub

    ''' <summary>
    ''' Node-to-grid direction, the reverse of UpdateGraphics. RowCount is set from each list's
    ''' count before column 0 is filled, so an empty list leaves the grid with no rows.
    ''' </summary>
    Private Sub LoadGridsFromNode()
        Dim MyDocument As MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If IsNothing(MyDocument) Then Return
        Dim i As Integer
        Dim MyGraphic As GraphicOject = MyDocument.MyCanvasControl.MyGraphicObjects.Item(ParentCurve)
        If IsChildCurve Then MyGraphic = MyDocument.MyCanvasControl.MyGraphicObjects.Item(ParentCurve).ChildGraphic(ChildCurve)
        Dim RowCount As Integer = MyGraphic.NodeSnaps(HandleIndex).EqListX.Count
        PointEquationXDataGrid.RowCount = RowCount
        For i = 0 To RowCount - 1
            PointEquationXDataGrid.Item(0, i).Value = MyGraphic.NodeSnaps(HandleIndex).EqListX.Item(i)
        Next
        RowCount = MyGraphic.NodeSnaps(HandleIndex).EqListY.Count
        PointEquationYDataGrid.RowCount = RowCount
        For i = 0 To RowCount - 1
            PointEquationYDataGrid.Item(0, i).Value = MyGraphic.NodeSnaps(HandleIndex).EqListY.Item(i)
        Next
    End Sub

    ''' <summary>
    ''' Reloads the grids after the redo, mirroring UndoButton_Click.
    ''' </summary>
    Private Sub RedoButton_Click(sender As Object, e As EventArgs) Handles RedoButton.Click
        Dim MyDocument As MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If IsNothing(MyDocument) Then Return
        MyDocument.MyCanvasControl.RedoOperation()
        LoadGridsFromNode()
    End Sub
End Class
