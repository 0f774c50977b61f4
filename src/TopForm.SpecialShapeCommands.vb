' Handles main-form menu and toolbar clicks for the active document. These clicks make bulk edits
' to every graphic object, run a factory reset of the shared program-data folder, and put the
' canvas into modes for preset shapes, curves, scaling, rotating, slicing and anchors. Most
' handlers first let AddUsersToToolbar and then RunHelpVideo consume the click, then require an
' active MyDocument with a canvas. The canvas is driven by string fields: CurrentMode names the
' interaction, LastMode names the shape being created, and MultiStepIndex and MultiStepGroupGUID
' are reset so each multi-step operation starts fresh.
Imports System.Runtime.InteropServices
Imports System.Windows.Controls
Imports AxAcroPDFLib
Imports EmbroideryWare
Imports SettingsListControl

Partial Public Class TopForm
    ''' <summary>
    ''' Locks both ends of every child of every top-level graphic object, then reports how many
    ''' top-level objects were processed. An object with five children adds one to the count, not
    ''' five. Exits quietly with no document, no canvas, or while a letter is being edited.
    ''' </summary>
    Private Sub LockEveryItemToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LockEveryItemToolStripMenuItem.Click
        Dim MyDoc As MyDocument
        Dim AffectedObjects As Integer
        MyDoc = ActiveMdiChild
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        If MyDoc.EditingLetter Then Exit Sub
        AffectedObjects = 0
        For Each MyObject As GraphicOject In MyDoc.MyCanvasControl.MyGraphicObjects
            ' An exception in one object is swallowed so the loop goes on to the next. That object
            ' is left out of the count, but children locked before the throw stay locked.
            Try
                For Each PartOfAGraphicObject In MyObject.ChildGraphic
                    PartOfAGraphicObject.LockAtEnd = True
                    PartOfAGraphicObject.LockAtStart = True
                Next
                AffectedObjects = AffectedObjects + 1
            Catch ex As Exception

            End Try
        Next
        MsgBox(CStr(AffectedObjects) & " Locks added.")
    End Sub
    ''' <summary>
    ''' Runs only when AddUsersToToolbar returns False for this item's name. After two separate Yes
    ''' answers it copies the shared data folder to a sibling folder with a "BAK" suffix. It then
    ''' deletes every file beneath the original, including subfolders, and ends the application.
    ''' </summary>
    Private Sub ResetAllSettingsToFactorySettingsMenu_Click(sender As Object, e As EventArgs) Handles ResetToFactorySettingsMenu.Click
        If Not AddUsersToToolbar(sender.name) Then
            Dim MyDoc = DirectCast(ActiveMdiChild, MyDocument)
            If IsNothing(MyDoc) Then Exit Sub
            If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
            Dim MyResult = MsgBox("This will backup then delete all EmbroideryWare files in the programdata folder.  You will have to reload all purchase lettering files as well as any custom stitch patterns, fill patterns, etc you have generated.  The backed up files will be located in the, defaultsBAK, folder. Do you really want to do this?", vbYesNo)
            If MyResult <> vbYes Then Exit Sub
            MyResult = MsgBox("Are you sure you want delete all EmbroideryWare files in the programdata folder?  This is the last warning!", vbYesNo)
            If MyResult <> vbYes Then Exit Sub
            ' The backup runs first with overwrite set to True, so an earlier backup is replaced
            ' file by file. If the copy throws, the delete loop below never runs.
            My.Computer.FileSystem.CopyDirectory(StartUp.CommonApplicationDataFolderLocation, StartUp.CommonApplicationDataFolderLocation & "BAK", True)
            ' Only files are deleted; the directory tree itself is kept.
            For Each File As String In My.Computer.FileSystem.GetFiles(StartUp.CommonApplicationDataFolderLocation, FileIO.SearchOption.SearchAllSubDirectories, "*.*")
                My.Computer.FileSystem.DeleteFile(File)
            Next
            End
        End If
    End Sub
    ''' <summary>
    ''' A True result from AddUsersToToolbar consumes the click; otherwise the shared motif-fill
    ''' routine runs.
    ''' </summary>
    Private Sub MotifFillMenu_Click(sender As Object, e As EventArgs) Handles MotifFillMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        MotiffFillQuickMenu()
    End Sub
    ''' <summary>
    ''' Needs an active document with a canvas and a non-empty selection before it loads the
    ''' document's motif control.
    ''' </summary>
    Sub MotiffFillQuickMenu()
        If RunHelpVideo("MotiffFillQuickMenu") Then Exit Sub
        Dim MyDoc = DirectCast(ActiveMdiChild, MyDocument)
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        If NothingSelected() Then Exit Sub
        MyDoc.MyMotifControl.LoadMe()
    End Sub
    ''' <summary>
    ''' Each preset-shape handler keeps the same order. AddUsersToToolbar may consume the click,
    ''' then RunHelpVideo gets the item's key, and only then is the shape mode entered.
    ''' </summary>
    Private Sub PolygonMenu_Click(sender As Object, e As EventArgs) Handles CreatingPolygon.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("CreatingPolygon") Then Exit Sub
        ActivateSpecialShapeMode("CreatingPolygonClosed")
    End Sub
    Private Sub StarMenu_Click(sender As Object, e As EventArgs) Handles CreatingStar.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("CreatingStar") Then Exit Sub
        ActivateSpecialShapeMode("CreatingStarClosed")
    End Sub
    Private Sub HeartMenu_Click(sender As Object, e As EventArgs) Handles CreatingHeart.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("CreatingHeart") Then Exit Sub
        ActivateSpecialShapeMode("CreatingHeartClosed")
    End Sub
    ''' <summary>
    ''' When the canvas is not already in "Creating", a column in progress is passed to
    ''' DoneDrawingAddGraphicToList, the selection is cleared, and a new object from
    ''' CreateNewGraphObject becomes current. When it is already creating, the current object is
    ''' kept, so switching from star to heart mid-creation reuses it.
    ''' </summary>
    Sub ActivateSpecialShapeMode(ModeType As String)
        Dim MyDoc = DirectCast(ActiveMdiChild, MyDocument)
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        If MyDoc.MyCanvasControl.CurrentMode <> "Creating" Then
            If MyDoc.MyCanvasControl.CurrentMode = "CreatingColumn" Then StartUp.MyTopForm.DoneDrawingAddGraphicToList(MyDoc.MyCanvasControl)
            StartUp.MyTopForm.UnselectAll()
            MyDoc.MyCanvasControl.MyCurrentGraphObject = CreateNewGraphObject()
        End If
        ' CurrentMode stays generic while LastMode carries the shape, e.g. "CreatingStarClosed"
        ' after the star item is clicked.
        MyDoc.MyCanvasControl.CurrentMode = "Creating"
        MyDoc.MyCanvasControl.LastMode = ModeType
        DeselectToolBoxes()
        ' Checks every item whose Name equals ModeType in each drop-down button on the main tool
        ' strip and in one further level of nested drop-down buttons; deeper items are not
        ' reached. A matched item must be a ToolStripMenuItem or the cast throws.
        For MyCounter As Integer = 0 To StartUp.MyTopForm.MainToolStrip.Items.Count - 1
            If TypeOf (StartUp.MyTopForm.MainToolStrip.Items(MyCounter)) Is ToolStripDropDownButton Then
                Dim MainButton = DirectCast(StartUp.MyTopForm.MainToolStrip.Items(MyCounter), ToolStripDropDownButton)
                For MyCounter2 = 0 To MainButton.DropDownItems.Count - 1
                    If MainButton.DropDownItems(MyCounter2).Name = ModeType Then
                        DirectCast(MainButton.DropDownItems(MyCounter2), ToolStripMenuItem).Checked = True
                    End If
                    If TypeOf (MainButton.DropDownItems(MyCounter2)) Is ToolStripDropDownButton Then
                        Dim MyButton = DirectCast(MainButton.DropDownItems(MyCounter2), ToolStripDropDownButton)
                        For MyCounter3 = 0 To MyButton.DropDownItems.Count - 1
                            If MyButton.DropDownItems(MyCounter3).Name = ModeType Then
                                DirectCast(MyButton.DropDownItems(MyCounter3), ToolStripMenuItem).Checked = True
                            End If
                        Next
                    End If
                Next
            End If
        Next
        ' MultiStepIndex goes back to 0 so the next canvas clicks begin at the first construction
        ' step named on the status bar.
        UpdateInstructionStatusBar(My.Resources.ShapeCreateStep1)
        MyDoc.MyCanvasControl.MultiStepIndex = 0
    End Sub

    ''' <summary>
    ''' The center-or-origin choice reaches the argument-less ScaleGraphic only through the canvas
    ''' IsAboutCenter flag, so the flag must be set before the call.
    ''' </summary>
    Private Sub ScaleThisAmountAboutCenterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ScaleThisAmountAboutCenterMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("ScaleThisAmountAboutCenterMenu") Then Exit Sub
        Dim MyDoc = DirectCast(ActiveMdiChild, MyDocument)
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        MyDoc.MyCanvasControl.IsAboutCenter = True
        ScaleGraphic()
    End Sub

    Private Sub ScaleThisAmountAboutOriginToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ScaleThisAmountAboutOriginMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("ScaleThisAmountAboutOriginMenu") Then Exit Sub
        Dim MyDoc = DirectCast(ActiveMdiChild, MyDocument)
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        MyDoc.MyCanvasControl.IsAboutCenter = False
        ScaleGraphic()
    End Sub
    ''' <summary>
    ''' Enters rotate mode with the multi-step state cleared. The angle is read with Val and stored
    ''' negated: "30" gives -30, "15deg" gives -15 because Val stops at the first non-numeric
    ''' character, and text with no leading number gives 0.
    ''' </summary>
    Private Sub RotateAmountAboveToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RotateByAmountAboveMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("RotateByAmountAboveMenu") Then Exit Sub
        Dim MyDoc = DirectCast(ActiveMdiChild, MyDocument)
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        IsOverHighlightedActive = True
        MyDoc.MyCanvasControl.MultiStepIndex = 0
        MyDoc.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
        MyDoc.MyCanvasControl.CurrentMode = "Rotate"
        UpdateInstructionStatusBar(My.Resources.Rotate)
        AppSettings.Defaults.RotationAngle = -Val(RotateAngleTextBox.Text)
    End Sub
    ''' <summary>
    ''' Unlike most shapes, the spiral mode string has no "Closed" suffix; only a menu item named
    ''' exactly after the mode string gets checked.
    ''' </summary>
    Private Sub CreatingSpiral_Click(sender As Object, e As EventArgs) Handles CreatingSpiral.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("CreatingSpiral") Then Exit Sub
        ActivateSpecialShapeMode("CreatingSpiral")
    End Sub
    Private Sub CreatingQuatrefoil_Click(sender As Object, e As EventArgs) Handles CreatingQuatrefoil.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("CreatingQuatrefoil") Then Exit Sub
        ActivateSpecialShapeMode("CreatingQuatrefoilClosed")
    End Sub
    Private Sub CreatingTulip_Click(sender As Object, e As EventArgs) Handles CreatingTulip.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("CreatingTulip") Then Exit Sub
        ActivateSpecialShapeMode("CreatingTulipClosed")
    End Sub
    Private Sub CreatingTearDrop_Click(sender As Object, e As EventArgs) Handles CreatingTearDrop.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("CreatingTearDrop") Then Exit Sub
        ActivateSpecialShapeMode("CreatingTearDropClosed")
    End Sub
    Private Sub CreatingPaisleyL_Click(sender As Object, e As EventArgs) Handles CreatingPaisleyL.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("CreatingPaisleyL") Then Exit Sub
        ActivateSpecialShapeMode("CreatingPaisleyLClosed")
    End Sub
    Private Sub CreatingPaisleyR_Click(sender As Object, e As EventArgs) Handles CreatingPaisleyR.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("CreatingPaisleyR") Then Exit Sub
        ActivateSpecialShapeMode("CreatingPaisleyRClosed")
    End Sub
    Private Sub CreatingOval_Click(sender As Object, e As EventArgs) Handles CreatingOval.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("CreatingOval") Then Exit Sub
        ActivateSpecialShapeMode("CreatingOvalClosed")
    End Sub
    Private Sub CreatingDaisy_Click(sender As Object, e As EventArgs) Handles CreatingDaisy.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("CreatingDaisy") Then Exit Sub
        ActivateSpecialShapeMode("CreatingDaisyClosed")
    End Sub
    ''' <summary>
    ''' Toggles the canvas AutoObjectSet flag. Turning it off also unchecks RepeatObjectButton and
    ''' calls SelectingItems, while turning it on deselects the tool boxes. This handler uses
    ''' AddUsersToToolbarNoCheckChange rather than AddUsersToToolbar.
    ''' </summary>
    Private Sub AutoObjectMenu_Click(sender As Object, e As EventArgs) Handles RepeatObjectButton.Click
        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub
        If RunHelpVideo("RepeatObjectButton") Then Exit Sub
        Dim MyDoc = DirectCast(ActiveMdiChild, MyDocument)
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        If MyDoc.MyCanvasControl.AutoObjectSet Then
            MyDoc.MyCanvasControl.AutoObjectSet = False
            SetButtonChecked("RepeatObjectButton", False)
            SelectingItems()
        Else
            MyDoc.MyCanvasControl.AutoObjectSet = True
            DeselectToolBoxes()
        End If
    End Sub
    Private Sub CreateShield1_Click(sender As Object, e As EventArgs) Handles CreatingCurveyShield.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("CreatingCurveyShield") Then Exit Sub
        ActivateSpecialShapeMode("CreatingShield1Closed")
    End Sub
    Private Sub CreateShield2_Click(sender As Object, e As EventArgs) Handles CreatingPointedShield.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("CreatingPointedShield") Then Exit Sub
        ActivateSpecialShapeMode("CreatingShield2Closed")
    End Sub
    Private Sub CreateFrame1_Click(sender As Object, e As EventArgs) Handles CreatingFrame.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("CreatingFrame") Then Exit Sub
        ActivateSpecialShapeMode("CreatingFrame1Closed")
    End Sub
    Private Sub CreatingKite1_Click(sender As Object, e As EventArgs) Handles CreatingKiteUsingLines.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("CreatingKiteUsingLines") Then Exit Sub
        ActivateSpecialShapeMode("CreatingKite1Closed")
    End Sub
    Private Sub CreatingKite2_Click(sender As Object, e As EventArgs) Handles CreatingKiteUsingCurves.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("CreatingKiteUsingCurves") Then Exit Sub
        ActivateSpecialShapeMode("CreatingKite2Closed") 'Curvy
    End Sub
    ''' <summary>
    ''' Enters "SliceBezier" mode with the step counter and group id cleared, so it never continues
    ''' an earlier multi-step operation.
    ''' </summary>
    Private Sub AddEndPointBasedOnRatioBelowMenu_Click(sender As Object, e As EventArgs) Handles AddEndPointBasedOnRatioBelowMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("AddEndPointBasedOnRatioBelowMenu") Then Exit Sub
        Dim MyDoc = DirectCast(ActiveMdiChild, MyDocument)
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        IsOverHighlightedActive = True
        MyDoc.MyCanvasControl.MultiStepIndex = 0
        MyDoc.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
        MyDoc.MyCanvasControl.CurrentMode = "SliceBezier"
        UpdateInstructionStatusBar(My.Resources.SplitCurvesPercentage)
    End Sub
    Private Sub PickAPointOnCurveMenu2_Click(sender As Object, e As EventArgs) Handles AddEndpointByChoosingAPointAlongTheCurveMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        PickAPointOnACurve()
    End Sub
    Private Sub CreatingHypotrochoid_Click(sender As Object, e As EventArgs) Handles CreatingHypotrochoid.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("CreatingHypotrochoid") Then Exit Sub
        Dim MyDoc = DirectCast(ActiveMdiChild, MyDocument)
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        ' The dialog is modal and its result is not checked, so the mode is entered however the
        ' dialog is closed.
        Hypotrochoid.ShowDialog()
        ActivateSpecialShapeMode("CreatingHypotrochoid")
    End Sub
    Private Sub AddAnchorMenu_Click(sender As Object, e As EventArgs) Handles AddAnchorMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("AddAnchor") Then Exit Sub
        Dim MyDoc = DirectCast(ActiveMdiChild, MyDocument)
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        ' Both the menu item and the toolbar button names go in one comma-separated string.
        SetButtonChecked("AddAnchorMenu,AddAnchorButton", True)
        IsOverHighlightedActive = True
        MyDoc.MyCanvasControl.MultiStepIndex = 0
        MyDoc.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
        MyDoc.MyCanvasControl.CurrentMode = "MakeAnchor"
        UpdateInstructionStatusBar(My.Resources.AddAnchor)
    End Sub

    Private Sub RemoveAnchorToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RemoveAnchorMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("RemoveAnchorMenu") Then Exit Sub
        Dim MyDoc = DirectCast(ActiveMdiChild, MyDocument)
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        IsOverHighlightedActive = True
        MyDoc.MyCanvasControl.MultiStepIndex = 0
        MyDoc.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
        MyDoc.MyCanvasControl.CurrentMode = "RemoveAnchor"
        UpdateInstructionStatusBar(My.Resources.RemoveAnchor)
    End Sub
    ''' <summary>
    ''' Sets CurveCloseness on every top-level graphic and each of its children to the entered
    ''' value, offering "4" as the default. Non-numeric input exits with nothing changed. The
    ''' message counts children only: three objects with two children each report 6.
    ''' </summary>
    Private Sub SetCurveSmoothnessToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetCurveSmoothnessToolStripMenuItem.Click
        Dim MyDoc As MyDocument
        MyDoc = ActiveMdiChild
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        If MyDoc.EditingLetter Then Exit Sub
        Dim MyCount = 0
        Dim MyValue = InputBox("Enter smoothness", , "4")
        If Not IsNumeric(MyValue) Then Exit Sub
        For Each graphic In MyDoc.MyCanvasControl.MyGraphicObjects
            ' MyValue is a string, converted when assigned to CurveCloseness.
            graphic.CurveCloseness = MyValue
            For Each child In graphic.ChildGraphic
                child.CurveCloseness = MyValue
                MyCount = MyCount + 1
            Next
        Next
        MsgBox(CStr(MyCount) & " stitches modified.")
    End Sub

    ''' <summary>
    ''' Works like ActivateSpecialShapeMode, but a column is committed with three extra flags, and
    ''' the Bezier and column points are cleared before a new object starts. No menu item is checked
    ''' here.
    ''' </summary>
    Private Sub DrawSplineButton_Click(sender As Object, e As EventArgs) Handles CurveThroughPointsButton.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("CurveThroughPointsButton") Then Exit Sub
        Dim MyDoc = DirectCast(ActiveMdiChild, MyDocument)
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        If MyDoc.MyCanvasControl.CurrentMode <> "Creating" Then
            If MyDoc.MyCanvasControl.CurrentMode = "CreatingColumn" Then StartUp.MyTopForm.DoneDrawingAddGraphicToList(MyDoc.MyCanvasControl, True, False, False)
            StartUp.MyTopForm.UnselectAll()
            MyDoc.MyCanvasControl.ResetBezierPoints()
            MyDoc.MyCanvasControl.ClearColumnPoints()
            MyDoc.MyCanvasControl.MyCurrentGraphObject = CreateNewGraphObject()
        End If
        ' The status hint follows the Bezier point counter: 0 or 3 shows step 1, 1 or 2 shows step
        ' 2, and other values leave the bar unchanged. When already creating, the points above are
        ' not cleared, so the hint reflects the curve in progress.
        Select Case MyDoc.MyCanvasControl.CurrentBiezerPoint0
            Case 0, 3 : UpdateInstructionStatusBar(My.Resources.CurveCreateStep1)
            Case 1, 2 : UpdateInstructionStatusBar(My.Resources.CurveCreateStep2)
        End Select
        ' The mode is set only after the check above, which must see the previous mode to decide
        ' whether to start a new object.
        MyDoc.MyCanvasControl.CurrentMode = "Creating"
        MyDoc.MyCanvasControl.LastMode = "CreatingSpline"
    End Sub
End Class
