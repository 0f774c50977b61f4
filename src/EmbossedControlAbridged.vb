' Edits the emboss settings (stitch edges, width, stitch length) of the emboss children of the
' graphic being edited on the active document's canvas, using a three-column grid. LoadMe makes
' room for the panel, stores that graphic in MyGraphic, turns on emboss editing and fills the
' grid. UpdateGraphics and CloseMe write the grid back into the emboss children. Each grid row
' maps to the next emboss child in the same enumeration order. LoadMe must run first, because
' every other method reads MyGraphic.
Imports EmbroideryWare

Public Class EmbossedControlAbridged
    Public LoadedDialog As Boolean = False
    Public Rebuilding As Boolean = False
    Public FileNameFromSelectDialog As String
    Public ControlContext As String = ""
    Public CurrentRow As Integer
    Public MyGraphic As GraphicOject
    ''' <summary>
    ''' Pixel width and height kept free for this panel. For example, with SplitContainer1 1000 wide
    ''' and its splitter at 800, LoadMe moves the splitter to 719.
    ''' </summary>
    Public XDimension As Integer = 281
    Public YDimension As Integer = 229

    Public Sub LoadMe()
        Dim MyDocument As MyDocument = CType(StartUp.MyTopForm.ActiveMdiChild, MyDocument)

        If IsNothing(MyDocument) = False Then
            Try
                ' Any exception from these splitter assignments, such as a negative distance when
                ' the container is smaller than the reserved size, is caught and ignored so
                ' loading continues.
                If MyDocument.SplitContainer1.SplitterDistance > MyDocument.SplitContainer1.Width - XDimension Then MyDocument.SplitContainer1.SplitterDistance = MyDocument.SplitContainer1.Width - XDimension
                If MyDocument.SplitContainer2.SplitterDistance > MyDocument.SplitContainer2.Height - YDimension Then MyDocument.SplitContainer2.SplitterDistance = MyDocument.SplitContainer2.Height - YDimension
            Catch ex As Exception

            End Try

            Misc.SetPropertyControls("MyEmbossedControlAbridged")
            ' The graphic is chosen once, by CurrentEditingGraphic, and kept for the life of the
            ' panel. Later edits go to it even if the canvas selection changes.
            MyGraphic = MyDocument.MyCanvasControl.MyGraphicObjects(MyDocument.MyCanvasControl.CurrentEditingGraphic)
            MyDocument.MyCanvasControl.EditingEmbosses = True
            UpdateCanvas()

            UpdateDialog()
        End If
    End Sub
    Public Sub CloseMe()
        Dim MyDocument As MyDocument = CType(StartUp.MyTopForm.ActiveMdiChild, MyDocument)

        If IsNothing(MyDocument) = False Then
            Try
                EmbossFormDataGridView.ClearSelection()
                Misc.UpdateInstructionStatusBar(My.Resources.SelectStep1)
                MyDocument.MyCanvasControl.EditingEmbosses = False
                Dim i As Integer
                i = 0
                ' Non-emboss children are skipped without advancing i. This keeps row i matched to
                ' the i-th emboss child, as filled by UpdateDialog.
                For Each MyGraphicObject As GraphicOject In MyGraphic.ChildGraphic
                    If MyGraphicObject.IsEmboss Then
                        MyGraphicObject.EmbossStitchEdges = Not (Val(EmbossFormDataGridView.Item(0, i).EditedFormattedValue) = 0)
                        ' Val returns 0 for blank or non-numeric text and reads only a leading
                        ' number. For example, "2.5mm" becomes 2.5 and "" becomes 0.
                        MyGraphicObject.EmbossWidth = CType(Val(EmbossFormDataGridView.Item(1, i).EditedFormattedValue), Single)
                        MyGraphicObject.EmbossStitchLength = CType(Val(EmbossFormDataGridView.Item(2, i).EditedFormattedValue), Single)
                        i = i + 1
                    End If
                Next
                ' The changed settings only take effect once the path and stitches are rebuilt, so
                ' both are flagged before the undo buffer records the result.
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
    ''' The grid, the Update button and the text box are switched on or off together.
    ''' </summary>
    Public Sub EnableDisableControls(ByVal Enable As Boolean)
        EmbossFormDataGridView.Enabled = Enable
        UpdateButton.Enabled = Enable
        WidthTextBox.Enabled = Enable
    End Sub

    Public Sub UpdateDialog()

        Misc.UpdateInstructionStatusBar(My.Resources.EditingEmboss)
        Dim Count As Integer
        For Each MyGraphicObject As GraphicOject In MyGraphic.ChildGraphic
            If MyGraphicObject.IsEmboss Then Count = Count + 1
        Next
        ' RowCount is first set to 0 to discard existing rows. It is then set to the emboss count
        ' found above, so each row can be filled in order.
        EmbossFormDataGridView.RowCount = 0
        EmbossFormDataGridView.RowCount = Count
        Dim i As Integer
        i = 0
        For Each MyGraphicObject As GraphicOject In MyGraphic.ChildGraphic
            If MyGraphicObject.IsEmboss Then
                EmbossFormDataGridView.Item(0, i).Value = MyGraphicObject.EmbossStitchEdges
                EmbossFormDataGridView.Item(1, i).Value = MyGraphicObject.EmbossWidth
                EmbossFormDataGridView.Item(2, i).Value = MyGraphicObject.EmbossStitchLength
                i = i + 1
            End If
        Next
    End Sub
    Public Sub UpdateCanvas()
        StartUp.MyTopForm.UpdateZoom()
    End Sub

    Private Sub UpdateButton_Click(sender As Object, e As EventArgs) Handles UpdateButton.Click
        UpdateGraphics()
    End Sub
    Private Sub UpdateGraphics()
        Dim MyDocument As MyDocument = CType(StartUp.MyTopForm.ActiveMdiChild, MyDocument)

        If IsNothing(MyDocument) = False Then
            Misc.UpdateInstructionStatusBar(My.Resources.EditingLetterSpacing)
            Dim i As Integer
            i = 0

            ' Same row-to-child mapping as CloseMe. Unlike CloseMe, the panel stays open and the
            ' grid is refilled from the stored values afterwards.
            For Each MyGraphicObject As GraphicOject In MyGraphic.ChildGraphic
                If MyGraphicObject.IsEmboss Then
                    MyGraphicObject.EmbossStitchEdges = Not (Val(EmbossFormDataGridView.Item(0, i).EditedFormattedValue) = 0)
                    MyGraphicObject.EmbossWidth = CType(Val(EmbossFormDataGridView.Item(1, i).EditedFormattedValue), Single)
                    MyGraphicObject.EmbossStitchLength = CType(Val(EmbossFormDataGridView.Item(2, i).EditedFormattedValue), Single)
                    i = i + 1
                End If
            Next
            MyDocument.MyCanvasControl.SetGraphicUpdateFlags(MyGraphic)
            MyDocument.MyCanvasControl.UpdateUndoBuffer(True, False)
            MyDocument.MyCanvasControl.UpdatePropertyGrid()
            UpdateDialog()

            ' Any existing 3D view is cleared first. It is then redrawn for either the selected
            ' items or all items, depending on the radio buttons. The 1x1 bitmap is only a
            ' throwaway argument and is disposed right after.
            If ThreeDModeCheckBox.Checked Then
                StartUp.MyTopForm.Unset3DView(MyDocument.MyCanvasControl)
                StartUp.MyTopForm.ThreeDButton.Checked = True
                Dim Dummy As Bitmap = New Bitmap(1, 1)
                If SelectedRadioButton.Checked Then
                    StartUp.MyTopForm.SetAndDraw3DView(Dummy, MyDocument.MyCanvasControl, False, Enums.IsAllOrSelected.Selected)
                End If
                If AllRadioButton.Checked Then
                    StartUp.MyTopForm.SetAndDraw3DView(Dummy, MyDocument.MyCanvasControl, False, Enums.IsAllOrSelected.All)
                End If
                Dummy.Dispose()
            Else
                StartUp.MyTopForm.Unset3DView(MyDocument.MyCanvasControl)
            End If

        End If
    End Sub

    Private Sub EmbossFormDataGridView_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles EmbossFormDataGridView.CellClick
        ' Header clicks give a row index of -1, so they leave CurrentRow unchanged.
        If e.RowIndex >= 0 Then CurrentRow = e.RowIndex
    End Sub

    Private Sub WidthTextBox_TextChanged(sender As Object, e As EventArgs) Handles WidthTextBox.TextChanged
        Dim i As Integer
        For i = 0 To EmbossFormDataGridView.RowCount - 1
            ' The text is copied into column 2 of every row, which UpdateGraphics reads as
            ' EmbossStitchLength. Nothing reaches the graphics until Update is clicked or Enter is
            ' pressed.
            EmbossFormDataGridView.Item(2, i).Value = WidthTextBox.Text
        Next
    End Sub

    Private Sub WidthTextBox_KeyDown(sender As Object, e As KeyEventArgs) Handles WidthTextBox.KeyDown
        If Keys.Enter = e.KeyCode Then
            UpdateGraphics()
        End If
    End Sub

    ''' <summary>
    ''' This handler is also attached to CellClick. It passes e.RowIndex through unchecked,
    ''' including -1 for a header click, and then redraws the canvas.
    ''' </summary>
    Private Sub EmbossFormDataGridView_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles EmbossFormDataGridView.CellClick
        Dim MyDocument As MyDocument = CType(StartUp.MyTopForm.ActiveMdiChild, MyDocument)

        If IsNothing(MyDocument) = False Then
            MyDocument.MyCanvasControl.CurrentEmbossedBeingEdited = e.RowIndex
            UpdateCanvas()
        End If
    End Sub

    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click
        CloseMe()
    End Sub

    ''' <summary>
    ''' The flag is set before the video is started, since RunHelpVideo may read it.
    ''' </summary>
    Private Sub HelpVideoButton_Click(sender As Object, e As EventArgs) Handles HelpVideoButton.Click
        StartUp.MyTopForm.HelpVideoSelected = True
        StartUp.MyTopForm.RunHelpVideo("EmbossedControlAbridged")
    End Sub
End Class
