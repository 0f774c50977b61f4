' Menu and toolbar click handlers on the main form that act on the active document window. Each
' handler first offers the click to AddUsersToToolbar or one of its variants and then to
' RunHelpVideo, stopping if either returns True, and then stops again when there is no active
' MyDocument or canvas. Mode handlers only set the canvas CurrentMode string and a status-bar
' instruction, while toggle handlers invert a menu check and redraw the paths. The save path runs
' CheckStitchPattern on MyCurrentStichObject, asks for a .stipat file name and hands the object to
' SaveStitches, which binary-serializes the converted pattern. The two origin helpers drive a
' MoveByDimensionClass through LoadClass, the moves and CloseClass, in that order.
Imports QuadaFen
Partial Public Class TopForm
    Inherits System.Windows.Forms.Form


    'Global variables


    Private Sub RemoveEndPathMenu_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RemoveEndPathMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub

        If RunHelpVideo("RemoveEndPathMenu") Then Exit Sub

        Dim MyMdiChv As MyDocument = ActiveMdiChild
        If IsNothing(MyMdiChv) Then Exit Sub
        If IsNothing(MyMdiChv.MyCanvasControl) Then Exit Sub

        ' The multi-step counter and group id are cleared before the mode string changes, so the
        ' new mode does not inherit step state left over from an earlier multi-step mode.
        IsOverHighlightedActive = True
        MyMdiChv.MyCanvasControl.MultiStepIndex = 0
        MyMdiChv.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
        MyMdiChv.MyCanvasControl.CurrentMode = "RemoveEndPath"
        UpdateInstructionStatusBar(My.Resources.RemoveEndPath)

    End Sub

    Private Sub CreateCircularPatternFromSelectedObject_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CreateCircularPatternFromSelectedObjectMenu.Click
        ' Only the click path consults AddUsersToToolbar; the activation routine is Public so
        ' other callers can start the same action, and it begins at the help-video check.
        If Not AddUsersToToolbar(sender.name) Then ActivateCreateCircularPatternFromSelectedObject()
    End Sub

    Public Sub ActivateCreateCircularPatternFromSelectedObject()
        If RunHelpVideo("ActivateCreateCircularPatternFromSelectedObject") Then Exit Sub

        Dim myMdiChv As MyDocument = ActiveMdiChild
        If IsNothing(myMdiChv) Then Exit Sub
        If IsNothing(myMdiChv.MyCanvasControl) Then Exit Sub

        ' The menu item and the toolbar button are named together in one comma-separated string,
        ' so both show as checked before the circular pattern panel loads.
        SetButtonChecked("CreateCircularPatternFromSelectedObjectMenu,CreateCircularPatternFromSelectedObjectButton", True)
        myMdiChv.MyCircularPatternControl.LoadMe()
    End Sub

    Private Sub PanToCenterButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PanToCenterButton.Click
        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub

        If RunHelpVideo("PanToCenterButton") Then Exit Sub

        Dim MyMdiChv As MyDocument = ActiveMdiChild
        If IsNothing(MyMdiChv) Then Exit Sub

        ' The canvas start point is set to the canvas centre, e.g. an 800 by 600 canvas gives
        ' CanvasStartX 400 and CanvasStartY 300; the Double division result is narrowed to Single
        ' by CSng.
        MyMdiChv.MyCanvasControl.CanvasStartX = CSng(MyMdiChv.MyCanvasControl.Width / 2)
        MyMdiChv.MyCanvasControl.CanvasStartY = CSng(MyMdiChv.MyCanvasControl.Height / 2)

        ' Zoom and selection are refreshed after the start point moves, so the view is redrawn
        ' from the new origin.
        UpdateZoom()
        SelectingItems()

    End Sub

    Private Sub StichStartStopToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles StitchStartStopMenu.Click
        If AddUsersToToolbarToggleCheck(sender.name) Then Exit Sub

        If RunHelpVideo("StitchStartStopMenu") Then Exit Sub

        Dim MyMdiChv As MyDocument = ActiveMdiChild
        If IsNothing(MyMdiChv) Then Exit Sub
        If IsNothing(MyMdiChv.MyCanvasControl) Then Exit Sub

        ' 3D view is left first, then the menu's current Checked value is inverted through
        ' SetButtonChecked and only the paths are redrawn; the handle-id, jump-stitch and
        ' distance-guide handlers below follow the same steps.
        Unset3DView()

        If StitchStartStopMenu.Checked Then
            SetButtonChecked("StitchStartStopMenu", False)
        Else
            SetButtonChecked("StitchStartStopMenu", True)
        End If

        MyMdiChv.MyCanvasControl.UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()

    End Sub

    Private Sub MoveByDimensionButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MoveByDimensionButton.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub

        If RunHelpVideo("MoveByDimensionButton") Then Exit Sub

        Dim myMdiChv As MyDocument = ActiveMdiChild
        If IsNothing(myMdiChv) Then Exit Sub
        If IsNothing(myMdiChv.MyCanvasControl) Then Exit Sub

        ' The property grid is hidden and its toolbar disabled while the move-by-dimension panel
        ' is shown in its place; LoadMe runs only after the panel is visible.
        myMdiChv.MyPropertyGrid.Visible = False
        myMdiChv.MyPropertyGridToolStrip.Enabled = False
        myMdiChv.MyMoveByDimensionControl.Visible = True
        myMdiChv.MyMoveByDimensionControl.LoadMe()
    End Sub

    Private Sub ContentsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles VideoTutorialsMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub

        ' HelpForm.Show is modeless, so the main form stays usable, whereas AboutBox.ShowDialog
        ' below blocks until the box is closed.
        HelpForm.Show()
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AboutMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub

        AboutBox.ShowDialog()
    End Sub

    Private Sub PasteStichesToNewPathAtSameLocationButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PasteStichesToNewPathAtSameLocationMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub

        If RunHelpVideo("PasteStichesToNewPathAtSameLocationMenu") Then Exit Sub

        Dim myMDIChv As MyDocument = ActiveMdiChild
        If IsNothing(myMDIChv) Then Exit Sub
        If IsNothing(myMDIChv.MyCanvasControl) Then Exit Sub

        ' Both arguments are zero here, while the mouse-click variant below pastes nothing itself
        ' and only switches the canvas into its pasting mode.
        PasteStitches(0, 0)
        SelectingItems()

    End Sub

    Private Sub PasteStitchesToNewPathAtMouseClickMenu_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PasteStitchesToNewPathAtMouseClickMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub

        If RunHelpVideo("PasteStitchesToNewPathAtMouseClickMenu") Then Exit Sub

        Dim myMDIChv As MyDocument = ActiveMdiChild
        If IsNothing(myMDIChv) Then Exit Sub
        If IsNothing(myMDIChv.MyCanvasControl) Then Exit Sub

        ' No stitches are pasted in this handler; it only changes the mode string and the
        ' status-bar instruction.
        myMDIChv.MyCanvasControl.CurrentMode = "PastingStiches"
        UpdateInstructionStatusBar(My.Resources.PasteStitchesAtClick)

    End Sub

    Private Sub UnselectButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles UnselectButton.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub

        If RunHelpVideo("UnselectButton") Then Exit Sub

        Dim myMdiChv As MyDocument = ActiveMdiChild
        If IsNothing(myMdiChv) Then Exit Sub
        If IsNothing(myMdiChv.MyCanvasControl) Then Exit Sub

        UnSelectingItems()
    End Sub

    Private Sub HandleIDsMenu_Click(ByVal sender As Object, ByVal e As EventArgs) Handles HandleIDsMenu.Click
        If AddUsersToToolbarToggleCheck(sender.name) Then Exit Sub

        If RunHelpVideo("HandleIDsMenu") Then Exit Sub

        Dim MyMdiChv As MyDocument = ActiveMdiChild
        If IsNothing(MyMdiChv) Then Exit Sub
        If IsNothing(MyMdiChv.MyCanvasControl) Then Exit Sub

        Unset3DView()

        If HandleIDsMenu.Checked Then
            SetButtonChecked("HandleIDsMenu", False)
        Else
            SetButtonChecked("HandleIDsMenu", True)
        End If

        MyMdiChv.MyCanvasControl.UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()

    End Sub

    Private Sub JumpStichesMenu_Click(ByVal sender As Object, ByVal e As EventArgs) Handles JumpStichesMenu.Click
        If AddUsersToToolbarToggleCheck(sender.name) Then Exit Sub

        If RunHelpVideo("JumpStichesMenu") Then Exit Sub

        Dim MyMdiChv As MyDocument = ActiveMdiChild
        If IsNothing(MyMdiChv) Then Exit Sub
        If IsNothing(MyMdiChv.MyCanvasControl) Then Exit Sub

        Unset3DView()

        If JumpStichesMenu.Checked Then
            SetButtonChecked("JumpStichesMenu", False)
        Else
            SetButtonChecked("JumpStichesMenu", True)
        End If

        MyMdiChv.MyCanvasControl.UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()

    End Sub

    Private Sub AddGraphicMenu_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AddUnionMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub

        AddUnionOption()
    End Sub

    Public Sub AddUnionOption()
        If RunHelpVideo("AddUnionOption") Then Exit Sub

        Dim myMdiChv As MyDocument = ActiveMdiChild
        If IsNothing(myMdiChv) Then Exit Sub
        If IsNothing(myMdiChv.MyCanvasControl) Then Exit Sub

        ' The menu item and button are checked together, then the same multi-step reset as the
        ' remove-end-path mode is done before entering AddUnion mode.
        SetButtonChecked("AddUnionMenu,AddUnionButton", True)
        IsOverHighlightedActive = True
        myMdiChv.MyCanvasControl.MultiStepIndex = 0
        myMdiChv.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
        myMdiChv.MyCanvasControl.CurrentMode = "AddUnion"

        UpdateInstructionStatusBar(My.Resources.AddGraphicStep1)
    End Sub

    Private Sub RemoveGraphicMenu_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RemoveGraphicMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub

        RemoveGraphicOperationActivated()
    End Sub

    Private Sub QuadaFenWebsiteToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles EmbroideryWareWebsiteMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub

        ' Opens the fixed web address through the shell's default handler; no active document is
        ' needed.
        System.Diagnostics.Process.Start("https://www.vendor-site.example")
    End Sub

    Private Sub MovieMenu_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MovieButton.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub

        If RunHelpVideo("MovieButton") Then Exit Sub

        Dim myMdiChv As MyDocument = ActiveMdiChild
        If IsNothing(myMdiChv) Then Exit Sub
        If IsNothing(myMdiChv.MyCanvasControl) Then Exit Sub

        myMdiChv.MyStitchSimulatorControl.LoadMe()

    End Sub

    Private Sub PasteStitchesToStitchPatternFileMenu_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PasteStitchesToStitchPatternFileMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub

        If RunHelpVideo("PasteStitchesToStitchPatternFileMenu") Then Exit Sub

        Try
            ' Nothing is saved unless the current stitch object passes the shape checks; on
            ' failure CheckStitchPattern has already shown its own message.
            If CheckStitchPattern(MyCurrentStichObject) Then

                SelectingItems()
                Dim SaveFileDialog1 As SaveFileDialog = New SaveFileDialog()
                SaveFileDialog1.Title = "Save stich pattern"
                SaveFileDialog1.Filter = "Fill Pattern files (*.stipat)|*.stipat"

                ' The shared StitchPatterns folder is used as the starting folder only when it
                ' exists; otherwise the dialog picks its own default.
                If System.IO.Directory.Exists(CommonApplicationDataFolderLocation & "\StitchPatterns") Then
                    SaveFileDialog1.InitialDirectory = CommonApplicationDataFolderLocation & "\StitchPatterns"
                End If

                If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                    ' An empty file name is skipped even after OK, so SaveStitches is never called
                    ' without a path.
                    If SaveFileDialog1.FileName <> "" Then
                        SaveStitches(SaveFileDialog1.FileName, MyCurrentStichObject)
                    End If
                End If
            End If
        Catch ex As Exception
            ' Exceptions from the check, the dialog or SaveStitches, including serializer and file
            ' errors, land here and are shown with their full text; the selection refresh below
            ' still runs afterwards.
            MessageBox.Show("Exception:" & ex.ToString, "Save error:")
        End Try

        SelectingItems()


    End Sub

    ''' <summary>
    ''' Returns True only for a list of PointF or of GraphicOject holding at least two stitches
    ''' whose first stitch lies strictly left of its last; any other failure shows a message box and
    ''' returns False.
    ''' </summary>
    Public Function CheckStitchPattern(ByVal MyStichObject As Object) As Boolean


        If TypeOf (MyStichObject) Is List(Of PointF) Then

            ' Example: points (0,0) and (5,1) give count 2 and 0 < 5, so True; points (5,0) and
            ' (5,2) fail because 5 >= 5.
            If MyStichObject.Count < 2 Then
                MsgBox("Not enough stitches in stitch object.")
                Return False
            End If

            If MyStichObject(0).X >= MyStichObject(MyStichObject.Count - 1).X Then
                MsgBox("Invalid stitch object.  The end must be to the right of the start.")
                Return False
            End If

            Return True

        ElseIf TypeOf (MyStichObject) Is List(Of GraphicOject) Then
            Dim LinePointCount As Integer
            ' Stitch points are summed across all graphics, so two graphics with 1 point each
            ' reach the minimum of 2.
            For n = 0 To MyStichObject.count - 1
                LinePointCount = LinePointCount + MyStichObject(n).StichLinePoints.count
            Next
            If LinePointCount < 2 Then
                MsgBox("Not enough stitches in stitch object.")
                Return False
            End If

            ' LastGroup and LastLinePoint are Object-typed integers used as late-bound indexes
            ' into the last graphic.
            Dim LastGroup As Object = MyStichObject.count - 1
            Dim LastLinePoint As Object = MyStichObject(LastGroup).StichLinePoints.count - 1

            ' The condition needs the first graphic to have stitches and the last graphic to have
            ' at least two, since its last index must exceed 0; e.g. counts 3 and 1 give
            ' LastLinePoint 0 and show the all-graphics message.
            If MyStichObject(0).StichLinePoints.count > 0 And LastLinePoint > 0 Then
                If MyStichObject(0).StichLinePoints(0).X >= MyStichObject(LastGroup).StichLinePoints(LastLinePoint).X Then
                    MsgBox("Invalid stitch object.  The end must be to the right of the start.")
                    Return False
                End If
            Else
                MsgBox("Invalid stitch object.  All graphics must have stitches.")
                Return False
            End If

            Return True
        End If

        ' Any other type, including Nothing, returns False without a message.
        Return False

    End Function


    ''' <summary>
    ''' Returns True after writing the converted pattern to FileName, and False without touching the
    ''' file when there is no active document or canvas, or when the conversion yields neither
    ''' accepted list type.
    ''' </summary>
    Public Function SaveStitches(ByVal FileName As String, ByVal MyStitchesObject As Object) As Boolean

        SaveStitches = False
        Dim myMDIChv As MyDocument = ActiveMdiChild
        If IsNothing(myMDIChv) Then Exit Function
        If IsNothing(myMDIChv.MyCanvasControl) Then Exit Function

        Dim bnry As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()
        Dim fs As System.IO.FileStream
        ' The object passed in is first converted by SaveStitchPattern, and only that converted
        ' result is type-checked and serialized.
        Dim MySaveStitches = SaveStitchPattern(MyStitchesObject)

        Dim DataTypeCorrect As Boolean = False

        If TypeOf (MySaveStitches) Is List(Of PointF) Then
            DataTypeCorrect = True
        End If
        If TypeOf (MySaveStitches) Is List(Of GraphicOject) Then
            DataTypeCorrect = True
        End If

        If DataTypeCorrect = False Then
            Return False
        Else
            ' BinaryFormatter writes type information, so reading the file back needs the same
            ' List(Of PointF) or List(Of GraphicOject) types.
            ' FileMode.Create replaces any existing file of that name.
            fs = New System.IO.FileStream(FileName, System.IO.FileMode.Create, System.IO.FileAccess.Write)
            Try
                bnry.Serialize(fs, MySaveStitches)
            Finally
                ' The Finally closes the stream even when Serialize throws; the exception still
                ' propagates to the caller, and DocumentStatus is not changed.
                fs.Close()
            End Try
            ' The document is marked Saved only after serialization has finished without error.
            myMDIChv.DocumentStatus = "Saved"
            Return True

        End If


    End Function

    Private Sub StitchDistanceGuideMarkerMenu_Click(ByVal sender As Object, ByVal e As EventArgs) Handles StitchDistanceGuideMarkerMenu.Click
        If AddUsersToToolbarToggleCheck(sender.name) Then Exit Sub

        If RunHelpVideo("StitchDistanceGuideMarkerMenu") Then Exit Sub

        Dim MyMdiChv As MyDocument = ActiveMdiChild
        If IsNothing(MyMdiChv) Then Exit Sub
        If IsNothing(MyMdiChv.MyCanvasControl) Then Exit Sub

        Unset3DView()

        If StitchDistanceGuideMarkerMenu.Checked Then
            SetButtonChecked("StitchDistanceGuideMarkerMenu", False)
        Else
            SetButtonChecked("StitchDistanceGuideMarkerMenu", True)
        End If

        MyMdiChv.MyCanvasControl.UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()


    End Sub

    ''' <summary>
    ''' Each requested axis is moved with False as the second argument, and the undo decision is
    ''' deferred to CloseClass, which receives SaveToUndoBuffer once after all moves.
    ''' </summary>
    Public Sub MoveObjectsToOrigin(ByVal MoveX As Boolean, ByVal MoveY As Boolean, ByRef LastXValue As Single, ByRef LastYValue As Single, ByVal SaveToUndoBuffer As Boolean)

        Dim MyMoveByDimensionClass As New MoveByDimensionClass
        ' LoadClass must run before any move call, and CloseClass after the last one, on the same
        ' instance.
        MyMoveByDimensionClass.LoadClass()


        If MoveX = True Then
            ' LastXValue and LastYValue are received ByRef and forwarded to the move methods.
            MyMoveByDimensionClass.MoveToXOriginLeft(LastXValue, False)
        End If
        If MoveY = True Then
            MyMoveByDimensionClass.MoveToYOriginBottom(LastYValue, False)
        End If

        MyMoveByDimensionClass.CloseClass(SaveToUndoBuffer)

        SelectingItems()

    End Sub

    Public Sub MoveObjectsToOriginRight(ByVal MoveX As Boolean, ByVal MoveY As Boolean, ByRef LastXValue As Single, ByRef LastYValue As Single, ByVal SaveToUndoBuffer As Boolean)

        Dim MyMoveByDimensionClass As New MoveByDimensionClass
        MyMoveByDimensionClass.LoadClass()

        ' Only the X axis is moved here, toward the right-hand origin, regardless of MoveX and
        ' MoveY.
        MyMoveByDimensionClass.MoveToXOriginRight(LastXValue, False)

        MyMoveByDimensionClass.CloseClass(SaveToUndoBuffer)

        ' Selection is refreshed after CloseClass so it reflects the moved objects.
        SelectingItems()

    End Sub

End Class
