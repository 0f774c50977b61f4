' Lets the user choose an edge pattern file and applies it to the selected objects of the active
' drawing. LoadMe makes room for the panel and fills the file name from the first selected object.
' It also sets the embedded pattern list to edge pattern files and subscribes to its file-name
' event. Picking in that list, browsing or pressing Update each send the name through
' UpdateDesign, which rewrites every selected object and redraws the preview. CloseMe applies the
' final name, restores the property grid, records an undo step and unsubscribes, so LoadMe and
' CloseMe must be called in pairs.
Imports EmbroideryWare

Public Class EdgePatternSelectionControl
    ''' <summary>
    ''' Handed to the pattern list in LoadMe and read back from it in CloseMe, so the list's loaded
    ''' state carries over to the next opening.
    ''' </summary>
    Public LoadedDialog As Boolean = False
    Public FileNameFromSelectDialog As String
    ''' <summary>
    ''' Room in pixels the panel needs beside and below the canvas. For example, with a container
    ''' 1200 wide and its splitter at 1000, LoadMe moves the splitter to 1200 - 391 = 809.
    ''' </summary>
    Public XDimension As Integer = 391
    Public YDimension As Integer = 321
    ''' <summary>
    ''' Close this interface
    ''' </summary>
    Public Sub CloseMe()
        ' Does nothing when no drawing is open, so the name, the design and the event subscription
        ' are left as they were.
        Dim MyDrawing As MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If IsNothing(MyDrawing) = True Then
            Return
        End If

        FileNameFromSelectDialog = FileNameTextBox.Text

        ' Read back before the handler is removed, so the next LoadMe passes the list the same
        ' state.
        LoadedDialog = MyStitchPatternControl.LoadedDialog
        UpdateDesign(FileNameTextBox.Text)
        StartUp.MyTopForm.ThreeDButton.Checked = True
        StartUp.MyTopForm.Unset3DView()
        SetPropertyControls("MyPropertyGrid")
        MyDrawing.MyCanvasControl.UpdatePropertyGrid()

        ' Recorded after UpdateDesign, so the undo step holds the drawing with the new pattern
        ' applied.
        MyDrawing.MyCanvasControl.UpdateUndoBuffer(True, False)
        StartUp.MyTopForm.SelectingItems()

        ' Removes the handler LoadMe adds; otherwise each reopening adds another handler, and one
        ' pick would run UpdateDesign several times.
        RemoveHandler MyStitchPatternControl.UpdatedFileNameTextBox, AddressOf UpdateFilenameTextBox
    End Sub

    ''' <summary>
    ''' Initialize and load this interface
    ''' </summary>
    Public Sub LoadMe()
        Dim MyDrawing As MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If IsNothing(MyDrawing) = True Then
            Return
        End If
        UpdateInstructionStatusBar(My.Resources.Resources.EditingEdgePattern)
        Try
            ' display what we want
            If MyDrawing.SplitContainer1.SplitterDistance > MyDrawing.SplitContainer1.Width - XDimension Then
                MyDrawing.SplitContainer1.SplitterDistance = MyDrawing.SplitContainer1.Width - XDimension
            End If
            If MyDrawing.SplitContainer2.SplitterDistance > MyDrawing.SplitContainer2.Height - YDimension Then
                MyDrawing.SplitContainer2.SplitterDistance = MyDrawing.SplitContainer2.Height - YDimension
            End If
        Catch ex As Exception
            '
            ' may not have initialized
            '
        End Try
        SetPropertyControls("MyEdgePatternSelectionControl")
        ' Selects which file type the list shows; it matches the extension in BrowseButton's
        ' filter.
        MyStitchPatternControl.MyDialogType = "edgpat"
        MyStitchPatternControl.LoadedDialog = LoadedDialog
        ' Only the first selected object's file name is shown, even if other selected objects use
        ' different ones.
        For Each ThisDrawing As GraphicOject In MyDrawing.MyCanvasControl.MyGraphicObjects
            If ThisDrawing.Selected = True Then
                FileNameTextBox.Text = ThisDrawing.EdgePatternFilename
                Exit For
            End If
        Next
        MyStitchPatternControl.UpdateDialog()
        ' Runs after UpdateDialog so the row for the current name already exists to highlight.
        MyStitchPatternControl.HighlightRow(FileNameTextBox.Text)
        AddHandler MyStitchPatternControl.UpdatedFileNameTextBox, AddressOf UpdateFilenameTextBox
    End Sub

    Private Sub BrowseButton_Click(sender As Object, e As EventArgs) Handles BrowseButton.Click
        Using openFileDialog1 As OpenFileDialog = New OpenFileDialog()

            openFileDialog1.Title = "Open edge pattern files"
            openFileDialog1.Filter = "Stitch Pattern files (*.edgpat)|*.edgpat"
            ' Browsing starts in the FillPatterns folder under the shared application data
            ' location.
            openFileDialog1.InitialDirectory = StartUp.CommonApplicationDataFolderLocation + "\FillPatterns"

            If (openFileDialog1.ShowDialog() = DialogResult.OK) Then
                FileNameTextBox.Text = openFileDialog1.FileName
                UpdateDesign(FileNameTextBox.Text)
            End If
        End Using
    End Sub

    Private Sub RebuildListButton_Click(sender As Object, e As EventArgs) Handles RebuildListButton.Click
        Dim answer = MsgBox("This is a long process are you sure.", vbYesNo)
        If answer <> vbYes Then
            Exit Sub
        End If

        ' force a reload latter on
        StartUp.AppSettings.EdgePatternImage.Clear()
        StartUp.AppSettings.EdgePatternImageName.Clear()
        ' With the cached images cleared and the grid emptied, DoEvents lets the empty grid
        ' repaint before the long rebuild in UpdateDialog starts.
        MyStitchPatternControl.Rebuilding = True
        MyStitchPatternControl.CustomFileThumbnailGrid.RowCount = 0
        Application.DoEvents()
        MyStitchPatternControl.UpdateDialog()
    End Sub

    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click
        CloseMe()
    End Sub

    Private Sub FontSelectionControl_Invalidated(sender As Object, e As InvalidateEventArgs)
        FileNameTextBox.Text = MyStitchPatternControl.FileNameTextBox
    End Sub

    ''' <summary>
    ''' Runs when the list reports a new choice, so picking a row applies it to the design at once.
    ''' </summary>
    Private Sub UpdateFilenameTextBox()
        FileNameTextBox.Text = MyStitchPatternControl.FileNameTextBox
        UpdateDesign(FileNameTextBox.Text)
    End Sub

    ''' <summary>
    ''' Applies the file to every selected object, then refreshes the preview. An exception ends
    ''' the update with its message.
    ''' </summary>
    Public Sub UpdateDesign(Filename As String)
        Dim MyDrawing As MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If IsNothing(MyDrawing) = True Then
            Return
        End If
        Try
            For X = 0 To MyDrawing.MyCanvasControl.MyGraphicObjects.Count - 1
                Dim GraphicObject = MyDrawing.MyCanvasControl.MyGraphicObjects(X)
                If GraphicObject.Selected = True Then
                    GraphicObject.EdgePatternFilename = Filename
                    Dim MyGraphicsList As New List(Of GraphicOject)
                    ' Open fills MyGraphicsList with the objects read from the pattern file.
                    StartUp.MyTopForm.Open(GraphicObject.EdgePatternFilename, MyGraphicsList)
                    ' The pattern type comes from the first object read from the file. If the file
                    ' gives no objects, this index throws, the catch below shows the error and ends
                    ' the loop, and later selected objects keep their old pattern.
                    ' A satin pattern's widths along it become the object's defined points.
                    If MyGraphicsList(0).TypeOfStichLine = "Satin" Then
                        GraphicObject.FeatherEdgeType = "DefinedPointsScale"
                        GraphicObject.EdgeObjectPoints = MyDrawing.MyCanvasControl.ReturnEdgePatternPoints(MyGraphicsList(0))
                    End If
                    ' These flags make DrawPathAlreadyCreated rebuild the path and stitches from
                    ' the new pattern instead of reusing the old ones.
                    GraphicObject.PathNeedsUpdate = True
                    GraphicObject.StitchesNeedUpdate = True
                    MyDrawing.MyCanvasControl.DrawPathAlreadyCreated(GraphicObject, Nothing, Nothing, False)
                End If
            Next
            ' The old 3D view is always cleared first. It is redrawn only when one of the radio
            ' buttons is checked; with neither checked, the 3D button ends up checked but no view
            ' is drawn.
            If ThreeDModeCheckBox.Checked = True Then
                StartUp.MyTopForm.Unset3DView(MyDrawing.MyCanvasControl)
                StartUp.MyTopForm.ThreeDButton.Checked = True
                Dim ForTextControlBitmap As New Bitmap(1, 1)
                If SelectedRadioButton.Checked = True Then
                    StartUp.MyTopForm.SetAndDraw3DView(ForTextControlBitmap, MyDrawing.MyCanvasControl, False, Enums.IsAllOrSelected.Selected)
                End If
                If AllRadioButton.Checked = True Then
                    StartUp.MyTopForm.SetAndDraw3DView(ForTextControlBitmap, MyDrawing.MyCanvasControl, False, Enums.IsAllOrSelected.All)
                End If
            Else
                StartUp.MyTopForm.Unset3DView(MyDrawing.MyCanvasControl)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub HelpVideoButton_Click(sender As Object, e As EventArgs) Handles HelpVideoButton.Click
        ' The flag is set before RunHelpVideo is called.
        StartUp.MyTopForm.HelpVideoSelected = True
        StartUp.MyTopForm.RunHelpVideo("EdgePatternSelectionForm")
    End Sub


    Private Sub UpdateButton_Click(sender As Object, e As EventArgs) Handles UpdateButton.Click
        UpdateDesign(FileNameTextBox.Text)
    End Sub

    Private Sub EditButton_Click(sender As Object, e As EventArgs) Handles EditButton.Click
        Dim Filename = FileNameTextBox.Text
        ' An empty name opens nothing and leaves the editing flags unchanged.
        If Filename = "" Then Exit Sub
        Dim MyDrawing As MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If IsNothing(MyDrawing) = True Then
            Exit Sub
        End If
        ' Both flags are set before OpenFile so the opened file is treated as an edge pattern
        ' edit, not a stitch pattern edit.
        MyDrawing.EditingStitchPattern = False
        MyDrawing.EditingEdgePattern = True
        StartUp.MyTopForm.OpenFile(Filename)

    End Sub
End Class
