' Builds the columns of points used for fill stitching and flags which points are pattern points,
' using either a fill pattern file or a fixed stitch-length count. There are two layouts: straight
' vertical columns stepped across a bounding box, and curved columns spread between the sides of a
' four-sided curve shape. Both builders append PointColumn entries whose Points, Segment,
' MazeValue and Pattern lists grow in step, one entry per point. The lettering checks look one
' level into EmbroideryFont children. A pair of recursive routines first turns a graphic tree's
' path points into box-relative values, then writes a list back in the same depth-first order, so
' the tree must not change between the two calls.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Windows.Forms
Imports EmbroideryWare
Imports System.Resources
Imports System.IO.Ports
Partial Public Class CanvasControl
    Inherits UserControl

    ''' <summary>
    ''' Drops a near-duplicate last point, then moves both end points. Each step needs more than two
    ''' points, so a two-point list is left as it is. The list is changed in place.
    ''' </summary>
    Public Sub AdjustEndWalkEnds(ByRef MyPoints As List(Of PointF))
        If MyPoints.Count > 2 Then
            ' A last point within 0.01 of the one before it is treated as a repeat and removed, so
            ' the end adjustment below measures toward a distinct neighbour.
            If GeometryAndPointFunctions.DistanceTwoPoints(MyPoints(MyPoints.Count - 1), MyPoints(MyPoints.Count - 2)) < 0.01 Then
                MyPoints.RemoveAt(MyPoints.Count - 1)
            End If

        End If
        ' Checked again because the removal can leave only two points. Each end point is then
        ' replaced by ReturnPoint at length 4 toward its neighbour, the same call form used below
        ' to place points along the line between two points.
        If MyPoints.Count > 2 Then
            Dim MyLengthChange As Single = 4
            MyPoints(0) = GeometryAndPointFunctions.ReturnPoint(MyPoints(0), MyLengthChange, MyPoints(1))
            MyPoints(MyPoints.Count - 1) = GeometryAndPointFunctions.ReturnPoint(MyPoints(MyPoints.Count - 1), MyLengthChange, MyPoints(MyPoints.Count - 2))
        End If

    End Sub
    ''' <summary>
    ''' Returns True when any EmbroideryFont graphic in the list has at least one child accepted by
    ''' the single-graphic overload. Only direct children of font graphics are checked, and other
    ''' graphics in the list are ignored. An empty list gives False.
    ''' </summary>
    Public Function CanLetteringHaveUnderlay(ByVal ChildGraphic As List(Of GraphicOject)) As Boolean
        For Each MyGraphic In ChildGraphic
            If MyGraphic.TypeOfStichLine = "EmbroideryFont" Then
                For Each ChildOfMyGraphic In MyGraphic.ChildGraphic
                    If CanLetteringHaveUnderlay(ChildOfMyGraphic) = True Then
                        Return True
                    End If
                Next

            End If
        Next
        Return False
    End Function
    Public Function CanLetteringHaveUnderlay(ByVal MyGraphic As GraphicOject) As Boolean
        ' And and Or do not short-circuit, so every condition is evaluated. A SatinShape of
        ' Nothing is accepted only through the IsNothing test, because it compares as an empty
        ' string rather than "Satin". Example: Satin with spacing 15 and shape Nothing gives True,
        ' while spacing 14 gives False.
        If MyGraphic.TypeOfStichLine = "Satin" And MyGraphic.SatinSpacing = 15 And (MyGraphic.SatinShape = "Satin" Or IsNothing(MyGraphic.SatinShape) = True) Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Same walk as CanLetteringHaveUnderlay, but asks whether any font child already has an
    ''' underlay set.
    ''' </summary>
    Public Function DoesLetteringHaveUnderlay(ByVal ChildGraphic As List(Of GraphicOject)) As Boolean
        For Each MyGraphic In ChildGraphic
            If MyGraphic.TypeOfStichLine = "EmbroideryFont" Then
                For Each ChildOfMyGraphic In MyGraphic.ChildGraphic
                    If DoesLetteringHaveUnderlay(ChildOfMyGraphic) = True Then
                        Return True
                    End If
                Next

            End If
        Next
        Return False
    End Function
    Public Function DoesLetteringHaveUnderlay(ByVal MyGraphic As GraphicOject) As Boolean
        ' VB string comparison treats Nothing as an empty string, so a child whose UnderlayType
        ' was never set also returns True here.
        If MyGraphic.UnderlayType <> "None" Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Steps from the box's left X to its right X and, at each stop, adds a vertical column of
    ''' points one unit apart. BoundingBoxPoints index 1 gives the left X and top Y, index 2 the
    ''' right X, and index 4 the bottom Y. MyGraphic is ByRef, and its Spacing and SpacingMax may be
    ''' rewritten here.
    ''' </summary>
    Public Sub CreateBaseColumns(ByRef MyGraphic As GraphicOject, ByRef BoundingBoxPoints() As PointF, ByRef BaseColumnList As List(Of PointColumn), ByVal FillFileName As String, ByVal FillPatternIncX As Integer)
        Dim PatternRowCounter As Single = 0
        Dim FillPatternArray(0, 0) As Boolean
        Dim IncOfPattern As Boolean

        Dim FillPresent As Boolean
        Dim MyFill As New GraphicOject


        ' Open fills FillPatternArray and IncOfPattern from the pattern file, and the second Open
        ' loads the gradient curve into MyFill. Each returns whether its file was loaded.
        FillPresent = StartUp.MyTopForm.Open(FillFileName, FillPatternArray, IncOfPattern)
        Dim GradientPresent As Boolean = StartUp.MyTopForm.Open(MyGraphic.GradientFilename, MyFill)

        Dim SecondLoopFirstCounter As Single = 0
        Dim SecondLoopSecondCounter As Single = 0
        ' A zero spacing would never advance the loop below, so it is forced to 2 and stored back
        ' on the graphic.
        If MyGraphic.Spacing = 0 Then MyGraphic.Spacing = 2

        ' Keeps the gradient spacing range non-negative: with Spacing 3 and SpacingMax 1,
        ' SpacingMax becomes 6.
        If MyGraphic.SpacingMax < MyGraphic.Spacing Then
            MyGraphic.SpacingMax = 2 * MyGraphic.Spacing
        End If

        Dim CurrentIncrement As Single = MyGraphic.Spacing
        Dim MyGradientPoints, GradientXLengthPoint As New PointF
        Dim CurrentGradientXPosition As Single
        Dim IncTotalGradientX, GradientXIncrement As Single
        Dim MyGradientList As New List(Of PointF)
        Dim MaxGradientY As Single = 0.0
        ' The gradient curve is flattened into a polyline, using an identity matrix and 0.005
        ' flatness, so that it can be sampled by X.
        If GradientPresent = True Then
            PathFunctions.CreatePaths(MyFill)
            Dim MyMatrix As New Matrix
            MyMatrix.Scale(1.0F, 1.0F)
            MyMatrix.Translate(0.0F, 0.0F)
            MyFill.MainPathFlattened.Flatten(MyMatrix, 0.005F)
            MyGradientList = CopyClasses.CopyClass(MyFill.MainPathFlattened.PathData.Points).ToList

            ' Summing the X steps telescopes to last X minus first X. MaxGradientY collects the
            ' largest negated Y, starting from 0, and the final point is checked after the loop.
            For MyInc As Integer = 1 To MyGradientList.Count - 1
                IncTotalGradientX = IncTotalGradientX + MyGradientList(MyInc).X - MyGradientList(MyInc - 1).X
                If MaxGradientY <= -MyGradientList(MyInc - 1).Y Then
                    MaxGradientY = -MyGradientList(MyInc - 1).Y

                End If

            Next
            If MaxGradientY <= -MyGradientList(MyGradientList.Count - 1).Y Then
                MaxGradientY = -MyGradientList(MyGradientList.Count - 1).Y
            End If

            ' Maps a distance across the box to a distance along the gradient's X span. With a
            ' span of 50 and a box 200 wide, each unit across the box moves 0.25 along the curve.
            GradientXIncrement = IncTotalGradientX / (BoundingBoxPoints(2).X - BoundingBoxPoints(1).X)
        End If
        Dim SpacingDensity As Single
        SecondLoopSecondCounter = BoundingBoxPoints(1).X
        ' Do...Loop Until runs the body before testing, so at least one X position is processed
        ' even for a zero-width box.
        Do
            If GradientPresent = True Then
                CurrentGradientXPosition = GradientXIncrement * (SecondLoopSecondCounter - BoundingBoxPoints(1).X)
                GeometryAndPointFunctions.ReturnPointXLength(CurrentGradientXPosition, MyGradientList, MyGradientPoints)

                ' Linear map from curve height to spacing: height 100 gives Spacing and height
                ' MaxGradientY gives SpacingMax. Example: with Spacing 2, SpacingMax 4 and
                ' MaxGradientY 200, height 150 gives 3. Height 50 gives 1, which is below Spacing,
                ' so no column is made at that X.
                CurrentIncrement = (-MyGradientPoints.Y - 100) * (MyGraphic.SpacingMax - MyGraphic.Spacing) / (MaxGradientY - 100) + MyGraphic.Spacing
                If -MyGradientPoints.Y <= 0 Then
                    CurrentIncrement = 0
                End If
            Else
                CurrentIncrement = MyGraphic.Spacing
            End If
            ' A position whose spacing falls below Spacing gets no column, and that includes the
            ' zero set for heights at or below 0. X still moves on by Spacing.
            If CurrentIncrement >= MyGraphic.Spacing Then
                Dim MyPointColumn As New PointColumn
                BaseColumnList.Add(MyPointColumn)
                BaseColumnList.Last.ColumnSpacing = CurrentIncrement
                ' Steps by 1 and includes both ends. If the bottom Y is above the top Y, the
                ' column gets no points.
                For ColumnPositionY As Single = BoundingBoxPoints(1).Y To BoundingBoxPoints(4).Y

                    ' The four lists are appended together so that one index addresses the same
                    ' point in all of them.
                    BaseColumnList.Last.Points.Add(New PointF(SecondLoopSecondCounter, ColumnPositionY))
                    BaseColumnList.Last.Segment.Add(0)
                    BaseColumnList.Last.MazeValue.Add(0)
                    BaseColumnList.Last.Pattern.Add(False)

                    If FillPresent = True Then
                        ' The first index is the pattern row for this column. The second index
                        ' walks along the row by PatternIncY per point, and CInt rounds fractional
                        ' counters to the nearest index, ties to even.
                        If FillPatternArray(CInt(PatternRowCounter), CInt(SecondLoopFirstCounter)) = True Then
                            BaseColumnList.Last.Pattern(BaseColumnList.Last.Pattern.Count - 1) = True
                        End If
                        SecondLoopFirstCounter = SecondLoopFirstCounter + MyGraphic.PatternIncY
                        ' With IncOfPattern set, the index resets when it lands exactly on the
                        ' last index. Otherwise it resets once it has passed the last index.
                        If IncOfPattern = True Then
                            If SecondLoopFirstCounter = FillPatternArray.GetLength(1) - 1 Then
                                SecondLoopFirstCounter = 0
                            End If
                        Else
                            If SecondLoopFirstCounter > FillPatternArray.GetLength(1) - 1 Then
                                SecondLoopFirstCounter = 0
                            End If
                        End If
                    Else
                        ' Without a pattern file, every StichLength-th point is flagged. The
                        ' counter is not reset between columns, so with StichLength 3 and a
                        ' 4-point column, flags fall on point 3 and then on point 2 of the next
                        ' column.
                        SpacingDensity = SpacingDensity + 1
                        If SpacingDensity >= (MyGraphic.StichLength) Then
                            SpacingDensity = 0
                            BaseColumnList.Last.Pattern(BaseColumnList.Last.Pattern.Count - 1) = True
                        End If
                    End If

                Next
                ' Each new column moves FillPatternIncX rows on, wrapping by the same rule as the
                ' point index. The point index then restarts at 0.
                PatternRowCounter = PatternRowCounter + FillPatternIncX
                If IncOfPattern = True Then
                    If PatternRowCounter = FillPatternArray.GetLength(0) - 1 Then
                        PatternRowCounter = 0
                    End If
                Else
                    If PatternRowCounter > FillPatternArray.GetLength(0) - 1 Then
                        PatternRowCounter = 0
                    End If
                End If
                SecondLoopFirstCounter = 0

                ' The next column is placed CurrentIncrement to the right, so gradient spacing
                ' widens the gap between columns.
                SecondLoopSecondCounter = SecondLoopSecondCounter + CurrentIncrement
            Else
                SecondLoopSecondCounter = SecondLoopSecondCounter + MyGraphic.Spacing
            End If

        Loop Until SecondLoopSecondCounter >= BoundingBoxPoints(2).X

    End Sub
    ''' <summary>
    ''' Builds columns across a four-sided curve using the first child flagged IsShapeCurve. Its
    ''' flattened outline is split into subpaths, taken in order as the top, right, bottom and left
    ''' sides. Nothing is added when no such child exists, and at least four subpaths are needed.
    ''' </summary>
    Public Sub CreateCurvedBaseColumns(ByRef Graphic As GraphicOject, ByRef BaseColumnList As List(Of PointColumn))
        Dim FillPatternArray(0, 0) As Boolean
        Dim IsRepeatFillPattern As Boolean

        Dim IsFillPresent As Boolean = StartUp.MyTopForm.Open(Graphic.Filename, FillPatternArray, IsRepeatFillPattern)
        Dim SecondLoopSecondCounter As Integer
        Dim SpacingDensity As Double = 0

        Dim StartFillIndex As Double = 0, CurrentImageFillIndex As Double
        If Graphic.Spacing = 0 Then Graphic.Spacing = 2
        Dim CurrentIncrement As Double = Graphic.Spacing
        Dim MyCurve As New List(Of PointList)
        Dim MyClosedBoxList As New List(Of GraphicOject)
        Dim MyPolygons As New List(Of PointList)
        For Each MyGraphic In Graphic.ChildGraphic
            If MyGraphic.IsShapeCurve = True Then
                ' A copy is used, so the flattening below leaves the child graphic unchanged.
                MyClosedBoxList.Add(CopyClasses.CopyClass(MyGraphic))
                Exit For
            End If
        Next
        If MyClosedBoxList.Count <> 0 Then
            PathFunctions.CreatePaths(MyClosedBoxList(0))
            MyClosedBoxList(0).MainPathFlattened.Flatten()
            For SecondLoopFirstCounter As Integer = 0 To MyClosedBoxList(0).MainPathFlattened.PathPoints.Count - 1
                ' A PathTypes value of 0 marks the start of a figure, so each figure of the
                ' flattened path becomes its own PointList.
                If MyClosedBoxList(0).MainPathFlattened.PathTypes(SecondLoopFirstCounter) = 0 Then
                    MyPolygons.Add(New PointList)
                    MyPolygons.Last.Points.Add(CopyClasses.CopyClass(MyClosedBoxList(0).MainPathFlattened.PathPoints(SecondLoopFirstCounter)))
                Else
                    MyPolygons.Last.Points.Add(CopyClasses.CopyClass(MyClosedBoxList(0).MainPathFlattened.PathPoints(SecondLoopFirstCounter)))
                End If
            Next
            ' When the four sides follow each other around the outline, reversing bottom and left
            ' makes left and right both start at the top side. It also makes bottom start at the
            ' left side, as top does.
            MyPolygons(2).Points.Reverse()
            MyPolygons(3).Points.Reverse()

            ' Top and bottom are measured as straight chords between their end points, not along
            ' the curve. The longer chord sets the column count: a chord of 100 with spacing 2
            ' gives 50 columns.
            Dim LengthTopCurve As Double = GeometryAndPointFunctions.DistanceTwoPoints(MyPolygons(0).Points(0), MyPolygons(0).Points(MyPolygons(0).Points.Count - 1))
            Dim LengthBottomCurve As Double = GeometryAndPointFunctions.DistanceTwoPoints(MyPolygons(2).Points(0), MyPolygons(2).Points(MyPolygons(2).Points.Count - 1))
            Dim NumberColumns As Integer
            If LengthTopCurve > LengthBottomCurve Then
                NumberColumns = CInt(LengthTopCurve / CurrentIncrement)
            Else
                NumberColumns = CInt(LengthBottomCurve / CurrentIncrement)
            End If
            ' Each side gets its own step so that both are divided into the same number of parts.
            Dim IncrementYAxisTop As Double = LengthTopCurve / NumberColumns
            Dim IncrementYAxisBottom As Double = LengthBottomCurve / NumberColumns
            ' Left and right are measured along their paths, and the shorter one sets the row
            ' count at about one point per unit. Both sides are sampled with that count: left 40
            ' and right 50 give 40 points, stepped 1 and 1.25.
            Dim LengthLeftCurve As Double = GeometryAndPointFunctions.TotalPathLength(MyPolygons(3).Points)
            Dim LengthRightCurve As Double = GeometryAndPointFunctions.TotalPathLength(MyPolygons(1).Points)
            Dim NumberPoints As Integer
            If LengthLeftCurve < LengthRightCurve Then
                NumberPoints = CInt(LengthLeftCurve / 1)
            Else
                NumberPoints = CInt(LengthRightCurve / 1)
            End If
            Dim IncLeftPoints As Double = LengthLeftCurve / NumberPoints
            Dim IncRightPoints As Double = LengthRightCurve / NumberPoints
            For SecondLoopFirstCounter As Integer = 0 To NumberColumns - 1
                MyCurve.Add(New PointList)
            Next
            Dim MyPoint As PointF
            Dim GapOfParameter As Double
            Dim MySingle As Single
            ' Column 0 is the left side sampled at equal arc-length steps, and the last column is
            ' the right side sampled the same way. Row i on each side therefore lies the same
            ' fraction along its side.
            For SecondLoopFirstCounter As Integer = 0 To NumberPoints - 1
                MyPoint = New PointF
                MySingle = 0 ' tolerance fixed by default (without thickness)
                GeometryAndPointFunctions.ReturnPoint(GapOfParameter, MySingle, MyPolygons(3).Points, MyPoint)
                MyCurve(0).Points.Add(New PointF(MyPoint.X, MyPoint.Y))
                GapOfParameter = GapOfParameter + IncLeftPoints
            Next
            GapOfParameter = 0
            For SecondLoopFirstCounter As Integer = 0 To NumberPoints - 1
                MyPoint = New PointF
                MySingle = 0
                GeometryAndPointFunctions.ReturnPoint(GapOfParameter, MySingle, MyPolygons(1).Points, MyPoint)
                MyCurve(NumberColumns - 1).Points.Add(MyPoint)
                GapOfParameter = GapOfParameter + IncRightPoints
            Next

            ' here dividing each curve to create the column of points
            For SecondLoopFirstCounter As Integer = 0 To NumberPoints - 1
                ' Each inner column k, from 1 to NumberColumns-2, is placed on the straight line
                ' from left row i to right row i, at fraction k/(NumberColumns-1) of the gap.
                ' Example: 5 columns and a gap of 20 put columns 1 to 3 at 5, 10 and 15 from the
                ' left point.
                Dim IncrementColumns As Double = GeometryAndPointFunctions.DistanceTwoPoints(MyCurve(0).Points(SecondLoopFirstCounter), MyCurve(NumberColumns - 1).Points(SecondLoopFirstCounter))
                For SecondLoopSecondCounter = 1 To NumberColumns - 2
                    MyCurve(SecondLoopSecondCounter).Points.Add(GeometryAndPointFunctions.ReturnPoint(MyCurve(0).Points(SecondLoopFirstCounter), CType(SecondLoopSecondCounter / CDbl(NumberColumns - 1) * IncrementColumns, Single), MyCurve(NumberColumns - 1).Points(SecondLoopFirstCounter)))
                Next
            Next


            ' adjust the offset position of the fill pattern
            Dim PatternOffsetX As Integer = CInt(Graphic.FillOffsetX)
            ' An offset at or beyond the last row index is reduced modulo the row count.
            If PatternOffsetX >= FillPatternArray.GetLength(0) - 1 Then
                PatternOffsetX = PatternOffsetX Mod FillPatternArray.GetLength(0)
            End If

            Dim CurrentImageFillIndexTest As Integer
            Dim MyAngle As Double
            ' RotateAt rotates by degrees about the given point. The top side is rotated about its
            ' first point by the negated chord angle, so it can then be sampled by X position
            ' along the chord.
            MyAngle = GeometryAndPointFunctions.GetAngleOfLineNegativeOK(MyPolygons(0).Points(0), MyPolygons(0).Points(MyPolygons(0).Points.Count - 1))
            Dim MyMatrix As New Matrix
            Dim MyListFloat() As PointF
            MyListFloat = MyPolygons(0).Points.ToArray
            MyMatrix.RotateAt(CSng(-MyAngle), MyListFloat(0))
            MyMatrix.TransformPoints(MyListFloat)

            Dim PointsTop(MyCurve.Count - 1) As PointF
            GapOfParameter = 0
            For SecondLoopFirstCounter As Integer = 0 To MyCurve.Count - 1
                MyPoint = New PointF
                Dim tol As Single = 0 ' dans version single on ajoutait toleranceMaze
                ' Column j reads the rotated top side at X equal to j times the top step, which
                ' gives that column's height on the top edge.
                GeometryAndPointFunctions.ReturnPointDrivenByX(CSng(GapOfParameter), tol, MyListFloat.ToList, MyPoint)
                PointsTop(SecondLoopFirstCounter) = New PointF(MyPoint.X, MyPoint.Y)
                GapOfParameter = GapOfParameter + IncrementYAxisTop
            Next
            ' Y is negated, then every value is shifted so the smallest becomes FillOffsetY.
            ' Example: -3, 2 and 5 with offset 0 become 0, 5 and 8.
            For SecondLoopFirstCounter As Integer = 0 To PointsTop.Count - 1
                PointsTop(SecondLoopFirstCounter).Y = -PointsTop(SecondLoopFirstCounter).Y
            Next

            Dim LowestPointTop As Single = PointsTop(0).Y
            For SecondLoopFirstCounter As Integer = 0 To PointsTop.Count - 1
                If PointsTop(SecondLoopFirstCounter).Y < LowestPointTop Then
                    LowestPointTop = PointsTop(SecondLoopFirstCounter).Y
                End If
            Next

            For SecondLoopFirstCounter As Integer = 0 To PointsTop.Count - 1
                PointsTop(SecondLoopFirstCounter).Y = PointsTop(SecondLoopFirstCounter).Y + (-LowestPointTop + Graphic.FillOffsetY)
            Next
            Dim MyAngle2 As Double
            ' The bottom side goes through the same rotate, sample, negate and shift steps, but is
            ' shifted by its own minimum rather than the top's.
            MyAngle2 = GeometryAndPointFunctions.GetAngleOfLineNegativeOK(MyPolygons(2).Points(0), MyPolygons(2).Points(MyPolygons(2).Points.Count - 1))
            Dim MyMatrix2 As New Matrix
            Dim MyListFloat2() As PointF
            MyListFloat2 = MyPolygons(2).Points.ToArray
            MyMatrix2.RotateAt(CSng(-MyAngle2), MyListFloat2(0))
            MyMatrix2.TransformPoints(MyListFloat2)
            Dim PointsBottom(MyCurve.Count - 1) As PointF
            GapOfParameter = 0
            For SecondLoopFirstCounter As Integer = 0 To MyCurve.Count - 1
                MyPoint = New PointF
                Dim tol As Single = 0 ' dans version single on ajoutait toleranceMaze
                GeometryAndPointFunctions.ReturnPointDrivenByX(CSng(GapOfParameter), tol, MyListFloat2.ToList, MyPoint)
                PointsBottom(SecondLoopFirstCounter) = New PointF(MyPoint.X, MyPoint.Y)
                GapOfParameter = GapOfParameter + IncrementYAxisBottom
            Next
            For SecondLoopFirstCounter As Integer = 0 To PointsBottom.Count - 1
                PointsBottom(SecondLoopFirstCounter).Y = -PointsBottom(SecondLoopFirstCounter).Y
            Next

            LowestPointTop = PointsBottom(0).Y
            For SecondLoopFirstCounter As Integer = 0 To PointsBottom.Count - 1
                If PointsBottom(SecondLoopFirstCounter).Y < LowestPointTop Then
                    LowestPointTop = PointsBottom(SecondLoopFirstCounter).Y
                End If
            Next
            For SecondLoopFirstCounter As Integer = 0 To PointsBottom.Count - 1
                PointsBottom(SecondLoopFirstCounter).Y = PointsBottom(SecondLoopFirstCounter).Y + (-LowestPointTop + Graphic.FillOffsetY)
            Next

            ' StartFillIndex is the pattern row for the current column, starting at the wrapped
            ' offset.
            StartFillIndex = PatternOffsetX
            For SecondLoopFirstCounter As Integer = 0 To MyCurve.Count - 1
                Dim MyPointColumn As New PointColumn
                BaseColumnList.Add(MyPointColumn)
                BaseColumnList.Last.ColumnSpacing = CSng(CurrentIncrement)
                Dim CurrentFillPatternArray As New List(Of Boolean)
                SecondLoopSecondCounter = 0  ' x
                ' Unrolls the column's pattern row into a list of three times the point count plus
                ' one entries. The pattern column steps by CInt(PatternIncY) with the same wrap
                ' rules as CreateBaseColumns.
                For SecondLoopThirdCounter As Integer = 0 To 3 * MyCurve(SecondLoopFirstCounter).Points.Count
                    If FillPatternArray(CInt(StartFillIndex), SecondLoopSecondCounter) = True Then
                        CurrentFillPatternArray.Add(True)
                    Else
                        CurrentFillPatternArray.Add(False)
                    End If
                    SecondLoopSecondCounter = SecondLoopSecondCounter + CInt(Graphic.PatternIncY)
                    If IsRepeatFillPattern = True Then
                        If SecondLoopSecondCounter = FillPatternArray.GetLength(1) - 1 Then
                            SecondLoopSecondCounter = 0
                        End If
                    Else
                        If SecondLoopSecondCounter > FillPatternArray.GetLength(1) - 1 Then
                            SecondLoopSecondCounter = 0
                        End If
                    End If
                Next
                ' The starting read position in the unrolled list comes from the column's top
                ' height, reduced modulo the pattern's second dimension length.
                CurrentImageFillIndex = CType(PointsTop(SecondLoopFirstCounter).Y, Integer) Mod FillPatternArray.GetLength(1)
                ' get incrementation speed 
                Dim IncOver100Points As Double = (PointsBottom(SecondLoopFirstCounter).Y - PointsTop(SecondLoopFirstCounter).Y) / MyCurve(SecondLoopFirstCounter).Points.Count

                ' The read position advances by PatternIncY plus IncOver100Points per point.
                ' IncOver100Points is the bottom-minus-top height difference divided by the point
                ' count, so it is larger when the shifted bottom value exceeds the top value.
                Dim MyToggleIncGreaterThan1 As Boolean = False

                For SecondLoopThirdCounter As Integer = 0 To MyCurve(SecondLoopFirstCounter).Points.Count - 1
                    BaseColumnList.Last.Points.Add(CopyClasses.CopyClass(MyCurve(SecondLoopFirstCounter).Points(SecondLoopThirdCounter)))
                    BaseColumnList.Last.Segment.Add(0)
                    BaseColumnList.Last.MazeValue.Add(0)
                    BaseColumnList.Last.Pattern.Add(False)

                    If IsFillPresent = True Then
                        Dim NumberOfPixelsIncrement As Integer = CInt(CurrentImageFillIndex)
                        ' A point is flagged only when the rounded read position moves past the
                        ' last one tested. A step of one reads that entry, a larger step flags the
                        ' point if any entry passed over is set, and no step flags nothing.
                        ' Example: from 4 to 6, entries 5 and 6 are checked.
                        If NumberOfPixelsIncrement > CurrentImageFillIndexTest Then  ' no issue with going up
                            If (NumberOfPixelsIncrement - CurrentImageFillIndexTest) = 1 Then

                                If CurrentFillPatternArray(NumberOfPixelsIncrement) = True Then
                                    BaseColumnList.Last.Pattern(BaseColumnList.Last.Pattern.Count - 1) = True
                                End If
                            Else
                                MyToggleIncGreaterThan1 = False
                                For SecondLoopFourthCounter As Integer = CurrentImageFillIndexTest + 1 To NumberOfPixelsIncrement
                                    If CurrentFillPatternArray(SecondLoopFourthCounter) = True Then
                                        MyToggleIncGreaterThan1 = True

                                    End If
                                Next
                                If MyToggleIncGreaterThan1 = True Then
                                    BaseColumnList.Last.Pattern(BaseColumnList.Last.Pattern.Count - 1) = True

                                End If
                            End If
                        End If

                        CurrentImageFillIndex = CurrentImageFillIndex + Graphic.PatternIncY + IncOver100Points
                        ' CurrentImageFillIndexTest is not reset between columns. A new column
                        ' therefore flags nothing until its read position exceeds the last
                        ' position reached in the previous column.
                        CurrentImageFillIndexTest = NumberOfPixelsIncrement

                    Else
                        ' Without a pattern file, every StichLength-th point is flagged, and the
                        ' counter carries across columns.
                        SpacingDensity = SpacingDensity + 1

                        If SpacingDensity >= Graphic.StichLength Then
                            SpacingDensity = 0
                            BaseColumnList.Last.Pattern(BaseColumnList.Last.Pattern.Count - 1) = True

                        End If
                    End If


                Next

                ' The next column uses the next pattern row, wrapped by the same rule as the row
                ' step in CreateBaseColumns.
                StartFillIndex = StartFillIndex + Graphic.PatternIncX
                If IsRepeatFillPattern = True Then
                    If StartFillIndex = FillPatternArray.GetLength(0) - 1 Then
                        StartFillIndex = 0
                    End If
                Else
                    If StartFillIndex > FillPatternArray.GetLength(0) - 1 Then
                        StartFillIndex = 0
                    End If
                End If

            Next

        End If
    End Sub
    ''' <summary>
    ''' Appends the graphic's path points, then each child's, depth first. Each point is rescaled so
    ''' the box's index-1 corner maps to 0,0 and a point one width and one height away maps to 1,1.
    ''' Example: a box at 10,20 with width 100 and height 50 maps 60,45 to 0.5,0.5.
    ''' </summary>
    Public Sub AddAllPointsToGraphic(ByVal MyGraphic As GraphicOject, ByRef MyPointsToTransform As List(Of PointF), ByVal OriginalBoundingBoxPoints() As PointF, ByVal BoxWidth As Single, ByVal BoxHeight As Single)
        For SecondLoopFirstCounter As Integer = 0 To MyGraphic.PathPoints.Count - 1

            MyPointsToTransform.Add(New PointF((MyGraphic.PathPoints(SecondLoopFirstCounter).X - OriginalBoundingBoxPoints(1).X) / BoxWidth, (MyGraphic.PathPoints(SecondLoopFirstCounter).Y - OriginalBoundingBoxPoints(1).Y) / BoxHeight))


        Next

        For Each MyChildGraphic In MyGraphic.ChildGraphic
            AddAllPointsToGraphic(MyChildGraphic, MyPointsToTransform, OriginalBoundingBoxPoints, BoxWidth, BoxHeight)
        Next
    End Sub
    ''' <summary>
    ''' Writes points back in the order AddAllPointsToGraphic produced them. CurrentIncrement is a
    ''' shared ByRef cursor carried through the recursion, so it must start at the index of this
    ''' graphic's first point. Each graphic must also still have the same point count as when the
    ''' list was built.
    ''' </summary>
    Public Sub ReplaceAllPointsInGraphic(ByRef MyGraphic As GraphicOject, ByRef MyPointsToTransform As List(Of PointF), ByRef CurrentIncrement As Integer)


        For SecondLoopFirstCounter As Integer = 0 To MyGraphic.PathPoints.Count - 1

            MyGraphic.PathPoints(SecondLoopFirstCounter) = CopyClasses.CopyClass(MyPointsToTransform(CurrentIncrement))
            CurrentIncrement = CurrentIncrement + 1

        Next

        For Each MyChildGraphic In MyGraphic.ChildGraphic
            ReplaceAllPointsInGraphic(MyChildGraphic, MyPointsToTransform, CurrentIncrement)
        Next
    End Sub

End Class
