''' <summary>
''' Edits the per-letter placement of the lettering graphic being edited in the active document
''' through a grid with one row per character. Column 0 shows whether the letter is stitched (the
''' inverse of LetterIsNotStitched), column 1 the character, and columns 2 to 6 spacing, Y offset,
''' skew X, skew Y and rotation. UpdateDialog copies the graphic's arrays into the grid, while
''' UpdateGraphics and CloseMe copy the grid back and refresh the canvas, undo buffer and property
''' grid. Nudge buttons and the column text boxes change grid cells first and only reach the graphic
''' through UpdateGraphics, so grid and arrays can differ until it runs.
''' </summary>
Public Class LetteringSpacingControl
    ''' <summary>
    ''' Row the nudge buttons change. It starts at 0, returns to 0 when the rows are rebuilt, and is
    ''' otherwise set only by a click on a data row, so header clicks (row -1) leave it as it was.
    ''' </summary>
    Public CurrentRow As Integer
    ''' <summary>
    ''' LoadMe subtracts this from SplitContainer1's width, so a 1200-wide container caps the
    ''' splitter at 679; a splitter already left of that stays where it is.
    ''' </summary>
    Public XDimension As Integer = 521 ' minimum x placement for the splitter to prevent this control from being cut off on the right since it docks to the right side.
    Public YDimension As Integer = 297 ' minimum y placement for the splitter to prevent this control from being cut off on the bottom.

    ''' <summary>
    ''' Commits the grid to the graphic and hands the property area back to the property grid; with
    ''' no active document nothing happens. Everything after the null check sits in one Try with an
    ''' empty Catch, so an exception at any step skips the remaining steps without any message.
    ''' </summary>
    Public Sub CloseMe()
        Dim MyDoc As MyDocument = MyTopForm.ActiveMdiChild
        If Not IsNothing(MyDoc) Then
            Try
                LettingSpacingDataGridView.ClearSelection()
                For I As Integer = 0 To LettingSpacingDataGridView.RowCount - 1
                    MyDoc.MyCanvasControl.MyGraphicObjects(MyDoc.MyCanvasControl.CurrentEditingGraphic).LetterIsNotStitched(I) =
                        Not LettingSpacingDataGridView.Item(0, I).EditedFormattedValue
                    MyDoc.MyCanvasControl.MyGraphicObjects(MyDoc.MyCanvasControl.CurrentEditingGraphic).TextSpacing(I) =
                        Val(LettingSpacingDataGridView.Item(2, I).EditedFormattedValue)
                    MyDoc.MyCanvasControl.MyGraphicObjects(MyDoc.MyCanvasControl.CurrentEditingGraphic).TextYOffset(I) =
                        Val(LettingSpacingDataGridView.Item(3, I).EditedFormattedValue)
                    MyDoc.MyCanvasControl.MyGraphicObjects(MyDoc.MyCanvasControl.CurrentEditingGraphic).TextSkewX(I) =
                        Val(LettingSpacingDataGridView.Item(4, I).EditedFormattedValue)
                    MyDoc.MyCanvasControl.MyGraphicObjects(MyDoc.MyCanvasControl.CurrentEditingGraphic).TextSkewY(I) =
                        Val(LettingSpacingDataGridView.Item(5, I).EditedFormattedValue)
                    MyDoc.MyCanvasControl.MyGraphicObjects(MyDoc.MyCanvasControl.CurrentEditingGraphic).TextRotation(I) =
                        Val(LettingSpacingDataGridView.Item(6, I).EditedFormattedValue)
                Next
                ' The increment box is read with Val as well, so a blank box saves 0 as the
                ' default.
                AppSettings.Defaults.TextSpaceIncrement = Val(SpacingIncrementTextBox.Text)
                ' Redraw happens before the property controls are swapped back and the grid
                ' refreshed. The undo entry is recorded last, after all values are written.
                MyDoc.MyCanvasControl.RedrawObjectsOnTheCanvas(True)
                SetPropertyControls("MyPropertyGrid")
                MyDoc.MyCanvasControl.UpdatePropertyGrid()
                MyDoc.MyCanvasControl.UpdateUndoBuffer(True, False)
                MyTopForm.SelectingItems()
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Opens the editor for the current graphic of the active document. The status message set here
    ''' is replaced almost at once, because UpdateDialog sets its own message.
    ''' </summary>
    Public Sub LoadMe()
        Dim MyDoc As MyDocument = MyTopForm.ActiveMdiChild
        If Not IsNothing(MyDoc) Then
            UpdateInstructionStatusBar(My.Resources.EditLetteringFilename)
            Try
                ' Only pulls the splitter back when it sits past the limit; a splitter already far
                ' enough left is not moved. A failure while resizing is ignored so the dialog
                ' still loads.
                If MyDoc.SplitContainer1.SplitterDistance > (MyDoc.SplitContainer1.Width - XDimension) Then
                    MyDoc.SplitContainer1.SplitterDistance = MyDoc.SplitContainer1.Width - XDimension
                End If

                ' The cap is taken from SplitContainer2's own height, for example 800 - 297 = 503.
                If MyDoc.SplitContainer2.SplitterDistance > (MyDoc.SplitContainer2.Height - YDimension) Then
                    MyDoc.SplitContainer2.SplitterDistance = MyDoc.SplitContainer2.Height - YDimension
                End If
            Catch ex As Exception
            End Try
            ' The property area is switched to this control before the grid is filled.
            ' UpdateDialog(True) rebuilds the rows from scratch and puts the nudge row back at 0.
            SetPropertyControls("MyLetteringSpacingControl")
            UpdateCanvas()
            UpdateDialog(True)
            SpacingIncrementTextBox.Text = AppSettings.Defaults.TextSpaceIncrement
        End If
    End Sub

    ''' <summary>
    ''' Turns every editing input on or off together; the mode radio buttons, 3D options, OK and
    ''' help buttons are not touched, so the mode can always be switched back.
    ''' </summary>
    Public Sub EnableDisableControls(ByVal Enable As Boolean)
        LettingSpacingDataGridView.Enabled = Enable
        UpdateButton.Enabled = Enable
        SpacingXTextBox.Enabled = Enable
        SpacingYTextBox.Enabled = Enable
        SkewXTextBox.Enabled = Enable
        SkewYTextBox.Enabled = Enable
        RotationTextBox.Enabled = Enable
        SpacingIncrementTextBox.Enabled = Enable
        NudgeLeftButton.Enabled = Enable
        NudgeRightButton.Enabled = Enable
        NudgeUpButton.Enabled = Enable
        NudgeDownButton.Enabled = Enable
        NudgeRotateCWButton.Enabled = Enable
        NudgeRotateCCWButton.Enabled = Enable
    End Sub

    ''' <summary>
    ''' Reloads the grid from the graphic's arrays, replacing anything typed but not yet applied.
    ''' Only the exact string "Manual" enables editing; any other value, "Auto" included, disables
    ''' the inputs.
    ''' </summary>
    Public Sub UpdateDialog(ByVal ResetRows As Boolean)
        Dim MyDoc As MyDocument = MyTopForm.ActiveMdiChild
        If Not IsNothing(MyDoc) Then
            UpdateInstructionStatusBar(My.Resources.EditingLetterSpacing)
            ' load values into controls.
            If MyDoc.MyCanvasControl.MyGraphicObjects(MyDoc.MyCanvasControl.CurrentEditingGraphic).TextSpacingAuto = "Manual" Then
                ManualRadioButton.Checked = True
                EnableDisableControls(True)
            Else
                AutoRadioButton.Checked = True
                EnableDisableControls(False)
            End If

            ' Setting the count to 0 first discards old rows, so no values from a previous text
            ' survive. "HELLO" gives 5 rows. Without ResetRows the existing count is kept, which
            ' assumes the text length has not changed.
            If ResetRows Then
                LettingSpacingDataGridView.RowCount = 0
                LettingSpacingDataGridView.RowCount = MyDoc.MyCanvasControl.MyGraphicObjects(MyDoc.MyCanvasControl.CurrentEditingGraphic).LetteringText.Length
                CurrentRow = 0
            End If
            For I As Integer = 0 To LettingSpacingDataGridView.RowCount - 1
                LettingSpacingDataGridView.Item(0, I).Value = Not MyDoc.MyCanvasControl.MyGraphicObjects(MyDoc.MyCanvasControl.CurrentEditingGraphic).LetterIsNotStitched(I)
                ' Mid counts from 1, hence I + 1: row 2 of "HELLO" shows "L".
                LettingSpacingDataGridView.Item(1, I).Value = Mid(MyDoc.MyCanvasControl.MyGraphicObjects(MyDoc.MyCanvasControl.CurrentEditingGraphic).LetteringText, I + 1, 1)
                LettingSpacingDataGridView.Item(2, I).Value = MyDoc.MyCanvasControl.MyGraphicObjects(MyDoc.MyCanvasControl.CurrentEditingGraphic).TextSpacing(I)
                LettingSpacingDataGridView.Item(3, I).Value = MyDoc.MyCanvasControl.MyGraphicObjects(MyDoc.MyCanvasControl.CurrentEditingGraphic).TextYOffset(I)
                LettingSpacingDataGridView.Item(4, I).Value = MyDoc.MyCanvasControl.MyGraphicObjects(MyDoc.MyCanvasControl.CurrentEditingGraphic).TextSkewX(I)
                LettingSpacingDataGridView.Item(5, I).Value = MyDoc.MyCanvasControl.MyGraphicObjects(MyDoc.MyCanvasControl.CurrentEditingGraphic).TextSkewY(I)
                LettingSpacingDataGridView.Item(6, I).Value = MyDoc.MyCanvasControl.MyGraphicObjects(MyDoc.MyCanvasControl.CurrentEditingGraphic).TextRotation(I)
            Next
        End If
    End Sub

    Public Sub UpdateCanvas()
        MyTopForm.UpdateZoom()
    End Sub

    ''' <summary>
    ''' Handles Click, not CheckedChanged, so it also runs when Auto is already checked.
    ''' UpdateDialog(False) then reloads the grid from the graphic, dropping unapplied edits, and
    ''' disables the inputs.
    ''' </summary>
    Private Sub AutoRadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles AutoRadioButton.Click
        Dim MyDoc As MyDocument = MyTopForm.ActiveMdiChild
        If Not IsNothing(MyDoc) Then

            MyDoc.MyCanvasControl.MyGraphicObjects(MyDoc.MyCanvasControl.CurrentEditingGraphic).TextSpacingAuto = "Auto"

            MyDoc.MyCanvasControl.UpdatePropertyGrid()
            MyDoc.MyCanvasControl.UpdateUndoBuffer(False, False)
            UpdateDialog(False)
        End If
    End Sub

    ''' <summary>
    ''' Same path as the Auto handler, storing "Manual" so UpdateDialog enables the inputs.
    ''' </summary>
    Private Sub ManualRadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles ManualRadioButton.Click
        Dim MyDoc As MyDocument = MyTopForm.ActiveMdiChild
        If Not IsNothing(MyDoc) Then

            MyDoc.MyCanvasControl.MyGraphicObjects(MyDoc.MyCanvasControl.CurrentEditingGraphic).TextSpacingAuto = "Manual"

            MyDoc.MyCanvasControl.UpdatePropertyGrid()
            MyDoc.MyCanvasControl.UpdateUndoBuffer(False, False)
            UpdateDialog(False)
        End If
    End Sub

    Private Sub UpdateButton_Click(sender As Object, e As EventArgs) Handles UpdateButton.Click
        UpdateGraphics()
    End Sub

    ''' <summary>
    ''' Writes every row back with the same conversions as CloseMe, flags the graphic for update,
    ''' records undo and refreshes the property grid. It then reloads the grid from the graphic, so
    ''' cell text is replaced by the stored values: a cell typed as "7abc" reads 7 afterwards.
    ''' </summary>
    Private Sub UpdateGraphics()
        Dim MyDoc As MyDocument = MyTopForm.ActiveMdiChild
        If Not IsNothing(MyDoc) Then

            For I As Integer = 0 To LettingSpacingDataGridView.RowCount - 1
                MyDoc.MyCanvasControl.MyGraphicObjects(MyDoc.MyCanvasControl.CurrentEditingGraphic).LetterIsNotStitched(I) =
                    Not LettingSpacingDataGridView.Item(0, I).EditedFormattedValue
                MyDoc.MyCanvasControl.MyGraphicObjects(MyDoc.MyCanvasControl.CurrentEditingGraphic).TextSpacing(I) =
                    Val(LettingSpacingDataGridView.Item(2, I).EditedFormattedValue)
                MyDoc.MyCanvasControl.MyGraphicObjects(MyDoc.MyCanvasControl.CurrentEditingGraphic).TextYOffset(I) =
                    Val(LettingSpacingDataGridView.Item(3, I).EditedFormattedValue)
                MyDoc.MyCanvasControl.MyGraphicObjects(MyDoc.MyCanvasControl.CurrentEditingGraphic).TextSkewX(I) =
                    Val(LettingSpacingDataGridView.Item(4, I).EditedFormattedValue)
                MyDoc.MyCanvasControl.MyGraphicObjects(MyDoc.MyCanvasControl.CurrentEditingGraphic).TextSkewY(I) =
                    Val(LettingSpacingDataGridView.Item(5, I).EditedFormattedValue)
                MyDoc.MyCanvasControl.MyGraphicObjects(MyDoc.MyCanvasControl.CurrentEditingGraphic).TextRotation(I) =
                    Val(LettingSpacingDataGridView.Item(6, I).EditedFormattedValue)
            Next

            MyDoc.MyCanvasControl.SetGraphicUpdateFlags(MyDoc.MyCanvasControl.CurrentEditingGraphic)
            MyDoc.MyCanvasControl.UpdateUndoBuffer(False, False)
            MyDoc.MyCanvasControl.UpdatePropertyGrid()
            UpdateDialog(False)

            ' The 3D view is always unset first, then redrawn only when the box is checked, for
            ' either the selected objects or all of them. The 1-by-1 bitmap is created just for
            ' the call and disposed straight after.
            If ThreeDModeCheckBox.Checked = True Then
                MyTopForm.Unset3DView(MyDoc.MyCanvasControl)
                MyTopForm.ThreeDButton.Checked = True
                Dim MyColorBitMap As Bitmap
                MyColorBitMap = New Bitmap(1, 1)
                If SelectedRadioButton.Checked = True Then MyTopForm.SetAndDraw3DView(MyColorBitMap, MyDoc.MyCanvasControl, False, Enums.IsAllOrSelected.Selected)
                If AllRadioButton.Checked = True Then MyTopForm.SetAndDraw3DView(MyColorBitMap, MyDoc.MyCanvasControl, False, Enums.IsAllOrSelected.All)
                MyColorBitMap.Dispose()
            Else
                MyTopForm.Unset3DView(MyDoc.MyCanvasControl)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The guard exits when the row no longer exists, for example when the text is empty and
    ''' RowCount is 0. The increment is re-read and saved on every click. Spacing 2 with increment
    ''' 0.5 becomes 2.5, and UpdateGraphics then pushes it to the graphic.
    ''' </summary>
    Private Sub NudgeRightButton_Click(sender As Object, e As EventArgs) Handles NudgeRightButton.Click
        If CurrentRow >= LettingSpacingDataGridView.RowCount Then Exit Sub
        AppSettings.Defaults.TextSpaceIncrement = Val(SpacingIncrementTextBox.Text)
        LettingSpacingDataGridView.Item(2, CurrentRow).Value = LettingSpacingDataGridView.Item(2, CurrentRow).EditedFormattedValue + AppSettings.Defaults.TextSpaceIncrement
        UpdateGraphics()
    End Sub

    ''' <summary>
    ''' Mirror of the right nudge: the increment is subtracted from column 2.
    ''' </summary>
    Private Sub NudgeLeftButton_Click(sender As Object, e As EventArgs) Handles NudgeLeftButton.Click
        If CurrentRow >= LettingSpacingDataGridView.RowCount Then Exit Sub
        AppSettings.Defaults.TextSpaceIncrement = Val(SpacingIncrementTextBox.Text)
        LettingSpacingDataGridView.Item(2, CurrentRow).Value = LettingSpacingDataGridView.Item(2, CurrentRow).EditedFormattedValue - AppSettings.Defaults.TextSpaceIncrement
        UpdateGraphics()
    End Sub

    ''' <summary>
    ''' Clicks on headers give row -1 and are ignored, so CurrentRow stays on the last data row
    ''' clicked.
    ''' </summary>
    Private Sub LettingSpacingDataGridView_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles LettingSpacingDataGridView.CellClick
        If e.RowIndex >= 0 Then
            CurrentRow = e.RowIndex
        End If
    End Sub

    ''' <summary>
    ''' Adds the same increment used for spacing to the Y offset in column 3; the down nudge
    ''' subtracts it.
    ''' </summary>
    Private Sub NudgeUpButton_Click(sender As Object, e As EventArgs) Handles NudgeUpButton.Click
        If CurrentRow >= LettingSpacingDataGridView.RowCount Then Exit Sub
        AppSettings.Defaults.TextSpaceIncrement = Val(SpacingIncrementTextBox.Text)
        LettingSpacingDataGridView.Item(3, CurrentRow).Value = LettingSpacingDataGridView.Item(3, CurrentRow).EditedFormattedValue + AppSettings.Defaults.TextSpaceIncrement
        UpdateGraphics()
    End Sub

    Private Sub NudgeDownButton_Click(sender As Object, e As EventArgs) Handles NudgeDownButton.Click
        If CurrentRow >= LettingSpacingDataGridView.RowCount Then Exit Sub
        AppSettings.Defaults.TextSpaceIncrement = Val(SpacingIncrementTextBox.Text)
        LettingSpacingDataGridView.Item(3, CurrentRow).Value = LettingSpacingDataGridView.Item(3, CurrentRow).EditedFormattedValue - AppSettings.Defaults.TextSpaceIncrement
        UpdateGraphics()
    End Sub

    ''' <summary>
    ''' Rotation nudges reuse the spacing increment: counter-clockwise subtracts it from column 6
    ''' and clockwise adds it.
    ''' </summary>
    Private Sub NudgeRotateCCWButton_Click(sender As Object, e As EventArgs) Handles NudgeRotateCCWButton.Click
        If CurrentRow >= LettingSpacingDataGridView.RowCount Then Exit Sub
        AppSettings.Defaults.TextSpaceIncrement = Val(SpacingIncrementTextBox.Text)
        LettingSpacingDataGridView.Item(6, CurrentRow).Value = LettingSpacingDataGridView.Item(6, CurrentRow).EditedFormattedValue - AppSettings.Defaults.TextSpaceIncrement
        UpdateGraphics()
    End Sub

    Private Sub NudgeRotateCWButton_Click(sender As Object, e As EventArgs) Handles NudgeRotateCWButton.Click
        If CurrentRow >= LettingSpacingDataGridView.RowCount Then Exit Sub
        AppSettings.Defaults.TextSpaceIncrement = Val(SpacingIncrementTextBox.Text)
        LettingSpacingDataGridView.Item(6, CurrentRow).Value = LettingSpacingDataGridView.Item(6, CurrentRow).EditedFormattedValue + AppSettings.Defaults.TextSpaceIncrement
        UpdateGraphics()
    End Sub

    ''' <summary>
    ''' Runs on every keystroke and overwrites column 2 in every row with the raw text, replacing
    ''' the per-letter values. Typing "1" then "2" leaves "12" in all rows, but nothing reaches the
    ''' graphic until Enter, Update, a nudge or OK.
    ''' </summary>
    Private Sub SpacingXTextBox_TextChanged(sender As Object, e As EventArgs) Handles SpacingXTextBox.TextChanged
        For I As Integer = 0 To LettingSpacingDataGridView.RowCount - 1
            LettingSpacingDataGridView.Item(2, I).Value = SpacingXTextBox.Text
        Next
    End Sub

    ''' <summary>
    ''' Enter applies the grid, including the column just filled from this box.
    ''' </summary>
    Private Sub SpacingXTextBox_KeyDown(sender As Object, e As KeyEventArgs) Handles SpacingXTextBox.KeyDown
        If e.KeyCode = Keys.Enter Then UpdateGraphics()
    End Sub

    ''' <summary>
    ''' Same as the X spacing box, filling the Y offset column in every row.
    ''' </summary>
    Private Sub SpacingYTextBox_TextChanged(sender As Object, e As EventArgs) Handles SpacingYTextBox.TextChanged
        For I As Integer = 0 To LettingSpacingDataGridView.RowCount - 1
            LettingSpacingDataGridView.Item(3, I).Value = SpacingYTextBox.Text
        Next
    End Sub

    Private Sub SSpacingYTextBox_KeyDown(sender As Object, e As KeyEventArgs) Handles SpacingYTextBox.KeyDown
        If e.KeyCode = Keys.Enter Then UpdateGraphics()
    End Sub

    ''' <summary>
    ''' Fills skew X in column 4 for every row on each keystroke.
    ''' </summary>
    Private Sub SkewXTextBox_TextChanged(sender As Object, e As EventArgs) Handles SkewXTextBox.TextChanged
        For I As Integer = 0 To LettingSpacingDataGridView.RowCount - 1
            LettingSpacingDataGridView.Item(4, I).Value = SkewXTextBox.Text
        Next
    End Sub

    Private Sub SkewXTextBox_KeyDown(sender As Object, e As KeyEventArgs) Handles SkewXTextBox.KeyDown
        If e.KeyCode = Keys.Enter Then UpdateGraphics()
    End Sub

    ''' <summary>
    ''' Fills skew Y in column 5 for every row on each keystroke.
    ''' </summary>
    Private Sub SkewYTextBox_TextChanged(sender As Object, e As EventArgs) Handles SkewYTextBox.TextChanged
        For I As Integer = 0 To LettingSpacingDataGridView.RowCount - 1
            LettingSpacingDataGridView.Item(5, I).Value = SkewYTextBox.Text
        Next
    End Sub

    Private Sub SkewYTextBox_KeyDown(sender As Object, e As KeyEventArgs) Handles SkewYTextBox.KeyDown
        If e.KeyCode = Keys.Enter Then UpdateGraphics()
    End Sub

    ''' <summary>
    ''' Fills rotation in column 6 for every row on each keystroke.
    ''' </summary>
    Private Sub RotationTextBox_TextChanged(sender As Object, e As EventArgs) Handles RotationTextBox.TextChanged
        For I As Integer = 0 To LettingSpacingDataGridView.RowCount - 1
            LettingSpacingDataGridView.Item(6, I).Value = RotationTextBox.Text
        Next
    End Sub

    Private Sub RotationTextBox_KeyDown(sender As Object, e As KeyEventArgs) Handles RotationTextBox.KeyDown
        If e.KeyCode = Keys.Enter Then UpdateGraphics()
    End Sub

    Private Sub HelpVideoButton_Click(sender As Object, e As EventArgs) Handles HelpVideoButton.Click
        ' The flag is set before the video is requested.
        MyTopForm.HelpVideoSelected = True
        MyTopForm.RunHelpVideo("LetteringSpacingForm")
    End Sub

    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click
        ' OK commits the grid through CloseMe in both Auto and Manual modes.
        CloseMe()
    End Sub
End Class
