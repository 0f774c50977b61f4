' Hosts the panel that repeats the copied selection around a circle, first as a stitch-line
' preview and then as real canvas objects. LoadMe snapshots the selection's stitch lines and
' bounding box, and puts the canvas in circular-pattern mode. PreviewUpdate and the Enter key in
' any field save the text boxes to the shared CircularPattern settings, then redraw the preview
' path. OK runs CloseMe, which adds the rotated copies. Cancel deletes graphics and sets
' GraphicsCreated so that CloseMe adds nothing. Both paths restore normal stitch generation, the
' property grid and the redraw.
Option Strict Off
Option Explicit On

Imports EmbroideryWare

Public Class CircularPatternControl

    ''' <summary>
    ''' When True, CloseMe skips adding the copies. Only CancelButton_Click sets it True; LoadMe and
    ''' PreviewUpdate reset it to False.
    ''' </summary>
    Public GraphicsCreated As Boolean = False
    ''' <summary>
    ''' One point list per entry of MyCutCopyPasteGraphic, in the same order.
    ''' PatternOjectsPlusStitches indexes this list with that collection's count, so both must keep
    ''' the same length.
    ''' </summary>
    Public MyStitchLineGraphic As New List(Of PointFList)
    ''' <summary>
    ''' Bounding box of the snapshotted stitch lines. UpdateMe takes its centre as the graphic
    ''' position used by UpdateVariables.
    ''' </summary>
    Public MyMaxRec As New RectangleF
    ''' <summary>
    ''' Minimum width and height kept free for the panel. LoadMe uses them to limit the splitter
    ''' distances.
    ''' </summary>
    Public XDimension As Integer = 242
    Public YDimension As Integer = 433

    Public Sub LoadMe()

        ' The active MDI child may not be a document; when the cast yields Nothing, the whole
        ' setup is skipped.
        Dim MyDocument = CType(StartUp.MyTopForm.ActiveMdiChild, MyDocument)

        If Not IsNothing(MyDocument) Then
            Try

                GraphicsCreated = False

                ' Refreshes MyCutCopyPasteGraphic from the current selection. The stitch snapshot
                ' below and both pattern routines read that collection.
                StartUp.MyTopForm.CopyGraphics()

                MyStitchLineGraphic.Clear()
                For I = 0 To My.Forms.TopForm.MyCutCopyPasteGraphic.Count - 1
                    MyStitchLineGraphic.Add(New PointFList)
                    ' CopyClass gives each entry its own point list, so later rotations do not
                    ' change the source graphic's stitch points.
                    MyStitchLineGraphic.Last.MyPoints = CopyClass(My.Forms.TopForm.MyCutCopyPasteGraphic.Item(I).StichLinePoints)
                Next

                MyDocument.MyCanvasControl.GetMaxRectangle(MyStitchLineGraphic, MyMaxRec)

                MyDocument.MyCanvasControl.CurrentMode = "CircularPatternMode"
                Misc.UpdateInstructionStatusBar(My.Resources.CircularPatternMode)
                Misc.SetPropertyControls("MyCircularPatternControl")
                ' Stitch generation stays off while the preview is live. CloseMe turns it back on
                ' before it adds the copies.
                MyDocument.MyCanvasControl.SupressStitchGeneration = True

                Try
                    ' Shrinks the splitter only when it would leave less than XDimension pixels.
                    ' For example, with a width of 1000 and a distance of 900, the distance
                    ' becomes 758. Failures here are ignored so that the rest of the setup still
                    ' runs.
                    If MyDocument.SplitContainer1.SplitterDistance > (MyDocument.SplitContainer1.Width - XDimension) Then
                        MyDocument.SplitContainer1.SplitterDistance = (MyDocument.SplitContainer1.Width - XDimension)
                    End If

                    If MyDocument.SplitContainer2.SplitterDistance > (MyDocument.SplitContainer2.Height - YDimension) Then
                        MyDocument.SplitContainer2.SplitterDistance = (MyDocument.SplitContainer2.Height - YDimension)
                    End If
                Catch ex As Exception
                End Try

                UpdateMe()

            Catch ex As Exception
            End Try
        End If

    End Sub

    Public Sub CloseMe()
        Dim MyDocument = CType(StartUp.MyTopForm.ActiveMdiChild, MyDocument)

        If Not IsNothing(MyDocument) Then
            Try
                ' Re-enabled before PatternOjects, so the added copies are handled with stitch
                ' generation on.
                MyDocument.MyCanvasControl.SupressStitchGeneration = False

                ' OK reaches this with GraphicsCreated False and commits the copies. Cancel sets
                ' it True first, so nothing is added.
                If GraphicsCreated = False Then
                    UpdateVariables()
                    PatternOjects(MyDocument.MyCanvasControl)
                End If

                ' Copies added by PatternOjects are marked Selected, so this loop flags them along
                ' with the originals for update.
                For Each MyGraphicObject In MyDocument.MyCanvasControl.MyGraphicObjects
                    If MyGraphicObject.Selected = True Then
                        MyDocument.MyCanvasControl.SetGraphicUpdateFlags(MyGraphicObject)
                    End If
                Next

                MyDocument.MyCanvasControl.UpdateUndoBuffer(True, True)
                Misc.SetPropertyControls("MyPropertyGrid")
                StartUp.MyTopForm.SelectingItems()
                ' Clears the preview figures that PatternOjectsPlusStitches drew.
                MyDocument.MyCanvasControl.PatternGraphicsPath.Reset()
                MyDocument.MyCanvasControl.UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
            Catch ex As Exception
            End Try
        End If

    End Sub

    Public Sub UpdateMe()

        ' Canvas Y grows downward, so the centre's Y is negated for display. For example, a box
        ' from Top -60 to Bottom -20 shows Y = 40.
        GraphicXTextBox.Text = Format((MyMaxRec.Left + MyMaxRec.Right) / 2, "0")
        GraphicYTextBox.Text = Format(-(MyMaxRec.Top + MyMaxRec.Bottom) / 2, "0")

        RadiusTextBox.Text = StartUp.AppSettings.CircularPattern.Radius
        StartAngleTextBox.Text = StartUp.AppSettings.CircularPattern.StartAngle
        XTextBox.Text = StartUp.AppSettings.CircularPattern.X
        YTextBox.Text = StartUp.AppSettings.CircularPattern.Y

        NumberTextBox.Text = StartUp.AppSettings.CircularPattern.Number
        TotalAngleTextBox.Text = StartUp.AppSettings.CircularPattern.TotalAngle
        AngleBetweenTextBox.Text = StartUp.AppSettings.CircularPattern.AngleBetween

        ' ArcOrCenter 0 means the arc fields (radius and start angle) are editable. 1 means the
        ' centre fields (X and Y) are editable.
        If StartUp.AppSettings.CircularPattern.ArcOrCenter = 0 Then
            ArcRadioButton.Checked = True
            ArcGroupBox.Enabled = True
            CenterGroupBox.Enabled = False
        Else
            CenterRadioButton.Checked = True
            ArcGroupBox.Enabled = False
            CenterGroupBox.Enabled = True
        End If

        If StartUp.MyTopForm.SnapToHoop = True Then
            SnapOnOffButton.Text = "Snap On"
        Else
            SnapOnOffButton.Text = "Snap Off"
        End If

        Me.Refresh()

    End Sub

    Public Sub UpdateVariables()
        ' Val reads the leading number of the text and gives 0 for empty or non-numeric input.
        ' With Number 0 or 1, the pattern loops make no copies.
        StartUp.AppSettings.CircularPattern.Number = Val(NumberTextBox.Text)
        StartUp.AppSettings.CircularPattern.TotalAngle = Val(TotalAngleTextBox.Text)
        StartUp.AppSettings.CircularPattern.AngleBetween = Val(AngleBetweenTextBox.Text)

        If ArcRadioButton.Checked = True Then
            StartUp.AppSettings.CircularPattern.ArcOrCenter = 0
        Else
            StartUp.AppSettings.CircularPattern.ArcOrCenter = 1
        End If

        ' Only the editable pair is read from the text boxes; the other pair is derived so both
        ' stay consistent. Format(..., "0") rounds the derived values to whole units.
        If StartUp.AppSettings.CircularPattern.ArcOrCenter = 0 Then
            StartUp.AppSettings.CircularPattern.Radius = Val(RadiusTextBox.Text)
            StartUp.AppSettings.CircularPattern.StartAngle = Val(StartAngleTextBox.Text)

            ' Arc mode places the centre one radius back from the graphic along the start angle.
            ' For example, a graphic at (100, 50) with radius 40 and start angle 90 gives cos 0
            ' and sin 1, so the centre is (100, 10).
            StartUp.AppSettings.CircularPattern.X = Format(Val(GraphicXTextBox.Text) - Math.Cos(StartUp.AppSettings.CircularPattern.StartAngle / 360 * 2 * Math.PI) * StartUp.AppSettings.CircularPattern.Radius, "0")
            StartUp.AppSettings.CircularPattern.Y = Format(Val(GraphicYTextBox.Text) - Math.Sin(StartUp.AppSettings.CircularPattern.StartAngle / 360 * 2 * Math.PI) * StartUp.AppSettings.CircularPattern.Radius, "0")

        Else
            StartUp.AppSettings.CircularPattern.X = Val(XTextBox.Text)
            StartUp.AppSettings.CircularPattern.Y = Val(YTextBox.Text)

            ' Centre mode derives the radius as the distance from the centre to the graphic. For
            ' example, graphic (100, 50) and centre (70, 10) give dx 30 and dy 40, so the radius
            ' is 50.
            StartUp.AppSettings.CircularPattern.Radius = Format(((Val(GraphicXTextBox.Text) - StartUp.AppSettings.CircularPattern.X) ^ 2 +
                                                       (Val(GraphicYTextBox.Text) - StartUp.AppSettings.CircularPattern.Y) ^ 2) ^ 0.5, "0")
            ' Atan2(dy, dx) converted to degrees; the same example gives atan2(40, 30) = 53.13,
            ' stored as 53.
            StartUp.AppSettings.CircularPattern.StartAngle = Format(Math.Atan2(Val(GraphicYTextBox.Text) - StartUp.AppSettings.CircularPattern.Y,
                                                                    Val(GraphicXTextBox.Text - StartUp.AppSettings.CircularPattern.X)) / (2 * Math.PI) * 360, "0")
        End If
    End Sub

    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click
        CloseMe()
    End Sub

    Private Sub UpdateButton_Click(sender As Object, e As EventArgs) Handles PreviewButton.Click
        PreviewUpdate()
    End Sub

    ''' <summary>
    ''' Draws only a preview of stitch lines; no objects are added to the canvas here.
    ''' </summary>
    Public Sub PreviewUpdate()
        Dim MyDocument = CType(StartUp.MyTopForm.ActiveMdiChild, MyDocument)

        If Not IsNothing(MyDocument) Then
            UpdateVariables()
            PatternOjectsPlusStitches(MyDocument.MyCanvasControl)

            For Each MyGraphicObject In MyDocument.MyCanvasControl.MyGraphicObjects
                If MyGraphicObject.Selected = True Then
                    MyDocument.MyCanvasControl.SetGraphicUpdateFlags(MyGraphicObject)
                End If
            Next

            ' The first argument differs from CloseMe's call, which passes True.
            MyDocument.MyCanvasControl.UpdateUndoBuffer(False, True)
            GraphicsCreated = False
        End If

    End Sub

    Private Sub ArcRadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles ArcRadioButton.Click
        StartUp.AppSettings.CircularPattern.ArcOrCenter = 0
        UpdateMe()
    End Sub

    Private Sub CenterRadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles CenterRadioButton.Click
        StartUp.AppSettings.CircularPattern.ArcOrCenter = 1
        UpdateMe()
    End Sub

    Private Sub SnapOnOffButton_Click(sender As Object, e As EventArgs) Handles SnapOnOffButton.Click
        StartUp.MyTopForm.ToggleSnap()
        UpdateMe()
    End Sub

    ''' <summary>
    ''' Saves the current values, then hands over to the canvas, whose CircularPatternSelectCenter
    ''' mode takes the centre from a click.
    ''' </summary>
    Private Sub ChoosePointWithPreviewButton_Click(sender As Object, e As EventArgs) Handles ChoosePointButton.Click
        Dim MyDocument = CType(StartUp.MyTopForm.ActiveMdiChild, MyDocument)

        If Not IsNothing(MyDocument) Then
            UpdateVariables()
            MyDocument.MyCanvasControl.CurrentMode = "CircularPatternSelectCenter"
            Misc.UpdateInstructionStatusBar(My.Resources.CircularPatternPickPointMulti)
        End If
    End Sub

    ''' <summary>
    ''' Repeats every entry of MyCutCopyPasteGraphic Number - 1 times. Each step adds AngleBetween
    ''' to the rotation, and the original counts as the first item. For example, Number 4 with
    ''' AngleBetween 90 adds copies at 90, 180 and 270.
    ''' </summary>
    Public Sub PatternOjects(ByRef MyCanvasControl As CanvasControl)
        Dim TempGraphicObject As GraphicOject
        Dim CurrentAngle As Single
        For A As Integer = 1 To StartUp.AppSettings.CircularPattern.Number - 1
            CurrentAngle += StartUp.AppSettings.CircularPattern.AngleBetween

            ' Copy objects and move the copys
            For I As Integer = 0 To My.Forms.TopForm.MyCutCopyPasteGraphic.Count - 1
                ' Each copy starts from a fresh CopyClass of the source, so rotations never build
                ' up on the clipboard entries.
                TempGraphicObject = CopyClass(My.Forms.TopForm.MyCutCopyPasteGraphic.Item(I))

                ' Runtime-only members must be rebuilt after CopyClass before the copy's points
                ' and children are used.
                TempGraphicObject.InitializeNonSerialiableComponents()

                ' set the angle.
                If TempGraphicObject.TypeOfStichLine = "Fill" Or TempGraphicObject.TypeOfStichLine = "MotifFill" Then
                    ' Fill and MotifFill copies also turn their fill direction by the pattern
                    ' angle. A single 360 subtraction keeps sums such as 300 + 90 at 30.
                    TempGraphicObject.Angle += CurrentAngle

                    If TempGraphicObject.Angle >= 360.0 Then
                        TempGraphicObject.Angle -= 360.0
                    End If

                End If

                ' rotate the points around the center
                TempGraphicObject.PathPoints = RotatePoints(TempGraphicObject.PathPoints, New PointF(StartUp.AppSettings.CircularPattern.X, -StartUp.AppSettings.CircularPattern.Y), -CurrentAngle)
                ' The centre's Y is negated to go from the displayed Y back to canvas Y. The angle
                ' is negated so that a positive angle turns the same way on screen as the
                ' displayed coordinates suggest.
                TempGraphicObject.JumpAnchorPoints = RotatePoints(TempGraphicObject.JumpAnchorPoints, New PointF(StartUp.AppSettings.CircularPattern.X, -StartUp.AppSettings.CircularPattern.Y), -CurrentAngle)

                ' if this has child points rotate them
                For Each LineGraphic In TempGraphicObject.ChildGraphic
                    ' Child outlines turn with the parent. Emboss children carry one further level
                    ' of child outlines, which are rotated too.
                    LineGraphic.PathPoints = RotatePoints(LineGraphic.PathPoints, New PointF(StartUp.AppSettings.CircularPattern.X, -StartUp.AppSettings.CircularPattern.Y), -CurrentAngle)
                    If LineGraphic.IsEmboss = True Then
                        For Each LineGraphic1 In LineGraphic.ChildGraphic
                            LineGraphic1.PathPoints = RotatePoints(LineGraphic1.PathPoints, New PointF(StartUp.AppSettings.CircularPattern.X, -StartUp.AppSettings.CircularPattern.Y), -CurrentAngle)
                        Next
                    End If
                Next

                ' Add the objects to the graphic objects collection.
                MyCanvasControl.MyGraphicObjects.Add(CopyClass(TempGraphicObject))

                ' The stored object is another CopyClass of the temp, so its runtime members and
                ' those of its children are initialized again here.
                MyCanvasControl.MyGraphicObjects.Last.InitializeNonSerialiableComponents()
                ' Marking each copy Selected lets CloseMe's loop flag it for update.
                MyCanvasControl.MyGraphicObjects.Last.Selected = True

                For Each LineGraphic In MyCanvasControl.MyGraphicObjects.Last.ChildGraphic
                    LineGraphic.InitializeNonSerialiableComponents()
                Next

            Next
        Next
    End Sub

    Public Sub PatternOjectsPlusStitches(ByRef MyCanvasControl As CanvasControl)

        ' Reloads the text boxes from settings, so values just derived by UpdateVariables (the
        ' centre in arc mode, the radius and angle in centre mode) appear.
        UpdateMe()

        MyCanvasControl.PatternGraphicsPath.Reset()

        ' add stitches to the path
        For A As Integer = 0 To MyStitchLineGraphic.Count - 1
            ' Each stitch line becomes a separate figure, so no connecting segment is drawn
            ' between neighbouring lines.
            MyCanvasControl.PatternGraphicsPath.StartFigure()
            MyCanvasControl.PatternGraphicsPath.AddLines(MyStitchLineGraphic.Item(A).MyPoints.ToArray)
        Next

        ' now add the rest of the stitches
        Dim CurrentAngle As Single
        ' Uses the same stepping as PatternOjects, so the preview matches what OK will add.
        For A As Integer = 1 To StartUp.AppSettings.CircularPattern.Number - 1

            CurrentAngle += StartUp.AppSettings.CircularPattern.AngleBetween

            ' Copy objects and move the copys
            For I As Integer = 0 To My.Forms.TopForm.MyCutCopyPasteGraphic.Count - 1

                ' rotate the points around the center
                Dim TempCirclePoints = RotatePoints(MyStitchLineGraphic.Item(I).MyPoints, New PointF(StartUp.AppSettings.CircularPattern.X, -StartUp.AppSettings.CircularPattern.Y), -CurrentAngle)

                MyCanvasControl.PatternGraphicsPath.StartFigure()
                MyCanvasControl.PatternGraphicsPath.AddLines(TempCirclePoints.ToArray)

            Next
        Next


        Dim myMatrix As System.Drawing.Drawing2D.Matrix
        Dim SelectPoints As List(Of PointF)

        myMatrix = New System.Drawing.Drawing2D.Matrix()
        SelectPoints = New List(Of PointF)
        ' then update the matrix
        myMatrix.Translate(MyCanvasControl.CanvasStartX, MyCanvasControl.CanvasStartY)
        myMatrix.Scale(MyCanvasControl.CurrentZoomValue, MyCanvasControl.CurrentZoomValue)
        ' then update the region
        MyCanvasControl.PatternGraphicsPath.Transform(myMatrix)
        myMatrix.Dispose()

    End Sub

    Private Sub TotalAngleTextBox_KeyDown(sender As Object, e As KeyEventArgs) Handles TotalAngleTextBox.KeyUp
        Try
            ' Keeps the two angle fields linked. For example, a total of 360 with Number 6 gives
            ' 60 between. Non-numeric text throws and is ignored, while a Number of 0 gives
            ' Infinity or NaN through Double division.
            AngleBetweenTextBox.Text = CDbl(TotalAngleTextBox.Text) / CDbl(NumberTextBox.Text)

            If e.KeyCode = Keys.Enter Then
                PreviewUpdate()
            End If

        Catch ex As Exception
        End Try
    End Sub

    Private Sub AngleBetweenTextBox_KeyDown(sender As Object, e As KeyEventArgs) Handles AngleBetweenTextBox.KeyUp
        Try
            ' Reverse link: 45 between with Number 8 gives a total of 360.
            TotalAngleTextBox.Text = CDbl(AngleBetweenTextBox.Text) * CDbl(NumberTextBox.Text)

            If e.KeyCode = Keys.Enter Then
                PreviewUpdate()
            End If

        Catch ex As Exception
        End Try
    End Sub

    Private Sub NumberTextBox_KeyDown(sender As Object, e As KeyEventArgs) Handles NumberTextBox.KeyUp
        Try
            ' Total angle takes priority: AngleBetween is recomputed from it first, then the total
            ' is rebuilt from the new AngleBetween.
            AngleBetweenTextBox.Text = CDbl(TotalAngleTextBox.Text) / CDbl(NumberTextBox.Text)
            TotalAngleTextBox.Text = CDbl(AngleBetweenTextBox.Text) * CDbl(NumberTextBox.Text)

            If e.KeyCode = Keys.Enter Then
                PreviewUpdate()
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Enter in any position field runs a full save and preview, the same as the Preview button.
    ''' </summary>
    Private Sub RadiusTextBox_KeyDown(sender As Object, e As KeyEventArgs) Handles RadiusTextBox.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                PreviewUpdate()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub StartAngleTextBox_KeyDown(sender As Object, e As KeyEventArgs) Handles StartAngleTextBox.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                PreviewUpdate()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub XTextBox_KeyDown(sender As Object, e As KeyEventArgs) Handles XTextBox.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                PreviewUpdate()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub YTextBox_KeyDown(sender As Object, e As KeyEventArgs) Handles YTextBox.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                PreviewUpdate()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub CancelButton_Click(sender As Object, e As EventArgs) Handles CancelButton.Click
        ' Removes graphics before CloseMe. Setting the flag makes CloseMe restore the canvas
        ' without adding pattern copies.
        StartUp.MyTopForm.DeleteGraphObjects(True)
        GraphicsCreated = True
        CloseMe()
    End Sub

    Private Sub HelpVideoButton_Click(sender As Object, e As EventArgs) Handles HelpVideoButton.Click
        StartUp.MyTopForm.HelpVideoSelected = True
        StartUp.MyTopForm.RunHelpVideo("CircularPatternControl")
    End Sub

End Class
