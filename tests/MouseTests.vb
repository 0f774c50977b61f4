Imports RalnoFen

''' <summary>
''' The canvas's mouse handlers, reached as MyDocument forwards the canvas's mouse events.
''' </summary>
<Collection("Program")>
Public Class MouseTests

    ''' <summary>
    ''' Simulates a left click by calling the canvas handlers directly. The move with no button
    ''' gives the canvas the pointer position first, then down, click and up follow in a real
    ''' click's order with the same arguments.
    ''' </summary>
    Private Shared Sub ClickAt(Canvas As CanvasControl, X As Integer, Y As Integer)
        Dim Click As New MouseEventArgs(MouseButtons.Left, 1, X, Y, 0)
        Canvas.CanvasControl_MouseMove(Canvas, New MouseEventArgs(MouseButtons.None, 0, X, Y, 0))
        Canvas.CanvasControl_MouseDown(Canvas, Click)
        Canvas.CanvasControl_MouseClick(Canvas, Click)
        Canvas.CanvasControl_MouseUp(Canvas, Click)
    End Sub

    <Fact>
    Public Sub ThreeClicksAndEnterDrawALineThroughTheClickedPoints()
        ProgramSession.Run(
            Sub()
                Dim Canvas = NewDocument().MyCanvasControl
                MainForm.LineButton.PerformClick()
                Dim Clicks = {New Point(100, 100), New Point(300, 120), New Point(300, 300)}
                For Each Click In Clicks
                    ClickAt(Canvas, Click.X, Click.Y)
                Next
                ' Enter ends the line after its third point.
                Canvas.CanvasControl_KeyDown(Canvas, New KeyEventArgs(Keys.Return))
                Assert.Single(Canvas.MyGraphicObjects)
                Dim Drawn = Canvas.MyGraphicObjects(0).PathPoints
                Assert.Equal(3, Drawn.Count)
                For i = 0 To 2
                    ' Expected points come from the canvas's own transform of the click, compared
                    ' to one decimal place.
                    Dim Expected = Canvas.GetTransformedMousePoint(New PointF(Clicks(i).X, Clicks(i).Y))
                    Assert.Equal(Expected.X, Drawn(i).X, 1)
                    Assert.Equal(Expected.Y, Drawn(i).Y, 1)
                Next
                ' Design units are the inverse of the canvas's translate and zoom.
                Assert.Equal((300 - Canvas.CanvasStartX) / Canvas.CurrentZoomValue, Drawn(1).X, 1)
                ' A line ended after one click is dropped, and the tool hands over to selecting.
                MainForm.LineButton.PerformClick()
                ClickAt(Canvas, 500, 100)
                Canvas.CanvasControl_KeyDown(Canvas, New KeyEventArgs(Keys.Return))
                Assert.Single(Canvas.MyGraphicObjects)
                ' No object is left in progress, and the canvas is back in Selecting mode.
                Assert.Null(Canvas.MyCurrentGraphObject)
                Assert.Equal("Selecting", Canvas.CurrentMode)
            End Sub)
    End Sub

    <Fact>
    Public Sub RepeatModePlacesThreeStarsWithSixClicks()
        ProgramSession.Run(
            Sub()
                Dim Canvas = NewDocument().MyCanvasControl
                ' Repeat mode is switched on before choosing the star tool and off again after.
                ' Each star takes two clicks, a start point and a point 80 pixels to the right, so
                ' six clicks make three stars.
                MainForm.RepeatObjectButton.PerformClick()
                MainForm.CreatingStar.PerformClick()
                For Each X In {100, 300, 500}
                    ClickAt(Canvas, X, 200)
                    ClickAt(Canvas, X + 80, 200)
                Next
                MainForm.RepeatObjectButton.PerformClick()
                Assert.Equal(3, Canvas.MyGraphicObjects.Count)
            End Sub)
    End Sub

    <Fact>
    Public Sub PlacedUserStarIsClosed()
        ProgramSession.Run(
            Sub()
                Dim Canvas = NewDocument().MyCanvasControl
                MainForm.CreatingStar.PerformClick()
                ClickAt(Canvas, 100, 200)
                ClickAt(Canvas, 180, 200)
                ' The star is selected so that Add to Special Shapes has an object to store.
                MainForm.SelectAllButton.PerformClick()
                ' The name is typed into the InputBox the program shows.
                Dim Answer As New Windows.Forms.Timer With {.Interval = 100}
                AddHandler Answer.Tick,
                    Sub()
                        ' The timer ticks while the modal InputBox runs its message loop. It takes
                        ' the last visible modal form and simply waits for the next tick until one
                        ' is open.
                        Dim Dialog = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(Open) Open.Visible AndAlso Open.Modal)
                        If Dialog Is Nothing Then Exit Sub
                        ' The timer is disposed before answering, so it cannot fire again while
                        ' the dialog closes.
                        Answer.Dispose()
                        Dialog.Controls.OfType(Of TextBox).Single().Text = "MyStar"
                        ' The "&" is stripped so the OK button matches whether or not its caption
                        ' has a mnemonic.
                        Dialog.Controls.OfType(Of Button).First(Function(Item) Item.Text.Replace("&", "") = "OK").PerformClick()
                    End Sub
                Answer.Start()
                ' This call returns only after the timer has answered the dialog.
                MainForm.AddObjectToSpecialShapesMenu.PerformClick()
                Try
                    ' The new entry "MyStar" chooses the stored shape, and two clicks place a
                    ' second one.
                    MainForm.UserDefinedShapesMenu.DropDownItems.Cast(Of ToolStripItem).Single(Function(Item) Item.Text = "MyStar").PerformClick()
                    ClickAt(Canvas, 400, 200)
                    ClickAt(Canvas, 480, 200)
                    Assert.Equal(2, Canvas.MyGraphicObjects.Count)
                    Assert.All(Canvas.MyGraphicObjects, Sub(Star) Assert.True(Star.Closed))
                Finally
                    ' The stored shape is removed and the menu rebuilt even when an assertion
                    ' fails, so later tests do not see "MyStar".
                    UserDefinedShapes.MyShapesGraphicList.RemoveAll(Function(Shape) Shape.Comments = "MyStar")
                    UserDefinedShapes.AddCustomerShapesToMenu()
                End Try
            End Sub)
    End Sub

End Class
