' Edits the lettering objects selected on the active document's canvas. It covers their ID, text
' and spacing in a grid, their lettering file, scale or fit-to-line, underlay type and feather
' width. LoadMe sizes the split panes, shows this control, fills it from the selection and
' subscribes to the font picker's filename event, and CloseMe writes the grid back, rebuilds and
' unsubscribes. Grid rows map to selected objects by their order in MyGraphicObjects, so
' UpdateDialog and UpdateGraphics walk the list the same way and count only selected objects.
' UpdateDesign is the rebuild that applies stitch type, file, letters, spacing and scale, then
' flags and redraws paths.
Imports System.IO

Public Class LetteringFileSelectionControl
  Public FileNameFromSelectDialog As String
  ''' <summary>
  ''' Expected to be "Lettering" or "EnvelopeLettering"; it picks which scale controls and help
  ''' video apply and is written to every selected object. Any other value leaves button visibility
  ''' as it was.
  ''' </summary>
  Public StitchType As String
  ''' <summary>
  ''' Set by the Fit and Scale buttons and read by UpdateDesign, but only for objects whose
  ''' CanScaleLetters is true.
  ''' </summary>
  Public FitToLine As Boolean
  ''' <summary>
  ''' Room in pixels that LoadMe keeps beyond each splitter. For example, a container 1200 wide with
  ''' its splitter at 900 has the splitter moved to 1200 - 412 = 788.
  ''' </summary>
  Public XDimension As Integer = 412
  Public YDimension As Integer = 440
  Public Sub CloseMe()
    Dim MyDoc As MyDocument = StartUp.MyTopForm.ActiveMdiChild
    If IsNothing(MyDoc) Then Exit Sub
    Try
      ' Grid edits are written to the objects before UpdateDesign rebuilds them. Any exception
      ' skips the remaining steps, but the handler is still removed.
      UpdateGraphics()
      UpdateDesign()
      MyDoc.MyCanvasControl.RedrawObjectsOnTheCanvas(True)
      SetPropertyControls("MyPropertyGrid")
      FileNameFromSelectDialog = FileNameTextBox.Text      ' keeps track of last lettering file opened.
      ' Removing a handler that is not attached does nothing in VB, so the second removal in
      ' Finally is harmless on the normal path.
      RemoveHandler FontSelectionControl.UpdatedFileNameTextBox, AddressOf UpdateFilenameTextBox
      MyDoc.MyCanvasControl.UpdatePropertyGrid()
      ' Recorded after the rebuild and property grid update, so the undo entry holds the finished
      ' lettering.
      MyDoc.MyCanvasControl.UpdateUndoBuffer(True, False)
      StartUp.MyTopForm.SelectingItems()
    Catch ex As Exception
      MsgBox(ex.Message)
    Finally
      RemoveHandler FontSelectionControl.UpdatedFileNameTextBox, AddressOf UpdateFilenameTextBox
    End Try
  End Sub
  Public Sub LoadMe()
    Dim MyDoc As MyDocument = StartUp.MyTopForm.ActiveMdiChild
    If IsNothing(MyDoc) Then Exit Sub
    UpdateInstructionStatusBar(My.Resources.EditLetteringFilename)
    Try
      ' Setting a SplitterDistance out of range throws, for example when the container is narrower
      ' than XDimension. The empty Catch then leaves the panes unchanged.
      If (MyDoc.SplitContainer1.SplitterDistance > (MyDoc.SplitContainer1.Width - XDimension)) Then MyDoc.SplitContainer1.SplitterDistance = (MyDoc.SplitContainer1.Width - XDimension)
      If (MyDoc.SplitContainer2.SplitterDistance > (MyDoc.SplitContainer2.Height - YDimension)) Then MyDoc.SplitContainer2.SplitterDistance = (MyDoc.SplitContainer2.Height - YDimension)
    Catch ex As Exception
    End Try
    SetPropertyControls("MyLetteringFileSelectionControl")

    FontSelectionControl.UpdateDialog()
    UpdateDialog()
    ' Each LoadMe adds one subscription and CloseMe removes one, so two LoadMe calls without a
    ' CloseMe make UpdateFilenameTextBox run twice per event.
    AddHandler FontSelectionControl.UpdatedFileNameTextBox, AddressOf UpdateFilenameTextBox
    FontSelectionControl.HighlightRow(FileNameTextBox.Text)
  End Sub
  Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click
    CloseMe()
  End Sub
  Public Sub UpdateDialog()
    Dim MyDoc As MyDocument = StartUp.MyTopForm.ActiveMdiChild
    If IsNothing(MyDoc) Then Exit Sub
    Dim MyCount = 0
    Dim MyCount2 = 0
    ' Envelope lettering hides the fit and scale controls, so only plain lettering can change
    ' scale from here.
    Select Case StitchType
      Case "Lettering"
        FitToLineButton.Visible = True
        ScaleButton.Visible = True
        ScaleTextBox.Visible = True
      Case "EnvelopeLettering"
        FitToLineButton.Visible = False
        ScaleButton.Visible = False
        ScaleTextBox.Visible = False
    End Select
    ' With several objects selected, the scale and filename boxes end up showing the last selected
    ' object's values.
    For Each GraphicObject In MyDoc.MyCanvasControl.MyGraphicObjects
      If GraphicObject.Selected Then

        ScaleTextBox.Text = Val(GraphicObject.LetteringScale)
        FileNameTextBox.Text = GraphicObject.LetteringFilename
        GraphicObject.TypeOfStichLine = StitchType
        MyCount += 1
      End If
    Next
    LetterTextDataGrid.RowCount = 0             ' need to do this every time to flush when only lettering objects are deleted The system crashed with out, weird
    ' Row count equals the number of selected objects, and the second pass fills row N from the
    ' N-th selected object, the same order UpdateGraphics reads back.
    LetterTextDataGrid.RowCount = MyCount
    For Each GraphicObject In MyDoc.MyCanvasControl.MyGraphicObjects
      If GraphicObject.Selected Then
        LetterTextDataGrid.Item(0, MyCount2).Value = GraphicObject.ID
        LetterTextDataGrid.Item(1, MyCount2).Value = GraphicObject.LetteringText
        LetterTextDataGrid.Item(2, MyCount2).Value = GraphicObject.TextSpacingValue
        MyCount2 += 1
      End If
    Next
    UpdateThinThickButtons()
  End Sub
  ''' <summary>
  ''' Compares each .filpat file in the fill-pattern folder with the cached name at the same index.
  ''' Any mismatch, or a file beyond the cache's length, which throws, clears both caches. Example:
  ''' three files but two cached names, so the third lookup fails and the caches are cleared. The
  ''' message and fill-pattern control appear once at the end, and a folder error skips everything
  ''' silently.
  ''' </summary>
  Private Sub CheckIfFillPatternsNewUpdate()
    Try
      Dim CurrentDirectoryOf = My.Computer.FileSystem.GetDirectoryInfo(CommonApplicationDataFolderLocation & "\FillPatterns\")
      Dim Files As FileInfo()
      Dim MyCount As Integer = 0
      Dim Different As Boolean = False
      Files = CurrentDirectoryOf.GetFiles()
      For i = 0 To Files.Count - 1
        If Files(i).Extension = ".filpat" Then
          Try
            If Not (Files(i).FullName = AppSettings.FillPatternImageName(MyCount)) Then
              AppSettings.FillPatternImage.Clear()
              AppSettings.FillPatternImageName.Clear()
              Different = True
            End If
          Catch ex As Exception
            AppSettings.FillPatternImage.Clear()
            AppSettings.FillPatternImageName.Clear()
            Different = True
          End Try
          MyCount += 1
        End If
      Next
      If Different Then
        MsgBox("Fill patterns need updating for the letting dialog.")
        SetPropertyControls("MyFillPatternSelectionControl")
      End If
    Catch ex As Exception
    End Try
  End Sub
  Public Sub UpdateThinThickButtons()
    Dim MyDoc As MyDocument = StartUp.MyTopForm.ActiveMdiChild
    If IsNothing(MyDoc) Then Exit Sub
    Dim LetteringHasUnderlay As Boolean = False
    Dim CanLetteringBeUnderlayed As Boolean = False
    Dim UnderLayType As String = ""
    ' With several objects selected, the last selected object's underlay answers decide what is
    ' shown.
    For Each GraphicObject In MyDoc.MyCanvasControl.MyGraphicObjects
      If GraphicObject.Selected Then
        LetteringHasUnderlay = MyDoc.MyCanvasControl.DoesLetteringHaveUnderlay(GraphicObject.ChildGraphic)
        CanLetteringBeUnderlayed = MyDoc.MyCanvasControl.CanLetteringHaveUnderlay(GraphicObject.ChildGraphic)
        UnderLayType = GraphicObject.UnderlayType
      End If
    Next
    ' Thicker, Thinner and fill-type need an existing underlay. The underlay combo also shows when
    ' the lettering could take one.
    If LetteringHasUnderlay Then
      ThickerButton.Visible = True
      ThinnerButton.Visible = True
      FillTypeButton.Visible = True
    Else
      ThickerButton.Visible = False
      ThinnerButton.Visible = False
      FillTypeButton.Visible = False
    End If
    If CanLetteringBeUnderlayed Or LetteringHasUnderlay Then
      UnderlayComboBox.Visible = True
      UnderlayLabel.Visible = True
      UnderlayComboBox.Items.Clear()
      For i = 0 To MyLetteringUnderLayType.Count - 1
        UnderlayComboBox.Items.Add(MyLetteringUnderLayType(i))
        If MyLetteringUnderLayType(i) = UnderLayType Then
          UnderlayComboBox.SelectedItem = i
          UnderlayComboBox.Text = MyLetteringUnderLayType(i)
        End If
      Next
    Else
      UnderlayComboBox.Visible = False
      UnderlayLabel.Visible = False
    End If
  End Sub
  Public Sub UpdateGraphics()
    Dim MyDoc As MyDocument = StartUp.MyTopForm.ActiveMdiChild
    If IsNothing(MyDoc) Then Exit Sub
    Dim MyCount2 = 0
    ' Needs the selection unchanged since UpdateDialog filled the grid. A different count of
    ' selected objects makes the row index run past the grid or leave rows unread.
    For Each GraphicObject In MyDoc.MyCanvasControl.MyGraphicObjects
      If GraphicObject.Selected Then
        ' EditedFormattedValue returns the text of a cell still being edited, so pending typing is
        ' kept.
        GraphicObject.ID = LetterTextDataGrid.Item(0, MyCount2).EditedFormattedValue
        GraphicObject.LetteringText = LetterTextDataGrid.Item(1, MyCount2).EditedFormattedValue
        GraphicObject.TextSpacingValue = LetterTextDataGrid.Item(2, MyCount2).EditedFormattedValue
        MyCount2 += 1
      End If
    Next
  End Sub
  ''' <summary>
  ''' Writes the edit to the object at once, but the rebuild waits for Update, Fit, Scale or OK.
  ''' </summary>
  Private Sub LetterTextDataGrid_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles LetterTextDataGrid.CellEndEdit
    UpdateGraphics()
  End Sub
  Private Sub UpdateButton_Click(sender As Object, e As EventArgs) Handles UpdateButton.Click
    UpdateGraphics()
    UpdateDesign()
  End Sub
  Private Sub FitToLineButton_Click(sender As Object, e As EventArgs) Handles FitToLineButton.Click
    FitToLine = True
    UpdateGraphics()
    UpdateDesign()
  End Sub
  Private Sub ScaleButton_Click(sender As Object, e As EventArgs) Handles ScaleButton.Click
    FitToLine = False
    UpdateGraphics()
    ' A non-numeric or non-positive scale becomes 1 before UpdateDesign reads it. For example,
    ' "abc" gives Val 0 and is replaced by 1.
    If Val(ScaleTextBox.Text) <= 0 Then ScaleTextBox.Text = 1
    UpdateDesign()
  End Sub
  Private Sub RebuildListButton_Click(sender As Object, e As EventArgs) Handles RebuildListButton.Click
    ' Clears the cached lettering previews and names so the font selection control rebuilds them
    ' from the files.
    Dim MyResponse As MsgBoxResult = MsgBox("This Is a Long process are you sure.", MsgBoxStyle.YesNo)
    If MyResponse <> MsgBoxResult.Yes Then Exit Sub
    AppSettings.LetteringImage.Clear()
    AppSettings.LetteringImageName.Clear()
    FontSelectionControl.UpdateDialog()
  End Sub
  Private Sub BrowseButton_Click(sender As Object, e As EventArgs) Handles BrowseButton.Click
    Dim MyDoc As MyDocument = StartUp.MyTopForm.ActiveMdiChild
    If IsNothing(MyDoc) Then Exit Sub
    Dim ofd As New OpenFileDialog()
    ofd.Title = "Open lettering files"
    ofd.Filter = "Lettering files (*.ewlet)|*.ewlet"
    ofd.InitialDirectory = CommonApplicationDataFolderLocation & "\Lettering"
    If ofd.ShowDialog() = DialogResult.OK Then
      ' The picker receives the chosen file even when it is refused. UpdateDesign still runs,
      ' using the old filename in the text box.
      FontSelectionControl.FileNameTextBox = ofd.FileName
      If (MyDoc.MyCanvasControl.LetteringPermitted(ofd.FileName)) Then
        FileNameTextBox.Text = ofd.FileName
        FontSelectionControl.HighlightRow(FileNameTextBox.Text)
      End If
      UpdateDesign()
    End If
  End Sub
  ''' <summary>
  ''' Called through the font picker's UpdatedFileNameTextBox event while this control is loaded. It
  ''' applies the same permission check as Browse.
  ''' </summary>
  Private Sub UpdateFilenameTextBox()
    Dim MyDoc As MyDocument = StartUp.MyTopForm.ActiveMdiChild
    If IsNothing(MyDoc) Then Exit Sub
    If (MyDoc.MyCanvasControl.LetteringPermitted(FontSelectionControl.FileNameTextBox)) Then
      FileNameTextBox.Text = FontSelectionControl.FileNameTextBox
      FontSelectionControl.HighlightRow(FileNameTextBox.Text)
    End If
    UpdateDesign()
  End Sub
  Private Sub ReloadFileButton_Click(sender As Object, e As EventArgs) Handles ReloadFileButton.Click
    Dim MyDoc As MyDocument = StartUp.MyTopForm.ActiveMdiChild
    If IsNothing(MyDoc) Then Exit Sub
    ' Reloads stop at the first selected object whose file is not permitted, and objects earlier
    ' in the list stay reloaded.
    For Each GraphicObject In MyDoc.MyCanvasControl.MyGraphicObjects
      If GraphicObject.Selected Then
        If (MyDoc.MyCanvasControl.LetteringPermitted(GraphicObject.LetteringFilename)) Then
          MyDoc.UpdateLetteringFilename(GraphicObject)
        Else
          Exit Sub    ' One request is enough for reload the file.  Multiple is not handeld well
        End If
      End If
    Next
  End Sub
  Public Sub UpdateDesign()
    Dim MyDoc As MyDocument = StartUp.MyTopForm.ActiveMdiChild
    If IsNothing(MyDoc) Then Exit Sub
    ' Read once before the loop because the loop rewrites ScaleTextBox per object, so every
    ' selected object gets the typed scale.
    Dim UserScale As Double = Val(ScaleTextBox.Text)
    For Each GraphicObject In MyDoc.MyCanvasControl.MyGraphicObjects
      If GraphicObject.Selected Then
        MyDoc.UpdateStitchType(GraphicObject, StitchType)
        StartUp.MyTopForm.AddMissingObjects(GraphicObject)
        ' An empty filename falls back to the first cached lettering name, which fails if that
        ' cache is empty.
        If (FileNameTextBox.Text = "") Then FileNameTextBox.Text = AppSettings.LetteringImageName(0)
        ' The file is reloaded only when it changed or the object has no child graphics yet. Satin
        ' spacing is reset to 4 each time that happens.
        If (FileNameTextBox.Text <> GraphicObject.LetteringFilename Or GraphicObject.ChildGraphic.Count = 0) Then
          GraphicObject.SatinSpacing = 4
          GraphicObject.LetteringFilename = FileNameTextBox.Text
          MyDoc.UpdateLetteringFilename(GraphicObject)
        End If
        ' Letters are rebuilt on every pass so edited text and spacing take effect even when the
        ' file is unchanged.
        MyDoc.AddLetterFile(GraphicObject, GraphicObject.LetteringText)
        MyDoc.UpdateSpacing(GraphicObject)
        ' Objects that cannot scale are forced to scale 1 without fit-to-line, whatever FitToLine
        ' or the text box say.
        If GraphicObject.CanScaleLetters = False Then
          GraphicObject.FitToLine = False
          GraphicObject.LetteringScale = 1
        Else
          If FitToLine Then
            GraphicObject.FitToLine = True
            GraphicObject.LetteringScale = 1
          Else
            GraphicObject.FitToLine = False
            GraphicObject.LetteringScale = UserScale
          End If
        End If
        ' Both flags are set before DrawPathAlreadyCreated so the path and stitches are recomputed
        ' from the new letters.
        GraphicObject.PathNeedsUpdate = True                              'update 05-21-021
        GraphicObject.StitchesNeedUpdate = True
        MyDoc.MyCanvasControl.DrawPathAlreadyCreated(GraphicObject, Nothing, Nothing, False)
        ' Shows the scale actually applied. For example, fit-to-line or an unscalable object shows
        ' 1.
        ScaleTextBox.Text = GraphicObject.LetteringScale
      End If
    Next
    UpdateThinThickButtons()
    Update3DView()
    MyDoc.MyCanvasControl.RedrawObjectsOnTheCanvas(True)
  End Sub
  Public Sub Update3DView()
    Dim MyDoc As MyDocument = StartUp.MyTopForm.ActiveMdiChild
    If IsNothing(MyDoc) Then Exit Sub
    Dim myBitmap As Bitmap
    If ThreeDModeCheckBox.Checked Then
      ' The old 3D view is cleared before redrawing. Selected draws the selection and All draws
      ' everything.
      StartUp.MyTopForm.Unset3DView(MyDoc.MyCanvasControl)
      StartUp.MyTopForm.ThreeDButton.Checked = True
      ' The 1x1 bitmap exists only for the draw call and is disposed right after it.
      myBitmap = New Bitmap(1, 1)
      ' If neither radio button is checked, the old 3D view is cleared and nothing is redrawn.
      If SelectedRadioButton.Checked Then
        StartUp.MyTopForm.SetAndDraw3DView(myBitmap, MyDoc.MyCanvasControl, False, Enums.IsAllOrSelected.Selected)
      End If
      If AllRadioButton.Checked Then
        StartUp.MyTopForm.SetAndDraw3DView(myBitmap, MyDoc.MyCanvasControl, False, Enums.IsAllOrSelected.All)
      End If
      myBitmap.Dispose()
    Else
      StartUp.MyTopForm.Unset3DView(MyDoc.MyCanvasControl)
    End If
  End Sub
  Private Sub UpdateScreen()
    Dim MyDoc As MyDocument = StartUp.MyTopForm.ActiveMdiChild
    If IsNothing(MyDoc) Then Exit Sub
    ' Any failure while updating paths is ignored and leaves the canvas as it was.
    Try
      MyDoc.MyCanvasControl.UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
    Catch ex As Exception
    End Try
  End Sub
  Private Sub HelpVideoButton_Click(sender As Object, e As EventArgs) Handles HelpVideoButton.Click
    ' Stitch types other than the two listed play no video.
    Select Case StitchType
      Case "Lettering"
        StartUp.MyTopForm.HelpVideoSelected = True
        StartUp.MyTopForm.RunHelpVideo("QuickLetteringForm")
      Case "EnvelopeLettering"
        StartUp.MyTopForm.HelpVideoSelected = True
        StartUp.MyTopForm.RunHelpVideo("EnvelopeQuickLetteringForm")
    End Select
  End Sub
  Private Sub ThickerButton_Click(sender As Object, e As EventArgs) Handles ThickerButton.Click
    Dim MyDoc As MyDocument = StartUp.MyTopForm.ActiveMdiChild
    If IsNothing(MyDoc) Then Exit Sub
    Dim MyCanvas = MyDoc.MyCanvasControl
    For Each Graphic In MyDoc.MyCanvasControl.MyGraphicObjects
      If Graphic.Selected Then
        ' Inside and outside feather grow together, and the underlay offset shrinks to match. For
        ' example, feather 0 becomes 1, giving offset 4 - 1 = 3. No upper limit is applied, and
        ' only flags are set here; the redraw happens elsewhere.
        Graphic.FeatherEdgeType = "Offset"
        Graphic.FeatherInside += 1
        Graphic.FeatherOutside = Graphic.FeatherInside
        Graphic.UnderlayOffset = 4 - Graphic.FeatherInside
        Graphic.PathNeedsUpdate = True                              'update 05-21-021
        Graphic.StitchesNeedUpdate = True
      End If
    Next
    MyDoc.MyCanvasControl.UpdateUndoBuffer(False, False)
  End Sub
  Private Sub ThinnerButton_Click(sender As Object, e As EventArgs) Handles ThinnerButton.Click
    Dim MyDoc As MyDocument = StartUp.MyTopForm.ActiveMdiChild
    If IsNothing(MyDoc) Then Exit Sub
    Dim MyCanvas = MyDoc.MyCanvasControl
    For Each Graphic In MyDoc.MyCanvasControl.MyGraphicObjects
      If Graphic.Selected Then
        Graphic.FeatherEdgeType = "Offset"
        Graphic.FeatherInside -= 1
        ' Feather stops at -2, so the underlay offset peaks at 4 - (-2) = 6.
        If Graphic.FeatherInside < -2 Then Graphic.FeatherInside = -2
        Graphic.FeatherOutside = Graphic.FeatherInside
        Graphic.UnderlayOffset = 4 - Graphic.FeatherInside
        Graphic.PathNeedsUpdate = True                              'update 05-21-021
        Graphic.StitchesNeedUpdate = True
      End If
    Next
    MyDoc.MyCanvasControl.UpdateUndoBuffer(False, False)
  End Sub
  Private Sub UnderlayComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles UnderlayComboBox.SelectedIndexChanged
    Dim MyDoc As MyDocument = StartUp.MyTopForm.ActiveMdiChild
    If IsNothing(MyDoc) Then Exit Sub
    Dim MyCanvas = MyDoc.MyCanvasControl
    For Each Graphic In MyDoc.MyCanvasControl.MyGraphicObjects
      If Graphic.Selected Then
        ' Every selected object takes the combo's text, and one undo entry is recorded afterwards.
        Graphic.UnderlayType = UnderlayComboBox.Text
        Graphic.PathNeedsUpdate = True
        Graphic.StitchesNeedUpdate = True
      End If
    Next
    MyDoc.MyCanvasControl.UpdateUndoBuffer(False, False)
  End Sub
  Private Sub FillTypeButton_Click(sender As Object, e As EventArgs) Handles FillTypeButton.Click
    Dim MyDoc As MyDocument = StartUp.MyTopForm.ActiveMdiChild
    If IsNothing(MyDoc) Then Exit Sub
    ' The flag is set before LoadMe so the fill-pattern control knows it was opened from
    ' lettering.
    MyDoc.MyFillPatternSelectionControl.CameFromLettingControl = True
    MyDoc.MyFillPatternSelectionControl.LoadMe()
  End Sub
End Class
