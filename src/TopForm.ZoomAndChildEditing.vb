' Wires the form's toolbar buttons and menus to editing commands on the active MDI child document,
' and provides zoom-to-fit and window-selection helpers. Most handlers take the same path:
' AddUsersToToolbar runs first and a True result ends the click, RunHelpVideo does the same, and
' then the code checks for an active document with a canvas control. A mode command then resets
' the canvas's multi-step state, sets CurrentMode to a mode name and posts the first instruction
' to the status bar. The other commands change the selected graphic objects directly and refresh
' the undo buffer afterwards.
Option Explicit On
Option Infer Off
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Math
Imports EmbroideryEngine
Imports System.Drawing.Drawing2D.GraphicsPath
Imports System.Text.RegularExpressions.Regex
Imports EmbroideryWare

Partial Public Class TopForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both the button and the menu item run this handler, so the same AddUsersToToolbar check uses
    ''' whichever control's name raised the click.
    ''' </summary>
    Private Sub StitchPatternButton_Click(sender As Object, e As EventArgs) Handles StitchPatternButton.Click, StitchPatternMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        StitchPatternQuickMenu()
    End Sub

    Private Sub MotifFillButton_Click(sender As Object, e As EventArgs) Handles MotifFillButton.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub

        MotiffFillQuickMenu()
    End Sub

    ''' <summary>
    ''' Adds one drop-down entry per name in MyTypeOfCaps, in list order; an empty list adds
    ''' nothing. Calling it twice adds duplicate entries, because nothing is removed first.
    ''' </summary>
    Public Sub AddMenuItems()
        Dim I As Integer
        For I = 0 To MyTypeOfCaps.Count - 1
            AddThisMenuItem(MyTypeOfCaps(I))
        Next
    End Sub

    Public Sub AddThisMenuItem(ByVal MenuItemName As String)
        Dim NewMenuItem As New ToolStripMenuItem()

        NewMenuItem.Text = MenuItemName
        ' The "CapMenu" suffix keeps the item's Name apart from the raw cap name; the click
        ' handler reads Text, not Name.
        NewMenuItem.Name = MenuItemName & "CapMenu"

        ' Every cap item shares one handler, so the item's Text is the only thing that tells the
        ' caps apart.
        AddHandler NewMenuItem.Click, AddressOf CapMenuItem_Clicked

        ' Adds the item to the drop-down of the form held in StartUp.MyTopForm, which need not be
        ' the instance running this method.
        StartUp.MyTopForm.CapDropDownButton.DropDownItems.Add(NewMenuItem)
    End Sub

    ''' <summary>
    ''' Puts the canvas into the "AddCap" mode and uses the clicked item's text as the cap type, so
    ''' the visible menu text must match a cap type name.
    ''' </summary>
    Private Sub CapMenuItem_Clicked(sender As Object, e As EventArgs)

        If RunHelpVideo("CapMenuItem") Then Exit Sub

        Dim MyDoc As MyDocument = ActiveMdiChild

        If IsNothing(MyDoc) OrElse IsNothing(MyDoc.MyCanvasControl) Then Exit Sub

        ' TryCast returns Nothing for a sender that is not a menu item, and the handler then does
        ' nothing.
        Dim Item As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)

        If Item IsNot Nothing Then

            Try
                IsOverHighlightedActive = True

                ' Clearing the step index and group GUID means the new mode starts at step zero
                ' with no group left over from an earlier multi-step operation; the same reset
                ' comes before most mode switches in this form.
                MyDoc.MyCanvasControl.MultiStepIndex = 0
                MyDoc.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
                MyDoc.MyCanvasControl.CurrentMode = "AddCap"
                MyDoc.MyCanvasControl.CapType = Item.Text

                UpdateInstructionStatusBar(My.Resources.EndCapStep1)
            Catch ex As Exception
                Exit Sub
            End Try

        End If
    End Sub

    Private Sub CreateOutlineFromSatinMenuItem_Click(sender As Object, e As EventArgs) Handles CreateOutlineFromSatinMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub

        CreateOutlineFromSatin()
    End Sub

    ''' <summary>
    ''' Public, so both the menu and the toolbar button can reach it after their own
    ''' AddUsersToToolbar checks; it checks the menu/button pair named in the comma-separated string
    ''' and enters the "CreateSatinFromOutline" mode.
    ''' </summary>
    Public Sub CreateOutlineFromSatin()
        If RunHelpVideo("CreateOutlineFromSatin") Then Exit Sub

        Dim MyDoc As MyDocument = ActiveMdiChild

        If IsNothing(MyDoc) OrElse IsNothing(MyDoc.MyCanvasControl) Then Exit Sub

        SetButtonChecked("CreateOutlineFromSatinMenu,CreateOutlineFromSatinButton", True)
        IsOverHighlightedActive = True

        MyDoc.MyCanvasControl.MultiStepIndex = 0
        MyDoc.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
        MyDoc.MyCanvasControl.CurrentMode = "CreateSatinFromOutline"

        UpdateInstructionStatusBar(My.Resources.TurnSatinIntoAOutline)
    End Sub

    Private Sub FreeHandCurvesMenuItem_Click(sender As Object, e As EventArgs) Handles FreeHandCurvesMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub

        If RunHelpVideo("FreeHandCurvesMenu") Then Exit Sub

        ActivateFreehandCurvesMode()
    End Sub

    ''' <summary>
    ''' Also checks RunHelpVideo, so a call from the menu handler checks the same key twice before
    ''' the mode starts.
    ''' </summary>
    Public Sub ActivateFreehandCurvesMode()
        If RunHelpVideo("FreeHandCurvesMenu") Then Exit Sub

        Dim MyDoc As MyDocument = ActiveMdiChild

        If IsNothing(MyDoc) OrElse IsNothing(MyDoc.MyCanvasControl) Then Exit Sub

        ' Sets the tick-count start and LastMode before FreehandMode runs, so that call sees both
        ' values.
        MyDoc.MyCanvasControl.FreeHandCounter = GetTickCount()
        MyDoc.MyCanvasControl.LastMode = "FreehandCurves"

        FreehandMode()

        UpdateInstructionStatusBar(My.Resources.FreehandByTime)
    End Sub

    ''' <summary>
    ''' Acts as a toggle. When the item is checked, it is unchecked, every graphic object is flagged
    ''' for update, and the undo buffer is refreshed with both flags True. When it is unchecked, it
    ''' only becomes checked.
    ''' </summary>
    Private Sub UndosOffMenuItem_Click(sender As Object, e As EventArgs) Handles UndosOffMenu.Click

        If RunHelpVideo("UndosOffMenu") Then Exit Sub

        Dim MyDoc As MyDocument = ActiveMdiChild

        If IsNothing(MyDoc) OrElse IsNothing(MyDoc.MyCanvasControl) Then Exit Sub

        If UndosOffMenu.Checked Then
            UndosOffMenu.Checked = False

            Try

                For Each MyGraphic As GraphicOject In MyDoc.MyCanvasControl.MyGraphicObjects
                    MyDoc.MyCanvasControl.SetGraphicUpdateFlags(MyGraphic)
                Next

            Finally


            End Try

            ' Runs only after every object has been flagged, so the refresh covers the whole
            ' drawing and not just recent edits.
            MyDoc.MyCanvasControl.UpdateUndoBuffer(True, True)

            Exit Sub
        End If

        UndosOffMenu.Checked = True

    End Sub

    Private Sub SatinLinesMenu_Click(sender As Object, e As EventArgs) Handles LineSatinsMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub

        LineSatins()
    End Sub

    ''' <summary>
    ''' Converts every selected graphic to the "LineSatins" stitch type and then marks each one as a
    ''' manual satin.
    ''' </summary>
    Public Sub LineSatins()

        If RunHelpVideo("LineSatins") Then Exit Sub

        Dim MyDoc As MyDocument = ActiveMdiChild

        ' NothingSelected stops the command before any undo work when no object is selected.
        If IsNothing(MyDoc) OrElse IsNothing(MyDoc.MyCanvasControl) OrElse NothingSelected() Then Exit Sub

        Dim i As Integer

        For i = 0 To MyDoc.MyCanvasControl.MyGraphicObjects.Count - 1
            Dim Mygraphicsobject As New GraphicOject
            Mygraphicsobject = MyDoc.MyCanvasControl.MyGraphicObjects(i)
            If Mygraphicsobject.Selected Then
                MyDoc.MyCanvasControl.SetGraphicUpdateFlags(Mygraphicsobject)
                MyDoc.UpdateStitchType(Mygraphicsobject, "LineSatins")
            End If
        Next

        ' Refreshes the undo buffer between the two passes, so the type change and the SatinManual
        ' change each end with their own call.
        MyDoc.MyCanvasControl.UpdateUndoBuffer()

        ' A second loop over the same objects is needed because SatinManual is set only after the
        ' stitch-type change and the undo refresh that follows it.
        For i = 0 To MyDoc.MyCanvasControl.MyGraphicObjects.Count - 1
            Dim Mygraphicsobject As New GraphicOject
            Mygraphicsobject = MyDoc.MyCanvasControl.MyGraphicObjects(i)
            If Mygraphicsobject.Selected Then
                MyDoc.MyCanvasControl.SetGraphicUpdateFlags(Mygraphicsobject)
                Mygraphicsobject.SatinManual = True
            End If
        Next

        MyDoc.MyCanvasControl.UpdatePropertyGrid()
        MyDoc.MyCanvasControl.UpdateUndoBuffer(True)

        ' SelectingItems runs last, after the property grid and undo buffer reflect both passes.
        SelectingItems()
    End Sub

    Private Sub SatinLinesButton_Click(sender As Object, e As EventArgs) Handles LineSatinsButton.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub

        LineSatins()
    End Sub

    ''' <summary>
    ''' Uses the NoCheckChange variant of the toolbar check, and needs only an active document; the
    ''' overload below handles a missing canvas.
    ''' </summary>
    Private Sub ZoomToFitMenu_Click(sender As Object, e As EventArgs) Handles ZoomToFitButton.Click
        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub

        If RunHelpVideo("ZoomToFitButton") Then Exit Sub

        Dim MyDoc As MyDocument = ActiveMdiChild

        If IsNothing(MyDoc) Then Exit Sub

        ZoomToFit(MyDoc.MyCanvasControl)
    End Sub

    ''' <summary>
    ''' Measures the extent of the drawing through GetMaxRectangle, which fills MyMaxRec by
    ''' reference, and passes it to the rectangle overload.
    ''' </summary>
    Public Sub ZoomToFit(ByVal MyCanvasControl As CanvasControl)
        If IsNothing(MyCanvasControl) Then Exit Sub

        Dim MyMaxRec As RectangleF

        MyCanvasControl.GetMaxRectangle(MyMaxRec)

        ZoomToFit(MyMaxRec, MyCanvasControl)
    End Sub

    ''' <summary>
    ''' Scales the canvas so the rectangle fills 90% of the tighter dimension and centres it.
    ''' Example: canvas 1000×800, rectangle Left 50, Top 20, 200×100 gives ratios 4.5 and 7.2; the
    ''' zoom becomes 4.5, CanvasStartX = -(50+100)*4.5+500 = -175 and CanvasStartY =
    ''' -(20+50)*4.5+400 = 85.
    ''' </summary>
    Public Sub ZoomToFit(ByVal MyMaxRec As RectangleF, ByVal MyCanvasControl As CanvasControl)

        Dim MyDoc As MyDocument = ActiveMdiChild

        ' Needs an active document but works on the canvas passed in, which may belong to another
        ' document.
        If IsNothing(MyDoc) OrElse IsNothing(MyDoc.MyCanvasControl) Then Exit Sub

        Dim zoomwidth As Single = 0
        Dim zoomHeight As Single = 0

        ' A rectangle with zero width and zero height leaves zoom and position unchanged. If only
        ' one side is zero, its floating-point ratio is positive infinity, so the other side's
        ' ratio is chosen.
        If MyMaxRec.Width > 0 Or MyMaxRec.Height > 0 Then
            zoomwidth = CSng(MyCanvasControl.Width / MyMaxRec.Width * 0.9)
            zoomHeight = CSng(MyCanvasControl.Height / MyMaxRec.Height * 0.9)

            ' The smaller ratio wins, so the whole rectangle fits along both axes.
            If zoomwidth < zoomHeight Then
                MyCanvasControl.CurrentZoomValue = zoomwidth
            Else
                MyCanvasControl.CurrentZoomValue = zoomHeight
            End If

            ' The origin is set so the rectangle's centre, in drawing units times zoom, lands on
            ' the canvas centre.
            MyCanvasControl.CanvasStartX = -(MyMaxRec.Left + MyMaxRec.Width / 2) * MyCanvasControl.CurrentZoomValue + MyCanvasControl.Width / 2
            MyCanvasControl.CanvasStartY = -(MyMaxRec.Top + MyMaxRec.Height / 2) * MyCanvasControl.CurrentZoomValue + MyCanvasControl.Height / 2

            ' The zoom box shows the zoom times the calibration setting, rounded to a whole
            ' number.
            SetTextBoxText("ZoomTextBox", Format(MyCanvasControl.CurrentZoomValue * StartUp.AppSettings.CalibrationValue, "0"))

            ' Clears any active mode before UpdateZoom, so the fit does not leave a pending tool
            ' behind.
            MyCanvasControl.CurrentMode = ""
            UpdateZoom()
        End If


    End Sub

    ''' <summary>
    ''' Selects each graphic whose stitch line points all fall inside the rectangle; a graphic with
    ''' only some points inside is not selected. It only adds to the selection and never clears it.
    ''' A graphic with no points meets the test (0 = 0) and becomes selected.
    ''' </summary>
    Public Sub WindowSelectItems(ByVal MyMaxRec As RectangleF, ByVal MyCanvasControl As CanvasControl)

        Using myR As New Region(MyMaxRec) ' create a region to fit the selection

        Dim PointCounter As Integer = 0

        ' The counter is reset for each graphic, so counts never carry over from one object to the
        ' next.
        For Each MyGraphic As GraphicOject In MyCanvasControl.MyGraphicObjects

            PointCounter = 0

            For i As Integer = 0 To MyGraphic.StichLinePoints.Count - 1
                If myR.IsVisible(MyGraphic.StichLinePoints(i)) Then
                    PointCounter += 1
                End If
            Next

            If PointCounter = MyGraphic.StichLinePoints.Count Then
                MyGraphic.Selected = True
            End If

        Next
        End Using
    End Sub

    Private Sub ClipGraphicOutsideMenu_Click(sender As Object, e As EventArgs) Handles ClipGraphicOutsideMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub

        Dim MyDoc As MyDocument = ActiveMdiChild

        If IsNothing(MyDoc) OrElse IsNothing(MyDoc.MyCanvasControl) Then Exit Sub

        ClipGraphicOutside()
    End Sub

    ''' <summary>
    ''' Shared by the menu and toolbar handlers; it checks the clip menu/button pair and enters the
    ''' "ClipGraphicOutside" mode.
    ''' </summary>
    Public Sub ClipGraphicOutside()
        If RunHelpVideo("ClipGraphicOutside") Then Exit Sub

        Dim MyDoc As MyDocument = ActiveMdiChild

        If IsNothing(MyDoc) OrElse IsNothing(MyDoc.MyCanvasControl) Then Exit Sub

        SetButtonChecked("ClipGraphicOutsideMenu,ClipGraphicOutsideButton", True)
        IsOverHighlightedActive = True

        MyDoc.MyCanvasControl.MultiStepIndex = 0
        MyDoc.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
        MyDoc.MyCanvasControl.CurrentMode = "ClipGraphicOutside"

        UpdateInstructionStatusBar(My.Resources.ClipGraphicStep1)


    End Sub

    ''' <summary>
    ''' Like the scale and rotate handlers below, it also clears MultiPointIndexes, so points picked
    ''' in an earlier mode do not carry into the child edit.
    ''' </summary>
    Private Sub MoveSelectedChildMenu_Click(sender As Object, e As EventArgs) Handles MoveSelectedChildMenu.Click

        If AddUsersToToolbar(sender.name) Then Exit Sub

        If RunHelpVideo("MoveSelectedChildMenu") Then Exit Sub

        Dim MyDoc As MyDocument = ActiveMdiChild

        If IsNothing(MyDoc) OrElse IsNothing(MyDoc.MyCanvasControl) Then Exit Sub

        IsOverHighlightedActive = True

        MyDoc.MyCanvasControl.MultiStepIndex = 0
        MyDoc.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
        MyDoc.MyCanvasControl.MultiPointIndexes.Clear()
        MyDoc.MyCanvasControl.CurrentMode = "MoveSelectedChild"

        UpdateInstructionStatusBar(My.Resources.MoveSelectedChildStep1)

        ' Clears any manual satin point selection left from before the mode started.
        MyDoc.MyCanvasControl.ManualSatinPointSelected = False

    End Sub

    ''' <summary>
    ''' Same preparation as the move handler, but enters the "ScaleSelectedChild" mode.
    ''' </summary>
    Private Sub ScaleSelectedChildMenu_Click(sender As Object, e As EventArgs) Handles ScaleSelectedChildMenu.Click

        If AddUsersToToolbar(sender.name) Then Exit Sub

        If RunHelpVideo("ScaleSelectedChildMenu") Then Exit Sub

        Dim MyDoc As MyDocument = ActiveMdiChild

        If IsNothing(MyDoc) OrElse IsNothing(MyDoc.MyCanvasControl) Then Exit Sub

        IsOverHighlightedActive = True

        MyDoc.MyCanvasControl.MultiStepIndex = 0
        MyDoc.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
        MyDoc.MyCanvasControl.MultiPointIndexes.Clear()
        MyDoc.MyCanvasControl.CurrentMode = "ScaleSelectedChild"

        UpdateInstructionStatusBar(My.Resources.ChildScaleStep1)

    End Sub

    ''' <summary>
    ''' Same preparation as the move handler, but enters the "RotateSelectedChild" mode.
    ''' </summary>
    Private Sub RotateSelectedChild_Click(sender As Object, e As EventArgs) Handles RotateSelectedChildMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub

        If RunHelpVideo("RotateSelectedChildMenu") Then Exit Sub

        Dim MyDoc As MyDocument = ActiveMdiChild

        If IsNothing(MyDoc) OrElse IsNothing(MyDoc.MyCanvasControl) Then Exit Sub

        IsOverHighlightedActive = True

        MyDoc.MyCanvasControl.MultiStepIndex = 0
        MyDoc.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
        MyDoc.MyCanvasControl.MultiPointIndexes.Clear()
        MyDoc.MyCanvasControl.CurrentMode = "RotateSelectedChild"

        UpdateInstructionStatusBar(My.Resources.ChildRotateStep1)

    End Sub

    Private Sub CreateOutlineFromSatinButton_Click(sender As Object, e As EventArgs) Handles CreateOutlineFromSatinButton.Click

        If AddUsersToToolbar(sender.name) Then Exit Sub

        CreateOutlineFromSatin()

    End Sub

    ''' <summary>
    ''' Switches only the mode; it does not set IsOverHighlightedActive or reset multi-step state,
    ''' unlike the editing modes.
    ''' </summary>
    Private Sub PanToClickButton_Click(sender As Object, e As EventArgs) Handles PanToClickButton.Click
        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub

        If RunHelpVideo("PanToClickButton") Then Exit Sub

        Dim MyDoc As MyDocument = ActiveMdiChild

        If IsNothing(MyDoc) OrElse IsNothing(MyDoc.MyCanvasControl) Then Exit Sub

        MyDoc.MyCanvasControl.CurrentMode = "PanToClick"

        UpdateInstructionStatusBar(My.Resources.PanToClickStep1)
    End Sub

    ''' <summary>
    ''' Resets only the step index, not the group GUID, and leaves IsOverHighlightedActive
    ''' unchanged.
    ''' </summary>
    Private Sub ZoomToAreaButton_Click(sender As Object, e As EventArgs) Handles ZoomToAreaButton.Click

        If AddUsersToToolbar(sender.name) Then Exit Sub

        If RunHelpVideo("ZoomToAreaButton") Then Exit Sub

        Dim MyDoc As MyDocument = ActiveMdiChild

        If IsNothing(MyDoc) OrElse IsNothing(MyDoc.MyCanvasControl) Then Exit Sub

        MyDoc.MyCanvasControl.MultiStepIndex = 0
        MyDoc.MyCanvasControl.CurrentMode = "ZoomToArea"

        UpdateInstructionStatusBar(My.Resources.ZoomToArea1)

        MyDoc.MyCanvasControl.ManualSatinPointSelected = False

    End Sub

    ''' <summary>
    ''' Turns every selected graphic into a motif fill that uses the current stitch object.
    ''' </summary>
    Private Sub PasteStitchesToMotifFillMenu_Click(sender As Object, e As EventArgs) Handles PasteStitchesToMotifFillMenu.Click

        If AddUsersToToolbar(sender.name) Then Exit Sub

        If RunHelpVideo("PasteStitchesToMotifFillMenu") Then Exit Sub

        Dim MyDoc As MyDocument = ActiveMdiChild

        If IsNothing(MyDoc) OrElse IsNothing(MyDoc.MyCanvasControl) Then Exit Sub

        ' When CheckStitchPattern returns False, the loop is skipped, but the undo refresh and
        ' SelectingItems below still run.
        If Not CheckStitchPattern(MyCurrentStichObject) Then GoTo Skip

        Try
            For Each Mygraphicsobject As GraphicOject In MyDoc.MyCanvasControl.MyGraphicObjects
                If Mygraphicsobject.Selected Then
                    MyDoc.UpdateStitchType(Mygraphicsobject, "MotifFill")

                    ' Each selected graphic is given the result of its own CopyClass call on
                    ' MyCurrentStichObject.
                    Mygraphicsobject.StichObjectPoints = CopyClasses.CopyClass(MyCurrentStichObject)
                    ' Clearing the file name and setting MotifAuto mark the pattern as coming from
                    ' the pasted stitches rather than a pattern file.
                    Mygraphicsobject.StitchPatternFilename = ""
                    Mygraphicsobject.MotifAuto = True
                    MyDoc.MyCanvasControl.SetGraphicUpdateFlags(Mygraphicsobject)
                End If
            Next
        Finally


        End Try
Skip:

        MyDoc.MyCanvasControl.UpdateUndoBuffer(True)

        SelectingItems()
    End Sub

    ''' <summary>
    ''' Enters a whole-drawing mode that removes tangents from all curves.
    ''' </summary>
    Private Sub RemoveTangetOnAllCurvesMenu_Click(sender As Object, e As EventArgs) Handles RemoveTangetOnAllCurvesMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub

        If RunHelpVideo("RemoveTangetOnAllCurvesMenu") Then Exit Sub

        Dim MyDoc As MyDocument = ActiveMdiChild

        If IsNothing(MyDoc) OrElse IsNothing(MyDoc.MyCanvasControl) Then Exit Sub

        IsOverHighlightedActive = True

        MyDoc.MyCanvasControl.MultiStepIndex = 0
        MyDoc.MyCanvasControl.MultiStepGroupGUID = Guid.Empty

        MyDoc.MyCanvasControl.CurrentMode = "RemoveTangetToAllCurves"

        UpdateInstructionStatusBar(My.Resources.RemoveTangentAllCurves)
    End Sub

    ''' <summary>
    ''' Enters a whole-drawing mode that adds anchors at every endpoint.
    ''' </summary>
    Private Sub AddAnchorToAllEndpointsMenu_Click(sender As Object, e As EventArgs) Handles AddAnchorToAllEndpointsMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("AddAnchorToAllEndpointsMenu") Then Exit Sub

        Dim MyDoc As MyDocument = ActiveMdiChild

        If IsNothing(MyDoc) OrElse IsNothing(MyDoc.MyCanvasControl) Then Exit Sub

        IsOverHighlightedActive = True

        MyDoc.MyCanvasControl.MultiStepIndex = 0
        MyDoc.MyCanvasControl.MultiStepGroupGUID = Guid.Empty

        MyDoc.MyCanvasControl.CurrentMode = "AddAnchorToAllEndpoints"

        UpdateInstructionStatusBar(My.Resources.AddAnchorAllCurves)

    End Sub

    ''' <summary>
    ''' Enters the matching mode that removes anchors at every endpoint.
    ''' </summary>
    Private Sub RemoveAnchorsOnAllEndpointsMenu_Click(sender As Object, e As EventArgs) Handles RemoveAnchorsOnAllEndpointsMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("RemoveAnchorsOnAllEndpoints") Then Exit Sub

        Dim MyDoc As MyDocument = ActiveMdiChild

        If IsNothing(MyDoc) OrElse IsNothing(MyDoc.MyCanvasControl) Then Exit Sub

        IsOverHighlightedActive = True

        MyDoc.MyCanvasControl.MultiStepIndex = 0
        MyDoc.MyCanvasControl.MultiStepGroupGUID = Guid.Empty

        MyDoc.MyCanvasControl.CurrentMode = "RemoveAnchorsOnAllEndpoints"

        UpdateInstructionStatusBar(My.Resources.RemoveAnchorAllCurves)

    End Sub

    ''' <summary>
    ''' Starts the window selection mode; like zoom-to-area, it resets only the step index.
    ''' </summary>
    Private Sub WindowSelectMenu_Click(sender As Object, e As EventArgs) Handles WindowSelectButton.Click

        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("WindowSelectButton") Then Exit Sub

        Dim MyDoc As MyDocument = ActiveMdiChild

        If IsNothing(MyDoc) OrElse IsNothing(MyDoc.MyCanvasControl) Then Exit Sub

        MyDoc.MyCanvasControl.MultiStepIndex = 0
        MyDoc.MyCanvasControl.CurrentMode = "WindowSelect"

        UpdateInstructionStatusBar(My.Resources.WindowSelectArea1)

        MyDoc.MyCanvasControl.ManualSatinPointSelected = False

    End Sub

    Private Sub DeleteLineCurveToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteLineCurveMenu.Click

        If AddUsersToToolbar(sender.name) Then Exit Sub

        ActivateDeleteLineCurve()

    End Sub

    ''' <summary>
    ''' Shared entry point that checks the delete menu/button pair and enters the "DeleteLineCurve"
    ''' mode.
    ''' </summary>
    Public Sub ActivateDeleteLineCurve()
        If RunHelpVideo("ActivateDeleteLineCurve") Then Exit Sub

        Dim MyDoc As MyDocument = ActiveMdiChild

        If IsNothing(MyDoc) OrElse IsNothing(MyDoc.MyCanvasControl) Then Exit Sub

        SetButtonChecked("DeleteLineCurveMenu,DeleteLineCurveButton", True)
        IsOverHighlightedActive = True

        MyDoc.MyCanvasControl.MultiStepIndex = 0
        MyDoc.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
        MyDoc.MyCanvasControl.CurrentMode = "DeleteLineCurve"

        UpdateInstructionStatusBar(My.Resources.DeleteLineCurve)


    End Sub

    ''' <summary>
    ''' If showing the manual throws for any reason, the user is asked whether to open the reader's
    ''' download page; choosing No does nothing further.
    ''' </summary>
    Private Sub ManualMenu_Click(sender As Object, e As EventArgs) Handles ManualMenu.Click

        If AddUsersToToolbar(sender.name) Then Exit Sub

        Try
            Manual.Show()
        Catch ex As Exception
            If MsgBox("Adobe reader is required.  Press yes to go to the Adboe's website where it can be downloaded.", MsgBoxStyle.YesNo) = vbYes Then
                Process.Start("https://get.adobe.com/reader/")
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Uses the NoCheckChange toolbar check before toggling quick edit for all selected items.
    ''' </summary>
    Private Sub QuickEditBoxAllSelectedMenu_Click(sender As Object, e As EventArgs) Handles QuickEditBoxAllSelectedMenu.Click

        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub

        TurnQuickEditAllSelectedOnAndOff()

    End Sub

    ''' <summary>
    ''' The button handlers below only pass through the toolbar check and then call the shared
    ''' command methods.
    ''' </summary>
    Private Sub ClipGraphicInsideButton_Click(sender As Object, e As EventArgs) Handles ClipGraphicInsideButton.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub

        ClipGraphicInside()
    End Sub

    Private Sub ClipGraphicOutsideButton_Click(sender As Object, e As EventArgs) Handles ClipGraphicOutsideButton.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub

        ClipGraphicOutside()
    End Sub

    Private Sub PickAPointOnCurveButton_Click(sender As Object, e As EventArgs) Handles PickAPointOnCurveButton.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub

        PickAPointOnACurve()
    End Sub
End Class
