' Lets the user edit the motif-fill stitch settings of the first selected graphic in the active
' document and pushes those settings to the other selected graphics. LoadMe must run first: it
' picks MyCurrentGraphic, fills the controls and subscribes to the stitch pattern browser's
' file-name event, and every later method dereferences that graphic. Data moves two ways.
' UpdateDialog copies graphic values into the controls and the multi-motif grid, and
' UpdateVariables copies them back. UpdateDesign calls UpdateVariables and then redraws. CloseMe
' commits the values, restores the property grid panel and removes the event handler.
Option Strict Off
Option Explicit On

Public Class MotifControl
    ''' <summary>
    ''' Copied into MyStitchPatternControl by LoadMe and read back from it by CloseMe, so the
    ''' browser's loaded state carries over between openings of this panel.
    ''' </summary>
    Public LoadedDialog As Boolean = False
    Public FileNameFromSelectDialog As String
    ''' <summary>
    ''' Set only by LoadMe, to the first selected graphic found; the other methods assume it is set
    ''' and never check it for Nothing.
    ''' </summary>
    Public MyCurrentGraphic As GraphicOject
    ''' <summary>
    ''' Index shared by MultiMotifsDataGrid rows and MultipleMotifsList, set by a cell click and 0
    ''' by default; each method that uses it checks its range first.
    ''' </summary>
    Public CurrentRow As Integer
    Public Rebuilding As Boolean = False
    ''' <summary>
    ''' Filled by UpdateDesign from the opened pattern's points, and only in single-motif mode;
    ''' SetOffsetButton_Click derives an offset from its X and Y.
    ''' </summary>
    Public MotifLength As PointF
    Public Event UpdatedFileNameTextBox()
    Public Use3DView As Boolean
    ''' <summary>
    ''' Pixels of room LoadMe keeps for this panel, measured from the right edge of SplitContainer1
    ''' (XDimension) and the bottom edge of SplitContainer2 (YDimension).
    ''' </summary>
    Public XDimension As Integer = 487
    Public YDimension As Integer = 410
    Public Sub CloseMe()
        ' With no active document nothing happens at all, so the handler added in LoadMe also
        ' stays attached.
        Dim MyStitchEditor As MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If Not IsNothing(MyStitchEditor) Then
            LoadedDialog = MyStitchPatternControl.LoadedDialog
            ' The current graphic is switched to MotifFill and its text-box values are written
            ' back only when a pattern file name is set. The text assignments to numeric
            ' properties rely on the implicit conversion that Option Strict Off allows.
            If MyStitchPatternControl.FileNameTextBox <> "" Then
                MyStitchEditor.UpdateStitchType(MyCurrentGraphic, "MotifFill")
                MyCurrentGraphic.StitchPatternFilename = MyStitchPatternControl.FileNameTextBox
                MyCurrentGraphic.Gap = GapTextBox.Text
                MyCurrentGraphic.Angle = AngleTextBox.Text
                MyCurrentGraphic.MotifOffsetY = MotifOffsetY.Text
                MyCurrentGraphic.PathNeedsUpdate = True
                MyCurrentGraphic.StitchesNeedUpdate = True
                MyStitchEditor.MyCanvasControl.RemoveAnchors(MyCurrentGraphic)
            End If
            ' Every other selected graphic receives the current graphic's settings, whatever the
            ' Selected/All radio buttons say. The ID comparison skips the source itself. Each
            ' target's motif list is passed through CopyClasses.CopyClass rather than assigned
            ' directly.
            For I = 0 To MyStitchEditor.MyCanvasControl.MyGraphicObjects.Count - 1
                Dim CurrentGraphic As GraphicOject = MyStitchEditor.MyCanvasControl.MyGraphicObjects.Item(I)
                If CurrentGraphic.Selected And CurrentGraphic.ID <> MyCurrentGraphic.ID Then
                    MyStitchEditor.UpdateStitchType(CurrentGraphic, "MotifFill")
                    CurrentGraphic.StitchPatternFilename = MyCurrentGraphic.StitchPatternFilename
                    CurrentGraphic.MotifAuto = MyCurrentGraphic.MotifAuto
                    CurrentGraphic.Gap = MyCurrentGraphic.Gap
                    CurrentGraphic.Angle = MyCurrentGraphic.Angle
                    CurrentGraphic.MotifOffsetY = MyCurrentGraphic.MotifOffsetY
                    CurrentGraphic.MultipleMotifs = MyCurrentGraphic.MultipleMotifs
                    CurrentGraphic.MultipleMotifsList = CopyClasses.CopyClass(MyCurrentGraphic.MultipleMotifsList)
                    CurrentGraphic.PathNeedsUpdate = True
                    CurrentGraphic.StitchesNeedUpdate = True
                    MyStitchEditor.MyCanvasControl.RemoveAnchors(CurrentGraphic)
                End If
            Next
            ' Saves the nudge increment typed in this panel so LoadMe shows it again next time.
            AppSettings.Defaults.TextSpaceIncrement = Val(SpacingIncrementTextBox.Text)
            ' Leaves the 3D preview, puts the property grid back in place of this panel, refreshes
            ' the grid, records an undo step and returns the top form to selection mode.
            MyTopForm.ThreeDButton.Checked = True
            MyTopForm.Unset3DView()
            SetPropertyControls("MyPropertyGrid")
            MyStitchEditor.MyCanvasControl.UpdatePropertyGrid()
            MyStitchEditor.MyCanvasControl.UpdateUndoBuffer(True)
            MyTopForm.SelectingItems()
            ' Pairs with the AddHandler in LoadMe; if it were skipped, each reload would add
            ' another subscription and one browser event would run UpdateFilenameTextBox several
            ' times.
            RemoveHandler MyStitchPatternControl.UpdatedFileNameTextBox, AddressOf UpdateFilenameTextBox
        End If
    End Sub
    Public Sub LoadMe()
        ' With no active document the controls are not filled and no handler is added.
        Dim MyDocument As MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If Not IsNothing(MyDocument) Then
            UpdateInstructionStatusBar(My.Resources.EditingMotifFill)
            Try
                ' Keeps the panel visible by limiting the splitter distance. For example, a width
                ' of 1200 gives a limit of 1200 − 487 = 713, so a distance of 900 becomes 713.
                If MyDocument.SplitContainer1.SplitterDistance > MyDocument.SplitContainer1.Width - XDimension Then
                    MyDocument.SplitContainer1.SplitterDistance = MyDocument.SplitContainer1.Width - XDimension
                End If
                If MyDocument.SplitContainer2.SplitterDistance > MyDocument.SplitContainer2.Height - YDimension Then
                    MyDocument.SplitContainer2.SplitterDistance = MyDocument.SplitContainer2.Height - YDimension
                End If
            Catch ex As Exception
            End Try
            ' Shows this panel and sets the browser to list .stipat pattern files.
            SetPropertyControls("MyMotifControl")
            MyStitchPatternControl.LoadedDialog = LoadedDialog
            MyStitchPatternControl.MyDialogType = "stipat"
            SpacingIncrementTextBox.Text = AppSettings.Defaults.TextSpaceIncrement
            ' Only the first selected graphic is loaded. If none is selected, MyCurrentGraphic
            ' keeps whatever value it had before and UpdateDialog is not called.
            For Each MyGraphicObject As GraphicOject In MyDocument.MyCanvasControl.MyGraphicObjects
                If MyGraphicObject.Selected = True Then
                    MyCurrentGraphic = MyGraphicObject
                    FileNameTextBox.Text = MyGraphicObject.StitchPatternFilename
                    MyStitchPatternControl.FileNameTextBox = FileNameTextBox.Text
                    Call UpdateDialog()
                    Exit For
                End If
            Next
            ' Refreshes the browser and highlights the row for the loaded file name; with no
            ' selection the name is whatever FileNameTextBox already held.
            MyStitchPatternControl.UpdateDialog()
            MyStitchPatternControl.HighlightRow(FileNameTextBox.Text)
            AddHandler MyStitchPatternControl.UpdatedFileNameTextBox, AddressOf UpdateFilenameTextBox
        End If
    End Sub
    ''' <summary>
    ''' Fills the controls from MyCurrentGraphic. MultipleMotifs decides which group box is visible
    ''' and which radio button is checked.
    ''' </summary>
    Public Sub UpdateDialog()
        GapTextBox.Text = MyCurrentGraphic.Gap
        AngleTextBox.Text = MyCurrentGraphic.Angle
        MotifOffsetY.Text = MyCurrentGraphic.MotifOffsetY
        DrawConnectionPathsCheckBox.Checked = MyCurrentGraphic.DrawConnectionPaths
        AlternateColumnsCheckBox.Checked = MyCurrentGraphic.AlternateColumns
        FlipStitchPatternCheckBox.Checked = MyCurrentGraphic.FlipStitchPattern
        If Not MyCurrentGraphic.MultipleMotifs Then
            SingleMotifGroupBox.Visible = True
            MultipleMotifsGroupBox.Visible = False
            SingleMotifRadioButton.Checked = True
            MultipleMotifRadioButton.Checked = False
        Else
            SingleMotifGroupBox.Visible = False
            MultipleMotifsGroupBox.Visible = True
            SingleMotifRadioButton.Checked = False
            MultipleMotifRadioButton.Checked = True
        End If
        ' The grid is rebuilt from the list on every call, so the row count always equals the list
        ' count afterward. Column layout: 0 is a one-based number, 1 the file name, 2 a thumbnail,
        ' 3–12 the numeric and flag settings. UpdateVariables reads the same column indexes, so
        ' the two must change together.
        MultiMotifsDataGrid.RowCount = MyCurrentGraphic.MultipleMotifsList.Count
        For A = 0 To MyCurrentGraphic.MultipleMotifsList.Count - 1
            MultiMotifsDataGrid.Rows(A).Height = 100
            MultiMotifsDataGrid(0, A).Value = A + 1
            MultiMotifsDataGrid(1, A).Value = MyCurrentGraphic.MultipleMotifsList(A).StitchPatternFilename
            ' A fresh 1×1 bitmap is handed to GetImage with the row's file name and then put into
            ' the thumbnail column.
            Dim AnImage As Bitmap = New Bitmap(1, 1)
            MyStitchPatternControl.GetImage(MyCurrentGraphic.MultipleMotifsList(A).StitchPatternFilename, AnImage)
            MultiMotifsDataGrid(2, A).Value = AnImage
            MultiMotifsDataGrid(3, A).Value = MyCurrentGraphic.MultipleMotifsList(A).Gap
            MultiMotifsDataGrid(4, A).Value = MyCurrentGraphic.MultipleMotifsList(A).MotifOffsetY
            MultiMotifsDataGrid(5, A).Value = MyCurrentGraphic.MultipleMotifsList(A).FlipStitchPattern
            MultiMotifsDataGrid(6, A).Value = MyCurrentGraphic.MultipleMotifsList(A).PatternAuto
            MultiMotifsDataGrid(7, A).Value = MyCurrentGraphic.MultipleMotifsList(A).PatternCount
            MultiMotifsDataGrid(8, A).Value = MyCurrentGraphic.MultipleMotifsList(A).PatternOffset
            MultiMotifsDataGrid(9, A).Value = MyCurrentGraphic.MultipleMotifsList(A).PatternScale
            MultiMotifsDataGrid(10, A).Value = MyCurrentGraphic.MultipleMotifsList(A).PatternScaleXEnd
            MultiMotifsDataGrid(11, A).Value = MyCurrentGraphic.MultipleMotifsList(A).PatternScaleY
            MultiMotifsDataGrid(12, A).Value = MyCurrentGraphic.MultipleMotifsList(A).PatternScaleYEnd
        Next
        ' Copies the 3D checkbox into the browser's Use3DView; UpdateVariables and
        ' ThreeDModeCheckBox_CheckedChanged do the same.
        If ThreeDModeCheckBox.Checked Then
            MyStitchPatternControl.Use3DView = True
        Else
            MyStitchPatternControl.Use3DView = False
        End If
    End Sub
    ''' <summary>
    ''' Writes the controls into MyCurrentGraphic without redrawing. The file name comes from the
    ''' browser, not from FileNameTextBox. MotifAuto and PatternAuto are set to True on every call.
    ''' </summary>
    Public Sub UpdateVariables()
        MyCurrentGraphic.StitchPatternFilename = MyStitchPatternControl.FileNameTextBox
        MyCurrentGraphic.Gap = GapTextBox.Text
        MyCurrentGraphic.Angle = AngleTextBox.Text
        MyCurrentGraphic.MotifOffsetY = MotifOffsetY.Text
        MyCurrentGraphic.DrawConnectionPaths = DrawConnectionPathsCheckBox.Checked
        MyCurrentGraphic.AlternateColumns = AlternateColumnsCheckBox.Checked
        MyCurrentGraphic.FlipStitchPattern = FlipStitchPatternCheckBox.Checked
        MyCurrentGraphic.MotifAuto = True
        MyCurrentGraphic.PatternAuto = True
        If Not MyCurrentGraphic.MultipleMotifs Then
            SingleMotifGroupBox.Visible = True
            MultipleMotifsGroupBox.Visible = False
            SingleMotifRadioButton.Checked = True
            MultipleMotifRadioButton.Checked = False
        Else
            SingleMotifGroupBox.Visible = False
            MultipleMotifsGroupBox.Visible = True
            SingleMotifRadioButton.Checked = False
            MultipleMotifRadioButton.Checked = True
        End If
        ' Reads back every grid row into the list entry with the same index, so the grid must have
        ' no more rows than the list has entries, as UpdateDialog ensures. EditedFormattedValue
        ' includes a cell edit still in progress. Val takes the leading number, so "12.5mm" gives
        ' 12.5 and "" gives 0.
        For A = 0 To MultiMotifsDataGrid.RowCount - 1
            MyCurrentGraphic.MultipleMotifsList(A).StitchPatternFilename = MultiMotifsDataGrid(1, A).EditedFormattedValue
            MyCurrentGraphic.MultipleMotifsList(A).Gap = Val(MultiMotifsDataGrid(3, A).EditedFormattedValue)
            MyCurrentGraphic.MultipleMotifsList(A).MotifOffsetY = Val(MultiMotifsDataGrid(4, A).EditedFormattedValue)
            MyCurrentGraphic.MultipleMotifsList(A).FlipStitchPattern = Val(MultiMotifsDataGrid(5, A).EditedFormattedValue)
            MyCurrentGraphic.MultipleMotifsList(A).PatternAuto = MultiMotifsDataGrid(6, A).EditedFormattedValue
            MyCurrentGraphic.MultipleMotifsList(A).PatternCount = Val(MultiMotifsDataGrid(7, A).EditedFormattedValue)
            MyCurrentGraphic.MultipleMotifsList(A).PatternOffset = Val(MultiMotifsDataGrid(8, A).EditedFormattedValue)
            MyCurrentGraphic.MultipleMotifsList(A).PatternScale = Val(MultiMotifsDataGrid(9, A).EditedFormattedValue)
            MyCurrentGraphic.MultipleMotifsList(A).PatternScaleXEnd = Val(MultiMotifsDataGrid(10, A).EditedFormattedValue)
            MyCurrentGraphic.MultipleMotifsList(A).PatternScaleY = Val(MultiMotifsDataGrid(11, A).EditedFormattedValue)
            MyCurrentGraphic.MultipleMotifsList(A).PatternScaleYEnd = Val(MultiMotifsDataGrid(12, A).EditedFormattedValue)
        Next
        If ThreeDModeCheckBox.Checked Then
            MyStitchPatternControl.Use3DView = True
        Else
            MyStitchPatternControl.Use3DView = False
        End If
    End Sub
    ''' <summary>
    ''' Closing is done only through this button's call to CloseMe.
    ''' </summary>
    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click
        Call CloseMe()
    End Sub
    Private Sub UpdateScreen()
        Dim MyDocument As MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If Not IsNothing(MyDocument) Then
            Try
                MyDocument.MyCanvasControl.UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
            Catch ex As Exception
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Centers the offset from MotifLength: X = 4 and Y = 10 give (10 − 4) / 2 = 3.
    ''' UpdateDesign(False) then reopens the pattern and recomputes MotifLength for the next click.
    ''' </summary>
    Private Sub SetOffsetButton_Click(sender As Object, e As EventArgs) Handles SetOffsetButton.Click
        MotifOffsetY.Text = (MotifLength.Y - MotifLength.X) / 2
        Call UpdateDesign(False)
        Call UpdateDialog()
    End Sub
    ''' <summary>
    ''' Pressing Enter in the offset, gap or angle box applies the change and refreshes the
    ''' controls. Exceptions are discarded so that a bad entry leaves the panel open.
    ''' </summary>
    Private Sub MotifOffsetY_KeyDown(sender As Object, e As KeyEventArgs) Handles MotifOffsetY.KeyDown
        If e.KeyCode = Keys.Enter Then
            Try
                Call UpdateDesign(False)
                Call UpdateDialog()
            Catch ex As Exception
            End Try
        End If
    End Sub
    Private Sub GapTextBox_KeyDown(sender As Object, e As KeyEventArgs) Handles GapTextBox.KeyDown
        If e.KeyCode = Keys.Enter Then
            Try
                Call UpdateDesign(False)
                Call UpdateDialog()
            Catch ex As Exception
            End Try
        End If
    End Sub
    Private Sub AngleTextBox_KeyDown(sender As Object, e As KeyEventArgs) Handles AngleTextBox.KeyDown
        If e.KeyCode = Keys.Enter Then
            Try
                Call UpdateDesign(False)
                Call UpdateDialog()
            Catch ex As Exception
            End Try
        End If
    End Sub
    ''' <summary>
    ''' After the user confirms, clears the cached thumbnails and names in AppSettings, sets the
    ''' browser's Rebuilding flag and empties its grid. DoEvents lets the emptied grid repaint
    ''' before UpdateDialog refills it.
    ''' </summary>
    Private Sub RebuildListButton_Click(sender As Object, e As EventArgs) Handles RebuildListButton.Click
        Dim MyResponse As MsgBoxResult = MsgBox("This is a long process are you sure.", MsgBoxStyle.YesNo)
        If MyResponse <> MsgBoxResult.Yes Then Exit Sub
        AppSettings.StitchPatternImage.Clear()
        AppSettings.StitchPatternImageName.Clear()
        MyStitchPatternControl.Rebuilding = True
        MyStitchPatternControl.CustomFileThumbnailGrid.RowCount = 0
        Application.DoEvents()
        MyStitchPatternControl.UpdateDialog()
    End Sub
    ''' <summary>
    ''' A file picked here follows the same path as a pick in the browser: the browser's file name
    ''' is set, then UpdateFilenameTextBox runs.
    ''' </summary>
    Private Sub BrowseButton_Click(sender As Object, e As EventArgs) Handles BrowseButton.Click
        Dim OpenFileIn1 As New OpenFileDialog()
        OpenFileIn1.Title = "Open stitch pattern files"
        OpenFileIn1.Filter = "Stitch Pattern files (*.stipat)|*.stipat"
        OpenFileIn1.InitialDirectory = CommonApplicationDataFolderLocation + "\StitchPatterns"
        If OpenFileIn1.ShowDialog = Windows.Forms.DialogResult.OK Then
            MyStitchPatternControl.FileNameTextBox = OpenFileIn1.FileName
            Call UpdateFilenameTextBox()
        End If
    End Sub
    ''' <summary>
    ''' Runs on the browser's UpdatedFileNameTextBox event and after Browse. The name is written
    ''' into the selected grid row before UpdateDesign, because UpdateDesign calls UpdateVariables,
    ''' which copies grid column 1 into that list entry.
    ''' </summary>
    Private Sub UpdateFilenameTextBox()
        Try
            FileNameTextBox.Text = MyStitchPatternControl.FileNameTextBox
            If CurrentRow >= 0 And CurrentRow < MyCurrentGraphic.MultipleMotifsList.Count Then
                MultiMotifsDataGrid(1, CurrentRow).Value = FileNameTextBox.Text
            End If
            Call UpdateDesign(False)
            Call UpdateDialog()
            MyStitchPatternControl.HighlightRow(FileNameTextBox.Text)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Only the mode flag and the controls change here; the drawing updates at the next
    ''' UpdateDesign or CloseMe.
    ''' </summary>
    Private Sub MultipleMotifRadioButton_MouseClick(sender As Object, e As MouseEventArgs) Handles MultipleMotifRadioButton.MouseClick
        MyCurrentGraphic.MultipleMotifs = True
        Call UpdateDialog()
    End Sub
    Private Sub SingleMotifRadioButton_MouseClick(sender As Object, e As MouseEventArgs) Handles SingleMotifRadioButton.MouseClick
        MyCurrentGraphic.MultipleMotifs = False
        Call UpdateDialog()
    End Sub
    ''' <summary>
    ''' The new list entry is seeded with the current graphic's single-motif settings, so it starts
    ''' as a copy of the single motif.
    ''' </summary>
    Private Sub AddMotifButton_Click(sender As Object, e As EventArgs) Handles AddMotifButton.Click
        With MyCurrentGraphic
            MyCurrentGraphic.MultipleMotifsList.Add(New MultipleMotifClass(.StitchPatternFilename, .Gap, .MotifOffsetY, .PatternAuto, .PatternCount, .PatternOffset, .PatternScale, .PatternScaleXEnd, .PatternScaleY, .PatternScaleYEnd, .FlipStitchPattern))
        End With
        Call UpdateDialog()
    End Sub
    ''' <summary>
    ''' Handles CellEndEdit despite its name. Each finished cell edit copies all controls into the
    ''' graphic without redrawing.
    ''' </summary>
    Private Sub MultiMotifsDataGrid_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles MultiMotifsDataGrid.CellEndEdit
        Call UpdateVariables()
    End Sub
    ''' <summary>
    ''' Row index −1 (the column header) is ignored. A row click selects it for Delete, Up, Down and
    ''' the nudge buttons, and highlights its pattern in the browser.
    ''' </summary>
    Private Sub MultiMotifsDataGrid_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles MultiMotifsDataGrid.CellMouseClick
        If e.RowIndex >= 0 Then
            CurrentRow = e.RowIndex
            FileNameTextBox.Text = MultiMotifsDataGrid(1, CurrentRow).EditedFormattedValue
            MyStitchPatternControl.HighlightRow(FileNameTextBox.Text)
        End If
    End Sub
    ''' <summary>
    ''' CurrentRow is not changed after removal; the range check in each later use covers an index
    ''' that now sits past the end.
    ''' </summary>
    Private Sub DeleteButton_Click(sender As Object, e As EventArgs) Handles DeleteButton.Click
        If CurrentRow >= 0 And CurrentRow < MyCurrentGraphic.MultipleMotifsList.Count Then
            MyCurrentGraphic.MultipleMotifsList.RemoveAt(CurrentRow)
            Call UpdateDialog()
        End If
    End Sub
    ''' <summary>
    ''' Row 0 cannot move up. For example, CurrentRow 2 in a list of 4 removes index 2 and inserts
    ''' the backup's item 2 at index 1. CurrentRow itself is not changed.
    ''' </summary>
    Private Sub UpButton_Click(sender As Object, e As EventArgs) Handles UpButton.Click
        If CurrentRow > 0 And CurrentRow < MyCurrentGraphic.MultipleMotifsList.Count Then
            Dim BackupValues As List(Of MultipleMotifClass) = CopyClasses.CopyClass(MyCurrentGraphic.MultipleMotifsList)
            MyCurrentGraphic.MultipleMotifsList.RemoveAt(CurrentRow)
            MyCurrentGraphic.MultipleMotifsList.Insert(CurrentRow - 1, BackupValues.Item(CurrentRow))
            Call UpdateDialog()
        End If
    End Sub
    ''' <summary>
    ''' The bound Count − 1 keeps the last row from moving down; otherwise the move mirrors
    ''' UpButton_Click with the insert at CurrentRow + 1.
    ''' </summary>
    Private Sub DownButton_Click(sender As Object, e As EventArgs) Handles DownButton.Click
        If CurrentRow >= 0 And CurrentRow < MyCurrentGraphic.MultipleMotifsList.Count - 1 Then
            Dim BackupValues As List(Of MultipleMotifClass) = CopyClasses.CopyClass(MyCurrentGraphic.MultipleMotifsList)
            MyCurrentGraphic.MultipleMotifsList.RemoveAt(CurrentRow)
            MyCurrentGraphic.MultipleMotifsList.Insert(CurrentRow + 1, BackupValues.Item(CurrentRow))
            Call UpdateDialog()
        End If
    End Sub
    ''' <summary>
    ''' Changing this checkbox changes only the browser's 3D flag; the canvas 3D view follows at the
    ''' next UpdateDesign.
    ''' </summary>
    Private Sub ThreeDModeCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles ThreeDModeCheckBox.CheckedChanged
        If ThreeDModeCheckBox.Checked Then
            MyStitchPatternControl.Use3DView = True
        Else
            MyStitchPatternControl.Use3DView = False
        End If
    End Sub
    ''' <summary>
    ''' True skips reopening the pattern file and goes straight to applying the settings and
    ''' redrawing.
    ''' </summary>
    Private Sub UpdateButton_Click(sender As Object, e As EventArgs) Handles UpdateButton.Click
        UpdateDesign(True)
        UpdateDialog()
    End Sub
    ''' <summary>
    ''' Applies the controls and redraws. When DesignOnly is False in single-motif mode, it resets
    ''' the stitch type, removes anchors, reopens the pattern and measures MotifLength; a pattern
    ''' with no points exits before any redraw.
    ''' </summary>
    Public Sub UpdateDesign(DesignOnly As Boolean)
        Dim MyDocument As MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If Not IsNothing(MyDocument) Then
            Try
                Call UpdateVariables()
                If Not DesignOnly Then
                    If Not MyCurrentGraphic.MultipleMotifs Then
                        MyDocument.UpdateStitchType(MyCurrentGraphic, "MotifFill")
                        MyDocument.MyCanvasControl.RemoveAnchors(MyCurrentGraphic)
                        OpenStitchPattern(MyCurrentGraphic)
                        If MyCurrentGraphic.StichObjectPoints.Count = 0 Then Exit Sub
                        MotifLength = GetPatternWidth(MyCurrentGraphic.StichObjectPoints)
                    End If
                End If
                MyCurrentGraphic.PathNeedsUpdate = True
                MyCurrentGraphic.StitchesNeedUpdate = True
                MyDocument.MyCanvasControl.DrawPathAlreadyCreated(MyCurrentGraphic, Nothing, Nothing, False)
                ' Settings are copied only to other selected graphics, even when All is checked;
                ' the All choice changes only which objects the 3D view draws.
                If SelectedRadioButton.Checked Or AllRadioButton.Checked Then
                    For I = 0 To MyDocument.MyCanvasControl.MyGraphicObjects.Count - 1
                        Dim CurrentGraphic As GraphicOject = MyDocument.MyCanvasControl.MyGraphicObjects.Item(I)
                        If CurrentGraphic.Selected And CurrentGraphic.ID <> MyCurrentGraphic.ID Then
                            MyDocument.UpdateStitchType(CurrentGraphic, "MotifFill")
                            CurrentGraphic.StitchPatternFilename = MyCurrentGraphic.StitchPatternFilename
                            CurrentGraphic.MotifAuto = MyCurrentGraphic.MotifAuto
                            CurrentGraphic.Gap = MyCurrentGraphic.Gap
                            CurrentGraphic.Angle = MyCurrentGraphic.Angle
                            CurrentGraphic.MotifOffsetY = MyCurrentGraphic.MotifOffsetY
                            CurrentGraphic.MultipleMotifs = MyCurrentGraphic.MultipleMotifs
                            CurrentGraphic.MultipleMotifsList = CopyClasses.CopyClass(MyCurrentGraphic.MultipleMotifsList)
                            CurrentGraphic.PathNeedsUpdate = True
                            CurrentGraphic.StitchesNeedUpdate = True
                            MyDocument.MyCanvasControl.RemoveAnchors(CurrentGraphic)
                            MyDocument.MyCanvasControl.DrawPathAlreadyCreated(CurrentGraphic, Nothing, Nothing, False)
                        End If
                    Next
                End If
                ' The 3D view is always unset first. With the checkbox on, it is redrawn for the
                ' selected objects or for all of them; with neither radio button checked, it stays
                ' off.
                If ThreeDModeCheckBox.Checked Then
                    Call StartUp.MyTopForm.Unset3DView(MyDocument.MyCanvasControl)
                    StartUp.MyTopForm.ThreeDButton.Checked = True
                    Dim AnImage As New Bitmap(1, 1)
                    If SelectedRadioButton.Checked Then Call StartUp.MyTopForm.SetAndDraw3DView(AnImage, MyDocument.MyCanvasControl, False, Enums.IsAllOrSelected.Selected)
                    If AllRadioButton.Checked Then Call StartUp.MyTopForm.SetAndDraw3DView(AnImage, MyDocument.MyCanvasControl, False, Enums.IsAllOrSelected.All)
                Else
                    Call StartUp.MyTopForm.Unset3DView(MyDocument.MyCanvasControl)
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Nudges change the selected row's Gap column (3) for right and left and its MotifOffsetY
    ''' column (4) for up and down by the increment box value. For example, gap 2 with increment 0.5
    ''' becomes 2.5. UpdateDesign(True) then copies the grid into the list and redraws without
    ''' reopening the pattern.
    ''' </summary>
    Private Sub NudgeRightButton_Click(sender As Object, e As EventArgs) Handles NudgeRightButton.Click
        If CurrentRow < 0 Or CurrentRow >= MultiMotifsDataGrid.RowCount Then Exit Sub
        AppSettings.Defaults.TextSpaceIncrement = Val(SpacingIncrementTextBox.Text)
        ' The + works numerically here because Option Strict Off lets the cell text convert to a
        ' number.
        MultiMotifsDataGrid(3, CurrentRow).Value = MultiMotifsDataGrid(3, CurrentRow).EditedFormattedValue + AppSettings.Defaults.TextSpaceIncrement
        Call UpdateDesign(True)
        Call UpdateDialog()
    End Sub
    Private Sub NudgeLeftButton_Click(sender As Object, e As EventArgs) Handles NudgeLeftButton.Click
        If CurrentRow < 0 Or CurrentRow >= MultiMotifsDataGrid.RowCount Then Exit Sub
        ' Same check, increment and redraw as the right nudge, but subtracting from the Gap
        ' column.
        AppSettings.Defaults.TextSpaceIncrement = Val(SpacingIncrementTextBox.Text)
        MultiMotifsDataGrid(3, CurrentRow).Value = MultiMotifsDataGrid(3, CurrentRow).EditedFormattedValue - AppSettings.Defaults.TextSpaceIncrement
        Call UpdateDesign(True)
        Call UpdateDialog()
    End Sub
    Private Sub NudgeUpButton_Click(sender As Object, e As EventArgs) Handles NudgeUpButton.Click
        If CurrentRow < 0 Or CurrentRow >= MultiMotifsDataGrid.RowCount Then Exit Sub
        ' Same as the other nudges, but adding the increment to the offset column.
        AppSettings.Defaults.TextSpaceIncrement = Val(SpacingIncrementTextBox.Text)
        MultiMotifsDataGrid(4, CurrentRow).Value = MultiMotifsDataGrid(4, CurrentRow).EditedFormattedValue + AppSettings.Defaults.TextSpaceIncrement
        Call UpdateDesign(True)
        Call UpdateDialog()
    End Sub
    Private Sub NudgeDownButton_Click(sender As Object, e As EventArgs) Handles NudgeDownButton.Click
        If CurrentRow < 0 Or CurrentRow >= MultiMotifsDataGrid.RowCount Then Exit Sub
        ' Same as the up nudge, but subtracting from the offset column.
        AppSettings.Defaults.TextSpaceIncrement = Val(SpacingIncrementTextBox.Text)
        MultiMotifsDataGrid(4, CurrentRow).Value = MultiMotifsDataGrid(4, CurrentRow).EditedFormattedValue - AppSettings.Defaults.TextSpaceIncrement
        Call UpdateDesign(True)
        Call UpdateDialog()
    End Sub
    ''' <summary>
    ''' Marks the help video as chosen and then asks the top form to play the motif-fill video.
    ''' </summary>
    Private Sub HelpVideoButton_Click(sender As Object, e As EventArgs) Handles HelpVideoButton.Click
        MyTopForm.HelpVideoSelected = True
        Call MyTopForm.RunHelpVideo("QuickMotifFill")
    End Sub
    ''' <summary>
    ''' Opens the file shown in FileNameTextBox in the main form; an empty name does nothing. In
    ''' multi-motif mode this is the file of the last clicked grid row.
    ''' </summary>
    Private Sub EditButton_Click(sender As Object, e As EventArgs) Handles EditButton.Click
        Dim MyMotifFileName As String = FileNameTextBox.Text
        If MyMotifFileName <> "" Then
            MyTopForm.OpenFile(MyMotifFileName)
        End If
    End Sub
End Class
