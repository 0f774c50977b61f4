' Builds and reshapes the stitch lists of embroidery graphic objects on the canvas. It warps motif
' points between two rails of a shape, repeats stitch runs, adds samples where segments cross
' holes in a region, splits paths into subpaths, attaches underlay and end paths, adds lock
' stitches, and manages section child graphics. Most methods that add stitch points also add one
' default StitchPointProperties per point, so StichLinePoints and StitchLineInfo keep matching
' counts. AddLockStiches reads the current first and last stitches, so anything added to the ends
' later lies outside the locks.
Imports System.Drawing.Drawing2D
Imports EmbroideryWare
Partial Public Class CanvasControl
   Inherits UserControl


   ''' <summary>
   ''' Warps every point of the motif objects between two rails taken from the shape's flattened
   ''' path, then writes the points back in place. Any exception is swallowed, so a shape with fewer
   ''' than four subpaths leaves the objects unchanged.
   ''' </summary>
   Public Sub EnvelopeTransform(MyShapeCurves As GraphicOject, ByRef MyLocalGraphicObjects As List(Of GraphicOject))

      Try

         Dim PointList As New List(Of PointList)
         Dim BoundingRectangle(4) As PointF
         Dim MotifWidth As Single
         Dim MotifHeight As Single
         Dim MyList As New List(Of PointF)
         ' Collects every motif point into MyList relative to the motif's bounding box; below, X
         ' is used as a fraction of rail length and Y as a blend factor between the rails.
         GetBoundingBox(Me, MyLocalGraphicObjects, BoundingRectangle, MotifWidth, MotifHeight)
         For Each graphic In MyLocalGraphicObjects
            AddAllPointsToGraphic(graphic, MyList, BoundingRectangle, MotifWidth, MotifHeight)
         Next
         CreatePaths(MyShapeCurves)
         MyShapeCurves.MainPathFlattened.Flatten()
         ' Splits the flattened path into subpaths, starting a new list at each Start point type;
         ' this needs the first point to be a Start, or Last fails on the empty list.
         For m0 = 0 To MyShapeCurves.MainPathFlattened.PathPoints.Count - 1
            If MyShapeCurves.MainPathFlattened.PathTypes(m0) = PathPointType.Start Then
               PointList.Add(New PointList)
               PointList.Last.Points.Add(CopyClass(MyShapeCurves.MainPathFlattened.PathPoints(m0)))
            Else
               PointList.Last.Points.Add(CopyClass(MyShapeCurves.MainPathFlattened.PathPoints(m0)))
            End If
         Next
         ' Subpath 2 is reversed so it is walked in the opposite order from the one it was drawn
         ' in, and fractions along it pair with the same fractions along subpath 0.
         PointList(2).Points.Reverse()
         PointList(3).Points.Reverse()
         ' Lengths are measured before the extra point is appended, so a fraction of 1 still falls
         ' on the extended rail rather than past its end.
         Dim ListLength0 = TotalPathLength(PointList(0).Points)
         Dim ListLength2 = TotalPathLength(PointList(2).Points)
         ' Appends a point built from the last segment with factor 1.05, giving the rail a short
         ' tail beyond its last point.
         PointList(0).Points.Add(ReturnPoint(PointList(0).Points(PointList(0).Points.Count - 2), PointList(0).Points(PointList(0).Points.Count - 1), 1.05))
         PointList(2).Points.Add(ReturnPoint(PointList(2).Points(PointList(2).Points.Count - 2), PointList(2).Points(PointList(2).Points.Count - 1), 1.05))
         For m0 = 0 To MyList.Count - 1
            Dim MyPoint1 As PointF
            Dim MyPoint2 As PointF
            ' Example: X = 0.5 and ListLength0 = 200 locate the point 100 units along rail 0; the
            ' same fraction is used on rail 2, and Y then blends the two points.
            Dim MyCalculation = MyList(m0).X * ListLength0
            ReturnPoint(MyCalculation, 0, PointList(0).Points, MyPoint1)
            MyCalculation = MyList(m0).X * ListLength2
            ReturnPoint(MyCalculation, 0, PointList(2).Points, MyPoint2)
            MyList(m0) = ReturnPoint(MyPoint1, MyPoint2, MyList(m0).Y)
         Next
         ' Count starts at zero for the first object, and the points are consumed in the same
         ' object order in which AddAllPointsToGraphic gathered them.
         Dim Count As Integer = 0
         For Each Line In MyLocalGraphicObjects
            ReplaceAllPointsInGraphic(Line, MyList, Count)
         Next
      Catch ex As Exception
      End Try



   End Sub

   ''' <summary>
   ''' Rewrites the stitch list so the run is sewn two, three or four times, and replaces
   ''' StitchLineInfo with one default entry per new point. Any other type string leaves the graphic
   ''' untouched.
   ''' </summary>
   Public Sub AddStitchesForDoubleTripleQuad(ByRef Graphic As GraphicOject, AddStitchesType As String)
      Select Case AddStitchesType
         ' Double sews forward and then back, so A B C becomes A B C C B A, doubling the count and
         ' repeating the end point.
         Case "Double", "AsDrawnDouble"
            Dim NewList As New List(Of PointF)
            Dim NewList1 As New List(Of StitchPointProperties)
            For m0 = 0 To Graphic.StichLinePoints.Count - 1
               NewList.Add(Graphic.StichLinePoints(m0))
               NewList1.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))
            Next
            For m0 = Graphic.StichLinePoints.Count - 1 To 0 Step -1
               NewList.Add(Graphic.StichLinePoints(m0))
               NewList1.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))
            Next
            Graphic.StichLinePoints = CopyClass(NewList)
            Graphic.StitchLineInfo = CopyClass(NewList1)
         ' Triple sews each segment forward, back and forward again, so A B C becomes A B A B C B
         ' C, giving 3n-2 points; an empty list fails on index 0.
         Case "Triple", "AsDrawnTriple"
            Dim NewList As New List(Of PointF)
            Dim NewList1 As New List(Of StitchPointProperties)
            NewList.Add(Graphic.StichLinePoints(0))
            NewList1.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))

            For m0 = 1 To Graphic.StichLinePoints.Count - 1

               NewList.Add(Graphic.StichLinePoints(m0))
               NewList1.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))
               NewList.Add(Graphic.StichLinePoints(m0 - 1))
               NewList1.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))
               NewList.Add(Graphic.StichLinePoints(m0))
               NewList1.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))

            Next
            Graphic.StichLinePoints = CopyClass(NewList)
            Graphic.StitchLineInfo = CopyClass(NewList1)
         ' Quad repeats the forward-and-back pass twice, so A B C becomes A B C C B A A B C C B A,
         ' giving 4n points.
         Case "Quad", "AsDrawnQuad"
            Dim NewList As New List(Of PointF)
            Dim NewList1 As New List(Of StitchPointProperties)
            For m0 = 0 To Graphic.StichLinePoints.Count - 1
               NewList.Add(Graphic.StichLinePoints(m0))
               NewList1.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))
            Next
            For m0 = Graphic.StichLinePoints.Count - 1 To 0 Step -1
               NewList.Add(Graphic.StichLinePoints(m0))
               NewList1.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))
            Next
            For m0 = 0 To Graphic.StichLinePoints.Count - 1
               NewList.Add(Graphic.StichLinePoints(m0))
               NewList1.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))
            Next
            For m0 = Graphic.StichLinePoints.Count - 1 To 0 Step -1
               NewList.Add(Graphic.StichLinePoints(m0))
               NewList1.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))
            Next
            Graphic.StichLinePoints = CopyClass(NewList)
            Graphic.StitchLineInfo = CopyClass(NewList1)
      End Select
   End Sub
   ''' <summary>
   ''' For each motif, rebuilds its stitch list by adding samples along each segment whose two ends
   ''' are both inside the region, wherever a sample lies outside it, such as over a hole. Only
   ''' StichLinePoints is replaced.
   ''' </summary>
   Public Sub AddExtraPointsInHoles(ByRef MyRegion As Region, ByRef MyMotifGraphicList As List(Of GraphicOject))
      Dim MyPoint As New PointF
      Dim MyNewList As New List(Of PointF)
      Dim MyVisibleList As New List(Of Boolean)
      For m0 = 0 To MyMotifGraphicList.Count - 1

         MyNewList.Clear()
         MyVisibleList.Clear()
         ' Each point's inside test is stored first, so the next point's result can be checked
         ' without testing it again.
         For m1 = 0 To MyMotifGraphicList(m0).StichLinePoints.Count - 1
            If MyRegion.IsVisible(MyMotifGraphicList(m0).StichLinePoints(m1)) Then
               MyVisibleList.Add(True)
            Else
               MyVisibleList.Add(False)
            End If

         Next
         For m1 = 0 To MyMotifGraphicList(m0).StichLinePoints.Count - 1
            If MyVisibleList(m1) = True Then
               If m1 < MyMotifGraphicList(m0).StichLinePoints.Count - 1 Then
                  If MyVisibleList(m1 + 1) = True Then
                     Dim PointDistance = DistanceTwoPoints(MyMotifGraphicList(m0).StichLinePoints(m1), MyMotifGraphicList(m0).StichLinePoints(m1 + 1))
                     MyNewList.Add(CopyClass(MyMotifGraphicList(m0).StichLinePoints(m1)))
                     ' Samples lie at each whole unit of distance from the segment start; for a
                     ' segment 5.5 long, m2 runs 0 to 5, giving six candidates.
                     For m2 = 0 To PointDistance
                        MyPoint = ReturnPoint(MyMotifGraphicList(m0).StichLinePoints(m1), m2, MyMotifGraphicList(m0).StichLinePoints(m1 + 1))
                        If MyRegion.IsVisible(MyPoint) = False Then
                           MyNewList.Add(MyPoint)
                        End If
                     Next
                  Else
                     ' When the next point lies outside, or this is the last point, only the point
                     ' itself is kept.
                     MyNewList.Add(CopyClass(MyMotifGraphicList(m0).StichLinePoints(m1)))
                  End If
               Else
                  MyNewList.Add(CopyClass(MyMotifGraphicList(m0).StichLinePoints(m1)))
               End If

            Else
               MyNewList.Add(CopyClass(MyMotifGraphicList(m0).StichLinePoints(m1)))
            End If

         Next
         MyMotifGraphicList(m0).StichLinePoints = CopyClass(MyNewList)
      Next
   End Sub
   ''' <summary>
   ''' Replaces the output with a new group holding one point list per subpath, opened at each Start
   ''' type; an empty path gives an empty group.
   ''' </summary>
   Public Sub SplitupIntoManycurves(MyPath As GraphicsPath, ByRef MyFlattenCurveGroup As List(Of List(Of PointF)))
      MyFlattenCurveGroup = New List(Of List(Of PointF))
      ' The path data arrays are copied before they are read, so the path itself is not touched.
      Dim types As Byte() = CopyBySerialization(MyPath.PathData.Types)
      Dim points As PointF() = CopyBySerialization(MyPath.PathData.Points)
      For index = 0 To types.Count - 1
         If types(index) = PathPointType.Start Then
            MyFlattenCurveGroup.Add(New List(Of PointF))
         End If
         MyFlattenCurveGroup.Last.Add(points(index))
      Next
   End Sub

   ''' <summary>
   ''' Places each underlay child's points ahead of the stitches and then calls
   ''' AddStichesToLongLines on the front of the list.
   ''' </summary>
   Public Sub AddUnderlay(Graphic As EmbroideryWare.GraphicOject)
      For Each childline In Graphic.ChildGraphic
         If childline.IsUnderlay = True Then
            ' Inserting at index 0 from the last point back to the first keeps the child's own
            ' order; a second underlay child ends up ahead of the first.
            For m1 = childline.PathPoints.Count - 1 To 0 Step -1
               Graphic.StichLinePoints.Insert(0, New PointF(childline.PathPoints(m1).X, childline.PathPoints(m1).Y))
               Graphic.StitchLineInfo.Insert(0, New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))
            Next
            ' The range begins at 0 and reaches one past the inserted points, so it ends at the
            ' stitch that was first before the insertion.
            AddStichesToLongLines(Graphic, childline.StichLength, 0, childline.PathPoints.Count + 1)
         End If
      Next
   End Sub
   ''' <summary>
   ''' Appends each end-path child's points after the stitches and runs AddStichesToLongLines from
   ''' the stitch just before the appended block to the end of the list.
   ''' </summary>
   Public Sub AddEndPath(Graphic As EmbroideryWare.GraphicOject)

      For Each childline In Graphic.ChildGraphic
         If childline.IsEndPath = True Then
            For m1 = 0 To childline.PathPoints.Count - 1
               Graphic.StichLinePoints.Add(New PointF(childline.PathPoints(m1).X, childline.PathPoints(m1).Y))
               Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))
            Next

            AddStichesToLongLines(Graphic, childline.StichLength, Graphic.StichLinePoints.Count - childline.PathPoints.Count - 1, Graphic.StichLinePoints.Count)
         End If
      Next
   End Sub

   ''' <summary>
   ''' Adds lock stitches at the start and/or end of the stitch list according to LockType; an
   ''' unknown type adds nothing. At least two stitch points are needed, because the lock points are
   ''' measured along the first or last segment.
   ''' </summary>
   Public Sub AddLockStiches(ByRef Graphic As EmbroideryWare.GraphicOject)

      Dim lockLength As Integer = 10
      ' An empty LockType is saved on the graphic as BackAndForthTwice, so the default remains
      ' after this call.
      If Graphic.LockType = "" Then
         Graphic.LockType = "BackAndForthTwice"
      End If
      If Graphic.LockAtStart Then
         Dim BottomPoint = New PointF(Graphic.StichLinePoints(0).X, Graphic.StichLinePoints(0).Y)
         ' TopPoint lies lockLength (10) units from the first stitch toward the second, and
         ' TopPoint1 lies 2 units along the same direction.
         Dim TopPoint As PointF = ReturnPoint(Graphic.StichLinePoints(0), lockLength, Graphic.StichLinePoints(1))
         Dim TopPoint1 As PointF = ReturnPoint(Graphic.StichLinePoints(0), 2, Graphic.StichLinePoints(1))
         Dim NewCordinates As New List(Of PointF)
         Select Case Graphic.LockType
            ' The guard skips indices at or past the last stitch, so short lists yield fewer lock
            ' points.
            Case "Last3Once"
               For m0 = 1 To 3
                  If m0 < Graphic.StichLinePoints.Count - 1 Then
                     NewCordinates.Add(New PointF(Graphic.StichLinePoints(m0).X, Graphic.StichLinePoints(m0).Y))
                  End If
               Next
            Case "Last3Twice"
               For m0 = 1 To 3
                  If m0 < Graphic.StichLinePoints.Count - 1 Then
                     NewCordinates.Add(New PointF(Graphic.StichLinePoints(m0).X, Graphic.StichLinePoints(m0).Y))
                  End If
               Next
               For m0 = 2 To 0 Step -1
                  If m0 < Graphic.StichLinePoints.Count - 1 Then
                     NewCordinates.Add(New PointF(Graphic.StichLinePoints(m0).X, Graphic.StichLinePoints(m0).Y))
                  End If
               Next
            Case "BackAndForthOnce"
               For m0 = 0 To 0
                  NewCordinates.Add(New PointF(TopPoint.X, TopPoint.Y))
                  NewCordinates.Add(New PointF(BottomPoint.X, BottomPoint.Y))
               Next
            Case "BackAndForthTwice"
               For m0 = 0 To 1
                  NewCordinates.Add(New PointF(TopPoint.X, TopPoint.Y))
                  NewCordinates.Add(New PointF(BottomPoint.X, BottomPoint.Y))
               Next
            Case "AtPointTwice"
               NewCordinates.Add(New PointF(TopPoint1.X, TopPoint1.Y))
               NewCordinates.Add(New PointF(BottomPoint.X, BottomPoint.Y))
            Case "AtPointThrice"
               NewCordinates.Add(New PointF(TopPoint1.X, TopPoint1.Y))
               NewCordinates.Add(New PointF(BottomPoint.X, BottomPoint.Y))
               NewCordinates.Add(New PointF(TopPoint1.X, TopPoint1.Y))
         End Select

         ' Each point is inserted at index 0, so the list ends up reversed: T B T B gives B T B T
         ' before the first stitch, and Last3Once gives p3 p2 p1 before p0.
         For m0 = 0 To NewCordinates.Count - 1
            Graphic.StichLinePoints.Insert(0, NewCordinates(m0))
            Graphic.StitchLineInfo.Insert(0, New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))
         Next

      End If

      If Graphic.LockAtEnd Then
         Dim BottomPoint = New PointF(Graphic.StichLinePoints(Graphic.StichLinePoints.Count - 1).X, Graphic.StichLinePoints(Graphic.StichLinePoints.Count - 1).Y)
         ' Measured after the start lock has been inserted; the top points lie along the last
         ' segment, back toward the second-to-last stitch.
         Dim TopPoint As PointF = ReturnPoint(Graphic.StichLinePoints(Graphic.StichLinePoints.Count - 1), lockLength, Graphic.StichLinePoints(Graphic.StichLinePoints.Count - 2))
         Dim TopPoint1 As PointF = ReturnPoint(Graphic.StichLinePoints(Graphic.StichLinePoints.Count - 1), 2, Graphic.StichLinePoints(Graphic.StichLinePoints.Count - 2))
         Dim NewCordinates As New List(Of PointF)
         Select Case Graphic.LockType
            ' With n points, this takes indices n-2, n-3 and n-4, walking back from the end; the
            ' guard stops the walk when fewer points exist.
            Case "Last3Once"
               For m0 = 1 To 3
                  If m0 - 1 < Graphic.StichLinePoints.Count - 1 Then
                     NewCordinates.Add(New PointF(Graphic.StichLinePoints(Graphic.StichLinePoints.Count - m0 - 1).X, Graphic.StichLinePoints(Graphic.StichLinePoints.Count - m0 - 1).Y))
                  End If
               Next
            Case "Last3Twice"
               For m0 = 1 To 3
                  If m0 - 1 < Graphic.StichLinePoints.Count - 1 Then
                     NewCordinates.Add(New PointF(Graphic.StichLinePoints(Graphic.StichLinePoints.Count - m0 - 1).X, Graphic.StichLinePoints(Graphic.StichLinePoints.Count - m0 - 1).Y))
                  End If
               Next
               ' Walks forward again over n-3, n-2 and n-1, finishing back on the last stitch.
               For m0 = 2 To 0 Step -1
                  If m0 - 1 < Graphic.StichLinePoints.Count - 1 Then
                     NewCordinates.Add(New PointF(Graphic.StichLinePoints(Graphic.StichLinePoints.Count - m0 - 1).X, Graphic.StichLinePoints(Graphic.StichLinePoints.Count - m0 - 1).Y))
                  End If
               Next
            Case "BackAndForthOnce"
               For m0 = 0 To 0
                  NewCordinates.Add(New PointF(TopPoint.X, TopPoint.Y))
                  NewCordinates.Add(New PointF(BottomPoint.X, BottomPoint.Y))
               Next
            Case "BackAndForthTwice"
               For m0 = 0 To 1
                  NewCordinates.Add(New PointF(TopPoint.X, TopPoint.Y))
                  NewCordinates.Add(New PointF(BottomPoint.X, BottomPoint.Y))
               Next
            Case "AtPointTwice"
               NewCordinates.Add(New PointF(TopPoint1.X, TopPoint1.Y))
               NewCordinates.Add(New PointF(BottomPoint.X, BottomPoint.Y))
            Case "AtPointThrice"
               NewCordinates.Add(New PointF(TopPoint1.X, TopPoint1.Y))
               NewCordinates.Add(New PointF(BottomPoint.X, BottomPoint.Y))
               NewCordinates.Add(New PointF(TopPoint1.X, TopPoint1.Y))

         End Select

         ' Appended in the order built, so the lock trails directly after the last stitch.
         For m0 = 0 To NewCordinates.Count - 1
            Graphic.StichLinePoints.Add(NewCordinates(m0))
            Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))
         Next
      End If

   End Sub
   ''' <summary>
   ''' Drops the section start children and keeps copies of the rest. Each kept child's
   ''' non-serialisable parts are set up again and its handles are rebuilt in canvas coordinates.
   ''' </summary>
   Public Sub ClearSectionChildGraphics(Graphic As EmbroideryWare.GraphicOject)
      Dim NewList As New List(Of EmbroideryWare.GraphicOject)
      For m2 = 0 To Graphic.ChildGraphic.Count - 1
         If Graphic.ChildGraphic(m2).IsSectionStartPath = False Then
            NewList.Add(CopyClass(Graphic.ChildGraphic(m2)))
         End If
      Next
      Graphic.ChildGraphic = CopyClass(NewList)
      Dim MyMatrix As New Matrix
      ' With the default prepend order, the scale applies first: point (10,5) at zoom 2 with
      ' canvas start (100,50) maps to (120,60).
      MyMatrix.Translate(CanvasStartX, CanvasStartY)
      MyMatrix.Scale(CurrentZoomValue, CurrentZoomValue)
      For Each Line In Graphic.ChildGraphic
         Line.InitializeNonSerialiableComponents()
         CreateHandles(Me, Line, -1)
         ' One handle path is expected for each path point of the child.
         For m2 = 0 To Line.PathPoints.Count - 1
            Line.HandlePath(m2).Transform(MyMatrix)
         Next
      Next
      MyMatrix.Dispose()


   End Sub
   ''' <summary>
   ''' Returns the first child whose SectionID matches, so a repeated ID finds only the earliest
   ''' child; returns Nothing when none matches.
   ''' </summary>
   Public Function ReturnGraphicForSectionID(Graphic As EmbroideryWare.GraphicOject, SectionID As Integer) As GraphicOject
      For Each Line In Graphic.ChildGraphic
         If Line.SectionID = SectionID Then
            Return Line
         End If
      Next
      Return Nothing
   End Function


End Class
