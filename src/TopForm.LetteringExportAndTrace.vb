' Handles a group of TopForm menu and toolbar commands for the active document. Most of them put
' its canvas into a named drawing or editing mode. Others toggle options, rescale toolbar icons,
' open the image-trace dialog, or export a lettering set as DST files. Most handlers first pass
' the sender name to AddUsersToToolbar and a key to RunHelpVideo, and they stop if either returns
' True. They then require an active MyDocument that has a canvas. The mode commands talk to the
' canvas only through shared state: the CurrentMode and LastMode strings, MultiStepIndex,
' MultiStepGroupGUID, IsOverHighlightedActive and the status-bar instruction text. Lettering
' export runs from the menu handler through ExportThisLetteringSet, which names each file with
' ReturnAppropiateFileCharacter.
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Rebar
Imports System.Drawing.Drawing2D
Imports EmbroideryWare.MachineDST
Imports SettingsListControl
Imports EmbroideryWare.MachineDescarte
Imports System.IO.Compression.ZipFile
Imports EmbroideryWare.MachineEXP


Partial Public Class TopForm
    Inherits Form

    ''' <summary>
    ''' Starts the curved-column-through-points tool. If the canvas is already in "CreatingColumn"
    ''' mode, the current graphic object is kept and only its point state is reset. Otherwise a
    ''' drawing still in "Creating" mode is finished and added to the list first, the selection is
    ''' cleared, and a fresh object is created.
    ''' </summary>
    Private Sub CurvedColumnThroughPointsButton_Click(sender As Object, e As EventArgs) Handles CurvedColumnThroughPointsButton.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("ActivateCreatingCurveColumnThroughPointsMode") Then Exit Sub
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        ' The column-point counter restarts at zero, so the odd/even check below picks the first
        ' instruction for a new column.
        MyDoc.MyCanvasControl.CurrentColumnPoint = 0
        If MyDoc.MyCanvasControl.CurrentMode <> "CreatingColumn" Then
            If MyDoc.MyCanvasControl.CurrentMode = "Creating" Then
                MyTopForm.DoneDrawingAddGraphicToList(MyDoc.MyCanvasControl, True, False, False)
            End If
            MyTopForm.UnselectAll()
            MyDoc.MyCanvasControl.MyCurrentGraphObject = CreateNewGraphObject()
        End If
        MyDoc.MyCanvasControl.ResetBezierPoints()
        MyDoc.MyCanvasControl.ClearColumnPoints()
        ' CurrentMode is the shared column-creation mode. LastMode records which column variant
        ' started it, so the canvas can tell this tool apart from other column tools.
        MyDoc.MyCanvasControl.CurrentMode = "CreatingColumn"
        MyDoc.MyCanvasControl.LastMode = "CreatingCurveColumnThroughPoints"
        If IsOdd(MyDoc.MyCanvasControl.CurrentColumnPoint) Then
            UpdateInstructionStatusBar(My.Resources.OutsideLineColumnEndPoint)
        Else
            UpdateInstructionStatusBar(My.Resources.InsideLineColumnEndPoint)
        End If
    End Sub

    Private Sub TransformMenu_Click(sender As Object, e As EventArgs) Handles TransformMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("TransformMenu") Then Exit Sub
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        MyDoc.MyTransformControl.LoadMe()
    End Sub


    Private Sub PrintToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PrintButton.Click, PrintMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("PrintButton") Then Exit Sub
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        ' Printing is abandoned when DesignHasMissingStitches returns True for the design's
        ' graphic objects.
        If DesignHasMissingStitches(MyDoc.MyCanvasControl.MyGraphicObjects) Then Exit Sub
        Using Dlg As New PrintProject
            Dlg.ShowDialog()
        End Using
    End Sub


    Private Sub AddTangetToAllCurvesMenu_Click(sender As Object, e As EventArgs) Handles AddTangetToAllCurvesMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("AddTangetToAllCurvesMenu") Then Exit Sub
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        ' Same mode-entry sequence as the other multi-step commands. It turns on
        ' over-highlighting, restarts the step counter at 0, clears the group GUID, and then names
        ' the mode and shows its first instruction.
        IsOverHighlightedActive = True
        MyDoc.MyCanvasControl.MultiStepIndex = 0
        MyDoc.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
        MyDoc.MyCanvasControl.CurrentMode = "AddTangetToAllCurves"
        UpdateInstructionStatusBar(My.Resources.AddTangetToAllCurves)
    End Sub

    Private Sub MoveStartStopToANewEndpointMenu_Click(sender As Object, e As EventArgs) Handles MoveStartStopToANewEndpointMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("MoveStartStopToANewEndpointMenu") Then Exit Sub
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        IsOverHighlightedActive = True
        MyDoc.MyCanvasControl.MultiStepIndex = 0
        MyDoc.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
        MyDoc.MyCanvasControl.CurrentMode = "MoveStartStopToANewEndpoint"
        UpdateInstructionStatusBar(My.Resources.MoveStartStopToANewEndpoint)
    End Sub


    Private Sub CreatingClover_Click(sender As Object, e As EventArgs) Handles CreatingClover.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("CreatingClover") Then Exit Sub
        ActivateSpecialShapeMode("CreatingCloverClosed")
    End Sub

    ''' <summary>
    ''' The menu item and AddObjectButton both route to AddObjectOption, so the help-video check and
    ''' mode setup live in one place.
    ''' </summary>
    Private Sub AddObjectMenu_Click(sender As Object, e As EventArgs) Handles AddObjectMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        AddObjectOption()
    End Sub
    Public Sub AddObjectOption()
        If RunHelpVideo("AddObjectOption") Then Exit Sub
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        ' The comma-separated name list checks both the menu item and the toolbar button, so the
        ' two stay in step whichever one was clicked.
        SetButtonChecked("AddObjectMenu,AddObjectButton", True)
        IsOverHighlightedActive = True
        MyDoc.MyCanvasControl.MultiStepIndex = 0
        MyDoc.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
        MyDoc.MyCanvasControl.CurrentMode = "AddObject"
        UpdateInstructionStatusBar(My.Resources.AddObjectStep1)
    End Sub

    Private Sub OpenArchivedFileMenu_Click(sender As Object, e As EventArgs) Handles OpenArchivedFileMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        ' Unlike most commands here, this one has no RunHelpVideo check. It goes straight to
        ' OpenOptions with 5 once a document and canvas exist.
        OpenOptions(5)
    End Sub

    Private Sub PointEditorMenu_Click(sender As Object, e As EventArgs) Handles PointEditorMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("PointEditorMenu") Then Exit Sub
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        PointEditorForm.Show()
    End Sub


    Private Sub ClipGraphicInsideMenu_Click(sender As Object, e As EventArgs) Handles ClipGraphicInsideMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        ClipGraphicInside()
    End Sub

    ''' <summary>
    ''' Public entry for clip-inside mode. The menu click reaches it after its own document check,
    ''' and it checks again because it can be called on its own.
    ''' </summary>
    Public Sub ClipGraphicInside()
        If RunHelpVideo("ClipGraphicInside") Then Exit Sub
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        SetButtonChecked("ClipGraphicInsideMenu,ClipGraphicInsideButton", True)
        IsOverHighlightedActive = True
        MyDoc.MyCanvasControl.MultiStepIndex = 0
        MyDoc.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
        MyDoc.MyCanvasControl.CurrentMode = "ClipGraphicInside"
        UpdateInstructionStatusBar(My.Resources.ClipGraphicStep1)
    End Sub

    Private Sub AddObjectButton_Click(sender As Object, e As EventArgs) Handles AddObjectButton.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        AddObjectOption()
    End Sub


    ''' <summary>
    ''' The line-to-curve and curve-to-line commands differ only in the mode name and the first
    ''' instruction resource.
    ''' </summary>
    Private Sub TurnLineIntoCurveMenu_Click(sender As Object, e As EventArgs) Handles TurnLineIntoCurveMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("TurnLineIntoCurveMenu") Then Exit Sub
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        IsOverHighlightedActive = True
        MyDoc.MyCanvasControl.MultiStepIndex = 0
        MyDoc.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
        MyDoc.MyCanvasControl.CurrentMode = "TurnLineIntoCurve"
        UpdateInstructionStatusBar(My.Resources.TurnLineIntoCurve1)
    End Sub
    Private Sub TurnCurveIntoLineMenu_Click(sender As Object, e As EventArgs) Handles TurnCurveIntoLineMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("TurnCurveIntoLineMenu") Then Exit Sub
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        IsOverHighlightedActive = True
        MyDoc.MyCanvasControl.MultiStepIndex = 0
        MyDoc.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
        MyDoc.MyCanvasControl.CurrentMode = "TurnCurveIntoLine"
        UpdateInstructionStatusBar(My.Resources.TurnCurveIntoLine1)
    End Sub
    Private Sub NormalButtonSizeMenu_Click(sender As Object, e As EventArgs) Handles NormalButtonSizeMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("NormalButtonSizeMenu") Then Exit Sub
        ' The chosen size is written to AppSettings before ScaleButtons runs. It is therefore kept
        ' even when no document is open and ScaleButtons exits without rescaling anything.
        AppSettings.Defaults.ToolIconSize = IconSizes.SmallIcons
        ScaleButtons(AppSettings.Defaults.ToolIconSize)
    End Sub

    Private Sub MediumButtonSizeMenu_Click(sender As Object, e As EventArgs) Handles MediumButtonSizeMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("MediumButtonSizeMenu") Then Exit Sub
        AppSettings.Defaults.ToolIconSize = IconSizes.MediumIcons
        ScaleButtons(AppSettings.Defaults.ToolIconSize)
    End Sub

    Private Sub LargeButtonSizeMenu_Click(sender As Object, e As EventArgs) Handles LargeButtonSizeMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("LargeButtonSizeMenu") Then Exit Sub
        AppSettings.Defaults.ToolIconSize = IconSizes.BigIcons
        ScaleButtons(AppSettings.Defaults.ToolIconSize)
    End Sub

    ''' <summary>
    ''' Maps an IconSizes value to a square pixel size: SmallIcons gives 16x16, MediumIcons 24x24
    ''' and BigIcons 32x32. Any other value leaves IconSize at 0. Each tool strip, including the
    ''' active document's property-grid strip, gets the new ImageScalingSize, and then one button on
    ''' it is given an image from ToolZoomList.
    ''' </summary>
    Public Sub ScaleButtons(ByVal Scale As Integer)
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        Dim IconSize As Integer = 0
        Select Case Scale
            Case IconSizes.SmallIcons
                IconSize = 16
            Case IconSizes.MediumIcons
                IconSize = 24
            Case IconSizes.BigIcons
                IconSize = 32
        End Select
        MainToolStrip.ImageScalingSize = New Size(IconSize, IconSize)
        ' Each image is passed through CopyBySerialization rather than assigned straight from the
        ' image list. ToolZoomList indexes 0 to 5 are used across the strips.
        NewButton.Image = CopyBySerialization(ToolZoomList.Images(0))
        FirstToolStrip.ImageScalingSize = New Size(IconSize, IconSize)
        NudgeLeftButton.Image = CopyBySerialization(ToolZoomList.Images(2))

        SecondToolStrip.ImageScalingSize = New Size(IconSize, IconSize)
        PlacementLineButton.Image = CopyBySerialization(ToolZoomList.Images(1))

        ThirdToolStrip.ImageScalingSize = New Size(IconSize, IconSize)
        MakeObjectButton.Image = CopyBySerialization(ToolZoomList.Images(5))

        FourthToolStrip.ImageScalingSize = New Size(IconSize, IconSize)
        RunningStitchButton.Image = CopyBySerialization(ToolZoomList.Images(4))


        FifthToolStrip.ImageScalingSize = New Size(IconSize, IconSize)
        MakeObjectButton.Image = CopyBySerialization(ToolZoomList.Images(5))

        ' The property-grid strip belongs to the active document, not to TopForm, so only the
        ' current document's strip is rescaled here.
        MyDoc.MyPropertyGridToolStrip.ImageScalingSize = New Size(IconSize, IconSize)
        MyDoc.MoveDownInStitchOrderButton.Image = CopyBySerialization(MyTopForm.ToolZoomList.Images(3))
    End Sub

    Private Sub TraceImageButton_Click(sender As Object, e As EventArgs) Handles TraceImageButton.Click
        ' The NoCheckChange variant is used for this button, as for ActivateCornerButton.
        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub
        If RunHelpVideo("TraceImageButton") Then Exit Sub
        ActivateImageTraceMode()
    End Sub

    ''' <summary>
    ''' Puts the canvas in "TraceImage" mode and looks for an image-bearing graphic object to trace.
    ''' A selected object with ShowImage is preferred. If there is none, the first object with
    ''' ShowImage in list order is used. When neither exists, no dialog opens, but the mode is still
    ''' set and SelectingItems still runs.
    ''' </summary>
    Public Sub ActivateImageTraceMode()
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        DeselectToolBoxes()
        UpdateInstructionStatusBar(My.Resources.TextStep1)
        MyDoc.MyCanvasControl.CurrentMode = "TraceImage"
        MyDoc.MyCanvasControl.LastMode = "TraceImage"
        Dim Found As Boolean = False
        For Each MyObject As GraphicOject In MyDoc.MyCanvasControl.MyGraphicObjects
            If MyObject.Selected = True And MyObject.ShowImage = True Then
                ' The object's position in MyGraphicObjects is used below as the index, whatever
                ' its ID is.
                CurrentIDBeingModified = MyDoc.MyCanvasControl.MyGraphicObjects.FindIndex(Function(G) G Is MyObject)
                Found = True
                Exit For
            End If
        Next
        If Not Found Then
            For Each MyObject As GraphicOject In MyDoc.MyCanvasControl.MyGraphicObjects
                If MyObject.ShowImage = True Then
                    CurrentIDBeingModified = MyDoc.MyCanvasControl.MyGraphicObjects.FindIndex(Function(G) G Is MyObject)
                    Found = True
                    Exit For
                End If
            Next
        End If
        ' The graphic's bounds come from its path points: point 0 gives the left X, point 1 the
        ' right X and top Y, and point 2 the bottom Y. The object's path must therefore hold at
        ' least three points.
        If Found = True Then
            MyTraceImageForm = New TraceImageForm With {
                .MyBitMap = CopyBySerialization(MyDoc.MyCanvasControl.MyGraphicObjects(CurrentIDBeingModified).Image),
                .GraphicLeft = MyDoc.MyCanvasControl.MyGraphicObjects(CurrentIDBeingModified).PathPoints(0).X,
                .GraphicRight = MyDoc.MyCanvasControl.MyGraphicObjects(CurrentIDBeingModified).PathPoints(1).X,
                .GraphicTop = MyDoc.MyCanvasControl.MyGraphicObjects(CurrentIDBeingModified).PathPoints(1).Y,
                .GraphicBottom = MyDoc.MyCanvasControl.MyGraphicObjects(CurrentIDBeingModified).PathPoints(2).Y
            }
            ' Horizontal scale is canvas width divided by bitmap pixel width. For example, left
            ' 100 and right 500 with a 200-pixel-wide bitmap give 400 / 200 = 2.
            MyTraceImageForm.GraphicScaleX = (MyTraceImageForm.GraphicRight - MyTraceImageForm.GraphicLeft) / MyTraceImageForm.MyBitMap.Width
            MyTraceImageForm.UpdateScale()
            ' ShowDialog is modal, so SelectingItems below runs only after the trace dialog has
            ' been closed.
            MyTraceImageForm.ShowDialog()
        End If
        SelectingItems()
    End Sub


    Private Sub MoveXToCenterButton_Click(sender As Object, e As EventArgs) Handles MoveXToCenterButton.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("MoveXToCenterButton") Then Exit Sub
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        ' The MoveByDimensionClass calls run in a fixed order: LoadClass first, then the move with
        ' a value of 0 and False, then CloseClass(True). Afterwards SelectingItems runs, as in the
        ' Y version below.
        Dim DimensionUsed = New MoveByDimensionClass()
        DimensionUsed.LoadClass()
        Dim Value As Single = 0
        DimensionUsed.MoveToXOriginCenter(Value, False)
        DimensionUsed.CloseClass(True)
        SelectingItems()
    End Sub

    Private Sub MoveYToCenterButton_Click(sender As Object, e As EventArgs) Handles MoveYToCenterButton.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        If RunHelpVideo("MoveYToCenterButton") Then Exit Sub
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        Dim DimensionUsed = New MoveByDimensionClass()
        DimensionUsed.LoadClass()
        Dim Value As Single = 0
        DimensionUsed.MoveToYOriginCenter(Value, False)
        DimensionUsed.CloseClass(True)
        SelectingItems()
    End Sub

    Private Sub ActivateCornerButton_Click(sender As Object, e As EventArgs) Handles ActivateCornerButton.Click
        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub
        If RunHelpVideo("ActivateCornerButton") Then Exit Sub
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        ' Toggles the canvas CornerActivated flag and sets the button's checked state to match it.
        ' The NoCheckChange handler variant leaves the check state to this code.
        If MyDoc.MyCanvasControl.CornerActivated Then
            SetButtonChecked("ActivateCornerButton", False)
            MyDoc.MyCanvasControl.CornerActivated = False
        Else
            SetButtonChecked("ActivateCornerButton", True)
            MyDoc.MyCanvasControl.CornerActivated = True
        End If
    End Sub

    Private Sub ExportLetteringSetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExportLetteringSetToolStripMenuItem.Click
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        ' Each comma-separated entry is one scale. If the box is cancelled or left blank, nothing
        ' is exported.
        Dim MyInput As String = InputBox("Enter extension", "Export lettering set", "0.25,0.5,0.75,1,1.5,2,2.5,3")
        ' InputBox returns an empty string on cancel, so the Trim test covers both cancel and a
        ' blank entry.
        If MyInput.Trim() = "" Then Exit Sub
        Dim MyList() As String = Split(MyInput, ",")
        For I As Integer = 0 To MyList.Count - 1
            ' Each entry becomes a file-name suffix with "." passed to
            ' ReplaceCharacterWithCharacter for replacement by "_". The entry text is used as
            ' typed, so any spaces around it also end up in the suffix.
            Dim MyExtension As String = "_" & ReplaceCharacterWithCharacter(MyList(I), ".", "_")
            ' Val reads the leading number and skips spaces. "1.5" gives 1.5, and text that does
            ' not start with a number gives 0.
            Dim LetteringScale As Single = Val(MyList(I))
            ExportThisLetteringSet(MyExtension, LetteringScale)
            ' A full collection is forced, and pending finalizers are waited on, after each
            ' scale's exports and before the next scale starts.
            GC.Collect()
            GC.WaitForPendingFinalizers()
        Next
    End Sub

    ''' <summary>
    ''' Exports one DST file per non-space letter of the first graphic object, at the given scale.
    ''' Only the object at index 0 is used, and only when its stitch type is "Lettering". The method
    ''' reads MyCanvasControl without a null check, so callers must have checked it, as the menu
    ''' handler does. After the loop, that object keeps the last exported letter as its text and
    ''' this scale.
    ''' </summary>
    Public Sub ExportThisLetteringSet(ByVal MyExtension As String, ByVal LetteringScale As Single)
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) Then Exit Sub
        If MyDoc.MyCanvasControl.MyGraphicObjects.Count = 0 Then Exit Sub
        Dim MyGraphic As GraphicOject = MyDoc.MyCanvasControl.MyGraphicObjects(0)
        MyGraphic.LetteringScale = LetteringScale
        If MyGraphic.TypeOfStichLine = "Lettering" Then
            For I As Integer = 0 To MyGraphic.ChildGraphic.Count - 1
                Dim MyChildGraphic As GraphicOject = MyGraphic.ChildGraphic(I)
                ' Child letters equal to a single space are skipped, so no file is written for a
                ' blank character.
                If MyChildGraphic.LetterID <> " " Then
                    MyGraphic.LetteringText = MyChildGraphic.LetterID
                    ' Marks the path and stitches as stale after the text change. The undo-buffer
                    ' update then runs before the design is exported.
                    MyGraphic.PathNeedsUpdate = True
                    MyGraphic.StitchesNeedUpdate = True
                    MyDoc.MyCanvasControl.UpdateUndoBuffer(False, True)
                    Dim NewFileName As String = ReturnAppropiateFileCharacter(MyChildGraphic.LetterID)
                    ' The whole design, ordered by color, is written into CurrentDirectory. For
                    ' example, letter "a" with MyExtension "_0_5" becomes "a___0_5.dst", and "A"
                    ' becomes "A__0_5.dst". An existing file of the same name is passed to
                    ' ExportDSTFile with False.
                    ExportDSTFile(MyDoc.MyCanvasControl.OrderGraphicByColor(MyDoc.MyCanvasControl.MyGraphicObjects, False), AppSettings.Defaults.CurrentDirectory & "\" & NewFileName & MyExtension & ".dst", False)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' File names give upper-case letters one "_" and lower-case letters two ("A" gives "A_", "a"
    ''' gives "a__"), so both cases get separate files even though Windows file names ignore case.
    ''' Quote, apostrophe, colon, semicolon, question mark, slash, backslash, asterisk, angle
    ''' brackets and pipe are replaced by words, since ", :, ?, /, \, *, &lt;, &gt; and | cannot
    ''' appear in Windows file names. Every other character just gets "_" appended.
    ''' </summary>
    Public Function ReturnAppropiateFileCharacter(ByVal LetteringText As String) As String
        Try
            ' Asc reads only the first character, so a longer string is classed by its first
            ' character. Letters keep the whole string plus the suffix. An empty string makes Asc
            ' throw, and the empty Catch then returns it unchanged.
            Dim MyChar As Integer = Asc(LetteringText)
            ' 65 to 90 are the codes of "A" to "Z", and 97 to 122 are those of "a" to "z". These
            ' two ranges produce the one- and two-underscore suffixes.
            If MyChar >= 65 AndAlso MyChar <= 90 Then
                LetteringText += ("_")
            ElseIf MyChar >= 97 AndAlso MyChar <= 122 Then
                LetteringText += ("__")
            ElseIf MyChar = 34 Then
                LetteringText = "DoubleQuote_"
            ElseIf MyChar = 39 Then
                LetteringText = "SingleQuote_"
            ElseIf MyChar = 58 Then
                LetteringText = "Colon_"
            ElseIf MyChar = 59 Then
                LetteringText = "SemiColon_"
            ElseIf MyChar = 63 Then
                LetteringText = "Question_"
            ElseIf MyChar = 47 Then
                LetteringText = "Slash_"
            ElseIf MyChar = 92 Then
                LetteringText = "BackSlash_"
            ElseIf MyChar = 42 Then
                LetteringText = "Asterisk_"
            ElseIf MyChar = 60 Then
                LetteringText = "LessThan_"
            ElseIf MyChar = 62 Then
                LetteringText = "GreaterThan_"
            ElseIf MyChar = 124 Then
                LetteringText = "Pipe_"
            Else
                ' Digits and any punctuation not named above keep their character and get one "_".
                ' For example, "7" gives "7_" and "-" gives "-_".
                LetteringText += ("_")
            End If
        Catch ex As Exception
        End Try
        Return LetteringText
    End Function


    Private Sub QuickToolbarMenu_Click(sender As Object, e As EventArgs) Handles ThirdToolbarMenu.Click
        ' The toolbar's visibility follows the menu item's Checked state on each click, so the
        ' menu and the third strip stay in step.
        ThirdToolStrip.Visible = ThirdToolbarMenu.Checked
    End Sub

    ''' <summary>
    ''' The remaining handlers only pass the sender to AddUsersToToolbar and then delegate to the
    ''' shared command routine. Menu and button variants share a handler through the Handles list.
    ''' </summary>
    Private Sub RunningStitchButton_Click(sender As Object, e As EventArgs) Handles RunningStitchButton.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        RunningStitchMenuQuick()
    End Sub

    Private Sub AutomaticSatinButton_Click(sender As Object, e As EventArgs) Handles AutomaticSatinButton.Click, AutomaticSatinMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        AutomaticSatin()
    End Sub


    Private Sub ManualSatinButton_Click(sender As Object, e As EventArgs) Handles ManualSatinButton.Click, ManualSatinMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        ManualSatin()
    End Sub

    Private Sub FillUnderlayButton_Click(sender As Object, e As EventArgs) Handles FillUnderlayButton.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        AddFillUnderlay()
    End Sub

    Private Sub FillTopStichesButton_Click(sender As Object, e As EventArgs) Handles FillTopStichesButton.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        AddFillTopStitches()
    End Sub

    Private Sub LetteringButton_Click(sender As Object, e As EventArgs) Handles LetteringButton.Click, LetteringMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub
        LetteringQuickMenu()
    End Sub

End Class
