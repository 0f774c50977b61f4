' Edits the stitch points of the active document on a grid of cells, with one cell per unit of the
' first graphic object's ProgWidth by ProgHeight. Load paints a cell black for each point of every
' object. The user then toggles cells, clears them or stamps a background pattern. Update writes
' the black cells back as points. The Auto and Manual buttons only close the dialog with a result
' for the caller, and the form's position is kept on MyTopForm between openings.
Imports EmbroideryWare

Public Class EditPatternPointsDialog

    ''' <summary>
    ''' The caller gets Yes from this button and No from the Manual button.
    ''' </summary>
    Private Sub AutoButton_Click(sender As Object, e As EventArgs) Handles AutoButton.Click
        Me.DialogResult = DialogResult.Yes
        Me.Close()
    End Sub

    Private Sub ManualButton_Button_Click(sender As Object, e As EventArgs) Handles ManualButton.Click
        Me.DialogResult = DialogResult.No
        Me.Close()

    End Sub

    Private Sub EditPatternPointsDialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim y, x As Integer

        ' If no MDI child is active, the grid is left empty.
        Dim MyDoc As MyDocument = CType(MyTopForm.ActiveMdiChild, MyDocument)
        If IsNothing(MyDoc) Then Exit Sub
        y = 0
        x = 0

        Me.FillPointsDataGridView.Columns.Clear()
        Me.FillPointsDataGridView.Rows.Clear()

        ' The grid size comes only from the first object, so at least one object must exist.
        Me.FillPointsDataGridView.ColumnCount = MyDoc.MyCanvasControl.MyGraphicObjects.Item(0).ProgWidth
        Me.FillPointsDataGridView.RowCount = MyDoc.MyCanvasControl.MyGraphicObjects.Item(0).ProgHeight

        Me.Left = MyTopForm.EditPatternPointsDialogLeft
        Me.Top = MyTopForm.EditPatternPointsDialogTop

        Dim colorcount As Integer = 0

        Me.FillPointsDataGridView.RowHeadersWidth = 10

        ' colorcount runs 0 to 9 and then resets, so each ten-row band has its fifth row header
        ' blue and its tenth gray. For example, rows 4, 14 and 24 are blue and rows 9, 19 and 29
        ' are gray.
        For i As Integer = 0 To Me.FillPointsDataGridView.Rows.Count - 1
            Me.FillPointsDataGridView.Rows(i).Height = 10
            If colorcount = 4 Then
                Me.FillPointsDataGridView.Rows(i).HeaderCell.Style.BackColor = Color.Blue
            End If
            If colorcount = 9 Then
                Me.FillPointsDataGridView.Rows(i).HeaderCell.Style.BackColor = Color.Gray
                colorcount = -1
            End If
            colorcount += 1
        Next

        colorcount = 0

        Me.FillPointsDataGridView.ColumnHeadersHeight = 10

        ' Columns get the same blue and gray bands, and each header also shows its column index.
        For i As Integer = 0 To Me.FillPointsDataGridView.Columns.Count - 1
            Me.FillPointsDataGridView.Columns(i).Width = 10
            Me.FillPointsDataGridView.Columns(i).HeaderCell.Value = i
            If colorcount = 4 Then
                Me.FillPointsDataGridView.Columns(i).HeaderCell.Style.BackColor = Color.Blue
            End If

            If colorcount = 9 Then
                Me.FillPointsDataGridView.Columns(i).HeaderCell.Style.BackColor = Color.Gray
                colorcount = -1
            End If

            colorcount += 1
        Next

        'mark the stitch points in the grid
        For Each go As GraphicOject In MyDoc.MyCanvasControl.MyGraphicObjects
            ' Points are rounded to whole cells and clamped to the grid edges. In a grid of 100
            ' rows, a point at (-3, 500) marks cell (0, 99).
            For Each pt As PointF In go.StichObjectPoints
                y = CType(pt.Y, Integer)
                If y < 0 Then
                    y = 0
                End If
                If y > (Me.FillPointsDataGridView.RowCount - 1) Then
                    y = Me.FillPointsDataGridView.RowCount - 1
                End If
                x = CType(pt.X, Integer)
                If x < 0 Then
                    x = 0
                End If
                If x > (Me.FillPointsDataGridView.ColumnCount - 1) Then
                    x = Me.FillPointsDataGridView.ColumnCount - 1
                End If
                Me.FillPointsDataGridView(x, y).Style.BackColor = Color.Black
            Next

        Next

        ' Clearing the selection stops the selection highlight from hiding the black cells.
        Me.FillPointsDataGridView.ClearSelection()

    End Sub

    Private Sub FillPointsDataGridView_CellMouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles FillPointsDataGridView.CellMouseUp
        Dim cell As Object

        ' A drag across several cells erases them all to white instead of toggling them.
        If Me.FillPointsDataGridView.SelectedCells.Count > 1 Then
            For Each cell In (Me.FillPointsDataGridView.SelectedCells)
                cell.Style.BackColor = Color.White
            Next
            Me.FillPointsDataGridView.ClearSelection()
            Exit Sub
        End If

        ' A single cell flips between black and white. A click on a header gives an index of -1,
        ' and that error is swallowed here.
        Try

            If Me.FillPointsDataGridView.Item(e.ColumnIndex, e.RowIndex).Style.BackColor = Color.Black Then
                Me.FillPointsDataGridView.Item(e.ColumnIndex, e.RowIndex).Style.BackColor = Color.White

            Else
                Me.FillPointsDataGridView.Item(e.ColumnIndex, e.RowIndex).Style.BackColor = Color.Black

            End If

            Me.FillPointsDataGridView.ClearSelection()

        Catch ex As Exception
        End Try

    End Sub


    Private Sub UpdateButton_Click(sender As Object, e As EventArgs) Handles UpdateButton.Click
        Dim MyDoc As MyDocument = CType(MyTopForm.ActiveMdiChild, MyDocument)
        If IsNothing(MyDoc) Then Exit Sub

        ' Every object loses its points and is switched to Manual, but all the black cells go to
        ' the first object only. Points that Load read from other objects end up on the first one.
        For Each go As GraphicOject In MyDoc.MyCanvasControl.MyGraphicObjects
            go.StichObjectPoints.Clear()
            go.FillState = "Manual"
            go.StitchesNeedUpdate = True
        Next

        For row As Integer = 0 To Me.FillPointsDataGridView.Rows.Count - 1
            For col As Integer = 0 To Me.FillPointsDataGridView.Columns.Count - 1
                ' The cell colour is the only record of a point, stored as whole (column, row)
                ' coordinates.
                If Me.FillPointsDataGridView.Item(col, row).Style.BackColor = Color.Black Then
                    MyDoc.MyCanvasControl.MyGraphicObjects.Item(0).StichObjectPoints.Add(New PointF(col, row))
                End If
            Next
        Next

        MyDoc.MyCanvasControl.RedrawObjectsOnTheCanvas(True)

    End Sub

    Private Sub EditPatternPointsDialog_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed

        ' Load reads these values back to reopen the dialog in the same place.
        MyTopForm.EditPatternPointsDialogLeft = Me.Left
        MyTopForm.EditPatternPointsDialogTop = Me.Top

    End Sub

    Private Sub EditPatternPointsDialog_Move(sender As Object, e As EventArgs) Handles MyBase.Move

        Dim MyDoc As MyDocument = CType(MyTopForm.ActiveMdiChild, MyDocument)
        If IsNothing(MyDoc) Then
            Exit Sub
        End If

        MyDoc.MyCanvasControl.RedrawObjectsOnTheCanvas(True)

    End Sub

    Private Sub ClearAllButton_Click(sender As Object, e As EventArgs) Handles ClearAllButton.Click

        ' Only the grid changes; the objects stay untouched until Update is clicked.
        For row As Integer = 0 To Me.FillPointsDataGridView.Rows.Count - 1
            For col As Integer = 0 To Me.FillPointsDataGridView.Columns.Count - 1
                Me.FillPointsDataGridView.Item(col, row).Style.BackColor = Color.White
            Next
        Next

    End Sub

    Private Sub AddBackgroundButton_Click(sender As Object, e As EventArgs) Handles AddBackgroundButton.Click

        Dim MyDoc As MyDocument = CType(MyTopForm.ActiveMdiChild, MyDocument)
        If IsNothing(MyDoc) Then
            Exit Sub
        End If

        Dim rowcounter As Integer = 0
        Dim colcounter As Integer = 0

        ' colcounter cycles 0 to 3, so each column starts rowcounter at 0, -10, -20 or -30.
        ' rowcounter wraps to 0 after 40, giving a period of 41 rows. Column 0 blackens rows 0, 41
        ' and 82, column 1 rows 10, 51 and 92, column 4 repeats column 0, and so on.
        For col As Integer = 0 To Me.FillPointsDataGridView.Columns.Count - 1
            rowcounter = -colcounter * 10
            For row As Integer = 0 To Me.FillPointsDataGridView.Rows.Count - 1
                If rowcounter = 0 Then
                    ' Cells are only set to black, so black cells already on the grid are kept.
                    Me.FillPointsDataGridView.Item(col, row).Style.BackColor = Color.Black
                End If
                rowcounter += 1
                If rowcounter > 40 Then
                    rowcounter = 0
                End If
            Next
            colcounter += 1
            If colcounter > 3 Then
                colcounter = 0
            End If
        Next

        MyDoc.MyCanvasControl.RedrawObjectsOnTheCanvas(True)

    End Sub

End Class
