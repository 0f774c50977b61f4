Imports RalnoFen

''' <summary>
''' The editing and viewing jobs (selection, clipboard, point and curve tools, transforms,
''' patterns, blend, zoom, display layers, 3D view, context menus, measure) as the user runs them:
''' the menu or button clicked, then clicks on the canvas where the tool asks for them.
''' </summary>
<Collection("Program")>
Public Class JobsEditingAndViewTests

    ''' <summary>
    ''' A click on the canvas at a design point, as MyDocument forwards the mouse events.
    ''' </summary>
    Private Shared Sub ClickAt(Canvas As CanvasControl, DesignPoint As PointF, Optional Button As MouseButtons = MouseButtons.Left)
        ' GetMousePoint turns the design point into a canvas pixel, and CInt rounds it to whole
        ' pixels because MouseEventArgs takes integers. A round trip back to design units can
        ' therefore be off by up to half a pixel.
        Dim ScreenPoint As PointF = Canvas.GetMousePoint(DesignPoint)
        Dim Click As New MouseEventArgs(Button, 1, CInt(ScreenPoint.X), CInt(ScreenPoint.Y), 0)
        ' The pointer is moved to the spot before the button events arrive, as it would be for a
        ' real click. Whatever the canvas works out from movement is then already at this point
        ' when the press is handled. The button-less move also carries a click count of zero.
        Canvas.CanvasControl_MouseMove(Canvas, New MouseEventArgs(MouseButtons.None, 0, Click.X, Click.Y, 0))
        ' Down, click and up follow in the order WinForms raises them for one real click, so
        ' handlers that rely on a preceding MouseDown see it.
        Canvas.CanvasControl_MouseDown(Canvas, Click)
        Canvas.CanvasControl_MouseClick(Canvas, Click)
        Canvas.CanvasControl_MouseUp(Canvas, Click)
    End Sub

    ''' <summary>
    ''' A new document holding the given graphics, committed as a drawn graphic is.
    ''' </summary>
    Private Shared Function DocumentWith(ParamArray Graphics() As GraphicOject) As CanvasControl
        ' Each call opens a fresh document, so every test gets its own empty canvas and graphic
        ' list.
        Dim Canvas = NewDocument().MyCanvasControl
        For Each Graphic In Graphics
            Canvas.MyGraphicObjects.Add(Graphic)
            ' The flags are set per graphic as it is added, so each one is marked before the
            ' single buffer update below.
            Canvas.SetGraphicUpdateFlags(Graphic)
        Next
        ' Runs once after the loop, so the update sees every graphic passed in rather than one at
        ' a time.
        Canvas.UpdateUndoBuffer(True, True)
        Return Canvas
    End Function

    ''' <summary>
    ''' Gives an open path of four corners, without a point returning to the start. For example,
    ''' Square(400, 0, 200) gives (400,0), (600,0), (600,200), (400,200).
    ''' </summary>
    Private Shared Function Square(Left As Single, Top As Single, Size As Single) As GraphicOject
        Return NewLine(New PointF(Left, Top), New PointF(Left + Size, Top), New PointF(Left + Size, Top + Size), New PointF(Left, Top + Size))
    End Function

    <Fact>
    Public Sub SelectAllLeavesConstructionLinesAndAClickSelectsTheGraphicUnderIt()
        ProgramSession.Run(
            Sub()
                ' Marked as a construction line, so Select All below is expected to pass it over.
                Dim Guide = NewLine(New PointF(0, 600), New PointF(500, 600))
                Guide.ConstructionLine = True
                Dim Canvas = DocumentWith(NewLine(New PointF(0, 0), New PointF(500, 300)), Guide)
                MainForm.SelectAllMenu.PerformClick()
                Assert.True(Canvas.MyGraphicObjects(0).Selected)
                Assert.False(Canvas.MyGraphicObjects(1).Selected)
                ' Design units are tenths of a millimetre here: the line spans 500 by 300 units,
                ' which the status bar shows as 50.00 by 30.00 mm.
                Assert.Equal("Path: 50.00 X 30.00  mm", MainForm.PathSizeStatusBar.Text)
                MainForm.UnSelectAllButton.PerformClick()
                ' (250, 150) is the midpoint of the line from (0,0) to (500,300), so the click
                ' lands on the drawn path itself.
                ClickAt(Canvas, New PointF(250, 150))
                Assert.True(Canvas.MyGraphicObjects(0).Selected)
            End Sub)
    End Sub

    <Fact>
    Public Sub CopyThenPasteAtSameLocationAddsASelectedCopyThatDeleteRemoves()
        ProgramSession.Run(
            Sub()
                Dim Canvas = DocumentWith(NewLine(New PointF(0, 0), New PointF(500, 0)))
                ' Copy acts on the selection, so the line is selected directly instead of through
                ' the menu.
                Canvas.MyGraphicObjects(0).Selected = True
                MainForm.CopyMenu.PerformClick()
                MainForm.PasteAtSameLocationMenu.PerformClick()
                Assert.Equal(2, Canvas.MyGraphicObjects.Count)
                ' Pasting moves the selection to the new copy, appended at index 1, and leaves the
                ' original unselected.
                Assert.False(Canvas.MyGraphicObjects(0).Selected)
                Assert.True(Canvas.MyGraphicObjects(1).Selected)
                Assert.Equal(Canvas.MyGraphicObjects(0).PathPoints, Canvas.MyGraphicObjects(1).PathPoints)
                ' Delete removes only the selected copy, which leaves the original as the single
                ' graphic.
                MainForm.DeleteButton.PerformClick()
                Assert.Single(Canvas.MyGraphicObjects)
            End Sub)
    End Sub

    <Fact>
    Public Sub PointEditorUpdateMovesTheEditedPoint()
        ProgramSession.Run(
            Sub()
                ' Points (0,0), (500,0) and (500,-300) give the editor a row for each point.
                Dim Canvas = DocumentWith(NewLine(New PointF(0, 0), New PointF(500, 0), New PointF(500, -300)))
                Canvas.MyGraphicObjects(0).Selected = True
                MainForm.PointEditorMenu.PerformClick()
                Dim Editor = RalnoFen.My.MyProject.Forms.PointEditorForm
                Try
                    Assert.Equal(3, Editor.GraphicPointsDataGrid.RowCount)
                    ' The table is in millimetres with Y up.
                    Assert.Equal(30.0F, CSng(Editor.GraphicPointsDataGrid.Item(2, 2).Value))
                    ' Column 1 of row 1 is the second point's X. Typing 100 mm should become 1000
                    ' design units after Update.
                    Editor.GraphicPointsDataGrid.Item(1, 1).Value = 100
                    Editor.UpdateButton.PerformClick()
                    Assert.Equal(New PointF(1000, 0), Canvas.MyGraphicObjects(0).PathPoints(1))
                Finally
                    ' Closed in Finally so the editor form is gone even when an assertion fails,
                    ' since later tests in the collection share the same program.
                    Editor.Close()
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub MakePointsHorizontalLinesThePickedPointsUpWithTheReference()
        ProgramSession.Run(
            Sub()
                ' The point tools pick the handles of the selected graphics, drawn with Curve Handles on.
                Dim HandlesWereShown = MainForm.CurveHandlesMenu.Checked
                ' The menu is toggled only when it was off, and the Finally block toggles it back
                ' under the same condition. The shared setting is then left as the test found it.
                If Not HandlesWereShown Then MainForm.CurveHandlesMenu.PerformClick()
                Try
                    Dim Canvas = DocumentWith(NewLine(New PointF(0, 0), New PointF(200, 100), New PointF(400, 300)))
                    MainForm.SelectAllMenu.PerformClick()
                    MainForm.MakePointsHorizontalMenu.PerformClick()
                    ' The two left clicks pick the handles at (200,100) and (400,300). The right
                    ' click ends picking, and the last left click at (0,0) gives the reference
                    ' point.
                    ClickAt(Canvas, New PointF(200, 100))
                    ClickAt(Canvas, New PointF(400, 300))
                    ClickAt(Canvas, New PointF(400, 300), MouseButtons.Right)
                    ClickAt(Canvas, New PointF(0, 0))
                    ' Both picked points take the reference's Y of 0 and keep their own X values.
                    Assert.Equal({New PointF(0, 0), New PointF(200, 0), New PointF(400, 0)}, Canvas.MyGraphicObjects(0).PathPoints)
                Finally
                    If Not HandlesWereShown Then MainForm.CurveHandlesMenu.PerformClick()
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub JoinCurvesAppendsTheSecondCurveButLeavesACurvePickedTwiceAsItWas()
        ProgramSession.Run(
            Sub()
                Dim HandlesWereShown = MainForm.CurveHandlesMenu.Checked
                If Not HandlesWereShown Then MainForm.CurveHandlesMenu.PerformClick()
                Try
                    Dim Canvas = DocumentWith(NewLine(New PointF(0, 0), New PointF(200, 0), New PointF(400, 0)), NewLine(New PointF(400, 100), New PointF(600, 100)))
                    MainForm.SelectAllMenu.PerformClick()
                    MainForm.JoinCurvesMenu.PerformClick()
                    ' Both clicks land on the same curve, at its first point and its last point.
                    ' The join is refused and the curve keeps its three points.
                    ClickAt(Canvas, New PointF(0, 0))
                    ClickAt(Canvas, New PointF(400, 0))
                    Assert.Equal({New PointF(0, 0), New PointF(200, 0), New PointF(400, 0)}, Canvas.MyGraphicObjects(0).PathPoints)
                    ' A click on the first curve's start and then on the second curve's end at
                    ' (600,100) joins them. Three points plus two leaves a single graphic with
                    ' five.
                    ClickAt(Canvas, New PointF(0, 0))
                    ClickAt(Canvas, New PointF(600, 100))
                    Assert.Equal(5, Canvas.MyGraphicObjects.Single.PathPoints.Count)
                Finally
                    If Not HandlesWereShown Then MainForm.CurveHandlesMenu.PerformClick()
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub CloseUncloseOpensTheShapeAndOffsetAddsAParallelCopyOutside()
        ProgramSession.Run(
            Sub()
                Dim Shape = Square(0, 0, 400)
                ' A closing point back at (0,0) is added. PointTypes and NodeSnaps each gain a
                ' matching entry, so every list keeps one entry per path point.
                Shape.PathPoints.Add(New PointF(0, 0))
                Shape.PointTypes.Add("EndPoint")
                Shape.NodeSnaps.Add(New NodeSnapsClass)
                Shape.Closed = True
                Dim Canvas = DocumentWith(Shape)
                Canvas.MyGraphicObjects(0).Selected = True
                ' Two presses toggle the closed state off and then back on, leaving a closed
                ' square for the offset below.
                MainForm.CloseUncloseButton.PerformClick()
                Assert.False(Canvas.MyGraphicObjects(0).Closed)
                MainForm.CloseUncloseButton.PerformClick()
                Assert.True(Canvas.MyGraphicObjects(0).Closed)

                MainForm.OffsetCurveButton.PerformClick()
                Dim Offset = CType(MainForm.ActiveMdiChild, MyDocument).MyOffsetGraphicControl
                Offset.OffsetTextBox.Text = "20"
                Offset.OutsideRadioButton.Checked = True
                ' An outward offset of 20 on the 0..400 square should give a copy spanning
                ' -20..420 on both axes. The precision argument of 1 compares the values to one
                ' decimal place.
                Offset.OKButton.PerformClick()
                Assert.Equal(2, Canvas.MyGraphicObjects.Count)
                Dim Copy = Canvas.MyGraphicObjects(1).PathPoints
                Assert.Equal(-20, Copy.Min(Function(P) P.X), 1)
                Assert.Equal(420, Copy.Max(Function(P) P.X), 1)
                Assert.Equal(-20, Copy.Min(Function(P) P.Y), 1)
                Assert.Equal(420, Copy.Max(Function(P) P.Y), 1)
            End Sub)
    End Sub

    <Fact>
    Public Sub Rotate90AboutTheClickedPivotSwapsWidthAndHeight()
        ProgramSession.Run(
            Sub()
                ' The path covers 400 by 100 units, which the status bar shows as 40.00 by 10.00
                ' mm.
                Dim Canvas = DocumentWith(NewLine(New PointF(0, 0), New PointF(400, 0), New PointF(400, 100)))
                MainForm.SelectAllMenu.PerformClick()
                Assert.Equal("Path: 40.00 X 10.00  mm", MainForm.PathSizeStatusBar.Text)
                MainForm.Rotate90Menu.PerformClick()
                ' The click gives the pivot at the first point, so that point stays put while the
                ' rest turn around it.
                ClickAt(Canvas, New PointF(0, 0))
                Assert.Equal("Path: 10.00 X 40.00  mm", MainForm.PathSizeStatusBar.Text)
                ' A quarter turn anticlockwise on screen: +X goes to -Y.
                Dim Turned = Canvas.MyGraphicObjects(0).PathPoints
                ' The second point starts 400 units along +X from the pivot, so after the turn it
                ' shares the pivot's X and sits 400 units lower in Y.
                Assert.Equal(Turned(0).X, Turned(1).X, 1)
                Assert.Equal(Turned(0).Y - 400, Turned(1).Y, 1)
            End Sub)
    End Sub

    <Fact>
    Public Sub LinearPatternPastesCopiesAtTheSpacing()
        ProgramSession.Run(
            Sub()
                Dim Canvas = DocumentWith(NewLine(New PointF(0, 0), New PointF(50, 0), New PointF(50, 50)))
                MainForm.SelectAllMenu.PerformClick()
                MainForm.CreateLinearPatternFromSelectedObjectMenu.PerformClick()
                Dim Pattern = CType(MainForm.ActiveMdiChild, MyDocument).MyLinearPatternControl
                ' Five copies 100 units apart at angle 0, in a single row since direction 2 has a
                ' count of 1. The first X values come out as 0, 100, 200, 300 and 400, the
                ' original included.
                Pattern.Direction1NumberTextBox.Text = "5"
                Pattern.Direction1SpacingTextBox.Text = "100"
                Pattern.Direction1AngleTextBox.Text = "0"
                Pattern.Direction2NumberTextBox.Text = "1"
                Pattern.PreviewButton.PerformClick()
                Pattern.OKButton.PerformClick()
                ' The X values are rounded before comparing, so small floating-point drift from
                ' the spacing doesn't fail the check.
                Assert.Equal({0.0F, 100, 200, 300, 400}, Canvas.MyGraphicObjects.Select(Function(G) CSng(Math.Round(G.PathPoints(0).X))).ToArray)
                ' Accepting the pattern puts the canvas back in Selecting mode.
                Assert.Equal("Selecting", Canvas.CurrentMode)
                ' Counts typed and then OK without a preview are the ones pasted.
                Canvas = DocumentWith(NewLine(New PointF(0, 0), New PointF(50, 0)))
                MainForm.SelectAllMenu.PerformClick()
                MainForm.CreateLinearPatternFromSelectedObjectMenu.PerformClick()
                Pattern = CType(MainForm.ActiveMdiChild, MyDocument).MyLinearPatternControl
                Pattern.Direction1NumberTextBox.Text = "3"
                Pattern.OKButton.PerformClick()
                ' The count of 3 includes the original, just as the count of 5 above did.
                Assert.Equal(3, Canvas.MyGraphicObjects.Count)
            End Sub)
    End Sub

    <Fact>
    Public Sub TransformBlendsTwoShapesThroughTheCopies()
        ProgramSession.Run(
            Sub()
                Dim Canvas = DocumentWith(Square(0, 0, 100), Square(400, 0, 200))
                MainForm.SelectAllMenu.PerformClick()
                MainForm.TransformMenu.PerformClick()
                Dim Blend = CType(MainForm.ActiveMdiChild, MyDocument).MyTransformControl
                ' Three copies between a 100-unit square and a 200-unit one fall at a quarter, a
                ' half and three quarters of the way. Since index 2 is expected to be the halfway
                ' copy, the copies must sit between the two shapes in the list.
                Blend.NumberOfCopiesTextBox.Text = "3"
                Blend.OKButton.PerformClick()
                Assert.Equal(5, Canvas.MyGraphicObjects.Count)
                ' The middle copy is halfway: corner (200, 0), side 150.
                Assert.Equal({New PointF(200, 0), New PointF(350, 0), New PointF(350, 150), New PointF(200, 150)}, Canvas.MyGraphicObjects(2).PathPoints)
            End Sub)
    End Sub

    <Fact>
    Public Sub ZoomInKeepsTheCentreAndPanMovesTheView()
        ProgramSession.Run(
            Sub()
                Dim Canvas = NewDocument().MyCanvasControl
                Dim Centre As New PointF(Canvas.Width / 2, Canvas.Height / 2)
                ' The design point under the canvas centre is taken before zooming, so the checks
                ' below can show the zoom kept it there.
                Dim DesignCentre = Canvas.GetTransformedMousePoint(Centre)
                For i = 1 To 3
                    MainForm.ZoomInButton.PerformClick()
                Next
                ' Three steps in from the starting zoom are expected to read 133.
                Assert.Equal("133", MainForm.ZoomTextBox.Text)
                Assert.Equal(DesignCentre.X, Canvas.GetTransformedMousePoint(Centre).X, 1)
                Dim StartX = Canvas.CanvasStartX
                MainForm.PanLeftButton.PerformClick()
                ' One press of Pan Left lowers CanvasStartX by 100.
                Assert.Equal(StartX - 100, Canvas.CanvasStartX, 1)
            End Sub)
    End Sub

    <Fact>
    Public Sub JumpStitchesToggleHidesTheJumpLine()
        ProgramSession.Run(
            Sub()
                Dim Canvas = DocumentWith(NewLine(New PointF(0, 0), New PointF(500, 0)), NewLine(New PointF(0, 400), New PointF(500, 400)))
                Dim WasShown = MainForm.JumpStichesMenu.Checked
                ' The jump runs from the end of the first line to the start of the second.
                Dim JumpMiddle = Canvas.GetMousePoint(New PointF(250, 200))
                Dim Pixels As New List(Of Color)
                For i = 1 To 2
                    ' The pixel is read before each toggle. Pixels(0) holds the starting state and
                    ' Pixels(1) the toggled one, and the second toggle restores the menu.
                    Pixels.Add(Canvas.OffScreenBitmap.GetPixel(CInt(JumpMiddle.X), CInt(JumpMiddle.Y)))
                    MainForm.JumpStichesMenu.PerformClick()
                Next
                Assert.Equal(WasShown, MainForm.JumpStichesMenu.Checked)
                Assert.NotEqual(Pixels(0), Pixels(1))
            End Sub)
    End Sub

    <Fact>
    Public Sub ThreeDViewDrawsTheStitchesAsThreadUntilPressedAgain()
        ' Declared outside the lambdas so the second Run can check the canvas built in the first.
        Dim Canvas As CanvasControl = Nothing
        ProgramSession.Run(
            Sub()
                ' A straight horizontal line, drawn stitch by stitch.
                Canvas = DocumentWith(NewLine(New PointF(0, 0), New PointF(500, 0)))
                MainForm.ThreeDButton.PerformClick()
                Assert.True(MainForm.ThreeDButton.Checked)
            End Sub)
        ' This waits up to 20 seconds for the 3D drawing thread. The result of Join is not
        ' checked, so the assertions below run either way.
        MainForm.Play3DViewMovieThread.Join(TimeSpan.FromSeconds(20))
        ProgramSession.Run(
            Sub()
                Dim OnLine = Canvas.GetMousePoint(New PointF(250, 0))
                ' (250,0) is the middle of the line. The pixel there in the movie image must
                ' differ from the canvas background, showing thread was drawn.
                Assert.NotEqual(StartUp.AppSettings.CanvasColor.ToArgb, Misc.MyMovieClass.MyImage.GetPixel(CInt(OnLine.X), CInt(OnLine.Y)).ToArgb)
                Assert.True(Canvas.PlayingMovieNow)
                MainForm.ThreeDButton.PerformClick()
                Assert.False(MainForm.ThreeDButton.Checked)
                Assert.False(Canvas.PlayingMovieNow)
            End Sub)
    End Sub

    <Fact>
    Public Sub RightClickWhileDrawingShowsTheDrawingMenuWhoseOKEndsTheLine()
        ProgramSession.Run(
            Sub()
                Dim Canvas = NewDocument().MyCanvasControl
                MainForm.LineButton.PerformClick()
                ClickAt(Canvas, New PointF(0, 0))
                ClickAt(Canvas, New PointF(300, 0))
                ' The right click opens the drawing menu. The OK below ends the line with just the
                ' two left-clicked points, so (300,100) is not added.
                ClickAt(Canvas, New PointF(300, 100), MouseButtons.Right)
                Dim Menu = MainForm.RightClickMenuCreating
                Dim Items = Menu.Items.Cast(Of ToolStripItem).ToList
                Assert.True(Menu.Visible)
                Assert.Equal("Continue Drawing", Items(0).Text)
                Assert.Contains(Items, Function(Item) Item.Text = "End Drawing Auto Satin")
                Items.First(Function(Item) Item.Text = "OK").PerformClick()
                ' The menu is closed explicitly so it is no longer shown when later tests run.
                Menu.Close()
                Assert.Single(Canvas.MyGraphicObjects)
                Assert.Equal(2, Canvas.MyGraphicObjects(0).PathPoints.Count)
                Assert.Equal("Selecting", Canvas.CurrentMode)
            End Sub)
    End Sub

    <Fact>
    Public Sub MeasureShowsTheDistanceBetweenTwoClicks()
        ProgramSession.Run(
            Sub()
                Dim Canvas = NewDocument().MyCanvasControl
                MainForm.MeasureMenu.PerformClick()
                ClickAt(Canvas, New PointF(0, 0))
                ' From (0,0) to (300,400) is 500 design units, as in a 3-4-5 triangle. That is 50
                ' mm, and Val reads the leading number of the status text.
                ClickAt(Canvas, New PointF(300, 400))
                Dim Status = MainForm.InstructionStatusBar.Text
                Assert.StartsWith("Distance: ", Status)
                Assert.Equal(50, Val(Status.Substring("Distance: ".Length)), 0)
            End Sub)
    End Sub

    <Fact>
    Public Sub ZoomBoxIsLaidOutWideEnoughToShowTheZoom()
        ProgramSession.Run(
            Sub()
                NewDocument()
                ' Starting from 100 puts the box at a known value before the three steps.
                MainForm.OneHunderedZoomButton.PerformClick()
                Dim Box = MainForm.ZoomTextBox.TextBox
                Assert.Equal("100", Box.Text)
                For i = 1 To 3
                    MainForm.ZoomInButton.PerformClick()
                Next
                Assert.Equal("133", Box.Text)
                ' MeasureText gives the pixel width of "133" in the box's own font, so the box
                ' must be at least that wide. The message reports the actual width when it is not.
                Assert.True(Box.Width >= TextRenderer.MeasureText("133", Box.Font).Width, "The zoom box is " & Box.Width & " px wide.")
            End Sub)
    End Sub

    <Fact>
    Public Sub MovingTheMouseShowsTheDesignPointInTheCurrentPointPanel()
        ProgramSession.Run(
            Sub()
                Dim Canvas = NewDocument().MyCanvasControl
                ' The design point (250,-150) should read as 25, 15 mm: tenths become millimetres
                ' and Y is flipped up.
                Dim ScreenPoint = Canvas.GetMousePoint(New PointF(250, -150))
                Canvas.CanvasControl_MouseMove(Canvas, New MouseEventArgs(MouseButtons.None, 0, CInt(ScreenPoint.X), CInt(ScreenPoint.Y), 0))
                ' In mm, with Y up as on the rulers.
                Dim Shown = MainForm.CurrentPointStatusBar.Text
                Assert.StartsWith("Point: ", Shown)
                Assert.EndsWith(" mm", Shown)
                Dim Values = Shown.Substring("Point: ".Length).Replace(" mm", "").Split(","c)
                Assert.Equal(25, Val(Values(0)), 0)
                Assert.Equal(15, Val(Values(1)), 0)
            End Sub)
    End Sub

    <Fact>
    Public Sub PausedSimulationResumesAtTheSpeedItHad()
        Dim Simulator As StitchSimulatorControl = Nothing
        ' The saved default is restored in Finally, so the slowed speed doesn't carry over to
        ' other tests.
        Dim Speed = StartUp.AppSettings.Defaults.SimulationSpeed
        ProgramSession.Run(
            Sub()
                ' About 700 stitches, played at 20 a second.
                DocumentWith(Enumerable.Range(0, 15).Select(Function(i) NewLine(New PointF(-500, i * 60 - 450), New PointF(500, i * 60 - 450))).ToArray)
                StartUp.AppSettings.Defaults.SimulationSpeed = 20
                MainForm.MovieButton.PerformClick()
                Simulator = CType(MainForm.ActiveMdiChild, MyDocument).MyStitchSimulatorControl
                Simulator.PlayButton.PerformClick()
            End Sub)
        ' The label is read through ProgramSession.Run each time, so the value comes from the same
        ' context the buttons were clicked in.
        Dim Count = Function() ProgramSession.Run(Function() CInt(Val(Simulator.CurrentStitchLabel.Text)))
        Try
            Threading.Thread.Sleep(500)
            ProgramSession.Run(Sub() Simulator.PauseButton.PerformClick())
            ' The short wait lets the pause take effect before the count is read. The 1.5 s check
            ' then shows no stitch advanced while paused.
            Threading.Thread.Sleep(200)
            Dim AtPause = Count()
            Threading.Thread.Sleep(1500)
            Assert.Equal(AtPause, Count())
            ProgramSession.Run(Sub() Simulator.PlayButton.PerformClick())
            Threading.Thread.Sleep(500)
            ' Half a second at 20 a second is about 10 stitches; a clock that ran on through the
            ' pause would have made up the 30 of the 1.5 s paused at once.
            Assert.InRange(Count() - AtPause, 3, 20)
        Finally
            ' Closing the simulator in Finally stops playback even when an assertion fails.
            ProgramSession.Run(Sub() Simulator.CloseMe())
            StartUp.AppSettings.Defaults.SimulationSpeed = Speed
        End Try
    End Sub

    <Fact>
    Public Sub PaintingTheCanvasDrawsTheKeptPictureOfTheDesign()
        ProgramSession.Run(
            Sub()
                Dim Canvas = DocumentWith(NewLine(New PointF(-300, 0), New PointF(300, 0)))
                ' Point.Round gives whole pixel coordinates for GetPixel. (150,0) lies on the line
                ' from -300 to 300.
                Dim OnLine = Point.Round(Canvas.GetMousePoint(New PointF(150, 0)))
                ' What the canvas shows when it is painted, as after a window over it closes.
                Using Picture As New Bitmap(Canvas.Width, Canvas.Height)
                    ' DrawToBitmap paints the control into the bitmap the way a repaint would. The
                    ' painted pixel must match the kept off-screen bitmap and differ from the
                    ' canvas colour.
                    Canvas.DrawToBitmap(Picture, New Rectangle(0, 0, Canvas.Width, Canvas.Height))
                    Dim Painted = Picture.GetPixel(OnLine.X, OnLine.Y).ToArgb
                    Assert.NotEqual(StartUp.AppSettings.CanvasColor.ToArgb, Painted)
                    Assert.Equal(Canvas.OffScreenBitmap.GetPixel(OnLine.X, OnLine.Y).ToArgb, Painted)
                End Using
            End Sub)
    End Sub

End Class
