Module MazeSolverModule

    ''' <summary>
    ''' Finds the shortest path through a grid by a breadth-first search. The grid is indexed
    ''' (row, column): 0 is a free cell, 1 is a wall, and FindPath marks the path cells with 100.
    ''' The solver works on the caller's array itself, not on a copy, so walls set in it after the
    ''' solver was made (or in the array GetMaze returns) are seen by the next search.
    ''' </summary>
    Public Class MazeSolver
        Private MyMap(,) As Integer
        ''' <summary>
        ''' When True a step may also go to the four diagonal neighbours.
        ''' </summary>
        Public Property AllowDiagonals As Boolean = False

        Private Const PathCell As Integer = 100

        Public Sub New(ByVal map As Integer(,))
            MyMap = map
        End Sub

        Public Sub New(ByVal rows As Integer, ByVal cols As Integer)
            ReDim MyMap(rows - 1, cols - 1)
        End Sub

        Public ReadOnly Property NumberOfRows As Integer
            Get
                Return MyMap.GetLength(0)
            End Get
        End Property

        Public ReadOnly Property NumberOfColumns As Integer
            Get
                Return MyMap.GetLength(1)
            End Get
        End Property

        ''' <summary>
        ''' Returns the solver's own map, so changes made to it stay in the solver.
        ''' </summary>
        Public Function GetMaze() As Integer(,)
            Return MyMap
        End Function

        ''' <summary>
        ''' Row first, then column. Returns a copy of the map with the cells of the path, both ends
        ''' included, set to 100, or Nothing when the end cannot be reached.
        ''' </summary>
        Public Function FindPath(ByVal startRow As Integer, ByVal startCol As Integer, ByVal endRow As Integer, ByVal endCol As Integer) As Integer(,)
            Dim MyPath As List(Of Point) = SearchPath(startRow, startCol, endRow, endCol)
            If IsNothing(MyPath) Then Return Nothing
            Dim SolvedMap(,) As Integer = CType(MyMap.Clone, Integer(,))
            For Each Cell As Point In MyPath
                SolvedMap(Cell.Y, Cell.X) = PathCell
            Next
            Return SolvedMap
        End Function

        ''' <summary>
        ''' Column first, then row. Fills MyPathList with the cells from the first point to the
        ''' second, both included, as points with X = column and Y = row. The list is left empty when
        ''' there is no path.
        ''' </summary>
        Public Sub GetSolvedPath(ByVal FromX As Integer, ByVal FromY As Integer, ByVal ToX As Integer, ByVal ToY As Integer, ByRef MyPathList As List(Of Point))
            If IsNothing(MyPathList) Then MyPathList = New List(Of Point)
            MyPathList.Clear()
            Dim MyPath As List(Of Point) = SearchPath(FromY, FromX, ToY, ToX)
            If IsNothing(MyPath) Then Exit Sub
            MyPathList.AddRange(MyPath)
        End Sub

        ''' <summary>
        ''' Breadth-first search from the start cell to the end cell. The start cell is always
        ''' entered, even when it is a wall; every other cell of the path must be 0. Returns the
        ''' cells in order from start to end, or Nothing.
        ''' </summary>
        Private Function SearchPath(ByVal startRow As Integer, ByVal startCol As Integer, ByVal endRow As Integer, ByVal endCol As Integer) As List(Of Point)
            Dim Rows As Integer = NumberOfRows
            Dim Cols As Integer = NumberOfColumns
            If startRow < 0 Or startRow >= Rows Or startCol < 0 Or startCol >= Cols Then Return Nothing
            If endRow < 0 Or endRow >= Rows Or endCol < 0 Or endCol >= Cols Then Return Nothing
            If Not (startRow = endRow And startCol = endCol) And MyMap(endRow, endCol) <> 0 Then Return Nothing

            ' Previous cell of each visited cell, as row * Cols + col; -1 = not visited.
            Dim Previous(Rows * Cols - 1) As Integer
            For i = 0 To Previous.Length - 1
                Previous(i) = -1
            Next

            Dim StepRows() As Integer
            Dim StepCols() As Integer
            If AllowDiagonals Then
                StepRows = {-1, 1, 0, 0, -1, -1, 1, 1}
                StepCols = {0, 0, -1, 1, -1, 1, -1, 1}
            Else
                StepRows = {-1, 1, 0, 0}
                StepCols = {0, 0, -1, 1}
            End If

            Dim StartIndex As Integer = startRow * Cols + startCol
            Dim EndIndex As Integer = endRow * Cols + endCol
            Dim Queue As New Queue(Of Integer)
            Previous(StartIndex) = StartIndex
            Queue.Enqueue(StartIndex)
            Do While Queue.Count > 0 And Previous(EndIndex) = -1
                Dim Current As Integer = Queue.Dequeue()
                Dim Row As Integer = Current \ Cols
                Dim Col As Integer = Current Mod Cols
                For k = 0 To StepRows.Length - 1
                    Dim NextRow As Integer = Row + StepRows(k)
                    Dim NextCol As Integer = Col + StepCols(k)
                    If NextRow >= 0 And NextRow < Rows And NextCol >= 0 And NextCol < Cols Then
                        Dim NextIndex As Integer = NextRow * Cols + NextCol
                        If Previous(NextIndex) = -1 And MyMap(NextRow, NextCol) = 0 Then
                            Previous(NextIndex) = Current
                            Queue.Enqueue(NextIndex)
                        End If
                    End If
                Next
            Loop

            If Previous(EndIndex) = -1 Then Return Nothing

            Dim MyPath As New List(Of Point)
            Dim Index As Integer = EndIndex
            Do
                MyPath.Insert(0, New Point(Index Mod Cols, Index \ Cols))
                If Index = StartIndex Then Exit Do
                Index = Previous(Index)
            Loop
            Return MyPath
        End Function
    End Class

End Module
