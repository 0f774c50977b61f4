' Draws the dashed preview of a path the user is still creating onto an off-screen Graphics
' supplied by the caller. Geometry is built in document coordinates in up to three GraphicsPath
' objects and mapped to the screen by one matrix built from the canvas origin and zoom. The
' strings in CurrentMode and LastMode choose which pieces are drawn. In column creation, the
' parity of CurrentColumnPoint picks which of the two child graphics is being extended. Nothing is
' drawn while PlayingMovieNow is set, and the matrix and paths are always disposed in the Finally
' block.
Imports System.Drawing.Drawing2D

Imports EmbroideryWare

Partial Public Class CanvasControl
    Inherits UserControl

    ''' <summary>
    ''' Called with the graphic under construction. Any exception, such as indexing PathPoints of an
    ''' empty child graphic, silently ends drawing for this call, and the Finally block still
    ''' disposes the resources.
    ''' </summary>
    Public Sub DrawNewPathBeingCreated(Graphic As GraphicOject, OffScreenGraphics As Graphics)
        If PlayingMovieNow Then Exit Sub
        Dim MyMatrix = New Matrix
        Dim mygraphicspath As New GraphicsPath
        Dim mygraphicspath2 As New GraphicsPath
        Dim mygraphicspath3 As GraphicsPath = Nothing
        Try
            ' Marker size is divided by zoom so that, after the matrix scales it back up, each
            ' square stays 6 pixels wide; at zoom 2 it is 3 document units.
            Dim TempMark = 6 / CurrentZoomValue

            ' Both calls prepend, so points are scaled first and then translated: at zoom 2 with
            ' origin (100,50), the point (10,5) lands at (120,60).
            MyMatrix.Translate(CanvasStartX, CanvasStartY)
            MyMatrix.Scale(CurrentZoomValue, CurrentZoomValue)

            ' When the graphic already has points, a rubber band runs from its last point to the
            ' mouse; otherwise only marker squares are drawn.
            If Graphic.PathPoints.Count > 0 Then
                mygraphicspath.AddRectangle(New RectangleF(CurrentTransformedMousePoint.X - TempMark / 2,
                                                               CurrentTransformedMousePoint.Y - TempMark / 2, TempMark, TempMark))

                If CurrentMode = "CreatingColumn" Then
                    If LastMode = "CreatingCurveColumnThroughPoints" Then
                        ' An odd CurrentColumnPoint extends child 1 into the second path and an
                        ' even one extends child 0 into the first. UpdateSpline fills the array,
                        ' and only its first four entries form the Bezier.
                        If IsOdd(CurrentColumnPoint) Then
                            Dim SplinePoints(4) As PointF
                            UpdateSpline(CurrentTransformedMousePoint, Graphic.ChildGraphic(1), SplinePoints)
                            mygraphicspath2.AddBezier(SplinePoints(0), SplinePoints(1), SplinePoints(2), SplinePoints(3))
                        Else
                            Dim SplinePoints(4) As PointF
                            UpdateSpline(CurrentTransformedMousePoint, Graphic.ChildGraphic(0), SplinePoints)
                            mygraphicspath.AddBezier(SplinePoints(0), SplinePoints(1), SplinePoints(2), SplinePoints(3))
                        End If

                    Else
                        ' Rails already collected are drawn only when they hold at least two
                        ' points. The live segment then starts at the last point of the active
                        ' rail.
                        If StartUp.MyTopForm.CurveColumnButton.Checked Then
                            If ColumnPoints0.Count > 1 Then mygraphicspath.AddLines(ColumnPoints0.ToArray())
                            If ColumnPoints1.Count > 1 Then mygraphicspath2.AddLines(ColumnPoints1.ToArray())
                        End If
                        If IsOdd(CurrentColumnPoint) Then
                            mygraphicspath2.AddLine(Graphic.ChildGraphic(1).PathPoints(Graphic.ChildGraphic(1).PathPoints.Count - 1), CurrentTransformedMousePoint)
                        Else
                            mygraphicspath.AddLine(Graphic.ChildGraphic(0).PathPoints(Graphic.ChildGraphic(0).PathPoints.Count - 1), CurrentTransformedMousePoint)
                        End If
                    End If
                Else
                    ' Spline mode previews a single Bezier computed from the graphic itself rather
                    ' than a straight segment.
                    If LastMode = "CreatingSpline" Then
                        Dim SplinePoints(4) As PointF
                        UpdateSpline(CurrentTransformedMousePoint, Graphic, SplinePoints)
                        mygraphicspath.AddBezier(SplinePoints(0), SplinePoints(1), SplinePoints(2), SplinePoints(3))
                    Else

                        If ColumnPoints0.Count > 1 Then mygraphicspath.AddLines(ColumnPoints0.ToArray())

                        mygraphicspath.AddLine(Graphic.PathPoints(Graphic.PathPoints.Count - 1), CurrentTransformedMousePoint)

                        ' Receives the same final segment, so mode-specific shapes follow the
                        ' rubber band.
                        DrawSpecialShapes(Graphic, mygraphicspath,
                                          MyLocalCurrentDocument.MyCanvasControl.LastMode,
                                          Graphic.PathPoints(Graphic.PathPoints.Count - 1), CurrentTransformedMousePoint, True)
                    End If
                End If
                If CurrentMode = "Freehand" Then
                    If StartUp.MyTopForm.FreeHandByLengthMenu.Checked Then
                        ' Val yields 0 for non-numeric text, so empty or invalid input is also
                        ' reset to 2.
                        If Val(StartUp.MyTopForm.FreehandLengthTextBox.Text) <= 0 Then StartUp.MyTopForm.FreehandLengthTextBox.Text = "2"
                        ' The guide marker sits along the segment from the last point toward the
                        ' mouse, at the box value times 10; for example, 2 becomes 20.
                        CurrentStitchMarkerTransformedMousePoint =
                            GeometryAndPointFunctions.ReturnPoint(Graphic.PathPoints(Graphic.PathPoints.Count - 1),
                                        CSng(Val(StartUp.MyTopForm.FreehandLengthTextBox.Text) * 10), CurrentTransformedMousePoint, True)
                        If StartUp.MyTopForm.StitchDistanceGuideMarkerMenu.Checked Then
                            mygraphicspath.AddRectangle(New RectangleF(CurrentStitchMarkerTransformedMousePoint.X - TempMark / 2,
                                                           CurrentStitchMarkerTransformedMousePoint.Y - TempMark / 2, TempMark, TempMark))
                        End If
                    End If
                Else
                    If StartUp.MyTopForm.StitchDistanceGuideMarkerMenu.Checked Then
                        ' Outside freehand mode, the marker distance comes from the application
                        ' default instead of the text box.
                        CurrentStitchMarkerTransformedMousePoint =
                            GeometryAndPointFunctions.ReturnPoint(Graphic.PathPoints(Graphic.PathPoints.Count - 1),
                                       CSng(StartUp.AppSettings.Defaults.StitchDistanceGuideMarker), CurrentTransformedMousePoint, True)
                        mygraphicspath.AddRectangle(New RectangleF(CurrentStitchMarkerTransformedMousePoint.X - TempMark / 2,
                                                       CurrentStitchMarkerTransformedMousePoint.Y - TempMark / 2, TempMark, TempMark))
                    End If
                End If
                If CurrentMode = "PuffCapCurved" Or CurrentMode = "PuffCapStraight" Then
                    If ColumnPoints0.Count > 1 Then mygraphicspath.AddLines(ColumnPoints0.ToArray())

                    mygraphicspath.AddLine(Graphic.PathPoints(Graphic.PathPoints.Count - 1), CurrentTransformedMousePoint)
                End If
                ' The dash style is set on the shared CreationPen and stays on it after this call.
                CreationPen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash
                ' In "Creating" mode only the first path is drawn; other modes also draw the
                ' second path, which stays empty unless column drawing filled it.
                If CurrentMode = "Creating" Then
                    mygraphicspath.Transform(MyMatrix)
                    OffScreenGraphics.DrawPath(CreationPen, mygraphicspath)
                Else
                    mygraphicspath.Transform(MyMatrix)
                    OffScreenGraphics.DrawPath(CreationPen, mygraphicspath)

                    mygraphicspath2.Transform(MyMatrix)
                    OffScreenGraphics.DrawPath(CreationPen, mygraphicspath2)

                End If
            Else
                If CurrentMode = "CreatingColumn" Then
                    ' On an odd column point with no points yet on this graphic, the last point of
                    ' child 0 is marked as well as the mouse position.
                    If IsOdd(CurrentColumnPoint) Then
                        mygraphicspath.AddRectangle(New RectangleF(MyCurrentGraphObject.ChildGraphic(0).PathPoints.Last.X - TempMark / 2,
                                                  MyCurrentGraphObject.ChildGraphic(0).PathPoints.Last.Y - TempMark / 2, TempMark, TempMark))
                        mygraphicspath.AddRectangle(New RectangleF(CurrentTransformedMousePoint.X - TempMark / 2,
                                                              CurrentTransformedMousePoint.Y - TempMark / 2, TempMark, TempMark))
                    Else
                        mygraphicspath.AddRectangle(New RectangleF(CurrentTransformedMousePoint.X - TempMark / 2,
                                                              CurrentTransformedMousePoint.Y - TempMark / 2, TempMark, TempMark))
                    End If
                Else

                    mygraphicspath.AddRectangle(New RectangleF(CurrentTransformedMousePoint.X - TempMark / 2,
                                                              CurrentTransformedMousePoint.Y - TempMark / 2, TempMark, TempMark))
                End If
                mygraphicspath.Transform(MyMatrix)
                OffScreenGraphics.DrawPath(CreationPen, mygraphicspath)
                ' Snap guide lines skip MyMatrix, so SnapToPointX, SnapToPointY and
                ' CurrentMousePoint are drawn exactly as stored.
                If StartUp.MyTopForm.IsControlKeyPressed Then

                    mygraphicspath3 = New GraphicsPath


                    If FoundX Then
                        ' StartFigure keeps the horizontal and vertical guides as separate lines
                        ' instead of joining them.
                        mygraphicspath3.StartFigure()
                        mygraphicspath3.AddLine(SnapToPointX, CurrentMousePoint)
                    End If
                    If FoundY Then
                        mygraphicspath3.StartFigure()
                        mygraphicspath3.AddLine(CurrentMousePoint, SnapToPointY)
                    End If
                    If FoundX Or FoundY Then
                        If Not IsNothing(OffScreenGraphics) Then
                            OffScreenGraphics.DrawPath(MyPathPen, mygraphicspath3)
                        End If
                    End If
                End If
            End If

        Catch ex As Exception

        Finally
            ' The third path exists only when the control key branch created it, hence the Nothing
            ' check.
            MyMatrix.Dispose()
            mygraphicspath.Dispose()
            mygraphicspath2.Dispose()
            If mygraphicspath3 IsNot Nothing Then mygraphicspath3.Dispose()
        End Try

    End Sub


End Class
