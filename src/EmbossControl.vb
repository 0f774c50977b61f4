Imports EmbroideryWare

''' <summary>
''' Property panel for the emboss lines of a Fill or Satin object: one grid row per emboss child,
''' in ChildGraphic order, with its stitch-edges flag, width and stitch length. It follows the same
''' LoadMe / CloseMe protocol as EmbossedControlAbridged.
''' </summary>
Public Class EmbossControl
    ''' <summary>
    ''' This is the parent object whose emboss children are edited. LoadMe takes it from
    ''' CurrentEditingGraphic, and UpdateDialog, ReadGrid and CloseMe all assume it is set.
    ''' </summary>
    Public MyGraphic As GraphicOject
    ''' <summary>
    ''' Index of the last clicked data row; header clicks leave it unchanged.
    ''' </summary>
    Public CurrentRow As Integer
    ''' <summary>
    ''' Smallest panel width and height that LoadMe keeps free: with SplitContainer1 1000 pixels
    ''' wide, a splitter beyond 719 is pulled back to 719.
    ''' </summary>
    Public XDimension As Integer = 281
    Public YDimension As Integer = 260

    Public Sub LoadMe()
        Dim MyDocument As MyDocument = CType(StartUp.MyTopForm.ActiveMdiChild, MyDocument)

        If IsNothing(MyDocument) = False Then
            ' A splitter move that fails, for example when the container is smaller than the panel
            ' size, is ignored and loading carries on.
            Try
                ' Keeps at least XDimension by YDimension pixels for the panel.
                If MyDocument.SplitContainer1.SplitterDistance > MyDocument.SplitContainer1.Width - XDimension Then MyDocument.SplitContainer1.SplitterDistance = MyDocument.SplitContainer1.Width - XDimension
                If MyDocument.SplitContainer2.SplitterDistance > MyDocument.SplitContainer2.Height - YDimension Then MyDocument.SplitContainer2.SplitterDistance = MyDocument.SplitContainer2.Height - YDimension
            Catch ex As Exception

            End Try

            ' MyGraphic must be set before UpdateDialog, which walks its children.
            Misc.SetPropertyControls("MyEmbossControl")
            MyGraphic = MyDocument.MyCanvasControl.MyGraphicObjects(MyDocument.MyCanvasControl.CurrentEditingGraphic)
            ' Stays True while the panel is open; CloseMe sets it back to False.
            MyDocument.MyCanvasControl.EditingEmbosses = True
            StartUp.MyTopForm.UpdateZoom()

            UpdateDialog()
        End If
    End Sub

    Public Sub CloseMe()
        Dim MyDocument As MyDocument = CType(StartUp.MyTopForm.ActiveMdiChild, MyDocument)

        If IsNothing(MyDocument) = False Then
            ' An exception at any step silently skips the rest, including the undo entry and the
            ' return to the property grid.
            Try
                EmbossFormDataGridView.ClearSelection()
                Misc.UpdateInstructionStatusBar(My.Resources.SelectStep1)
                MyDocument.MyCanvasControl.EditingEmbosses = False
                ' The grid is read before the dirty flags are set, so the regenerated stitches use
                ' the edited values.
                ReadGrid()
                MyGraphic.PathNeedsUpdate = True
                MyGraphic.StitchesNeedUpdate = True
                StartUp.MyTopForm.Unset3DView(MyDocument.MyCanvasControl)

                MyDocument.MyCanvasControl.UpdateUndoBuffer(True, True)
                Misc.SetPropertyControls("MyPropertyGrid")
                StartUp.MyTopForm.SelectingItems()
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Makes two passes over ChildGraphic: the first counts emboss children to size the grid, and
    ''' the second fills row i from the i-th emboss child. With children hole, emboss, underlay,
    ''' emboss, the grid has 2 rows and row 1 edits the fourth child.
    ''' </summary>
    Public Sub UpdateDialog()
        Misc.UpdateInstructionStatusBar(My.Resources.EditingEmboss)
        Dim Count As Integer
        For Each MyGraphicObject As GraphicOject In MyGraphic.ChildGraphic
            If MyGraphicObject.IsEmboss Then Count = Count + 1
        Next
        ' Going to zero rows first drops the previous object's rows and values before resizing.
        EmbossFormDataGridView.RowCount = 0
        EmbossFormDataGridView.RowCount = Count
        Dim i As Integer = 0
        For Each MyGraphicObject As GraphicOject In MyGraphic.ChildGraphic
            If MyGraphicObject.IsEmboss Then
                EmbossFormDataGridView.Item(0, i).Value = MyGraphicObject.EmbossStitchEdges
                EmbossFormDataGridView.Item(1, i).Value = MyGraphicObject.EmbossWidth
                EmbossFormDataGridView.Item(2, i).Value = MyGraphicObject.EmbossStitchLength
                i = i + 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes the grid back to the emboss children, row i to the i-th emboss child.
    ''' </summary>
    Private Sub ReadGrid()
        ' Uses the same filter and order as UpdateDialog, so row i and the i-th emboss child stay
        ' paired.
        Dim i As Integer = 0
        For Each MyGraphicObject As GraphicOject In MyGraphic.ChildGraphic
            If MyGraphicObject.IsEmboss Then
                MyGraphicObject.EmbossStitchEdges = Not (Val(EmbossFormDataGridView.Item(0, i).EditedFormattedValue) = 0)
                ' Val takes the leading number of the text, so "12.5mm" becomes 12.5 and text with
                ' no leading number becomes 0.
                MyGraphicObject.EmbossWidth = CType(Val(EmbossFormDataGridView.Item(1, i).EditedFormattedValue), Single)
                MyGraphicObject.EmbossStitchLength = CType(Val(EmbossFormDataGridView.Item(2, i).EditedFormattedValue), Single)
                i = i + 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' Commits the grid, marks the object for rebuild, records an undo step and refreshes the
    ''' property grid. It then reloads the grid so it shows the stored values, for example 0 where
    ''' non-numeric text was typed.
    ''' </summary>
    Private Sub UpdateGraphics()
        Dim MyDocument As MyDocument = CType(StartUp.MyTopForm.ActiveMdiChild, MyDocument)

        If IsNothing(MyDocument) = False Then
            ReadGrid()
            MyDocument.MyCanvasControl.SetGraphicUpdateFlags(MyGraphic)
            MyDocument.MyCanvasControl.UpdateUndoBuffer(True, False)
            MyDocument.MyCanvasControl.UpdatePropertyGrid()
            UpdateDialog()

            ' The 3D view is always cleared first, then redrawn when the box is checked: 1 draws the
            ' selection, 2 everything.
            If ThreeDModeCheckBox.Checked Then
                StartUp.MyTopForm.Unset3DView(MyDocument.MyCanvasControl)
                StartUp.MyTopForm.ThreeDButton.Checked = True
                ' The 1 by 1 bitmap only fills the bitmap argument and is disposed after the draw
                ' call.
                Dim Dummy As Bitmap = New Bitmap(1, 1)
                If SelectedRadioButton.Checked Then
                    StartUp.MyTopForm.SetAndDraw3DView(Dummy, MyDocument.MyCanvasControl, False, Enums.IsAllOrSelected.Selected)
                End If
                ' With neither option checked, the 3D view stays cleared even though ThreeDButton
                ' has just been checked.
                If AllRadioButton.Checked Then
                    StartUp.MyTopForm.SetAndDraw3DView(Dummy, MyDocument.MyCanvasControl, False, Enums.IsAllOrSelected.All)
                End If
                Dummy.Dispose()
            Else
                StartUp.MyTopForm.Unset3DView(MyDocument.MyCanvasControl)
            End If
        End If
    End Sub

    Private Sub UpdateButton_Click(sender As Object, e As EventArgs) Handles UpdateButton.Click
        UpdateGraphics()
    End Sub

    ''' <summary>
    ''' Copies the typed stitch length into every row.
    ''' </summary>
    Private Sub StitchLengthTextBox_TextChanged(sender As Object, e As EventArgs) Handles StitchLengthTextBox.TextChanged
        ' Each keystroke writes the raw text into column 2 of every row; nothing reaches the
        ' objects until ReadGrid runs through Update, Enter or OK.
        For i = 0 To EmbossFormDataGridView.RowCount - 1
            EmbossFormDataGridView.Item(2, i).Value = StitchLengthTextBox.Text
        Next
    End Sub

    Private Sub StitchLengthTextBox_KeyDown(sender As Object, e As KeyEventArgs) Handles StitchLengthTextBox.KeyDown
        If Keys.Enter = e.KeyCode Then
            UpdateGraphics()
        End If
    End Sub

    Private Sub EmbossFormDataGridView_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles EmbossFormDataGridView.CellClick
        Dim MyDocument As MyDocument = CType(StartUp.MyTopForm.ActiveMdiChild, MyDocument)
        ' Header clicks give -1: CurrentRow keeps its value, but the canvas below still receives
        ' -1.
        If e.RowIndex >= 0 Then CurrentRow = e.RowIndex
        If IsNothing(MyDocument) = False Then
            ' The canvas highlights the emboss line of the clicked row.
            MyDocument.MyCanvasControl.CurrentEmbossedBeingEdited = e.RowIndex
            StartUp.MyTopForm.UpdateZoom()
        End If
    End Sub

    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click
        ' OK commits through CloseMe, which reads the grid, records the undo step and switches
        ' back to the property grid.
        CloseMe()
    End Sub

    Private Sub HelpVideoButton_Click(sender As Object, e As EventArgs) Handles HelpVideoButton.Click
        StartUp.MyTopForm.HelpVideoSelected = True
        StartUp.MyTopForm.RunHelpVideo("EmbossControl")
    End Sub
End Class
