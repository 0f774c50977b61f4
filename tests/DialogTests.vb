Imports RalnoFen

<Collection("Program")>
Public Class DialogTests

    <Fact>
    Public Sub MazeSolverFindsAWayAroundWallsAndRefusesAWalledInCell()
        Dim Map(,) As Integer = {{0, 1, 0, 0},
                                 {0, 1, 0, 1},
                                 {0, 0, 0, 1},
                                 {1, 1, 1, 0}}
        Dim Solver As New MazeSolverModule.MazeSolver(Map)
        Dim Path As New List(Of Point)
        Solver.GetSolvedPath(0, 0, 2, 0, Path)
        Assert.Equal({New Point(0, 0), New Point(0, 1), New Point(0, 2), New Point(1, 2), New Point(2, 2), New Point(2, 1), New Point(2, 0)}, Path)
        Assert.Null(Solver.FindPath(0, 0, 3, 3))
        Solver.AllowDiagonals = True
        Assert.Equal(100, Solver.FindPath(0, 0, 3, 3)(3, 3))
    End Sub

    <Fact>
    Public Sub TextBecomesClosedOutlinesShapedLikeTheLetters()
        Dim Outlines As List(Of GraphicOject) = Nothing
        ProgramSession.Run(
            Sub()
                Dim Document = NewDocument()
                Dim Dialog As New TextForm
                Dialog.Show()
                Dialog.TextTextBox.Text = "AB"
                Dialog.OKButton.PerformClick()
                Outlines = Document.MyCanvasControl.MyGraphicObjects
            End Sub)
        ' A is an outline and one counter, B an outline and two.
        Assert.Equal(5, Outlines.Count)
        Assert.All(Outlines, Sub(Outline) Assert.True(Outline.Closed))
        Dim Lefts = Outlines.Select(Function(Outline) Outline.PathPoints.Min(Function(P) P.X)).OrderBy(Function(X) X).ToList
        Assert.True(Lefts.Last > Lefts.First + 50)
    End Sub

End Class
