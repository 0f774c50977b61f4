''' <summary>
''' Lets the user view and edit per-letter stitching and spacing for the lettering graphic currently
''' being edited in the active document. LoadMe sizes the document's splitters and fills a grid from
''' the graphic's LetteringText, LetterIsNotStitched and TextSpacing arrays, with one row per
''' character. Edits stay in the grid until UpdateGraphics or CloseMe copies every row back into the
''' graphic, records an undo step and refreshes the canvas. CurrentRow is set by cell clicks and
''' picks the row the nudge buttons change. Every entry point fetches the active MDI child afresh
''' and does nothing when there is none.
''' </summary>
Public Class EnvelopeLetteringSpacingControl
    ''' <summary>
    ''' Row index the nudge buttons adjust. It is reset to 0 whenever the rows are rebuilt and is
    ''' otherwise changed only by clicks on real cells.
    ''' </summary>
    Public CurrentRow As Integer
    ''' <summary>
    ''' Pixels the panel needs to the right of the first splitter; LoadMe moves that splitter left
    ''' to leave this much room.
    ''' </summary>
    Public XDimension As Integer = 521
    ''' <summary>
    ''' Pixels kept below the second splitter for the panel, applied the same way against
    ''' SplitContainer2's height.
    ''' </summary>
    Public YDimension As Integer = 297

    ''' <summary>
    ''' Commits the dialog. It writes every grid row back into the graphic the same way
    ''' UpdateGraphics does, saves the nudge increment, redraws, swaps the side panel back to the
    ''' property grid and records an undo step.
    ''' </summary>
    Public Sub CloseMe()
        ' Write any last minute code.

        Dim MyDocument As MyDocument

        MyDocument = CType(MyTopForm.ActiveMdiChild, MyDocument)

        If IsNothing(MyDocument) Then
            Exit Sub
        End If

        ' Any exception ends the rest of this sequence without a message, so rows already copied
        ' stay written while the redraw, panel swap and undo step are skipped.
        Try

            LettingSpacingDataGridView.ClearSelection()

            For Y As Integer = 0 To LettingSpacingDataGridView.RowCount - 1
                ' Column 0 shows whether the letter is stitched, so it is inverted back into
                ' LetterIsNotStitched. Val turns column 2's text into a number and gives 0 for
                ' text with no leading digits.
                MyDocument.MyCanvasControl.MyGraphicObjects(MyDocument.MyCanvasControl.CurrentEditingGraphic).LetterIsNotStitched(Y) = Not LettingSpacingDataGridView.Item(0, Y).EditedFormattedValue
                MyDocument.MyCanvasControl.MyGraphicObjects(MyDocument.MyCanvasControl.CurrentEditingGraphic).TextSpacing(Y) = Val(LettingSpacingDataGridView.Item(2, Y).EditedFormattedValue)

            Next

            ' Remember increment for future use.
            AppSettings.Defaults.TextSpaceIncrement = Val(SpacingIncrementTextBox.Text)

            MyDocument.MyCanvasControl.RedrawObjectsOnTheCanvas(True)
            SetPropertyControls("MyPropertyGrid")
            MyDocument.MyCanvasControl.UpdatePropertyGrid()
            MyDocument.MyCanvasControl.UpdateUndoBuffer(True, False)

            MyTopForm.SelectingItems()

        Catch ex As Exception
        End Try


    End Sub

    ''' <summary>
    ''' Prepares the panel for the active document: it makes room by moving the splitters, shows
    ''' this panel, rebuilds the rows from scratch and restores the saved nudge increment.
    ''' </summary>
    Public Sub LoadMe()
        Dim MyDocument As MyDocument

        MyDocument = CType(MyTopForm.ActiveMdiChild, MyDocument)

        If IsNothing(MyDocument) Then
            Exit Sub
        End If

        UpdateInstructionStatusBar(My.Resources.EditLetteringFilename)

        ' Force checks on splitter so EnvelopeLetteringControl always fits.
        Try

            ' For example, with a width of 1200 and a splitter at 800, the limit is 679, so the
            ' splitter moves left to leave 521 pixels for the panel. A splitter already left of
            ' 679 is untouched.
            If MyDocument.SplitContainer1.SplitterDistance > MyDocument.SplitContainer1.Width - XDimension Then
                MyDocument.SplitContainer1.SplitterDistance = MyDocument.SplitContainer1.Width - XDimension
            End If

            ' Keeps YDimension (297) pixels below the second splitter, measured against
            ' SplitContainer2's own height. For example, a height of 900 caps it at 603.
            If MyDocument.SplitContainer2.SplitterDistance > MyDocument.SplitContainer2.Height - YDimension Then
                MyDocument.SplitContainer2.SplitterDistance = MyDocument.SplitContainer2.Height - YDimension
            End If

        Catch ex As Exception
        End Try


        SetPropertyControls("MyEnvelopeLetteringControl")
        UpdateCanvas()
        ' True rebuilds the row list so its length matches the current text.
        UpdateDialog(True)

        SpacingIncrementTextBox.Text = AppSettings.Defaults.TextSpaceIncrement

    End Sub

    ''' <summary>
    ''' Greys out the editing controls in Auto mode. The two radio buttons are not touched here, so
    ''' the user can still switch back.
    ''' </summary>
    Public Sub EnableDisableControls(Enable As Boolean)

        LettingSpacingDataGridView.Enabled = Enable
        UpdateButton.Enabled = Enable
        SpacingXTextBox.Enabled = Enable
        SpacingIncrementTextBox.Enabled = Enable
        NudgeLeftButton.Enabled = Enable
        NudgeRightButton.Enabled = Enable

    End Sub

    ''' <summary>
    ''' Syncs the radio buttons and grid to the graphic. With ResetRows the rows are rebuilt;
    ''' otherwise the existing rows are refilled in place.
    ''' </summary>
    Public Sub UpdateDialog(ResetRows As Boolean)
        Dim MyDocument As MyDocument

        MyDocument = CType(MyTopForm.ActiveMdiChild, MyDocument)

        If IsNothing(MyDocument) Then
            Exit Sub
        End If

        UpdateInstructionStatusBar(My.Resources.EditingLetterSpacing)

        ' Only the exact string "Manual" enables editing; any other TextSpacingAuto value is shown
        ' as Auto.
        If MyDocument.MyCanvasControl.MyGraphicObjects(MyDocument.MyCanvasControl.CurrentEditingGraphic).TextSpacingAuto = "Manual" Then
            ManualRadioButton.Checked = True
            EnableDisableControls(True)
        Else
            AutoRadioButton.Checked = True
            EnableDisableControls(False)
        End If

        If ResetRows Then
            ' Set number of rows if not correct.
            LettingSpacingDataGridView.RowCount = 0
            ' Clearing to zero first discards the old rows, and CurrentRow goes back to 0 so it
            ' points at a row that exists whenever the text is non-empty.
            CurrentRow = 0
            LettingSpacingDataGridView.RowCount = MyDocument.MyCanvasControl.MyGraphicObjects(MyDocument.MyCanvasControl.CurrentEditingGraphic).LetteringText.Length
        End If

        For X As Integer = 0 To LettingSpacingDataGridView.RowCount - 1
            LettingSpacingDataGridView.Item(0, X).Value = Not MyDocument.MyCanvasControl.MyGraphicObjects(MyDocument.MyCanvasControl.CurrentEditingGraphic).LetterIsNotStitched(X)
            ' Mid is 1-based, so row X shows character X+1. For "ABC", row 0 shows "A" and row 2
            ' shows "C".
            LettingSpacingDataGridView.Item(1, X).Value = Mid(MyDocument.MyCanvasControl.MyGraphicObjects(MyDocument.MyCanvasControl.CurrentEditingGraphic).LetteringText, X + 1, 1)
            LettingSpacingDataGridView.Item(2, X).Value = MyDocument.MyCanvasControl.MyGraphicObjects(MyDocument.MyCanvasControl.CurrentEditingGraphic).TextSpacing(X)
        Next

    End Sub

    ''' <summary>
    ''' Refreshing the canvas is left entirely to the top form's zoom update.
    ''' </summary>
    Public Sub UpdateCanvas()

        MyTopForm.UpdateZoom()

    End Sub

    ''' <summary>
    ''' Hooked to Click rather than CheckedChanged, so UpdateDialog setting Checked in code does not
    ''' run this handler again. It stores "Auto", records undo and refreshes the panel without
    ''' rebuilding rows.
    ''' </summary>
    Private Sub AutoRadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles AutoRadioButton.Click
        Dim MyDocument As MyDocument

        MyDocument = CType(MyTopForm.ActiveMdiChild, MyDocument)

        If IsNothing(MyDocument) Then
            Exit Sub
        End If

        MyDocument.MyCanvasControl.MyGraphicObjects(MyDocument.MyCanvasControl.CurrentEditingGraphic).TextSpacingAuto = "Auto"
        MyDocument.MyCanvasControl.UpdatePropertyGrid()
        MyDocument.MyCanvasControl.UpdateUndoBuffer(False, False)
        UpdateDialog(False)

    End Sub

    ''' <summary>
    ''' Mirror of the Auto handler. It stores "Manual", which UpdateDialog reads to enable the
    ''' editing controls.
    ''' </summary>
    Private Sub ManualRadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles ManualRadioButton.Click
        Dim MyDocument As MyDocument

        MyDocument = CType(MyTopForm.ActiveMdiChild, MyDocument)

        If IsNothing(MyDocument) Then
            Exit Sub
        End If

        MyDocument.MyCanvasControl.MyGraphicObjects(MyDocument.MyCanvasControl.CurrentEditingGraphic).TextSpacingAuto = "Manual"
        MyDocument.MyCanvasControl.UpdatePropertyGrid()
        MyDocument.MyCanvasControl.UpdateUndoBuffer(False, False)
        UpdateDialog(False)

    End Sub

    Private Sub UpdateButton_Click(sender As Object, e As EventArgs) Handles UpdateButton.Click

        UpdateGraphics()

    End Sub

    ''' <summary>
    ''' Applies the grid edits without closing. It copies the rows into the graphic, flags the
    ''' graphic for regeneration, records undo, then refreshes the grid and the optional 3D preview.
    ''' </summary>
    Private Sub UpdateGraphics()
        Dim bmp As Bitmap
        Dim MyDocument As MyDocument

        MyDocument = CType(MyTopForm.ActiveMdiChild, MyDocument)

        If IsNothing(MyDocument) Then
            Exit Sub
        End If

        For Y As Integer = 0 To LettingSpacingDataGridView.RowCount - 1
            MyDocument.MyCanvasControl.MyGraphicObjects(MyDocument.MyCanvasControl.CurrentEditingGraphic).LetterIsNotStitched(Y) = Not LettingSpacingDataGridView.Item(0, Y).EditedFormattedValue
            MyDocument.MyCanvasControl.MyGraphicObjects(MyDocument.MyCanvasControl.CurrentEditingGraphic).TextSpacing(Y) = Val(LettingSpacingDataGridView.Item(2, Y).EditedFormattedValue)

        Next

        MyDocument.MyCanvasControl.SetGraphicUpdateFlags(MyDocument.MyCanvasControl.CurrentEditingGraphic)
        MyDocument.MyCanvasControl.UpdateUndoBuffer(False, False)
        MyDocument.MyCanvasControl.UpdatePropertyGrid()

        UpdateDialog(False)

        ' The 3D view is torn down on both branches. It is rebuilt only when the checkbox is on,
        ' so the preview reflects the new spacing.
        If ThreeDModeCheckBox.Checked = True Then
            ' Turn off 3D mode.
            MyTopForm.Unset3DView(MyDocument.MyCanvasControl)

            ' Turn on 3D mode.
            MyTopForm.ThreeDButton.Checked = True

            ' SetAndDraw3DView takes a bitmap argument; a 1 by 1 bitmap is created here and
            ' disposed right after the draw.
            bmp = New Bitmap(1, 1)

            If SelectedRadioButton.Checked = True Then
                ' The last argument picks what is drawn: Selected or All, after whichever radio button is
                ' checked.
                MyTopForm.SetAndDraw3DView(bmp, MyDocument.MyCanvasControl, False, Enums.IsAllOrSelected.Selected)
            End If

            ' If neither radio button is checked, ThreeDButton is still set but nothing is drawn.
            If AllRadioButton.Checked = True Then
                MyTopForm.SetAndDraw3DView(bmp, MyDocument.MyCanvasControl, False, Enums.IsAllOrSelected.All)
            End If
            bmp.Dispose()

        Else
            ' Turn off 3D mode.
            MyTopForm.Unset3DView(MyDocument.MyCanvasControl)

        End If

    End Sub

    ''' <summary>
    ''' Reads the increment before checking for rows, so it is saved even when the grid is empty.
    ''' For example, spacing 5 and increment 2 puts 7 in column 2 of CurrentRow, which
    ''' UpdateGraphics then writes back.
    ''' </summary>
    Private Sub NudgeRightButton_Click(sender As Object, e As EventArgs) Handles NudgeRightButton.Click

        AppSettings.Defaults.TextSpaceIncrement = Val(SpacingIncrementTextBox.Text)
        If LettingSpacingDataGridView.RowCount = 0 Then Exit Sub
        LettingSpacingDataGridView.Item(2, CurrentRow).Value = LettingSpacingDataGridView.Item(2, CurrentRow).EditedFormattedValue + AppSettings.Defaults.TextSpaceIncrement

        UpdateGraphics()

    End Sub

    ''' <summary>
    ''' Same as the right nudge but subtracts: spacing 5 with increment 2 becomes 3 before being
    ''' written back.
    ''' </summary>
    Private Sub NudgeLeftButton_Click(sender As Object, e As EventArgs) Handles NudgeLeftButton.Click

        AppSettings.Defaults.TextSpaceIncrement = Val(SpacingIncrementTextBox.Text)
        If LettingSpacingDataGridView.RowCount = 0 Then Exit Sub
        LettingSpacingDataGridView.Item(2, CurrentRow).Value = LettingSpacingDataGridView.Item(2, CurrentRow).EditedFormattedValue - AppSettings.Defaults.TextSpaceIncrement

        UpdateGraphics()

    End Sub

    Private Sub LettingSpacingDataGridView_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles LettingSpacingDataGridView.CellClick

        ' Clicks on the column header report RowIndex -1 and are ignored, so CurrentRow keeps
        ' pointing at a data row.
        If e.RowIndex >= 0 Then
            CurrentRow = e.RowIndex
        End If

    End Sub

    Private Sub NudgeUpButton_Click(sender As Object, e As EventArgs)

        AppSettings.Defaults.TextSpaceIncrement = Val(SpacingIncrementTextBox.Text)
        LettingSpacingDataGridView.Item(3, CurrentRow).Value = LettingSpacingDataGridView.Item(3, CurrentRow).EditedFormattedValue + AppSettings.Defaults.TextSpaceIncrement

        UpdateGraphics()

    End Sub

    Private Sub NudgeDownButton_Click(sender As Object, e As EventArgs)

        AppSettings.Defaults.TextSpaceIncrement = Val(SpacingIncrementTextBox.Text)
        LettingSpacingDataGridView.Item(3, CurrentRow).Value = LettingSpacingDataGridView.Item(3, CurrentRow).EditedFormattedValue - AppSettings.Defaults.TextSpaceIncrement

        UpdateGraphics()

    End Sub

    Private Sub NudgeRotateCCWButton_Click(sender As Object, e As EventArgs)

        AppSettings.Defaults.TextSpaceIncrement = Val(SpacingIncrementTextBox.Text)
        LettingSpacingDataGridView.Item(6, CurrentRow).Value = LettingSpacingDataGridView.Item(6, CurrentRow).EditedFormattedValue - AppSettings.Defaults.TextSpaceIncrement

        UpdateGraphics()

    End Sub

    Private Sub NudgeRotateCWButton_Click(sender As Object, e As EventArgs)

        AppSettings.Defaults.TextSpaceIncrement = Val(SpacingIncrementTextBox.Text)
        LettingSpacingDataGridView.Item(6, CurrentRow).Value = LettingSpacingDataGridView.Item(6, CurrentRow).EditedFormattedValue + AppSettings.Defaults.TextSpaceIncrement

        UpdateGraphics()

    End Sub

    ''' <summary>
    ''' Runs on every keystroke and overwrites column 2 of every row with the raw text. The graphic
    ''' changes only when Enter, Update or OK copies the grid back.
    ''' </summary>
    Private Sub SpacingXTextBox_TextChanged(sender As Object, e As EventArgs) Handles SpacingXTextBox.TextChanged

        ' Update all rows with the same x spacing to more uniform.
        For Y As Integer = 0 To LettingSpacingDataGridView.RowCount - 1
            LettingSpacingDataGridView.Item(2, Y).Value = SpacingXTextBox.Text
        Next

    End Sub

    Private Sub SpacingXTextBox_KeyDown(sender As Object, e As KeyEventArgs) Handles SpacingXTextBox.KeyDown

        If Keys.Enter = e.KeyCode Then
            ' Enter applies the uniform spacing immediately, without waiting for the Update
            ' button.
            UpdateGraphics()
        End If

    End Sub


    ''' <summary>
    ''' Flags that a help video was requested before asking the top form to play the one named for
    ''' this panel.
    ''' </summary>
    Private Sub HelpVideoButton_Click(sender As Object, e As EventArgs) Handles HelpVideoButton.Click

        MyTopForm.HelpVideoSelected = True
        MyTopForm.RunHelpVideo("EnvelopeLetteringSpacingForm")

    End Sub

    ''' <summary>
    ''' OK commits through CloseMe, which does the write-back and refresh.
    ''' </summary>
    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click

        CloseMe()

    End Sub

End Class
