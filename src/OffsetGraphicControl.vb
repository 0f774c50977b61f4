''' <summary>
''' Builds offset outlines of copied graphics on the active document's canvas, then keeps them or
''' discards them. LoadMe copies graphics, shows this panel, suspends stitch generation and loads
''' the saved offset defaults into the controls; UpdateVariables writes the controls back to
''' AppSettings.Defaults. PreviewUpdate deletes earlier generated objects, rebuilds the offsets
''' through OffsetGprahicsPreview and sets GraphicsCreated, so OkOperation does not generate them a
''' second time. OK and Cancel both finish in CloseMe, which saves the settings, re-enables stitch
''' generation and redraws the canvas.
''' </summary>
Public Class OffsetGraphicControl
    ''' <summary>
    ''' True once a preview has put offset objects on the canvas; LoadMe resets it, and OkOperation
    ''' only generates offsets while it is still False.
    ''' </summary>
    Private GraphicsCreated As Boolean = False
    ''' <summary>
    ''' Width and height kept free for this panel: LoadMe lowers a splitter distance that leaves
    ''' less room than this. For example, with SplitContainer1 1000 wide and distance 900, the
    ''' distance becomes 1000 - 216 = 784.
    ''' </summary>
    Public XDimension As Integer = 216
    Public YDimension As Integer = 205
    Public LastMouseClickPoint As New PointF(0, 0)
    Public Sub LoadMe()
        GraphicsCreated = False

        Dim TheDrawing As MyDocument = DirectCast(MyTopForm.ActiveMdiChild, MyDocument)
        If Not IsNothing(TheDrawing) Then
            ' Runs before the panel is set up; the preview loops later read their source graphics
            ' from My.Forms.TopForm.MyCutCopyPasteGraphic.
            Call MyTopForm.CopyGraphics()
            SetPropertyControls("MyOffsetGraphicControl")
            ' Stitch generation stays off while the panel is open; CloseMe turns it back on.
            TheDrawing.MyCanvasControl.SupressStitchGeneration = True
            UpdateInstructionStatusBar(My.Resources.OffsetGraphicMode)

            ' Any exception from setting a splitter distance is swallowed, and the layout is left
            ' as it was.
            Try
                If TheDrawing.SplitContainer1.SplitterDistance > (TheDrawing.SplitContainer1.Width - XDimension) Then
                    TheDrawing.SplitContainer1.SplitterDistance = TheDrawing.SplitContainer1.Width - XDimension
                End If
                If TheDrawing.SplitContainer2.SplitterDistance > (TheDrawing.SplitContainer2.Height - YDimension) Then
                    TheDrawing.SplitContainer2.SplitterDistance = TheDrawing.SplitContainer2.Height - YDimension
                End If
            Catch ex As Exception
            End Try

            UpdateMe()

        End If

    End Sub

    Public Sub CloseMe()
        Try
            Dim TheDrawing As MyDocument = DirectCast(MyTopForm.ActiveMdiChild, MyDocument)
            If IsNothing(TheDrawing) Then
                Exit Sub
            End If
            UpdateVariables()
            TheDrawing.MyCanvasControl.SupressStitchGeneration = False
            TheDrawing.MyCanvasControl.UpdateGrid = True
            TheDrawing.MyCanvasControl.RedrawObjectsOnTheCanvas(True)
            SetPropertyControls("MyPropertyGrid")
            MyTopForm.SelectingItems()
        Catch ex As Exception
        End Try
    End Sub
    Public Sub UpdateMe()
        OffsetTextBox.Text = CStr(AppSettings.Defaults.Offset)
        ' 0, 1 and 2 select inside, outside and both; any other value leaves the radio buttons
        ' unchanged.
        If AppSettings.Defaults.InsideOutSideBothOffset = 0 Then
            InsideRadioButton.Checked = True
        End If
        If AppSettings.Defaults.InsideOutSideBothOffset = 1 Then
            OutsideRadioButton.Checked = True
        End If
        If AppSettings.Defaults.InsideOutSideBothOffset = 2 Then
            BothRadioButton.Checked = True
        End If

    End Sub

    Public Sub UpdateVariables()
        ' Val reads only a leading number, so "2.5mm" gives 2.5 and text with no leading number
        ' gives 0.
        AppSettings.Defaults.Offset = CSng(Val(OffsetTextBox.Text))

        ' If no radio button is checked, the stored direction keeps its old value.
        If InsideRadioButton.Checked = True Then
            AppSettings.Defaults.InsideOutSideBothOffset = 0
        End If
        If OutsideRadioButton.Checked = True Then
            AppSettings.Defaults.InsideOutSideBothOffset = 1
        End If
        If BothRadioButton.Checked = True Then
            AppSettings.Defaults.InsideOutSideBothOffset = 2
        End If
    End Sub
    Public Sub OKButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OKButton.Click
        OkOperation()
    End Sub
    Public Sub OkOperation()

        Dim TheDrawing As MyDocument = DirectCast(MyTopForm.ActiveMdiChild, MyDocument)
        If IsNothing(TheDrawing) Then
            Exit Sub
        End If

        ' After a preview, OK keeps the objects already drawn instead of generating a second set.
        If GraphicsCreated = False Then
            UpdateVariables()
            If InsideRadioButton.Checked = True Then
                OffsetGprahicsPreview(True)
            End If
            If OutsideRadioButton.Checked = True Then
                OffsetGprahicsPreview(False)
            End If
            If BothRadioButton.Checked = True Then
                ' Both runs an inside pass and then an outside pass, so each source graphic gets
                ' two offsets.
                OffsetGprahicsPreview(True)
                OffsetGprahicsPreview(False)
            End If

        End If
        TheDrawing.MyCanvasControl.UpdateUndoBuffer(True, True)

        CloseMe()
    End Sub
    Public Sub OffsetGprahicsPreview(ByVal IsInside As Boolean)
        Dim TheDrawing As MyDocument = DirectCast(MyTopForm.ActiveMdiChild, MyDocument)
        If IsNothing(TheDrawing) Then
            Exit Sub
        End If

        For Index = 0 To My.Forms.TopForm.MyCutCopyPasteGraphic.Count - 1 Step 1
            ' Each pass works on the object returned by CopyClass, not on the list entry itself.
            Dim TheGraphicCopy As GraphicOject = CopyClass(My.Forms.TopForm.MyCutCopyPasteGraphic(Index))
            OffsetThisGraphicInstance(TheDrawing.MyCanvasControl.MyGraphicObjects, TheGraphicCopy, IsInside)
            ' Added and intersection children follow the parent's direction, and holes get the
            ' opposite one. A child with none of these flags is skipped, and a hole that is also
            ' added or an intersection is offset twice.
            For Each tgco As GraphicOject In TheGraphicCopy.ChildGraphic
                If tgco.IsAdded Or tgco.IsIntersection Then
                    OffsetThisGraphicInstance(TheDrawing.MyCanvasControl.MyGraphicObjects, tgco, IsInside)
                End If
                If tgco.IsHole Then
                    OffsetThisGraphicInstance(TheDrawing.MyCanvasControl.MyGraphicObjects, tgco, Not IsInside)
                End If
            Next
        Next

    End Sub

    Private Sub PreviewButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PreviewButton.Click
        PreviewUpdate()
    End Sub
    Public Sub PreviewUpdate()
        Dim TheDrawing As MyDocument = DirectCast(MyTopForm.ActiveMdiChild, MyDocument)
        If IsNothing(TheDrawing) Then
            Exit Sub
        End If

        UpdateVariables()
        ' Runs before regenerating, so that repeated previews do not pile up on each other.
        MyTopForm.DeleteGraphObjects(False)

        If InsideRadioButton.Checked = True Then
            OffsetGprahicsPreview(True)
        End If
        If OutsideRadioButton.Checked = True Then
            OffsetGprahicsPreview(False)
        End If
        If BothRadioButton.Checked = True Then
            OffsetGprahicsPreview(True)
            OffsetGprahicsPreview(False)
        End If
        ' The preview passes False as its first undo argument, while OkOperation passes True.
        TheDrawing.MyCanvasControl.UpdateUndoBuffer(False, True)

        GraphicsCreated = True

    End Sub

    Public Sub UpdateMyLocalCurrentDocument()
        Dim TheDrawing As MyDocument = DirectCast(MyTopForm.ActiveMdiChild, MyDocument)
        If Not IsNothing(TheDrawing) Then
            ' Flags every object's path for a rebuild before the full redraw.
            For Each mygraphic In TheDrawing.MyCanvasControl.MyGraphicObjects
                mygraphic.PathNeedsUpdate = True
            Next

            TheDrawing.MyCanvasControl.UpdateGrid = True
            TheDrawing.MyCanvasControl.RedrawObjectsOnTheCanvas(True)
        End If
    End Sub

    ''' <summary>
    ''' Makes sure a preview exists, copies graphics again with True, then rebuilds the preview from
    ''' that new copy.
    ''' </summary>
    Private Sub AddOneButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddOneButton.Click
        Dim TheDrawing As MyDocument = DirectCast(MyTopForm.ActiveMdiChild, MyDocument)
        If IsNothing(TheDrawing) Then
            Exit Sub
        End If
        If GraphicsCreated = False Then
            PreviewUpdate()
        End If

        Call MyTopForm.CopyGraphics(True)
        PreviewUpdate()

    End Sub
    ''' <summary>
    ''' Redraws the canvas whenever the panel moves.
    ''' </summary>
    Private Sub OffsetGraphicForm_Move(sender As Object, e As EventArgs) Handles Me.Move
        Dim TheDrawing As MyDocument = DirectCast(MyTopForm.ActiveMdiChild, MyDocument)
        If IsNothing(TheDrawing) Then
            Exit Sub
        End If
        TheDrawing.MyCanvasControl.RedrawObjectsOnTheCanvas(True)
    End Sub

    Private Sub CancelButton_Click(sender As Object, e As EventArgs) Handles CancelButton.Click
        ' Cancel removes the generated objects with True. CloseMe still saves the current control
        ' values as defaults.
        MyTopForm.DeleteGraphObjects(True)
        CloseMe()
    End Sub

    Private Sub ChoosePointButton_Click(sender As Object, e As EventArgs) Handles ChoosePointButton.Click
        Dim TheDrawing As MyDocument = DirectCast(MyTopForm.ActiveMdiChild, MyDocument)
        If IsNothing(TheDrawing) Then
            Exit Sub
        End If
        ' Saves the settings first, so the canvas's point-selection mode sees the current offset
        ' values.
        UpdateVariables()
        ' Starts the canvas's multi-step "SelectOffset" mode at its first step.
        TheDrawing.MyCanvasControl.MultiStepIndex = 0
        TheDrawing.MyCanvasControl.CurrentMode = "SelectOffset"
        UpdateInstructionStatusBar(My.Resources.SelectOffsetPoint1)
    End Sub
    Private Sub HelpVideoButton_Click(sender As Object, e As EventArgs) Handles HelpVideoButton.Click
        MyTopForm.HelpVideoSelected = True
        MyTopForm.RunHelpVideo("OffsetGraphicControl")
    End Sub
End Class
