' Pastes clipboard images, copied graphics and copied stitches into the active document's canvas.
' It also runs form startup, maintains the recent-files and user-defined-shape menus, lays out the
' colour palette, deletes selected objects and handles zooming. Most public methods first cast
' ActiveMdiChild to MyDocument and return quietly when there is no document or canvas. Paste and
' PasteStitches append new objects to MyGraphicObjects and then set fields on `.Last`, the element
' just added. Deleting and zooming both pass through Unset3DView, which stops any playing movie
' before the canvas is redrawn.
Imports System.Drawing.Drawing2D
Imports EmbroideryWare

Partial Public Class TopForm
    Inherits System.Windows.Forms.Form

    Public Sub Paste(PasteOffsetX As Single, PasteOffsetY As Single)
        Dim MyDoc = CType(ActiveMdiChild, MyDocument)
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        Dim Myimage As Image
        ' A bitmap on the system clipboard takes priority over MyCutCopyPasteGraphic; when one is
        ' present, the internal copy buffer is not pasted at all.
        If Clipboard.ContainsImage Then
            Myimage = Clipboard.GetImage
            MakeAnImageGraphic(CType(Myimage, Bitmap), PasteOffsetX, PasteOffsetY)
            Exit Sub
        End If
        Dim PastedGroupGuids As New List(Of Guid)
        Dim SourceGroupGuids As New List(Of Guid)
        ' Pairs each distinct source group GUID in SourceGroupGuids with a fresh GUID at the
        ' same index in PastedGroupGuids, so pasted groups stay grouped but separate from the
        ' originals.
        For Each MyObject In MyCutCopyPasteGraphic
            If MyObject.GroupGUID <> Guid.Empty Then
                ' Each source group is listed only once.
                Dim IsNewGroup As Boolean = True
                ' Linear lookup so that a group with many members still gets a single new GUID.
                For Each item In SourceGroupGuids
                    If item = MyObject.GroupGUID Then
                        IsNewGroup = False
                        Exit For
                    End If
                Next
                If IsNewGroup Then
                    SourceGroupGuids.Add(MyObject.GroupGUID)
                    PastedGroupGuids.Add(Guid.NewGuid)
                End If
            End If
        Next
        If MyCutCopyPasteGraphic.Count > 0 Then
            ' Cleared here so that MyMirrorPastedGraphicGuid lists only the TempGuids of objects
            ' from this paste.
            MyMirrorPastedGraphicGuid.Clear()
            For Each item In MyCutCopyPasteGraphic
                Try
                    ' Everything from here to the Sort works on `.Last`. Each iteration's Add
                    ' appends, so `.Last` is the new object even though the previous iteration
                    ' sorted the list.
                    MyDoc.MyCanvasControl.MyGraphicObjects.Add(CopyClass(item))
                    ' Non-serialisable components are re-initialised on the object, its children
                    ' and its grandchildren; deeper levels are not visited.
                    MyDoc.MyCanvasControl.MyGraphicObjects.Last.InitializeNonSerialiableComponents()
                    MyMirrorPastedGraphicGuid.Add(MyDoc.MyCanvasControl.MyGraphicObjects.Last.TempGuid)
                    MyDoc.MyCanvasControl.SetGraphicUpdateFlags(MyDoc.MyCanvasControl.MyGraphicObjects.Last)
                    For Each child In MyDoc.MyCanvasControl.MyGraphicObjects.Last.ChildGraphic
                        child.InitializeNonSerialiableComponents()
                        For Each SecondChild In child.ChildGraphic
                            SecondChild.InitializeNonSerialiableComponents()
                        Next
                    Next
                Catch ex As Exception
                End Try
                ' Shifts the object's points by the paste offset. For example, offset (10, 5)
                ' moves point (100, 200) to (110, 205).
                MyDoc.MyCanvasControl.MyGraphicObjects.Last.PathPoints = TranslatePoints(MyDoc.MyCanvasControl.MyGraphicObjects.Last.PathPoints.ToArray().Clone(), PasteOffsetX, PasteOffsetY)
                MyDoc.MyCanvasControl.MyGraphicObjects.Last.JumpAnchorPoints = TranslatePoints(MyDoc.MyCanvasControl.MyGraphicObjects.Last.JumpAnchorPoints.ToArray().Clone(), PasteOffsetX, PasteOffsetY)
                For Each Child In MyDoc.MyCanvasControl.MyGraphicObjects.Last.ChildGraphic
                    If Child.PathPoints.Count > 0 Then Child.PathPoints = TranslatePoints(Child.PathPoints.ToArray().Clone(), PasteOffsetX, PasteOffsetY)
                    If Not IsNothing(Child.JumpAnchorPoints) Then
                        If Child.JumpAnchorPoints.Count > 0 Then Child.JumpAnchorPoints = TranslatePoints(Child.JumpAnchorPoints.ToArray().Clone(), PasteOffsetX, PasteOffsetY)
                    End If
                    ' The test uses the source item's type. For "Lettering" and "Object", only the
                    ' object and its direct children are shifted, and grandchildren keep their
                    ' coordinates.
                    If item.TypeOfStichLine <> "Lettering" And item.TypeOfStichLine <> "Object" Then
                        For Each SecondChild In Child.ChildGraphic
                            If SecondChild.PathPoints.Count > 0 Then SecondChild.PathPoints = TranslatePoints(SecondChild.PathPoints.ToArray().Clone(), PasteOffsetX, PasteOffsetY)
                        Next
                    End If
                Next
                MyDoc.MyCanvasControl.MyGraphicObjects.Last.Selected = True
                ' Each source group has a pasted GUID at the same index. If group A is at index 0
                ' and maps to A', every pasted member of A joins A', so the pasted set is separate
                ' from the originals.
                If MyDoc.MyCanvasControl.MyGraphicObjects.Last.GroupGUID <> Guid.Empty Then
                    For I = 0 To SourceGroupGuids.Count - 1
                        If SourceGroupGuids(I) = MyDoc.MyCanvasControl.MyGraphicObjects.Last.GroupGUID Then
                            MyDoc.MyCanvasControl.MyGraphicObjects.Last.GroupGUID = PastedGroupGuids(I)
                        End If
                    Next
                End If
                ' With LastItemClicked at 3, this object gets ID 4.01 and the counter becomes 4,
                ' so the next pasted object gets 5.01.
                MyDoc.MyCanvasControl.MyGraphicObjects.Last.ID = CSng(MyDoc.MyCanvasControl.LastItemClicked + 1.01)
                MyDoc.MyCanvasControl.LastItemClicked += 1
                MyDoc.MyCanvasControl.MyGraphicObjects.Sort()
            Next
            ' Runs once after the whole batch has been added, not once per object.
            RationalizeHoops(MyDoc.MyCanvasControl.MyGraphicObjects)
        End If
    End Sub
    ''' <summary>
    ''' Wraps the points in MyCurrentStichObject in a new single stitch-line object, offset by the
    ''' paste position.
    ''' </summary>
    Public Sub PasteStitches(PasteOffsetX As Single, PasteOffsetY As Single)
        Dim MyDoc = CType(ActiveMdiChild, MyDocument)
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        Dim NewStitchObject As New GraphicOject
        MyDoc.MyCanvasControl.MyGraphicObjects.Add(NewStitchObject)
        MyDoc.MyCanvasControl.MyGraphicObjects.Last.InitializeNonSerialiableComponents()
        MyDoc.MyCanvasControl.MyGraphicObjects.Last.SetToDefaults(StartUp.MyTopForm.CurrentColorNumber, GetColorFromIndex(StartUp.MyTopForm.CurrentColorNumber))
        MyDoc.MyCanvasControl.MyGraphicObjects.Last.PathPoints = CopyClass(MyCurrentStichObject)
        Dim MyTransform As New Matrix
        Dim MyTransformedPointList() As PointF
        Dim pts() As PointF = MyDoc.MyCanvasControl.MyGraphicObjects.Last.PathPoints.ToArray()
        MyTransformedPointList = CopyClass(pts)
        ' The object was already appended, so removing the item at Count - 1 undoes that append
        ' before warning the user.
        If MyTransformedPointList.Count = 0 Then
            MyDoc.MyCanvasControl.MyGraphicObjects.RemoveAt(MyDoc.MyCanvasControl.MyGraphicObjects.Count - 1)
            MsgBox("No points in the stitch object, copy stitches first to use this command.")
            Exit Sub
        End If
        ' A pure translation matrix moves every point by the same offset.
        MyTransform.Translate(PasteOffsetX, PasteOffsetY)
        MyTransform.TransformPoints(MyTransformedPointList)
        MyDoc.MyCanvasControl.MyGraphicObjects.Last.PathPoints = CopyClass(MyTransformedPointList.ToList)
        ' Gives each path point a matching "EndPoint" type and NodeSnapsClass entry, so the three
        ' lists grow together.
        For I = 0 To MyDoc.MyCanvasControl.MyGraphicObjects.Last.PathPoints.Count - 1
            MyDoc.MyCanvasControl.MyGraphicObjects.Last.PointTypes.Add("EndPoint")
            MyDoc.MyCanvasControl.MyGraphicObjects.Last.NodeSnaps.Add(New NodeSnapsClass)
        Next
        MyDoc.MyCanvasControl.MyGraphicObjects.Last.Selected = True
        MyDoc.MyCanvasControl.MyGraphicObjects.Last.ColorNumber = 1 'So the pastes stitches show up on screen, otherwise hidden
        MyDoc.MyCanvasControl.MyGraphicObjects.Last.Color = GetColorFromIndex(1)
        MyDoc.MyCanvasControl.MyGraphicObjects.Last.TypeOfStichLine = "AsDrawnSingle"
        MyDoc.MyCanvasControl.MyGraphicObjects.Last.StichLength = 30
        MyDoc.MyCanvasControl.SetGraphicUpdateFlags(MyDoc.MyCanvasControl.MyGraphicObjects.Last)
        ' Records the paste in the undo buffer; Paste makes no such call in this code.
        MyDoc.MyCanvasControl.UpdateUndoBuffer(True, True)
    End Sub
    Private Sub ToolBarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ToolBarMenu.Click
        MainToolStrip.Visible = ToolBarMenu.Checked
    End Sub
    Private Sub StatusBarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StatusBarMenu.Click
        StatusStrip.Visible = StatusBarMenu.Checked
    End Sub
    Private Sub TopForm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        EndProgram()
    End Sub
    ''' <summary>
    ''' The process list includes this instance, so more than one match means another copy is
    ''' running, and End terminates this one at once. After that, the welcome dialog blocks until it
    ''' is closed, then menus, Main and a blank document are set up in order.
    ''' </summary>
    Private Sub TopForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim MyProcess() As Process = Process.GetProcessesByName("RalnoFen")
        If MyProcess.Count > 1 Then
            MsgBox("EmbroideryWare already open.  You can only run one at a time.  If you don't see the window it is doing some tasks in the background and will appear shortly.")
            End
        End If
        SetUpSpecialFolders()
        MyTopForm = Me
        MyWelcomeScreen = New WelcomeScreen
        MyWelcomeScreen.ShowDialog()
        MyTopForm.WindowState = FormWindowState.Maximized
        AddMenuItems()
        Main()
        MyTopForm.CreateNewDocument()
        Dim MyDoc = CType(MyTopForm.ActiveMdiChild, MyDocument)
        If Not IsNothing(MyDoc) Then
            ' Seeds the undo buffer with the blank document and marks it "Saved".
            MyDoc.MyCanvasControl.UpdateUndoBuffer(True, False)
            MyDoc.DocumentStatus = "Saved"
        End If
    End Sub

    ''' <summary>
    ''' Keeps the most recent file at the top. "Clear this list" is the only item appended at the
    ''' end, so it stays last while files are inserted at index 0.
    ''' </summary>
    Public Sub AddItemsToOpenRecentMenu(Filename As String)
        Dim menuItem As New ToolStripMenuItem
        menuItem.Text = Filename
        AddHandler menuItem.Click, AddressOf MyRecentMenuItemClicked
        If Filename = "Clear this list" Then
            MyTopForm.OpenRecentMenu.DropDownItems.Add(menuItem)
            Exit Sub
        End If
        For I = 0 To MyTopForm.OpenRecentMenu.DropDownItems.Count - 1
            ' For a file already listed, the old entry is replaced by the new one at the top; the
            ' count is unchanged, so no trimming is needed.
            If MyTopForm.OpenRecentMenu.DropDownItems(I).Text = Filename Then
                MyTopForm.OpenRecentMenu.DropDownItems.RemoveAt(I)
                MyTopForm.OpenRecentMenu.DropDownItems.Insert(0, menuItem)
                Exit Sub
            End If
        Next
        MyTopForm.OpenRecentMenu.DropDownItems.Insert(0, menuItem)
        ' Removes the item at Count - 2, which is the oldest file just above "Clear this list".
        ' With 10 files plus the clear item, adding an 11th file gives 12 items, and index 10 is
        ' removed, leaving 11.
        If MyTopForm.OpenRecentMenu.DropDownItems.Count > 11 Then
            MyTopForm.OpenRecentMenu.DropDownItems.RemoveAt(MyTopForm.OpenRecentMenu.DropDownItems.Count - 2)
        End If
    End Sub
    ''' <summary>
    ''' sender is read late-bound for its Text. Clearing rebuilds the menu with only the clear item.
    ''' </summary>
    Public Sub MyRecentMenuItemClicked(sender As Object, e As EventArgs)
        If sender.Text = "Clear this list" Then
            MyTopForm.OpenRecentMenu.DropDownItems.Clear()
            MyTopForm.AddItemsToOpenRecentMenu("Clear this list")
        Else
            OpenFile(sender.Text)
        End If
        Exit Sub
    End Sub
    Private Sub AddObjectToSpecialShapesMenu_Click(sender As Object, e As EventArgs) Handles AddObjectToSpecialShapesMenu.Click
        ' When AddUsersToToolbar returns True, the click is consumed and no shape is created.
        If AddUsersToToolbar(sender.name) Then Exit Sub
        Dim MyName As String = InputBox("Give this shape a unique name. To put the shape in a separate sub menu use the following naming convention 'DropDownName\ShapeName'.")
        If String.IsNullOrEmpty(MyName) Then Exit Sub
        Dim MyDoc = CType(ActiveMdiChild, MyDocument)
        If IsNothing(MyDoc) Then Exit Sub
        Dim MyGraphicList As List(Of EmbroideryWare.GraphicOject) = MyDoc.MyCanvasControl.MyGraphicObjects
        ' Only the first selected object is saved. Its Comments field carries the shape name, and
        ' a copy made with CopyClass is added to MyShapesGraphicList.
        For I = 0 To MyGraphicList.Count - 1
            If MyGraphicList(I).Selected Then
                MyGraphicList(I).Comments = MyName
                UserDefinedShapes.MyShapesGraphicList.Add(CopyClass(MyGraphicList(I)))
                Exit For
            End If
        Next
        UserDefinedShapes.AddCustomerShapesToMenu()
    End Sub
    ''' <summary>
    ''' Splits MyName on backslashes, and only the last two parts are used. "Flowers\Rose" puts Rose
    ''' under a Flowers submenu; "A\B\C" puts C under B. Name keeps the full path, while MyShapes
    ''' stores only the leaf name followed by ";" and the data.
    ''' </summary>
    Public Sub AddItemsToUserDefinedShapesMenu(MyName As String, myData As String)
        Dim ar() As String = Split(MyName, "\")
        If ar.Count = 1 Then
            Dim MyNewMenuItem As New ToolStripMenuItem
            MyNewMenuItem.Text = ar(ar.Count - 1)
            MyNewMenuItem.Name = MyName
            MyNewMenuItem.Image = UserDefinedShapesMenu.Image
            MyNewMenuItem.ToolTipText = ar(ar.Count - 1)
            AddHandler MyNewMenuItem.Click, AddressOf MyUserDefinedShapeMenuItemClicked
            UserDefinedShapesMenu.DropDownItems.Add(MyNewMenuItem)
            UserDefinedShapes.MyShapes.Add(ar(ar.Count - 1) + ";" + myData)
        Else
            Dim FoundMenuItem As ToolStripMenuItem
            For I = 0 To UserDefinedShapesMenu.DropDownItems.Count - 1
                ' The existing submenu is matched by Text among the top-level items only.
                If UserDefinedShapesMenu.DropDownItems(I).Text = ar(ar.Count - 2) Then
                    FoundMenuItem = UserDefinedShapesMenu.DropDownItems(I)
                    Exit For
                End If
            Next
            If IsNothing(FoundMenuItem) Then
                Dim MyNewSubMenuItem As New ToolStripMenuItem
                MyNewSubMenuItem.Text = ar(ar.Count - 2)
                Dim MySubMenuItem As New ToolStripMenuItem
                MySubMenuItem.Text = ar(ar.Count - 1)
                MySubMenuItem.Name = MyName
                MySubMenuItem.Image = UserDefinedShapesMenu.Image
                MySubMenuItem.ToolTipText = ar(ar.Count - 1)
                AddHandler MySubMenuItem.Click, AddressOf MyUserDefinedShapeMenuItemClicked
                MyNewSubMenuItem.DropDownItems.Add(MySubMenuItem)
                UserDefinedShapes.MyShapes.Add(ar(ar.Count - 1) + ";" + myData)
                UserDefinedShapesMenu.DropDownItems.Add(MyNewSubMenuItem)
            Else
                Dim MySubMenuItem As New ToolStripMenuItem
                MySubMenuItem.Text = ar(ar.Count - 1)
                MySubMenuItem.Name = MyName
                MySubMenuItem.Image = UserDefinedShapesMenu.Image
                MySubMenuItem.ToolTipText = ar(ar.Count - 1)
                AddHandler MySubMenuItem.Click, AddressOf MyUserDefinedShapeMenuItemClicked
                FoundMenuItem.DropDownItems.Add(MySubMenuItem)
                UserDefinedShapes.MyShapes.Add(ar(ar.Count - 1) + ";" + myData)
            End If
        End If
    End Sub
    Public Sub MyUserDefinedShapeMenuItemClicked(sender As Object, e As EventArgs)
        If AddUsersToToolbar(sender.name) Then Exit Sub
        ' The mode name is "Creating" followed by the item's leaf name, for example
        ' "CreatingRose".
        ActivateSpecialShapeMode("Creating" & sender.Text)
        Exit Sub
    End Sub
    Public Sub RedrawColorPalette()
        Try
            ' The panel is hidden while its column and row styles are rebuilt, and shown again
            ' afterwards.
            ColorsTableLayoutPanel.Visible = False
            ' CInt rounds half to even, so a width of 250 gives 12.5 and then 12 columns of 20
            ' pixels each.
            Dim ColumnCount As Integer = CInt(ColorsTableLayoutPanel.Width / 20)
            ColorsTableLayoutPanel.ColumnCount = ColumnCount
            ColorsTableLayoutPanel.ColumnStyles.Clear()
            For i = 0 To ColorsTableLayoutPanel.ColumnCount - 1
                ColorsTableLayoutPanel.ColumnStyles.Add(
                   New ColumnStyle(SizeType.Absolute, 20.0F))
            Next
            ColorsTableLayoutPanel.RowStyles.Clear()
            ' Each existing row gets a fixed 20-pixel style; the row count itself is not changed
            ' here.
            For i = 0 To ColorsTableLayoutPanel.RowCount - 1
                ColorsTableLayoutPanel.RowStyles.Add(
                   New RowStyle(SizeType.Absolute, 20.0F))
            Next
            ColorsTableLayoutPanel.Visible = True
        Catch ex As Exception
        End Try
    End Sub
    Private Sub DeleteButton_Click(sender As Object, e As EventArgs) Handles DeleteButton.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("DeleteButton") Then Exit Sub
        Dim MyDoc = CType(ActiveMdiChild, MyDocument)
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        DeleteGraphObjects(True)
    End Sub
    ''' <summary>
    ''' Clears the multi-step state and removes every selected object. SaveToUndoBuffer is passed
    ''' through to UpdateUndoBuffer, then SelectingItems runs.
    ''' </summary>
    Public Sub DeleteGraphObjects(SaveToUndoBuffer As Boolean)
        Dim MyDoc = CType(ActiveMdiChild, MyDocument)
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        Unset3DView()
        MyDoc.MyCanvasControl.MultiStepIndex = 0
        MyDoc.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
        ' Walks backwards, so each RemoveAt shifts only indices that have already been visited.
        For I = MyDoc.MyCanvasControl.MyGraphicObjects.Count - 1 To 0 Step -1
            If MyDoc.MyCanvasControl.MyGraphicObjects(I).Selected Then MyDoc.MyCanvasControl.MyGraphicObjects.RemoveAt(I)
        Next
        MyDoc.MyCanvasControl.UpdateUndoBuffer(SaveToUndoBuffer, True)
        SelectingItems()
    End Sub
    Private Sub me_MouseWheel(sender As Object, e As MouseEventArgs) Handles Me.MouseWheel
        UpdateMouseWheel(e.Delta)
    End Sub
    Public Sub UpdateMouseWheel(MyDelta As Integer)
        Dim MyDoc = CType(ActiveMdiChild, MyDocument)
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        ' A negative wheel delta zooms out; zero or a positive delta zooms in.
        If MyDelta < 0 Then
            ZoomOut()
        Else
            ZoomIn()
        End If
    End Sub
    Public Sub ZoomOut()
        Dim MyDoc = CType(ActiveMdiChild, MyDocument)
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        ' Records which hoop point lies under the canvas centre, so that the view can be
        ' re-anchored on it after the zoom changes.
        Dim DrawAreaPnt As PointF = New PointF(MyDoc.MyCanvasControl.Width / 2, MyDoc.MyCanvasControl.Height / 2)
        Dim HoopPoint = MyDoc.MyCanvasControl.GetTransformedMousePoint(DrawAreaPnt)
        ' Dividing by 1.1 takes a zoom of 100 to about 90.9. Setting the canvas start from the new
        ' screen position of that hoop point keeps it centred.
        MyDoc.MyCanvasControl.CurrentZoomValue /= 1.1
        Dim NewDrawAreaPoint = MyDoc.MyCanvasControl.GetMousePoint(HoopPoint)
        MyDoc.MyCanvasControl.SetCanvasStart(NewDrawAreaPoint)
        ' The displayed value is the zoom scaled by the calibration value and shown with no
        ' decimals.
        SetTextBoxText("ZoomTextBox", Format(MyDoc.MyCanvasControl.CurrentZoomValue * AppSettings.CalibrationValue, "0"))
        UpdateZoom()
    End Sub
    Public Sub UpdateZoom()
        Dim MyDoc = CType(ActiveMdiChild, MyDocument)
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        Unset3DView()
        ' Only paths are rebuilt before the redraw, which is lighter than regenerating the
        ' objects.
        MyDoc.MyCanvasControl.UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
    End Sub
    Public Sub Unset3DView()
        Dim MyDoc = CType(ActiveMdiChild, MyDocument)
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        ' Returns early unless 3D view is on, so the redraw in the overload happens only when
        ' leaving 3D view.
        If Not ThreeDButton.Checked Then Exit Sub
        ThreeDButton.Checked = False
        Unset3DView(MyDoc.MyCanvasControl)
    End Sub
    Public Sub Unset3DView(ByRef MyCanvasControl As CanvasControl)
        If IsNothing(MyCanvasControl) Then Exit Sub
        ' Stops movie playback on the given canvas and redraws it; the ByRef canvas reference is
        ' never reassigned.
        MyCanvasControl.MovieState = "Stop"
        MyCanvasControl.PlayingMovieNow = False
        MyCanvasControl.RedrawObjectsOnTheCanvas(True)
    End Sub

End Class
