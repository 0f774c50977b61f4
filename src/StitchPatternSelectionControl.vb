''' <summary>
''' Lets the user choose a stitch pattern file for the selected graphic objects of the active
''' document and previews the result. LoadMe must run first: it narrows the document's split panes,
''' fills the file name box from the first selected object, prepares the inner pattern list control
''' and subscribes to its file-name event. CloseMe stores the chosen name and the LoadedDialog flag,
''' switches the 3D preview off, restores the property grid and unsubscribes. Browsing, picking in
''' the list, flipping and the Update button all end in UpdateDesign, which assigns the file to each
''' selected object, rebuilds and redraws it and optionally draws a 3D preview.
''' </summary>
Public Class StitchPatternSelectionControl

    ''' <summary>
    ''' Copy of the text box taken by CloseMe, kept after the panel is closed.
    ''' </summary>
    Public FileNameFromSelectDialog As String

    ''' <summary>
    ''' Handed to the inner list control in LoadMe and read back from it in CloseMe, so its value
    ''' carries over between openings.
    ''' </summary>
    Public LoadedDialog As Boolean = False
    Public Event UpdatedFileNameTextBox()

    ''' <summary>
    ''' Space, in pixels, that LoadMe keeps free for this panel by moving the document's splitters.
    ''' </summary>
    Public XDimension As Integer = 401
    Public YDimension As Integer = 375

#Region "Close Me"
    Public Sub CloseMe()
        Dim currentDocument As MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If IsNothing(currentDocument) = False Then
            FileNameFromSelectDialog = Me.FileNameTextBox.Text
            ' Read back so the next LoadMe passes the inner control's current state on.
            Me.LoadedDialog = Me.MyStitchPatternControl.LoadedDialog

            StartUp.MyTopForm.ThreeDButton.Checked = True
            StartUp.MyTopForm.Unset3DView()

            Misc.SetPropertyControls("MyPropertyGrid")
            currentDocument.MyCanvasControl.UpdatePropertyGrid()

            ' Records the edited objects in the undo buffer once editing with this panel ends.
            currentDocument.MyCanvasControl.UpdateUndoBuffer(True, False)

            StartUp.MyTopForm.SelectingItems()

            ' Pairs with the AddHandler in LoadMe; without it every further LoadMe would add
            ' another handler and one pick in the list would update the design several times.
            RemoveHandler Me.MyStitchPatternControl.UpdatedFileNameTextBox, AddressOf UpdateFilenameTextBox
        End If
    End Sub
#End Region

#Region "Load Me"
    Public Sub LoadMe()
        Dim currentDocument As MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If IsNothing(currentDocument) = False Then
            Misc.UpdateInstructionStatusBar(My.Resources.EditingStitchPattern)
            ' Setting SplitterDistance throws when the value is out of range, for example negative
            ' when the pane is narrower than XDimension; the error is ignored and loading goes on.
            Try
                ' Example: width 1200 and splitter at 1000; 1000 > 1200 - 401 = 799, so the
                ' splitter moves to 799 and the panel gets 401 pixels.
                If currentDocument.SplitContainer1.SplitterDistance > currentDocument.SplitContainer1.Width - Me.XDimension Then
                    currentDocument.SplitContainer1.SplitterDistance = currentDocument.SplitContainer1.Width - Me.XDimension
                End If
                If currentDocument.SplitContainer2.SplitterDistance > currentDocument.SplitContainer2.Height - Me.YDimension Then
                    currentDocument.SplitContainer2.SplitterDistance = currentDocument.SplitContainer2.Height - Me.YDimension
                End If
            Catch ex As Exception

            End Try
            Misc.SetPropertyControls("MyStitchPatternSelectionControl")

            ' Only the first selected object's file is shown; with nothing selected the box keeps
            ' its earlier text.
            For Each myGraphic As EmbroideryWare.GraphicOject In currentDocument.MyCanvasControl.MyGraphicObjects
                If myGraphic.Selected = True Then
                    Me.FileNameTextBox.Text = myGraphic.StitchPatternFilename
                    Exit For
                End If
            Next
            Me.MyStitchPatternControl.LoadedDialog = Me.LoadedDialog
            ' "stipat" matches the extension used by the Browse dialog filter.
            Me.MyStitchPatternControl.MyDialogType = "stipat"
            Me.MyStitchPatternControl.UpdateDialog()
            Me.MyStitchPatternControl.HighlightRow(Me.FileNameTextBox.Text)
            ' Subscribed only after the list is filled and highlighted, so that setup cannot
            ' trigger UpdateFilenameTextBox.
            AddHandler MyStitchPatternControl.UpdatedFileNameTextBox, AddressOf UpdateFilenameTextBox
        End If
    End Sub
#End Region

#Region "Browse Button Click"
    Private Sub BrowseButton_Click(sender As Object, e As EventArgs) Handles BrowseButton.Click
        Using fdOpenFile As New OpenFileDialog()

            fdOpenFile.Title = "Open stitch pattern files"
            fdOpenFile.Filter = "Stitch Pattern files (*.stipat)|*.stipat"

            fdOpenFile.InitialDirectory = StartUp.CommonApplicationDataFolderLocation & "\StitchPatterns"

            If (fdOpenFile.ShowDialog() = DialogResult.OK) Then
                Me.FileNameTextBox.Text = fdOpenFile.FileName
                Me.MyStitchPatternControl.HighlightRow(Me.FileNameTextBox.Text)
                ' False means the file is assigned to the objects, not only redrawn.
                UpdateDesign(Me.FileNameTextBox.Text, False)

            End If
        End Using
    End Sub
#End Region

#Region "Rebuild List Button Click"
    Private Sub RebuildListButton_Click(sender As Object, e As EventArgs) Handles RebuildListButton.Click
        Dim result As MsgBoxResult = MsgBox("This is a long process are you sure.", MsgBoxStyle.YesNo)
        If result = MsgBoxResult.Yes Then
            ' Clearing the cached thumbnails and names forces the list to be built again from the
            ' files.
            StartUp.AppSettings.StitchPatternImage.Clear()
            StartUp.AppSettings.StitchPatternImageName.Clear()

            Me.MyStitchPatternControl.Rebuilding = True
            Me.MyStitchPatternControl.CustomFileThumbnailGrid.RowCount = 0
            ' Lets the emptied grid repaint before the long rebuild in UpdateDialog starts.
            Application.DoEvents()
            Me.MyStitchPatternControl.UpdateDialog()
        End If
    End Sub
#End Region

#Region "OK Button Click"
    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click
        CloseMe()
    End Sub
#End Region

#Region "Flip Stitch Pattern Button"
    Private Sub FlipStitchPatternButton_Click(sender As Object, e As EventArgs) Handles FlipStitchPatternButton.Click
        Dim currentDocument As MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If IsNothing(currentDocument) = False Then
            ' Each selected object's flag is inverted on its own, so a mixed selection stays
            ' mixed.
            For i As Integer = 0 To currentDocument.MyCanvasControl.MyGraphicObjects.Count - 1
                If currentDocument.MyCanvasControl.MyGraphicObjects(i).Selected = True Then
                    If currentDocument.MyCanvasControl.MyGraphicObjects(i).FlipStitchPattern = True Then
                        currentDocument.MyCanvasControl.MyGraphicObjects(i).FlipStitchPattern = False
                    Else
                        currentDocument.MyCanvasControl.MyGraphicObjects(i).FlipStitchPattern = True
                    End If
                End If
            Next
            ' Reloads with the same file so the new flip state reaches the stitches.
            UpdateDesign(Me.FileNameTextBox.Text, False)
        End If
    End Sub
#End Region

#Region "Update Filename TextBox"
    Private Sub UpdateFilenameTextBox()
        ' Takes the name chosen in the inner list, then highlights it and applies it like a
        ' browsed file.
        Me.FileNameTextBox.Text = Me.MyStitchPatternControl.FileNameTextBox
        Me.MyStitchPatternControl.HighlightRow(Me.FileNameTextBox.Text)
        UpdateDesign(Me.FileNameTextBox.Text, False)

    End Sub
#End Region

#Region "Update Design"
    ''' <summary>
    ''' DesignOnly True skips assigning and reloading the pattern and only redraws the selected
    ''' objects.
    ''' </summary>
    Public Sub UpdateDesign(ByVal Filename As String, ByVal DesignOnly As Boolean)
        Dim currentDocument As MyDocument = StartUp.MyTopForm.ActiveMdiChild

        If IsNothing(currentDocument) = False Then
            ' Any exception ends the update silently; objects already handled keep their changes.
            Try
                For i As Integer = 0 To currentDocument.MyCanvasControl.MyGraphicObjects.Count - 1
                    Dim graphicObject As EmbroideryWare.GraphicOject = currentDocument.MyCanvasControl.MyGraphicObjects(i)
                    If graphicObject.Selected = True Then
                        If DesignOnly = False Then
                            graphicObject.StitchPatternFilename = Filename

                            currentDocument.UpdateStitchType(graphicObject, "StitchPattern")
                            GraphicFunctions.OpenStitchPattern(graphicObject)
                            ' When the pattern yields no points the method returns here, so later
                            ' selected objects and the 3D preview are left as they are.
                            If graphicObject.StichObjectPoints.Count = 0 Then Exit Sub

                        End If
                        ' Both flags make DrawPathAlreadyCreated regenerate the path and stitches
                        ' instead of reusing them.
                        graphicObject.PathNeedsUpdate = True
                        graphicObject.StitchesNeedUpdate = True
                        currentDocument.MyCanvasControl.DrawPathAlreadyCreated(graphicObject, Nothing, Nothing, False)
                    End If
                Next


                If Me.ThreeDModeCheckBox.Checked = True Then
                    ' The old preview is removed before a new one is drawn for either the selected
                    ' objects or all of them.
                    StartUp.MyTopForm.Unset3DView(currentDocument.MyCanvasControl)

                    StartUp.MyTopForm.ThreeDButton.Checked = True
                    Dim designImage As New Bitmap(1, 1)

                    If Me.SelectedRadioButton.Checked = True Then
                        StartUp.MyTopForm.SetAndDraw3DView(designImage, currentDocument.MyCanvasControl, False, Enums.IsAllOrSelected.Selected)
                    End If
                    If Me.AllRadioButton.Checked = True Then
                        StartUp.MyTopForm.SetAndDraw3DView(designImage, currentDocument.MyCanvasControl, False, Enums.IsAllOrSelected.All)
                    End If

                Else
                    StartUp.MyTopForm.Unset3DView(currentDocument.MyCanvasControl)
                End If
            Catch ex As Exception

            End Try
        End If
    End Sub
#End Region

#Region "Help Video button Click"
    Private Sub HelpVideoButton_Click(sender As Object, e As EventArgs) Handles HelpVideoButton.Click
        StartUp.MyTopForm.HelpVideoSelected = True
        StartUp.MyTopForm.RunHelpVideo("StitchPatternSelectionForm")
    End Sub
#End Region

#Region "Edit Button Click"
    Private Sub EditButton_Click(sender As Object, e As EventArgs) Handles EditButton.Click

        Dim stitchPatternFilename As String

        stitchPatternFilename = Me.FileNameTextBox.Text

        ' With an empty box nothing is opened.
        If stitchPatternFilename <> "" Then
            Dim currentDocument As MyDocument = StartUp.MyTopForm.ActiveMdiChild
            If IsNothing(currentDocument) = False Then
                ' The flag is set on the current document before OpenFile runs.
                currentDocument.EditingStitchPattern = True
                StartUp.MyTopForm.OpenFile(stitchPatternFilename)
            End If
        End If
    End Sub
#End Region

#Region "Update Button Click"
    Private Sub UpdateButton_Click(sender As Object, e As EventArgs) Handles UpdateButton.Click
        ' Applies whatever the box holds, including a path typed in by hand.
        UpdateDesign(Me.FileNameTextBox.Text, False)
    End Sub
#End Region
End Class
