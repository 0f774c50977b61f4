' A dialog for editing the path points of the first selected graphic object in the active
' document. UpdateDialog shows each point as a grid row (number, X, Y, point type, node snap
' type), dividing the stored coordinates by a unit factor and flipping Y. It also records which
' object it read in CurrentEditingGraphic. UpdateGraphics rebuilds that object's lists from the
' grid with the inverse conversion, so it depends on UpdateDialog (or CopyButton_Click) having set
' the index first. Row edits, paste, pan and closing the form all end in UpdateGraphics, while
' undo and redo reload the grid through UpdateDialog.
Imports EmbroideryWare

Public Class PointEditorForm
    ''' <summary>
    ''' Index into MyGraphicObjects of the object the grid belongs to. It is set by UpdateDialog and
    ''' CopyButton_Click. Until one of them finds a selected object it keeps its default of 0, so
    ''' UpdateGraphics would then write into object 0.
    ''' </summary>
    Public CurrentEditingGraphic As Integer
    Public MyShapeText As String

    Private Sub PointEditorForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        UpdateDialog()
    End Sub

    ''' <summary>
    ''' Fills the grid from the first selected object only. If nothing is selected, neither the grid
    ''' nor CurrentEditingGraphic is touched. PathPoints, PointTypes and NodeSnaps are read at the
    ''' same index j, so the three lists must be the same length.
    ''' </summary>
    Public Sub UpdateDialog()
        Dim MyDocument As MyDocument
        Dim PointX As Single
        Dim PointY As Single
        PointX = 0
        PointY = 0

        ' ActiveMdiChild is assigned straight to a MyDocument variable. When no child window is
        ' open it is Nothing and the method returns.
        MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If IsNothing(MyDocument) Then
            Exit Sub
        End If

        For i = 0 To MyDocument.MyCanvasControl.MyGraphicObjects.Count - 1
            If MyDocument.MyCanvasControl.MyGraphicObjects(i).Selected Then
                CurrentEditingGraphic = i
                GraphicPointsDataGrid.RowCount = MyDocument.MyCanvasControl.MyGraphicObjects(i).PathPoints.Count
                For j = 0 To MyDocument.MyCanvasControl.MyGraphicObjects(i).PathPoints.Count - 1
                    ' The divisor depends on the units and Y is negated, so the grid's Y grows
                    ' upward. For example, a stored point (25, -10) shows as 2.5, 1 in Metric, and
                    ' a stored X of 508 shows as 2 in Pixels. With any other unit value, PointX
                    ' and PointY keep the previous row's numbers, or 0 for the first row.
                    Select Case StartUp.AppSettings.Grid.Units
                        Case GridUnitEnum.Metric
                            PointX = MyDocument.MyCanvasControl.MyGraphicObjects(i).PathPoints(j).X / (10.0F)
                            PointY = -MyDocument.MyCanvasControl.MyGraphicObjects(i).PathPoints(j).Y / (10.0F)
                        Case GridUnitEnum.Inches
                            PointX = MyDocument.MyCanvasControl.MyGraphicObjects(i).PathPoints(j).X / (100.0F)
                            PointY = -MyDocument.MyCanvasControl.MyGraphicObjects(i).PathPoints(j).Y / (100.0F)
                        Case GridUnitEnum.Pixels
                            PointX = MyDocument.MyCanvasControl.MyGraphicObjects(i).PathPoints(j).X / (254.0F)
                            PointY = -MyDocument.MyCanvasControl.MyGraphicObjects(i).PathPoints(j).Y / (254.0F)
                    End Select
                    ' Column 0 is a 1-based row number. UpdateGraphics does not read it back as
                    ' data.
                    GraphicPointsDataGrid.Item(0, j).Value = j + 1
                    GraphicPointsDataGrid.Item(1, j).Value = PointX
                    GraphicPointsDataGrid.Item(2, j).Value = PointY
                    GraphicPointsDataGrid.Item(3, j).Value = MyDocument.MyCanvasControl.MyGraphicObjects(i).PointTypes(j)
                    GraphicPointsDataGrid.Item(4, j).Value = MyDocument.MyCanvasControl.MyGraphicObjects(i).NodeSnaps(j).Type
                Next j
                ' Returns after the first selected object, so any later selected objects are never
                ' shown.
                Exit Sub
            End If
        Next
    End Sub

    Private Sub UpdateButton_Click(sender As Object, e As EventArgs) Handles UpdateButton.Click
        UpdateGraphics()
    End Sub

    ''' <summary>
    ''' Parses a cell with the current culture first, so "2,5" reads as 2.5 where the comma is the
    ''' decimal separator. Failing that, Val reads the leading invariant-format number and stops at
    ''' the first character it cannot use. So "3abc" gives 3, and an empty or Nothing cell gives 0.
    ''' </summary>
    Private Function ReadGridNumber(Value As Object) As Double
        Dim Text As String = CStr(Value)
        Dim Result As Double
        If Double.TryParse(Text, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.CurrentCulture, Result) Then
            Return Result
        End If
        Return Val(Text)
    End Function

    ''' <summary>
    ''' Replaces the edited object's points, point types and node snaps with one entry per grid row.
    ''' The whole body is inside a Try whose Catch does nothing. An error after the Clear calls
    ''' leaves the object with only the rows added so far, and the update flags and undo buffer are
    ''' not called.
    ''' </summary>
    Public Sub UpdateGraphics()
        Dim MyDocument As MyDocument
        Dim PointX As Single
        Dim PointY As Single
        PointX = 0
        PointY = 0

        Try
            MyDocument = StartUp.MyTopForm.ActiveMdiChild
            If IsNothing(MyDocument) Then
                Exit Sub
            End If

            ' All three lists are cleared together and then refilled row by row, which keeps them
            ' index-aligned.
            MyDocument.MyCanvasControl.MyGraphicObjects(CurrentEditingGraphic).PathPoints.Clear()
            MyDocument.MyCanvasControl.MyGraphicObjects(CurrentEditingGraphic).PointTypes.Clear()
            MyDocument.MyCanvasControl.MyGraphicObjects(CurrentEditingGraphic).NodeSnaps.Clear()

            'update from datagrid
            For i = 0 To GraphicPointsDataGrid.RowCount - 1
                Select Case StartUp.AppSettings.Grid.Units
                    Case GridUnitEnum.Metric
                        ' This is the inverse of the conversion in UpdateDialog. Cells are read in
                        ' the current culture, falling back to Val, and blank or non-numeric
                        ' cells become 0. For example, Metric cells "2.5" and "1" give a stored
                        ' point (25, -10).
                        PointX = CSng(ReadGridNumber(GraphicPointsDataGrid.Item(1, i).EditedFormattedValue) * 10.0)
                        PointY = CSng(-ReadGridNumber(GraphicPointsDataGrid.Item(2, i).EditedFormattedValue) * 10.0)
                    Case GridUnitEnum.Inches
                        PointX = CSng(ReadGridNumber(GraphicPointsDataGrid.Item(1, i).EditedFormattedValue) * 100.0)
                        PointY = CSng(-ReadGridNumber(GraphicPointsDataGrid.Item(2, i).EditedFormattedValue) * 100.0)
                    Case GridUnitEnum.Pixels
                        PointX = CSng(ReadGridNumber(GraphicPointsDataGrid.Item(1, i).EditedFormattedValue) * 254.0)
                        PointY = CSng(-ReadGridNumber(GraphicPointsDataGrid.Item(2, i).EditedFormattedValue) * 254.0)
                End Select
                ' Renumbers column 0 as it goes, so the numbers stay consecutive after rows are
                ' inserted, deleted or pasted.
                GraphicPointsDataGrid.Item(0, i).Value = i + 1
                MyDocument.MyCanvasControl.MyGraphicObjects(CurrentEditingGraphic).PathPoints.Add(New PointF(PointX, PointY))
                MyDocument.MyCanvasControl.MyGraphicObjects(CurrentEditingGraphic).PointTypes.Add(CStr(GraphicPointsDataGrid.Item(3, i).EditedFormattedValue))
                ' The node snap is rebuilt from column 4's text, with Nothing as the second
                ' constructor argument.
                MyDocument.MyCanvasControl.MyGraphicObjects(CurrentEditingGraphic).NodeSnaps.Add(New NodeSnapsClass(CStr(GraphicPointsDataGrid.Item(4, i).EditedFormattedValue), Nothing))
            Next i

            ' Once the lists are rebuilt, the edited object is flagged and the canvas undo buffer
            ' is updated. UndoButton_Click and RedoButton_Click step through that buffer.
            MyDocument.MyCanvasControl.SetGraphicUpdateFlags(CurrentEditingGraphic)

            MyDocument.MyCanvasControl.UpdateUndoBuffer(True, False)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Puts Visual Basic array declarations on the clipboard. The points come straight from the
    ''' first selected object in stored units, with no unit conversion. The point types and node
    ''' snaps come from grid columns 3 and 4. It resizes the grid to that object's point count but
    ''' does not refill the cells.
    ''' </summary>
    Private Sub CopyButton_Click(sender As Object, e As EventArgs) Handles CopyShapeButton.Click
        Dim MyDocument As MyDocument
        Dim PointX As Single
        Dim PointY As Single
        PointX = 0
        PointY = 0
        Dim MyPointsText As String
        Dim MyPointsTypeText As String
        Dim MyNodeSnapsText As String

        MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If IsNothing(MyDocument) Then
            Exit Sub
        End If

        ' For two stored points (25, -10) and (0, 0), the first line becomes "Dim GeneralShape As
        ' PointF() = {New PointF(25,-10), New PointF(0,0)}".
        MyPointsText = "Dim GeneralShape As PointF() = {"
        MyPointsTypeText = "Dim GeneralShapeTypes As String() = {"
        MyNodeSnapsText = "Dim NodeSnapsString As String() = {"

        For i = 0 To MyDocument.MyCanvasControl.MyGraphicObjects.Count - 1
            If MyDocument.MyCanvasControl.MyGraphicObjects(i).Selected Then
                CurrentEditingGraphic = i
                GraphicPointsDataGrid.RowCount = MyDocument.MyCanvasControl.MyGraphicObjects(i).PathPoints.Count
                For j = 0 To MyDocument.MyCanvasControl.MyGraphicObjects(i).PathPoints.Count - 1
                    PointX = MyDocument.MyCanvasControl.MyGraphicObjects(i).PathPoints(j).X
                    ' Y is negated here and again when it is written out, so the text holds the
                    ' stored Y value.
                    PointY = -MyDocument.MyCanvasControl.MyGraphicObjects(i).PathPoints(j).Y
                    MyPointsText = MyPointsText & "New PointF(" & PointX & "," & -PointY & ")"
                    ' A separator is added after every item except the last, a pattern the other
                    ' array builders repeat.
                    If j <> MyDocument.MyCanvasControl.MyGraphicObjects(i).PathPoints.Count - 1 Then
                        MyPointsText = MyPointsText & ", "
                    End If
                Next j
                ' Only the first selected object is copied. If none is selected, the point array
                ' is written as an empty pair of braces.
                Exit For
            End If
        Next

        MyPointsText = MyPointsText & "}"

        For i = 0 To GraphicPointsDataGrid.RowCount - 1
            ' Each cell's text is wrapped in double quotes to form a string literal.
            MyPointsTypeText = MyPointsTypeText & """" & GraphicPointsDataGrid.Item(3, i).EditedFormattedValue & """"
            If i <> GraphicPointsDataGrid.RowCount - 1 Then
                MyPointsTypeText = MyPointsTypeText & ", "
            End If
        Next i
        MyPointsTypeText = MyPointsTypeText & "}"

        For i = 0 To GraphicPointsDataGrid.RowCount - 1
            MyNodeSnapsText = MyNodeSnapsText & """" & GraphicPointsDataGrid.Item(4, i).EditedFormattedValue & """"
            If i <> GraphicPointsDataGrid.RowCount - 1 Then
                MyNodeSnapsText = MyNodeSnapsText & ", "
            End If
        Next i
        MyNodeSnapsText = MyNodeSnapsText & "}"

        Clipboard.Clear()
        ' The clipboard receives three lines joined by CRLF: points, types, then snaps.
        Clipboard.SetText(MyPointsText & vbCrLf & MyPointsTypeText & vbCrLf & MyNodeSnapsText)
    End Sub

    ''' <summary>
    ''' Replaces every grid row with tab-separated, CRLF-terminated text, the format
    ''' CopyButton_Click_1 writes, and then commits the rows at once through UpdateGraphics. A row
    ''' may not have more tab fields than the grid has columns.
    ''' </summary>
    Public Sub PasteToDataGridView(MyDataGridView As DataGridView)
        ' Get text data from clipboard.
        Dim TextData As String = My.Computer.Clipboard.GetText()
        ' Split text data into rows.
        Dim Rows() As String = TextData.Split(New String() {vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
        ' Setting RowCount to 0 first discards every existing row, so no old cell values survive
        ' in the resized grid.
        MyDataGridView.RowCount = 0
        MyDataGridView.RowCount = Rows.Length
        For i As Integer = 0 To Rows.Length - 1
            ' Split current row into columns.
            Dim Columns() As String = Rows(i).Split(Chr(9))
            For j As Integer = 0 To Columns.Length - 1
                ' Set cell value to data from clipboard.
                MyDataGridView(j, i).Value = Columns(j)
            Next j
        Next i
        UpdateGraphics()
    End Sub

    ''' <summary>
    ''' Removes the row of the first selected cell and commits. With no selection, SelectedCells(0)
    ''' throws, the empty Catch absorbs it, and nothing changes.
    ''' </summary>
    Private Sub DeleteButton_Click(sender As Object, e As EventArgs) Handles DeleteButton.Click
        Try
            GraphicPointsDataGrid.Rows.Remove(GraphicPointsDataGrid.Rows(GraphicPointsDataGrid.SelectedCells(0).RowIndex))
            UpdateGraphics()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub InsertButton_Click(sender As Object, e As EventArgs) Handles InsertButton.Click
        Try
            ' Inserts one blank row above the selected row. ReadGridNumber turns its blank X and Y
            ' into 0, so the new point is stored at (0, 0).
            GraphicPointsDataGrid.Rows.Insert(GraphicPointsDataGrid.SelectedCells(0).RowIndex, 1)
            UpdateGraphics()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub AddButton_Click(sender As Object, e As EventArgs) Handles AddButton.Click
        Try
            ' Appends a blank row, which UpdateGraphics commits as a point at (0, 0) at the end of
            ' the path.
            GraphicPointsDataGrid.Rows.Add(1)
            UpdateGraphics()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ZoomInButton_Click(sender As Object, e As EventArgs) Handles ZoomInButton.Click
        ' Zooming is handed to the top form and does not commit the grid.
        StartUp.MyTopForm.ZoomIn()
    End Sub

    Private Sub ZoomOutButton_Click(sender As Object, e As EventArgs) Handles ZoomOutButton.Click
        StartUp.MyTopForm.ZoomOut()
    End Sub

    ''' <summary>
    ''' Each pan button shifts the canvas start by 100 on one axis and then commits the grid through
    ''' UpdateGraphics. Up subtracts from Y, down adds to Y, right adds to X and left subtracts from
    ''' X.
    ''' </summary>
    Private Sub PanUpButton_Click(sender As Object, e As EventArgs) Handles PanUpButton.Click
        Dim MyDocument As MyDocument
        MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If IsNothing(MyDocument) Then
            Exit Sub
        End If
        MyDocument.MyCanvasControl.CanvasStartX += 0
        MyDocument.MyCanvasControl.CanvasStartY += -100
        UpdateGraphics()
    End Sub

    Private Sub PanDownButton_Click(sender As Object, e As EventArgs) Handles PanDownButton.Click
        Dim MyDocument As MyDocument
        MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If IsNothing(MyDocument) Then
            Exit Sub
        End If
        MyDocument.MyCanvasControl.CanvasStartX += 0
        MyDocument.MyCanvasControl.CanvasStartY += 100
        UpdateGraphics()
    End Sub

    Private Sub PanRightButton_Click(sender As Object, e As EventArgs) Handles PanRightButton.Click
        Dim MyDocument As MyDocument
        MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If IsNothing(MyDocument) Then
            Exit Sub
        End If
        MyDocument.MyCanvasControl.CanvasStartX += 100
        MyDocument.MyCanvasControl.CanvasStartY += 0
        UpdateGraphics()
    End Sub

    Private Sub PanLeftButton_Click(sender As Object, e As EventArgs) Handles PanLeftButton.Click
        Dim MyDocument As MyDocument
        MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If IsNothing(MyDocument) Then
            Exit Sub
        End If
        MyDocument.MyCanvasControl.CanvasStartX += -100
        MyDocument.MyCanvasControl.CanvasStartY += 0
        UpdateGraphics()
    End Sub

    Private Sub UndoButton_Click(sender As Object, e As EventArgs) Handles UndoButton.Click
        Dim MyDocument As MyDocument
        MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If IsNothing(MyDocument) Then
            Exit Sub
        End If
        ' After the canvas undoes a step, the grid is reloaded from whichever object is now
        ' selected. CurrentEditingGraphic may change as a result.
        MyDocument.MyCanvasControl.UndoOperation()
        UpdateDialog()
    End Sub

    Private Sub RedoButton_Click(sender As Object, e As EventArgs) Handles RedoButton.Click
        Dim MyDocument As MyDocument
        MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If IsNothing(MyDocument) Then
            Exit Sub
        End If
        ' Mirrors UndoButton_Click, reloading the grid after a redo.
        MyDocument.MyCanvasControl.RedoOperation()
        UpdateDialog()
    End Sub

    ''' <summary>
    ''' Moving this form redraws the active document's canvas. Any exception from the redraw is
    ''' ignored.
    ''' </summary>
    Private Sub Me_Move(sender As Object, e As EventArgs) Handles Me.Move
        Dim MyDocument As MyDocument
        MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If IsNothing(MyDocument) Then
            Exit Sub
        End If
        Try
            MyDocument.MyCanvasControl.RedrawObjectsOnTheCanvas(True)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Resizing the form redraws the canvas in the same way as moving it.
    ''' </summary>
    Private Sub Me_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Dim MyDocument As MyDocument
        MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If IsNothing(MyDocument) Then
            Exit Sub
        End If
        Try
            MyDocument.MyCanvasControl.RedrawObjectsOnTheCanvas(True)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Copies every row as five tab-separated cells followed by CRLF, with values in grid units.
    ''' PasteToDataGridView reads this format back. For example, a Metric row for stored point (25,
    ''' -10) begins "1", tab, "2.5", tab, "1".
    ''' </summary>
    Private Sub CopyButton_Click_1(sender As Object, e As EventArgs) Handles CopyButton.Click
        Dim tempSelectedData As String = ""
        For i As Integer = 0 To GraphicPointsDataGrid.RowCount - 1
            tempSelectedData = tempSelectedData & GraphicPointsDataGrid(0, i).EditedFormattedValue & ControlChars.Tab
            tempSelectedData = tempSelectedData & GraphicPointsDataGrid(1, i).EditedFormattedValue & ControlChars.Tab
            tempSelectedData = tempSelectedData & GraphicPointsDataGrid(2, i).EditedFormattedValue & ControlChars.Tab
            tempSelectedData = tempSelectedData & GraphicPointsDataGrid(3, i).EditedFormattedValue & ControlChars.Tab
            tempSelectedData = tempSelectedData & GraphicPointsDataGrid(4, i).EditedFormattedValue & ControlChars.CrLf
        Next i
        My.Computer.Clipboard.SetText(tempSelectedData)
    End Sub

    Private Sub PasteButton_Click(sender As Object, e As EventArgs) Handles PasteButton.Click
        PasteToDataGridView(GraphicPointsDataGrid)
    End Sub

    ''' <summary>
    ''' Acts only on the first selected object whose TypeOfStichLine is "Satin". Its inside, middle
    ''' and outside rails are written as point arrays in raw stored coordinates with no Y flip. The
    ''' types and snaps come from grid columns 3 and 4. If no such object exists, each of the five
    ''' clipboard lines is just its opening text, with no closing brace.
    ''' </summary>
    Private Sub CopyColumnShapeButton_Click(sender As Object, e As EventArgs) Handles CopyColumnShapeButton.Click
        Dim MyDocument As MyDocument
        Dim PointX As Single
        Dim PointY As Single
        PointX = 0
        PointY = 0
        Dim MyInsidePointsText As String
        Dim MyOutsidePointsText As String
        Dim MyMiddlePointsText As String
        Dim MyPointsTypeText As String
        Dim MyNodeSnapsText As String

        MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If IsNothing(MyDocument) Then
            Exit Sub
        End If

        MyInsidePointsText = "GeneralShapeInside = {"
        MyOutsidePointsText = "GeneralShapeOutside = {"
        MyMiddlePointsText = "GeneralShapeMiddle = {"
        MyPointsTypeText = "GeneralShapeTypes = {"
        MyNodeSnapsText = "NodeSnapsString = {"

        For i = 0 To MyDocument.MyCanvasControl.MyGraphicObjects.Count - 1
            ' The condition uses And rather than AndAlso, so TypeOfStichLine is read for every
            ' object, selected or not.
            If MyDocument.MyCanvasControl.MyGraphicObjects(i).Selected And MyDocument.MyCanvasControl.MyGraphicObjects(i).TypeOfStichLine = "Satin" Then
                ' ChildGraphic(0) supplies the inside rail. ChildGraphic(1) supplies the outside
                ' rail in the later loop.
                For j = 0 To MyDocument.MyCanvasControl.MyGraphicObjects(i).ChildGraphic(0).PathPoints.Count - 1
                    PointX = MyDocument.MyCanvasControl.MyGraphicObjects(i).ChildGraphic(0).PathPoints(j).X
                    PointY = MyDocument.MyCanvasControl.MyGraphicObjects(i).ChildGraphic(0).PathPoints(j).Y
                    MyInsidePointsText = MyInsidePointsText & "New PointF(" & PointX & "," & PointY & ")"
                    If j <> MyDocument.MyCanvasControl.MyGraphicObjects(i).ChildGraphic(0).PathPoints.Count - 1 Then
                        MyInsidePointsText = MyInsidePointsText & ", "
                    End If
                Next j
                MyInsidePointsText = MyInsidePointsText & "}"

                For k = 0 To GraphicPointsDataGrid.RowCount - 1
                    MyPointsTypeText = MyPointsTypeText & Chr(34) & GraphicPointsDataGrid.Item(3, k).EditedFormattedValue & Chr(34)
                    If k <> GraphicPointsDataGrid.RowCount - 1 Then
                        MyPointsTypeText = MyPointsTypeText & ", "
                    End If
                Next k
                MyPointsTypeText = MyPointsTypeText & "}"

                For k = 0 To GraphicPointsDataGrid.RowCount - 1
                    MyNodeSnapsText = MyNodeSnapsText & Chr(34) & GraphicPointsDataGrid.Item(4, k).EditedFormattedValue & Chr(34)
                    If k <> GraphicPointsDataGrid.RowCount - 1 Then
                        MyNodeSnapsText = MyNodeSnapsText & ", "
                    End If
                Next k
                MyNodeSnapsText = MyNodeSnapsText & "}"

                For m = 0 To MyDocument.MyCanvasControl.MyGraphicObjects(i).ChildGraphic(1).PathPoints.Count - 1
                    PointX = MyDocument.MyCanvasControl.MyGraphicObjects(i).ChildGraphic(1).PathPoints(m).X
                    PointY = MyDocument.MyCanvasControl.MyGraphicObjects(i).ChildGraphic(1).PathPoints(m).Y
                    MyOutsidePointsText = MyOutsidePointsText & "New PointF(" & PointX & "," & PointY & ")"
                    If m <> MyDocument.MyCanvasControl.MyGraphicObjects(i).ChildGraphic(1).PathPoints.Count - 1 Then
                        MyOutsidePointsText = MyOutsidePointsText & ", "
                    End If
                Next m
                MyOutsidePointsText = MyOutsidePointsText & "}"

                ' Each middle point is the average of the inside and outside points at the same
                ' index. For example, inside (0, 0) and outside (10, 4) give (5, 2). The loop runs
                ' over the outside rail's count, so the inside rail needs at least as many points.
                For n = 0 To MyDocument.MyCanvasControl.MyGraphicObjects(i).ChildGraphic(1).PathPoints.Count - 1
                    PointX = (MyDocument.MyCanvasControl.MyGraphicObjects(i).ChildGraphic(0).PathPoints(n).X + MyDocument.MyCanvasControl.MyGraphicObjects(i).ChildGraphic(1).PathPoints(n).X) / 2
                    PointY = (MyDocument.MyCanvasControl.MyGraphicObjects(i).ChildGraphic(0).PathPoints(n).Y + MyDocument.MyCanvasControl.MyGraphicObjects(i).ChildGraphic(1).PathPoints(n).Y) / 2
                    MyMiddlePointsText = MyMiddlePointsText & "New PointF(" & PointX & "," & PointY & ")"
                    If n <> MyDocument.MyCanvasControl.MyGraphicObjects(i).ChildGraphic(1).PathPoints.Count - 1 Then
                        MyMiddlePointsText = MyMiddlePointsText & ", "
                    End If
                Next n
                MyMiddlePointsText = MyMiddlePointsText & "}"

                Exit For
            End If
        Next

        Clipboard.Clear()
        ' Lines are ordered inside, middle, outside, types, snaps. The point lines are plain
        ' assignments without a Dim.
        Clipboard.SetText(MyInsidePointsText & vbCrLf & MyMiddlePointsText & vbCrLf & MyOutsidePointsText & vbCrLf & MyPointsTypeText & vbCrLf & MyNodeSnapsText)
    End Sub

    Private Sub PointEditorForm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Closing the form commits the grid one last time, so edits are applied even if the Update
        ' button was never pressed.
        UpdateGraphics()
    End Sub

    Private Sub HelpVideoButton_Click(sender As Object, e As EventArgs) Handles HelpVideoButton.Click
        ' The flag is set before the help video is requested for this form's name.
        StartUp.MyTopForm.HelpVideoSelected = True
        StartUp.MyTopForm.RunHelpVideo("PointEditorForm")
    End Sub
End Class
