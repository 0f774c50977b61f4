' Commands that act on the canvas of the active MDI document: a 3D stitch-simulation preview,
' checking and solving letter paths, freehand and zig-zag drawing modes, restyling every graphic
' at once, and setting up fill underlay and top stitches. Most commands first cast ActiveMdiChild
' to MyDocument and stop if it or its CanvasControl is Nothing. Some also stop while a letter is
' being edited, or when nothing is selected. The fill commands set properties on the selected
' objects, take an undo snapshot, and then call AngleSolveToFixFill, which runs
' FindSolutionToPaths on selected fills that lack a solution. The freehand variants store their
' variant name in LastMode and then share FreehandMode to start a new current graphic.
Imports System.IO.Compression
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D

Imports EmbroideryWare
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports System.Resources

Partial Public Class TopForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Toggles the 3D preview. Checked is set only after SetAndDraw3DView returns. With the default
    ''' overload, that call blocks until the movie thread has finished drawing.
    ''' </summary>
    Private Sub ThreeDButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ThreeDButton.Click

        If AddUsersToToolbarToggleCheck(sender.name) Then Exit Sub
        If RunHelpVideo("ThreeDButton") = True Then Exit Sub

        Dim MyDocument As MyDocument

        MyDocument = ActiveMdiChild

        If IsNothing(MyDocument) = True Then Exit Sub
        If IsNothing(MyDocument.MyCanvasControl) = True Then Exit Sub

        ' A checked button means the preview is showing, so a second click calls Unset3DView to
        ' turn it off.
        If ThreeDButton.Checked = True Then
            Unset3DView()
        Else
            Dim MyImage As Bitmap
            MyImage = New Bitmap(1, 1)
            SetAndDraw3DView(MyImage, MyDocument.MyCanvasControl)
            ThreeDButton.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Convenience overload: it plays the whole design on a worker thread and includes all items,
    ''' not only the selected ones.
    ''' </summary>
    Public Sub SetAndDraw3DView(ByRef MyImage As Bitmap, ByRef MyCanvasControl As CanvasControl)
        SetAndDraw3DView(MyImage, MyCanvasControl, True, Enums.IsAllOrSelected.All)
    End Sub

    ''' <summary>
    ''' Plays the stitch simulation from the first to the last stitch point and returns the drawn
    ''' image through the ByRef MyImage.
    ''' </summary>
    Public Sub SetAndDraw3DView(ByRef MyImage As Bitmap, ByRef MyCanvasControl As CanvasControl, ByVal MultiThread As Boolean, ByVal OnlySelectedItems As Integer)

        If IsNothing(MyCanvasControl) = False Then
            ' TotalPoints becomes the simulation end. For example, objects with 100 and 50 points
            ' plus a Cutwork object whose children have 20 and 30 points give 0 to 200.
            Dim TotalPoints As Integer = 0
            For Each MyGraphicObject As GraphicOject In MyCanvasControl.MyGraphicObjects
                ' A Cutwork object is counted through its child graphics' points, not its own
                ' StichLinePoints.
                If MyGraphicObject.TypeOfStichLine = "Cutwork" Then
                    For Each MyChildGraphic As GraphicOject In MyGraphicObject.ChildGraphic
                        TotalPoints += MyChildGraphic.StichLinePoints.Count
                    Next
                Else
                    TotalPoints += MyGraphicObject.StichLinePoints.Count
                End If
            Next

            AppSettings.Defaults.SimulationStart = 0
            AppSettings.Defaults.SimulationEnd = TotalPoints

            ' The canvas is marked as playing before the MovieClass is built, so the canvas is
            ' already in play state when PlayMovieNow starts.
            MyCanvasControl.MovieState = "Play"
            MyCanvasControl.PlayingMovieNow = True
            MyMovieClass = New MovieClass(False, True, OnlySelectedItems)
            MyMovieClass.MyCanvasControl = MyCanvasControl
            MyMovieClass.MyImage = CopyClasses.CopyBySerialization(MyImage)
            ' Even in the threaded branch the caller still waits. This thread polls IsAlive every
            ' 100 ms and returns only after the movie thread ends, so the result image read below
            ' is complete.
            If MultiThread = True Then
                Play3DViewMovieThread = New System.Threading.Thread(AddressOf MyMovieClass.PlayMovieNow)
                Play3DViewMovieThread.Start()
                Threading.Thread.Sleep(100)
                Do While Play3DViewMovieThread.IsAlive = True
                    Threading.Thread.Sleep(100)
                Loop
            Else
                MyMovieClass.PlayMovieNow()
            End If
            ' The result is taken from MyMovieClass.MyImage after playback, whichever branch ran.
            MyImage = CopyClasses.CopyBySerialization(MyMovieClass.MyImage)
        End If
    End Sub

    ''' <summary>
    ''' Runs FindSolutionToPaths on every graphic on the active canvas, whether selected or not.
    ''' AngleSolveToFixFill, by contrast, handles only selected objects that have no solution.
    ''' </summary>
    Public Sub AngleSolveLetter()
        Dim MyDocument As MyDocument

        MyDocument = ActiveMdiChild

        If IsNothing(MyDocument) = True Then Exit Sub
        If IsNothing(MyDocument.MyCanvasControl) = True Then Exit Sub

        Dim MyGraphicObject As GraphicOject
        For counter = 0 To MyDocument.MyCanvasControl.MyGraphicObjects.Count - 1
            MyGraphicObject = MyDocument.MyCanvasControl.MyGraphicObjects(counter)
            MyDocument.MyCanvasControl.FindSolutionToPaths(MyGraphicObject)
        Next

    End Sub

    ''' <summary>
    ''' Finds letters whose child graphics lack start paths, opens each one for editing, solves and
    ''' saves it. When DoAllLetters is False, it stops after the first letter that needed work and
    ''' leaves that letter open for editing.
    ''' </summary>
    Public Sub CheckForMissingStartPaths(ByVal DoAllLetters As Boolean)

        Dim MyDocument As MyDocument

        MyDocument = ActiveMdiChild

        If IsNothing(MyDocument) = True Then Exit Sub
        If IsNothing(MyDocument.MyCanvasControl) = True Then Exit Sub
        If MyDocument.EditingLetter = True Then Exit Sub

        Dim MyGraphicObject As GraphicOject
        Dim MyChildGraphic As GraphicOject

        ' Every top-level graphic is hidden before the check. Nothing in this method un-hides
        ' them; UnhideEveryoneMenu does that.
        For counter = 0 To MyDocument.MyCanvasControl.MyGraphicObjects.Count - 1
            MyGraphicObject = MyDocument.MyCanvasControl.MyGraphicObjects(counter)
            MyGraphicObject.Hide = True
        Next

        Dim MissingPaths As Boolean = False
        Dim CountStartPaths As Integer = 0


        For counter = 0 To MyDocument.MyCanvasControl.MyGraphicObjects.Count - 1
            MyGraphicObject = MyDocument.MyCanvasControl.MyGraphicObjects(counter)
            ' MissingPaths is reset per top-level object but not per child, so one child with
            ' missing paths marks the whole object.
            MissingPaths = False
            For counter1 = 0 To MyGraphicObject.ChildGraphic.Count - 1
                MyChildGraphic = MyGraphicObject.ChildGraphic(counter1)
                CountStartPaths = 0
                ' Counts the grandchildren that already have at least one path point.
                For counter2 = 0 To MyChildGraphic.ChildGraphic.Count - 1
                    If MyChildGraphic.ChildGraphic(counter2).PathPoints.Count > 0 Then
                        CountStartPaths += 1
                    End If
                Next

                ' With no Filename, one grandchild may lack a path: with 4 grandchildren, 3 with
                ' paths gives 3+1<4 false (fine), but 2 gives 3<4 true. With a Filename every
                ' grandchild must have a path, so 3 of 4 is already missing.
                If MyChildGraphic.Filename = "" Then
                    If CountStartPaths + 1 < MyChildGraphic.ChildGraphic.Count Then
                        MissingPaths = True
                    End If
                Else
                    If CountStartPaths < MyChildGraphic.ChildGraphic.Count Then
                        MissingPaths = True
                    End If
                End If
            Next

            If MissingPaths = True Then

                ' The object is selected so that EditLetter opens it. The forced collection and
                ' finaliser wait then run before solving starts.
                MyGraphicObject.Selected = True
                EditLetter()

                GC.Collect()
                GC.WaitForPendingFinalizers()

            End If

            If MissingPaths = True Then
                ' AngleSolveLetter solves every graphic on the active canvas.
                ' SaveEditsToCurrentLetter then writes the result back, and it only acts while a
                ' letter is being edited.
                AngleSolveLetter()

                SaveEditsToCurrentLetter()
                ' In single-letter mode the same letter is selected and opened again, so the user
                ' is left viewing the repaired letter.
                If DoAllLetters = False Then
                    MyGraphicObject.Selected = True
                    EditLetter()
                    GC.Collect()
                    GC.WaitForPendingFinalizers()
                End If
                GC.Collect()
                GC.WaitForPendingFinalizers()


                ' Exits after the first repaired letter. With DoAllLetters True the loop goes on
                ' through every remaining top-level object.
                If DoAllLetters = False Then
                    Exit For
                End If

            End If

        Next

    End Sub

    ''' <summary>
    ''' Does nothing unless the active document is in letter-editing mode, so callers can call it
    ''' without checking that state themselves. ForceUpdate runs before the save.
    ''' </summary>
    Public Sub SaveEditsToCurrentLetter()
        Dim MyDocument As MyDocument

        MyDocument = ActiveMdiChild

        If IsNothing(MyDocument) = True Then Exit Sub
        If IsNothing(MyDocument.MyCanvasControl) = True Then Exit Sub
        If MyDocument.EditingLetter = False Then Exit Sub

        ForceUpdate()
        SaveEditToCurrentLetter()

    End Sub


    Private Sub SnapToStitchMarkerMenu_Click(sender As Object, e As EventArgs) Handles SnapToStitchMarkerMenu.Click
        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub

        ToggleStitchMarkerSnap()
    End Sub

    ''' <summary>
    ''' Flips the form-level SnapToStitchMarker flag and refreshes its icons. The flag changes only
    ''' when a document with a canvas is open, although the flag itself is not tied to a document.
    ''' </summary>
    Public Sub ToggleStitchMarkerSnap()
        If RunHelpVideo("ToggleStitchMarkerSnap") = True Then Exit Sub
        Dim MyDocument As MyDocument

        MyDocument = ActiveMdiChild

        If IsNothing(MyDocument) = True Then Exit Sub
        If IsNothing(MyDocument.MyCanvasControl) = True Then Exit Sub

        If SnapToStitchMarker = True Then
            SnapToStitchMarker = False
        Else
            SnapToStitchMarker = True
        End If
        UpdateStitchMarkerQuickMenu()

    End Sub
    ''' <summary>
    ''' The comma-separated name list makes the menu item and the quick button always show the same
    ''' on or off image.
    ''' </summary>
    Public Sub UpdateStitchMarkerQuickMenu()
        If SnapToStitchMarker = True Then
            SetButtonImage("SnapToStitchMarkerMenu,SnapToMarkerQuickButton", SnapToMarkerOnIcon.Image)
        Else
            SetButtonImage("SnapToStitchMarkerMenu,SnapToMarkerQuickButton", SnapToMarkerOffIcon.Image)
        End If
    End Sub

    Private Sub MazeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MazeToolStripMenuItem.Click
        Dim MyDocument As MyDocument

        MyDocument = ActiveMdiChild

        If IsNothing(MyDocument) = True Then Exit Sub
        If IsNothing(MyDocument.MyCanvasControl) = True Then Exit Sub

    End Sub

    ''' <summary>
    ''' Shared start of every freehand variant. Callers set LastMode first. CurrentMode is always
    ''' "Freehand", and the new current graphic always starts as "AsDrawnSingle".
    ''' </summary>
    Public Sub FreehandMode()
        Dim MyDocument As MyDocument

        MyDocument = ActiveMdiChild

        If IsNothing(MyDocument) = True Then Exit Sub
        If IsNothing(MyDocument.MyCanvasControl) = True Then Exit Sub

        ' Selection is cleared before the new current graphic is created, so existing objects stay
        ' unchanged while drawing.
        StartUp.MyTopForm.UnselectAll()
        MyDocument.MyCanvasControl.MyCurrentGraphObject = CreateNewGraphObject()
        MyDocument.MyCanvasControl.CurrentMode = "Freehand"
        MyDocument.MyCanvasControl.RedrawObjectsOnTheCanvas(True)
        ' FreeHandCounter is reset to the current tick count here. Any value a caller set just
        ' before is replaced, so the timing starts from this call.
        MyDocument.MyCanvasControl.FreeHandCounter = GetTickCount()
        ' Marks that the next freehand point is the first one laid down for this new graphic.
        MyDocument.MyCanvasControl.JustLayedDownFirstFreehandPoint = True
        MyDocument.MyCanvasControl.MyCurrentGraphObject.TypeOfStichLine = "AsDrawnSingle"

    End Sub

    Private Sub FreeHandByLengthMenu_Click(sender As Object, e As EventArgs) Handles FreeHandByLengthMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("FreeHandByLengthMenu") = True Then Exit Sub

        ActivateFreeHandByLengthMode()
    End Sub

    ''' <summary>
    ''' LastMode must be set before FreehandMode, because FreehandMode only sets CurrentMode.
    ''' LastMode is what tells the canvas which freehand variant is active.
    ''' </summary>
    Public Sub ActivateFreeHandByLengthMode()
        Dim MyDocument As MyDocument

        MyDocument = ActiveMdiChild

        If IsNothing(MyDocument) = True Then Exit Sub
        If IsNothing(MyDocument.MyCanvasControl) = True Then Exit Sub

        MyDocument.MyCanvasControl.LastMode = "FreehandByLength"
        FreehandMode()
        ' The cursor is read from Freehand.cur in the application's startup folder each time the
        ' mode is entered.
        MyDocument.MyCanvasControl.Cursor = New Cursor(Application.StartupPath & "\Freehand.cur")
        FreeHandByLengthMenu.Checked = True
        UpdateInstructionStatusBar(My.Resources.FreehandByLength)
    End Sub

    Private Sub FreeHandByTimeMenu_Click(sender As Object, e As EventArgs) Handles FreeHandByTimeMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("FreeHandByTimeMenu") = True Then Exit Sub

        ActivateFreehandByTimeMode()

    End Sub
    Public Sub ActivateFreehandByTimeMode()
        Dim MyDocument As MyDocument

        MyDocument = ActiveMdiChild

        If IsNothing(MyDocument) = True Then Exit Sub
        If IsNothing(MyDocument.MyCanvasControl) = True Then Exit Sub

        ' This tick count is set again by FreehandMode a few lines later, so the stored start time
        ' is the one taken there.
        MyDocument.MyCanvasControl.FreeHandCounter = GetTickCount()
        MyDocument.MyCanvasControl.LastMode = "FreehandByTime"
        FreehandMode()
        MyDocument.MyCanvasControl.Cursor = New Cursor(Application.StartupPath & "\Freehand.cur")
        FreeHandByTimeMenu.Checked = True
        UpdateInstructionStatusBar(My.Resources.FreehandByTime)

    End Sub

    Private Sub ZigZagByStitchesPerMinuteFixedWidthMenu_Click(sender As Object, e As EventArgs) Handles ZigZagByStitchesPerMinuteFixedWidthMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("ZigZagByStitchesPerMinuteFixedWidthMenu") = True Then Exit Sub

        ActivateZigZagByStitchesPerMinuteFixedWidthMode()
    End Sub
    Public Sub ActivateZigZagByStitchesPerMinuteFixedWidthMode()
        Dim MyDocument As MyDocument

        MyDocument = ActiveMdiChild

        If IsNothing(MyDocument) = True Then Exit Sub
        If IsNothing(MyDocument.MyCanvasControl) = True Then Exit Sub

        MyDocument.MyCanvasControl.FreeHandCounter = GetTickCount()
        MyDocument.MyCanvasControl.LastMode = "FreehandZigZagPerMinute"
        FreehandMode()
        MyDocument.MyCanvasControl.Cursor = New Cursor(Application.StartupPath & "\Freehand.cur")

        ZigZagByStitchesPerMinuteFixedWidthMenu.Checked = True
        UpdateInstructionStatusBar(My.Resources.FreehandZigZag1)


    End Sub
    Private Sub ZigZagByStitchesPerMinuteVariableWidthMenu_Click(sender As Object, e As EventArgs) Handles ZigZagByStitchesPerMinuteVariableWidthMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("ZigZagByStitchesPerMinuteVariableWidthMenu") = True Then Exit Sub

        ActivateZigZagByStitchesPerMinuteVariableWidthMode()
    End Sub
    ''' <summary>
    ''' Same sequence as the fixed-width variant but with LastMode "FreehandZigZagVariableWidth".
    ''' FreehandMode runs a second time after the menu is checked, which creates another new current
    ''' graphic and resets the tick counter again.
    ''' </summary>
    Public Sub ActivateZigZagByStitchesPerMinuteVariableWidthMode()
        Dim MyDocument As MyDocument

        MyDocument = ActiveMdiChild

        If IsNothing(MyDocument) = True Then Exit Sub
        If IsNothing(MyDocument.MyCanvasControl) = True Then Exit Sub

        MyDocument.MyCanvasControl.FreeHandCounter = GetTickCount()
        MyDocument.MyCanvasControl.LastMode = "FreehandZigZagVariableWidth"
        FreehandMode()
        MyDocument.MyCanvasControl.Cursor = New Cursor(Application.StartupPath & "\Freehand.cur")

        ZigZagByStitchesPerMinuteVariableWidthMenu.Checked = True
        FreehandMode()
        UpdateInstructionStatusBar(My.Resources.FreehandZigZag1)


    End Sub

    ''' <summary>
    ''' Makes every graphic and child visible and recolours them all to the "Orange" thread. It is
    ''' skipped while a letter is being edited.
    ''' </summary>
    Private Sub UnhideEveryoneMenu_Click(sender As Object, e As EventArgs) Handles UnhideEveryoneMenu.Click
        Dim MyDocument As MyDocument

        MyDocument = ActiveMdiChild

        If IsNothing(MyDocument) = True Then Exit Sub
        If IsNothing(MyDocument.MyCanvasControl) = True Then Exit Sub
        If MyDocument.EditingLetter = True Then Exit Sub

        Dim MyGraphicObject As GraphicOject
        Dim MyChildGraphic As GraphicOject

        Dim ColorIndex As Integer
        ' The last colour whose Description is "Orange" wins. For example, matches at 3 and 7 give
        ' 7. If none matches, ColorIndex stays 0.
        For counter = 0 To PESThreadColors.Count - 1
            If "Orange" = PESThreadColors(counter).Description Then
                ColorIndex = counter
            End If
        Next

        For counter = 0 To MyDocument.MyCanvasControl.MyGraphicObjects.Count - 1
            ' Each object has its own Try, so an exception on one object skips only the rest of
            ' that object and the loop goes on to the next.
            Try
                MyGraphicObject = MyDocument.MyCanvasControl.MyGraphicObjects(counter)
                MyGraphicObject.Hide = False
                MyGraphicObject.ColorNumber = ColorIndex
                MyGraphicObject.Color = GetColorFromIndex(MyGraphicObject.ColorNumber)
                For counter1 = 0 To MyGraphicObject.ChildGraphic.Count - 1
                    MyChildGraphic = MyGraphicObject.ChildGraphic(counter1)
                    MyChildGraphic.Hide = False
                    MyChildGraphic.ColorNumber = ColorIndex
                    ' Child colours are looked up from the parent's ColorNumber, which was just
                    ' set to the same ColorIndex, so parent and children match.
                    MyChildGraphic.Color = GetColorFromIndex(MyGraphicObject.ColorNumber)
                Next
            Catch Ex As Exception

            End Try
        Next


    End Sub

    ''' <summary>
    ''' Turns every child graphic into a Blue triple-stitch line with the entered stitch length and
    ''' no lock stitches at start or end. It is skipped while a letter is being edited.
    ''' </summary>
    Private Sub TripleStitchesMenu_Click(sender As Object, e As EventArgs) Handles TripleStitchesMenu.Click
        Dim MyDocument As MyDocument

        MyDocument = ActiveMdiChild

        If IsNothing(MyDocument) = True Then Exit Sub
        If IsNothing(MyDocument.MyCanvasControl) = True Then Exit Sub
        If MyDocument.EditingLetter = True Then Exit Sub

        Dim StichLength As String
        ' The default is 25. A cancelled (empty) entry changes nothing. Val turns a non-numeric
        ' entry into 0, and only leading digits are used, so "12mm" gives 12.
        StichLength = InputBox("Enter stitch length", , CStr(25))
        If StichLength = "" Then Exit Sub

        Dim MyGraphicObject As GraphicOject
        Dim MyChildGraphic As GraphicOject

        Dim ColorIndex As Integer
        For counter = 0 To PESThreadColors.Count - 1
            If "Blue" = PESThreadColors(counter).Description Then
                ColorIndex = counter
            End If
        Next

        For counter = 0 To MyDocument.MyCanvasControl.MyGraphicObjects.Count - 1
            Try
                MyGraphicObject = MyDocument.MyCanvasControl.MyGraphicObjects(counter)
                MyGraphicObject.Hide = False
                MyGraphicObject.ColorNumber = ColorIndex
                MyGraphicObject.Color = GetColorFromIndex(MyGraphicObject.ColorNumber)
                For counter1 = 0 To MyGraphicObject.ChildGraphic.Count - 1
                    MyChildGraphic = MyGraphicObject.ChildGraphic(counter1)
                    MyChildGraphic.Hide = False
                    MyChildGraphic.LockAtStart = False
                    MyChildGraphic.LockAtEnd = False
                    MyChildGraphic.ColorNumber = ColorIndex
                    MyChildGraphic.StichLength = Val(StichLength)
                    MyChildGraphic.Color = GetColorFromIndex(MyGraphicObject.ColorNumber)
                    MyChildGraphic.TypeOfStichLine = "Triple"
                Next
            Catch Ex As Exception

            End Try
        Next
    End Sub

    ''' <summary>
    ''' Same as the triple-stitch command, but it uses the Orange thread and "Single" stitches and
    ''' leaves LockAtStart and LockAtEnd as they were.
    ''' </summary>
    Private Sub SingleStitchesMenu_Click(sender As Object, e As EventArgs) Handles SingleStitchesMenu.Click
        Dim MyDocument As MyDocument

        MyDocument = ActiveMdiChild

        If IsNothing(MyDocument) = True Then Exit Sub
        If IsNothing(MyDocument.MyCanvasControl) = True Then Exit Sub
        If MyDocument.EditingLetter = True Then Exit Sub

        Dim StichLength As String
        StichLength = InputBox("Enter stitch length", , CStr(25))
        If StichLength = "" Then Exit Sub

        Dim MyGraphicObject As GraphicOject
        Dim MyChildGraphic As GraphicOject

        Dim ColorIndex As Integer
        For counter = 0 To PESThreadColors.Count - 1
            If "Orange" = PESThreadColors(counter).Description Then
                ColorIndex = counter
            End If
        Next

        For counter = 0 To MyDocument.MyCanvasControl.MyGraphicObjects.Count - 1
            Try
                MyGraphicObject = MyDocument.MyCanvasControl.MyGraphicObjects(counter)
                MyGraphicObject.Hide = False
                MyGraphicObject.ColorNumber = ColorIndex
                MyGraphicObject.Color = GetColorFromIndex(MyGraphicObject.ColorNumber)
                For counter1 = 0 To MyGraphicObject.ChildGraphic.Count - 1
                    MyChildGraphic = MyGraphicObject.ChildGraphic(counter1)
                    MyChildGraphic.Hide = False
                    MyChildGraphic.ColorNumber = ColorIndex
                    MyChildGraphic.StichLength = Val(StichLength)
                    MyChildGraphic.Color = GetColorFromIndex(MyGraphicObject.ColorNumber)
                    MyChildGraphic.TypeOfStichLine = "Single"
                Next
            Catch Ex As Exception

            End Try
        Next
    End Sub

    ''' <summary>
    ''' NothingSelected is checked here and again inside AddFillUnderlay, because AddFillUnderlay is
    ''' public and can be called without this handler.
    ''' </summary>
    Private Sub FillUnderlayToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FillUnderlayMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If NothingSelected() Then Exit Sub

        AddFillUnderlay()
    End Sub

    ''' <summary>
    ''' Converts each selected object into an underlay fill based on the first default graphic
    ''' object's settings, then solves the fill paths.
    ''' </summary>
    Public Sub AddFillUnderlay()
        If RunHelpVideo("AddFillUnderlay") = True Then Exit Sub
        Dim MyDocument As MyDocument

        MyDocument = ActiveMdiChild

        If IsNothing(MyDocument) = True Then Exit Sub
        If IsNothing(MyDocument.MyCanvasControl) = True Then Exit Sub
        If NothingSelected() Then Exit Sub

        Dim MyGraphicObject As GraphicOject

        For counter = 0 To MyDocument.MyCanvasControl.MyGraphicObjects.Count - 1
            MyGraphicObject = New GraphicOject
            MyGraphicObject = MyDocument.MyCanvasControl.MyGraphicObjects(counter)
            If MyGraphicObject.Selected = True Then
                ' Update flags and the stitch type are set before the fill properties, so the
                ' values assigned below are the ones kept.
                MyDocument.MyCanvasControl.SetGraphicUpdateFlags(MyGraphicObject)
                MyDocument.UpdateStitchType(MyGraphicObject, "Fill")
                ' An empty Filename means no fill-pattern file, unlike AddFillTopStitchesBase,
                ' which points at DefaultFillPattern.filpat.
                MyGraphicObject.Filename = ""
                MyGraphicObject.AddStitchesToLines = True
                ' Spacing is half the underlay spacing and the angle is turned 90 degrees from the
                ' default. For example, UnderlaySpacing 40 and Angle 45 give StichLength 40,
                ' Spacing 20 and Angle 135. The angle is not wrapped, so 300 becomes 390.
                MyGraphicObject.StichLength = DefaultFileGraphicObject(0).UnderlaySpacing
                MyGraphicObject.Spacing = DefaultFileGraphicObject(0).UnderlaySpacing / 2
                MyGraphicObject.Angle = DefaultFileGraphicObject(0).Angle + 90
                MyGraphicObject.SoftFillEdge = False
                MyGraphicObject.PathNeedsUpdate = True
                MyGraphicObject.StitchesNeedUpdate = True
                MyGraphicObject.Closed = True
                MyGraphicObject.FillVersion = "V1"
            End If
        Next

        ' Takes an undo snapshot of the new fill settings before solving. The snapshot after
        ' solving follows it.
        MyDocument.MyCanvasControl.UpdateUndoBuffer(False, False)
        AngleSolveToFixFill(True)
        ' These refresh calls also run when AngleSolveToFixFill returns early because the user
        ' declined, so the grid and undo buffer still show the changed settings.
        MyDocument.MyCanvasControl.UpdatePropertyGrid()
        MyDocument.MyCanvasControl.UpdateUndoBuffer(True, False)
        SelectingItems()
    End Sub

    Private Sub FillTopStichesToolStripMenuItem_Click_1(sender As Object, e As EventArgs) Handles FillTopStichesMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        AddFillTopStitches()
    End Sub

    ''' <summary>
    ''' Wraps AddFillTopStitchesBase with the help-video check, the selection check and the final
    ''' property grid, undo and selection refresh.
    ''' </summary>
    Public Sub AddFillTopStitches()
        If RunHelpVideo("AddFillTopStitches") = True Then Exit Sub
        Dim MyDocument As MyDocument

        MyDocument = ActiveMdiChild

        If IsNothing(MyDocument) = True Then Exit Sub
        If IsNothing(MyDocument.MyCanvasControl) = True Then Exit Sub
        If NothingSelected() Then Exit Sub

        AddFillTopStitchesBase()

        MyDocument.MyCanvasControl.UpdatePropertyGrid()
        MyDocument.MyCanvasControl.UpdateUndoBuffer(True, False)
        SelectingItems()

    End Sub

    ''' <summary>
    ''' Sets up each selected object as a V2 pattern fill using the default pattern file and the
    ''' default angle and spacing, then solves it. It does no selection check of its own;
    ''' AngleSolveToFixFill exits when nothing is selected.
    ''' </summary>
    Public Sub AddFillTopStitchesBase()
        Dim MyDocument As MyDocument

        MyDocument = ActiveMdiChild

        If IsNothing(MyDocument) = True Then Exit Sub
        If IsNothing(MyDocument.MyCanvasControl) = True Then Exit Sub

        Dim MyGraphicObject As GraphicOject

        For counter = 0 To MyDocument.MyCanvasControl.MyGraphicObjects.Count - 1
            MyGraphicObject = New GraphicOject
            MyGraphicObject = MyDocument.MyCanvasControl.MyGraphicObjects(counter)
            If MyGraphicObject.Selected = True Then
                MyDocument.MyCanvasControl.SetGraphicUpdateFlags(MyGraphicObject)
                MyDocument.UpdateStitchType(MyGraphicObject, "Fill")
                MyGraphicObject.Filename = CommonApplicationDataFolderLocation & "\FillPatterns\DefaultFillPattern.filpat"
                MyGraphicObject.AddStitchesToLines = True
                ' Stitch length comes from the default UnderlaySpacing, while Spacing and Angle
                ' come from the default object's own Spacing and Angle, not rotated.
                MyGraphicObject.StichLength = DefaultFileGraphicObject(0).UnderlaySpacing
                MyGraphicObject.Angle = DefaultFileGraphicObject(0).Angle
                MyGraphicObject.Spacing = DefaultFileGraphicObject(0).Spacing
                MyGraphicObject.Closed = True
                ' EditFillOrder is forced to "Auto" so that AngleSolveToFixFill can solve it
                ' without asking about manual ordering.
                MyGraphicObject.EditFillOrder = "Auto"
                MyGraphicObject.FillVersion = "V2"
                MyGraphicObject.UsePreviousGraphicsLastPointForStartPath = False
            End If
        Next

        MyDocument.MyCanvasControl.UpdateUndoBuffer(False, False)
        AngleSolveToFixFill(True)

    End Sub
    ''' <summary>
    ''' Solves fill paths for selected objects that have no solution yet. DisplayWarning controls
    ''' only the first confirmation prompt; the manual-order prompt below is always shown when it
    ''' applies.
    ''' </summary>
    Public Sub AngleSolveToFixFill(ByVal DisplayWarning As Boolean)
        Dim MyDocument As MyDocument

        MyDocument = ActiveMdiChild

        If IsNothing(MyDocument) = True Then Exit Sub
        If IsNothing(MyDocument.MyCanvasControl) = True Then Exit Sub
        If NothingSelected() Then Exit Sub

        Dim SolutionNeeded As Boolean = False
        ' The first pass only detects whether any selected object lacks a solution and stops at
        ' the first one found.
        For counter = 0 To MyDocument.MyCanvasControl.MyGraphicObjects.Count - 1
            Dim MyGraphicObject As New GraphicOject
            MyGraphicObject = MyDocument.MyCanvasControl.MyGraphicObjects(counter)
            If MyGraphicObject.Selected = True Then
                If MyDocument.MyCanvasControl.IsASolutionFound(MyGraphicObject) = False Then
                    SolutionNeeded = True
                    Exit For
                End If
            End If
        Next
        If SolutionNeeded = True And DisplayWarning = True Then
            ' Answering No exits before any solving and before the property grid and undo buffer
            ' are refreshed.
            If MsgBox("AutoFill needs do more interations.  This might take some time do you wish to do this?  You can always do it later if you want.", vbYesNo) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        For counter = 0 To MyDocument.MyCanvasControl.MyGraphicObjects.Count - 1
            Dim MyGraphicObject As New GraphicOject
            MyGraphicObject = MyDocument.MyCanvasControl.MyGraphicObjects(counter)

            ' Objects that already have a solution are left as they are, so running this twice
            ' does no further solving.
            If MyGraphicObject.Selected = True Then
                If MyDocument.MyCanvasControl.IsASolutionFound(MyGraphicObject) = False Then
                    ' A manually ordered fill is solved only if the user agrees to reset it to
                    ' "Auto". Answering No leaves it unsolved. For example, one manual and one
                    ' automatic unsolved object produce one general prompt and then one
                    ' manual-order prompt.
                    If MyGraphicObject.EditFillOrder <> "Auto" Then
                        Dim DialogResult As MsgBoxResult
                        DialogResult = MsgBox("This fill is set to manual section ordering. Do you want to proceed it will be set back to auto and your manual ordering changes will be lost", vbYesNo)
                        If DialogResult = MsgBoxResult.Yes Then
                            MyGraphicObject.EditFillOrder = "Auto"
                            MyDocument.MyCanvasControl.FindSolutionToPaths(MyGraphicObject)
                        End If
                    Else
                        MyDocument.MyCanvasControl.FindSolutionToPaths(MyGraphicObject)
                    End If
                End If
            End If
        Next

        MyDocument.MyCanvasControl.UpdatePropertyGrid()
        MyDocument.MyCanvasControl.UpdateUndoBuffer(True, False)
        SelectingItems()
    End Sub
    ''' <summary>
    ''' While a letter is being edited, sets every graphic on its canvas visible, Orange, automatic
    ''' fill order, and marks its paths and stitches for recalculation. Child graphics are not
    ''' recoloured here.
    ''' </summary>
    Private Sub SetLettersToAutoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetLettersToAutoToolStripMenuItem.Click
        Dim MyDocument As MyDocument

        MyDocument = ActiveMdiChild

        If IsNothing(MyDocument) = True Then Exit Sub
        If IsNothing(MyDocument.MyCanvasControl) = True Then Exit Sub

        If MyDocument.EditingLetter = False Then Exit Sub

        Dim MyGraphicObject As GraphicOject

        Dim ColorIndex As Integer
        For counter1 = 0 To PESThreadColors.Count - 1
            If "Orange" = PESThreadColors(counter1).Description Then
                ColorIndex = counter1
            End If
        Next

        For counter = 0 To MyDocument.MyCanvasControl.MyGraphicObjects.Count - 1
            MyGraphicObject = MyDocument.MyCanvasControl.MyGraphicObjects(counter)
            MyGraphicObject.Hide = False
            MyGraphicObject.ColorNumber = ColorIndex
            MyGraphicObject.Color = GetColorFromIndex(MyGraphicObject.ColorNumber)
            MyGraphicObject.EditFillOrder = "Auto"
            ' Only the second object (index 1) starts its path from the previous graphic's last
            ' point. All others, including the first, do not, and a letter with a single object
            ' gets True on none of them.
            If counter = 1 Then
                MyGraphicObject.UsePreviousGraphicsLastPointForStartPath = True
            Else
                MyGraphicObject.UsePreviousGraphicsLastPointForStartPath = False
            End If
            MyGraphicObject.PathNeedsUpdate = True
            MyGraphicObject.StitchesNeedUpdate = True
        Next
    End Sub

    ''' <summary>
    ''' Passes straight to MakeItALetterNow with no document or selection checks in this handler.
    ''' </summary>
    Private Sub MakeItALetterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MakeItALetterToolStripMenuItem.Click
        MakeItALetterNow()
    End Sub

End Class
