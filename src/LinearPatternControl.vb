' Repeats the copied selection over a two-direction grid of offsets on the active document's
' canvas. LoadMe copies each selected object's stitch line points into MyStitchLineGraphic, puts
' the canvas into the pattern mode and suppresses stitch generation. PreviewUpdate, the preset
' buttons and the Enter key only rebuild an outline in the canvas's PatternGraphicsPath. Settings
' move through StartUp.AppSettings.LinearPattern: UpdateMe writes them into the text boxes and
' UpdateVariables reads them back. CloseMe, reached from OK or Cancel, restores stitch generation
' and, unless GraphicsCreated is True, calls PatternOjects to paste one copy per grid cell.
Imports System.Drawing.Drawing2D
Imports EmbroideryWare
Public Class LinearPatternControl
    ''' <summary>
    ''' When True, CloseMe skips PatternOjects. Only Cancel sets it True, after deleting objects;
    ''' LoadMe and PreviewUpdate reset it to False.
    ''' </summary>
    Dim GraphicsCreated As Boolean = False
    ''' <summary>
    ''' One PointFList per copied object, holding that object's stitch line points; only the preview
    ''' draws from it.
    ''' </summary>
    Public MyStitchLineGraphic As New List(Of PointFList)
    ''' <summary>
    ''' Filled by GetMaxRectangle in LoadMe from the copied point lists.
    ''' </summary>
    Public MyMaxRec As RectangleF = New RectangleF
    ''' <summary>
    ''' Width in pixels that LoadMe keeps free right of SplitContainer1's splitter: with a width of
    ''' 1000 and the splitter at 800, it moves to 719.
    ''' </summary>
    Public XDimension As Integer = 281
    ''' <summary>
    ''' Height kept free below SplitContainer2's splitter, applied the same way as XDimension.
    ''' </summary>
    Public YDimension As Integer = 410

    Public Sub LoadMe()
        Dim MyBox As MyDocument
        ' With no open document this is Nothing and the method does nothing.
        MyBox = StartUp.MyTopForm.ActiveMdiChild
        If Not IsNothing(MyBox) Then

            Try
                ' Runs before the loop below reads TopForm.MyCutCopyPasteGraphic.
                StartUp.MyTopForm.CopyGraphics()
                MyStitchLineGraphic.Clear()
                For I = 0 To TopForm.MyCutCopyPasteGraphic.Count - 1
                    MyStitchLineGraphic.Add(New PointFList)
                    ' Point lists are stored in the same order as the clipboard entries.
                    MyStitchLineGraphic.Last.MyPoints = CopyClass(TopForm.MyCutCopyPasteGraphic(I).StichLinePoints)
                Next
                MyBox.MyCanvasControl.GetMaxRectangle(MyStitchLineGraphic, MyMaxRec)
                MyBox.MyCanvasControl.CurrentMode = "LinearPatternMode"
                UpdateInstructionStatusBar(My.Resources.LinearPatternMode)
                SetPropertyControls("MyLinearPatternControl")
                ' Stays off while the tool is open; CloseMe turns it back on.
                MyBox.MyCanvasControl.SupressStitchGeneration = True
                ' Cleared so that a later OK actually pastes the pattern.
                GraphicsCreated = False
                ' Setting an out-of-range SplitterDistance throws, and this inner Try lets
                ' UpdateMe still run when the panel is too small.
                Try
                    If MyBox.SplitContainer1.SplitterDistance > (MyBox.SplitContainer1.Width - XDimension) Then MyBox.SplitContainer1.SplitterDistance = (MyBox.SplitContainer1.Width - XDimension)
                    If MyBox.SplitContainer2.SplitterDistance > (MyBox.SplitContainer2.Height - YDimension) Then MyBox.SplitContainer2.SplitterDistance = (MyBox.SplitContainer2.Height - YDimension)
                Catch ex As Exception
                End Try
                UpdateMe()
            Catch ex As Exception
            End Try
        End If


    End Sub
    Public Sub CloseMe()
        Dim MyBox As MyDocument
        MyBox = StartUp.MyTopForm.ActiveMdiChild

        If Not IsNothing(MyBox) Then
            Try
                MyBox.MyCanvasControl.SupressStitchGeneration = False
                ' Cancel sets GraphicsCreated first, so cancelling never pastes copies.
                If GraphicsCreated = False Then
                    PatternOjects()
                End If
                For Each GraphicObject In MyBox.MyCanvasControl.MyGraphicObjects

                    If GraphicObject.Selected = True Then
                        MyBox.MyCanvasControl.SetGraphicUpdateFlags(GraphicObject)
                    End If
                Next
                ' Run after the update flags are set on selected objects, so the undo state
                ' includes them.
                MyBox.MyCanvasControl.UpdateUndoBuffer(True, True)

                SetPropertyControls("MyPropertyGrid")
                StartUp.MyTopForm.SelectingItems()
                ' Clears the preview outline before the canvas redraws.
                MyBox.MyCanvasControl.PatternGraphicsPath.Reset()
                MyBox.MyCanvasControl.UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
            Catch ex As Exception

            End Try


        End If
    End Sub
    ''' <summary>
    ''' Settings are converted to text implicitly; Refresh repaints the panel with the new values.
    ''' </summary>
    Public Sub UpdateMe()

        Direction1NumberTextBox.Text = StartUp.AppSettings.LinearPattern.Direction1Number
        Direction1SpacingTextBox.Text = StartUp.AppSettings.LinearPattern.Direction1Spacing
        Direction1AngleTextBox.Text = StartUp.AppSettings.LinearPattern.Direction1Angle

        Direction2NumberTextBox.Text = StartUp.AppSettings.LinearPattern.Direction2Number
        Direction2SpacingTextBox.Text = StartUp.AppSettings.LinearPattern.Direction2Spacing
        Direction2AngleTextBox.Text = StartUp.AppSettings.LinearPattern.Direction2Angle
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Val reads only the leading number: "12mm" gives 12 and "abc" gives 0. A count of 0 makes the
    ''' pattern loops run no times.
    ''' </summary>
    Public Sub UpdateVariables()

        StartUp.AppSettings.LinearPattern.Direction1Number = Val(Direction1NumberTextBox.Text)
        StartUp.AppSettings.LinearPattern.Direction1Spacing = Val(Direction1SpacingTextBox.Text)
        StartUp.AppSettings.LinearPattern.Direction1Angle = Val(Direction1AngleTextBox.Text)

        StartUp.AppSettings.LinearPattern.Direction2Number = Val(Direction2NumberTextBox.Text)
        StartUp.AppSettings.LinearPattern.Direction2Spacing = Val(Direction2SpacingTextBox.Text)
        StartUp.AppSettings.LinearPattern.Direction2Angle = Val(Direction2AngleTextBox.Text)

    End Sub
    Public Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click
        ' Saved before CloseMe because PatternOjects reads the counts and spacings from the
        ' settings.
        UpdateVariables()

        CloseMe()
    End Sub
    ''' <summary>
    ''' Pastes one copy per grid cell. Cell (I, J) is offset by (I-1) steps along direction 1 plus
    ''' (J-1) steps along direction 2. Angles come straight from the text boxes; spacings and counts
    ''' come from the settings.
    ''' </summary>
    Public Sub PatternOjects()
        Dim INCX As Single = 0
        Dim incy As Single = 0
        Dim INCX2 As Single = 0
        Dim incy2 As Single = 0
        ' Degrees to radians by /360*2π. An angle of 90 with spacing 10 gives vx≈0 and vY=10, one
        ' step straight along +Y.
        Dim vx As Single = Math.Cos(Val(Direction1AngleTextBox.Text) / 360 * (2 * System.Math.PI)) * StartUp.AppSettings.LinearPattern.Direction1Spacing
        Dim vY As Single = Math.Sin(Val(Direction1AngleTextBox.Text) / 360 * (2 * System.Math.PI)) * StartUp.AppSettings.LinearPattern.Direction1Spacing

        Dim vx2 As Single = Math.Cos(Val(Direction2AngleTextBox.Text) / 360 * (2 * System.Math.PI)) * StartUp.AppSettings.LinearPattern.Direction2Spacing
        Dim vY2 As Single = Math.Sin(Val(Direction2AngleTextBox.Text) / 360 * (2 * System.Math.PI)) * StartUp.AppSettings.LinearPattern.Direction2Spacing
        For I = 1 To StartUp.AppSettings.LinearPattern.Direction1Number

            For J = 1 To StartUp.AppSettings.LinearPattern.Direction2Number
                ' Cell (1,1) has offset zero and is the original selection, so it is skipped.
                ' Counts 2 and 3 give 5 pastes.
                If Not (J = 1 And I = 1) Then
                    StartUp.MyTopForm.Paste(INCX + INCX2, incy + incy2)
                End If
                ' Incremented after the paste, so the first column of each row uses no direction 2
                ' offset.
                INCX2 = INCX2 + vx2
                incy2 = incy2 + vY2
            Next
            INCX = INCX + vx
            incy = incy + vY

            ' Reset so each row starts again at the direction 1 offset alone.
            INCX2 = 0
            incy2 = 0
        Next


    End Sub
    ''' <summary>
    ''' Builds the same grid as PatternOjects but only as outline figures in PatternGraphicsPath,
    ''' without creating objects.
    ''' </summary>
    Public Sub PatternOjectsPlusStitches(MyCanvasControl As CanvasControl)
        ' Rewrites the text boxes from the settings first, so the angles read from them match the
        ' stored values.
        UpdateMe()

        Dim INCX As Single = 0
        Dim incy As Single = 0
        Dim INCX2 As Single = 0
        Dim incy2 As Single = 0

        Dim vx As Single = Math.Cos(Val(Direction1AngleTextBox.Text) / 360 * (2 * System.Math.PI)) * StartUp.AppSettings.LinearPattern.Direction1Spacing
        Dim vY As Single = Math.Sin(Val(Direction1AngleTextBox.Text) / 360 * (2 * System.Math.PI)) * StartUp.AppSettings.LinearPattern.Direction1Spacing

        Dim vx2 As Single = Math.Cos(Val(Direction2AngleTextBox.Text) / 360 * (2 * System.Math.PI)) * StartUp.AppSettings.LinearPattern.Direction2Spacing
        Dim vY2 As Single = Math.Sin(Val(Direction2AngleTextBox.Text) / 360 * (2 * System.Math.PI)) * StartUp.AppSettings.LinearPattern.Direction2Spacing
        MyCanvasControl.PatternGraphicsPath.Reset()

        ' The original shapes are added untranslated as separate figures, standing in for cell
        ' (1,1).
        For S = 0 To MyStitchLineGraphic.Count - 1
            MyCanvasControl.PatternGraphicsPath.StartFigure()
            MyCanvasControl.PatternGraphicsPath.AddLines(MyStitchLineGraphic(S).MyPoints.ToArray)

        Next

        For I = 1 To StartUp.AppSettings.LinearPattern.Direction1Number

            For J = 1 To StartUp.AppSettings.LinearPattern.Direction2Number

                If Not (J = 1 And I = 1) Then
                    For S = 0 To MyStitchLineGraphic.Count - 1
                        ' Each copied point list is shifted by the cell's accumulated offset, the
                        ' same sum PatternOjects passes to Paste.
                        Dim MyLinePointFs = TranslatePoints(MyStitchLineGraphic(S).MyPoints.ToArray, INCX + INCX2, incy + incy2)
                        MyCanvasControl.PatternGraphicsPath.StartFigure()
                        MyCanvasControl.PatternGraphicsPath.AddLines(MyLinePointFs.ToArray)

                    Next
                End If
                INCX2 = INCX2 + vx2
                incy2 = incy2 + vY2
            Next
            INCX = INCX + vx
            incy = incy + vY

            INCX2 = 0
            incy2 = 0
        Next

        ' Translate then Scale both prepend by default, so points are scaled first: with zoom 2
        ' and canvas start (50,30), design point (10,5) maps to (70,40).
        Dim m As New Matrix()

        m.Translate(MyCanvasControl.CanvasStartX, MyCanvasControl.CanvasStartY)
        m.Scale(MyCanvasControl.CurrentZoomValue, MyCanvasControl.CurrentZoomValue)
        MyCanvasControl.PatternGraphicsPath.Transform(m)
        m.Dispose()
    End Sub
    Public Sub UpdateButton_Click(sender As Object, e As EventArgs) Handles PreviewButton.Click
        PreviewUpdate()
    End Sub
    ''' <summary>
    ''' Saves the boxes, rebuilds the outline and flags the selected objects for update.
    ''' GraphicsCreated is reset, so OK still pastes afterwards.
    ''' </summary>
    Public Sub PreviewUpdate()
        Dim MyBox As MyDocument
        MyBox = StartUp.MyTopForm.ActiveMdiChild
        If Not IsNothing(MyBox) Then
            UpdateVariables()
            PatternOjectsPlusStitches(MyBox.MyCanvasControl)
            For Each GraphicObject In MyBox.MyCanvasControl.MyGraphicObjects

                If GraphicObject.Selected = True Then
                    MyBox.MyCanvasControl.SetGraphicUpdateFlags(GraphicObject)
                End If
            Next
            MyBox.MyCanvasControl.UpdateUndoBuffer(False, True)
            GraphicsCreated = False

        End If

    End Sub


    Public Sub SquarePatternButton_Click(sender As Object, e As EventArgs) Handles SquarePatternButton.Click
        ' Numbers assigned to Text become "0" and "90"; direction 2 takes direction 1's spacing
        ' for an even grid.
        Direction1AngleTextBox.Text = 0
        Direction2AngleTextBox.Text = 90
        Direction2SpacingTextBox.Text = Direction1SpacingTextBox.Text
        PreviewUpdate()
    End Sub

    Public Sub DiamondPatternButton_Click(sender As Object, e As EventArgs) Handles DiamondPatternButton.Click
        ' Same as the square preset but turned 45 degrees, with 135 for direction 2.
        Direction1AngleTextBox.Text = 45
        Direction2AngleTextBox.Text = 135
        Direction2SpacingTextBox.Text = Direction1SpacingTextBox.Text
        PreviewUpdate()
    End Sub

    ''' <summary>
    ''' Saves the current values and hands control to the canvas through a mode string. The four
    ''' buttons below differ only in the mode name they set.
    ''' </summary>
    Public Sub DynamicSpacingD1Button_Click(sender As Object, e As EventArgs) Handles DynamicSpacingD1Button.Click
        Dim MyBox As MyDocument
        MyBox = StartUp.MyTopForm.ActiveMdiChild
        If Not IsNothing(MyBox) Then
            UpdateVariables()
            MyBox.MyCanvasControl.CurrentMode = "DynamicSpacingD1"
            UpdateInstructionStatusBar(My.Resources.LinearPatternPickPointMulti)
        End If
    End Sub
    Public Sub DynamicSpacingD2Button_Click(sender As Object, e As EventArgs) Handles DynamicSpacingD2Button.Click
        Dim MyBox As MyDocument
        MyBox = StartUp.MyTopForm.ActiveMdiChild
        If Not IsNothing(MyBox) Then
            UpdateVariables()
            MyBox.MyCanvasControl.CurrentMode = "DynamicSpacingD2"
            UpdateInstructionStatusBar(My.Resources.LinearPatternPickPointMulti)
        End If
    End Sub
    Public Sub DynamicSpacingBothButton_Click(sender As Object, e As EventArgs) Handles DynamicSpacingBothButton.Click
        Dim MyBox As MyDocument
        MyBox = StartUp.MyTopForm.ActiveMdiChild
        If Not IsNothing(MyBox) Then
            UpdateVariables()
            MyBox.MyCanvasControl.CurrentMode = "DynamicSpacingBoth"
            UpdateInstructionStatusBar(My.Resources.LinearPatternPickPointMulti)
        End If
    End Sub
    Public Sub DynamicSpacingD1DriveD2Button_Click(sender As Object, e As EventArgs) Handles DynamicSpacingD1DrivesD2Button.Click
        Dim MyBox As MyDocument
        MyBox = StartUp.MyTopForm.ActiveMdiChild
        If Not IsNothing(MyBox) Then
            UpdateVariables()
            MyBox.MyCanvasControl.CurrentMode = "DynamicSpacingD1DrivesD2"
            UpdateInstructionStatusBar(My.Resources.LinearPatternPickPointMulti)
        End If

    End Sub
    Public Sub DynamicSpacingD1DriveNegativeD2Button_Click(sender As Object, e As EventArgs) Handles DynamicSpacingD1DrivesNegativeD2Button.Click
        Dim MyBox As MyDocument
        MyBox = StartUp.MyTopForm.ActiveMdiChild
        If Not IsNothing(MyBox) Then
            UpdateVariables()
            MyBox.MyCanvasControl.CurrentMode = "DynamicSpacingD1DrivesNegativeD2"
            UpdateInstructionStatusBar(My.Resources.LinearPatternPickPointMulti)
        End If

    End Sub

    Private Sub Direction2AngleTextBox_KeyDown(sender As Object, e As KeyEventArgs) Handles Direction2AngleTextBox.KeyDown
        ' Enter in any of the six boxes previews at once; the other keys are left to the box.
        If e.KeyCode = Keys.Enter Then
            PreviewUpdate()
        End If
    End Sub

    Private Sub Direction1NumberTextBox_KeyDown(sender As Object, e As KeyEventArgs) Handles Direction1NumberTextBox.KeyDown
        If e.KeyCode = Keys.Enter Then
            PreviewUpdate()
        End If
    End Sub

    Private Sub Direction1SpacingTextBox_KeyDown(sender As Object, e As KeyEventArgs) Handles Direction1SpacingTextBox.KeyDown
        If e.KeyCode = Keys.Enter Then
            PreviewUpdate()
        End If
    End Sub

    Private Sub Direction1AngleTextBox_KeyDown(sender As Object, e As KeyEventArgs) Handles Direction1AngleTextBox.KeyDown
        If e.KeyCode = Keys.Enter Then
            PreviewUpdate()
        End If
    End Sub

    Private Sub Direction2NumberTextBox_KeyDown(sender As Object, e As KeyEventArgs) Handles Direction2NumberTextBox.KeyDown
        If e.KeyCode = Keys.Enter Then
            PreviewUpdate()
        End If
    End Sub

    Private Sub Direction2SpacingTextBox_KeyDown(sender As Object, e As KeyEventArgs) Handles Direction2SpacingTextBox.KeyDown
        If e.KeyCode = Keys.Enter Then
            PreviewUpdate()
        End If
    End Sub

    Private Sub CancelButton_Click(sender As Object, e As EventArgs) Handles CancelButton.Click
        ' Deletes before the flag is set, and the flag must be set before CloseMe so nothing is
        ' pasted.
        StartUp.MyTopForm.DeleteGraphObjects(True)
        GraphicsCreated = True
        CloseMe()
    End Sub

    Private Sub HelpVideoButton_Click(sender As Object, e As EventArgs) Handles HelpVideoButton.Click
        ' Flag is set before RunHelpVideo is called with this control's name.
        StartUp.MyTopForm.HelpVideoSelected = True
        StartUp.MyTopForm.RunHelpVideo("LinearPatternControl")
    End Sub
End Class
