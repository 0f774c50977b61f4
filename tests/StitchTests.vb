Imports RalnoFen

''' <summary>
''' Stitches made by the canvas when a graphic is committed, as DrawPathAlreadyCreated has them
''' made.
''' </summary>
<Collection("Program")>
Public Class StitchTests

    ''' <summary>
    ''' Commit adds the graphic to a fresh document on the UI thread with locks off and ID 1, sets
    ''' its update flags, then records the undo buffer, which makes the stitches. The same instance
    ''' is returned, so its StichLinePoints can be read on the test thread afterwards.
    ''' </summary>
    Private Shared Function Commit(Graphic As GraphicOject) As GraphicOject
        ProgramSession.Run(
            Sub()
                Graphic.LockAtStart = False
                Graphic.LockAtEnd = False
                Graphic.ID = 1
                Dim Canvas = NewDocument().MyCanvasControl
                Canvas.MyGraphicObjects.Add(Graphic)
                Canvas.SetGraphicUpdateFlags(Graphic)
                Canvas.UpdateUndoBuffer(True, True)
            End Sub)
        Return Graphic
    End Function

    Private Shared Function Distance(A As PointF, B As PointF) As Double
        Return Math.Sqrt((A.X - B.X) ^ 2 + (A.Y - B.Y) ^ 2)
    End Function

    ''' <summary>
    ''' The path is 100 + 37 long. At length 25 a single walk puts 4 stitches on the first leg and 2
    ''' on the second, so 1 + 6 = 7 points; triple walks each stitch three times, so 1 + 3 × 6 = 19.
    ''' </summary>
    <Theory>
    <InlineData("Single", 7)>
    <InlineData("Triple", 19)>
    Public Sub LineStitchesAreNoLongerThanTheStitchLengthAndWalkItAsOftenAsTheTypeSays(StitchType As String, Expected As Integer)
        Dim Line = NewLine(New PointF(0, 0), New PointF(100, 0), New PointF(100, 37))
        Line.TypeOfStichLine = StitchType
        Line.StichLength = 25
        Dim Stitches = Commit(Line).StichLinePoints
        Assert.Equal(Expected, Stitches.Count)
        ' StitchLineInfo holds one entry for each stitch point.
        Assert.Equal(Stitches.Count, Line.StitchLineInfo.Count)
        For i = 1 To Stitches.Count - 1
            ' The 0.01 allowance absorbs float rounding on stitches of exactly 25.
            Assert.InRange(Distance(Stitches(i - 1), Stitches(i)), 0, 25.01)
        Next
        ' The stitches end exactly on the last path point.
        Assert.Equal(New PointF(100, 37), Stitches.Last)
    End Sub

    <Fact>
    Public Sub SatinStitchesZigZagBetweenItsRails()
        ' A straight automatic satin 200 long and 15 each side at spacing 4, with no underlay or
        ' added stitches, leaves only the zigzag to check.
        Dim Column = NewLine(New PointF(0, 0), New PointF(200, 0))
        Column.TypeOfStichLine = "Satin"
        Column.SatinManual = False
        Column.SatinWidthInside = 15
        Column.SatinWidthOutside = 15
        Column.SatinSpacing = 4
        Column.AddStitchesToLines = False
        Column.UnderlayType = "None"
        Dim Stitches = Commit(Column).StichLinePoints
        ' A length of 200 at spacing 4 gives about 50 crossings, so more than 40 stitches are
        ' expected.
        Assert.True(Stitches.Count > 40)
        For i = 1 To Stitches.Count - 1
            ' Each stitch crosses from one rail to the other.
            Assert.True(Math.Sign(Stitches(i).Y) = -Math.Sign(Stitches(i - 1).Y), "stitch " & i)
            ' Every stitch lies on a rail 15 from the centre line, give or take 1.
            Assert.InRange(Math.Abs(Stitches(i).Y), 14, 16)
        Next
    End Sub

    <Fact>
    Public Sub FillRowsStayInsideTheShape()
        ' The closed 200 by 100 rectangle repeats its first point at the end.
        Dim Shape = NewLine(New PointF(0, 0), New PointF(200, 0), New PointF(200, 100), New PointF(0, 100), New PointF(0, 0))
        Shape.TypeOfStichLine = "Fill"
        Shape.Closed = True
        Shape.Angle = 0
        Shape.Spacing = 4
        Shape.StichLength = 25
        Shape.Filename = ""
        Dim Stitches = Commit(Shape).StichLinePoints
        Assert.True(Stitches.Count > 100)
        Assert.All(Stitches, Sub(P)
                                 ' Stitches may lie up to 0.5 beyond an edge.
                                 Assert.InRange(P.X, -0.5, 200.5)
                                 Assert.InRange(P.Y, -0.5, 100.5)
                             End Sub)
        ' Rows at the spacing: about 100 / 4 distinct row heights.
        Assert.InRange(Stitches.Select(Function(P) Math.Round(P.Y)).Distinct.Count, 20, 30)
    End Sub

    <Fact>
    Public Sub LetteringStitchesTheTypedLettersFromTheShippedFontInOrder()
        Dim Lettering As GraphicOject = Nothing
        ProgramSession.Run(
            Sub()
                Dim Document = NewDocument()
                ' The base line is 600 long, with room for three letters.
                Lettering = NewLine(New PointF(0, 0), New PointF(600, 0))
                Lettering.TypeOfStichLine = "Lettering"
                Lettering.LetteringFilename = StartUp.ApplicationDirectoryPath & "\Lettering\Outline Sans.ewlet"
                ' The shipped font must be permitted before its letters are added.
                Assert.True(Document.MyCanvasControl.LetteringPermitted(Lettering.LetteringFilename))
                ' The lettering file name is applied before the letters "ABC" are added from it.
                Document.UpdateLetteringFilename(Lettering)
                Document.AddLetterFile(Lettering, "ABC")
                Lettering.ID = 1
                Document.MyCanvasControl.MyGraphicObjects.Add(Lettering)
                Document.MyCanvasControl.SetGraphicUpdateFlags(Lettering)
                Document.MyCanvasControl.UpdateUndoBuffer(True, True)
            End Sub)
        Dim Stitches = Lettering.StichLinePoints
        Assert.True(Stitches.Count > 100)
        ' The three letters follow each other from left to right along the line.
        Dim Thirds = {Stitches.Take(Stitches.Count \ 3), Stitches.Skip(2 * Stitches.Count \ 3)}
        ' The first third of the stitches must lie, on average, to the left of the last third.
        Assert.True(Thirds(0).Average(Function(P) P.X) < Thirds(1).Average(Function(P) P.X))
    End Sub

    ''' <summary>
    ''' A straight automatic satin 200 long and 15 wide on each side, without underlay.
    ''' </summary>
    Private Shared Function NewSatinColumn() As GraphicOject
        Dim Column = NewLine(New PointF(0, 0), New PointF(200, 0))
        Column.TypeOfStichLine = "Satin"
        Column.SatinManual = False
        Column.UnderlayType = "None"
        Return Column
    End Function

    <Fact>
    Public Sub AutomaticSatinWithAnArrowStartCapIsStitchedWithTheArrow()
        Dim Column = NewSatinColumn()
        Column.StartCap = "Arrow"
        ' The column keeps the default widths and only the start cap changes.
        Dim Stitches = Commit(Column).StichLinePoints
        ' The plain column ends at X = 0 and is 15 wide on each side; the arrow reaches past both.
        Assert.True(Stitches.Min(Function(P) P.X) < -20)
        Assert.True(Stitches.Max(Function(P) Math.Abs(P.Y)) > 20)
    End Sub

    <Fact>
    Public Sub StraightSatinTakesTheWavyEdgePatternsWidths()
        ' The pattern: a satin whose rails are 20 apart at X = 0, 100 and 200 and 40 apart between.
        Dim Pattern = NewSatinColumn()
        ' The pattern rails sit at ±10 at X 0, 100 and 200 and at ±20 at X 50 and 150, so the
        ' column is 20 wide at the ends and middle and 40 wide between.
        Pattern.SatinManual = True
        Pattern.ChildGraphic.Add(NewLine({0, 50, 100, 150, 200}.Select(Function(X, i) New PointF(X, If(i Mod 2 = 0, -10, -20))).ToArray))
        Pattern.ChildGraphic.Add(NewLine({0, 50, 100, 150, 200}.Select(Function(X, i) New PointF(X, If(i Mod 2 = 0, 10, 20))).ToArray))
        Dim PatternFile = IO.Path.Combine(IO.Path.GetTempPath, "Wavy.edgpat")
        ' Commit opens its own new document, so it is the active MDI child when the edge-pattern
        ' panel is taken below.
        Dim Column = Commit(NewSatinColumn())
        ProgramSession.Run(
            Sub()
                MainForm.Save(PatternFile, New List(Of GraphicOject) From {Pattern}, False)
                Column.Selected = True
                Dim Panel = CType(MainForm.ActiveMdiChild, MyDocument).MyEdgePatternSelectionControl
                ' The panel is loaded before the file name is set and Update is clicked, which
                ' applies the pattern to the selected column.
                Panel.LoadMe()
                Panel.FileNameTextBox.Text = PatternFile
                Panel.UpdateButton.PerformClick()
            End Sub)
        ' A pattern file that cannot be read is reported.
        Dim Reported As Boolean = False
        ' The pattern file is emptied, and WhenModal is given a handler that records any modal
        ' message and closes it.
        IO.File.WriteAllBytes(PatternFile, {})
        ProgramSession.Run(
            Sub()
                Using JobsDrawingAndStitchTests.WhenModal(Sub(Message)
                                                              Reported = True
                                                              Message.Close()
                                                          End Sub)
                    CType(MainForm.ActiveMdiChild, MyDocument).MyEdgePatternSelectionControl.UpdateButton.PerformClick()
                End Using
            End Sub)
        IO.File.Delete(PatternFile)
        Assert.True(Reported)
        ' The column is 30 wide, as the pattern is on average; it becomes 40 wide where the pattern
        ' is 40 wide and 20 where the pattern is 20.
        Dim HalfWidthAt = Function(X As Single) Column.StichLinePoints.Where(Function(P) Math.Abs(P.X - X) < 3).Max(Function(P) Math.Abs(P.Y))
        Assert.InRange(HalfWidthAt(50), 18, 22)
        Assert.InRange(HalfWidthAt(100), 8, 12)
        Assert.InRange(HalfWidthAt(150), 18, 22)
    End Sub

End Class
