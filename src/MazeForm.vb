''' <summary>
''' A Windows Forms view that draws a maze grid held by a MazeSolver and lets the user edit it or
''' query paths through it. The constructor must create MyMaze before Load runs, because Load sizes
''' the picture box from the solver's row and column counts. MyMazeMap is the array that Paint
''' draws, indexed row first: it is reloaded from GetMaze before each edit or query and, in path
''' mode, replaced by the array FindPath returns. Cells holding 1 are filled dark gray and cells
''' holding 100 cyan, while the start cell is always drawn as a circle. Mouse handlers convert
''' pixels to cells, then either toggle walls or ask the solver for a path from the fixed start.
''' </summary>
Public Class MazeForm
    Private MyMaze As MazeSolverModule.MazeSolver
    Public MyMazeMap(,) As Integer
    Public MyCellSize As Integer = 6
    Public XStartingPoint As Integer = 5
    Public YStartingPoint As Integer = 5
    Private YGoal As Integer
    Private XGoal As Integer

    Private Sub MazeForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The extra 3 pixels leave room for the right and bottom outlines of the last cells; for
        ' example, 50 columns of size 6 give a width of 303.
        OutputPictureBox.Size = New Size(MyMaze.NumberOfColumns * MyCellSize + 3, MyMaze.NumberOfRows * MyCellSize + 3)
        PathLabel.Visible = False
        MessageLabel.Visible = False
    End Sub

    Sub New(ByVal MyPoints(,) As Integer, ByVal XStart As Integer, ByVal YStart As Integer)
        MyMazeMap = MyPoints
        XStartingPoint = XStart
        YStartingPoint = YStart

        InitializeComponent()

        ' MyMazeMap is then taken from the solver, so painting uses the solver's grid; the
        ' IsNothing guard in DrawWallsButton_CheckedChanged covers any event raised before this
        ' assignment.
        MyMaze = New MazeSolverModule.MazeSolver(MyPoints)
        MyMazeMap = MyMaze.GetMaze
    End Sub


    Private Sub OutputPictureBox_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles OutputPictureBox.Paint
        ' The Paint event will redraw the contents of the picture box
        ' whenever the control is moved, resized, etc.

        Dim gr As Graphics = e.Graphics

        ' Draw the cells.
        For y As Integer = 0 To MyMaze.NumberOfRows - 1
            For x As Integer = 0 To MyMaze.NumberOfColumns - 1
                ' Fills are inset by 1 pixel and shrunk by 1 so the outline stays visible; with
                ' size 6, cell x=2, y=3 is outlined at 12,18 and filled at 13,19 with side 5.
                gr.DrawRectangle(Pens.Black, _
                    x * MyCellSize, y * MyCellSize, _
                    MyCellSize, MyCellSize)

                If MyMazeMap(y, x) = 1 Then
                    gr.FillRectangle(Brushes.DarkGray, x * MyCellSize + 1, y * MyCellSize + 1, MyCellSize - 1, MyCellSize - 1)
                End If
                If MyMazeMap(y, x) = 100 Then
                    gr.FillRectangle(Brushes.Cyan, x * MyCellSize + 1, y * MyCellSize + 1, MyCellSize - 1, MyCellSize - 1)
                End If
            Next x
        Next y
        ' Drawn after the loop so the start marker sits on top of any fill.
        gr.FillEllipse(Brushes.DarkCyan, XStartingPoint * MyCellSize + 1, YStartingPoint * MyCellSize + 1, MyCellSize - 1, MyCellSize - 1)
    End Sub

    Private Sub OutputPictureBox_MouseDown(sender As Object, e As MouseEventArgs) Handles OutputPictureBox.MouseDown
        ' Integer division maps pixels to cells, so e.X = 17 with size 6 gives column 2; clicks in
        ' the 3-pixel margin give an index equal to the count and fail the bounds test.
        Dim ix As Integer = (e.X \ MyCellSize)
        Dim iY As Integer = (e.Y \ MyCellSize)
        Dim msg As String = ""
        If Not ix >= MyMaze.NumberOfColumns AndAlso Not ix < 0 AndAlso Not iY >= MyMaze.NumberOfRows AndAlso Not iY < 0 Then
            If DrawWallsButton.Checked Then
                MyMazeMap = MyMaze.GetMaze
                ' Any nonzero value, including 100, is cleared to 0, so only an empty cell becomes
                ' a wall.
                If MyMazeMap(iY, ix) = 0 Then
                    MyMazeMap(iY, ix) = 1
                Else
                    MyMazeMap(iY, ix) = 0
                End If
                Refresh()
            Else
                Dim PathList As New List(Of Point)
                ' Unlike FindPath, this call takes column before row; each point is listed as X
                ' then Y, and an empty list shows an empty message.
                MyMaze.GetSolvedPath(ix, iY, XStartingPoint, YStartingPoint, PathList)
                For Each pathitem In PathList
                    msg = msg & pathitem.X & "  " & pathitem.Y & vbCrLf
                Next

                MsgBox(msg)
            End If
        End If

    End Sub

    Private Sub OutputPictureBox_MouseMove(sender As Object, e As MouseEventArgs) Handles OutputPictureBox.MouseMove
        Dim iY As Integer = (e.Y \ MyCellSize)
        Dim ix As Integer = (e.X \ MyCellSize)
        If Not ix >= MyMaze.NumberOfColumns AndAlso Not ix < 0 AndAlso Not iY >= MyMaze.NumberOfRows AndAlso Not iY < 0 Then
            MyMazeMap = MyMaze.GetMaze
            If Not DrawWallsButton.Checked Then
                ' FindPath takes row before column; when it returns Nothing, MyMazeMap keeps the
                ' grid loaded just above, so no path is drawn.
                Dim solvedMaze As Integer(,) = MyMaze.FindPath(YStartingPoint, XStartingPoint, iY, ix)

                If solvedMaze IsNot Nothing Then
                    MyMazeMap = solvedMaze
                    PathLabel.Text = YStartingPoint & "," & XStartingPoint & " to " & iY & "," & ix
                Else
                    PathLabel.Text = "No Path Found"
                End If

                Refresh()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Behaves like the hover query but forces AllowDiagonals on, and the flag stays on afterwards.
    ''' </summary>
    Public Sub SolveMaze(ix As Integer, iY As Integer)
        If Not ix >= MyMaze.NumberOfColumns AndAlso Not ix < 0 AndAlso Not iY >= MyMaze.NumberOfRows AndAlso Not iY < 0 Then
            MyMazeMap = MyMaze.GetMaze
            MyMaze.AllowDiagonals = True
            Dim solvedMaze As Integer(,) = MyMaze.FindPath(YStartingPoint, XStartingPoint, iY, ix)

            If solvedMaze IsNot Nothing Then
                MyMazeMap = solvedMaze
                PathLabel.Text = YStartingPoint & "," & XStartingPoint & " to " & iY & "," & ix
            Else
                PathLabel.Text = "No Path Found"
            End If

            Refresh()
        End If
    End Sub

    Private Sub DrawWallsButton_CheckedChanged(sender As Object, e As EventArgs) Handles DrawWallsButton.CheckedChanged
        If Not IsNothing(MyMaze) Then
            MyMazeMap = MyMaze.GetMaze
        End If
        PathLabel.Visible = False
        MessageLabel.Visible = False
        Refresh()

    End Sub

    Private Sub FindPathButton_CheckedChanged_1(sender As Object, e As EventArgs) Handles FindPathButton.CheckedChanged
        ' Resyncs the solver with the checkbox each time this button's state changes.
        MyMaze.AllowDiagonals = AllowDiagonalButton.Checked
        PathLabel.Visible = True
        MessageLabel.Visible = True
    End Sub

    Private Sub ResetMazeButton_Click(sender As Object, e As EventArgs) Handles ResetMazeButton.Click
        ' The new solver keeps the old dimensions, and the start point is unchanged.
        MyMaze = New MazeSolverModule.MazeSolver(MyMaze.NumberOfRows, MyMaze.NumberOfColumns)
        MyMaze.AllowDiagonals = AllowDiagonalButton.Checked
        MyMazeMap = MyMaze.GetMaze
        Me.Refresh()
    End Sub

    Private Sub AllowDiagonalButton_CheckedChanged(sender As Object, e As EventArgs) Handles AllowDiagonalButton.CheckedChanged
        MyMaze.AllowDiagonals = AllowDiagonalButton.Checked
    End Sub
End Class
