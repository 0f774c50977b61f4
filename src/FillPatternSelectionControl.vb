' Lets the user pick a fill pattern file and adjust angle, X and Y offsets and pattern increment
' for the selected shapes of the active document, with a live 3D preview. LoadMe copies the first
' selected shape's fill values into the text boxes, narrows the document's split panes to fit,
' fills the thumbnail grid through UpdateMe and highlights the current file. Thumbnails are cached
' in StartUp.AppSettings as two parallel lists: bitmaps, and keys made of the full path, Chr(31)
' and the last write time. Missing thumbnails are drawn on this control's own CanvasControl1. The
' adjust buttons change a text box and call UpdateDesign, which clamps the values, writes them to
' every selected shape and redraws; CloseMe hands the values to the canvas and returns either to
' the lettering control or to the property grid.
Imports EmbroideryWare

Public Class FillPatternSelectionControl
    Inherits System.Windows.Forms.UserControl
    ''' <summary>
    ''' Stays False until UpdateMe finishes its first full grid build, so the first UpdateMe call
    ''' after creation always rebuilds the grid.
    ''' </summary>
    Public LoadedDialog As Boolean = False
    ''' <summary>
    ''' Set by RebuildListButton so UpdateMe ignores cached bitmaps and skips the wait message;
    ''' UpdateMe resets it after rebuilding.
    ''' </summary>
    Public Rebuilding As Boolean = False
    Public FileNameFromSelectDialog As String
    ''' <summary>
    ''' Pane size in pixels that LoadMe keeps free for this control. Example: SplitContainer1 width
    ''' 1200 and splitter at 900; 900 &gt; 1200 - 431 = 769, so the splitter moves to 769.
    ''' </summary>
    Public XDimension As Integer = 431
    Public YDimension As Integer = 454
    Public ControlContext As String = ""
    ''' <summary>
    ''' When True, CloseMe goes back to the lettering file selection control instead of the property
    ''' grid, and clears this flag.
    ''' </summary>
    Public CameFromLettingControl As Boolean = False


    ''' <summary>
    ''' Does nothing when there is no active MyDocument; any exception is swallowed, so later steps
    ''' are skipped silently.
    ''' </summary>
    Public Sub LoadMe()
        Dim MyDoc As MyDocument = CType(StartUp.MyTopForm.ActiveMdiChild, MyDocument)
        If Not IsNothing(MyDoc) Then
            Try

                StartUp.MyTopForm.DeselectToolBoxes()
                MyDoc.MyCanvasControl.CurrentMode = "LinearPatternMode"
                UpdateInstructionStatusBar(My.Resources.EditFillFileName)
                SetPropertyControls("MyFillPatternSelectionControl")

                ' Only the first selected shape is read because of Exit For; with no selection the
                ' text boxes keep their previous values.
                For Each MyGraphicObject In MyDoc.MyCanvasControl.MyGraphicObjects
                    If MyGraphicObject.Selected Then
                        AngleTextBox.Text = MyGraphicObject.Angle
                        FileNameTextBox.Text = MyGraphicObject.Filename
                        FillOffsetXTextBox.Text = MyGraphicObject.FillOffsetX
                        FillOffsetYTextBox.Text = MyGraphicObject.FillOffsetY
                        FillPatternIncXTextBox.Text = MyGraphicObject.PatternIncX
                        Exit For
                    End If
                Next

                ' Splitter failures are caught separately so the grid is still loaded if a pane
                ' cannot be resized.
                Try
                    If MyDoc.SplitContainer1.SplitterDistance > (MyDoc.SplitContainer1.Width - XDimension) Then
                        MyDoc.SplitContainer1.SplitterDistance = MyDoc.SplitContainer1.Width - XDimension
                    End If
                    If MyDoc.SplitContainer2.SplitterDistance > (MyDoc.SplitContainer2.Height - YDimension) Then
                        MyDoc.SplitContainer2.SplitterDistance = MyDoc.SplitContainer2.Height - YDimension
                    End If
                Catch ex As Exception
                End Try

                ' The grid must be filled before HighlightRow, which searches its rows by file
                ' name.
                UpdateMe()
                HighlightRow(FileNameTextBox.Text)

            Catch ex As Exception
            End Try
        End If
    End Sub

    Public Sub CloseMe()
        Dim MyDoc As MyDocument = CType(StartUp.MyTopForm.ActiveMdiChild, MyDocument)
        If Not IsNothing(MyDoc) Then
            Try
                ' Clamping first ensures the canvas receives offsets of at least 0 and an
                ' increment of at least 1. Val reads only the leading number, so text such as
                ' "abc" becomes 0.
                CheckTheRangeOfTheSettings()
                FileNameFromSelectDialog = FileNameTextBox.Text
                MyDoc.MyCanvasControl.AngleFromFillPatternDialog = Val(AngleTextBox.Text)
                MyDoc.MyCanvasControl.FillOffsetXFromPatternDialog = Val(FillOffsetXTextBox.Text)
                MyDoc.MyCanvasControl.FillOffsetYFromFillPatternDialog = Val(FillOffsetYTextBox.Text)
                MyDoc.MyCanvasControl.FillPatternIncXFromFillPatternDialog = Val(FillPatternIncXTextBox.Text)
                MyDoc.MyCanvasControl.ValuesSetInFillPatternDialog = True
                StartUp.MyTopForm.ThreeDButton.Checked = True
                StartUp.MyTopForm.Unset3DView()
                ' Returning to the lettering control reloads it and refreshes its 3D view;
                ' otherwise the property grid is shown again and item selection resumes.
                If CameFromLettingControl Then
                    MyDoc.MyFillPatternSelectionControl.CameFromLettingControl = False
                    MyDoc.MyLetteringFileSelectionControl.LoadMe()
                    MyDoc.MyLetteringFileSelectionControl.Update3DView()
                Else
                    SetPropertyControls("MyPropertyGrid")
                    StartUp.MyTopForm.SelectingItems()
                End If


            Catch ex As Exception
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Opens in the FillPatterns folder under the common application data location. On OK the
    ''' chosen file is applied to the selected shapes at once; Cancel changes nothing.
    ''' </summary>
    Private Sub BrowseButton_Click(sender As Object, e As EventArgs) Handles BrowseButton.Click
        Dim MyOpenFileDialog As New OpenFileDialog
        MyOpenFileDialog.Title = "Open fill pattern files"
        MyOpenFileDialog.Filter = "Fill Pattern files (*.filpat)|*.filpat"
        MyOpenFileDialog.InitialDirectory = StartUp.CommonApplicationDataFolderLocation & "\FillPatterns"
        If MyOpenFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Me.FileNameTextBox.Text = MyOpenFileDialog.FileName
            UpdateDesign(FileNameTextBox.Text)
        End If
    End Sub

    ''' <summary>
    ''' Two passes over the FillPatterns folder. The first checks whether the cache still matches
    ''' the folder. The second, run only when needed, fills the grid and renders any thumbnail that
    ''' is not cached.
    ''' </summary>
    Private Sub UpdateMe()
        Try
            Dim dirinfo As System.IO.DirectoryInfo = My.Computer.FileSystem.GetDirectoryInfo(StartUp.CommonApplicationDataFolderLocation & "\FillPatterns\")

            Dim MyGraphicsObject As New GraphicOject

            Dim FileCount As Integer
            Dim RowCount As Integer = 0
            Dim FileIndex As Integer = 0
            Dim NeedsUpdate As Boolean = False
            Dim MyImage As Bitmap
            Dim i As Integer = 0
            Dim Dirty As Boolean = False
            Dim Warned As Boolean = False
            Dim MyFiles() As System.IO.FileInfo
            MyFiles = dirinfo.GetFiles

            FileCount = 0
            RowCount = 0
            ' Compares each .filpat key, in folder order, with the cached key at the same index.
            ' Any mismatch clears the whole cache. Any exception from the lookup, such as an index
            ' past the end of a shorter cache, clears it as well.
            For j = 0 To MyFiles.Count - 1
                If MyFiles(j).Extension = ".filpat" Then
                    Try
                        If MyFiles(j).FullName & Chr(31).ToString & MyFiles(j).LastWriteTime.ToString <>
                                        StartUp.AppSettings.FillPatternImageName(FileIndex) Then
                            StartUp.AppSettings.FillPatternImage.Clear()
                            StartUp.AppSettings.FillPatternImageName.Clear()
                            Dirty = True
                        End If
                    Catch ex As Exception
                        StartUp.AppSettings.FillPatternImage.Clear()
                        StartUp.AppSettings.FillPatternImageName.Clear()
                        Dirty = True
                    End Try

                    FileIndex += 1
                End If
            Next
            ' Rebuilds when the file count differs from the cache, a key differed, or this is the
            ' first load. After a clear the cache count is 0, so any folder holding .filpat files
            ' forces a rebuild.
            If FileIndex <> StartUp.AppSettings.FillPatternImageName.Count Or Dirty Or Not LoadedDialog Then
                For j = 0 To MyFiles.Count - 1
                    If MyFiles(j).Extension = ".filpat" Then
                        MyImage = New Bitmap(1, 1)
                        ' GetImage returns Nothing on a miss and sets i only on a hit.
                        GetImage(MyFiles(j).FullName & Chr(31).ToString & MyFiles(j).LastWriteTime.ToString, MyImage, i)
                        GC.Collect()
                        GC.WaitForPendingFinalizers()
                        NeedsUpdate = True
                        ' During a rebuild every cached bitmap is discarded, so each file is drawn
                        ' again.
                        If Rebuilding Then
                            MyImage = Nothing
                        End If
                        If IsNothing(MyImage) Then
                            ' The wait message is shown at most once per pass, and never during a
                            ' user-started rebuild.
                            If Not Warned And Not Rebuilding Then
                                MsgBox("The fill files are being updated please wait.", vbOKOnly)
                                Warned = True
                            End If

                            ' Draws a 200 by 200 square made of four EndPoints as a Fill shape
                            ' with angle 0 and color index 12. Its Filename is set to the pattern,
                            ' the same property UpdateDesign sets. The square is selected, zoomed
                            ' to fit and rendered in 3D into MyImage. A copy of the result is then
                            ' appended to the cache under this file's key.
                            Try
                                Dim MyGraphicObjectList As New List(Of GraphicOject)
                                StartUp.MyTopForm.Open(MyFiles(j).FullName, MyGraphicObjectList)
                                CanvasControl1.MyGraphicObjects.Clear()
                                CanvasControl1.UpdateUndoBuffer(False, True)
                                CanvasControl1.MyCurrentGraphObject = GraphicFunctions.CreateNewGraphObject()
                                CanvasControl1.MyCurrentGraphObject.AddStitchesToLines = True
                                CanvasControl1.MyCurrentGraphObject.LetteringText = MyFiles(j).Name
                                CanvasControl1.MyCurrentGraphObject.Filename = MyFiles(j).FullName
                                CanvasControl1.MyCurrentGraphObject.PathPoints.Add(New PointF(0, 0))
                                CanvasControl1.MyCurrentGraphObject.PointTypes.Add("EndPoint") 'The particular point types
                                CanvasControl1.MyCurrentGraphObject.NodeSnaps.Add(New NodeSnapsClass())
                                CanvasControl1.MyCurrentGraphObject.PathPoints.Add(New PointF(0, 200))
                                CanvasControl1.MyCurrentGraphObject.PointTypes.Add("EndPoint") 'The particular point types
                                CanvasControl1.MyCurrentGraphObject.NodeSnaps.Add(New NodeSnapsClass())
                                CanvasControl1.MyCurrentGraphObject.PathPoints.Add(New PointF(200, 200))
                                CanvasControl1.MyCurrentGraphObject.PointTypes.Add("EndPoint") 'The particular point types
                                CanvasControl1.MyCurrentGraphObject.NodeSnaps.Add(New NodeSnapsClass())
                                CanvasControl1.MyCurrentGraphObject.PathPoints.Add(New PointF(200, 0))
                                CanvasControl1.MyCurrentGraphObject.PointTypes.Add("EndPoint") 'The particular point types
                                CanvasControl1.MyCurrentGraphObject.NodeSnaps.Add(New NodeSnapsClass())
                                CanvasControl1.MyCurrentGraphObject.Angle = 0
                                CanvasControl1.MyCurrentGraphObject.TypeOfStichLine = "Fill"
                                CanvasControl1.MyCurrentGraphObject.ColorNumber = 12
                                CanvasControl1.MyCurrentGraphObject.Color = GetColorFromIndex(12)
                                CanvasControl1.MyCurrentGraphObject.PathNeedsUpdate = True
                                CanvasControl1.MyCurrentGraphObject.StitchesNeedUpdate = True
                                CanvasControl1.CurrentMode = "Creating"
                                StartUp.MyTopForm.Unset3DView(CanvasControl1)
                                StartUp.MyTopForm.DoneDrawingAddGraphicToList(CanvasControl1, False, True, True)
                                CanvasControl1.MyGraphicObjects(0).Selected = True
                                StartUp.MyTopForm.ZoomToFit(CanvasControl1)
                                StartUp.MyTopForm.SetAndDraw3DView(MyImage, CanvasControl1)

                                SaveImage(MyFiles(j).FullName & Chr(31).ToString & MyFiles(j).LastWriteTime.ToString,
                                    CType(CopyClasses.CopyBySerialization(MyImage), Bitmap))

                            Catch ex As Exception
                                ' If rendering fails, no grid row is added for this file.
                                NeedsUpdate = False
                            End Try
                        End If

                        If NeedsUpdate Then
                            ' The second lookup sets i to this file's cache index. The row is
                            ' written at index i, so grid rows line up with cache entries, which
                            ' CellContentClick relies on.
                            GetImage(MyFiles(j).FullName & Chr(31).ToString & MyFiles(j).LastWriteTime.ToString, MyImage, i)
                            CustomFileThumbnailGrid.RowCount = RowCount + 1
                            Dim FileNameOnly() As String = Split(MyFiles(j).FullName, "\")
                            ' Only the last path segment is shown; HighlightRow matches against
                            ' this text.
                            CustomFileThumbnailGrid(0, i).Value = FileNameOnly.Last
                            CustomFileThumbnailGrid(1, i).Value = CopyClasses.CopyBySerialization(MyImage)
                            RowCount += 1
                        End If
                    End If
                Next
                LoadedDialog = True
                Rebuilding = False
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Linear search by exact key. It returns a copy, so changes by the caller never reach the
    ''' cache. On a miss MyImage is Nothing and FoundAt is left unchanged.
    ''' </summary>
    Private Sub GetImage(FileName As String, ByRef MyImage As Bitmap, ByRef FoundAt As Integer)
        MyImage = Nothing
        For i = 0 To StartUp.AppSettings.FillPatternImage.Count - 1
            If FileName = StartUp.AppSettings.FillPatternImageName(i) Then
                MyImage = CType(CopyClasses.CopyBySerialization(StartUp.AppSettings.FillPatternImage(i)), Bitmap)
                FoundAt = i
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Both lists are appended together, which keeps image and key at the same index.
    ''' </summary>
    Private Sub SaveImage(FileName As String, MyImage As Bitmap)
        StartUp.AppSettings.FillPatternImage.Add(CopyClasses.CopyBySerialization(MyImage))
        StartUp.AppSettings.FillPatternImageName.Add(FileName)
    End Sub

    Private Sub CustomFileThumbnailGrid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles CustomFileThumbnailGrid.CellContentClick
        ' Header clicks have row index -1 and are ignored.
        If e.RowIndex < 0 Then Exit Sub
        ' The key is split at Chr(31); its first part is the full path.
        Dim words() As String = Split(StartUp.AppSettings.FillPatternImageName(e.RowIndex), Chr(31))
        FileNameTextBox.Text = words(0)
        HighlightRow(FileNameTextBox.Text)
        UpdateDesign(FileNameTextBox.Text)
    End Sub

    ''' <summary>
    ''' Matches only the file name, the last segment after "\", against column 0. The first match is
    ''' selected and scrolled into view; with no match the selection stays cleared.
    ''' </summary>
    Public Sub HighlightRow(FileNameTextBox As String)
        Dim HighlightName() As String = Split(FileNameTextBox, "\")
        CustomFileThumbnailGrid.ClearSelection()
        For I = 0 To CustomFileThumbnailGrid.Rows.Count - 1
            If HighlightName.Last = CustomFileThumbnailGrid.Item(0, I).Value Then
                CustomFileThumbnailGrid.Rows(I).Selected = True
                CustomFileThumbnailGrid.FirstDisplayedScrollingRowIndex = I
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Clamps the text values, then writes the file name and all four values to every selected
    ''' shape. One undo buffer update follows the loop, not one per shape. Nothing happens without
    ''' an active document.
    ''' </summary>
    Private Sub UpdateDesign(Filename As String)
        Dim MyDoc As MyDocument = CType(StartUp.MyTopForm.ActiveMdiChild, MyDocument)
        If Not IsNothing(MyDoc) Then
            Try
                CheckTheRangeOfTheSettings()
                Dim i As Integer
                For i = 0 To MyDoc.MyCanvasControl.MyGraphicObjects.Count - 1
                    Dim MyObject As GraphicOject = MyDoc.MyCanvasControl.MyGraphicObjects(i)
                    If MyObject.Selected Then
                        MyObject.Filename = Filename
                        MyObject.Angle = CSng(Val(AngleTextBox.Text))
                        MyObject.FillOffsetX = CSng(Val(FillOffsetXTextBox.Text))
                        MyObject.FillOffsetY = CSng(Val(FillOffsetYTextBox.Text))
                        MyObject.PatternIncX = CSng(Val(FillPatternIncXTextBox.Text))
                        MyDoc.MyCanvasControl.SetGraphicUpdateFlags(MyObject)
                    End If
                Next
                MyDoc.MyCanvasControl.UpdateUndoBuffer(False, False)

                ' With the 3D box checked, the preview draws only the selected shapes when
                ' SelectedRadioButton is checked, otherwise all shapes. Unchecked, the 3D view is
                ' simply cleared.
                If ThreeDModeCheckBox.Checked Then
                    StartUp.MyTopForm.Unset3DView(MyDoc.MyCanvasControl)
                    StartUp.MyTopForm.ThreeDButton.Checked = True
                    Dim PreviewBitmap As New Bitmap(1, 1)
                    ' ObjectsToDraw is Selected when only the selected shapes are previewed, All when all
                    ' shapes are.
                    Dim ObjectsToDraw As Integer = Enums.IsAllOrSelected.All
                    If SelectedRadioButton.Checked Then ObjectsToDraw = Enums.IsAllOrSelected.Selected
                    StartUp.MyTopForm.SetAndDraw3DView(PreviewBitmap, MyDoc.MyCanvasControl, False, ObjectsToDraw)
                Else
                    StartUp.MyTopForm.Unset3DView(MyDoc.MyCanvasControl)
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Offsets are kept at 0 or more and the increment at 1 or more. Example: increment "0.5"
    ''' becomes "1" and offset "-3" becomes "0". Angle has no limit. Non-numeric text is left as it
    ''' is, because Val gives 0, which passes both checks.
    ''' </summary>
    Public Sub CheckTheRangeOfTheSettings()
        If Val(FillOffsetXTextBox.Text) < 0 Then FillOffsetXTextBox.Text = "0"
        If Val(FillOffsetYTextBox.Text) < 0 Then FillOffsetYTextBox.Text = "0"
        If Val(FillPatternIncXTextBox.Text) < 1 Then FillPatternIncXTextBox.Text = "1"
    End Sub

    Private Sub RebuildListButton_Click(sender As Object, e As EventArgs) Handles RebuildListButton.Click
        Dim result As MsgBoxResult = MsgBox("This is a long process are you sure.", vbYesNo)
        If result = vbYes Then
            ' Clearing the cache and the grid makes the cache count 0, so UpdateMe takes its
            ' rebuild branch even after LoadedDialog is set.
            StartUp.AppSettings.FillPatternImage.Clear()
            StartUp.AppSettings.FillPatternImageName.Clear()
            CustomFileThumbnailGrid.RowCount = 0
            ' Lets the emptied grid repaint before the long render loop starts.
            Application.DoEvents()
            Rebuilding = True
            UpdateMe()
        End If
    End Sub

    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click
        CloseMe()
    End Sub

    Private Sub RotateCounterClockwiseButton_Click(sender As Object, e As EventArgs) Handles RotateCounterClockwiseButton.Click
        ' Each click turns the pattern by one unit, counter-clockwise as +1; the clockwise button
        ' subtracts 1.
        AngleTextBox.Text = Val(AngleTextBox.Text) + 1
        UpdateDesign(FileNameTextBox.Text)
    End Sub

    Private Sub RotateClockwiseButton_Click(sender As Object, e As EventArgs) Handles RotateClockwiseButton.Click
        AngleTextBox.Text = Val(AngleTextBox.Text) - 1
        UpdateDesign(FileNameTextBox.Text)
    End Sub


    ''' <summary>
    ''' Only clears the current 3D preview; the next UpdateDesign redraws it according to the box's
    ''' new state.
    ''' </summary>
    Private Sub ThreeDModeCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles ThreeDModeCheckBox.CheckedChanged
        Dim MyDoc As MyDocument = CType(StartUp.MyTopForm.ActiveMdiChild, MyDocument)
        If Not IsNothing(MyDoc) Then
            StartUp.MyTopForm.Unset3DView(MyDoc.MyCanvasControl)
        End If
    End Sub

    Private Sub UpdateButton_Click(sender As Object, e As EventArgs) Handles UpdateButton.Click
        UpdateDesign(FileNameTextBox.Text)
    End Sub

    Private Sub FillPatternIncLeftButton_Click(sender As Object, e As EventArgs) Handles FillPatternIncLeftButton.Click
        ' A decrement to 0 or below is raised back to 1 by the clamp inside UpdateDesign.
        FillPatternIncXTextBox.Text = Val(FillPatternIncXTextBox.Text) - 1
        UpdateDesign(FileNameTextBox.Text)
    End Sub

    Private Sub FillPatternIncRightButton_Click(sender As Object, e As EventArgs) Handles FillPatternIncRightButton.Click
        FillPatternIncXTextBox.Text = Val(FillPatternIncXTextBox.Text) + 1
        UpdateDesign(FileNameTextBox.Text)
    End Sub

    Private Sub FillOffsetXLeftButton_Click(sender As Object, e As EventArgs) Handles FillOffsetXLeftButton.Click
        ' Going below 0 is undone by the clamp in UpdateDesign.
        FillOffsetXTextBox.Text = Val(FillOffsetXTextBox.Text) - 1
        UpdateDesign(FileNameTextBox.Text)
    End Sub

    Private Sub FillOffsetXRightButton_Click(sender As Object, e As EventArgs) Handles FillOffsetXRightButton.Click
        FillOffsetXTextBox.Text = Val(FillOffsetXTextBox.Text) + 1
        UpdateDesign(FileNameTextBox.Text)
    End Sub

    ''' <summary>
    ''' The Down button adds 1 to the Y offset, and the Up handler below subtracts 1.
    ''' </summary>
    Private Sub FillOffsetYLeftButton_Click(sender As Object, e As EventArgs) Handles FillOffsetYDownButton.Click
        FillOffsetYTextBox.Text = Val(FillOffsetYTextBox.Text) + 1
        UpdateDesign(FileNameTextBox.Text)
    End Sub

    Private Sub FillOffsetYRightButton_Click(sender As Object, e As EventArgs) Handles FillOffsetYUpButton.Click
        FillOffsetYTextBox.Text = Val(FillOffsetYTextBox.Text) - 1
        UpdateDesign(FileNameTextBox.Text)
    End Sub

    ''' <summary>
    ''' The flag is set before RunHelpVideo is called with this control's name.
    ''' </summary>
    Private Sub HelpVideoButton_Click(sender As Object, e As EventArgs) Handles HelpVideoButton.Click
        StartUp.MyTopForm.HelpVideoSelected = True
        StartUp.MyTopForm.RunHelpVideo("FillPatternSelectionControl")
    End Sub
End Class
