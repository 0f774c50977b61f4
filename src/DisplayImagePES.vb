' Draws MyMazeMap as a grid of square cells on every Paint, filling True cells dark gray. Callers
' set MyMazeMap, and optionally MyCellSize, before the form paints. Each pass renders into an
' off-screen bitmap that is then copied to the form in one step.
Imports System.Drawing.Drawing2D

Public Class DisplayImagePES
    ''' <summary>
    ''' Cell side in pixels; at 6, cell (2, 3) starts at x = 18, y = 12.
    ''' </summary>
    Public MyCellSize As Integer = 6
    Public MyMazeMap(,) As Boolean
    Public myGraphics As Graphics

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Close()
    End Sub

    Private Sub DisplayImagePES_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        DrawGraphics()
    End Sub

    Public Sub DrawGraphics()
        Dim clientgraphics As Graphics = CreateGraphics()
        Dim bm As Bitmap
        Dim memgraphics As Graphics

        'Cool trick to fix flicker - InterpolationMode doesn't work  'http://vb.net-informations.com/gdi-plus/vb-disable-flicker.htm
        bm = New Bitmap(Width, Height)
        memgraphics = Graphics.FromImage(bm)
        memgraphics.SmoothingMode = SmoothingMode.AntiAlias
        memgraphics.Clear(BackColor)

        memgraphics.Clip = New Region(New Rectangle(0, 0, Me.Width, Me.Height))

        'Draw the grid
        Try
            ' If MyMazeMap is Nothing, GetLength throws and the empty Catch leaves only the
            ' background.
            For m = 0 To MyMazeMap.GetLength(0) - 1
                ' The first index is the row (y), the second the column (x); fills are inset one
                ' pixel so the outline stays visible.
                For n = 0 To MyMazeMap.GetLength(1) - 1
                    'Outline the cell
                    memgraphics.DrawRectangle(Pens.Black, n * MyCellSize, m * MyCellSize, MyCellSize, MyCellSize)

                    'Fill the cell
                    If MyMazeMap(m, n) = True Then memgraphics.FillRectangle(Brushes.DarkGray, n * MyCellSize + 1, m * MyCellSize + 1, MyCellSize - 1, MyCellSize - 1)
                Next
            Next
        Catch ex As Exception
        End Try


        'Draw the image
        clientgraphics.Clip = New Region(New Rectangle(0, 0, Me.Width, Me.Height)) 'Needed   'http://stackoverflow.com/questions/5612077/how-to-use-region-in-graphics-drawimage-in-c-c
        clientgraphics.DrawImageUnscaled(bm, 0, 0)

        ' The bitmap and both Graphics objects are created on each call, so all three are disposed
        ' here.
        memgraphics.Dispose()
        bm.Dispose()
        clientgraphics.Dispose()
    End Sub
End Class
