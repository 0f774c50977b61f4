' Menu and toolbar handlers on the main MDI form put the active document's canvas into an editing
' mode (rotate, mirror, align, split, point spacing, pan, text, image) and select, unselect, copy
' and paste stitch points. Most handlers first let AddUsersToToolbar and RunHelpVideo take the
' click, then read ActiveMdiChild as MyDocument and stop when it or its canvas is Nothing. The
' mode handlers then reset the canvas's multi-step state, set CurrentMode to a string the canvas
' checks, and show that mode's first instruction in the status bar; the geometry is not changed
' here. State is shared through the canvas (CurrentMode, LastMode, MultiPointIndexes,
' LastModeBeforePanning) and through the form-level MyCurrentStichObject, which CopyStichesMenu
' fills and the paste handler reads.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging.Encoder
Imports EmbroideryWare
Imports System.Data.OleDb
Imports Microsoft.Toolkit.Forms.UI.Controls

Partial Public Class TopForm
    Inherits System.Windows.Forms.Form

    Private Sub Rotate270ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Rotate270Menu.Click

        ' When either check returns True, the click is consumed there and the mode is left
        ' unchanged; the same pair of checks opens most handlers below.
        If AddUsersToToolbar(sender.name) = True Then Exit Sub
        If RunHelpVideo("Rotate270Menu") = True Then Exit Sub

        Dim MyDoc As MyDocument
        ' A non-MyDocument child or no child at all leaves MyDoc as Nothing, which the next checks
        ' catch.
        MyDoc = ActiveMdiChild

        If IsNothing(MyDoc) = True Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) = True Then Exit Sub

        IsOverHighlightedActive = True

        ' Zeroing the step index and clearing the group GUID makes the new mode start at its first
        ' step with no group left over from an earlier multi-step operation; every mode handler
        ' below does this before setting CurrentMode.
        MyDoc.MyCanvasControl.MultiStepIndex = 0
        MyDoc.MyCanvasControl.MultiStepGroupGUID = Guid.Empty

        MyDoc.MyCanvasControl.CurrentMode = "Rotate"
        ' The stored angle is negative while the text box shows its negation: -270 is stored and
        ' CStr(-(-270)) puts "270" in RotateAngleTextBox.
        AppSettings.Defaults.RotationAngle = -270
        RotateAngleTextBox.Text = CStr(-AppSettings.Defaults.RotationAngle)
        RalnoFen.Misc.UpdateInstructionStatusBar(My.Resources.Rotate)
    End Sub

    Private Sub MirrorPointInXButton_Click(sender As Object, e As EventArgs) Handles MirrorPointInXMenu.Click
        If AddUsersToToolbar(sender.name) = True Then Exit Sub
        If RunHelpVideo("MirrorPointInX") = True Then Exit Sub

        Dim myDoc As MyDocument
        myDoc = ActiveMdiChild
        If IsNothing(myDoc) = True Then Exit Sub
        If IsNothing(myDoc.MyCanvasControl) = True Then Exit Sub

        IsOverHighlightedActive = True

        myDoc.MyCanvasControl.MultiStepIndex = 0
        myDoc.MyCanvasControl.MultiStepGroupGUID = Guid.Empty

        ' The mirror, align and rotate handlers differ only in the mode string and the status-bar
        ' resource, so a new handler of this kind should copy the same reset-then-set order.
        myDoc.MyCanvasControl.CurrentMode = "MirrorPointInX"
        RalnoFen.Misc.UpdateInstructionStatusBar(My.Resources.MirrorPointInXStep1)

    End Sub

    Private Sub MirrorPointInYButton_Click(sender As Object, e As EventArgs) Handles MirrorPointInYMenu.Click
        If AddUsersToToolbar(sender.name) = True Then Exit Sub
        If RunHelpVideo("MirrorPointInY") = True Then Exit Sub

        Dim myDoc As MyDocument
        myDoc = ActiveMdiChild
        If IsNothing(myDoc) = True Then Exit Sub
        If IsNothing(myDoc.MyCanvasControl) = True Then Exit Sub

        IsOverHighlightedActive = True

        myDoc.MyCanvasControl.MultiStepIndex = 0
        myDoc.MyCanvasControl.MultiStepGroupGUID = Guid.Empty

        myDoc.MyCanvasControl.CurrentMode = "MirrorPointInY"
        RalnoFen.Misc.UpdateInstructionStatusBar(My.Resources.MirrorPointInYStep1)

    End Sub

    Private Sub AlignCurvesXYButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlignCurvesXYMenu.Click
        If AddUsersToToolbar(sender.name) = True Then Exit Sub
        If RunHelpVideo("AlignCurvesXYGraphic") = True Then Exit Sub

        Dim MyDoc As MyDocument
        MyDoc = ActiveMdiChild

        If IsNothing(MyDoc) = True Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) = True Then Exit Sub

        IsOverHighlightedActive = True

        MyDoc.MyCanvasControl.MultiStepIndex = 0
        MyDoc.MyCanvasControl.MultiStepGroupGUID = Guid.Empty

        MyDoc.MyCanvasControl.CurrentMode = "AlignCurveInXY"
        RalnoFen.Misc.UpdateInstructionStatusBar(My.Resources.AlignCurveInXYStep1)

    End Sub


    Private Sub SplitCurvesMenu_Click(sender As Object, e As EventArgs) Handles SplitCurvesMenu.Click, SplitCurvesButton.Click
        If AddUsersToToolbar(sender.name) = True Then Exit Sub
        ' The menu and toolbar clicks pass False, so the canvas does not get the click-and-reset
        ' behaviour; other callers of SplitCurves can pass True.
        SplitCurves(False)
    End Sub

    ''' <summary>
    ''' Public so that code outside these handlers can start split mode; ClickAndThenReset is kept
    ''' on the canvas for the mode to read later.
    ''' </summary>
    Public Sub SplitCurves(ByVal ClickAndThenReset As Boolean)
        If RunHelpVideo("SplitCurves") = True Then Exit Sub

        Dim MyDoc As MyDocument
        MyDoc = ActiveMdiChild

        If IsNothing(MyDoc) = True Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) = True Then Exit Sub

        ' SetButtonChecked takes a comma-separated list of control names, so the menu item and the
        ' toolbar button show the same checked state.
        SetButtonChecked("SplitCurvesMenu,SplitCurvesButton", True)

        IsOverHighlightedActive = True

        MyDoc.MyCanvasControl.MultiStepIndex = 0
        MyDoc.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
        MyDoc.MyCanvasControl.CurrentMode = "SplitCurves"
        MyDoc.MyCanvasControl.ClickAndThenReset = ClickAndThenReset
        RalnoFen.Misc.UpdateInstructionStatusBar(My.Resources.SplitCurvesPercentage)

    End Sub

    ''' <summary>
    ''' Toggles the grid: the new state is the opposite of GridLinesMenu.Checked, set on menu and
    ''' button together, and then the canvas is redrawn so the change shows at once.
    ''' </summary>
    Public Sub UpdateGridLinesOnOrOff()
        If RunHelpVideo("UpdateGridLinesOnOrOff") = True Then Exit Sub

        Dim MyDoc As MyDocument
        MyDoc = ActiveMdiChild

        If IsNothing(MyDoc) = True Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) = True Then Exit Sub
        ' The 3D view is turned off before the grid changes.
        Unset3DView()
        If GridLinesMenu.Checked = True Then
           SetButtonChecked("GridLinesMenu,GridLinesButton", False)
        Else
           SetButtonChecked("GridLinesMenu,GridLinesButton", True)
        End If
        MyDoc.MyCanvasControl.RedrawObjectsOnTheCanvas(True)
    End Sub

   Private Sub PasteStichesToStichObjectMenu_Click(sender As Object, e As EventArgs) Handles PasteStichesToStichPatternMenu.Click

      If AddUsersToToolbar(sender.name) = True Then Exit Sub
      If RunHelpVideo("PasteStichesToStichPatternMenu") = True Then Exit Sub

      Dim myDoc As MyDocument = ActiveMdiChild
      If IsNothing(myDoc) Then Exit Sub
      If IsNothing(myDoc.MyCanvasControl) Then Exit Sub
      ' Nothing is pasted unless CheckStitchPattern accepts the current stitch buffer, but the
      ' undo buffer update and SelectingItems below still run either way.
      If CheckStitchPattern(MyCurrentStichObject) Then
         SelectingItems()
         For Each DrawObject As GraphicOject In myDoc.MyCanvasControl.MyGraphicObjects
            If DrawObject.Selected Then
               ' The update flags are set before the stitch data is replaced.
               myDoc.MyCanvasControl.SetGraphicUpdateFlags(DrawObject)
               ' Each selected object gets the result of CopyClass on the shared buffer, not the
               ' buffer itself, and its stitch line type is switched to "StitchPattern" so the
               ' pasted points are used.
               DrawObject.StichObjectPoints = CopyClass(MyCurrentStichObject)
               DrawObject.TypeOfStichLine = "StitchPattern"
            End If
         Next
      End If
      myDoc.MyCanvasControl.UpdateUndoBuffer(True)
      SelectingItems()
   End Sub

    Private Sub CopyStichesMenu_Click(sender As Object, e As EventArgs) Handles CopyStichesMenu.Click

        If AddUsersToToolbar(sender.name) = True Then Exit Sub
        If RunHelpVideo("CopyStichesMenu") = True Then Exit Sub

        Dim MyDoc As MyDocument
        MyDoc = ActiveMdiChild

        If IsNothing(MyDoc) = True Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) = True Then Exit Sub
        SelectingItems()
        Dim   MyPoint As PointF
        Dim I As Integer
        Dim J As Integer
        ' Every object, selected or not, is marked for a path rebuild and the canvas is redrawn
        ' before the stitch buffer is cleared and refilled.
        For I = 0 To MyDoc.MyCanvasControl.MyGraphicObjects.Count - 1
            MyDoc.MyCanvasControl.MyGraphicObjects(I).PathNeedsUpdate = True
        Next
        MyDoc.MyCanvasControl.RedrawObjectsOnTheCanvas(True)
        MyCurrentStichObject.Clear()

        ' Stitch points of all selected objects are joined into one list in canvas order: with two
        ' selected objects of 10 and 5 stitch points, the buffer holds 15 points, the first
        ' object's first; each of these objects is also deselected here.
        For I = 0 To MyDoc.MyCanvasControl.MyGraphicObjects.Count - 1
            If MyDoc.MyCanvasControl.MyGraphicObjects(I).Selected = True Then
                MyDoc.MyCanvasControl.MyGraphicObjects(I).Selected = False
                For J = 0 To MyDoc.MyCanvasControl.MyGraphicObjects(I).StichLinePoints.Count - 1
                    ' Only X and Y are taken from each stitch point into a new PointF.
                    MyPoint = New PointF(MyDoc.MyCanvasControl.MyGraphicObjects(I).StichLinePoints(J).X, MyDoc.MyCanvasControl.MyGraphicObjects(I).StichLinePoints(J).Y)
                    MyCurrentStichObject.Add(MyPoint)
                Next
            End If
        Next
        MyDoc.MyCanvasControl.UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
        SelectingItems()
    End Sub

    Private Sub SelectAllToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SelectAllMenu.Click
        If AddUsersToToolbar(sender.name) = True Then Exit Sub
        SelectAll()
        SelectingItems()
    End Sub

    ''' <summary>
    ''' Construction lines are never selected by this; all other objects are selected and marked for
    ''' a path rebuild before a single redraw.
    ''' </summary>
    Public Sub SelectAll()
        Dim MyDoc As MyDocument
        MyDoc = ActiveMdiChild
        If IsNothing(MyDoc) = True Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) = True Then Exit Sub
        For i = 0 To MyDoc.MyCanvasControl.MyGraphicObjects.Count - 1
            If MyDoc.MyCanvasControl.MyGraphicObjects(i).ConstructionLine = False Then
                MyDoc.MyCanvasControl.MyGraphicObjects(i).Selected = True
                MyDoc.MyCanvasControl.MyGraphicObjects(i).PathNeedsUpdate = True
            End If
        Next
        MyDoc.MyCanvasControl.RedrawObjectsOnTheCanvas(True)
    End Sub

    Private Sub TextButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextButton.Click
        If AddUsersToToolbar(sender.name) = True Then Exit Sub
        ActivateTextMode()
    End Sub

    Public Sub ActivateTextMode()
        If RunHelpVideo("ActivateTextMode") = True Then Exit Sub

        Dim MyDoc As MyDocument

        MyDoc = ActiveMdiChild
        If IsNothing(MyDoc) = True Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) = True Then Exit Sub
        MyDoc.MyCanvasControl.CurrentMode = "Text"
        ' Setting LastMode as well as CurrentMode records text as the last mode used.
        MyDoc.MyCanvasControl.LastMode = "Text"

        DeselectToolBoxes()

        RalnoFen.Misc.UpdateInstructionStatusBar(My.Resources.TextStep1)
        ' The dialog is modal, so SelectingItems runs only after TextForm closes.
        TextForm.ShowDialog()
        SelectingItems()
    End Sub

    Public Sub ActivateImageMode()

        Dim MyDoc As MyDocument

        MyDoc = ActiveMdiChild
        If IsNothing(MyDoc) = True Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) = True Then Exit Sub
        Dim openFD As New OpenFileDialog()
        openFD.Title = "Open image files"
        Dim imagePath As String = ""

        ' Only .bmp, .jpg and .png files can be picked; cancelling the dialog leaves the canvas as
        ' it was.
        openFD.Filter = "Bmp files (*.bmp)|*.bmp|Jpeg files (*.jpg)|*.jpg|PNG files (*.png)|*.png"
        If openFD.ShowDialog() = DialogResult.OK Then
            imagePath = openFD.FileName
            If imagePath <> "" Then
                DeselectToolBoxes()
                RalnoFen.Misc.UpdateInstructionStatusBar(My.Resources.TextStep1)
                ' The bitmap loaded here is handed to MakeAnImageGraphic, which disposes it, so it
                ' is not used again after the call.
                Dim ImageToDigitizedfReducedtemp As Global.System.Drawing.Bitmap = New Global.System.Drawing.Bitmap(openFD.FileName)
                MakeAnImageGraphic(ImageToDigitizedfReducedtemp, 0, 0)
                STARTUP.MyTopForm.SelectingItems()
            End If
        End If


    End Sub

    ''' <summary>
    ''' Builds an image graphic object: the bitmap is passed through CopyBySerialization and
    ''' SetResolution, then four corner points centred on the origin plus the paste offset are added
    ''' and the object goes to DoneDrawingAddGraphicToList. The caller's bitmap is disposed here, so
    ''' the caller must not use it afterwards.
    ''' </summary>
    Public Sub MakeAnImageGraphic(ByRef ImageToDigitizedfReducedtemp As Bitmap, PasteOffsetX As Single, PasteOffsetY As Single)
        Dim MyDoc As MyDocument
        MyDoc = ActiveMdiChild
        If IsNothing(MyDoc) = True Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) = True Then Exit Sub

        MyDoc.MyCanvasControl.CurrentMode = "Image"
        MyDoc.MyCanvasControl.LastMode = "CreatingImage"
        ' A new graph object becomes the canvas's current object; every following line fills it
        ' before it is added to the list.
        MyDoc.MyCanvasControl.MyCurrentGraphObject = CreateNewGraphObject()
        Dim TempImageCopy As Bitmap
        TempImageCopy = CopyBySerialization(ImageToDigitizedfReducedtemp)
        ' SetResolution rescales the image to a width of 600 pixels, so the corners below come
        ' from the rescaled size, not the file's size.
        MyDoc.MyCanvasControl.MyCurrentGraphObject.Image = SetResolution(TempImageCopy, 600)
        ' Both the bitmap passed in and the intermediate copy are disposed once the rescaled image
        ' is stored.
        ImageToDigitizedfReducedtemp.Dispose()
        TempImageCopy.Dispose()
        MyDoc.MyCanvasControl.MyCurrentGraphObject.ShowImage = True
        ' The first corner places the image's centre at the paste offset: a 1200x900 file becomes
        ' 600x450, so with offset (0, 0) this point is (-300, -225).
        Dim MyPoint As New PointF(-MyDoc.MyCanvasControl.MyCurrentGraphObject.Image.Width / 2.0# + PasteOffsetX, -MyDoc.MyCanvasControl.MyCurrentGraphObject.Image.Height / 2.0# + PasteOffsetY)
        MyDoc.MyCanvasControl.MyCurrentGraphObject.ImageX = MyPoint.X
        MyDoc.MyCanvasControl.MyCurrentGraphObject.ImageY = MyPoint.Y
        MyDoc.MyCanvasControl.MyCurrentGraphObject.ImageScale = 1
        ' PathPoints, PointTypes and NodeSnaps are filled in step, one entry per corner, so the
        ' three lists keep the same length and index i refers to the same corner in each.
        MyDoc.MyCanvasControl.MyCurrentGraphObject.PathPoints.Add(MyPoint)
        MyDoc.MyCanvasControl.MyCurrentGraphObject.PointTypes.Add("ImagePoint")
        MyDoc.MyCanvasControl.MyCurrentGraphObject.NodeSnaps.Add(New NodeSnapsClass)

        ' The other corners follow in order: top-right, bottom-right, bottom-left; for the 600x450
        ' example they are (300, -225), (300, 225) and (-300, 225).
        MyDoc.MyCanvasControl.MyCurrentGraphObject.PathPoints.Add(New PointF(MyPoint.X + MyDoc.MyCanvasControl.MyCurrentGraphObject.Image.Width, MyPoint.Y))
        MyDoc.MyCanvasControl.MyCurrentGraphObject.PointTypes.Add("ImagePoint")
        MyDoc.MyCanvasControl.MyCurrentGraphObject.NodeSnaps.Add(New NodeSnapsClass)

        MyDoc.MyCanvasControl.MyCurrentGraphObject.PathPoints.Add(New PointF(MyPoint.X + MyDoc.MyCanvasControl.MyCurrentGraphObject.Image.Width, MyPoint.Y + MyDoc.MyCanvasControl.MyCurrentGraphObject.Image.Height))
        MyDoc.MyCanvasControl.MyCurrentGraphObject.PointTypes.Add("ImagePoint")
        MyDoc.MyCanvasControl.MyCurrentGraphObject.NodeSnaps.Add(New NodeSnapsClass)

        MyDoc.MyCanvasControl.MyCurrentGraphObject.PathPoints.Add(New PointF(MyPoint.X, MyPoint.Y + MyDoc.MyCanvasControl.MyCurrentGraphObject.Image.Height))
        MyDoc.MyCanvasControl.MyCurrentGraphObject.PointTypes.Add("ImagePoint")
        MyDoc.MyCanvasControl.MyCurrentGraphObject.NodeSnaps.Add(New NodeSnapsClass)

        MyDoc.MyCanvasControl.MyCurrentGraphObject.TypeOfStichLine = "Image"
        STARTUP.MyTopForm.DoneDrawingAddGraphicToList(MyDoc.MyCanvasControl)
    End Sub

    Private Sub ImageButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImageButton.Click
        ' This uses the NoCheckChange form of the toolbar check, unlike most handlers here.
        If AddUsersToToolbarNoCheckChange(sender.name) = True Then Exit Sub
        If RunHelpVideo("ImageButton") = True Then Exit Sub

        Dim MyDoc As MyDocument
        MyDoc = ActiveMdiChild
        If IsNothing(MyDoc) = True Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) = True Then Exit Sub
        ActivateImageMode()
    End Sub

    ''' <summary>
    ''' Returns a new image rescaled so its width equals resolution in pixels, height scaled by the
    ''' same factor: a 1200x900 source with resolution 600 gives scale 0.5 and a 600x450 result. The
    ''' source image is not disposed here.
    ''' </summary>
    Public Function SetResolution(
 ByVal sourceImage As Image,
 ByVal resolution As Integer) As Image
        Dim scale As Double =
        resolution / sourceImage.Width

        Using bmp As New Bitmap(
        sourceImage.Width, sourceImage.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
            bmp.SetResolution(resolution, resolution)
            ' CInt rounds the scaled size; a 1000x333 source at 600 gives scale 0.6 and 199.8
            ' rounds to a height of 200.
            Dim graph As Bitmap = New Bitmap(sourceImage, CInt(sourceImage.Width * scale), CInt(sourceImage.Height * scale))
            Using g As Graphics = Graphics.FromImage(bmp)
                g.InterpolationMode =
            InterpolationMode.HighQualityBicubic
                g.DrawImage(graph, 0, 0)
            End Using
            ' The scaled bitmap, not bmp, is returned, so it outlives the Using block and is owned
            ' by the caller.
            Return graph
        End Using
    End Function

    Private Sub PanButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PanButton.Click
        If AddUsersToToolbarToggleCheck(sender.name) = True Then Exit Sub
        PanCanvas()
    End Sub

    ''' <summary>
    ''' Toggles panning through PanButton.Checked: turning it on stores a drawing mode so it can be
    ''' resumed, and turning it off restores that mode when one was stored.
    ''' </summary>
    Public Sub PanCanvas()
        If RunHelpVideo("PanCanvas") = True Then Exit Sub

        Dim MyDoc As MyDocument
        MyDoc = ActiveMdiChild
        If IsNothing(MyDoc) = True Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) = True Then Exit Sub

        If PanButton.Checked = True Then
            ' With a stored mode the canvas goes back to it and the store is cleared; with none,
            ' SelectingItems runs and the button's checked state is left to that call.
            If MyDoc.MyCanvasControl.LastModeBeforePanning <> "" Then
                MyDoc.MyCanvasControl.CurrentMode = MyDoc.MyCanvasControl.LastModeBeforePanning
                MyDoc.MyCanvasControl.LastModeBeforePanning = ""
                PanButton.Checked = False
            Else
                SelectingItems()
            End If
        Else
            ' Only the three drawing modes are remembered: panning in the middle of "Freehand"
            ' sets mode "Pan" and stores "Freehand", and the next click returns to "Freehand".
            ' From any other mode the tool boxes are deselected and nothing is stored.
            If MyDoc.MyCanvasControl.CurrentMode = "Creating" Or MyDoc.MyCanvasControl.CurrentMode = "CreatingColumn" Or MyDoc.MyCanvasControl.CurrentMode = "Freehand" Then
                MyDoc.MyCanvasControl.LastModeBeforePanning = MyDoc.MyCanvasControl.CurrentMode
            Else
                DeselectToolBoxes()
            End If
            PanButton.Checked = True
            MyDoc.MyCanvasControl.CurrentMode = "Pan"
            RalnoFen.Misc.UpdateInstructionStatusBar(My.Resources.PanStep1)
        End If
    End Sub

    Private Sub UnselectAllMenu_Click(sender As Object, e As EventArgs) Handles UnselectAllMenu.Click
        If AddUsersToToolbar(sender.name) = True Then Exit Sub
        Dim MyDoc As MyDocument
        MyDoc = ActiveMdiChild
        If IsNothing(MyDoc) = True Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) = True Then Exit Sub
        DeselectToolBoxes()
        ' Tool boxes are deselected before all objects are unselected, and SelectingItems runs
        ' last.
        UnselectAll()
        SelectingItems()
    End Sub

    ''' <summary>
    ''' Unlike SelectAll, this also covers construction lines: every object is unselected and marked
    ''' for a path rebuild before one redraw.
    ''' </summary>
    Public Sub UnselectAll()
        Dim MyDoc As MyDocument
        MyDoc = ActiveMdiChild
        If IsNothing(MyDoc) = True Then Exit Sub
        For i = 0 To MyDoc.MyCanvasControl.MyGraphicObjects.Count - 1
            MyDoc.MyCanvasControl.MyGraphicObjects(i).Selected = False
            MyDoc.MyCanvasControl.MyGraphicObjects(i).PathNeedsUpdate = True
        Next
        MyDoc.MyCanvasControl.RedrawObjectsOnTheCanvas(True)
    End Sub

    Private Sub MakePointsHorizontalButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MakePointsHorizontalMenu.Click
        If AddUsersToToolbar(sender.name) = True Then Exit Sub
        If RunHelpVideo("MakePointsHorizontal") = True Then Exit Sub
        Dim MyDoc As MyDocument
        MyDoc = ActiveMdiChild
        If IsNothing(MyDoc) = True Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) = True Then Exit Sub

        IsOverHighlightedActive = True

        MyDoc.MyCanvasControl.MultiStepIndex = 0
        MyDoc.MyCanvasControl.MultiStepGroupGUID = Guid.Empty

        ' The picked point indexes are cleared so points from a previous alignment or spacing run
        ' are not used in this one; every spacing and alignment handler below clears them too.
        MyDoc.MyCanvasControl.MultiPointIndexes.Clear()
        MyDoc.MyCanvasControl.CurrentMode = "AlignPointHorizontally"
        RalnoFen.Misc.UpdateInstructionStatusBar(My.Resources.AlignPointHorizontallyStep1)

    End Sub

    Private Sub MakePointsVerticalButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MakePointsVerticalMenu.Click
        If AddUsersToToolbar(sender.name) = True Then Exit Sub
        If RunHelpVideo("MakePointsVertical") = True Then Exit Sub

        Dim MyDoc As MyDocument
        MyDoc = ActiveMdiChild
        If IsNothing(MyDoc) = True Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) = True Then Exit Sub

        IsOverHighlightedActive = True

        MyDoc.MyCanvasControl.MultiStepIndex = 0
        MyDoc.MyCanvasControl.MultiStepGroupGUID = Guid.Empty

        MyDoc.MyCanvasControl.MultiPointIndexes.Clear()
        MyDoc.MyCanvasControl.CurrentMode = "AlignPointVertically"
        RalnoFen.Misc.UpdateInstructionStatusBar(My.Resources.AlignPointVerticallyStep1)

    End Sub

    Private Sub SpaceSelectedPointsVerticalMenu_Click(sender As Object, e As EventArgs) Handles SpaceSelectedPointsVerticalMenu.Click
        If AddUsersToToolbar(sender.name) = True Then Exit Sub
        If RunHelpVideo("SpaceSelectedPointsVerticalMenu") = True Then Exit Sub

        Dim MyDoc As MyDocument
        MyDoc = ActiveMdiChild
        If IsNothing(MyDoc) = True Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) = True Then Exit Sub

        ' Each spacing handler also checks the shared SpaceSelectedPointsEquallyMenu item
        ' alongside its own entry.
        SetButtonChecked("SpaceSelectedPointsVerticalMenu,SpaceSelectedPointsEquallyMenu", True)

        IsOverHighlightedActive = True

        MyDoc.MyCanvasControl.MultiStepIndex = 0
        MyDoc.MyCanvasControl.MultiStepGroupGUID = Guid.Empty

        MyDoc.MyCanvasControl.MultiPointIndexes.Clear()
        MyDoc.MyCanvasControl.CurrentMode = "SpacePointsEquallyVertically"
        RalnoFen.Misc.UpdateInstructionStatusBar(My.Resources.SpacePointsEquallyVerticallyStep1)

    End Sub

    Private Sub SpaceSelectPointsHorizontalMenu_Click(sender As Object, e As EventArgs) Handles SpaceSelectPointsHorizontalMenu.Click
        If AddUsersToToolbar(sender.name) = True Then Exit Sub
        If RunHelpVideo("SpaceSelectPointsHorizontalMenu") = True Then Exit Sub

        Dim MyDoc As MyDocument
        MyDoc = ActiveMdiChild
        If IsNothing(MyDoc) = True Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) = True Then Exit Sub

        SetButtonChecked("SpaceSelectPointsHorizontalMenu,SpaceSelectedPointsEquallyMenu", True)

        IsOverHighlightedActive = True

        MyDoc.MyCanvasControl.MultiStepIndex = 0
        MyDoc.MyCanvasControl.MultiStepGroupGUID = Guid.Empty

        ' The index list is cleared after the mode is set here, but still before the user can pick
        ' points because the handler finishes first.
        MyDoc.MyCanvasControl.CurrentMode = "SpacePointsEquallyHorizontally"
        RalnoFen.Misc.UpdateInstructionStatusBar(My.Resources.SpacePointsEquallyHorizontallyStep1)
        MyDoc.MyCanvasControl.MultiPointIndexes.Clear()

    End Sub

    Private Sub SpaceSelectedPointsBothMenu_Click(sender As Object, e As EventArgs) Handles SpaceSelectedPointsBothMenu.Click
        If AddUsersToToolbar(sender.name) = True Then Exit Sub
        If RunHelpVideo("SpaceSelectedPointsBothMenu") = True Then Exit Sub

        Dim MyDoc As MyDocument
        MyDoc = ActiveMdiChild
        If IsNothing(MyDoc) = True Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) = True Then Exit Sub

        SetButtonChecked("SpaceSelectedPointsBothMenu,SpaceSelectedPointsEquallyMenu", True)

        IsOverHighlightedActive = True

        MyDoc.MyCanvasControl.MultiStepIndex = 0
        MyDoc.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
        ' "SpacePointsEquallyBoth" is the mode that spaces points along both axes, next to the
        ' vertical and horizontal modes above.
        MyDoc.MyCanvasControl.CurrentMode = "SpacePointsEquallyBoth"
        RalnoFen.Misc.UpdateInstructionStatusBar(My.Resources.SpacePointsEquallyBothStep1)
        MyDoc.MyCanvasControl.MultiPointIndexes.Clear()

    End Sub

End Class
