' Drives a running session of the program through the same entry points a user has, then checks
' the graphic objects that result. Each test runs inside ProgramSession.Run and takes a canvas
' from NewDocument. It builds graphics either with simulated mouse and keyboard events or with
' AddGraphic, and picks them with SelectAt. It then clicks a tool, menu or panel button and checks
' TypeOfStichLine, PathPoints and StichLinePoints. MainForm and its menus are shared by every
' test, so any test that changes a menu, a shape list or a file on disk undoes it in a Finally
' block.
Imports System.Drawing.Design
Imports System.Reflection
Imports RalnoFen

''' <summary>
''' Drawing, creating objects and giving them stitch types, as the user does it: the tool buttons
''' and menu items clicked with PerformClick, mouse events on the canvas, the side panels' buttons
''' and the property grid's rows. A dialog the program shows modally is answered from a timer on
''' the UI thread while its modal loop runs.
''' </summary>
<Collection("Program")>
Public Class JobsDrawingAndStitchTests

#Region "Helpers"

    ''' <summary>
    ''' Sends the four events the canvas gets from a real click, in the order a real click produces
    ''' them. The button-less move comes first so the canvas's hover position is already at the
    ''' click point when the button goes down. X and Y are canvas pixels, not design units. CInt
    ''' rounds them to the nearest whole pixel, so 150.6 becomes 151.
    ''' </summary>
    Private Shared Sub ClickAt(Canvas As CanvasControl, X As Single, Y As Single, Optional Button As MouseButtons = MouseButtons.Left)
        Dim Click As New MouseEventArgs(Button, 1, CInt(X), CInt(Y), 0)
        Canvas.CanvasControl_MouseMove(Canvas, New MouseEventArgs(MouseButtons.None, 0, CInt(X), CInt(Y), 0))
        Canvas.CanvasControl_MouseDown(Canvas, Click)
        Canvas.CanvasControl_MouseClick(Canvas, Click)
        Canvas.CanvasControl_MouseUp(Canvas, Click)
    End Sub

    ''' <summary>
    ''' A click where the design point is on the screen.
    ''' </summary>
    Private Shared Sub ClickOn(Canvas As CanvasControl, X As Single, Y As Single, Optional Button As MouseButtons = MouseButtons.Left)
        ' GetMousePoint maps a design point to canvas pixels. Tests map pixels back to design
        ' units with GetTransformedMousePoint, so a design point can be targeted at any zoom.
        Dim OnScreen = Canvas.GetMousePoint(New PointF(X, Y))
        ClickAt(Canvas, OnScreen.X, OnScreen.Y, Button)
    End Sub

    ''' <summary>
    ''' A left-button drag along a row of the canvas.
    ''' </summary>
    Private Shared Sub DragAlong(Canvas As CanvasControl, Y As Integer, FromX As Integer, ToX As Integer)
        ' The move with no button sets the start position before the press, as in ClickAt.
        Canvas.CanvasControl_MouseMove(Canvas, New MouseEventArgs(MouseButtons.None, 0, FromX, Y, 0))
        Canvas.CanvasControl_MouseDown(Canvas, New MouseEventArgs(MouseButtons.Left, 1, FromX, Y, 0))
        ' Moves come every 10 pixels, starting one step after FromX. From 100 to 500 that is 40
        ' moves at 110, 120 … 500. If the span is not a multiple of 10, the last move falls short
        ' and the release alone reaches ToX. If ToX is less than FromX + 10, there are no moves at
        ' all.
        For X = FromX + 10 To ToX Step 10
            Canvas.CanvasControl_MouseMove(Canvas, New MouseEventArgs(MouseButtons.Left, 0, X, Y, 0))
        Next
        Canvas.CanvasControl_MouseUp(Canvas, New MouseEventArgs(MouseButtons.Left, 1, ToX, Y, 0))
    End Sub

    ''' <summary>
    ''' Return ends the multi-click tools: curved column, freehand, puff cap and construction line.
    ''' Without it, those tests would find no finished object.
    ''' </summary>
    Private Shared Sub PressEnter(Canvas As CanvasControl)
        Canvas.CanvasControl_KeyDown(Canvas, New KeyEventArgs(Keys.Return))
    End Sub

    ''' <summary>
    ''' A graphic through the given design points, committed as a drawn one is.
    ''' </summary>
    Private Shared Function AddGraphic(Canvas As CanvasControl, Closed As Boolean, ParamArray Points() As PointF) As GraphicOject
        ' IDs come from the list length, so objects added one after another get 1, 2, 3 as long as
        ' none has been removed. The flag call followed by UpdateUndoBuffer is the same pair the
        ' tests repeat after changing a property and before they read StichLinePoints.
        Dim Graphic = NewLine(Points)
        Graphic.Closed = Closed
        Graphic.ID = Canvas.MyGraphicObjects.Count + 1
        Canvas.MyGraphicObjects.Add(Graphic)
        Canvas.SetGraphicUpdateFlags(Graphic)
        Canvas.UpdateUndoBuffer(True, True)
        Return Graphic
    End Function

    ''' <summary>
    ''' The five points go (X,Y), (X+Size,Y), (X+Size,Y+Size), (X,Y+Size) and back to (X,Y). For
    ''' AddSquare(0,0,300) that is (0,0), (300,0), (300,300), (0,300), (0,0). The envelope test
    ''' depends on this order: it compares PathPoints(i) with the envelope's corner i.
    ''' </summary>
    Private Shared Function AddSquare(Canvas As CanvasControl, X As Single, Y As Single, Size As Single) As GraphicOject
        Return AddGraphic(Canvas, True, New PointF(X, Y), New PointF(X + Size, Y), New PointF(X + Size, Y + Size), New PointF(X, Y + Size), New PointF(X, Y))
    End Function

    ''' <summary>
    ''' The Select tool, then a click on the outline of each graphic at the given design points.
    ''' </summary>
    Private Shared Sub SelectAt(Canvas As CanvasControl, ParamArray Points() As PointF)
        ' Clearing the selection first stops an object selected by an earlier step from staying
        ' selected. Each point must lie on an outline, not inside a shape. Tests that need two
        ' objects pass them in the order the action expects, for example the envelope before the
        ' object it warps.
        MainForm.UnSelectAllButton.PerformClick()
        MainForm.SelectButton.PerformClick()
        For Each OnOutline In Points
            ClickOn(Canvas, OnOutline.X, OnOutline.Y)
        Next
    End Sub

    ''' <summary>
    ''' Runs Answer on the next modal form the program shows; dispose it once the step is done.
    ''' </summary>
    Friend Shared Function WhenModal(Answer As Action(Of Form)) As Windows.Forms.Timer
        ' A Windows Forms timer ticks on the UI thread through the message loop. The modal loop
        ' started by a dialog also pumps that loop, so Tick still runs while PerformClick is
        ' blocked inside the dialog. Callers therefore create the timer in a Using block around
        ' the click that opens the dialog. Disposing it at End Using stops any further ticks if no
        ' dialog appeared.
        Dim Waiting As New Windows.Forms.Timer With {.Interval = 100}
        AddHandler Waiting.Tick,
            Sub()
                ' OpenForms keeps forms in the order they were opened, so LastOrDefault picks the
                ' newest visible form that is shown modally. It returns Nothing on ticks before
                ' the dialog exists.
                Dim Dialog = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(Open) Open.Visible AndAlso Open.Modal)
                If Dialog IsNot Nothing Then
                    ' The timer stops before Answer runs, so a slow answer or a second dialog
                    ' opened by the answer is not handled a second time on the next tick.
                    Waiting.Stop()
                    Answer(Dialog)
                End If
            End Sub
        Waiting.Start()
        Return Waiting
    End Function

    Private Shared Sub PressOK(Dialog As Form)
        ' Only the form's direct child controls are searched, and the mnemonic ampersand is
        ' removed, so "&OK" matches too. First throws if no such button exists, which fails the
        ' test at once instead of leaving the dialog open.
        Dialog.Controls.OfType(Of Button).First(Function(Item) Item.Text.Replace("&", "") = "OK").PerformClick()
    End Sub

    ''' <summary>
    ''' The point-picking modes hit the handles the canvas shows with View, Curve Handles on.
    ''' </summary>
    Private Shared Sub WithCurveHandles(TestStep As Action)
        ' The menu item is clicked only when it is off, and clicked again in Finally. Later tests
        ' therefore see the menu as it was, even when an assertion inside TestStep throws.
        Dim WasChecked = MainForm.CurveHandlesMenu.Checked
        If Not WasChecked Then MainForm.CurveHandlesMenu.PerformClick()
        Try
            TestStep()
        Finally
            If Not WasChecked Then MainForm.CurveHandlesMenu.PerformClick()
        End Try
    End Sub

    Private Shared Function GridRow(Grid As PropertyGrid, Name As String) As GridItem
        ' This needs a selected row, which the grid has once an object is selected. It walks up to
        ' the root so that any selected row works as a starting point.
        Dim Root As GridItem = Grid.SelectedGridItem
        While Root.Parent IsNot Nothing
            Root = Root.Parent
        End While
        ' Only two levels are searched, categories and then their rows, so a sub-property under an
        ' expanded row is not found. Rows match on their displayed label. First throws if there is
        ' no such label.
        Return Root.GridItems.Cast(Of GridItem).SelectMany(Function(Category) Category.GridItems.Cast(Of GridItem)).First(Function(Row) Row.Label = Name)
    End Function

    ''' <summary>
    ''' A value typed into a property grid row, committed as the grid does it.
    ''' </summary>
    Private Shared Sub SetRowValue(Grid As PropertyGrid, Name As String, Value As String)
        Dim Row = GridRow(Grid, Name)
        ' The method is looked up on the row's runtime type by its signature: an object and a
        ' by-reference string. Nothing goes into the string slot. If the runtime type has no such
        ' method, GetMethod returns Nothing and Invoke throws.
        Row.GetType().GetMethod("SetValue", {GetType(Object), GetType(String).MakeByRefType()}).Invoke(Row, {Value, Nothing})
    End Sub

    ''' <summary>
    ''' The "..." button of a property grid row.
    ''' </summary>
    Private Shared Sub ClickRowButton(Grid As PropertyGrid, Name As String)
        Dim Row = GridRow(Grid, Name)
        ' The editor is called with no context and no service provider, and its return value is
        ' ignored. Only what EditValue does on its own matters here, such as bringing up the panel
        ' the caller then reads from the document: the spacing, jump stitch or emboss panel. A row
        ' without an editor makes the cast produce Nothing, and the call then throws.
        CType(Row.PropertyDescriptor.GetEditor(GetType(UITypeEditor)), UITypeEditor).EditValue(Nothing, Nothing, Row.Value)
    End Sub

    Private Shared Sub ClickCell(Grid As DataGridView, Column As Integer, Row As Integer, Optional Handler As String = "OnCellClick")
        ' This calls the grid's protected handler by name, which raises the matching cell event
        ' for that column and row without any mouse position. The default is the ordinary cell
        ' click. The fill pattern test passes "OnCellContentClick" instead.
        GetType(DataGridView).GetMethod(Handler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Grid, {New DataGridViewCellEventArgs(Column, Row)})
    End Sub

    ''' <summary>
    ''' A 60 mm line lettered with Text in the first lettering set of the lettering panel.
    ''' </summary>
    Private Shared Function LetterALine(Document As MyDocument, Text As String) As GraphicOject
        ' 600 design units is 60 mm, because the canvas works in tenths of a millimetre. The line
        ' is picked at its midpoint.
        Dim Canvas = Document.MyCanvasControl
        Dim Line = AddGraphic(Canvas, False, New PointF(0, 0), New PointF(600, 0))
        SelectAt(Canvas, New PointF(300, 0))
        MainForm.LetteringButton.PerformClick()
        Dim Lettering = Document.MyLetteringFileSelectionControl
        ' The text goes into column 1 of the first row and the first thumbnail row picks the font.
        ' Both are set before Update, so Update letters the line with them, and OK closes the
        ' panel.
        Lettering.LetterTextDataGrid.Item(1, 0).Value = Text
        ClickCell(Lettering.FontSelectionControl.CustomFileThumbnailGrid, 1, 0)
        Lettering.UpdateButton.PerformClick()
        Lettering.OKButton.PerformClick()
        Return Line
    End Function

    ''' <summary>
    ''' The SpacingAuto row's panel for the selected lettering, switched to Manual.
    ''' </summary>
    Private Shared Function ManualLetterSpacing(Document As MyDocument) As LetteringSpacingControl
        ' The lettering must already be selected, as LetterALine leaves it. The panel stays open,
        ' so the caller sets its values and presses its OK button.
        ClickRowButton(Document.MyPropertyGrid, "SpacingAuto")
        Document.MyLetteringSpacingControl.ManualRadioButton.PerformClick()
        Return Document.MyLetteringSpacingControl
    End Function

    ''' <summary>
    ''' The stitches of a line along X, but for the first and last stitch, Length apart.
    ''' </summary>
    Private Shared Sub AssertInnerStitchesApart(Stitches As List(Of PointF), Length As Single)
        ' Starting at i = 2 and stopping at Count − 2 skips the first gap (points 0 to 1) and the
        ' last gap (points Count − 2 to Count − 1). With 42 stitches, the 39 gaps from 1–2 to
        ' 39–40 are checked. Precision 0 compares both values rounded to whole units. With fewer
        ' than four stitches nothing is checked.
        For i = 2 To Stitches.Count - 2
            Assert.Equal(Length, Stitches(i).X - Stitches(i - 1).X, 0)
        Next
    End Sub

    ''' <summary>
    ''' A selected straight line along X, stitched as drawn without locks.
    ''' </summary>
    Private Shared Function AsDrawnLine(Canvas As CanvasControl, Length As Single) As GraphicOject
        ' Locks are turned off so the stitch list begins and ends exactly at the line's ends, with
        ' no extra points. The stitch counts and end positions asserted by the callers rely on
        ' this.
        Dim Line = AddGraphic(Canvas, False, New PointF(0, 0), New PointF(Length, 0))
        Line.TypeOfStichLine = "AsDrawnSingle"
        Line.LockAtStart = False
        Line.LockAtEnd = False
        SelectAt(Canvas, New PointF(Length / 2, 0))
        Return Line
    End Function

#End Region

    <Fact>
    Public Sub CurvedColumnClicksMakeASatinZigZaggingBetweenTheClickedEdges()
        ProgramSession.Run(
            Sub()
                Dim Canvas = NewDocument().MyCanvasControl
                ' The tool is chosen before any click. Each X then gets a click on the inner edge
                ' (pixel row 100) followed by one on the outer edge (pixel row 160).
                MainForm.CurvedColumnThroughPointsButton.PerformClick()
                For Each X In {100, 250, 400}
                    ClickAt(Canvas, X, 100)
                    ClickAt(Canvas, X, 160)
                Next
                PressEnter(Canvas)
                Dim Column = Canvas.MyGraphicObjects.Single()
                Assert.Equal("Satin", Column.TypeOfStichLine)
                Assert.True(Column.SatinManual)
                ' Only the Y of the converted point is used, to turn the two pixel rows into
                ' design-unit edges for the checks.
                Dim Inside = Canvas.GetTransformedMousePoint(New PointF(0, 100)).Y
                Dim Outside = Canvas.GetTransformedMousePoint(New PointF(0, 160)).Y
                ' Every stitch must lie within one unit of the band between the edges. More than
                ' 50 stitches on each edge shows the needle swings from one edge to the other,
                ' rather than running down the middle.
                Assert.All(Column.StichLinePoints, Sub(Stitch) Assert.InRange(Stitch.Y, Inside - 1, Outside + 1))
                Assert.True(Column.StichLinePoints.Where(Function(Stitch) Math.Abs(Stitch.Y - Inside) < 1).Count > 50)
                Assert.True(Column.StichLinePoints.Where(Function(Stitch) Math.Abs(Stitch.Y - Outside) < 1).Count > 50)
            End Sub)
    End Sub

    <Fact>
    Public Sub FreehandByLengthPutsAPointEveryLengthAlongTheDrag()
        ProgramSession.Run(
            Sub()
                Dim Canvas = NewDocument().MyCanvasControl
                ' The box is read in millimetres, so "2" becomes a spacing of 20 design units.
                MainForm.FreehandLengthTextBox.Text = "2"
                ' FreeHandByLengthMenu does this, then loads Freehand.cur from beside the running
                ' exe, which under the test host is not the program's folder.
                Canvas.LastMode = "FreehandByLength"
                MainForm.FreehandMode()
                ' A drag of 400 pixels along one pixel row, ended with Return like the other
                ' multi-point tools.
                DragAlong(Canvas, 100, 100, 500)
                PressEnter(Canvas)
                Dim Path = Canvas.MyGraphicObjects.Single()
                Assert.Equal("AsDrawnSingle", Path.TypeOfStichLine)
                ' The box is in millimetres, the design in tenths of a millimetre.
                Assert.True(Path.PathPoints.Count > 40)
                ' Precision 1 compares each gap to one decimal place, so every step along the drag
                ' must round to 20.0.
                For i = 1 To Path.PathPoints.Count - 1
                    Assert.Equal(20, Path.PathPoints(i).X - Path.PathPoints(i - 1).X, 1)
                Next
            End Sub)
    End Sub

    <Fact>
    Public Sub StarDraggedOutIsAClosedOutlineWithTwoCornersPerPoint()
        ProgramSession.Run(
            Sub()
                Dim Canvas = NewDocument().MyCanvasControl
                ' Five points give ten corners, outer and inner in turn. The closing point repeats
                ' the first, which makes the eleven path points checked below.
                MainForm.NumberOfPointsTextbox.Text = "5"
                MainForm.CreatingStar.PerformClick()
                DragAlong(Canvas, 300, 300, 400)
                Dim Star = Canvas.MyGraphicObjects.Single()
                Assert.True(Star.Closed)
                Assert.Equal(11, Star.PathPoints.Count)
                ' The first and last points agree to two decimals, which is what closes the
                ' outline.
                Assert.Equal(Star.PathPoints.First.X, Star.PathPoints.Last.X, 2)
                Assert.Equal(Star.PathPoints.First.Y, Star.PathPoints.Last.Y, 2)
                Assert.True(Star.StichLinePoints.Count > 10)
            End Sub)
    End Sub

    <Fact>
    Public Sub HypotrochoidDialogThenTwoClicksPlaceThePreviewedCurve()
        ProgramSession.Run(
            Sub()
                Dim Canvas = NewDocument().MyCanvasControl
                ' DefaultButton is clicked before Close. Close ends the modal loop, and only then
                ' does PerformClick return and the test go on.
                Using WhenModal(Sub(Dialog)
                                    CType(Dialog, Hypotrochoid).DefaultButton.PerformClick()
                                    Dialog.Close()
                                End Sub)
                    MainForm.CreatingHypotrochoid.PerformClick()
                End Using
                Assert.Equal("CreatingHypotrochoid", Canvas.LastMode)
                ' Spirograph holds the previewed curve. The equal point count after the two clicks
                ' shows the placed curve uses those points one for one.
                Assert.True(MainForm.Spirograph.Count > 10)
                ClickAt(Canvas, 300, 300)
                ClickAt(Canvas, 400, 300)
                Assert.Equal(MainForm.Spirograph.Count, Canvas.MyGraphicObjects.Single().PathPoints.Count)
            End Sub)
    End Sub

    <Fact>
    Public Sub ShapeAddedAsASubmenuItemIsDrawnAgainFromThatItem()
        ProgramSession.Run(
            Sub()
                Dim Canvas = NewDocument().MyCanvasControl
                MainForm.CreatingHeart.PerformClick()
                ClickAt(Canvas, 300, 300)
                ClickAt(Canvas, 400, 300)
                Dim Heart = Canvas.MyGraphicObjects.Single()
                ' The heart is the only object, so Select All selects exactly the shape being
                ' saved.
                MainForm.SelectAllButton.PerformClick()
                Try
                    Using WhenModal(Sub(Dialog)
                                        ' The backslash separates a submenu name from an item
                                        ' name. The lookups below expect a "Hearts" submenu
                                        ' holding a "Mine" item.
                                        Dialog.Controls.OfType(Of TextBox).Single().Text = "Hearts\Mine"
                                        PressOK(Dialog)
                                    End Sub)
                        MainForm.AddObjectToSpecialShapesMenu.PerformClick()
                    End Using
                    Dim Submenu = MainForm.UserDefinedShapesMenu.DropDownItems.OfType(Of ToolStripMenuItem).Single(Function(Item) Item.Text = "Hearts")
                    Dim Mine = Submenu.DropDownItems.Cast(Of ToolStripItem).Single(Function(Item) Item.Text = "Mine")
                    Mine.PerformClick()
                    ' Two clicks place the shape again, as for the first heart. An equal point
                    ' count shows the same outline was reused.
                    ClickAt(Canvas, 600, 300)
                    ClickAt(Canvas, 700, 300)
                    Assert.Equal(2, Canvas.MyGraphicObjects.Count)
                    Assert.Equal(Heart.PathPoints.Count, Canvas.MyGraphicObjects.Last.PathPoints.Count)
                Finally
                    ' The shape list is shared by the whole session, so the saved entry is removed
                    ' by its name and the menu is built again from the shortened list. Later tests
                    ' then do not find the test's shape.
                    UserDefinedShapes.MyShapesGraphicList.RemoveAll(Function(Shape) Shape.Comments = "Hearts\Mine")
                    UserDefinedShapes.AddCustomerShapesToMenu()
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub PuffCapCurvedClicksAndEnterMakeACurveThroughTheClicks()
        ProgramSession.Run(
            Sub()
                Dim Canvas = NewDocument().MyCanvasControl
                MainForm.PuffCapCurvedButton.PerformClick()
                ' The clicks are in pixels. Each one is converted to design units before it is
                ' compared with an end point.
                Dim Clicks = {New Point(100, 100), New Point(200, 50), New Point(300, 150)}
                For Each Click In Clicks
                    ClickAt(Canvas, Click.X, Click.Y)
                Next
                PressEnter(Canvas)
                Dim Path = Canvas.MyGraphicObjects.Single()
                ' PointTypes runs parallel to PathPoints, so the index in Where pairs each point
                ' with its type. There must be exactly three "EndPoint" entries, one per click.
                Dim Ends = Path.PathPoints.Where(Function(P, i) Path.PointTypes(i) = "EndPoint").ToList
                Assert.Equal(3, Ends.Count)
                For i = 0 To 2
                    Assert.Equal(Canvas.GetTransformedMousePoint(New PointF(Clicks(i).X, Clicks(i).Y)).X, Ends(i).X, 1)
                Next
                ' The presence of a "ControlPoint" entry shows the segments between clicks are
                ' curves, not straight lines.
                Assert.Contains("ControlPoint", Path.PointTypes)
            End Sub)
    End Sub

    <Fact>
    Public Sub TextDialogTurnsTheTextIntoOneGroupOfClosedOutlines()
        ProgramSession.Run(
            Sub()
                Dim Canvas = NewDocument().MyCanvasControl
                Using WhenModal(Sub(Dialog)
                                    CType(Dialog, TextForm).TextTextBox.Text = "AB"
                                    CType(Dialog, TextForm).OKButton.PerformClick()
                                End Sub)
                    MainForm.TextButton.PerformClick()
                End Using
                ' "AB" gives at least three closed outlines: the outer edge of each letter plus at
                ' least one inner counter. A single distinct GroupGUID shows they are grouped as
                ' one object, and the mode returns to Selecting afterwards.
                Assert.True(Canvas.MyGraphicObjects.Count >= 3)
                Assert.All(Canvas.MyGraphicObjects, Sub(Outline) Assert.True(Outline.Closed))
                Assert.Single(Canvas.MyGraphicObjects.Select(Function(Outline) Outline.GroupGUID).Distinct)
                Assert.Equal("Selecting", Canvas.CurrentMode)
            End Sub)
    End Sub

    <Fact>
    Public Sub ConstructionLineIsDrawnButNotStitched()
        ProgramSession.Run(
            Sub()
                Dim Canvas = NewDocument().MyCanvasControl
                MainForm.ConstructionLineButton.PerformClick()
                ClickAt(Canvas, 100, 100)
                ClickAt(Canvas, 300, 100)
                PressEnter(Canvas)
                Dim Line = Canvas.MyGraphicObjects.Single()
                ' The two clicks give two path points. A "Construction" line gets no stitches at
                ' all.
                Assert.Equal("Construction", Line.TypeOfStichLine)
                Assert.Equal(2, Line.PathPoints.Count)
                Assert.Empty(Line.StichLinePoints)
            End Sub)
    End Sub

    <Fact>
    Public Sub RunningStitchLeavesASelectedFillOnlyItsOutline()
        ProgramSession.Run(
            Sub()
                Dim Canvas = NewDocument().MyCanvasControl
                Dim Shape = AddSquare(Canvas, 0, 0, 300)
                ' The type is set after AddGraphic, so the flag and undo calls are repeated to get
                ' fill stitches before they are counted.
                Shape.TypeOfStichLine = "Fill"
                Canvas.SetGraphicUpdateFlags(Shape)
                Canvas.UpdateUndoBuffer(True, True)
                Dim Filled = Shape.StichLinePoints.Count
                SelectAt(Canvas, New PointF(150, 0))
                MainForm.RunningStitchButton.PerformClick()
                Assert.Equal("Single", Shape.TypeOfStichLine)
                ' Integer division sets the upper limit at a tenth of the fill's count. If the
                ' fill has 900 stitches, the outline may have 40 to 90.
                Assert.InRange(Shape.StichLinePoints.Count, 40, Filled \ 10)
                ' Each stitch must lie within half a unit of one of the four sides. For (150,
                ' 0.2), the distance to the top edge is 0.2 and it passes. For (150, 150), the
                ' smallest distance is 150 and it fails.
                Assert.All(Shape.StichLinePoints, Sub(Stitch) Assert.True(Math.Min(Math.Min(Stitch.X, 300 - Stitch.X), Math.Min(Stitch.Y, 300 - Stitch.Y)) < 0.5))
            End Sub)
    End Sub

    <Fact>
    Public Sub LineSatinsThenABallCapOnItsEndExtendTheColumn()
        ProgramSession.Run(
            Sub()
                Dim Canvas = NewDocument().MyCanvasControl
                ' A 40-unit-long straight line to be satinned, picked at its midpoint.
                Dim Line = AddGraphic(Canvas, False, New PointF(0, 0), New PointF(400, 0))
                SelectAt(Canvas, New PointF(200, 0))
                MainForm.LineSatinsButton.PerformClick()
                Assert.Equal("LineSatins", Line.TypeOfStichLine)
                Assert.True(Line.SatinManual)
                WithCurveHandles(
                    Sub()
                        ' SelectAt starts by clearing the selection, so the line is selected
                        ' again, now with the handles showing, before the Ball item is chosen.
                        SelectAt(Canvas, New PointF(200, 0))
                        MainForm.CapDropDownButton.DropDownItems.Cast(Of ToolStripItem).Single(Function(Item) Item.Text = "Ball").PerformClick()
                        Assert.Equal("AddCap", Canvas.CurrentMode)
                        ' The click lands on the handle at the line's end point, where the cap is
                        ' added.
                        ClickOn(Canvas, 400, 0)
                    End Sub)
                Assert.True(Line.PathPoints.Count > 2)
                ' Both the path and the stitches must reach more than 40 units past the old end at
                ' X = 400. This shows the cap's column was added to the line, not just drawn
                ' beside it.
                Assert.True(Line.PathPoints.Max(Function(P) P.X) > 440)
                Assert.True(Line.StichLinePoints.Max(Function(P) P.X) > 440)
            End Sub)
    End Sub

    <Fact>
    Public Sub FillTopStitchesThenUnderlayRefillTheShapeAtTheTemplatesSettings()
        ProgramSession.Run(
            Sub()
                Dim Canvas = NewDocument().MyCanvasControl
                Dim Shape = AddSquare(Canvas, 0, 0, 300)
                SelectAt(Canvas, New PointF(150, 0))
                MainForm.FillTopStichesButton.PerformClick()
                ' The first entry of the default template objects supplies the settings the fill
                ' is expected to take, starting with its angle.
                Dim Template = StartUp.DefaultFileGraphicObject(0)
                Assert.Equal("Fill", Shape.TypeOfStichLine)
                Assert.Equal(Template.Angle, Shape.Angle)
                Assert.True(Shape.StichLinePoints.Count > 300)
                ' Every stitch stays within half a unit of the 0 to 300 square.
                Assert.All(Shape.StichLinePoints, Sub(Stitch)
                                                      Assert.InRange(Stitch.X, -0.5, 300.5)
                                                      Assert.InRange(Stitch.Y, -0.5, 300.5)
                                                  End Sub)
                MainForm.FillUnderlayButton.PerformClick()
                ' Underlay turns the fill by a quarter turn from the template's angle, so a
                ' template angle of 45 gives 135. It also uses half the template's underlay
                ' spacing.
                Assert.Equal(Template.Angle + 90, Shape.Angle)
                Assert.Equal(Template.UnderlaySpacing / 2, Shape.Spacing)
            End Sub)
    End Sub

    <Fact>
    Public Sub AddHoleClicksLeaveTheHoleUnstitched()
        ProgramSession.Run(
            Sub()
                Dim Canvas = NewDocument().MyCanvasControl
                Dim Shape = AddSquare(Canvas, 0, 0, 300)
                Shape.TypeOfStichLine = "Fill"
                ' The inner square lies entirely inside the outer one, which has a margin of 100
                ' units all round.
                AddSquare(Canvas, 100, 100, 100)
                WithCurveHandles(
                    Sub()
                        ' Each point is the midpoint of a top edge: the outer square first, then
                        ' the inner one.
                        SelectAt(Canvas, New PointF(150, 0), New PointF(150, 100))
                        MainForm.AddHoleButton.PerformClick()
                        ' These clicks pick the handles at a corner of each square, first the fill
                        ' and then the hole.
                        ClickOn(Canvas, 300, 0)
                        ClickOn(Canvas, 200, 100)
                    End Sub)
                ' The hole becomes part of the fill, so only the fill object remains.
                Assert.Same(Shape, Canvas.MyGraphicObjects.Single())
                Assert.True(Shape.StichLinePoints.Count > 300)
                ' "And" evaluates all four tests. The 5-unit margin inside the hole's 100 to 200
                ' edges allows for stitches that end right on the hole's border.
                Assert.DoesNotContain(Shape.StichLinePoints, Function(Stitch) Stitch.X > 105 And Stitch.X < 195 And Stitch.Y > 105 And Stitch.Y < 195)
            End Sub)
    End Sub

    <Fact>
    Public Sub FillPatternPickedInThePanelBecomesTheFillsPattern()
        ' The path is built before the session starts. Its folder is the shared data folder that
        ' also holds the shipped patterns.
        Dim PatternFile = StartUp.CommonApplicationDataFolderLocation & "\FillPatterns\Trial pattern.filpat"
        ProgramSession.Run(
            Sub()
                Dim Canvas = NewDocument().MyCanvasControl
                ' A 4 by 4 fill pattern, saved as the program saves one.
                Dim Pattern = NewLine(New PointF(0, 0), New PointF(40, 40))
                Pattern.TypeOfStichLine = "FillPattern"
                Pattern.ProgWidth = 4
                Pattern.ProgHeight = 4
                ' Four stitch positions inside the 4 by 4 cell declared by ProgWidth and
                ' ProgHeight.
                Pattern.StichObjectPoints.AddRange({New PointF(0, 0), New PointF(2, 1), New PointF(1, 2), New PointF(3, 3)})
                ' The pattern is saved as a list holding just this one object.
                MainForm.Save(PatternFile, New List(Of GraphicOject) From {Pattern}, False)
                Try
                    Dim Shape = AddSquare(Canvas, 0, 0, 300)
                    Shape.TypeOfStichLine = "Fill"
                    Canvas.SetGraphicUpdateFlags(Shape)
                    Canvas.UpdateUndoBuffer(True, True)
                    ' A copy of the plain fill's stitches, kept to show the pattern changed them.
                    Dim Plain = Shape.StichLinePoints.ToList
                    SelectAt(Canvas, New PointF(150, 0))
                    Dim Panel = CType(MainForm.ActiveMdiChild, MyDocument).MyFillPatternSelectionControl
                    ' The first look at a new pattern file tells the user to wait while its
                    ' thumbnail is drawn.
                    Using WhenModal(AddressOf PressOK)
                        MainForm.ChooseFillStitchPatternButton.PerformClick()
                    End Using
                    ' Column 0 holds each thumbnail's file path. Single requires exactly one row
                    ' to end with the trial file's name.
                    Dim Row = Enumerable.Range(0, Panel.CustomFileThumbnailGrid.RowCount).Single(Function(i) CStr(Panel.CustomFileThumbnailGrid(0, i).Value).EndsWith("Trial pattern.filpat"))
                    ' Column 1 of that row is clicked through the content-click handler, which
                    ' picks the pattern.
                    ClickCell(Panel.CustomFileThumbnailGrid, 1, Row, "OnCellContentClick")
                    Panel.OKButton.PerformClick()
                    Assert.EndsWith("Trial pattern.filpat", Shape.Filename)
                    ' The property grid shows the same file name, so the grid row and the object
                    ' agree after OK.
                    Assert.Equal(Shape.Filename, GridRow(CType(MainForm.ActiveMdiChild, MyDocument).MyPropertyGrid, "FillFilename").Value)
                    Assert.False(Plain.SequenceEqual(Shape.StichLinePoints))
                Finally
                    ' Windows file calls accept either separator, so the path with forward slashes
                    ' names the same file written above. Deleting it in Finally leaves the shared
                    ' folder as it was, even when an assertion fails.
                    IO.File.Delete(PatternFile.Replace("\", "/"))
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub CopiedStitchesPastedToALineRepeatAlongIt()
        ProgramSession.Run(
            Sub()
                Dim Canvas = NewDocument().MyCanvasControl
                ' A zigzag 40 units long and 20 high, as drawn without locks, so its stitches are
                ' exactly its five points.
                Dim ZigZag = AddGraphic(Canvas, False, New PointF(0, 0), New PointF(10, 20), New PointF(20, 0), New PointF(30, 20), New PointF(40, 0))
                ZigZag.TypeOfStichLine = "AsDrawnSingle"
                ZigZag.LockAtStart = False
                ZigZag.LockAtEnd = False
                Canvas.SetGraphicUpdateFlags(ZigZag)
                Dim Line = AddGraphic(Canvas, False, New PointF(0, 200), New PointF(400, 200))
                ' (5, 10) is the midpoint of the zigzag's first segment, from (0,0) to (10,20), so
                ' the click lands on that outline.
                SelectAt(Canvas, New PointF(5, 10))
                MainForm.CopyStichesMenu.PerformClick()
                SelectAt(Canvas, New PointF(200, 200))
                MainForm.PasteStichesToStichPatternMenu.PerformClick()
                Assert.Equal("StitchPattern", Line.TypeOfStichLine)
                ' The pasted pattern keeps the zigzag's 20-unit height and runs the full 400 units
                ' of the line. A 40-unit repeat fits ten times along it, which gives well over 30
                ' stitches.
                Assert.Equal(20, Line.StichLinePoints.Max(Function(P) P.Y) - Line.StichLinePoints.Min(Function(P) P.Y), 1)
                Assert.InRange(Line.StichLinePoints.Max(Function(P) P.X), 390, 410)
                Assert.True(Line.StichLinePoints.Count > 30)
            End Sub)
    End Sub

    <Fact>
    Public Sub MotifFillPanelFillsTheShapeWithTheShippedPattern()
        ProgramSession.Run(
            Sub()
                Dim Document = NewDocument()
                Dim Canvas = Document.MyCanvasControl
                Dim Shape = AddSquare(Canvas, 0, 0, 300)
                SelectAt(Canvas, New PointF(150, 0))
                ' MotifFillButton shows a modal message before the panel, and it is answered with
                ' OK.
                Using WhenModal(AddressOf PressOK)
                    MainForm.MotifFillButton.PerformClick()
                End Using
                Dim Thumbnails = Document.MyMotifControl.MyStitchPatternControl.CustomFileThumbnailGrid
                ' Column 0 holds the pattern file paths. The ordinary cell-click handler is used
                ' here on column 1 of the row for the shipped ZigZag pattern.
                ClickCell(Thumbnails, 1, Enumerable.Range(0, Thumbnails.RowCount).Single(Function(i) CStr(Thumbnails(0, i).Value).EndsWith("ZigZag.stipat")))
                Document.MyMotifControl.OKButton.PerformClick()
                Assert.Equal("MotifFill", Shape.TypeOfStichLine)
                Assert.EndsWith("ZigZag.stipat", Shape.StitchPatternFilename)
                Assert.True(Shape.StichLinePoints.Count > 300)
                ' Only Y is checked. The stitches must stay within one unit of the square's top
                ' and bottom edges.
                Assert.All(Shape.StichLinePoints, Sub(Stitch) Assert.InRange(Stitch.Y, -1, 301))
            End Sub)
    End Sub

    <Fact>
    Public Sub LetteringPanelLettersThenMoreSpacingMovesTheLaterLettersRight()
        ProgramSession.Run(
            Sub()
                Dim Document = NewDocument()
                Dim Line = LetterALine(Document, "ABC")
                Assert.Equal("Lettering", Line.TypeOfStichLine)
                Assert.Equal("ABC", Line.LetteringText)
                ' The stitches are copied before the change so the outer edges can be compared
                ' afterwards.
                Dim Before = Line.StichLinePoints.ToList
                Assert.True(Before.Count > 50)

                Dim Spacing = ManualLetterSpacing(Document)
                ' Column 2 of row 1 selects the spacing of the second letter, B.
                ClickCell(Spacing.LettingSpacingDataGridView, 2, 1)
                Spacing.SpacingIncrementTextBox.Text = "50"
                Spacing.NudgeRightButton.PerformClick()
                Spacing.OKButton.PerformClick()
                ' After the change, the left edge has not moved, because A stays put. The right
                ' edge has moved 50 units, because B and C after it both shift.
                Assert.Equal(50, Line.TextSpacing(1))
                Assert.Equal(Before.Min(Function(P) P.X), Line.StichLinePoints.Min(Function(P) P.X), 1)
                Assert.Equal(Before.Max(Function(P) P.X) + 50, Line.StichLinePoints.Max(Function(P) P.X), 1)
            End Sub)
    End Sub

    <Fact>
    Public Sub EnvelopeTransformationMapsTheObjectOntoTheAnchoredEnvelope()
        ProgramSession.Run(
            Sub()
                Dim Canvas = NewDocument().MyCanvasControl
                ' A four-sided envelope whose right side is taller than its left, closed by
                ' repeating (0,0).
                Dim Corners = {New PointF(0, 0), New PointF(300, -50), New PointF(300, 250), New PointF(0, 200), New PointF(0, 0)}
                Dim Envelope = AddGraphic(Canvas, True, Corners)
                Dim Square = AddSquare(Canvas, 50, 50, 100)
                WithCurveHandles(
                    Sub()
                        ' (150, −25) is the midpoint of the envelope's top edge, from (0,0) to
                        ' (300,−50).
                        SelectAt(Canvas, New PointF(150, -25))
                        MainForm.AddAnchorToAllEndpointsMenu.PerformClick()
                        ' One click on a corner handle anchors every end point of the envelope.
                        ' Every node snap is then checked to have the "AN" type.
                        ClickOn(Canvas, 300, -50)
                    End Sub)
                Assert.All(Envelope.NodeSnaps, Sub(Node) Assert.Equal("AN", Node.Type))
                ' The first selected object is the envelope, the others are warped into it.
                SelectAt(Canvas, New PointF(150, -25), New PointF(100, 50))
                MainForm.EnvelopeTransformationMenu.PerformClick()
                ' Each corner of the square maps to the envelope corner with the same index. For
                ' example, (50,50) goes to (0,0) and (150,50) goes to (300,−50).
                For i = 0 To 4
                    Assert.Equal(Corners(i).X, Square.PathPoints(i).X, 1)
                    Assert.Equal(Corners(i).Y, Square.PathPoints(i).Y, 1)
                Next
            End Sub)
    End Sub

    <Fact>
    Public Sub TurnIntoAppliqueMakesTheFourStepsFromTheTemplates()
        ProgramSession.Run(
            Sub()
                Dim Canvas = NewDocument().MyCanvasControl
                AddSquare(Canvas, 0, 0, 300)
                SelectAt(Canvas, New PointF(150, 0))
                MainForm.TurnIntoAppliqueButton.PerformClick()
                ' The object list holds exactly these four steps, in this order, in place of the
                ' square.
                Assert.Equal({"PlacementLine", "CuttingLine", "Tackdown", "TopStitches"}, Canvas.MyGraphicObjects.Select(Function(Graphic) Graphic.AppliqueStep))
                ' Template entries 1 to 4 line up with objects 0 to 3, so each step takes its
                ' stitch type from its own template entry.
                For i = 1 To 4
                    Assert.Equal(StartUp.DefaultFileGraphicObject(i).TypeOfStichLine, Canvas.MyGraphicObjects(i - 1).TypeOfStichLine)
                Next
                Assert.All(Canvas.MyGraphicObjects, Sub(Graphic) Assert.NotEmpty(Graphic.StichLinePoints))
            End Sub)
    End Sub

    <Fact>
    Public Sub RandomLongLineStitchesKeepTheirSpacingButStartAtARandomPlace()
        ProgramSession.Run(
            Sub()
                Dim Canvas = NewDocument().MyCanvasControl
                Dim Line = AsDrawnLine(Canvas, 1000)
                Line.StichLength = 25
                MainForm.AddStitchesToLongLineRandomButton.PerformClick()
                ' Forty stitch lengths of 25 cover the 1000-unit line.
                Assert.Equal("Random", Line.AddStitchesToLinesType)
                Dim Stitches = Line.StichLinePoints
                Assert.Equal(0, Stitches.First.X)
                Assert.Equal(1000, Stitches.Last.X)
                ' Forty stitch lengths: Normal puts 39 points between the ends, Random all 40,
                ' shifted by one random part of a stitch.
                Assert.Equal(42, Stitches.Count)
                ' If the random start is 10, the points are 0, 10, 35, 60 … 985 and then 1000.
                ' That is 42 points, with a first gap of 10, inner gaps of 25 and a last gap of
                ' 15.
                Assert.InRange(Stitches(1).X, 0, 25)
                AssertInnerStitchesApart(Stitches, 25)
            End Sub)
    End Sub

    <Fact>
    Public Sub JumpAnchorsClickedInThePanelBecomeTheObjectsJumpPath()
        ProgramSession.Run(
            Sub()
                Dim Document = NewDocument()
                Dim Canvas = Document.MyCanvasControl
                AddGraphic(Canvas, False, New PointF(0, 0), New PointF(100, 0))
                Dim Second = AddGraphic(Canvas, False, New PointF(300, 0), New PointF(400, 0))
                ' The second line is picked at its midpoint. The first line only gives it an
                ' object to jump from.
                SelectAt(Canvas, New PointF(350, 0))
                ClickRowButton(Document.MyPropertyGrid, "EditJumpStitches")
                Document.MyEditJumpStichesControl.AddAnchorsButton.PerformClick()
                Assert.Equal("AddingJumpAnchorPoints", Canvas.CurrentMode)
                ' The clicks are in design units, converted to pixels by ClickOn. The right click
                ' ends anchor mode and adds no third anchor, as the count of two shows.
                ClickOn(Canvas, 150, 100)
                ClickOn(Canvas, 250, 100)
                ClickOn(Canvas, 250, 100, MouseButtons.Right)
                Document.MyEditJumpStichesControl.OKButton.PerformClick()
                Assert.Equal("Manual", Second.EditJumpStitches)
                Assert.Equal(2, Second.JumpAnchorPoints.Count)
                ' The clicks land on whole pixels, a few design units apart.
                Assert.InRange(Second.JumpAnchorPoints(0).X, 147, 153)
                Assert.InRange(Second.JumpAnchorPoints(1).X, 247, 253)
            End Sub)
    End Sub

    <Fact>
    Public Sub WiderEmbossOnAnEmbossedSatinStitchesMoreOfTheColumn()
        ProgramSession.Run(
            Sub()
                Dim Document = NewDocument()
                Dim Canvas = Document.MyCanvasControl
                Dim Column = AddGraphic(Canvas, False, New PointF(0, 0), New PointF(300, 0))
                Column.TypeOfStichLine = "Satin"
                Column.SatinWidthInside = 60
                Column.SatinWidthOutside = 60
                AddGraphic(Canvas, False, New PointF(150, -100), New PointF(150, 100))
                WithCurveHandles(
                    Sub()
                        ' The column is picked on its centre line and the crossing line near its
                        ' top end.
                        SelectAt(Canvas, New PointF(100, 0), New PointF(150, 80))
                        MainForm.AddEmbossButton.PerformClick()
                        ' The handles clicked are the column's end and then the crossing line's
                        ' top end.
                        ClickOn(Canvas, 300, 0)
                        ClickOn(Canvas, 150, 100)
                    End Sub)
                Assert.Single(Column.ChildGraphic, Function(Child) Child.IsEmboss)
                SelectAt(Canvas, New PointF(100, 0))
                MainForm.AddStitchesToLongLineEmbossesButton.PerformClick()
                ' The lambda reads StichLinePoints each time it is called. It counts stitches from
                ' X = 100 to 200 around the groove, before and after the width changes.
                Dim InGroove = Function() Column.StichLinePoints.Where(Function(Stitch) Math.Abs(Stitch.X - 150) < 50).Count
                Dim Narrow = InGroove()
                ClickRowButton(Document.MyPropertyGrid, "EmbossSettings")
                Dim Emboss = Document.MyEmbossedControlAbridged
                ' The new width goes into column 1 of the first row and is applied by Update
                ' before OK.
                Emboss.EmbossFormDataGridView.Item(1, 0).Value = 40
                Emboss.UpdateButton.PerformClick()
                Emboss.OKButton.PerformClick()
                Assert.Equal(40, Column.ChildGraphic.Single(Function(Child) Child.IsEmboss).EmbossWidth)
                ' A wider emboss must add more than ten stitches in that band.
                Assert.True(InGroove() > Narrow + 10)
            End Sub)
    End Sub

    <Fact>
    Public Sub EmbossLineAcrossAFillPutsANeedlePointInEveryRowAlongIt()
        ProgramSession.Run(
            Sub()
                Dim Canvas = NewDocument().MyCanvasControl
                Dim Shape = AddSquare(Canvas, 0, 0, 300)
                Shape.TypeOfStichLine = "Fill"
                ' Angle 0 is set before the flag and undo calls, so the fill is stitched in rows
                ' at that angle before the stitches are counted.
                Shape.Angle = 0
                Canvas.SetGraphicUpdateFlags(Shape)
                Canvas.UpdateUndoBuffer(True, True)
                ' The count takes stitches within 6 units of Y = 150 and inside the square's left
                ' and right edges, leaving out the edges themselves.
                Dim OnLine = Function() Shape.StichLinePoints.Where(Function(Stitch) Stitch.X > 5 And Stitch.X < 295 And Math.Abs(Stitch.Y - 150) < 6).Count
                Dim Plain = OnLine()
                AddGraphic(Canvas, False, New PointF(-50, 150), New PointF(350, 150))
                WithCurveHandles(
                    Sub()
                        SelectAt(Canvas, New PointF(150, 0), New PointF(330, 150))
                        MainForm.AddEmbossButton.PerformClick()
                        ClickOn(Canvas, 300, 0)
                        ClickOn(Canvas, 350, 150)
                    End Sub)
                Assert.Single(Shape.ChildGraphic, Function(Child) Child.IsEmboss)
                ' More than 30 new needle points along the line shows the rows now stop on it.
                Assert.True(OnLine() > Plain + 30)
            End Sub)
    End Sub

    <Fact>
    Public Sub MovingTheLastSectionUpInManualOrderChangesTheFillOrder()
        ProgramSession.Run(
            Sub()
                Dim Document = NewDocument()
                Dim Canvas = Document.MyCanvasControl
                ' A closed U: a 300-unit square with a 100-unit-wide notch cut 200 units deep from
                ' the top edge.
                Dim U = AddGraphic(Canvas, True, New PointF(0, 0), New PointF(100, 0), New PointF(100, 200), New PointF(200, 200), New PointF(200, 0),
                                   New PointF(300, 0), New PointF(300, 300), New PointF(0, 300), New PointF(0, 0))
                SelectAt(Canvas, New PointF(50, 0))
                MainForm.FillTopStichesButton.PerformClick()
                Dim Before = U.StichLinePoints.ToList
                ' The section IDs are read before the panel opens. The expected order is built
                ' from them.
                Dim OrderBefore = U.SectionOrdering.Select(Function(Section) Section.SectionID).ToList
                MainForm.EditFillOrderButton.PerformClick()
                Dim Sections = Document.MySectionOrderingControl
                Assert.Equal(3, Sections.SectionsDataGridView.RowCount)
                Sections.ManualRadioButton.PerformClick()
                ' The last section's start and end are reversed, and that stays with it as it moves.
                ClickCell(Sections.SectionsDataGridView, 4, 2)
                ' Column 1 of row 2 selects the last section so that Up moves it above the middle
                ' one.
                ClickCell(Sections.SectionsDataGridView, 1, 2)
                Sections.UpButton.PerformClick()
                Sections.UpdateButton.PerformClick()
                Sections.OKButton.PerformClick()
                Assert.Equal("Manual", U.EditFillOrder)
                ' The order must read first, last, middle. The reversal must stay with the moved
                ' section and not with the section it passed.
                Assert.Equal({OrderBefore(0), OrderBefore(2), OrderBefore(1)}, U.SectionOrdering.Select(Function(Section) Section.SectionID))
                Assert.True(U.SectionOrdering(OrderBefore(2)).IsStartStopReversed)
                Assert.False(U.SectionOrdering(OrderBefore(1)).IsStartStopReversed)
                Assert.False(Before.SequenceEqual(U.StichLinePoints))
            End Sub)
    End Sub

    <Fact>
    Public Sub MoveToTopPutsTheObjectFirstAndTripleWalksItThreeTimes()
        ProgramSession.Run(
            Sub()
                Dim Document = NewDocument()
                Dim Canvas = Document.MyCanvasControl
                AddGraphic(Canvas, False, New PointF(0, 0), New PointF(100, 0))
                Dim Second = AddGraphic(Canvas, False, New PointF(0, 100), New PointF(200, 100))
                SelectAt(Canvas, New PointF(100, 100))
                ' The button is on the document, not on MainForm.
                Document.MoveUpToTopOfStitchOrderButton.PerformClick()
                Assert.Same(Second, Canvas.MyGraphicObjects(0))
                Dim Once = Second.StichLinePoints.Count
                ' The stitch type is typed into the property grid's Type row, as a user would do
                ' it.
                SetRowValue(Document.MyPropertyGrid, "Type", "Triple")
                Assert.Equal("Triple", Second.TypeOfStichLine)
                ' Triple walks the line three times, so it must give more than twice the stitches
                ' of the single walk.
                Assert.True(Second.StichLinePoints.Count > 2 * Once)
            End Sub)
    End Sub

    <Fact>
    Public Sub NudgingALettersRowMovesThatLetterAndNotTheOneBefore()
        ProgramSession.Run(
            Sub()
                Dim Document = NewDocument()
                Dim Line = LetterALine(Document, "AB")
                Dim Left = Line.StichLinePoints.Min(Function(P) P.X)
                Dim Right = Line.StichLinePoints.Max(Function(P) P.X)
                Dim Spacing = ManualLetterSpacing(Document)
                Spacing.SpacingIncrementTextBox.Text = "50"
                ' Row A moves A (and B after it), row B moves B but leaves A.
                ClickCell(Spacing.LettingSpacingDataGridView, 2, 0)
                Spacing.NudgeRightButton.PerformClick()
                ' The first nudge is checked before OK, because the panel applies the change right
                ' away.
                Assert.Equal(Left + 50, Line.StichLinePoints.Min(Function(P) P.X), 1)
                ClickCell(Spacing.LettingSpacingDataGridView, 2, 1)
                Spacing.NudgeRightButton.PerformClick()
                Spacing.OKButton.PerformClick()
                Assert.Equal(Left + 50, Line.StichLinePoints.Min(Function(P) P.X), 1)
                ' B is shifted by both nudges. If A starts at 0 and B ends at 500, the edges
                ' become 50 and 600.
                Assert.Equal(Right + 100, Line.StichLinePoints.Max(Function(P) P.X), 1)
            End Sub)
    End Sub

    <Fact>
    Public Sub TextAskedAt20MillimetresIs20MillimetresHigh()
        ProgramSession.Run(
            Sub()
                Dim Canvas = NewDocument().MyCanvasControl
                Using WhenModal(Sub(Dialog)
                                    CType(Dialog, TextForm).TextTextBox.Text = "AB"
                                    CType(Dialog, TextForm).HeightNumericUpDown.Value = 20
                                    CType(Dialog, TextForm).OKButton.PerformClick()
                                End Sub)
                    MainForm.TextButton.PerformClick()
                End Using
                ' The height is measured over the points of all the outlines together, from the
                ' highest point to the lowest.
                Dim Points = Canvas.MyGraphicObjects.SelectMany(Function(Outline) Outline.PathPoints).ToList
                ' The canvas works in tenths of a millimetre.
                Assert.InRange(Points.Max(Function(P) P.Y) - Points.Min(Function(P) P.Y), 199, 201)
            End Sub)
    End Sub

    <Fact>
    Public Sub FillPatternStitchesSplitALongLineByTheShippedDefaultPattern()
        ProgramSession.Run(
            Sub()
                Dim Canvas = NewDocument().MyCanvasControl
                ' An 800-unit line with 40-unit rows gives twenty stitch lengths, so there are
                ' more than twenty stitches.
                Dim Line = AsDrawnLine(Canvas, 800)
                MainForm.AddStitchesToLongLineFillPatternButton.PerformClick()
                ' The line must take the shipped default pattern from the shared data folder.
                Assert.Equal(StartUp.CommonApplicationDataFolderLocation & "\FillPatterns\DefaultFillPattern.filpat", Line.Filename)
                ' The default pattern's rows are 40 units (4 mm) long.
                Dim Stitches = Line.StichLinePoints
                Assert.Equal(800, Stitches.Last.X)
                Assert.True(Stitches.Count > 20)
                AssertInnerStitchesApart(Stitches, 40)
            End Sub)
    End Sub

    <Fact>
    Public Sub AnEditedDesignIsArchivedAndTheArchivedCopyOpensWithTheEdit()
        ProgramSession.Run(
            Sub()
                Dim Document = NewDocument()
                Dim Canvas = Document.MyCanvasControl
                AddGraphic(Canvas, False, New PointF(0, 0), New PointF(300, 0))
                AddGraphic(Canvas, False, New PointF(0, 100), New PointF(300, 100))
                SelectAt(Canvas, New PointF(150, 0))
                ' The Random button changes the first line's stitches, and Undo then puts them
                ' back.
                MainForm.AddStitchesToLongLineRandomButton.PerformClick()
                ' Undo puts line 1 back without flagging it; the next edit writes the archive.
                MainForm.UndoButton.PerformClick()
                SelectAt(Canvas, New PointF(150, 100))
                SetRowValue(Document.MyPropertyGrid, "Type", "Triple")
                ' File, Open Archived File lists the .stich files of this folder.
                Dim Archived = IO.Directory.GetFiles((StartUp.CommonApplicationDataFolderLocation & "\ArchivedFiles").Replace("\", "/"), "*.stich").
                    Single(Function(Name) Name.EndsWith(Document.DocumentGUID.ToString.Substring(0, 8) & ".stich"))
                ' Opening the file makes it the active child window, which must be a different
                ' document from the edited one.
                MainForm.OpenFile(Archived)
                Dim Opened = CType(MainForm.ActiveMdiChild, MyDocument)
                Assert.NotSame(Document, Opened)
                ' For each object, this joins its stitch type, its added-stitch type and every
                ' stitch point into one string. The lists must match in order, object for object.
                Dim Shown = Function(Graphics As List(Of GraphicOject)) Graphics.Select(Function(Graphic) Graphic.TypeOfStichLine & " " & Graphic.AddStitchesToLinesType & " " & String.Join(" ", Graphic.StichLinePoints)).ToList
                Assert.Equal(Shown(Canvas.MyGraphicObjects), Shown(Opened.MyCanvasControl.MyGraphicObjects))
                ' Index 1 is the second line, which must still carry the Triple type set through
                ' the grid.
                Assert.Equal("Triple", Opened.MyCanvasControl.MyGraphicObjects(1).TypeOfStichLine)
            End Sub)
    End Sub

End Class
