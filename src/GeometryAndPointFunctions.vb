' Geometry helpers for an embroidery editor place knot points along a path, intersect lines, build
' padded or rotated bounding boxes, offset polylines into satin rails, find points at a given
' length along flattened polylines, generate satin stitches between rails and thin out short
' stitches. Offsetting pushes each segment sideways with RotatePointArray and joins neighbours
' with GetIntersectionOfTwoLines, whose clamp result decides where the rails swap. Several walkers
' read length lists interleaved as running total then segment length, the layout
' FlattenCurvePointsLengths returns. A shared MoveByDimensionClass keeps dialog text between calls
' and moves the active document's selected graphics by offsets parsed from it.
Option Explicit On
Imports System.Drawing.Drawing2D
Imports EmbroideryWare

Module GeometryAndPointFunctions

    ''' <summary>
    ''' Shared instance whose text fields and cached rectangle persist between calls. LoadClass, or
    ''' UpdateDialog after a rectangle fetch, must run before MoveOjects so that the
    ''' current-position fields describe the selection being moved.
    ''' </summary>
    Public MyMoveByDimensionClass As New MoveByDimensionClass

    ''' <summary>
    ''' One knot group running from an EndPoint to the point that closes it; Knots holds the group's
    ''' points in the order CreateKnots adds them.
    ''' </summary>
    Public Class NewKnotPairs
        Public Knots As New List(Of PointF)
        Public FirstControl() As PointF
        Public SecondControl() As PointF
        Public Sub New()
            ' ReDim to -1 leaves zero-length arrays instead of Nothing, so Length reads 0 before
            ' any control points are stored.
            ReDim FirstControl(-1)
            ReDim SecondControl(-1)
        End Sub
    End Class

    ''' <summary>
    ''' Appends one NewKnotPairs per EndPoint run to MyKnotsList. Each holds the run's start, any
    ''' KnotPoint entries, evenly spaced automatic knots when AutoKnots is set, and then the run's
    ''' closing point. Spacing is counted in point indices, not distance, which is why bridged
    ''' stretches are first resampled to one point per unit of length. A zero KnotFrequencyInput
    ''' raises an exception once any run is closed: the Mod branch divides by it, and CInt cannot
    ''' convert the column quotient.
    ''' </summary>
    Sub CreateKnots(ByVal MyGraphicObject As GraphicOject, ByVal AutoKnots As Boolean, ByRef MyKnotsList As List(Of NewKnotPairs), ByVal IsColumn As Boolean, ByVal KnotFrequencyInput As Integer, ByRef KnotFrequencyOutput As Integer)
        ' Works on a copy so the resampling below never changes the caller's PathPoints or
        ' PointTypes.
        Dim MyGraphicObjectLocal As GraphicOject = CopyClass(MyGraphicObject)
        Dim BridgeLock As Integer
        Dim OldKnotNumber As Single
        Dim LoopStart As Integer
        For i As Integer = 0 To MyGraphicObjectLocal.PathPoints.Count - 1
            If MyGraphicObjectLocal.PointTypes(i) = "Bridge" Then
                BridgeLock += 1
            End If
        Next
        ' Resampling only happens when Bridge points come in complete pairs; an odd count leaves
        ' the points as they are.
        If Not IsOdd(BridgeLock) And BridgeLock > 0 Then
            Dim MyPoints As New List(Of PointF)
            Dim MyPointsStrings As New List(Of String)
            Dim BridgeActive As Boolean = False 'bool to know if draw or ignore points
            Dim Mystart As PointF = Nothing
            ' Points up to and including an opening Bridge are copied; points after it are skipped
            ' until the matching Bridge, whose straight span is then filled in.
            For k As Integer = 0 To MyGraphicObjectLocal.PathPoints.Count - 1
                If BridgeActive = False Then
                    MyPoints.Add(New PointF(MyGraphicObjectLocal.PathPoints(k).X, MyGraphicObjectLocal.PathPoints(k).Y))
                    MyPointsStrings.Add(MyGraphicObjectLocal.PointTypes(k)) 'remember which one are end and stop
                End If
                If MyGraphicObjectLocal.PointTypes(k) = "Bridge" Then
                    If BridgeActive Then
                        Dim MyEndpoint As PointF = CopyClass(MyGraphicObjectLocal.PathPoints(k))
                        ' Adds points at whole-unit distances 0, 1, 2 ... from the opening Bridge
                        ' toward the closing one, typed "" so the knot scan treats them as plain
                        ' points; the closing Bridge itself is not copied. Example: opening (0,0)
                        ' and closing (3,4), 5 apart, give (0,0), (0.6,0.8), (1.2,1.6), (1.8,2.4),
                        ' (2.4,3.2).
                        For m As Single = 0 To DistanceTwoPoints(Mystart, MyEndpoint) - 1

                            MyPoints.Add(ReturnPoint(Mystart, m, MyEndpoint))
                            MyPointsStrings.Add("")

                        Next
                        BridgeActive = False
                    Else
                        Mystart = CopyClass(MyGraphicObjectLocal.PathPoints(k))
                        BridgeActive = True
                    End If
                End If
            Next
            MyGraphicObjectLocal.PathPoints = CopyClass(MyPoints)
            MyGraphicObjectLocal.PointTypes = CopyClass(MyPointsStrings)
        End If
        ' Second pass: each EndPoint opens a group, and the inner scan closes it at the last
        ' point, the next EndPoint or a StopPoint, collecting KnotPoint entries on the way.
        For k As Integer = 0 To MyGraphicObjectLocal.PathPoints.Count - 1
            If MyGraphicObjectLocal.PointTypes(k) = "EndPoint" Then
                LoopStart = k
                ' The EndPoint starts the group, and LoopStart keeps its index for the spacing
                ' arithmetic when the group closes.
                MyKnotsList.Add(New NewKnotPairs)
                MyKnotsList.Last.Knots.Add(New PointF(MyGraphicObjectLocal.PathPoints(k).X, MyGraphicObjectLocal.PathPoints(k).Y))
                For m As Integer = k + 1 To MyGraphicObjectLocal.PathPoints.Count - 1
                    If MyGraphicObjectLocal.PointTypes(m) = "KnotPoint" Then MyKnotsList.Last.Knots.Add(New PointF(MyGraphicObjectLocal.PathPoints(m).X, MyGraphicObjectLocal.PathPoints(m).Y))
                    If m = MyGraphicObjectLocal.PathPoints.Count - 1 Then
                        Dim KnotEnd As Integer = m
                        ' Column runs split the index span into KnotFrequencyInput equal steps;
                        ' other runs use span Mod frequency plus frequency as the step. Example:
                        ' span 20 with frequency 4 in column mode gives step 5 and automatic knots
                        ' at relative indices 5, 10 and 15; span 23 with frequency 10 otherwise
                        ' gives step 13 and one knot at 13.
                        If IsColumn Then
                            OldKnotNumber = (KnotEnd - LoopStart) / KnotFrequencyInput
                        Else
                            OldKnotNumber = (KnotEnd - LoopStart) Mod KnotFrequencyInput
                            OldKnotNumber = CInt(OldKnotNumber + KnotFrequencyInput)
                        End If
                        If CInt(OldKnotNumber) <> 0 Then
                            ' The loop stops half a step before the closing point, so no automatic
                            ' knot lands within half a spacing of it. The loop variable is
                            ' Integer, so a fractional step and bound are rounded when the loop
                            ' starts. Automatic knots follow any KnotPoint entries already in the
                            ' group rather than being merged by index.
                            For l As Integer = LoopStart + OldKnotNumber To (KnotEnd - OldKnotNumber * 0.5) Step OldKnotNumber
                                If AutoKnots Then MyKnotsList.Last.Knots.Add(New PointF(MyGraphicObjectLocal.PathPoints(l).X, MyGraphicObjectLocal.PathPoints(l).Y))
                            Next
                        End If
                        ' A group whose EndPoint is the final path point gets no closing entry,
                        ' because this inner loop never runs for it.
                        MyKnotsList.Last.Knots.Add(New PointF(MyGraphicObjectLocal.PathPoints(m).X, MyGraphicObjectLocal.PathPoints(m).Y))
                        ' Setting k to the last index ends the outer loop after this group.
                        k = m
                        Exit For
                    End If
                    If MyGraphicObjectLocal.PointTypes(m) = "EndPoint" Then
                        Dim KnotEnd As Integer = m
                        If IsColumn Then
                            OldKnotNumber = (KnotEnd - LoopStart) / KnotFrequencyInput
                        Else
                            OldKnotNumber = (KnotEnd - LoopStart) Mod KnotFrequencyInput
                            OldKnotNumber = CInt(OldKnotNumber + KnotFrequencyInput)
                        End If
                        If CInt(OldKnotNumber) <> 0 Then
                            For l As Integer = LoopStart + OldKnotNumber To (KnotEnd - OldKnotNumber * 0.5) Step OldKnotNumber
                                If AutoKnots Then MyKnotsList.Last.Knots.Add(New PointF(MyGraphicObjectLocal.PathPoints(l).X, MyGraphicObjectLocal.PathPoints(l).Y))
                            Next
                        End If
                        MyKnotsList.Last.Knots.Add(New PointF(MyGraphicObjectLocal.PathPoints(m).X, MyGraphicObjectLocal.PathPoints(m).Y))
                        ' k = m - 1 so the outer Next lands on this EndPoint, which then opens the
                        ' next group; adjacent groups share that point.
                        k = m - 1
                        Exit For
                    End If
                    If MyGraphicObjectLocal.PointTypes(m) = "StopPoint" Then
                        Dim KnotEnd As Integer = m
                        If IsColumn Then
                            OldKnotNumber = (KnotEnd - LoopStart) / KnotFrequencyInput
                        Else
                            OldKnotNumber = (KnotEnd - LoopStart) Mod KnotFrequencyInput
                            OldKnotNumber = CInt(OldKnotNumber + KnotFrequencyInput)
                        End If
                        If CInt(OldKnotNumber) <> 0 Then
                            For l As Integer = LoopStart + OldKnotNumber To (KnotEnd - OldKnotNumber * 0.5) Step OldKnotNumber
                                If AutoKnots Then MyKnotsList.Last.Knots.Add(New PointF(MyGraphicObjectLocal.PathPoints(l).X, MyGraphicObjectLocal.PathPoints(l).Y))
                            Next
                        End If
                        MyKnotsList.Last.Knots.Add(New PointF(MyGraphicObjectLocal.PathPoints(m).X, MyGraphicObjectLocal.PathPoints(m).Y))
                        ' A StopPoint ends all processing; points after it are never grouped.
                        k = MyGraphicObjectLocal.PathPoints.Count - 1
                        Exit For
                    End If
                Next
            End If
        Next

        ' Reports half the step of the last group closed; assignment to the Integer output rounds
        ' it, and it is 0 when no group was closed.
        KnotFrequencyOutput = OldKnotNumber / 2

    End Sub

    ''' <summary>
    ''' Same as the full overload with a clamp tolerance of 2.
    ''' </summary>
    Function GetIntersectionOfTwoLines(ByVal P1 As PointF, ByVal P2 As PointF, ByVal P3 As PointF, ByVal P4 As PointF, ByVal ClampType As Integer, ByRef IntersectionPoint As PointF, ByVal Offset As Single) As Boolean
        Return GetIntersectionOfTwoLines(P1, P2, P3, P4, ClampType, IntersectionPoint, Offset, 2)
    End Function

    ''' <summary>
    ''' Intersects the infinite lines through P1-P2 and P3-P4 in determinant form; D is zero for
    ''' parallel lines, which return P2 and False. ClampType 1 or 2 replaces an intersection lying
    ''' farther than |Offset| × ClampTolerance from P1 or P2 respectively with that point and
    ''' returns True; other ClampType values never clamp and return False. Example: Offset -3 with
    ''' tolerance 2 gives a 6-unit limit, so an intersection 10 units from P2 under type 2 becomes
    ''' P2 with True.
    ''' </summary>
    Function GetIntersectionOfTwoLines(ByVal P1 As PointF, ByVal P2 As PointF, ByVal P3 As PointF, ByVal P4 As PointF, ByVal ClampType As Integer, ByRef IntersectionPoint As PointF, ByVal Offset As Single, ByVal ClampTolerance As Single) As Boolean
        Dim D As Single = (P1.X - P2.X) * (P3.Y - P4.Y) - (P1.Y - P2.Y) * (P3.X - P4.X)
        ' A zero tolerance would make the limit 0 and clamp every nonzero distance, so it falls
        ' back to 2.
        If ClampTolerance = 0 Then ClampTolerance = 2.0!
        GetIntersectionOfTwoLines = False
        If D = 0 Then
            IntersectionPoint = New PointF(P2.X, P2.Y)
        Else
            ' Example: lines (0,0)-(10,0) and (5,-5)-(5,5) give D = 100 and the intersection
            ' (5,0).
            Dim IntersectionPointX As Single = ((P1.X * P2.Y - P1.Y * P2.X) * (P3.X - P4.X) - (P1.X - P2.X) * (P3.X * P4.Y - P3.Y * P4.X)) / D
            Dim IntersectionPointY As Single = ((P1.X * P2.Y - P1.Y * P2.X) * (P3.Y - P4.Y) - (P1.Y - P2.Y) * (P3.X * P4.Y - P3.Y * P4.X)) / D
            IntersectionPoint = New PointF(IntersectionPointX, IntersectionPointY)
            Select Case ClampType
                Case 1
                    If (((IntersectionPoint.X - P1.X) ^ 2 + (IntersectionPoint.Y - P1.Y) ^ 2) ^ 0.5 > Math.Abs(Offset) * ClampTolerance) Then
                        IntersectionPoint = New PointF(P1.X, P1.Y)
                        GetIntersectionOfTwoLines = True
                    End If
                Case 2
                    If (((IntersectionPoint.X - P2.X) ^ 2 + (IntersectionPoint.Y - P2.Y) ^ 2) ^ 0.5 > Math.Abs(Offset) * ClampTolerance) Then
                        IntersectionPoint = New PointF(P2.X, P2.Y)
                        GetIntersectionOfTwoLines = True
                    End If
            End Select

        End If
    End Function

    ''' <summary>
    ''' Intersects the infinite line P1-P2 with segments of MyFlattenPoints, starting at the
    ''' smallest index remembered in LastPointFound, and accepts the first hit inside a window
    ''' around the segment. The found index is appended so later calls resume near earlier hits, and
    ''' the list is first trimmed to its newest 100 entries. LastPointFound must be nonempty and its
    ''' smallest entry at least 1, because Min is taken and point i-1 is read.
    ''' </summary>
    Function GetIntersectionOfTwoLinesIfOnlyOnSecond(ByVal P1 As PointF, ByVal P2 As PointF, ByVal MyFlattenPoints() As PointF, ByRef IntersectionPoint As PointF, ByRef LastPointFound As List(Of Integer)) As Boolean
        Dim D As Single
        Dim IntersectionPointX As Single
        Dim IntersectionPointY As Single
        Dim SearchArea As Integer = 50

        Dim ForStart As Integer = 0
        GetIntersectionOfTwoLinesIfOnlyOnSecond = False
        Do Until LastPointFound.Count <= 100
            LastPointFound.RemoveAt(0)
        Loop

        ForStart = LastPointFound.Min

        ' If no segment matches, IntersectionPoint keeps the caller's value except where a
        ' parallel segment overwrote it.
        For i As Integer = ForStart To MyFlattenPoints.Count - 1
            D = (P1.X - P2.X) * (MyFlattenPoints(i - 1).Y - MyFlattenPoints(i).Y) - (P1.Y - P2.Y) * (MyFlattenPoints(i - 1).X - MyFlattenPoints(i).X)
            ' A parallel segment sets IntersectionPoint to P2 but the search continues, so the
            ' result stays False unless a later segment matches.
            If D = 0 Then
                IntersectionPoint = New PointF(P2.X, P2.Y)
            Else
                IntersectionPointX = ((P1.X * P2.Y - P1.Y * P2.X) * (MyFlattenPoints(i - 1).X - MyFlattenPoints(i).X) - (P1.X - P2.X) * (MyFlattenPoints(i - 1).X * MyFlattenPoints(i).Y - MyFlattenPoints(i - 1).Y * MyFlattenPoints(i).X)) / D
                IntersectionPointY = ((P1.X * P2.Y - P1.Y * P2.X) * (MyFlattenPoints(i - 1).Y - MyFlattenPoints(i).Y) - (P1.Y - P2.Y) * (MyFlattenPoints(i - 1).X * MyFlattenPoints(i).Y - MyFlattenPoints(i - 1).Y * MyFlattenPoints(i).X)) / D
                ' The window runs from 50 units below the previous point's coordinates to 50 units
                ' above the current point's, on each axis.
                If MyFlattenPoints(i - 1).X - SearchArea < IntersectionPointX And IntersectionPointX < MyFlattenPoints(i).X + SearchArea And _
                MyFlattenPoints(i - 1).Y - SearchArea < IntersectionPointY And IntersectionPointY < MyFlattenPoints(i).Y + SearchArea Then
                    IntersectionPoint = New PointF(IntersectionPointX, IntersectionPointY)
                    GetIntersectionOfTwoLinesIfOnlyOnSecond = True
                    LastPointFound.Add(i)
                    Exit For
                End If
            End If
        Next

    End Function

    ''' <summary>
    ''' Returns the vertical extent packed into a PointF: X holds the minimum Y and Y holds the
    ''' maximum Y. The list must contain at least one point.
    ''' </summary>
    Function GetPatternHeight(ByVal MyPoints As List(Of PointF)) As PointF

        Dim yMin As Single = MyPoints(0).Y
        Dim yMax As Single = MyPoints(0).Y
        For i = 1 To MyPoints.Count - 1
            If yMin > MyPoints(i).Y Then
                yMin = MyPoints(i).Y
            End If
            If yMax < MyPoints(i).Y Then
                yMax = MyPoints(i).Y
            End If
        Next
        Return New PointF(yMin, yMax)
    End Function

    ''' <summary>
    ''' Horizontal counterpart: X holds the minimum X and Y holds the maximum X.
    ''' </summary>
    Function GetPatternWidth(ByVal MyPoints As List(Of PointF)) As PointF

        Dim xMin As Single = MyPoints(0).X
        Dim xMax As Single = MyPoints(0).X
        For i = 1 To MyPoints.Count - 1
            If xMin > MyPoints(i).X Then
                xMin = MyPoints(i).X
            End If
            If xMax < MyPoints(i).X Then
                xMax = MyPoints(i).X
            End If
        Next
        Return New PointF(xMin, xMax)
    End Function


    ''' <summary>
    ''' Fills a five-point box in MyPoints, which needs at least five elements: 1 is the minimum-X,
    ''' minimum-Y corner, 2 has maximum X and minimum Y, 3 has both maxima, 4 has minimum X and
    ''' maximum Y, and 0 is the centre. The box covers the flattened main path and each child marked
    ''' as a hole or as added; other children are ignored.
    ''' </summary>
    Sub GetBoundingBox(ByVal Graphic As GraphicOject, ByRef MyPoints() As PointF)
        Dim MyBoundsRec As RectangleF = Graphic.MainPathFlattened.GetBounds
        MyPoints(1).X = MyBoundsRec.X
        MyPoints(1).Y = MyBoundsRec.Y
        MyPoints(2).X = MyBoundsRec.X + MyBoundsRec.Width
        MyPoints(2).Y = MyPoints(1).Y
        MyPoints(3).X = MyPoints(2).X
        MyPoints(3).Y = MyBoundsRec.Y + MyBoundsRec.Height
        MyPoints(4).X = MyPoints(1).X
        MyPoints(4).Y = MyPoints(3).Y
        For Each MyGraphicAdded As GraphicOject In Graphic.ChildGraphic
            If MyGraphicAdded.IsHole Or MyGraphicAdded.IsAdded Then
                MyBoundsRec = MyGraphicAdded.MainPathFlattened.GetBounds
                ' Point 1 only ever moves outward, and points 2 to 4 are rebuilt from it after
                ' each child, so the corners stay a consistent rectangle.
                If MyBoundsRec.X < MyPoints(1).X Then MyPoints(1).X = MyBoundsRec.X
                If MyBoundsRec.Y < MyPoints(1).Y Then MyPoints(1).Y = MyBoundsRec.Y
                If MyBoundsRec.X + MyBoundsRec.Width > MyPoints(2).X Then MyPoints(2).X = MyBoundsRec.X + MyBoundsRec.Width
                MyPoints(2).Y = MyPoints(1).Y
                MyPoints(3).X = MyPoints(2).X
                If MyBoundsRec.Y + MyBoundsRec.Height > MyPoints(3).Y Then MyPoints(3).Y = MyBoundsRec.Y + MyBoundsRec.Height
                MyPoints(4).X = MyPoints(1).X
                MyPoints(4).Y = MyPoints(3).Y
            End If
        Next
        ' The centre is taken after all children are merged. Example: corners (0,0) and (10,6)
        ' give centre (5,3).
        MyPoints(0).X = MyPoints(1).X + (MyPoints(2).X - MyPoints(1).X) / 2
        MyPoints(0).Y = MyPoints(1).Y + (MyPoints(3).Y - MyPoints(1).Y) / 2
    End Sub

    ''' <summary>
    ''' Canvas overload: the rectangle comes from the canvas's GetMaxRectangle for the given
    ''' graphics and is laid out in the same five-point order, with its width and height also
    ''' returned.
    ''' </summary>
    Sub GetBoundingBox(ByVal MyCanvas As CanvasControl, ByRef MyGraphics As List(Of GraphicOject), ByRef MyPoints() As PointF, ByRef Width As Single, ByRef Height As Single)
        Dim MyBoundsRec As RectangleF
        MyCanvas.GetMaxRectangle(MyGraphics, MyBoundsRec)
        MyPoints(1).X = MyBoundsRec.X
        MyPoints(1).Y = MyBoundsRec.Y
        MyPoints(2).X = MyBoundsRec.X + MyBoundsRec.Width
        MyPoints(2).Y = MyPoints(1).Y
        MyPoints(3).X = MyPoints(2).X
        MyPoints(3).Y = MyBoundsRec.Y + MyBoundsRec.Height
        MyPoints(4).X = MyPoints(1).X
        MyPoints(4).Y = MyPoints(3).Y
        MyPoints(0).X = MyPoints(1).X + (MyPoints(2).X - MyPoints(1).X) / 2
        MyPoints(0).Y = MyPoints(1).Y + (MyPoints(3).Y - MyPoints(1).Y) / 2
        Width = MyBoundsRec.Width
        Height = MyBoundsRec.Height
    End Sub

    ''' <summary>
    ''' Like the first overload, but each rectangle is padded by 2 + XOffset left and right and 2 +
    ''' YOffset top and bottom. The box is then turned by Angle degrees about its centre and
    ''' replaced with the axis-aligned box around the turned corners. Example: a 10 × 10 box turned
    ''' 45° becomes a box about 14.14 on each side with the same centre.
    ''' </summary>
    Sub GetBoundingBox(ByVal Graphic As GraphicOject, ByRef MyPoints() As PointF, ByVal Angle As Single, ByVal XOffset As Single, ByVal YOffset As Single)
        Dim gpTempPath As New Drawing2D.GraphicsPath
        Dim MyBoundsRec As RectangleF = Graphic.MainPathFlattened.GetBounds

        ' X moves left by the pad and the width grows by twice it, so both sides widen equally: X
        ' = 10 and width 20 with XOffset 3 become X = 5 and width 30, right edge 35.
        MyBoundsRec.X = MyBoundsRec.X - (2 + XOffset)
        MyBoundsRec.Y = MyBoundsRec.Y - (2 + YOffset)
        MyBoundsRec.Width = MyBoundsRec.Width + (4 + 2 * XOffset)
        MyBoundsRec.Height = MyBoundsRec.Height + (4 + 2 * YOffset)
        MyPoints(1).X = MyBoundsRec.X
        MyPoints(1).Y = MyBoundsRec.Y
        MyPoints(2).X = MyBoundsRec.X + MyBoundsRec.Width
        MyPoints(2).Y = MyPoints(1).Y
        MyPoints(3).X = MyPoints(2).X
        MyPoints(3).Y = MyBoundsRec.Y + MyBoundsRec.Height
        MyPoints(4).X = MyPoints(1).X
        MyPoints(4).Y = MyPoints(3).Y
        For Each MyGraphicAdded As GraphicOject In Graphic.ChildGraphic
            If MyGraphicAdded.IsHole Or MyGraphicAdded.IsAdded Then
                MyBoundsRec = MyGraphicAdded.MainPathFlattened.GetBounds
                MyBoundsRec.X = MyBoundsRec.X - (2 + XOffset)
                MyBoundsRec.Y = MyBoundsRec.Y - (2 + YOffset)
                MyBoundsRec.Width = MyBoundsRec.Width + (4 + 2 * XOffset)
                MyBoundsRec.Height = MyBoundsRec.Height + (4 + 2 * YOffset)
                If MyBoundsRec.X < MyPoints(1).X Then MyPoints(1).X = MyBoundsRec.X
                If MyBoundsRec.Y < MyPoints(1).Y Then MyPoints(1).Y = MyBoundsRec.Y
                If MyBoundsRec.X + MyBoundsRec.Width > MyPoints(2).X Then MyPoints(2).X = MyBoundsRec.X + MyBoundsRec.Width
                MyPoints(2).Y = MyPoints(1).Y
                MyPoints(3).X = MyPoints(2).X
                If MyBoundsRec.Y + MyBoundsRec.Height > MyPoints(3).Y Then MyPoints(3).Y = MyBoundsRec.Y + MyBoundsRec.Height
                MyPoints(4).X = MyPoints(1).X
                MyPoints(4).Y = MyPoints(3).Y
            End If
        Next
        MyPoints(0).X = MyPoints(1).X + (MyPoints(2).X - MyPoints(1).X) / 2
        MyPoints(0).Y = MyPoints(1).Y + (MyPoints(3).Y - MyPoints(1).Y) / 2

        ' RotatePointArray turns about element 0, the centre, so the centre stays put while the
        ' corners move.
        RotatePointArray(Angle, MyPoints)

        ' The path includes the centre, but it lies inside the corners and cannot widen the
        ' bounds.
        gpTempPath.AddLines(MyPoints)

        MyBoundsRec = gpTempPath.GetBounds
        MyPoints(1).X = MyBoundsRec.X
        MyPoints(1).Y = MyBoundsRec.Y
        MyPoints(2).X = MyBoundsRec.X + MyBoundsRec.Width
        MyPoints(2).Y = MyPoints(1).Y
        MyPoints(3).X = MyPoints(2).X
        MyPoints(3).Y = MyBoundsRec.Y + MyBoundsRec.Height
        MyPoints(4).X = MyPoints(1).X
        MyPoints(4).Y = MyPoints(3).Y
        MyPoints(0).X = MyPoints(1).X + (MyPoints(2).X - MyPoints(1).X) / 2
        MyPoints(0).Y = MyPoints(1).Y + (MyPoints(3).Y - MyPoints(1).Y) / 2
        gpTempPath.Dispose()

    End Sub

    ''' <summary>
    ''' Rectangle overload: a fixed 2-unit pad on every side, then the same rotate-and-rebound step
    ''' as the padded graphic overload.
    ''' </summary>
    Sub GetBoundingBox(ByVal MyBoundsRec As RectangleF, ByRef MyPoints() As PointF, ByVal Angle As Single)
        Dim gpTempPath As New Drawing2D.GraphicsPath
        MyBoundsRec.X = MyBoundsRec.X - 2
        MyBoundsRec.Y = MyBoundsRec.Y - 2
        MyBoundsRec.Width = MyBoundsRec.Width + 4
        MyBoundsRec.Height = MyBoundsRec.Height + 4
        MyPoints(1).X = MyBoundsRec.X
        MyPoints(1).Y = MyBoundsRec.Y
        MyPoints(2).X = MyBoundsRec.X + MyBoundsRec.Width
        MyPoints(2).Y = MyPoints(1).Y
        MyPoints(3).X = MyPoints(2).X
        MyPoints(3).Y = MyBoundsRec.Y + MyBoundsRec.Height
        MyPoints(4).X = MyPoints(1).X
        MyPoints(4).Y = MyPoints(3).Y
        MyPoints(0).X = MyPoints(1).X + (MyPoints(2).X - MyPoints(1).X) / 2
        MyPoints(0).Y = MyPoints(1).Y + (MyPoints(3).Y - MyPoints(1).Y) / 2


        RotatePointArray(Angle, MyPoints)
        gpTempPath.AddLines(MyPoints)
        MyBoundsRec = gpTempPath.GetBounds
        MyPoints(1).X = MyBoundsRec.X
        MyPoints(1).Y = MyBoundsRec.Y
        MyPoints(2).X = MyBoundsRec.X + MyBoundsRec.Width
        MyPoints(2).Y = MyPoints(1).Y
        MyPoints(3).X = MyPoints(2).X
        MyPoints(3).Y = MyBoundsRec.Y + MyBoundsRec.Height
        MyPoints(4).X = MyPoints(1).X
        MyPoints(4).Y = MyPoints(3).Y
        MyPoints(0).X = MyPoints(1).X + (MyPoints(2).X - MyPoints(1).X) / 2
        MyPoints(0).Y = MyPoints(1).Y + (MyPoints(3).Y - MyPoints(1).Y) / 2
        gpTempPath.Dispose()
    End Sub

    ''' <summary>
    ''' Compares each axis separately, so the test is a square of half-width Closeness rather than a
    ''' circle. (0,0) and (0.9,0.9) are close for Closeness 1 although they are about 1.27 apart.
    ''' Both differences must be strictly smaller.
    ''' </summary>
    Function PointsClose(ByVal Point1 As PointF, ByVal Point2 As PointF, ByVal Closeness As Single) As Boolean
        PointsClose = False
        If Math.Abs(Point1.X - Point2.X) < Closeness And Math.Abs(Point1.Y - Point2.Y) < Closeness Then PointsClose = True
    End Function

    ''' <summary>
    ''' True as soon as any point in the list passes the same square test; an empty list gives
    ''' False.
    ''' </summary>
    Function PointsClose(ByVal Point1 As PointF, ByVal Point2 As List(Of PointF), ByVal Closeness As Single) As Boolean
        PointsClose = False
        For i As Integer = 0 To Point2.Count - 1
            If Math.Abs(Point1.X - Point2(i).X) < Closeness And Math.Abs(Point1.Y - Point2(i).Y) < Closeness Then
                PointsClose = True
                Exit For
            End If
        Next

    End Function

    ''' <summary>
    ''' Euclidean distance; (0,0) to (3,4) gives 5.
    ''' </summary>
    Function DistanceTwoPoints(ByVal Point1 As PointF, ByVal Point2 As PointF) As Single
        DistanceTwoPoints = ((Point2.X - Point1.X) ^ 2 + (Point2.Y - Point1.Y) ^ 2) ^ 0.5
    End Function

    ''' <summary>
    ''' Sum of segment lengths along the polyline; lists with fewer than two points give 0.
    ''' </summary>
    Function DistanceOfACurve(ByVal MyFlattenCurvePoints As List(Of PointF)) As Single
        Dim X1 As Single
        Dim X2 As Single
        Dim Y1 As Single
        Dim Y2 As Single
        Dim MyDistance As Single
        DistanceOfACurve = 0
        For i As Integer = 0 To MyFlattenCurvePoints.Count - 2
            X1 = MyFlattenCurvePoints(i).X
            X2 = MyFlattenCurvePoints(i + 1).X
            Y1 = MyFlattenCurvePoints(i).Y
            Y2 = MyFlattenCurvePoints(i + 1).Y
            MyDistance = ((X2 - X1) ^ 2 + (Y2 - Y1) ^ 2) ^ 0.5
            DistanceOfACurve += MyDistance
        Next
    End Function

    ''' <summary>
    ''' Connects Point1 to Point2 by following an existing outline. It picks the outline holding the
    ''' stitch point nearest Point1. Within that outline it finds the indices nearest each point,
    ''' scanning forward for the first minimum and backward for the last, so a point repeated at
    ''' both ends of the list yields two candidates. Of the four start/end pairings, the one with
    ''' the smallest index gap is copied in whichever direction it runs, thinned with
    ''' RemoveShortStitches and appended to MyPoints.
    ''' </summary>
    Sub DrawPathBetweenEnds(ByVal Point1 As PointF, ByVal Point2 As PointF, ByVal MyPoints As List(Of PointF), ByVal OutlinesGraphicsList As List(Of GraphicOject), ByVal StitchLength As Single)
        If IsNothing(CType(StartUp.MyTopForm.ActiveMdiChild, MyDocument)) Then Return
        Dim FirstPointsListIndex As Integer = -1
        Dim FirstPointStartIndex As Integer = -1
        Dim SecondPointStartIndex As Integer = -1
        Dim FirstPointEndIndex As Integer = -1
        Dim SecondPointEndIndex As Integer = -1
        Dim FirstPointStartIndex2 As Integer = -1
        Dim FirstPointEndIndex2 As Integer = -1
        ' Points more than 1,000,000 units away are never matched; with no outline points at all
        ' the index stays -1 and the routine returns.
        Dim MyMinDistance As Single = 1000000
        For i As Integer = 0 To OutlinesGraphicsList.Count - 1
            'FirstPointStartIndex = starting point of path conaining first point of connection
            For j As Integer = 0 To OutlinesGraphicsList(i).StichLinePoints.Count - 1
                Dim MyDistance As Single = DistanceTwoPoints(OutlinesGraphicsList(i).StichLinePoints(j), Point1)
                If MyDistance < MyMinDistance Then
                    MyMinDistance = MyDistance
                    FirstPointsListIndex = i
                    FirstPointStartIndex = j
                End If
            Next j
        Next i
        If FirstPointsListIndex = -1 Then Return
        MyMinDistance = 1000000
        For j As Integer = 0 To OutlinesGraphicsList(FirstPointsListIndex).StichLinePoints.Count - 1
            Dim MyDistance As Single = DistanceTwoPoints(OutlinesGraphicsList(FirstPointsListIndex).StichLinePoints(j), Point2)
            If MyDistance < MyMinDistance Then
                MyMinDistance = MyDistance
                SecondPointStartIndex = j
            End If
        Next j
        MyMinDistance = 1000000
        For j As Integer = OutlinesGraphicsList(FirstPointsListIndex).StichLinePoints.Count - 1 To 0 Step -1
            Dim MyDistance As Single = DistanceTwoPoints(OutlinesGraphicsList(FirstPointsListIndex).StichLinePoints(j), Point1)
            If MyDistance < MyMinDistance Then
                MyMinDistance = MyDistance
                FirstPointStartIndex2 = j
            End If
        Next j
        MyMinDistance = 1000000
        For j As Integer = OutlinesGraphicsList(FirstPointsListIndex).StichLinePoints.Count - 1 To 0 Step -1
            Dim MyDistance As Single = DistanceTwoPoints(OutlinesGraphicsList(FirstPointsListIndex).StichLinePoints(j), Point2)
            If MyDistance < MyMinDistance Then
                MyMinDistance = MyDistance
                FirstPointEndIndex2 = j
            End If
        Next j
        ' Example: ten outline points whose first and last coincide near Point1, with Point2
        ' nearest index 7. The searches give start 0 or 9 and end 7, with gaps 7, 7, 2 and 2. The
        ' third pairing wins, so indices 9, 8, 7 are copied in reverse. Ties keep the earlier
        ' pairing because each test is strict, and gaps are measured along index order only, never
        ' around the end of the list.
        Dim MyShortest As Integer = OutlinesGraphicsList(FirstPointsListIndex).StichLinePoints.Count
        If Math.Abs(FirstPointStartIndex - SecondPointStartIndex) < MyShortest Then
            FirstPointEndIndex = FirstPointStartIndex
            SecondPointEndIndex = SecondPointStartIndex
            MyShortest = Math.Abs(FirstPointEndIndex - SecondPointEndIndex)
        End If
        If Math.Abs(FirstPointStartIndex - FirstPointEndIndex2) < MyShortest Then
            FirstPointEndIndex = FirstPointStartIndex
            SecondPointEndIndex = FirstPointEndIndex2
            MyShortest = Math.Abs(FirstPointEndIndex - SecondPointEndIndex)
        End If
        If Math.Abs(FirstPointStartIndex2 - FirstPointEndIndex2) < MyShortest Then
            FirstPointEndIndex = FirstPointStartIndex2
            SecondPointEndIndex = FirstPointEndIndex2
            MyShortest = Math.Abs(FirstPointEndIndex - SecondPointEndIndex)
        End If
        If Math.Abs(FirstPointStartIndex2 - SecondPointStartIndex) < MyShortest Then
            FirstPointEndIndex = FirstPointStartIndex2
            SecondPointEndIndex = SecondPointStartIndex
            MyShortest = Math.Abs(FirstPointEndIndex - SecondPointEndIndex)
        End If

        'add points from start path to points list 

        Dim LocalPointsList As New List(Of PointF)

        If FirstPointsListIndex <> -1 Then
            If FirstPointEndIndex < SecondPointEndIndex Then
                For j As Integer = FirstPointEndIndex To SecondPointEndIndex
                    LocalPointsList.Add(New PointF(OutlinesGraphicsList(FirstPointsListIndex).StichLinePoints(j).X, OutlinesGraphicsList(FirstPointsListIndex).StichLinePoints(j).Y))
                Next
            Else
                For j As Integer = FirstPointEndIndex To SecondPointEndIndex Step -1
                    LocalPointsList.Add(New PointF(OutlinesGraphicsList(FirstPointsListIndex).StichLinePoints(j).X, OutlinesGraphicsList(FirstPointsListIndex).StichLinePoints(j).Y))
                Next
            End If
        End If
        ' Thinning keeps the first copied point and drops points until the accumulated length
        ' reaches StitchLength.
        LocalPointsList = RemoveShortStitches(LocalPointsList, StitchLength)
        For j As Integer = 0 To LocalPointsList.Count - 1
            MyPoints.Add(LocalPointsList(j))
        Next

    End Sub

    ''' <summary>
    ''' Same outline search and pairing as the list overload. The resulting points go onto
    ''' MyGraphic's stitch list, each with a fresh StitchPointProperties built from the graphic's
    ''' applique step, colour number and comments, so StichLinePoints and StitchLineInfo stay the
    ''' same length.
    ''' </summary>
    Sub DrawPathBetweenEnds(ByVal Point1 As PointF, ByVal Point2 As PointF, ByVal MyGraphic As GraphicOject, ByVal OutlinesGraphicsList As List(Of GraphicOject), ByVal StitchLength As Single)
        If IsNothing(CType(StartUp.MyTopForm.ActiveMdiChild, MyDocument)) Then Return
        Dim FirstPointsListIndex As Integer = -1
        Dim FirstPointStartIndex As Integer = -1
        Dim SecondPointStartIndex As Integer = -1
        Dim FirstPointEndIndex As Integer = -1
        Dim SecondPointEndIndex As Integer = -1
        Dim FirstPointStartIndex2 As Integer = -1
        Dim FirstPointEndIndex2 As Integer = -1
        Dim MyMinDistance As Single = 1000000
        For i As Integer = 0 To OutlinesGraphicsList.Count - 1
            'FirstPointStartIndex = starting point of path conaining first point of connection
            For j As Integer = 0 To OutlinesGraphicsList(i).StichLinePoints.Count - 1
                Dim MyDistance As Single = DistanceTwoPoints(OutlinesGraphicsList(i).StichLinePoints(j), Point1)
                If MyDistance < MyMinDistance Then
                    MyMinDistance = MyDistance
                    FirstPointsListIndex = i
                    FirstPointStartIndex = j
                End If
            Next j
        Next i
        If FirstPointsListIndex = -1 Then Return
        MyMinDistance = 1000000
        For j As Integer = 0 To OutlinesGraphicsList(FirstPointsListIndex).StichLinePoints.Count - 1
            Dim MyDistance As Single = DistanceTwoPoints(OutlinesGraphicsList(FirstPointsListIndex).StichLinePoints(j), Point2)
            If MyDistance < MyMinDistance Then
                MyMinDistance = MyDistance
                SecondPointStartIndex = j
            End If
        Next j
        MyMinDistance = 1000000
        For j As Integer = OutlinesGraphicsList(FirstPointsListIndex).StichLinePoints.Count - 1 To 0 Step -1
            Dim MyDistance As Single = DistanceTwoPoints(OutlinesGraphicsList(FirstPointsListIndex).StichLinePoints(j), Point1)
            If MyDistance < MyMinDistance Then
                MyMinDistance = MyDistance
                FirstPointStartIndex2 = j
            End If
        Next j
        MyMinDistance = 1000000
        For j As Integer = OutlinesGraphicsList(FirstPointsListIndex).StichLinePoints.Count - 1 To 0 Step -1
            Dim MyDistance As Single = DistanceTwoPoints(OutlinesGraphicsList(FirstPointsListIndex).StichLinePoints(j), Point2)
            If MyDistance < MyMinDistance Then
                MyMinDistance = MyDistance
                FirstPointEndIndex2 = j
            End If
        Next j
        Dim MyShortest As Integer = OutlinesGraphicsList(FirstPointsListIndex).StichLinePoints.Count
        If Math.Abs(FirstPointStartIndex - SecondPointStartIndex) < MyShortest Then
            FirstPointEndIndex = FirstPointStartIndex
            SecondPointEndIndex = SecondPointStartIndex
            MyShortest = Math.Abs(FirstPointEndIndex - SecondPointEndIndex)
        End If
        If Math.Abs(FirstPointStartIndex - FirstPointEndIndex2) < MyShortest Then
            FirstPointEndIndex = FirstPointStartIndex
            SecondPointEndIndex = FirstPointEndIndex2
            MyShortest = Math.Abs(FirstPointEndIndex - SecondPointEndIndex)
        End If
        If Math.Abs(FirstPointStartIndex2 - FirstPointEndIndex2) < MyShortest Then
            FirstPointEndIndex = FirstPointStartIndex2
            SecondPointEndIndex = FirstPointEndIndex2
            MyShortest = Math.Abs(FirstPointEndIndex - SecondPointEndIndex)
        End If
        If Math.Abs(FirstPointStartIndex2 - SecondPointStartIndex) < MyShortest Then
            FirstPointEndIndex = FirstPointStartIndex2
            SecondPointEndIndex = SecondPointStartIndex
            MyShortest = Math.Abs(FirstPointEndIndex - SecondPointEndIndex)
        End If

        'add points from start path to points list 

        Dim LocalPointsList As New List(Of PointF)

        If FirstPointsListIndex <> -1 Then
            If FirstPointEndIndex < SecondPointEndIndex Then
                For j As Integer = FirstPointEndIndex To SecondPointEndIndex
                    LocalPointsList.Add(New PointF(OutlinesGraphicsList(FirstPointsListIndex).StichLinePoints(j).X, OutlinesGraphicsList(FirstPointsListIndex).StichLinePoints(j).Y))
                Next
            Else
                For j As Integer = FirstPointEndIndex To SecondPointEndIndex Step -1
                    LocalPointsList.Add(New PointF(OutlinesGraphicsList(FirstPointsListIndex).StichLinePoints(j).X, OutlinesGraphicsList(FirstPointsListIndex).StichLinePoints(j).Y))
                Next
            End If
        End If

        LocalPointsList = RemoveShortStitches(LocalPointsList, StitchLength)

        For j As Integer = 0 To LocalPointsList.Count - 1
            MyGraphic.StichLinePoints.Add(New PointF(LocalPointsList(j).X, LocalPointsList(j).Y))
            MyGraphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(MyGraphic.AppliqueStep), MyGraphic.ColorNumber, MyGraphic.Comments))
        Next

    End Sub

    ''' <summary>
    ''' Widens MaxRectangle to the union with MyRectangleInstance. Starting from the default empty
    ''' rectangle, the origin is always included: (0,0,0,0) merged with (5,5,2,2) gives (0,0,7,7).
    ''' </summary>
    Sub FindMaxRectangle(ByVal MyRectangleInstance As RectangleF, ByRef MaxRectangle As RectangleF)
        'get max rectange of both and store in maxrectangle
        Dim yMin As Single = MaxRectangle.Top
        Dim yMax As Single = MaxRectangle.Bottom
        Dim xMin As Single = MaxRectangle.Left
        Dim xMax As Single = MaxRectangle.Right
        If MyRectangleInstance.Top < MaxRectangle.Top Then yMin = MyRectangleInstance.Top
        If MyRectangleInstance.Bottom > MaxRectangle.Bottom Then yMax = MyRectangleInstance.Bottom
        If MyRectangleInstance.Left < MaxRectangle.Left Then xMin = MyRectangleInstance.Left
        If MyRectangleInstance.Right > MaxRectangle.Right Then xMax = MyRectangleInstance.Right
        MaxRectangle = New RectangleF(xMin, yMin, xMax - xMin, yMax - yMin)
    End Sub

    ''' <summary>
    ''' Splits a cubic Bezier at the parameter whose first piece holds just over fraction t of the
    ''' curve's length. The parameter is scanned from 0 in steps of 0.003, and the split left in
    ''' ReturnPoints, which needs seven elements, is the first whose length ratio exceeds t. If no
    ''' ratio exceeds t, as with t of 1 or more, the split from the last parameter tried just below
    ''' 1 remains.
    ''' </summary>
    Sub SliceBezier(ByVal OriginalPoints() As PointF, ByVal t As Single, ByRef ReturnPoints() As PointF)
        Dim t2 As Single = 0
        Dim PercentDistance As Single = 0

        'solve for t2 (ratio of distance traveled along the original curve)
        Dim MyStep As Single = 0.003
        t2 = 0
        Do
            ' Arguments swap roles here: the scanned parameter goes in as the overload's t, and
            ' the overload's t2 output is the length fraction.
            SliceBezier(OriginalPoints, t2, ReturnPoints, PercentDistance)
            If PercentDistance > t Then Exit Do
            t2 = t2 + MyStep
        Loop Until t2 > 1
    End Sub

    ''' <summary>
    ''' De Casteljau split at parameter t. Step1 to Step3 interpolate the four control points, Step4
    ''' and Step5 interpolate those, and Step6 is the point on the curve. ReturnPoints 0 to 3 are
    ''' the first piece's control points and 3 to 6 the second piece's, sharing point 3. t2 returns
    ''' the first piece's flattened length divided by the whole curve's.
    ''' </summary>
    Sub SliceBezier(ByVal OriginalPoints() As PointF, ByVal t As Single, ByRef ReturnPoints() As PointF, ByRef t2 As Single)
        Dim MyOriginalDistance As Single
        Dim MyMatrix As Drawing2D.Matrix = New System.Drawing.Drawing2D.Matrix
        Dim gpTempPath As Drawing2D.GraphicsPath = New System.Drawing.Drawing2D.GraphicsPath
        Dim MyFlattenOriginalPoints As List(Of PointF)

        ' Translating by zero and scaling by one leave an identity matrix, so flattening changes
        ' only the segment count, not positions; both lengths use a flatness of 0.001.
        MyMatrix.Translate(0, 0)
        MyMatrix.Scale(1, 1)
        gpTempPath.AddBezier(OriginalPoints(0), OriginalPoints(1), OriginalPoints(2), OriginalPoints(3))
        gpTempPath.Flatten(MyMatrix, 0.001)
        MyFlattenOriginalPoints = gpTempPath.PathData.Points.ToList
        MyOriginalDistance = GetFlattenPathLength(MyFlattenOriginalPoints)

        Dim Step1X As Single
        Dim Step1Y As Single
        Dim Step2X As Single
        Dim Step2Y As Single
        Dim Step3X As Single
        Dim Step3Y As Single
        Dim Step4X As Single
        Dim Step4Y As Single
        Dim Step5X As Single
        Dim Step5Y As Single
        Dim Step6X As Single
        Dim Step6Y As Single

        ' Example: control points (0,0), (1,0), (2,0), (3,0) with t = 0.5 give Step1 to Step3 at x
        ' = 0.5, 1.5, 2.5, Step4 and Step5 at 1 and 2, and Step6 at 1.5. The first piece is (0,0),
        ' (0.5,0), (1,0), (1.5,0), and t2 comes out 0.5.
        Step1X = (OriginalPoints(1).X - OriginalPoints(0).X) * t + OriginalPoints(0).X
        Step1Y = (OriginalPoints(1).Y - OriginalPoints(0).Y) * t + OriginalPoints(0).Y

        Step2X = (OriginalPoints(2).X - OriginalPoints(1).X) * t + OriginalPoints(1).X
        Step2Y = (OriginalPoints(2).Y - OriginalPoints(1).Y) * t + OriginalPoints(1).Y

        Step3X = (OriginalPoints(3).X - OriginalPoints(2).X) * t + OriginalPoints(2).X
        Step3Y = (OriginalPoints(3).Y - OriginalPoints(2).Y) * t + OriginalPoints(2).Y

        Step4X = (Step2X - Step1X) * t + Step1X
        Step4Y = (Step2Y - Step1Y) * t + Step1Y

        Step5X = (Step3X - Step2X) * t + Step2X
        Step5Y = (Step3Y - Step2Y) * t + Step2Y

        Step6X = (Step5X - Step4X) * t + Step4X
        Step6Y = (Step5Y - Step4Y) * t + Step4Y

        ReturnPoints(0) = New PointF(OriginalPoints(0).X, OriginalPoints(0).Y)
        ReturnPoints(1) = New PointF(Step1X, Step1Y)
        ReturnPoints(2) = New PointF(Step4X, Step4Y)
        ReturnPoints(3) = New PointF(Step6X, Step6Y)
        ReturnPoints(4) = New PointF(Step5X, Step5Y)
        ReturnPoints(5) = New PointF(Step3X, Step3Y)
        ReturnPoints(6) = New PointF(OriginalPoints(3).X, OriginalPoints(3).Y)

        Dim NewDistance As Single
        Dim gpTempPath2 As Drawing2D.GraphicsPath = New System.Drawing.Drawing2D.GraphicsPath
        Dim MyFlattenNewPoints As List(Of PointF)

        gpTempPath2.AddBezier(ReturnPoints(0), ReturnPoints(1), ReturnPoints(2), ReturnPoints(3))
        gpTempPath2.Flatten(MyMatrix, 0.001)
        MyFlattenNewPoints = gpTempPath2.PathData.Points.ToList
        NewDistance = GetFlattenPathLength(MyFlattenNewPoints)

        ' A curve of zero length makes this a Single division by zero, giving NaN or infinity
        ' rather than an exception.
        t2 = NewDistance / MyOriginalDistance

        gpTempPath.Dispose()
        gpTempPath2.Dispose()
    End Sub

    ''' <summary>
    ''' Rebuilds a satin's two child graphics as inside and outside rails offset from their own
    ''' paths. Children 0 and 1 are indexed together, so they need matching point counts of at least
    ''' two each. Each segment is pushed sideways and neighbours are joined where they intersect.
    ''' Where GetIntersectionOfTwoLines clamps, inside and outside segments are crossed instead, and
    ''' the rails are swapped from there on. Each output rail has as many points as its input, so
    ''' existing PointTypes and NodeSnaps keep matching counts.
    ''' </summary>
    Sub OffsetGraphic(ByRef Graphic As GraphicOject)

        ' In Line mode both children are first rebuilt from the main path flattened with
        ' CurveCloseness. Point 0 is always added. After that, each point whose GDI+ path type
        ' byte is 1, a plain line point, becomes an EndPoint. Any other type byte, such as a
        ' figure start or a point carrying the close flag, is skipped and instead marks the
        ' previous node's snap as AN.
        If Graphic.SatinEditType = "Line" Then
            Dim MyMatrix As System.Drawing.Drawing2D.Matrix = New System.Drawing.Drawing2D.Matrix
            MyMatrix.Translate(0, 0)
            MyMatrix.Scale(1, 1)

            CreatePaths(Graphic)
            Graphic.MainPathFlattened.Flatten(MyMatrix, Graphic.CurveCloseness)

            Graphic.ChildGraphic(0).PathPoints.Clear()
            Graphic.ChildGraphic(1).PathPoints.Clear()
            Graphic.ChildGraphic(0).PointTypes.Clear()
            Graphic.ChildGraphic(1).PointTypes.Clear()
            Graphic.ChildGraphic(0).NodeSnaps.Clear()
            Graphic.ChildGraphic(1).NodeSnaps.Clear()
            Graphic.ChildGraphic(0).PathPoints.Add(New PointF(Graphic.MainPathFlattened.PathData.Points(0).X, Graphic.MainPathFlattened.PathData.Points(0).Y))
            Graphic.ChildGraphic(0).PointTypes.Add("EndPoint")
            Graphic.ChildGraphic(0).NodeSnaps.Add(New NodeSnapsClass)
            Graphic.ChildGraphic(1).PathPoints.Add(New PointF(Graphic.MainPathFlattened.PathData.Points(0).X, Graphic.MainPathFlattened.PathData.Points(0).Y))
            Graphic.ChildGraphic(1).PointTypes.Add("EndPoint")
            Graphic.ChildGraphic(1).NodeSnaps.Add(New NodeSnapsClass)
            Dim MyTypes() As Byte = CopyBySerialization(Graphic.MainPathFlattened.PathData.Types)
            For i As Integer = 1 To MyTypes.Count - 1
                If MyTypes(i) = 1 Then
                    Graphic.ChildGraphic(0).PathPoints.Add(New PointF(Graphic.MainPathFlattened.PathData.Points(i).X, Graphic.MainPathFlattened.PathData.Points(i).Y))
                    Graphic.ChildGraphic(0).PointTypes.Add("EndPoint")
                    Graphic.ChildGraphic(0).NodeSnaps.Add(New NodeSnapsClass)
                    Graphic.ChildGraphic(1).PathPoints.Add(New PointF(Graphic.MainPathFlattened.PathData.Points(i).X, Graphic.MainPathFlattened.PathData.Points(i).Y))
                    Graphic.ChildGraphic(1).PointTypes.Add("EndPoint")
                    Graphic.ChildGraphic(1).NodeSnaps.Add(New NodeSnapsClass)
                Else
                    Graphic.ChildGraphic(0).NodeSnaps.Last.Type = "AN"
                    Graphic.ChildGraphic(1).NodeSnaps.Last.Type = "AN"
                End If
            Next
        End If

        Dim InsidePoints As New List(Of PointF)
        Dim OutSidePoints As New List(Of PointF)
        Dim InsidePFinal As New List(Of PointF)
        Dim OutSidePFinal As New List(Of PointF)
        Dim MyTempPointArray(1) As PointF
        Dim X1 As Single
        Dim X2 As Single
        Dim Y1 As Single
        Dim Y2 As Single
        Dim Angle As Single
        Dim GOffset As Single
        Dim GOffsetOutside As Single
        Dim Pass As New List(Of Boolean)
        Dim intersectx As New System.Drawing.PointF

        ' The applique width, when set, overrides both satin widths; the inside offset is negated
        ' so the rails land on opposite sides of the path.
        If Graphic.AppliqueSatinWidth <> 0 Then
            GOffset = -Graphic.AppliqueSatinWidth
        Else
            GOffset = -Graphic.SatinWidthInside
        End If


        For i As Integer = 0 To Graphic.ChildGraphic(0).PathPoints.Count - 2

            X1 = Graphic.ChildGraphic(0).PathPoints(i).X
            X2 = Graphic.ChildGraphic(0).PathPoints(i + 1).X

            Y1 = Graphic.ChildGraphic(0).PathPoints(i).Y
            Y2 = Graphic.ChildGraphic(0).PathPoints(i + 1).Y

            ' To offset a segment, a point shifted along Y by GOffset from each end is rotated
            ' about that end by the segment's angle in degrees (57.2957... is degrees per radian),
            ' giving a parallel copy. Example: segment (0,0)-(10,0) with GOffset -3 yields roughly
            ' (0,-3)-(10,-3).
            Angle = Math.Atan2(Y2 - Y1, X2 - X1) * 57.29577951308232
            MyTempPointArray(0) = New PointF(X1, Y1)
            ' The 0.01 nudge goes on the start of even segments and the end of odd ones, so
            ' neighbours carry the same nudge at their shared joint and tilt in opposite
            ' directions. Collinear neighbours therefore still meet at that joint instead of being
            ' parallel with D = 0.
            If IsOdd(i) Then
                MyTempPointArray(1) = New PointF(X1, Y1 + GOffset)
            Else
                MyTempPointArray(1) = New PointF(X1, Y1 + GOffset + 0.01)
            End If
            RotatePointArray(Angle, MyTempPointArray)
            InsidePoints.Add(MyTempPointArray(1))
            MyTempPointArray(0) = New PointF(X2, Y2)
            If IsOdd(i) Then
                MyTempPointArray(1) = New PointF(X2, Y2 + GOffset + 0.01)
            Else
                MyTempPointArray(1) = New PointF(X2, Y2 + GOffset)
            End If
            RotatePointArray(Angle, MyTempPointArray)
            InsidePoints.Add(MyTempPointArray(1))
        Next

        If Graphic.AppliqueSatinWidth <> 0 Then
            GOffsetOutside = Graphic.AppliqueSatinWidth
        Else
            GOffsetOutside = Graphic.SatinWidthOutside
        End If


        ' The outside rail uses the same construction on child 1 with the positive offset.
        For i As Integer = 0 To Graphic.ChildGraphic(1).PathPoints.Count - 2

            X1 = Graphic.ChildGraphic(1).PathPoints(i).X
            X2 = Graphic.ChildGraphic(1).PathPoints(i + 1).X

            Y1 = Graphic.ChildGraphic(1).PathPoints(i).Y
            Y2 = Graphic.ChildGraphic(1).PathPoints(i + 1).Y

            Angle = Math.Atan2(Y2 - Y1, X2 - X1) * 57.29577951308232 'toDegree
            MyTempPointArray(0) = New PointF(X1, Y1)
            If IsOdd(i) Then
                MyTempPointArray(1) = New PointF(X1, Y1 + GOffsetOutside)
            Else
                MyTempPointArray(1) = New PointF(X1, Y1 + GOffsetOutside + 0.01)
            End If
            RotatePointArray(Angle, MyTempPointArray)
            OutSidePoints.Add(MyTempPointArray(1))
            MyTempPointArray(0) = New PointF(X2, Y2)
            If IsOdd(i) Then
                MyTempPointArray(1) = New PointF(X2, Y2 + GOffsetOutside + 0.01)
            Else
                MyTempPointArray(1) = New PointF(X2, Y2 + GOffsetOutside)
            End If
            RotatePointArray(Angle, MyTempPointArray)
            OutSidePoints.Add(MyTempPointArray(1))
        Next


        ' Closing joint between the first and last inside segments, with ClampType 1 measuring
        ' from the first segment's start. When it clamps, the inside rail point comes from the
        ' first inside segment crossed with the last outside segment. The outside point comes from
        ' the first outside segment crossed with the last inside one, and Pass records True for
        ' that joint.
        If (GetIntersectionOfTwoLines(InsidePoints(0), InsidePoints(1), InsidePoints(InsidePoints.Count - 2), InsidePoints((InsidePoints.Count - 1)), 1, intersectx, GOffset, Graphic.ClampTolerance)) Then
            GetIntersectionOfTwoLines(InsidePoints(0), InsidePoints(1), OutSidePoints((OutSidePoints.Count - 2)), OutSidePoints((OutSidePoints.Count - 1)), 1, intersectx, GOffset, Graphic.ClampTolerance)
            InsidePFinal.Add(intersectx)
            If Not IsNothing(Pass) Then Pass.Add(True)
            GetIntersectionOfTwoLines(OutSidePoints(0), OutSidePoints(1), InsidePoints((InsidePoints.Count - 2)), InsidePoints((InsidePoints.Count - 1)), 1, intersectx, GOffsetOutside, Graphic.ClampTolerance)
            OutSidePFinal.Add(intersectx)
        Else
            ' Without a clamp the plain inside intersection is kept, and the outside rail gets its
            ' own outside-with-outside intersection.
            InsidePFinal.Add(intersectx)
            If Not IsNothing(Pass) Then Pass.Add(False)
            GetIntersectionOfTwoLines(OutSidePoints(0), OutSidePoints(1), OutSidePoints((OutSidePoints.Count - 2)), OutSidePoints((OutSidePoints.Count - 1)), 1, intersectx, GOffsetOutside, Graphic.ClampTolerance)
            OutSidePFinal.Add(intersectx)
        End If

        ' Interior joints: j steps over the offset pairs, so segment j/2 is joined with the next
        ' one using ClampType 2, measured from the earlier segment's end, with the same crossing
        ' rule.
        For j As Integer = 0 To InsidePoints.Count - 4 Step 2
            If (GetIntersectionOfTwoLines(InsidePoints(j), InsidePoints(j + 1), InsidePoints(j + 2), InsidePoints(j + 3), 2, intersectx, GOffset, Graphic.ClampTolerance)) Then
                GetIntersectionOfTwoLines(InsidePoints(j), InsidePoints(j + 1), OutSidePoints(j + 2), OutSidePoints(j + 3), 2, intersectx, GOffset, Graphic.ClampTolerance)
                InsidePFinal.Add(intersectx)
                If Not IsNothing(Pass) Then Pass.Add(True)
                GetIntersectionOfTwoLines(OutSidePoints(j), OutSidePoints(j + 1), InsidePoints(j + 2), InsidePoints(j + 3), 2, intersectx, GOffsetOutside, Graphic.ClampTolerance)
                OutSidePFinal.Add(intersectx)
            Else
                InsidePFinal.Add(intersectx)
                If Not IsNothing(Pass) Then Pass.Add(False)
                GetIntersectionOfTwoLines(OutSidePoints(j), OutSidePoints(j + 1), OutSidePoints(j + 2), OutSidePoints(j + 3), 2, intersectx, GOffsetOutside, Graphic.ClampTolerance)
                OutSidePFinal.Add(intersectx)
            End If
        Next

        ' The closing joint is computed again so the rails also end with it, giving one entry per
        ' input point: N points give 1 + (N - 2) + 1 = N joints.
        If (GetIntersectionOfTwoLines(InsidePoints(0), InsidePoints(1), InsidePoints(InsidePoints.Count - 2), InsidePoints((InsidePoints.Count - 1)), 1, intersectx, GOffset, Graphic.ClampTolerance)) Then
            GetIntersectionOfTwoLines(InsidePoints(0), InsidePoints(1), OutSidePoints((OutSidePoints.Count - 2)), OutSidePoints((OutSidePoints.Count - 1)), 1, intersectx, GOffset, Graphic.ClampTolerance)
            InsidePFinal.Add(intersectx)
            If Not IsNothing(Pass) Then Pass.Add(True)
            GetIntersectionOfTwoLines(OutSidePoints(0), OutSidePoints(1), InsidePoints((InsidePoints.Count - 2)), InsidePoints((InsidePoints.Count - 1)), 1, intersectx, GOffsetOutside, Graphic.ClampTolerance)
            OutSidePFinal.Add(intersectx)
        Else
            InsidePFinal.Add(intersectx)
            If Not IsNothing(Pass) Then Pass.Add(False)
            GetIntersectionOfTwoLines(OutSidePoints(0), OutSidePoints(1), OutSidePoints((OutSidePoints.Count - 2)), OutSidePoints((OutSidePoints.Count - 1)), 1, intersectx, GOffsetOutside, Graphic.ClampTolerance)
            OutSidePFinal.Add(intersectx)
        End If

        ' Open paths keep the raw offset ends instead of the closing-joint intersections.
        If Not Graphic.Closed Then
            MyTempPointArray(0) = New PointF(InsidePoints(0).X, InsidePoints(0).Y)
            InsidePFinal(0) = MyTempPointArray(0)
            MyTempPointArray(0) = New PointF(InsidePoints(InsidePoints.Count - 1).X, InsidePoints(InsidePoints.Count - 1).Y)
            InsidePFinal(InsidePFinal.Count - 1) = MyTempPointArray(0)
            MyTempPointArray(0) = New PointF(OutSidePoints(0).X, OutSidePoints(0).Y)
            OutSidePFinal(0) = MyTempPointArray(0)
            MyTempPointArray(0) = New PointF(OutSidePoints(OutSidePoints.Count - 1).X, OutSidePoints(OutSidePoints.Count - 1).Y)
            OutSidePFinal(OutSidePFinal.Count - 1) = MyTempPointArray(0)
        End If

        Dim InLocal As New List(Of PointF)
        Dim OutLocal As New List(Of PointF)
        Dim PassInside As Boolean

        ' After each True entry other than the first, later joints go to the opposite rails. For a
        ' closed path the last entry instead toggles before it is written, because it repeats the
        ' closing joint recorded as entry 0, whose toggle is skipped. Example for an open path
        ' with Pass False, True, False, False: entries 0 and 1 go to their own rails and entries 2
        ' and 3 are swapped.
        For i As Integer = 0 To Pass.Count - 1
            If i = Pass.Count - 1 And Graphic.Closed Then
                If Pass(i) Then
                    If PassInside Then
                        PassInside = False
                    Else
                        PassInside = True
                    End If
                End If
            End If
            If PassInside Then
                OutLocal.Add(New PointF(InsidePFinal(i).X, InsidePFinal(i).Y))
                InLocal.Add(New PointF(OutSidePFinal(i).X, OutSidePFinal(i).Y))
            Else
                InLocal.Add(New PointF(InsidePFinal(i).X, InsidePFinal(i).Y))
                OutLocal.Add(New PointF(OutSidePFinal(i).X, OutSidePFinal(i).Y))
            End If
            If Pass(i) And i <> 0 Then
                If PassInside Then
                    PassInside = False
                Else
                    PassInside = True
                End If
            End If
        Next

        Graphic.ChildGraphic(0).PathPoints = CopyClass(InLocal)
        Graphic.ChildGraphic(1).PathPoints = CopyClass(OutLocal)
    End Sub

    ''' <summary>
    ''' Builds an emboss band from two copies of the graphic, offset by Offset and by -Offset as
    ''' open polylines. The second copy's points are appended in reverse onto the first, so the
    ''' result runs out along one side and back along the other. The appended points reuse the
    ''' second copy's PointTypes in the same reversed order and get fresh NodeSnaps, keeping the
    ''' three lists equal in length before CreatePaths runs on the result.
    ''' </summary>
    Function OffsetGraphicsForEmboss(ByVal Graphic As GraphicOject, ByVal Offset As Single) As GraphicOject
        Dim LocalGraphicBottom As New GraphicOject
        LocalGraphicBottom = CopyClass(Graphic)
        LocalGraphicBottom.InitializeNonSerialiableComponents()
        Dim LocalGraphicInsidePointsList As New List(Of PointF)
        OffsetGraphic(LocalGraphicBottom.PathPoints, LocalGraphicInsidePointsList, Offset, False)
        LocalGraphicBottom.PathPoints = CopyClass(LocalGraphicInsidePointsList)
        Dim LocalGraphicTop As New GraphicOject
        LocalGraphicTop = CopyClass(Graphic)
        LocalGraphicTop.InitializeNonSerialiableComponents()
        Dim LocalGraphicOutsidePointsList As New List(Of PointF)
        OffsetGraphic(LocalGraphicTop.PathPoints, LocalGraphicOutsidePointsList, -Offset, False)
        LocalGraphicTop.PathPoints = CopyClass(LocalGraphicOutsidePointsList)
        Dim ReturnGraphic As GraphicOject = CopyClass(LocalGraphicBottom)
        For i As Integer = LocalGraphicTop.PathPoints.Count - 1 To 0 Step -1
            ReturnGraphic.PathPoints.Add(LocalGraphicTop.PathPoints(i))
            ReturnGraphic.PointTypes.Add(LocalGraphicTop.PointTypes(i))
            ReturnGraphic.NodeSnaps.Add(New NodeSnapsClass)
        Next
        CreatePaths(ReturnGraphic)
        Return ReturnGraphic
    End Function

    ''' <summary>
    ''' Uses the application's default offset.
    ''' </summary>
    Sub OffsetThisGraphicInstance(ByRef MyGraphicList As List(Of GraphicOject), ByRef Graphic As GraphicOject, ByVal IsInside As Boolean)
        OffsetThisGraphicInstance(MyGraphicList, Graphic, IsInside, AppSettings.Defaults.Offset)
    End Sub

    ''' <summary>
    ''' Offsets Graphic's own path in place, with a positive offset for inside and a negative one
    ''' for outside, and Closed decides whether the ends are joined or left as raw offsets. A copy
    ''' is then added to MyGraphicList as a selected single-run graphic with no children and flagged
    ''' for update. The passed Graphic keeps the offset points as well.
    ''' </summary>
    Sub OffsetThisGraphicInstance(ByRef MyGraphicList As List(Of GraphicOject), ByRef Graphic As GraphicOject, ByVal IsInside As Boolean, ByVal MyOffset As Single)
        Dim MyDocument As MyDocument = CType(StartUp.MyTopForm.ActiveMdiChild, MyDocument)
        If IsNothing(MyDocument) Then Exit Sub
        Graphic.InitializeNonSerialiableComponents()

        Dim LocalGraphicInsidePointsList As New List(Of PointF)

        If IsInside Then
            OffsetGraphic(Graphic.PathPoints, LocalGraphicInsidePointsList, MyOffset, Graphic.Closed)
        Else
            OffsetGraphic(Graphic.PathPoints, LocalGraphicInsidePointsList, -MyOffset, Graphic.Closed)
        End If
        Graphic.PathPoints = CopyClass(LocalGraphicInsidePointsList)
        MyGraphicList.Add(CopyClass(Graphic))
        MyGraphicList.Last.InitializeNonSerialiableComponents()
        MyGraphicList.Last.TypeOfStichLine = "Single"
        MyGraphicList.Last.ChildGraphic.Clear()
        MyGraphicList.Last.Selected = True
        MyDocument.MyCanvasControl.SetGraphicUpdateFlags(MyGraphicList.Last)

    End Sub

    ''' <summary>
    ''' List version of the offset. Each segment is shifted sideways by GraphicOffset with the same
    ''' alternating 0.01 nudge, and neighbours are joined with ClampType 0, so the raw intersection
    ''' is always used and parallel neighbours fall back to the earlier segment's offset end.
    ''' OutputPoints is cleared and refilled with one point per input point, and at least two input
    ''' points are needed. Example: (0,0), (10,0), (10,10) with offset -2 give offset lines near y =
    ''' -2 and x = 12, joined at about (12,-2).
    ''' </summary>
    Sub OffsetGraphic(ByVal InputPoints As List(Of PointF), ByRef OutputPoints As List(Of PointF), ByVal GraphicOffset As Single, ByVal Closed As Boolean)
        Dim InsidePointsY As New List(Of PointF)
        Dim X1 As Single
        Dim X2 As Single
        Dim Y1 As Single
        Dim Y2 As Single
        Dim MyTempPointArray(1) As PointF
        Dim Angle As Single

        For i As Integer = 0 To InputPoints.Count - 2

            X1 = InputPoints(i).X
            X2 = InputPoints(i + 1).X
            Y1 = InputPoints(i).Y
            Y2 = InputPoints(i + 1).Y

            Angle = Math.Atan2(Y2 - Y1, X2 - X1) * 57.29577951308232
            MyTempPointArray(0) = New PointF(X1, Y1)
            If IsOdd(i) Then
                MyTempPointArray(1) = New PointF(X1, Y1 + GraphicOffset)
            Else
                MyTempPointArray(1) = New PointF(X1, Y1 + GraphicOffset + 0.01)
            End If
            RotatePointArray(Angle, MyTempPointArray)
            InsidePointsY.Add(MyTempPointArray(1))
            MyTempPointArray(0) = New PointF(X2, Y2)
            If IsOdd(i) Then
                MyTempPointArray(1) = New PointF(X2, Y2 + GraphicOffset + 0.01)
            Else
                MyTempPointArray(1) = New PointF(X2, Y2 + GraphicOffset)
            End If
            RotatePointArray(Angle, MyTempPointArray)
            InsidePointsY.Add(MyTempPointArray(1))
        Next

        OutputPoints.Clear()
        Dim InsidePFinal As New PointF
        GetIntersectionOfTwoLines(InsidePointsY(0), InsidePointsY(1), InsidePointsY(InsidePointsY.Count - 2), InsidePointsY((InsidePointsY.Count - 1)), 0, InsidePFinal, GraphicOffset)
        OutputPoints.Add(InsidePFinal)

        For k As Integer = 0 To InsidePointsY.Count - 4 Step 2
            GetIntersectionOfTwoLines(InsidePointsY(k), InsidePointsY(k + 1), InsidePointsY(k + 2), InsidePointsY(k + 3), 0, InsidePFinal, GraphicOffset)
            OutputPoints.Add(InsidePFinal)
        Next
        GetIntersectionOfTwoLines(InsidePointsY(0), InsidePointsY(1), InsidePointsY(InsidePointsY.Count - 2), InsidePointsY((InsidePointsY.Count - 1)), 0, InsidePFinal, GraphicOffset)
        OutputPoints.Add(InsidePFinal)

        ' Open paths take the first and last raw offset points in place of the wrap-around joint.
        If Not Closed Then
            MyTempPointArray(0) = New PointF(InsidePointsY(0).X, InsidePointsY(0).Y)
            OutputPoints(0) = MyTempPointArray(0)
            MyTempPointArray(0) = New PointF(InsidePointsY(InsidePointsY.Count - 1).X, InsidePointsY(InsidePointsY.Count - 1).Y)
            OutputPoints(OutputPoints.Count - 1) = MyTempPointArray(0)
        End If

    End Sub

    ''' <summary>
    ''' Walks the polyline summing segment lengths and interpolates inside the first segment whose
    ''' running total exceeds Length. Example: for (0,0), (3,0), (3,4) with Length 5, the second
    ''' segment takes the total to 7 and 2 of its 4 units are needed, giving (3,2). When Length is
    ''' at or past the total length, it returns False and leaves MyPoint unchanged.
    ''' </summary>
    Function ReturnPoint(ByRef Length As Single, ByVal MyFlattenCurvePoints As List(Of PointF), ByRef MyPoint As PointF) As Boolean
        Dim X1 As Single
        Dim X2 As Single
        Dim Y1 As Single
        Dim Y2 As Single
        Dim ExtraLen As Single
        Dim ExtendedLen As Single = 0
        Dim CurrentDistance As Single
        For i As Integer = 0 To MyFlattenCurvePoints.Count - 2
            X1 = MyFlattenCurvePoints(i).X
            X2 = MyFlattenCurvePoints(i + 1).X
            Y1 = MyFlattenCurvePoints(i).Y
            Y2 = MyFlattenCurvePoints(i + 1).Y
            ExtraLen = ((X2 - X1) ^ 2 + (Y2 - Y1) ^ 2) ^ 0.5
            ExtendedLen += ExtraLen 'add lenght of current line to the total line length
            If ExtendedLen > Length Then
                'if current line is longer than the orignal length get the point 
                CurrentDistance = ExtendedLen - ExtraLen ' current line distance
                Dim ExtraDistance As Single = Length - CurrentDistance 'difference in distance needed to get to point on current line
                MyPoint.X = X1 + ExtraDistance / ExtraLen * (X2 - X1)
                MyPoint.Y = Y1 + ExtraDistance / ExtraLen * (Y2 - Y1)
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Interpolates inside segment CurrentIndex by Ratio (0 gives its start, 1 its end).
    ''' CurrentIndex + 1 must be a valid index, and the result is always True.
    ''' </summary>
    Function ReturnPoint(ByVal MyFlattenCurvePoints As List(Of PointF), ByRef MyPoint As PointF, ByRef CurrentIndex As Integer, ByRef Ratio As Single) As Boolean
        ReturnPoint = False
        Dim X1 As Single = MyFlattenCurvePoints(CurrentIndex).X
        Dim X2 As Single = MyFlattenCurvePoints(CurrentIndex + 1).X
        Dim Y1 As Single = MyFlattenCurvePoints(CurrentIndex).Y
        Dim Y2 As Single = MyFlattenCurvePoints(CurrentIndex + 1).Y
        MyPoint.X = X1 + Ratio * (X2 - X1)
        MyPoint.Y = Y1 + Ratio * (Y2 - Y1)
        Return True
    End Function

    ''' <summary>
    ''' Linear interpolation from Point1 toward Point2 by Ratio; ratios outside 0 to 1 extrapolate
    ''' along the same line.
    ''' </summary>
    Function ReturnPoint(ByVal Point1 As PointF, ByRef Point2 As PointF, ByVal Ratio As Single) As PointF
        Dim X1 As Single = Point1.X
        Dim X2 As Single = Point2.X
        Dim Y1 As Single = Point1.Y
        Dim Y2 As Single = Point2.Y
        ReturnPoint.X = X1 + Ratio * (X2 - X1)
        ReturnPoint.Y = Y1 + Ratio * (Y2 - Y1)
    End Function

    ''' <summary>
    ''' Integer Point version: each coordinate is rounded to a whole number when stored. (0,0) to
    ''' (3,3) at 0.5 gives (2,2), because 1.5 rounds to the even 2.
    ''' </summary>
    Function ReturnPoint(ByVal Point1 As Point, ByRef Point2 As Point, ByVal Ratio As Single) As Point
        Dim X1 As Integer = Point1.X
        Dim X2 As Integer = Point2.X
        Dim Y1 As Integer = Point1.Y
        Dim Y2 As Integer = Point2.Y
        ReturnPoint.X = X1 + Ratio * (X2 - X1)
        ReturnPoint.Y = Y1 + Ratio * (Y2 - Y1)
    End Function

    ''' <summary>
    ''' Fills elements 1 and 2 with the ends of a horizontal bar of ZigZagLength centred on element
    ''' 0, then turns all three about element 0; the array needs three elements. A negative angle
    ''' such as -30 is turned as 120.
    ''' </summary>
    Function ReturnPoint(ByVal ZigZagLength As Single, ByVal RotationAngle As Single, ByRef MyPointArray() As PointF) As Boolean

        If RotationAngle < 0 Then RotationAngle = 90 - RotationAngle 'adjust because rotation function thinks 0=90 and 90=0.
        MyPointArray(1) = New PointF(MyPointArray(0).X - ZigZagLength / 2, MyPointArray(0).Y)
        MyPointArray(2) = New PointF(MyPointArray(0).X + ZigZagLength / 2, MyPointArray(0).Y)
        RotatePointArray(RotationAngle, MyPointArray)
        Return True


    End Function

    ''' <summary>
    ''' Point Distance units from Point1 toward Point2, capped at Point2: (0,0) toward (3,4) gives
    ''' (1.2,1.6) for 2 and (3,4) for 7. Coincident points give Point2 for any positive Distance,
    ''' because the infinite ratio is capped to 1.
    ''' </summary>
    Function ReturnPoint(ByVal Point1 As PointF, ByVal Distance As Single, ByRef Point2 As PointF) As PointF
        Dim X1 As Single = Point1.X
        Dim X2 As Single = Point2.X
        Dim Y1 As Single = Point1.Y
        Dim Y2 As Single = Point2.Y
        Dim MyDistance As Single = ((X2 - X1) ^ 2 + (Y2 - Y1) ^ 2) ^ 0.5
        Dim MyRatio As Single = Distance / MyDistance
        If Distance > MyDistance Then MyRatio = 1
        ReturnPoint.X = X1 + MyRatio * (X2 - X1)
        ReturnPoint.Y = Y1 + MyRatio * (Y2 - Y1)
    End Function

    ''' <summary>
    ''' Inside measures from Point1 toward Point2. Outside starts at Point2 and continues past it in
    ''' the same direction; it wins when both flags are set because it is assigned last. With Offset
    ''' set, RatioOrDistance is a distance, and segments shorter than 1 return the endpoint unmoved;
    ''' otherwise it is a fraction of the segment. Example for (0,0)-(10,0): distance 2 gives (2,0)
    ''' inside and (12,0) outside, and ratio 0.5 gives (5,0) and (15,0). With neither flag the
    ''' result is (0,0).
    ''' </summary>
    Function ReturnPoint(ByVal Point1 As PointF, ByVal RatioOrDistance As Single, ByRef Point2 As PointF, ByVal Inside As Boolean, ByVal Outside As Boolean, ByVal Offset As Boolean) As PointF
        Dim X1 As Single = Point1.X
        Dim X2 As Single = Point2.X
        Dim Y1 As Single = Point1.Y
        Dim Y2 As Single = Point2.Y
        If Offset Then
            Dim MyDistance As Single = ((X2 - X1) ^ 2 + (Y2 - Y1) ^ 2) ^ 0.5
            If MyDistance < 1 Then
                If Inside Then
                    ReturnPoint.X = X1
                    ReturnPoint.Y = Y1
                End If
                If Outside Then
                    ReturnPoint.X = X2
                    ReturnPoint.Y = Y2
                End If
            Else
                If Inside Then
                    ReturnPoint.X = X1 + RatioOrDistance / MyDistance * (X2 - X1)
                    ReturnPoint.Y = Y1 + RatioOrDistance / MyDistance * (Y2 - Y1)
                End If
                If Outside Then
                    ReturnPoint.X = X2 + RatioOrDistance / MyDistance * (X2 - X1)
                    ReturnPoint.Y = Y2 + RatioOrDistance / MyDistance * (Y2 - Y1)
                End If
            End If
        Else
            If Inside Then
                ReturnPoint.X = X1 + RatioOrDistance * (X2 - X1)
                ReturnPoint.Y = Y1 + RatioOrDistance * (Y2 - Y1)
            End If
            If Outside Then
                ReturnPoint.X = X2 + RatioOrDistance * (X2 - X1)
                ReturnPoint.Y = Y2 + RatioOrDistance * (Y2 - Y1)
            End If
        End If
    End Function

    ''' <summary>
    ''' Same as the capped distance overload but without the cap, so a Distance beyond Point2
    ''' extrapolates: (0,0) toward (3,4) at 10 gives (6,8).
    ''' </summary>
    Function ReturnPoint(ByVal Point1 As PointF, ByVal Distance As Single, ByRef Point2 As PointF, ByVal DoNotLimit As Boolean) As PointF
        Dim X1 As Single = Point1.X
        Dim X2 As Single = Point2.X
        Dim Y1 As Single = Point1.Y
        Dim Y2 As Single = Point2.Y
        Dim MyDistance As Single = ((X2 - X1) ^ 2 + (Y2 - Y1) ^ 2) ^ 0.5
        Dim MyRatio As Single = Distance / MyDistance
        ReturnPoint.X = X1 + MyRatio * (X2 - X1)
        ReturnPoint.Y = Y1 + MyRatio * (Y2 - Y1)
    End Function

    ''' <summary>
    ''' Same walk as the first length overload, also returning the chosen segment's direction in
    ''' degrees, between -180 and 180, through Rotation.
    ''' </summary>
    Function ReturnPoint(ByVal Length As Single, ByRef Rotation As Single, ByVal MyFlattenCurvePoints As List(Of PointF), ByRef MyPoint As PointF) As Boolean
        Dim X1 As Single
        Dim X2 As Single
        Dim Y1 As Single
        Dim Y2 As Single
        Dim ExtraLen As Single
        Dim ExtendedLen As Single = 0
        Dim CurrentDistance As Single
        For i As Integer = 0 To MyFlattenCurvePoints.Count - 2
            X1 = MyFlattenCurvePoints(i).X
            X2 = MyFlattenCurvePoints(i + 1).X
            Y1 = MyFlattenCurvePoints(i).Y
            Y2 = MyFlattenCurvePoints(i + 1).Y
            ExtraLen = ((X2 - X1) ^ 2 + (Y2 - Y1) ^ 2) ^ 0.5
            ExtendedLen += ExtraLen 'add lenght of current line to the total line length
            If ExtendedLen > Length Then
                'if current line is longer than the orignal length get the point 
                CurrentDistance = ExtendedLen - ExtraLen ' current line distance
                Dim ExtraDistance As Single = Length - CurrentDistance 'difference in distance needed to get to point on current line
                MyPoint.X = X1 + ExtraDistance / ExtraLen * (X2 - X1)
                MyPoint.Y = Y1 + ExtraDistance / ExtraLen * (Y2 - Y1)
                Rotation = Math.Atan2(Y2 - Y1, X2 - X1) * 57.29577951308232 ' *(180 / Math.PI)
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Variant in which each segment contributes its X change instead of its length, so Length is a
    ''' distance along X. Example: for (0,0), (4,2), (10,5) with Length 6, the totals are 4 then 10,
    ''' and 2 of the second segment's 6 X units are needed, giving (6,3). Segments running toward
    ''' smaller X lower the running total.
    ''' </summary>
    Function ReturnPointDrivenByX(ByVal Length As Single, ByRef Rotation As Single, ByVal MyFlattenCurvePoints As List(Of PointF), ByRef MyPoint As PointF) As Boolean
        Dim X1 As Single
        Dim X2 As Single
        Dim Y1 As Single
        Dim Y2 As Single
        Dim MyXInstance As Single
        Dim ExtraLen As Single
        Dim ExtendedLen As Single = 0
        Dim CurrentDistance As Single
        For i As Integer = 0 To MyFlattenCurvePoints.Count - 2
            X1 = MyFlattenCurvePoints(i).X
            X2 = MyFlattenCurvePoints(i + 1).X
            Y1 = MyFlattenCurvePoints(i).Y
            Y2 = MyFlattenCurvePoints(i + 1).Y
            ExtraLen = (X2 - X1) ' this X#
            ExtendedLen += ExtraLen 'add lenght of current line to the total line length
            If ExtendedLen > Length Then
                'if current line is longer than the orignal length get the point 
                CurrentDistance = ExtendedLen - ExtraLen ' current line distance
                MyXInstance = Length - CurrentDistance 'difference in distance needed to get to point on current line
                MyPoint.X = X1 + MyXInstance / ExtraLen * (X2 - X1)
                MyPoint.Y = Y1 + MyXInstance / ExtraLen * (Y2 - Y1)
                Rotation = Math.Atan2(Y2 - Y1, X2 - X1) * 57.29577951308232
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Produces the interleaved list read by the precomputed-length walkers: for each segment its
    ''' running total, then its own length, giving 2 × (n - 1) entries. Example: (0,0), (3,0), (3,4)
    ''' gives 3, 3, 7, 4.
    ''' </summary>
    Function FlattenCurvePointsLengths(ByVal MyFlattenCurvePoints As List(Of PointF)) As List(Of Single)
        Dim X1 As Single
        Dim X2 As Single
        Dim Y1 As Single
        Dim Y2 As Single
        Dim MyDistance As Single
        Dim CurrentLength As Single
        Dim ReturnList As New List(Of Single)
        For i As Integer = 0 To MyFlattenCurvePoints.Count - 2
            X1 = MyFlattenCurvePoints(i).X
            X2 = MyFlattenCurvePoints(i + 1).X
            Y1 = MyFlattenCurvePoints(i).Y
            Y2 = MyFlattenCurvePoints(i + 1).Y
            MyDistance = ((X2 - X1) ^ 2 + (Y2 - Y1) ^ 2) ^ 0.5
            CurrentLength += MyDistance
            ReturnList.Add(CurrentLength)
            ReturnList.Add(MyDistance)
        Next
        Return ReturnList
    End Function

    ''' <summary>
    ''' Total polyline length; fewer than two points gives 0.
    ''' </summary>
    Function TotalPathLength(ByVal MyFlattenCurvePoints As List(Of PointF)) As Single
        TotalPathLength = 0
        For i As Integer = 1 To MyFlattenCurvePoints.Count - 1
            TotalPathLength += ((MyFlattenCurvePoints(i).X - MyFlattenCurvePoints(i - 1).X) ^ 2 + (MyFlattenCurvePoints(i).Y - MyFlattenCurvePoints(i - 1).Y) ^ 2) ^ 0.5
        Next
        Return TotalPathLength
    End Function

    ''' <summary>
    ''' Integer overload: the total is stored as Integer after each addition, so rounding happens
    ''' per segment. Three diagonal unit steps of about 1.414 add up to 3 rather than 4.24.
    ''' </summary>
    Function TotalPathLength(ByVal MyFlattenCurvePoints As List(Of Point)) As Integer
        TotalPathLength = 0
        For i As Integer = 1 To MyFlattenCurvePoints.Count - 1
            TotalPathLength += ((MyFlattenCurvePoints(i).X - MyFlattenCurvePoints(i - 1).X) ^ 2 + (MyFlattenCurvePoints(i).Y - MyFlattenCurvePoints(i - 1).Y) ^ 2) ^ 0.5
        Next
        Return TotalPathLength
    End Function

    ''' <summary>
    ''' Same result as the rotation overload that measures segments, but it reads running totals and
    ''' segment lengths at indices 2i and 2i + 1 of a list built by FlattenCurvePointsLengths for
    ''' the same points. A list built for other points gives wrong positions or an index error.
    ''' </summary>
    Function ReturnPoint(ByVal Length As Single, ByRef Rotation As Single, ByVal MyFlattenCurvePoints As List(Of PointF), ByVal MyFlattenCurvePointsLengths As List(Of Single), ByRef MyPoint As PointF) As Boolean
        Dim X1 As Single
        Dim X2 As Single
        Dim Y1 As Single
        Dim Y2 As Single
        Dim ExtendedLen As Single
        Dim MyDistance As Single
        Dim CurrentDistance As Single
        Dim NewDistance As Single
        For i As Integer = 0 To MyFlattenCurvePoints.Count - 2
            ExtendedLen = MyFlattenCurvePointsLengths(i * 2)
            If ExtendedLen > Length Then
                X1 = MyFlattenCurvePoints(i).X
                X2 = MyFlattenCurvePoints(i + 1).X
                Y1 = MyFlattenCurvePoints(i).Y
                Y2 = MyFlattenCurvePoints(i + 1).Y
                MyDistance = MyFlattenCurvePointsLengths(i * 2 + 1)
                CurrentDistance = ExtendedLen - MyDistance
                NewDistance = Length - CurrentDistance

                MyPoint.X = X1 + NewDistance / MyDistance * (X2 - X1)
                MyPoint.Y = Y1 + NewDistance / MyDistance * (Y2 - Y1)
                Rotation = Math.Atan2(Y2 - Y1, X2 - X1) * 57.29577951308232
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' X-distance walk like ReturnPointDrivenByX, without returning a rotation.
    ''' </summary>
    Function ReturnPointXLength(ByRef Length As Single, ByVal MyFlattenCurvePoints As List(Of PointF), ByRef MyPoint As PointF) As Boolean
        Dim X1 As Single
        Dim X2 As Single
        Dim Y1 As Single
        Dim Y2 As Single
        Dim ExtraLen As Single
        Dim ExtendedLen As Single = 0
        Dim CurrentDistance As Single
        For i As Integer = 0 To MyFlattenCurvePoints.Count - 2
            X1 = MyFlattenCurvePoints(i).X
            X2 = MyFlattenCurvePoints(i + 1).X
            Y1 = MyFlattenCurvePoints(i).Y
            Y2 = MyFlattenCurvePoints(i + 1).Y
            ExtraLen = (X2 - X1) 'X changed
            ExtendedLen += ExtraLen 'add lenght of current line to the total line length
            If ExtendedLen > Length Then
                'if current line is longer than the orignal length get the point 
                CurrentDistance = ExtendedLen - ExtraLen ' current line distance
                Dim ExtraDistance As Single = Length - CurrentDistance 'difference in distance needed to get to point on current line
                MyPoint.X = X1 + ExtraDistance / ExtraLen * (X2 - X1)
                MyPoint.Y = Y1 + ExtraDistance / ExtraLen * (Y2 - Y1)
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Generates satin stitches segment by segment between two rails with matching indices. The
    ''' longer segment of each inside/outside pair, divided by SatinSpacing, sets how many stitch
    ''' pairs it gets, and both segments are split into that many equal steps, alternating inside
    ''' and outside points. The outside list needs at least as many points as the inside one.
    ''' Example: inside 10, outside 6 and spacing 2 give five pairs, at inside distances 0, 2, 4, 6,
    ''' 8 and outside distances 0, 1.2, 2.4, 3.6, 4.8.
    ''' </summary>
    Function ReturnPoint(ByVal MyInsideCurvePoints As List(Of PointF), ByVal MyOutsideCurvePoints As List(Of PointF), ByRef Graphic As GraphicOject) As Boolean
        Dim MyPoint As PointF
        Dim NumberOfLoops As Integer
        Dim InsideX1 As Single
        Dim InsideX2 As Single
        Dim InsideY1 As Single
        Dim InsideY2 As Single
        Dim InsideDistance As Single
        Dim OutsideX1 As Single
        Dim OutsideX2 As Single
        Dim OutsideY1 As Single
        Dim OutsideY2 As Single
        Dim OutsideDistance As Single

        For i As Integer = 0 To MyInsideCurvePoints.Count - 2

            InsideX1 = MyInsideCurvePoints(i).X
            InsideX2 = MyInsideCurvePoints(i + 1).X
            InsideY1 = MyInsideCurvePoints(i).Y
            InsideY2 = MyInsideCurvePoints(i + 1).Y
            InsideDistance = ((InsideX2 - InsideX1) ^ 2 + (InsideY2 - InsideY1) ^ 2) ^ 0.5
            OutsideX1 = MyOutsideCurvePoints(i).X
            OutsideX2 = MyOutsideCurvePoints(i + 1).X
            OutsideY1 = MyOutsideCurvePoints(i).Y
            OutsideY2 = MyOutsideCurvePoints(i + 1).Y
            OutsideDistance = ((OutsideX2 - OutsideX1) ^ 2 + (OutsideY2 - OutsideY1) ^ 2) ^ 0.5
            If InsideDistance > OutsideDistance Then
                ' The count is rounded to an Integer; a segment shorter than half the spacing gets
                ' 0 and adds nothing, and its infinite ratios are never used.
                NumberOfLoops = InsideDistance / Graphic.SatinSpacing
                Dim InsideRatio As Single = InsideDistance / NumberOfLoops
                Dim OutsideRatio As Single = OutsideDistance / NumberOfLoops
                ' m stops one short, so each segment's end is left to the next segment's m = 0
                ' stitch.
                For m As Integer = 0 To NumberOfLoops - 1
                    MyPoint = New PointF
                    MyPoint.X = InsideX1 + InsideRatio * m / InsideDistance * (InsideX2 - InsideX1)
                    MyPoint.Y = InsideY1 + InsideRatio * m / InsideDistance * (InsideY2 - InsideY1)

                    Graphic.StichLinePoints.Add(MyPoint)
                    Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))
                    MyPoint = New PointF
                    MyPoint.X = OutsideX1 + OutsideRatio * m / OutsideDistance * (OutsideX2 - OutsideX1)
                    MyPoint.Y = OutsideY1 + OutsideRatio * m / OutsideDistance * (OutsideY2 - OutsideY1)

                    Graphic.StichLinePoints.Add(MyPoint)
                    Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))
                Next
            Else
                NumberOfLoops = OutsideDistance / Graphic.SatinSpacing
                Dim InsideRatio As Single = InsideDistance / NumberOfLoops
                Dim OutsideRatio As Single = OutsideDistance / NumberOfLoops
                For m As Integer = 0 To NumberOfLoops - 1
                    MyPoint = New PointF
                    MyPoint.X = InsideX1 + InsideRatio * m / InsideDistance * (InsideX2 - InsideX1)
                    MyPoint.Y = InsideY1 + InsideRatio * m / InsideDistance * (InsideY2 - InsideY1)

                    Graphic.StichLinePoints.Add(MyPoint)
                    Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))
                    MyPoint = New PointF
                    MyPoint.X = OutsideX1 + OutsideRatio * m / OutsideDistance * (OutsideX2 - OutsideX1)
                    MyPoint.Y = OutsideY1 + OutsideRatio * m / OutsideDistance * (OutsideY2 - OutsideY1)

                    Graphic.StichLinePoints.Add(MyPoint)
                    Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))
                Next

            End If
        Next
        ' Because segment ends are never emitted, a closed path adds the last inside point
        ' explicitly.
        If Graphic.Closed Then
            MyPoint = New PointF
            MyPoint.X = MyInsideCurvePoints(MyInsideCurvePoints.Count - 1).X
            MyPoint.Y = MyInsideCurvePoints(MyInsideCurvePoints.Count - 1).Y
            Graphic.StichLinePoints.Add(MyPoint)
            Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))
        End If
        Return True
    End Function

    ''' <summary>
    ''' Figure-based satin: for each figure m, the inside points between FigureInsideEndpoints(m)
    ''' and (m+1), and the outside points between the matching outside endpoints, are measured into
    ''' interleaved length lists. The longer rail divided by SatinSpacing sets the stitch count, and
    ''' each rail is stepped by its own length over that count, alternating inside and outside.
    ''' Coinciding rails get a single running stitch of StichLength instead. Finally the last inside
    ''' and outside points are added, and FlipStitches reverses the new run before it is appended.
    ''' </summary>
    Function ReturnPoint(ByVal InsideCurvePoints As List(Of PointF), ByVal OutsideCurvePoints As List(Of PointF), ByRef Graphic As GraphicOject, ByVal FlipStitches As Boolean) As Boolean

        Dim MyPoint As PointF
        Dim NumberOfLoops As Integer
        Dim InsideX1, InsideX2, InsideY1 As Single
        Dim InsideY2, InsideDistance, OutsideX1, OutsideX2, OutsideY1 As Single
        Dim OutsideY2, OutsideDistance As Single
        Dim MyTempPointArray(1) As PointF
        Dim oldTop As Single
        Dim OldLen As Single
        ' KnotPointNumber counts stitch pairs across all figures and is stored on each new stitch
        ' along with the figure index m.
        Dim KnotPointNumber As Integer = 0
        Dim InsideLength As New List(Of Single)
        Dim OutsideLength As New List(Of Single)
        Dim InsidePoints As New List(Of PointF)
        Dim OutsidePoints As New List(Of PointF)
        Dim NewPointList As New List(Of PointF)
        Dim NewPointInfo As New List(Of StitchPointProperties)
        For m As Integer = 0 To Graphic.FigureOutsideEndpoints.Count - 2
            OldLen = 0
            oldTop = 0
            InsideLength.Clear()
            OutsideLength.Clear()
            InsidePoints.Clear()
            OutsidePoints.Clear()
            ' An exception inside one figure abandons the rest of that figure without notice;
            ' stitches it had already added stay in the lists.
            Try
                For i As Integer = Graphic.FigureInsideEndpoints(m) To Graphic.FigureInsideEndpoints(m + 1) - 1
                    InsideX1 = InsideCurvePoints(i).X
                    InsideX2 = InsideCurvePoints(i + 1).X
                    InsideY1 = InsideCurvePoints(i).Y
                    InsideY2 = InsideCurvePoints(i + 1).Y
                    InsideDistance = ((InsideX2 - InsideX1) ^ 2 + (InsideY2 - InsideY1) ^ 2) ^ 0.5
                    OldLen += InsideDistance
                    InsideLength.Add(OldLen)
                    InsideLength.Add(InsideDistance)
                    InsidePoints.Add(New PointF(InsideX1, InsideY1))
                    ' The last segment also contributes its end point, so each point list has one
                    ' more entry than the segments measured.
                    If i = Graphic.FigureInsideEndpoints(m + 1) - 1 Then InsidePoints.Add(New PointF(InsideX2, InsideY2))
                Next

                For i As Integer = Graphic.FigureOutsideEndpoints(m) To Graphic.FigureOutsideEndpoints(m + 1) - 1
                    OutsideX1 = OutsideCurvePoints(i).X
                    OutsideX2 = OutsideCurvePoints(i + 1).X
                    OutsideY1 = OutsideCurvePoints(i).Y
                    OutsideY2 = OutsideCurvePoints(i + 1).Y
                    OutsideDistance = ((OutsideX2 - OutsideX1) ^ 2 + (OutsideY2 - OutsideY1) ^ 2) ^ 0.5
                    oldTop += OutsideDistance
                    OutsideLength.Add(oldTop)
                    OutsideLength.Add(OutsideDistance)
                    OutsidePoints.Add(New PointF(OutsideX1, OutsideY1))
                    If i = Graphic.FigureOutsideEndpoints(m + 1) - 1 Then OutsidePoints.Add(New PointF(OutsideX2, OutsideY2))
                Next

                If OldLen > oldTop Then
                    NumberOfLoops = OldLen / Graphic.SatinSpacing
                Else
                    NumberOfLoops = oldTop / Graphic.SatinSpacing
                End If

                ' A count of 0, with both rails shorter than half the spacing, adds nothing for
                ' this figure.
                If NumberOfLoops = 0 Then

                Else
                    Dim InsideRatio As Single = OldLen / NumberOfLoops
                    Dim OutsideRatio As Single = oldTop / NumberOfLoops
                    Dim NewDistanceInside As Single = 0.0
                    Dim NewDistanceOutside As Single = 0.0
                    ' Rails matching point by point within 0.1 lie on top of each other, so only
                    ' the inside rail is used, with plain stitches every StichLength.
                    If CheckIfSegementsAreTheSame(InsidePoints, OutsidePoints, 0.1) Then
                        Do

                            ReturnPoint(NewDistanceInside, InsidePoints, InsideLength, MyTempPointArray(0))
                            NewDistanceInside += Graphic.StichLength
                            NewDistanceOutside += Graphic.StichLength
                            NewPointList.Add(MyTempPointArray(0))
                            NewPointInfo.Add(New StitchPointProperties(KnotPointNumber, m, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))
                            If NewDistanceInside >= OldLen Then Exit Do
                            KnotPointNumber += 1
                        Loop
                    Else
                        ' Short rails lying on one straight line get a step equal to their full
                        ' length, so each emits only its starting pair before the loop ends.
                        If AllPointsOnSameLine(InsidePoints, OutsidePoints, 1) Then
                            InsideRatio = OldLen
                            OutsideRatio = oldTop
                        End If
                        Do
                            ReturnPoint(NewDistanceInside, InsidePoints, InsideLength, MyTempPointArray(0))
                            NewDistanceInside += InsideRatio
                            NewPointList.Add(MyTempPointArray(0))
                            NewPointInfo.Add(New StitchPointProperties(KnotPointNumber, m, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))
                            ReturnPoint(NewDistanceOutside, OutsidePoints, OutsideLength, MyTempPointArray(0))
                            NewDistanceOutside += OutsideRatio
                            NewPointList.Add(MyTempPointArray(0))
                            NewPointInfo.Add(New StitchPointProperties(KnotPointNumber, m, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))
                            ' The loop ends as soon as either rail's next distance reaches its
                            ' length, so the last pair sits one step before the rail ends.
                            ' Example: rails 10 and 6 with spacing 2 give steps of 2 and 1.2 and
                            ' pairs at 0/0, 2/1.2, 4/2.4, 6/3.6 and 8/4.8. When a lookup fails,
                            ' MyTempPointArray(0) keeps its previous value.
                            If NewDistanceInside >= OldLen Or NewDistanceOutside >= oldTop Then Exit Do
                            KnotPointNumber += 1
                        Loop
                    End If
                End If

            Catch ex As Exception

            End Try
        Next
        ' The final inside and outside points close the run with knot number -1 and the last
        ' figure's index; both curve lists must be nonempty.
        MyPoint = New PointF
        MyPoint.X = InsideCurvePoints(InsideCurvePoints.Count - 1).X
        MyPoint.Y = InsideCurvePoints(InsideCurvePoints.Count - 1).Y
        NewPointList.Add(MyPoint)
        NewPointInfo.Add(New StitchPointProperties(-1, Graphic.FigureOutsideEndpoints.Count - 2, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))

        MyPoint.X = OutsideCurvePoints(OutsideCurvePoints.Count - 1).X
        MyPoint.Y = OutsideCurvePoints(OutsideCurvePoints.Count - 1).Y
        NewPointList.Add(MyPoint)
        NewPointInfo.Add(New StitchPointProperties(-1, Graphic.FigureOutsideEndpoints.Count - 2, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))
        ' Reversing both lists together keeps each StitchPointProperties beside its point.
        If FlipStitches Then
            NewPointList.Reverse()
            NewPointInfo.Reverse()
        End If
        Graphic.StichLinePoints.AddRange(NewPointList)
        Graphic.StitchLineInfo.AddRange(NewPointInfo)


        Return True
    End Function

    ''' <summary>
    ''' True when each inside point lies within Closeness of the outside point at the same index, in
    ''' both X and Y. The outside list needs at least as many points, and an empty inside list gives
    ''' True.
    ''' </summary>
    Function CheckIfSegementsAreTheSame(ByVal MyInsidePoints As List(Of PointF), ByVal MyOutsidePoints As List(Of PointF), ByVal Closeness As Single) As Boolean
        CheckIfSegementsAreTheSame = True
        For i As Integer = 0 To MyInsidePoints.Count - 1
            If Math.Abs(MyInsidePoints(i).X - MyOutsidePoints(i).X) > Closeness Then
                CheckIfSegementsAreTheSame = False
                Exit For
            End If
            If Math.Abs(MyInsidePoints(i).Y - MyOutsidePoints(i).Y) > Closeness Then
                CheckIfSegementsAreTheSame = False
                Exit For
            End If

        Next

    End Function

    ''' <summary>
    ''' Only rails of at most three inside points are tested, using their first two pairs, so each
    ''' list needs at least two points. The longer rung between paired points is made level by
    ''' rotating the other rung's ends about its inside point by minus its angle. If both ends then
    ''' lie within Closeness of the pivot in Y, all four points are on one line. Longer rails always
    ''' give False.
    ''' </summary>
    Function AllPointsOnSameLine(ByVal MyInsidePoints As List(Of PointF), ByVal MyOutsidePoints As List(Of PointF), ByVal Closeness As Single) As Boolean


        If MyInsidePoints.Count <= 3 Then
            Dim MyAngle As Single
            Dim TestLine As New List(Of PointF)
            If DistanceTwoPoints(MyInsidePoints(0), MyOutsidePoints(0)) > DistanceTwoPoints(MyInsidePoints(1), MyOutsidePoints(1)) Then
                MyAngle = GetAngleOfLine(MyInsidePoints(0), MyOutsidePoints(0))
                TestLine.Add(CopyClass(MyInsidePoints(1)))
                TestLine.Add(CopyClass(MyOutsidePoints(1)))
                TestLine = RotatePoints(TestLine, MyInsidePoints(0), -MyAngle)
                If Math.Abs(TestLine(0).Y - MyInsidePoints(0).Y) < Closeness And _
                   Math.Abs(TestLine(1).Y - MyInsidePoints(0).Y) < Closeness Then
                    AllPointsOnSameLine = True
                    Exit Function
                End If
            Else
                MyAngle = GetAngleOfLine(MyInsidePoints(1), MyOutsidePoints(1))
                TestLine.Add(CopyClass(MyInsidePoints(0)))
                TestLine.Add(CopyClass(MyOutsidePoints(0)))
                TestLine = RotatePoints(TestLine, MyInsidePoints(1), -MyAngle)
                If Math.Abs(TestLine(0).Y - MyInsidePoints(1).Y) < Closeness And _
                   Math.Abs(TestLine(1).Y - MyInsidePoints(1).Y) < Closeness Then
                    AllPointsOnSameLine = True
                    Exit Function
                End If
            End If


        End If
        AllPointsOnSameLine = False
    End Function

    ''' <summary>
    ''' Precomputed-length walk without rotation. Here NewDistance already holds the fraction of the
    ''' segment, so it is used directly in the interpolation; the lengths list must come from
    ''' FlattenCurvePointsLengths for the same points.
    ''' </summary>
    Function ReturnPoint(ByVal Length As Single, ByVal MyFlattenCurvePoints As List(Of PointF), ByVal MyFlattenCurvePointsLengths As List(Of Single), ByRef MyPoint As PointF) As Boolean
        Dim X1 As Single
        Dim X2 As Single
        Dim Y1 As Single
        Dim Y2 As Single
        Dim ExtendedLen As Single
        Dim MyDistance As Single
        Dim CurrentDistance As Single
        Dim NewDistance As Single

        For i As Integer = 0 To MyFlattenCurvePoints.Count - 2
            ExtendedLen = MyFlattenCurvePointsLengths(i * 2)
            If ExtendedLen > Length Then
                X1 = MyFlattenCurvePoints(i).X
                X2 = MyFlattenCurvePoints(i + 1).X
                Y1 = MyFlattenCurvePoints(i).Y
                Y2 = MyFlattenCurvePoints(i + 1).Y
                MyDistance = MyFlattenCurvePointsLengths(i * 2 + 1)
                CurrentDistance = ExtendedLen - MyDistance
                NewDistance = (Length - CurrentDistance) / MyDistance

                MyPoint.X = X1 + NewDistance * (X2 - X1)
                MyPoint.Y = Y1 + NewDistance * (Y2 - Y1)
                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Maps the applique step name to the numeric code stored in stitch properties: 1, 2 and 3 for
    ''' the three named steps and 0 for any other value.
    ''' </summary>
    Function ReturnAppliqueType(ByVal AppliqueStep As String) As Integer

        Select Case AppliqueStep
            Case "PlacementLine"
                Return 1
            Case "CuttingLine"
                Return 2
            Case "Tackdown"
                Return 3
            Case Else
                Return 0
        End Select

    End Function

    ''' <summary>
    ''' Adds one point as an EndPoint with a fresh NodeSnapsClass, keeping PathPoints, PointTypes
    ''' and NodeSnaps the same length.
    ''' </summary>
    Sub AddPointsToCurrentGraphic(ByVal MyPoints As PointF, ByRef MyCurrentGraphObject As GraphicOject)
        MyCurrentGraphObject.PathPoints.Add(MyPoints)
        MyCurrentGraphObject.PointTypes.Add("EndPoint")
        MyCurrentGraphObject.NodeSnaps.Add(New NodeSnapsClass)
    End Sub

    ''' <summary>
    ''' Keeps the first point, then each point where the distance walked since the last kept point
    ''' reaches Length. Dropped points still count toward that distance, and the final point is
    ''' dropped if it falls short. Example: gaps 1, 1, 3, 0.5 with Length 2 keep points 0, 2 and 3
    ''' and drop 1 and 4. An empty list raises an index error, and a Length of 0 or less keeps
    ''' everything.
    ''' </summary>
    Function RemoveShortStitches(ByVal MyPointList As List(Of PointF), ByVal Length As Single) As List(Of PointF)
        Dim X1 As Single
        Dim X2 As Single
        Dim Y1 As Single
        Dim Y2 As Single
        Dim MyDistance As Single
        Dim MyNewPointList As New List(Of PointF)
        MyNewPointList.Add(New PointF(MyPointList(0).X, MyPointList(0).Y))
        For i As Integer = 1 To MyPointList.Count - 1
            X1 = MyPointList(i - 1).X
            X2 = MyPointList(i).X
            Y1 = MyPointList(i - 1).Y
            Y2 = MyPointList(i).Y
            MyDistance += ((X2 - X1) ^ 2 + (Y2 - Y1) ^ 2) ^ 0.5
            If MyDistance >= Length Then
                MyNewPointList.Add(New PointF(MyPointList(i).X, MyPointList(i).Y))
                MyDistance = 0
            End If
        Next
        Return CopyClass(MyNewPointList)
    End Function
    ''' <summary>
    ''' Graphic overload of the same thinning. A point must strictly exceed Length, so an exact gap
    ''' of Length is dropped here but kept by the list version. StitchLineInfo entries are copied
    ''' alongside the points so both lists stay aligned, and empty stitch lists are left untouched.
    ''' </summary>
    Sub RemoveShortStitches(ByRef Graphic As GraphicOject, ByVal Length As Single)
        Dim X1 As Single
        Dim X2 As Single
        Dim Y1 As Single
        Dim Y2 As Single
        Dim MyDistance As Single
        Dim MyNewPointList As New List(Of PointF)
        Dim MyNewStitchPointProperties As New List(Of StitchPointProperties)
        If Graphic.StichLinePoints.Count <= 0 Then Exit Sub
        MyNewPointList.Add(New PointF(Graphic.StichLinePoints(0).X, Graphic.StichLinePoints(0).Y))
        MyNewStitchPointProperties.Add(CopyClass(Graphic.StitchLineInfo(0)))
        For i As Integer = 1 To Graphic.StichLinePoints.Count - 1
            X1 = Graphic.StichLinePoints(i - 1).X
            X2 = Graphic.StichLinePoints(i).X
            Y1 = Graphic.StichLinePoints(i - 1).Y
            Y2 = Graphic.StichLinePoints(i).Y
            MyDistance += ((X2 - X1) ^ 2 + (Y2 - Y1) ^ 2) ^ 0.5
            If MyDistance > Length Then
                MyNewPointList.Add(New PointF(Graphic.StichLinePoints(i).X, Graphic.StichLinePoints(i).Y))
                MyNewStitchPointProperties.Add(CopyClass(Graphic.StitchLineInfo(i)))
                MyDistance = 0
            End If
        Next
        Graphic.StichLinePoints = CopyClass(MyNewPointList)
        Graphic.StitchLineInfo = CopyClass(MyNewStitchPointProperties)

    End Sub

#Region "GeometryFunctions"
    ''' <summary>
    ''' Returns the last segment's angle in degrees folded into 0 to 180, so opposite directions
    ''' give the same angle, and its length through FreeHandLength. Example: (0,0) to (-1,-1) gives
    ''' -135, folded to 45, and a length of about 1.414. Needs at least two points.
    ''' </summary>
    Public Function GetAngleOfLineAndLength(ByRef MyPoints As List(Of PointF), ByRef FreeHandLength As Single) As Single
        GetAngleOfLineAndLength = Math.Atan2(MyPoints(MyPoints.Count - 1).Y - MyPoints(MyPoints.Count - 2).Y, MyPoints(MyPoints.Count - 1).X - MyPoints(MyPoints.Count - 2).X) / Math.PI * 180
        If GetAngleOfLineAndLength < 0 Then GetAngleOfLineAndLength = 180 + GetAngleOfLineAndLength
        FreeHandLength = ((MyPoints(MyPoints.Count - 1).X - MyPoints(MyPoints.Count - 2).X) ^ 2 + (MyPoints(MyPoints.Count - 1).Y - MyPoints(MyPoints.Count - 2).Y) ^ 2) ^ 0.5

    End Function

    ''' <summary>
    ''' Same fold for two points: (0,0) to (0,-5) gives -90, folded to 90.
    ''' </summary>
    Public Function GetAngleOfLine(ByRef MyPoints1 As PointF, ByRef MyPoints2 As PointF) As Single
        GetAngleOfLine = Math.Atan2(MyPoints2.Y - MyPoints1.Y, MyPoints2.X - MyPoints1.X) / Math.PI * 180
        If GetAngleOfLine < 0 Then GetAngleOfLine = 180 + GetAngleOfLine

    End Function

    ''' <summary>
    ''' Unfolded angle straight from Atan2, between -180 and 180.
    ''' </summary>
    Public Function GetAngleOfLineNegativeOK(ByRef MyPoints1 As PointF, ByRef MyPoints2 As PointF) As Single
        GetAngleOfLineNegativeOK = Math.Atan2(MyPoints2.Y - MyPoints1.Y, MyPoints2.X - MyPoints1.X) / Math.PI * 180

    End Function

    ''' <summary>
    ''' Angle at MyPoints2 between the rays to MyPoints1 and MyPoints3, from 0 to 180. (1,0), (0,0),
    ''' (0,1) give 90, and a straight run (1,0), (0,0), (-1,0) gives 180, so small values mean a
    ''' sharp reversal.
    ''' </summary>
    Public Function GetSmallesAngleBetweenStitches(ByVal MyPoints1 As PointF, ByVal MyPoints2 As PointF, ByVal MyPoints3 As PointF) As Single
        'get angle of first line
        Dim angle1 As Double = Math.Atan2(MyPoints1.Y - MyPoints2.Y, MyPoints1.X - MyPoints2.X) / Math.PI * 180
        'GetAngle Between Stitches = angle
        GetSmallesAngleBetweenStitches = Math.Abs(Math.Atan2(MyPoints3.Y - MyPoints2.Y, MyPoints3.X - MyPoints2.X) / Math.PI * 180 - angle1)
        'take smallest angle 
        If GetSmallesAngleBetweenStitches > 180 Then GetSmallesAngleBetweenStitches = 360 - GetSmallesAngleBetweenStitches
    End Function

    ''' <summary>
    ''' Index of the first graphic whose TypeOfStichLine is "Satin", or -1 if none.
    ''' </summary>
    Public Function GetFirstSatinGraphic(ByVal MyGraphics As List(Of GraphicOject)) As Integer
        For i As Integer = 0 To MyGraphics.Count - 1
            If MyGraphics(i).TypeOfStichLine = "Satin" Then
                GetFirstSatinGraphic = i
                Exit Function
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Scales about the origin. TransformPoints writes into the passed array, so the caller's array
    ''' changes too; passing a ToArray copy keeps the source list intact. An empty array yields an
    ''' empty list.
    ''' </summary>
    Public Function ScalePoints(ByVal TempPointArray() As PointF, ByVal Scale As Single) As List(Of PointF)
        If TempPointArray.Count > 0 Then
            Dim myMatrix As New Drawing2D.Matrix
            myMatrix.Scale(Scale, Scale)
            myMatrix.TransformPoints(TempPointArray)
            ScalePoints = CopyClass(TempPointArray.ToList)
            myMatrix.Dispose()
        Else
            ScalePoints = CopyClass(TempPointArray.ToList)
        End If
    End Function


    ''' <summary>
    ''' Same in-place behaviour for a translation by the paste offsets: (1,2) moved by (5,-1)
    ''' becomes (6,1).
    ''' </summary>
    Public Function TranslatePoints(ByVal TempPointArray() As PointF, ByVal PasteOffsetX As Single, ByVal PasteOffsetY As Single) As List(Of PointF)
        If TempPointArray.Count > 0 Then
            Dim myMatrix As New Drawing2D.Matrix
            myMatrix.Translate(PasteOffsetX, PasteOffsetY)
            myMatrix.TransformPoints(TempPointArray)
            TranslatePoints = CopyClass(TempPointArray.ToList)
            myMatrix.Dispose()
        Else
            TranslatePoints = CopyClass(TempPointArray.ToList)
        End If
    End Function

    ''' <summary>
    ''' ToArray makes a new array before the transform, so the input list is not changed;
    ''' RotationAngle is in degrees about RotationPoint.
    ''' </summary>
    Public Function RotatePoints(ByVal PointsListToRotate As List(Of PointF), ByVal RotationPoint As PointF, ByVal RotationAngle As Single) As List(Of PointF)

        If PointsListToRotate.Count > 0 Then
            Dim myMatrix As New Drawing2D.Matrix
            Dim myPointsArray() As PointF = CopyClass(PointsListToRotate.ToArray)
            myMatrix.RotateAt(RotationAngle, RotationPoint)
            myMatrix.TransformPoints(myPointsArray)
            Dim tempArray As List(Of PointF)
            tempArray = myPointsArray.ToList
            RotatePoints = CopyClass(tempArray)
            myMatrix.Dispose()
        Else
            RotatePoints = CopyClass(PointsListToRotate)
        End If
    End Function

    ''' <summary>
    ''' Single-point rotation, in degrees, about RotationPoint.
    ''' </summary>
    Public Function RotatePoint(ByVal PointToRotate As PointF, ByVal RotationPoint As PointF, ByVal RotationAngle As Single) As PointF

        Dim myMatrix As New Drawing2D.Matrix
        Dim tempPoint() As PointF = New PointF(0) {}
        tempPoint(0) = PointToRotate
        myMatrix.RotateAt(RotationAngle, RotationPoint)
        myMatrix.TransformPoints(tempPoint)
        RotatePoint = tempPoint(0)
        myMatrix.Dispose()

    End Function

    ''' <summary>
    ''' Projects point 1 onto the line through points 0 and 2. All three points are turned about
    ''' point 0 until that line is level, point 1 takes point 0's Y, and the rotation is undone.
    ''' Example: 0 = (0,0), 2 = (10,10), 1 = (0,10) gives (5,5). The caller's array is transformed
    ''' in place, so element 1 ends up holding the projection too. A vertical line still works
    ''' because the infinite slope gives ±90 degrees; coincident points 0 and 2 leave the angle
    ''' undefined.
    ''' </summary>
    Function ReturnTangentPoint(ByVal MyPointArray() As PointF) As PointF
        Dim myMatrix As New Drawing2D.Matrix
        Dim myMatrix2 As New Drawing2D.Matrix
        Dim RotationAngle As Single = -Math.Atan((MyPointArray(2).Y - MyPointArray(0).Y) / (MyPointArray(2).X - MyPointArray(0).X)) / Math.PI * 180
        myMatrix.RotateAt(RotationAngle, MyPointArray(0))
        myMatrix.TransformPoints(MyPointArray)
        MyPointArray(1).Y = MyPointArray(0).Y
        myMatrix2.RotateAt(-RotationAngle, MyPointArray(0))
        myMatrix2.TransformPoints(MyPointArray)
        Return (New PointF(MyPointArray(1).X, MyPointArray(1).Y))
    End Function

    ''' <summary>
    ''' Rotates in place about element 0, which therefore stays fixed; the array must be nonempty.
    ''' </summary>
    Public Function RotatePointArray(ByVal RotationAngle As Single, ByRef MyPointArray() As PointF) As Boolean
        Dim myMatrix As New Drawing2D.Matrix
        myMatrix.RotateAt(RotationAngle, MyPointArray(0))
        myMatrix.TransformPoints(MyPointArray)
        myMatrix.Dispose()
        Return True

    End Function

    ''' <summary>
    ''' List overload around an explicit pivot; the caller's list variable is replaced by a new
    ''' list.
    ''' </summary>
    Public Function RotatePointArray(ByVal RotationAngle As Single, ByRef MyPointArray As List(Of PointF), ByVal RotationPoint As PointF) As Boolean
        Dim myMatrix As New Drawing2D.Matrix
        Dim myTempArray() As PointF = MyPointArray.ToArray
        myMatrix.RotateAt(RotationAngle, RotationPoint)
        myMatrix.TransformPoints(myTempArray)
        MyPointArray = myTempArray.ToList
        Return True
    End Function

    ''' <summary>
    ''' Places lettering points. They are first sheared about the origin, then shifted so a point at
    ''' half of LetteringWidth lands on RotationPoint.X, plus a LetteringYOffset push whose
    ''' direction depends on RotationAngle2. They are then rotated about RotationPoint by
    ''' RotationAngle and by RotationAngle2, which together act as one rotation by their sum.
    ''' Example: RotationAngle2 0, LetteringYOffset 10, LetteringWidth 20 and RotationPoint (100,50)
    ''' shift every point by (90,60) before rotating.
    ''' </summary>
    Public Function TranslateThenRotatePointArray(ByVal RotationAngle As Single, ByVal RotationAngle2 As Single, ByRef MyPointArray As List(Of PointF), ByVal RotationPoint As PointF, ByVal LetteringWidth As Single, ByVal LetteringYOffset As Integer, ByVal ShearValueX As Single, ByVal ShearValueY As Single) As Boolean
        Dim myMatrix As New Drawing2D.Matrix
        Dim myMatrixCurve As New Drawing2D.Matrix
        Dim myMatrix2 As New Drawing2D.Matrix
        Dim MySin As Single = Math.Sin(RotationAngle2 / 360 * 2 * Math.PI)
        Dim MyCos As Single = Math.Cos(-RotationAngle2 / 360 * 2 * Math.PI)
        Dim myTempArray() As PointF = MyPointArray.ToArray
        myMatrix.Shear(ShearValueX, ShearValueY)
        myMatrix.TransformPoints(myTempArray)
        myMatrix.Reset()
        myMatrix.Translate(RotationPoint.X - (LetteringWidth / 2) + MySin * LetteringYOffset, RotationPoint.Y + MyCos * LetteringYOffset)
        myMatrix.TransformPoints(myTempArray)
        myMatrixCurve.RotateAt(RotationAngle, RotationPoint)
        myMatrixCurve.TransformPoints(myTempArray)
        myMatrix2.RotateAt(RotationAngle2, RotationPoint)
        myMatrix2.TransformPoints(myTempArray)
        MyPointArray = myTempArray.ToList
        Return True
    End Function

#End Region

    ''' <summary>
    ''' Backing state for the move-by-dimension dialog, stored as strings and parsed with Val.
    ''' Dialog coordinates are the selection centre with Y negated, so MoveOjects subtracts in the
    ''' opposite order for Y to get back to canvas offsets.
    ''' </summary>
    Public Class MoveByDimensionClass
        ''' <summary>
        ''' Selection rectangle last fetched through the canvas's GetMaxRectangle; it is refreshed
        ''' at load, after each move and by each origin command.
        ''' </summary>
        Private MyMaxRec As New RectangleF
        Public GraphicXTextBox As String
        Public GraphicYTextBox As String
        Public NewXTextBox As String
        Public NewYTextBox As String
        Public XNudgeTextBox As String
        Public YNudgeTextBox As String
        ''' <summary>
        ''' Offsets applied by the most recent MoveOjects, in canvas units; the origin commands hand
        ''' them back to their callers.
        ''' </summary>
        Public LastXOffset As Single
        Public LastYOffset As Single

        ''' <summary>
        ''' Saves the nudge steps to settings, flags selected graphics for update and records the
        ''' undo step; any exception is swallowed.
        ''' </summary>
        Public Sub CloseClass(ByVal SaveToUndoBuffer As Boolean)
            Dim MyDocument As MyDocument = CType(StartUp.MyTopForm.ActiveMdiChild, MyDocument)
            If IsNothing(MyDocument) Then Exit Sub
            Try
                UpdateVariables()
                MyDocument.MyCanvasControl.UpdateGrid = True
                For Each MyGraphic As GraphicOject In MyDocument.MyCanvasControl.MyGraphicObjects
                    If MyGraphic.Selected Then
                        MyDocument.MyCanvasControl.SetGraphicUpdateFlags(MyGraphic)
                    End If
                Next
                MyDocument.MyCanvasControl.UpdateUndoBuffer(SaveToUndoBuffer, False)
            Catch ex As Exception

            End Try
        End Sub

        ''' <summary>
        ''' Prepares the dialog: fetches the selection rectangle, fills the text values, clears the
        ''' toolboxes, switches the canvas to MoveByDimension mode and redraws. Exceptions are
        ''' swallowed.
        ''' </summary>
        Public Sub LoadClass()
            Dim MyDocument As MyDocument = CType(StartUp.MyTopForm.ActiveMdiChild, MyDocument)
            If IsNothing(MyDocument) Then Exit Sub
            Try
                MyDocument.MyCanvasControl.GetMaxRectangle(MyMaxRec)
                UpdateDialog()
                StartUp.MyTopForm.DeselectToolBoxes()
                MyDocument.MyCanvasControl.CurrentMode = "MoveByDimension"
                UpdateMyLocalCurrentDocument()
            Catch ex As Exception

            End Try
        End Sub

        ''' <summary>
        ''' Shows the centre rounded to whole units by the "0" format and resets the target fields
        ''' to it, so a move issued straight away has zero offset. Example: Left 10, Right 30, Top
        ''' 20 and Bottom 60 show X 20 and Y -40.
        ''' </summary>
        Public Sub UpdateDialog()
            GraphicXTextBox = Format((MyMaxRec.Left + MyMaxRec.Right) / 2, "0")
            GraphicYTextBox = Format(-(MyMaxRec.Top + MyMaxRec.Bottom) / 2, "0")
            SetNewTold()
            XNudgeTextBox = CStr(AppSettings.MoveByDimension.NudgeX)
            YNudgeTextBox = CStr(AppSettings.MoveByDimension.NudgeY)
        End Sub

        ''' <summary>
        ''' Val reads the leading number of each string, so text that does not start with a number
        ''' stores 0.
        ''' </summary>
        Public Sub UpdateVariables()
            AppSettings.MoveByDimension.NudgeX = Val(XNudgeTextBox)
            AppSettings.MoveByDimension.NudgeY = Val(YNudgeTextBox)
        End Sub

        ''' <summary>
        ''' X uses target minus current directly. Example for Y: GraphicY "-40" with NewY "-30"
        ''' gives YOffset -10, moving the selection 10 units toward smaller canvas Y.
        ''' </summary>
        Public Sub MoveOjects(ByVal SaveToUndoBuffer As Boolean)
            Dim XOffset As Single = Val(NewXTextBox) - Val(GraphicXTextBox)
            Dim YOffset As Single = Val(GraphicYTextBox) - Val(NewYTextBox)
            LastXOffset = XOffset
            LastYOffset = YOffset
            MoveOjectsByXandY(XOffset, YOffset, SaveToUndoBuffer)
        End Sub

        ''' <summary>
        ''' Translates each selected graphic that is not a construction line, including its jump
        ''' anchors, its child paths and, for emboss children, their own children. It then records
        ''' undo, refetches the rectangle and resets the target fields to the new centre.
        ''' </summary>
        Public Sub MoveOjectsByXandY(ByVal XOffset As Single, ByVal YOffset As Single, ByVal SaveToUndoBuffer As Boolean)
            Dim MyDocument As MyDocument = CType(StartUp.MyTopForm.ActiveMdiChild, MyDocument)
            If IsNothing(MyDocument) Then Exit Sub
            For Each MyGraphic As GraphicOject In MyDocument.MyCanvasControl.MyGraphicObjects
                If MyGraphic.Selected And Not MyGraphic.ConstructionLine Then
                    MyGraphic.PathPoints = TranslatePoints(MyGraphic.PathPoints.ToArray, XOffset, YOffset)
                    MyGraphic.JumpAnchorPoints = TranslatePoints(MyGraphic.JumpAnchorPoints.ToArray, XOffset, YOffset)
                    For Each MyChildGraphic As GraphicOject In MyGraphic.ChildGraphic
                        MyChildGraphic.PathPoints = TranslatePoints(MyChildGraphic.PathPoints.ToArray, XOffset, YOffset)
                        If MyChildGraphic.IsEmboss Then
                            For Each MyEmbossGraphic As GraphicOject In MyChildGraphic.ChildGraphic
                                MyEmbossGraphic.PathPoints = TranslatePoints(MyEmbossGraphic.PathPoints.ToArray, XOffset, YOffset)
                            Next
                        End If
                    Next
                    MyDocument.MyCanvasControl.SetGraphicUpdateFlags(MyGraphic)
                End If
            Next
            MyDocument.MyCanvasControl.UpdateUndoBuffer(SaveToUndoBuffer, False)
            MyDocument.MyCanvasControl.GetMaxRectangle(MyMaxRec)
            GraphicXTextBox = Format((MyMaxRec.Left + MyMaxRec.Right) / 2, "0")
            GraphicYTextBox = Format(-(MyMaxRec.Top + MyMaxRec.Bottom) / 2, "0")
            SetNewTold()
        End Sub

        ''' <summary>
        ''' Marks every graphic, not only selected ones, as needing a path rebuild before redrawing.
        ''' </summary>
        Public Sub UpdateMyLocalCurrentDocument()
            Dim MyDocument As MyDocument = CType(StartUp.MyTopForm.ActiveMdiChild, MyDocument)
            If IsNothing(MyDocument) Then Exit Sub
            For Each MyGraphic As GraphicOject In MyDocument.MyCanvasControl.MyGraphicObjects
                MyGraphic.PathNeedsUpdate = True
            Next
            MyDocument.MyCanvasControl.UpdateGrid = True
            MyDocument.MyCanvasControl.RedrawObjectsOnTheCanvas(True)
        End Sub

        ''' <summary>
        ''' Copying current into target makes the next MoveOjects a zero move until the target
        ''' fields are edited.
        ''' </summary>
        Public Sub SetNewTold()
            NewXTextBox = GraphicXTextBox
            NewYTextBox = GraphicYTextBox
        End Sub

        ''' <summary>
        ''' Each nudge changes the target by one step and moves immediately. X steps add XNudge for
        ''' right and subtract it for left. Example: XNudge "5" moves the selection 5 units in +X.
        ''' </summary>
        Public Sub NudgeRightButton(ByVal SaveToUndoBuffer As Boolean)
            NewXTextBox = CStr(Val(NewXTextBox) + Val(XNudgeTextBox))
            MoveOjects(SaveToUndoBuffer)
        End Sub

        ''' <summary>
        ''' Diagonal nudges change both target fields before the single move.
        ''' </summary>
        Public Sub NudgeRightDownButton(ByVal SaveToUndoBuffer As Boolean)
            NewXTextBox = CStr(Val(NewXTextBox) + Val(XNudgeTextBox))
            NewYTextBox = CStr(Val(NewYTextBox) - Val(YNudgeTextBox))
            MoveOjects(SaveToUndoBuffer)
        End Sub

        ''' <summary>
        ''' Down subtracts YNudge from the dialog Y, which MoveOjects turns into a positive canvas Y
        ''' offset.
        ''' </summary>
        Public Sub NudgeDownButton(ByVal SaveToUndoBuffer As Boolean)
            NewYTextBox = CStr(Val(NewYTextBox) - Val(YNudgeTextBox))
            MoveOjects(SaveToUndoBuffer)
        End Sub

        Public Sub NudgeLeftDownButton(ByVal SaveToUndoBuffer As Boolean)
            NewXTextBox = CStr(Val(NewXTextBox) - Val(XNudgeTextBox))
            NewYTextBox = CStr(Val(NewYTextBox) - Val(YNudgeTextBox))
            MoveOjects(SaveToUndoBuffer)
        End Sub

        Public Sub NudgeLeftButton(ByVal SaveToUndoBuffer As Boolean)
            NewXTextBox = CStr(Val(NewXTextBox) - Val(XNudgeTextBox))
            MoveOjects(SaveToUndoBuffer)
        End Sub

        Public Sub NudgeLeftUpButton(ByVal SaveToUndoBuffer As Boolean)
            NewXTextBox = CStr(Val(NewXTextBox) - Val(XNudgeTextBox))
            NewYTextBox = CStr(Val(NewYTextBox) + Val(YNudgeTextBox))
            MoveOjects(SaveToUndoBuffer)
        End Sub

        ''' <summary>
        ''' Up adds YNudge to the dialog Y, giving a negative canvas Y offset.
        ''' </summary>
        Public Sub NudgeUpButton(ByVal SaveToUndoBuffer As Boolean)
            NewYTextBox = CStr(Val(NewYTextBox) + Val(YNudgeTextBox))
            MoveOjects(SaveToUndoBuffer)
        End Sub

        Public Sub NudgeRightUpButton(ByVal SaveToUndoBuffer As Boolean)
            NewXTextBox = CStr(Val(NewXTextBox) + Val(XNudgeTextBox))
            NewYTextBox = CStr(Val(NewYTextBox) + Val(YNudgeTextBox))
            MoveOjects(SaveToUndoBuffer)
        End Sub

        ''' <summary>
        ''' Targets the dialog origin, so the selection centre moves to (0,0).
        ''' </summary>
        Public Sub MoveObjectsToCenter(ByVal SaveToUndoBuffer As Boolean)
            NewXTextBox = CStr(0)
            NewYTextBox = CStr(0)
            MoveOjects(SaveToUndoBuffer)
        End Sub

        ''' <summary>
        ''' Sets the target so the applied offset is minus the rectangle's left edge, bringing that
        ''' edge to X = 0. GraphicXTextBox is added and then subtracted, so apart from string
        ''' rounding only the fresh rectangle matters. Example: Left 25 gives an offset of -25,
        ''' which is also returned through MyLastXValue.
        ''' </summary>
        Public Sub MoveToXOriginLeft(ByRef MyLastXValue As Single, ByVal SaveToUndoBuffer As Boolean)
            Dim MyDocument As MyDocument = CType(StartUp.MyTopForm.ActiveMdiChild, MyDocument)
            If IsNothing(MyDocument) Then Exit Sub
            MyDocument.MyCanvasControl.GetMaxRectangle(MyMaxRec)
            NewXTextBox = CStr(Val(GraphicXTextBox) - MyMaxRec.Left)
            NewYTextBox = GraphicYTextBox
            MoveOjects(SaveToUndoBuffer)
            MyLastXValue = LastXOffset
        End Sub

        ''' <summary>
        ''' Same arrangement for the right edge: the offset is minus Right.
        ''' </summary>
        Public Sub MoveToXOriginRight(ByRef MyLastXValue As Single, ByVal SaveToUndoBuffer As Boolean)
            Dim MyDocument As MyDocument = CType(StartUp.MyTopForm.ActiveMdiChild, MyDocument)
            If IsNothing(MyDocument) Then Exit Sub
            MyDocument.MyCanvasControl.GetMaxRectangle(MyMaxRec)
            NewXTextBox = CStr(Val(GraphicXTextBox) - MyMaxRec.Right)
            NewYTextBox = GraphicYTextBox
            MoveOjects(SaveToUndoBuffer)
            MyLastXValue = LastXOffset
        End Sub

        ''' <summary>
        ''' Centre variant: the offset is minus the midpoint of Left and Right.
        ''' </summary>
        Public Sub MoveToXOriginCenter(ByRef MyLastXValue As Single, ByVal SaveToUndoBuffer As Boolean)
            Dim MyDocument As MyDocument = CType(StartUp.MyTopForm.ActiveMdiChild, MyDocument)
            If IsNothing(MyDocument) Then Exit Sub
            MyDocument.MyCanvasControl.GetMaxRectangle(MyMaxRec)
            NewXTextBox = CStr(Val(GraphicXTextBox) - (MyMaxRec.Left + MyMaxRec.Right) / 2)
            NewYTextBox = GraphicYTextBox
            MoveOjects(SaveToUndoBuffer)
            MyLastXValue = LastXOffset
        End Sub

        ''' <summary>
        ''' For Y the target adds the edge and MoveOjects subtracts the target from the current
        ''' value, so the offset is minus Bottom and the bottom edge goes to canvas Y = 0.
        ''' </summary>
        Public Sub MoveToYOriginBottom(ByRef MyLastYValue As Single, ByVal SaveToUndoBuffer As Boolean)
            Dim MyDocument As MyDocument = CType(StartUp.MyTopForm.ActiveMdiChild, MyDocument)
            If IsNothing(MyDocument) Then Exit Sub
            MyDocument.MyCanvasControl.GetMaxRectangle(MyMaxRec)
            NewXTextBox = GraphicXTextBox
            NewYTextBox = CStr(Val(GraphicYTextBox) + MyMaxRec.Bottom)
            MoveOjects(SaveToUndoBuffer)
            MyLastYValue = LastYOffset
        End Sub

        ''' <summary>
        ''' Top edge to canvas Y = 0 by the same arithmetic.
        ''' </summary>
        Public Sub MoveToYOriginTop(ByRef MyLastYValue As Single, ByVal SaveToUndoBuffer As Boolean)
            Dim MyDocument As MyDocument = CType(StartUp.MyTopForm.ActiveMdiChild, MyDocument)
            If IsNothing(MyDocument) Then Exit Sub
            MyDocument.MyCanvasControl.GetMaxRectangle(MyMaxRec)
            NewXTextBox = GraphicXTextBox
            NewYTextBox = CStr(Val(GraphicYTextBox) + MyMaxRec.Top)
            MoveOjects(SaveToUndoBuffer)
            MyLastYValue = LastYOffset
        End Sub

        ''' <summary>
        ''' Vertical centre to canvas Y = 0 by the same arithmetic.
        ''' </summary>
        Public Sub MoveToYOriginCenter(ByRef MyLastYValue As Single, ByVal SaveToUndoBuffer As Boolean)
            Dim MyDocument As MyDocument = CType(StartUp.MyTopForm.ActiveMdiChild, MyDocument)
            If IsNothing(MyDocument) Then Exit Sub
            MyDocument.MyCanvasControl.GetMaxRectangle(MyMaxRec)
            NewXTextBox = GraphicXTextBox
            NewYTextBox = CStr(Val(GraphicYTextBox) + (MyMaxRec.Top + MyMaxRec.Bottom) / 2)
            MoveOjects(SaveToUndoBuffer)
            MyLastYValue = LastYOffset
        End Sub
    End Class


End Module
