' Menu and toolbar handlers for underlay creation, letter editing, the colour picker,
' point-deletion and cloud-shape modes, and help videos, all acting on the active MDI child
' document and its canvas. Nearly every handler runs the same gate first: AddUsersToToolbar or
' AddUsersToToolbarNoCheckChange, then RunHelpVideo, and a True from either ends the click before
' any document work. Multi-step tools only reset the canvas step state and set a CurrentMode
' string with a status-bar prompt, leaving the later steps to whatever reads that mode.
' AddUnderlayToGraphics is the one routine here that builds new graphics: it copies the selection,
' offsets the copies, re-sorts the list and tracks affected graphics by position. ModifyThisLetter
' and the save button share state: the button is enabled only after a letter is loaded for editing
' and disabled again when saved.
Imports EmbroideryWare
Imports System.Drawing.Printing
Imports System.Drawing.Imaging
Imports System.Diagnostics.PerformanceData
Imports System.Xml.Serialization
Imports System.Drawing.Drawing2D
Imports Microsoft.Win32
Imports RalnoFen.ImageInterprettation
Imports System.CodeDom.Compiler
Imports RalnoFen.NewCustomPens
Imports System.Net.WebRequestMethods
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Toolbar
Imports Microsoft.Toolkit.Forms

Partial Public Class TopForm
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Starts the multi-step align-to-grid tool along X: step index zero and an empty group GUID put
  ''' the canvas at the first step with no group carried over from an earlier tool.
  ''' </summary>
  Private Sub AlignCurveToGridXMenu_Click(sender As Object, e As EventArgs) Handles AlignCurveToGridXMenu.Click
    ' A True result means the click was consumed by the toolbar check, so the command itself must
    ' not run.
    If AddUsersToToolbar(sender.name) = True Then
      Return
    End If

    If RunHelpVideo("AlignCurveToGridXMenu") = True Then
      Return
    End If
    Dim MyDocument As MyDocument
    MyDocument = ActiveMdiChild
    If IsNothing(MyDocument) = True Then
      Exit Sub
    End If
    If IsNothing(MyDocument.MyCanvasControl) = True Then
      Exit Sub
    End If
    ' The four assignments below are the same reset used by the other multi-step modes in this
    ' file; only the mode string and prompt differ.
    IsOverHighlightedActive = True
    MyDocument.MyCanvasControl.MultiStepIndex = 0
    MyDocument.MyCanvasControl.MultiStepGroupGUID = System.Guid.Empty
    MyDocument.MyCanvasControl.CurrentMode = "AlignCurveToGridX"
    Misc.UpdateInstructionStatusBar(My.Resources.AlignCurvesToGridStep1)
    End Sub
  ''' <summary>
  ''' Same reset as the X variant with mode "AlignCurveToGridY"; both variants show the same
  ''' first-step prompt.
  ''' </summary>
  Private Sub AlignCurveToGridYMenu_Click(sender As Object, e As EventArgs) Handles AlignCurveToGridYMenu.Click
    If AddUsersToToolbar(sender.name) = True Then
      Return
    End If

    If RunHelpVideo("AlignCurveToGridYMenu") = True Then
      Return
    End If
    Dim MyDocument As MyDocument
    MyDocument = ActiveMdiChild
    If IsNothing(MyDocument) = True Then
      Exit Sub
    End If
    If IsNothing(MyDocument.MyCanvasControl) = True Then
      Exit Sub
    End If
    IsOverHighlightedActive = True
    MyDocument.MyCanvasControl.MultiStepIndex = 0
    MyDocument.MyCanvasControl.MultiStepGroupGUID = System.Guid.Empty
    MyDocument.MyCanvasControl.CurrentMode = "AlignCurveToGridY"
    Misc.UpdateInstructionStatusBar(My.Resources.AlignCurvesToGridStep1)
  End Sub

  ''' <summary>
  ''' Saving disables the button first, so it stays disabled until ModifyThisLetter loads another
  ''' letter and enables it again.
  ''' </summary>
  Private Sub SaveLetterCustomerButton_Click(sender As Object, e As EventArgs) Handles SaveLetterCustomerButton.Click
    If AddUsersToToolbarNoCheckChange(sender.name) = True Then
      Return
    End If

    If RunHelpVideo("SaveLetterCustomerButton") = True Then
      Return
    End If
    Dim MyDocument As MyDocument = ActiveMdiChild
    If IsNothing(MyDocument) = True Then
      Exit Sub
    End If
    If IsNothing(MyDocument.MyCanvasControl) = True Then
      Exit Sub
    End If

    MyTopForm.SaveLetterCustomerButton.Enabled = False
    SaveEditToCurrentLetterCustomer()
  End Sub

  ''' <summary>
  ''' Opens the letter picker only when something is selected and the selected graphic's children
  ''' pass LetteringPermitted.
  ''' </summary>
  Private Sub EditLetterButtonCustomer_Click(sender As Object, e As EventArgs) Handles EditLetterButtonCustomer.Click
    If AddUsersToToolbarNoCheckChange(sender.name) = True Then
      Return
    End If

    If RunHelpVideo("EditLetterButtonCustomer") = True Then
      Return
    End If
    Dim MyDocument As MyDocument = MyTopForm.ActiveMdiChild
    If IsNothing(MyDocument) = True Then
      Exit Sub
    End If
    If NothingSelected() = True Then
      Exit Sub
    End If
    ' CurrentEditingGraphic must point at the selected graphic before its ChildGraphic list is
    ' checked on the next line.
    SetCurrentEditingGraphic()
    If MyDocument.MyCanvasControl.LetteringPermitted(MyDocument.MyCanvasControl.MyGraphicObjects.Item(MyDocument.MyCanvasControl.CurrentEditingGraphic).ChildGraphic) = False Then
      Exit Sub
    End If

    LetterSelector.Show()

  End Sub

  ''' <summary>
  ''' Loads one letter of the selected lettering graphic into the letter editor; MyLetter is matched
  ''' against each child's LetterID.
  ''' </summary>
  Public Sub ModifyThisLetter(MyLetter As String)
    Dim MyDocument As MyDocument = MyTopForm.ActiveMdiChild
    If IsNothing(MyDocument) = True Then
      Exit Sub
    End If
    Dim DocumentGUID As String = MyDocument.DocumentGUID.ToString

    SetCurrentEditingGraphic()

    ' Works on a deep copy of the graphic, so searching and copying the letter leave the canvas
    ' list untouched.
    Dim myGraphic As GraphicOject = CopyClasses.CopyClass(MyDocument.MyCanvasControl.MyGraphicObjects.Item(MyDocument.MyCanvasControl.CurrentEditingGraphic))
    Dim MyLetterToEdit As GraphicOject = Nothing

    ' Takes the first child whose LetterID matches; if none matches, MyLetterToEdit stays Nothing
    ' and is passed on as Nothing.
    For Each myLetterGraphic In myGraphic.ChildGraphic
      If myLetterGraphic.LetterID = MyLetter Then
        MyLetterToEdit = CopyClasses.CopyClass(myLetterGraphic)
        Exit For
      End If
    Next
    MyTopForm.EditLetterCustomer(MyLetterToEdit)
    Dim index As Integer = MyDocument.MyCanvasControl.CurrentEditingGraphic
    ' Enabling the save button here pairs with the disable in SaveLetterCustomerButton_Click.
    MyTopForm.SaveLetterCustomerButton.Enabled = True

  End Sub

  ''' <summary>
  ''' Points CurrentEditingGraphic at the first selected graphic in list order; with nothing
  ''' selected, the previous value is kept unchanged.
  ''' </summary>
  Public Sub SetCurrentEditingGraphic()
    Dim MyDocument As MyDocument = MyTopForm.ActiveMdiChild
    If IsNothing(MyDocument) = True Then
      Exit Sub
    End If
    Dim Index As Integer

    ' VB names are case-insensitive, so this loop variable is the Index declared above.
    For index = 0 To MyDocument.MyCanvasControl.MyGraphicObjects.Count - 1
      If MyDocument.MyCanvasControl.MyGraphicObjects(index).Selected = True Then
        MyDocument.MyCanvasControl.CurrentEditingGraphic = index
        Exit For
      End If
    Next
  End Sub

  Private Sub SetSaveOptionsFileMenu_Click(sender As Object, e As EventArgs) Handles SetSaveOptionsFileMenu.Click
    If AddUsersToToolbar(sender.name) = True Then
      Return
    End If

    If RunHelpVideo("SetSaveOptionsFileMenu") = True Then
      Return
    End If
    SaveOptions.Show()
  End Sub
  Private Sub AddFillUnderlayButton_Click(sender As Object, e As EventArgs) Handles AddFillUnderlayButton.Click
    If AddUsersToToolbar(sender.name) = True Then
      Return
    End If

    If RunHelpVideo("AddFillUnderlayButton") = True Then
      Return
    End If
    AddUnderlayToGraphics()
  End Sub

  Private Sub FillTopStitchesAndUnderlayButton_Click(sender As Object, e As EventArgs) Handles FillTopStitchesAndUnderlayButton.Click
    If AddUsersToToolbar(sender.name) = True Then
      Return
    End If

    If RunHelpVideo("FillTopStitchesAndUnderlayButton") = True Then
      Return
    End If
    FillTopStitchesAndUnderlay()
  End Sub
  ''' <summary>
  ''' Top stitches are added first, and the underlay is then built from the graphics still selected.
  ''' </summary>
  Public Sub FillTopStitchesAndUnderlay()
    Dim MyDocument As MyDocument
    MyDocument = ActiveMdiChild
    If IsNothing(MyDocument) = True Then
      Exit Sub
    End If
    If IsNothing(MyDocument.MyCanvasControl) = True Then
      Exit Sub
    End If
    If NothingSelected() = True Then
      Exit Sub
    End If
    AddFillTopStitchesBase()
    AddUnderlayToGraphics()
  End Sub
  ''' <summary>
  ''' Creates an offset underlay copy for each selected graphic, gives selected graphics underlay
  ''' fill settings, and then refreshes every affected graphic by its position after sorting.
  ''' </summary>
  Public Sub AddUnderlayToGraphics()
    Dim MyDocument As MyDocument
    MyDocument = ActiveMdiChild
    If IsNothing(MyDocument) = True Then
      Exit Sub
    End If
    If IsNothing(MyDocument.MyCanvasControl) = True Then
      Exit Sub
    End If
    If NothingSelected() = True Then
      Exit Sub
    End If

    Dim MyGraphic As GraphicOject
    ' Holds IDs at first; once the list is sorted they are replaced by 1-based positions, and the
    ' positions of the restyled graphics are appended later.
    Dim IndexList As New List(Of Single)
    For Index = 0 To MyDocument.MyCanvasControl.MyGraphicObjects.Count - 1
      MyGraphic = MyDocument.MyCanvasControl.MyGraphicObjects.Item(Index)
      If MyGraphic.Selected = True Then
        IndexList.Add(MyGraphic.ID)
        ' Originals are marked to start their path from the previous graphic's last point before
        ' the copy is taken.
        MyGraphic.UsePreviousGraphicsLastPointForStartPath = True
      End If
    Next

    ' The loop below walks MyCutCopyPasteGraphic, so the underlays are built from whatever
    ' CopyGraphics leaves there.
    MyTopForm.CopyGraphics()

    For Index = 0 To MyTopForm.MyCutCopyPasteGraphic.Count - 1
      ' Each clipboard entry is deep-copied, so the offset and spacing edits do not reach the
      ' clipboard.
      MyGraphic = CopyClasses.CopyClass(MyTopForm.MyCutCopyPasteGraphic.Item(Index))
      MyGraphic.UnderlayOffset = StartUp.DefaultFileGraphicObject(0).UnderlayOffset
      ' CInt rounds half to even: a default spacing of 5 gives 2.5 and becomes 2, while 7 gives
      ' 3.5 and becomes 4.
      MyGraphic.UnderlaySpacing = CInt(StartUp.DefaultFileGraphicObject(0).UnderlaySpacing / 2)
      MyGraphic.EditFillOrder = "Auto"
      Dim NewGraphicList As New List(Of GraphicOject)
      ' The parent outline goes into NewGraphicList first, so item 0 becomes the new top-level
      ' graphic and later items become its children.
      OffsetThisGraphicInstance(NewGraphicList, MyGraphic, True, MyGraphic.UnderlayOffset)
      For Each ChildGraphic In MyGraphic.ChildGraphic
        ' Added and intersection children are offset with True like the parent, and holes with
        ' False. The two checks are separate Ifs, so a child flagged both ways is offset twice.
        If ChildGraphic.IsAdded = True Or ChildGraphic.IsIntersection = True Then
          OffsetThisGraphicInstance(NewGraphicList, ChildGraphic, True, MyGraphic.UnderlayOffset)
        End If
        If ChildGraphic.IsHole = True Then
          OffsetThisGraphicInstance(NewGraphicList, ChildGraphic, False, MyGraphic.UnderlayOffset)
        End If
      Next
      If NewGraphicList.Count > 0 Then
        ' Nothing is inserted when offsetting yields no shapes, so a graphic can end up with no
        ' underlay.
        MyDocument.MyCanvasControl.MyGraphicObjects.Add(CopyClasses.CopyClass(NewGraphicList.Item(0)))
        ' The new ID sits 0.05 below the first offset shape's ID, so 7 becomes 6.95; that places
        ' it between 6 and 7 wherever the following Sort orders by ID.
        MyDocument.MyCanvasControl.MyGraphicObjects.Last.ID = NewGraphicList.Item(0).ID - 0.05
        For ChildIndex = 1 To NewGraphicList.Count - 1
          MyDocument.MyCanvasControl.MyGraphicObjects.Last.ChildGraphic.Add(CopyClasses.CopyClass(NewGraphicList.Item(ChildIndex)))
        Next
      End If
    Next
    ' All positions read from here on are taken after this sort, so they are valid only while the
    ' list order stays as sorted.
    MyDocument.MyCanvasControl.MyGraphicObjects.Sort()
    ' Replaces each saved ID with its 1-based position. If ID 3 sits at index 4 after sorting, the
    ' entry becomes 5. An ID that is not found stays in the list unchanged.
    For Index = 0 To IndexList.Count - 1
      For innerIndex = 0 To MyDocument.MyCanvasControl.MyGraphicObjects.Count - 1
        MyGraphic = MyDocument.MyCanvasControl.MyGraphicObjects.Item(innerIndex)
        If MyGraphic.ID = IndexList.Item(Index) Then
          IndexList.Item(Index) = innerIndex + 1
          Exit For
        End If
      Next
    Next

    ' Every graphic still selected after the insert and sort is turned into a fill with underlay
    ' settings, and its position is recorded for the final refresh.
    For Index = 0 To MyDocument.MyCanvasControl.MyGraphicObjects.Count - 1
      MyGraphic = MyDocument.MyCanvasControl.MyGraphicObjects.Item(Index)
      If MyGraphic.Selected = True Then
        MyDocument.MyCanvasControl.SetGraphicUpdateFlags(MyGraphic)
        MyDocument.UpdateStitchType(MyGraphic, "Fill")
        MyGraphic.Filename = ""
        MyGraphic.AddStitchesToLines = True
        ' With a default underlay spacing of 30, stitch length becomes 30 and row spacing 15.
        MyGraphic.StichLength = StartUp.DefaultFileGraphicObject(0).UnderlaySpacing
        MyGraphic.Spacing = StartUp.DefaultFileGraphicObject(0).UnderlaySpacing / 2
        ' Turns the fill rows 90 degrees from the graphic's current angle, for example 45 becomes
        ' 135.
        MyGraphic.Angle += 90
        MyGraphic.SoftFillEdge = False
        MyGraphic.PathNeedsUpdate = True
        MyGraphic.StitchesNeedUpdate = True
        MyGraphic.Closed = True
        MyGraphic.FillVersion = "V1"
        MyGraphic.UsePreviousGraphicsLastPointForStartPath = False

        MyDocument.MyCanvasControl.SetGraphicUpdateFlags(MyGraphic)
        ' Stored as position plus one to match the entries converted above; the refresh loop
        ' subtracts one.
        IndexList.Add(Index + 1)
      End If
    Next
    ' The undo buffer is updated before AngleSolveToFixFill changes any angles.
    MyDocument.MyCanvasControl.UpdateUndoBuffer()
    ' The update flags are set again below, after this call, so every tracked graphic gets flagged
    ' once angle solving is done.
    AngleSolveToFixFill(True)
    ' Each entry is a 1-based position, so the minus one turns it back into a list index.
    For Index = 0 To IndexList.Count - 1
      MyGraphic = MyDocument.MyCanvasControl.MyGraphicObjects.Item(CInt(IndexList.Item(Index) - 1))
      MyDocument.MyCanvasControl.SetGraphicUpdateFlags(MyGraphic)
    Next

    MyDocument.MyCanvasControl.UpdatePropertyGrid()
    ' A second undo update, passed True, follows the angle solve and the flag refresh.
    MyDocument.MyCanvasControl.UpdateUndoBuffer(True)
    SelectingItems()
  End Sub

  Private Sub AddFillUnderlayMenu_Click(sender As Object, e As EventArgs) Handles AddFillUnderlayMenu.Click
    If AddUsersToToolbar(sender.name) = True Then
      Return
    End If

    If RunHelpVideo("AddFillUnderlayMenu") = True Then
      Return
    End If
    AddUnderlayToGraphics()
  End Sub

  Private Sub FillTopStitchesAndUnderlayMenu_Click(sender As Object, e As EventArgs) Handles FillTopStitchesAndUnderlayMenu.Click
    If AddUsersToToolbar(sender.name) = True Then
      Return
    End If

    If RunHelpVideo("FillTopStitchesAndUnderlayMenu") = True Then
      Return
    End If
    FillTopStitchesAndUnderlay()
  End Sub
  Private Sub ColorPickerButton_Click(sender As Object, e As EventArgs) Handles ColorPickerButton.Click
    If AddUsersToToolbarNoCheckChange(sender.name) = True Then
      Return
    End If
    ActivateColorPicker()

  End Sub
  ''' <summary>
  ''' Starts pick-colour mode and loads into the thread colour picker a copy of an image from the
  ''' first selected graphic showing one, or else from the first graphic showing one.
  ''' </summary>
  Public Sub ActivateColorPicker()
    If RunHelpVideo("ActivateColorPicker") = True Then
      Return
    End If
    Dim MyDocument As MyDocument = ActiveMdiChild
    If IsNothing(MyDocument) = True Then
      Exit Sub
    End If
    If IsNothing(MyDocument.MyCanvasControl) = True Then
      Exit Sub
    End If
    ' Tool boxes are deselected before both CurrentMode and LastMode are set to "PickColor".
    DeselectToolBoxes()

    MyDocument.MyCanvasControl.CurrentMode = "PickColor"
    MyDocument.MyCanvasControl.LastMode = "PickColor"

    Misc.UpdateInstructionStatusBar(My.Resources.PickAColor)
    Dim IsImageFound As Boolean = False
    ' Only the first match counts: Exit For stops at the first selected graphic that shows an
    ' image.
    For Each MyGraphic In MyDocument.MyCanvasControl.MyGraphicObjects
      If MyGraphic.Selected = True And MyGraphic.ShowImage = True Then
        ' The graphic's position in the list is used as the index below, whatever its ID is.
        CurrentIDBeingModified = MyDocument.MyCanvasControl.MyGraphicObjects.FindIndex(Function(G) G Is MyGraphic)
        IsImageFound = True
        Exit For
      End If
    Next
    ' Falls back to the first image-showing graphic in the list when none of the selected graphics
    ' shows one.
    If IsImageFound = False Then
      For Each MyGraphic In MyDocument.MyCanvasControl.MyGraphicObjects
        If MyGraphic.ShowImage = True Then
          CurrentIDBeingModified = MyDocument.MyCanvasControl.MyGraphicObjects.FindIndex(Function(G) G Is MyGraphic)
          IsImageFound = True
          Exit For
        End If
      Next
    End If
    ' With no image-showing graphic, the pick mode stays set but the picker gets no bitmap and
    ' LoadMe is not called.
    If IsImageFound = True Then
      Dim ImageGraphic = MyDocument.MyCanvasControl.MyGraphicObjects.Item(CurrentIDBeingModified)
      ' The picker receives a serialized copy of the image rather than the graphic's own image
      ' object.
      MyDocument.MyThreadColorPickerControl.MyBitMap = CopyClasses.CopyBySerialization(ImageGraphic.Image)
      MyDocument.MyThreadColorPickerControl.LoadMe()
    End If
  End Sub

  Private Sub LetteringSetInPESFormatMenu_Click(sender As Object, e As EventArgs) Handles LetteringSetInPESFormatMenu.Click
    If AddUsersToToolbar(sender.name) = True Then
      Return
    End If

    If RunHelpVideo("LetteringSetInPESFormatMenu") = True Then
      Return
    End If
    Dim MyDocument As MyDocument
    MyDocument = ActiveMdiChild
    If IsNothing(MyDocument) = True Then
      Exit Sub
    End If
    If IsNothing(MyDocument.MyCanvasControl) = True Then
      Exit Sub
    End If
    ImportPESLetters.Show()
  End Sub

  ''' <summary>
  ''' Starts the multi-step scale-to-image-feature mode with the same step reset as the align tools.
  ''' </summary>
  Private Sub ScaleToImageFeatureButton_Click(sender As Object, e As EventArgs) Handles ScaleToImageFeatureButton.Click
    If AddUsersToToolbar(sender.name) = True Then
      Return
    End If

    If RunHelpVideo("ScaleToImageFeatureButton") = True Then
      Return
    End If
    Dim MyDocument As MyDocument
    MyDocument = ActiveMdiChild
    If IsNothing(MyDocument) = True Then
      Exit Sub
    End If
    If IsNothing(MyDocument.MyCanvasControl) = True Then
      Exit Sub
    End If
    IsOverHighlightedActive = True
    MyDocument.MyCanvasControl.MultiStepIndex = 0
    MyDocument.MyCanvasControl.MultiStepGroupGUID = System.Guid.Empty
    MyDocument.MyCanvasControl.CurrentMode = "ScaleToImageFeature"
    Misc.UpdateInstructionStatusBar(My.Resources.ScaleToImageFeature1)
  End Sub

  Private Sub DeletePointsInsideMenu_Click(sender As Object, e As EventArgs) Handles DeletePointsInsideMenu.Click
    If AddUsersToToolbar(sender.name) = True Then
      Return
    End If

    If RunHelpVideo("DeletePointsInsideMenu") = True Then
      Return
    End If
    Dim MyDocument As MyDocument
    MyDocument = ActiveMdiChild
    If IsNothing(MyDocument) = True Then
      Exit Sub
    End If
    If IsNothing(MyDocument.MyCanvasControl) = True Then
      Exit Sub
    End If
    DeletePointsInside()
  End Sub
  ''' <summary>
  ''' Only arms "DeletePointsInside" mode and shows its first-step prompt; no points are removed in
  ''' this routine.
  ''' </summary>
  Public Sub DeletePointsInside()
    Dim MyDocument As MyDocument
    MyDocument = ActiveMdiChild
    If IsNothing(MyDocument) = True Then
      Exit Sub
    End If
    If IsNothing(MyDocument.MyCanvasControl) = True Then
      Exit Sub
    End If
    IsOverHighlightedActive = True
    MyDocument.MyCanvasControl.MultiStepIndex = 0
    MyDocument.MyCanvasControl.MultiStepGroupGUID = System.Guid.Empty
    MyDocument.MyCanvasControl.CurrentMode = "DeletePointsInside"
    Misc.UpdateInstructionStatusBar(My.Resources.DeletePointsInsideStep1)
  End Sub

  Private Sub DeletePointsOutsideMenu_Click(sender As Object, e As EventArgs) Handles DeletePointsOutsideMenu.Click
    If AddUsersToToolbar(sender.name) = True Then
      Return
    End If

    If RunHelpVideo("DeletePointsOutsideMenu") = True Then
      Return
    End If
    Dim MyDocument As MyDocument
    MyDocument = ActiveMdiChild
    If IsNothing(MyDocument) = True Then
      Exit Sub
    End If
    If IsNothing(MyDocument.MyCanvasControl) = True Then
      Exit Sub
    End If
    DeletePointsOutside()
  End Sub
  ''' <summary>
  ''' Mirrors DeletePointsInside for the "DeletePointsOutside" mode.
  ''' </summary>
  Public Sub DeletePointsOutside()

    Dim MyDocument As MyDocument
    MyDocument = ActiveMdiChild
    If IsNothing(MyDocument) = True Then
      Exit Sub
    End If
    If IsNothing(MyDocument.MyCanvasControl) = True Then
      Exit Sub
    End If
    IsOverHighlightedActive = True
    MyDocument.MyCanvasControl.MultiStepIndex = 0
    MyDocument.MyCanvasControl.MultiStepGroupGUID = System.Guid.Empty
    MyDocument.MyCanvasControl.CurrentMode = "DeletePointsOutside"
    Misc.UpdateInstructionStatusBar(My.Resources.DeletePointsOutsideStep1)
  End Sub

  ''' <summary>
  ''' Each of the nine cloud handlers passes its own "CreatingCloudNClosed" name to
  ''' ActivateSpecialShapeMode, where N matches the handler's number.
  ''' </summary>
  Private Sub CreatingCloud1_Click(sender As Object, e As EventArgs) Handles CreatingCloud1.Click
    If AddUsersToToolbar(sender.name) = True Then
      Return
    End If

    If RunHelpVideo("CreatingCloud1") = True Then
      Return
    End If
    ActivateSpecialShapeMode("CreatingCloud1Closed")
  End Sub

  Private Sub CreatingCloud2_Click(sender As Object, e As EventArgs) Handles CreatingCloud2.Click
    If AddUsersToToolbar(sender.name) = True Then
      Return
    End If

    If RunHelpVideo("CreatingCloud2") = True Then
      Return
    End If
    ActivateSpecialShapeMode("CreatingCloud2Closed")
  End Sub

  Private Sub CreatingCloud3_Click(sender As Object, e As EventArgs) Handles CreatingCloud3.Click
    If AddUsersToToolbar(sender.name) = True Then
      Return
    End If

    If RunHelpVideo("CreatingCloud3") = True Then
      Return
    End If
    ActivateSpecialShapeMode("CreatingCloud3Closed")
  End Sub

  Private Sub CreatingCloud4_Click(sender As Object, e As EventArgs) Handles CreatingCloud4.Click
    If AddUsersToToolbar(sender.name) = True Then
      Return
    End If

    If RunHelpVideo("CreatingCloud4") = True Then
      Return
    End If
    ActivateSpecialShapeMode("CreatingCloud4Closed")
  End Sub

  Private Sub CreatingCloud5_Click(sender As Object, e As EventArgs) Handles CreatingCloud5.Click
    If AddUsersToToolbar(sender.name) = True Then
      Return
    End If

    If RunHelpVideo("CreatingCloud5") = True Then
      Return
    End If
    ActivateSpecialShapeMode("CreatingCloud5Closed")
  End Sub

  Private Sub CreatingCloud6_Click(sender As Object, e As EventArgs) Handles CreatingCloud6.Click
    If AddUsersToToolbar(sender.name) = True Then
      Return
    End If

    If RunHelpVideo("CreatingCloud6") = True Then
      Return
    End If
    ActivateSpecialShapeMode("CreatingCloud6Closed")
  End Sub

  Private Sub CreatingCloud7_Click(sender As Object, e As EventArgs) Handles CreatingCloud7.Click
    If AddUsersToToolbar(sender.name) = True Then
      Return
    End If

    If RunHelpVideo("CreatingCloud7") = True Then
      Return
    End If
    ActivateSpecialShapeMode("CreatingCloud7Closed")
  End Sub

  Private Sub CreatingCloud8_Click(sender As Object, e As EventArgs) Handles CreatingCloud8.Click
    If AddUsersToToolbar(sender.name) = True Then
      Return
    End If

    If RunHelpVideo("CreatingCloud8") = True Then
      Return
    End If
    ActivateSpecialShapeMode("CreatingCloud8Closed")
  End Sub

  Private Sub CreatingCloud9_Click(sender As Object, e As EventArgs) Handles CreatingCloud9.Click
    If AddUsersToToolbar(sender.name) = True Then
      Return
    End If

    If RunHelpVideo("CreatingCloud9") = True Then
      Return
    End If
    ActivateSpecialShapeMode("CreatingCloud9Closed")
  End Sub

  Private Sub MangeSpecialShapesMenu_Click(sender As Object, e As EventArgs) Handles MangeSpecialShapesMenu.Click
    If AddUsersToToolbar(sender.name) = True Then
      Return
    End If

    If RunHelpVideo("MangeSpecialShapesMenu") = True Then
      Return
    End If
    SpecialShapesForm.Show()
  End Sub
#Region "Help Video testing"

  ''' <summary>
  ''' Toggles help-video mode: a second click clears the flag and restores the default cursor, and
  ''' the return skips re-enabling it.
  ''' </summary>
  Private Sub ActivateHelpVideoButton_Click(sender As Object, e As EventArgs) Handles ActivateHelpVideoButton.Click
    If AddUsersToToolbarNoCheckChange(sender.name) = True Then
      Return
    End If
    If HelpVideoSelected = True Then
      Cursor = Cursors.Default
      HelpVideoSelected = False
      Return
    End If

    Cursor = Cursors.Help
    HelpVideoSelected = True
  End Sub

  ''' <summary>
  ''' Returns True only when help-video mode was on; it then plays the video named by
  ''' ToolButtonName, so callers stop before running their command.
  ''' </summary>
  Public Function RunHelpVideo(ToolButtonName As String) As Boolean
    RunHelpVideo = False
    ' With help mode off this returns False at once and touches neither the cursor nor any form.
    If HelpVideoSelected = False Then
      Exit Function
    End If
    ' A new HelpForm is created on each call, with its video selection hidden so only the
    ' requested video plays.
    Dim MyHelpForm As HelpForm = New HelpForm With {.HideVideoSelection = True}
    MyHelpForm.Show()
    MyHelpForm.PlayVideo(ToolButtonName)
    RunHelpVideo = True
    Cursor = Cursors.Default
    ' Clearing the flag makes help mode last for one click; the next tool click runs normally.
    HelpVideoSelected = False
    MyHelpForm.Activate()
  End Function

#End Region
#Region "Help Video Testing"
  ''' <summary>
  ''' These handlers call RunHelpVideo only, so a click does something only while help-video mode is
  ''' on.
  ''' </summary>
  Private Sub PolygonStarSpiralNumberOfPoints_Click(sender As Object, e As EventArgs) Handles PolygonStarSpiralNumberOfPoints.Click
    RunHelpVideo("PolygonStarSpiralNumberOfPoints")

  End Sub
  Private Sub StarInnerPointScale_Click(sender As Object, e As EventArgs) Handles StarInnerPointScale.Click
    RunHelpVideo("StarInnerPointScale")
  End Sub

  Private Sub WidthScaleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles WidthScaleToolStripMenuItem.Click
    RunHelpVideo("WidthScaleToolStripMenuItem")
  End Sub
  Private Sub ObjectSecondaryPointScaleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ObjectSecondaryPointScaleToolStripMenuItem.Click
    RunHelpVideo("ObjectSecondaryPointScaleToolStripMenuItem")
  End Sub

  Private Sub NumberPointsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NumberPointsToolStripMenuItem.Click
    RunHelpVideo("NumberPointsToolStripMenuItem")
  End Sub
#End Region
  ''' <summary>
  ''' Like the handlers above, this only plays its help video when help-video mode is on and
  ''' otherwise does nothing.
  ''' </summary>
  Private Sub JoinAfterMirrorMenu_Click(sender As Object, e As EventArgs) Handles JoinAfterMirrorMenu.Click
    RunHelpVideo("JoinAfterMirrorMenu")
  End Sub

End Class
