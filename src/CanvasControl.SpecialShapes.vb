Imports System.Drawing.Drawing2D
Imports EmbroideryWare

Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.Drawing.Text
Imports System.Runtime

Partial Public Class CanvasControl
    Inherits UserControl

    ''' <summary>
    ''' Builds the outline for a drag from Point1 to Point2. When ShapeBeingCreated is True the
    ''' outline is appended to PathBeingCreated as a preview and MyCurrentGraphObject is left alone.
    ''' Otherwise MyCurrentGraphObject's PathPoints, PointTypes and NodeSnaps are rebuilt, one entry
    ''' per point in each list. GraphicsPath.AddBeziers adds a new figure and nothing here resets
    ''' PathBeingCreated, so the caller has to clear it between preview frames.
    ''' </summary>
    Sub DrawSpecialShapes(ByRef Graphic As GraphicOject, ByRef PathBeingCreated As GraphicsPath, ByVal TypeOfShape As String, ByVal Point1 As PointF, ByVal Point2 As PointF, ByVal ShapeBeingCreated As Boolean)

        ' Only the user-defined branch sets ShapeRadius. It starts at 0, which the scan below
        ' relies on.
        Dim ShapeRadius As Integer
        ' Strips "Closed" anywhere in the name, so "CreatingClosedCircle" is handled as
        ' "CreatingCircle".
        TypeOfShape = Replace(TypeOfShape, "Closed", "") ''for backwards compatibility

        ' The branches fall into four kinds. The circle and spiral are computed from the drag
        ' through rotations and MakeCircleFromThesePoints. The polygon and star go through
        ' MakeStar. Most other names pick a fixed table of points that is handed to
        ' MakeGeneralShape. Case Else searches UserDefinedShapes. A name that matches none of the
        ' listed cases reaches Case Else, and a name that matches nothing there is simply ignored.
        Select Case TypeOfShape

            ' This branch and Case Else are the two that do not end in Return or Exit Sub. After
            ' the If block below, control leaves the Select and reaches End Sub, which has the
            ' same effect. The result is the 13 points that MakeCircleFromThesePoints leaves in
            ' ListPoints, turned back into the drag's own direction.
            Case "CreatingCircle"

                ' The list is new on every call, so nothing from an earlier drag or preview frame
                ' is left in the slots that are filled below.
                Dim ListPoints = New List(Of PointF)

                ' 13 slots hold the start point plus four cubic segments of three points each.
                ' That is the 3n+1 count AddBeziers accepts. Only slots 0 and 6 are filled from
                ' the drag; the rest are placeholders.
                For I = 0 To 12
                    ' The (0,0) placeholders are turned by the same rotation as the two real
                    ' points. Unless Point1 is the origin, they no longer sit at (0,0) by the time
                    ' MakeCircleFromThesePoints receives the list.
                    ListPoints.Add(New PointF(0, 0))
                Next
                ' Slot 0 is the pivot of the forward rotation, so Point1 keeps its position
                ' through it. The inverse rotation pivots on whatever slot 0 holds after
                ' MakeCircleFromThesePoints has run.
                ListPoints(0) = CopyClass(Point1)
                ' Slot 6 is the end point two segments on from slot 0, halfway through the
                ' four-segment layout. So the drag's two points become end points with two
                ' segments lying between them on either side.
                ListPoints(6) = CopyClass(Point2)
                ' With equal points the angle would be atan(0/0) = NaN, and the rotations would
                ' turn every point into NaN.
                If Point2 = Point1 Then
                    ' Returning here leaves PathBeingCreated and MyCurrentGraphObject exactly as
                    ' they were. A zero-length drag therefore draws no preview and does not wipe
                    ' the stored outline.
                    Return
                End If

                Dim thisRotationAngle As Single
                ' Two matrices are needed because RotateAt multiplies into a matrix's current
                ' transform. If the inverse rotation were issued on MyMatrix, it would cancel the
                ' forward one into the identity, and the second TransformPoints would leave the
                ' points still rotated.
                Dim MyMatrix As New Matrix
                Dim MyMatrix2 As New Matrix
                ' PointsMatrix is the array form of the slots. It is used once for the forward
                ' turn and again, rebuilt from the helper's result, for the inverse turn.
                Dim PointsMatrix() As PointF
                ' This rotates Point2 onto the vertical line through Point1 before the circle is
                ' built. For a drag from (0,0) to (100,0), atan(0) = 0 and the angle is 90°, which
                ' sends (100,0) to (0,100). A drag to (−100,0) ends at (0,−100). A vertical drag
                ' divides by zero in Single, which gives ±Infinity; Atan of that is ±90°, so the
                ' rotation is 0° or 180°.
                thisRotationAngle = -Math.Atan((ListPoints(6).Y - ListPoints(0).Y) / (ListPoints(6).X - ListPoints(0).X)) / Math.PI * 180 + 90


                ' RotateAt expects degrees, which is why the angle above is converted from radians
                ' with / Math.PI * 180. Because the pivot is slot 0, the turned Point2 keeps its
                ' distance from Point1: a drag of length 100 still ends 100 units from it, now
                ' straight above or below.
                MyMatrix.RotateAt((thisRotationAngle), ListPoints(0))


                ' Matrix.TransformPoints rewrites an array in place. That is why the list is
                ' copied to an array, transformed, and turned back into a list.
                PointsMatrix = ListPoints.ToArray

                ' All 13 slots are transformed, placeholders included. TransformPoints returns
                ' nothing and only changes the array it is given.
                MyMatrix.TransformPoints(PointsMatrix)


                ' The list is rebuilt from the array because TransformPoints never touches
                ' ListPoints itself. Without this line the helper would receive the unrotated
                ' points.
                ListPoints = PointsMatrix.ToList


                ' The results are read back from ListPoints on the next line, so whatever the
                ' helper produces reaches the outline only through changes to this list object.
                ' The -0 is an Integer expression equal to 0, the same argument the spiral passes.
                MakeCircleFromThesePoints(ListPoints, -0)

                ' The array is taken after the helper has run, so the inverse rotation works on
                ' the finished outline rather than on the two-point input.
                PointsMatrix = ListPoints.ToArray

                ' The inverse rotation has to pivot on the same point as the forward one.
                ' ListPoints(0) is read after MakeCircleFromThesePoints, so that call must leave
                ' index 0 where it is. Rotating about Point1 keeps Point1 fixed, so before that
                ' call index 0 still equals Point1.
                MyMatrix2.RotateAt(-thisRotationAngle, ListPoints(0))

                ' After this call PointsMatrix holds the outline in the drag's own orientation.
                ' ListPoints still holds the turned copy made before it, so both results below are
                ' taken from PointsMatrix.
                MyMatrix2.TransformPoints(PointsMatrix)





                ' The preview path and the stored object are alternatives, and one call changes
                ' only one of them. Previews can therefore run on every mouse move without
                ' disturbing the object being edited.
                If ShapeBeingCreated Then

                    ' AddBeziers receives all 13 points at once, which is 3·4+1 and so four cubic
                    ' segments starting at slot 0.
                    PathBeingCreated.AddBeziers(PointsMatrix)


                Else
                    ' ListPoints is reassigned from PointsMatrix here because it still holds the
                    ' rotated points. Storing it unchanged would save the circle turned by
                    ' thisRotationAngle around Point1.
                    ListPoints = PointsMatrix.ToList

                    ' All three lists are cleared together because each point needs one type and
                    ' one snap entry at the same index.
                    MyCurrentGraphObject.PathPoints.Clear()
                    MyCurrentGraphObject.PointTypes.Clear()
                    MyCurrentGraphObject.NodeSnaps.Clear()
                    ' Since PathPoints is cleared and then replaced, the Clear empties the list
                    ' object that is being discarded, and any other holder of that old list sees
                    ' it empty. The new list is whatever CopyClass returns for ListPoints.
                    MyCurrentGraphObject.PathPoints = CopyClass(ListPoints)


                    ' The loop runs over the stored point count rather than a fixed 13, so the
                    ' types and snaps follow whatever count PathPoints has. Each pass adds one
                    ' snap first, then at most one type through the Select below.
                    For I = 0 To MyCurrentGraphObject.PathPoints.Count - 1
                        MyCurrentGraphObject.NodeSnaps.Add(New NodeSnapsClass)
                        ' Visual Basic has no fall-through between Case blocks. An empty Case ends
                        ' the Select with nothing done, so control reaches the ControlPoint add
                        ' after End Select. The EndPoint and Else blocks end with Continue For and
                        ' skip that add.
                        Select Case I
                            ' Indices 0, 3, 6, 9 and 12 are the segment ends of the 13-point
                            ' layout; 1, 2, 4, 5, 7, 8, 10 and 11 fall through to ControlPoint.
                            Case 0, 3, 6, 9, 12
                                MyCurrentGraphObject.PointTypes.Add("EndPoint")
                                ' Without Continue For, an end point would also get a ControlPoint
                                ' entry, and the type list would run ahead of the point list by
                                ' one entry per end point.
                                Continue For
                            ' These empty cases have no body. Their only effect is to keep indices
                            ' 1, 2, 4, 5, 7, 8, 10 and 11 out of Case Else.
                            Case 1
                            Case 2
                            Case 4
                            Case 5
                            Case 7
                            Case 8
                            Case 10
                            Case 11
                            Case Else
                                ' Case Else catches indices above 12. Such a point gets the snap
                                ' entry added above but no type, so the type list would end
                                ' shorter than the point list.
                                Continue For
                        End Select
                        ' For 13 points this gives five EndPoint and eight ControlPoint entries.
                        ' That is the same End, Control, Control rhythm the spiral and most preset
                        ' tables use.
                        MyCurrentGraphObject.PointTypes.Add("ControlPoint")

                    Next


                End If


            ' The spiral runs MakeCircleFromThesePoints once per step, each time on a chord whose
            ' ends come from ReturnPoint at Fraction and 1 − Fraction of the drag. It keeps three
            ' points of each result. With Steps = 4 the chords run from fraction 0 to 1, 1/7 to
            ' 6/7, 2/7 to 5/7 and 3/7 to 4/7. The kept points are then trimmed into one Bezier
            ' run.
            Case "CreatingSpiral"

                ' The text box is read as turns, and each turn is four quarter-circle steps. Val
                ' gives 0 for text that does not start with a number. CInt rounds half to even:
                ' "1.1" gives 4.4, which becomes 4, and "0.3" gives 1.2, which becomes 1.
                Dim Steps As Integer = CInt(4 * Val(MyTopForm.NumberOfPointsTextbox.Text))
                ' ListPoints collects the kept points of every step and is the only list that
                ' outlives the loop.
                Dim ListPoints = New List(Of PointF)
                ' NodeCounterPoints starts at 0, so the first step keeps indices 11, 0 and 1, and
                ' the spiral starts from slot 0 of the first step's outline.
                Dim NodeCounterPoints = 0
                If Point2 = Point1 Then
                    Return
                End If
                ' Steps is below 1 for empty or unreadable text, for zero or negative numbers, and
                ' for values up to 0.125. For example, "0.1" gives 0.4, which CInt turns into 0,
                ' and 0.125 gives 0.5, which rounds to even 0. Returning leaves both the preview
                ' path and the object untouched.
                If Steps < 1 Then
                    Return
                End If
                ' The drag ends are held in locals, so every step measures its chord from the same
                ' two points.
                Dim NewPoint11 = CopyClass(Point1)
                Dim NewPoint22 = CopyClass(Point2)
                ' There is one pass per step, and each pass contributes exactly three points. The
                ' loop therefore leaves 3·Steps points before the trimming below.
                For I = 0 To Steps - 1
                    ' A new 13-slot list is made on each pass, laid out like the circle's, so no
                    ' step sees the points of the previous one.
                    Dim ListPoints2 = New List(Of PointF)
                    For II = 0 To 12
                        ListPoints2.Add(New PointF(0, 0))
                    Next

                    Dim Fraction As Single
                    If Steps = 1 Then
                        Fraction = 0
                    Else
                        ' The fraction grows by 1/(2·Steps−1) per step and the far end uses 1 −
                        ' fraction. With Steps = 4 the pairs are 0/1, 1/7 and 6/7, 2/7 and 5/7,
                        ' then 3/7 and 4/7. The largest fraction, (Steps−1)/(2·Steps−1), is always
                        ' below 1/2, so the two chord ends never meet and the angle below never
                        ' sees 0/0.
                        Fraction = 1 / (2 * Steps - 1) * (I)
                    End If
                    ' Slots 0 and 6 take the chord ends for this step, at fractions that add up to
                    ' 1. With Steps = 2 and I = 1 they are 1/3 and 2/3.
                    ListPoints2(0) = ReturnPoint(NewPoint11, NewPoint22, Fraction)
                    ListPoints2(6) = ReturnPoint(NewPoint11, NewPoint22, 1 - Fraction)
                    ' Both matrices are created inside the loop because RotateAt accumulates. A
                    ' matrix kept from the previous step would add the new angle onto the old one.
                    Dim MyMatrix As New Matrix
                    Dim MyMatrix2 As New Matrix

                    ' This uses the same formula as the circle, measured on this step's chord.
                    ' Because the variable is declared without a type, it is inferred as Double
                    ' from the Math.Atan expression, unlike the circle's Single variable. RotateAt
                    ' then receives it narrowed to Single.
                    Dim thisRotationAngle = -Math.Atan((ListPoints2(6).Y - ListPoints2(0).Y) / (ListPoints2(6).X - ListPoints2(0).X)) / Math.PI * 180 + 90

                    ' Pivoting on slot 0 keeps this step's first chord end fixed while the other
                    ' end is turned onto the vertical through it.
                    MyMatrix.RotateAt(thisRotationAngle, ListPoints2(0))

                    Dim PointsMatrix = ListPoints2.ToArray

                    MyMatrix.TransformPoints(PointsMatrix)

                    ListPoints2 = PointsMatrix.ToList

                    ' This is the same call as the circle's, passing 0. The picks below read up to
                    ' index 11 of the result, so the list must still have at least 12 entries
                    ' after this call.
                    MakeCircleFromThesePoints(ListPoints2, 0)

                    PointsMatrix = ListPoints2.ToArray

                    ' As in the circle branch, the inverse pivot is read from slot 0 after the
                    ' helper has run, so the helper must not move that slot.
                    MyMatrix2.RotateAt(-thisRotationAngle, ListPoints2(0))

                    MyMatrix2.TransformPoints(PointsMatrix)
                    ' NodeCounterPoints cycles 0 to 3 and picks a different quarter of each step's
                    ' circle. The picks are indices 11,0,1, then 2,3,4, then 5,6,7, then 8,9,10.
                    ' Each pick is one end point with the control point on either side of it, so
                    ' the list runs Control, End, Control, Control, End, Control and so on.
                    If NodeCounterPoints = 0 Then
                        ' PointF is a structure, so each Add stores its own copy of the
                        ' coordinates. The next step's new PointsMatrix cannot change points
                        ' already kept.
                        ListPoints.Add(New PointF(PointsMatrix(11).X, PointsMatrix(11).Y))
                        ListPoints.Add(New PointF(PointsMatrix(0).X, PointsMatrix(0).Y))
                        ListPoints.Add(New PointF(PointsMatrix(1).X, PointsMatrix(1).Y))
                    ElseIf NodeCounterPoints = 1 Then
                        ListPoints.Add(New PointF(PointsMatrix(2).X, PointsMatrix(2).Y))
                        ListPoints.Add(New PointF(PointsMatrix(3).X, PointsMatrix(3).Y))
                        ListPoints.Add(New PointF(PointsMatrix(4).X, PointsMatrix(4).Y))
                    ElseIf NodeCounterPoints = 2 Then
                        ListPoints.Add(New PointF(PointsMatrix(5).X, PointsMatrix(5).Y))
                        ListPoints.Add(New PointF(PointsMatrix(6).X, PointsMatrix(6).Y))
                        ListPoints.Add(New PointF(PointsMatrix(7).X, PointsMatrix(7).Y))
                    ElseIf NodeCounterPoints = 3 Then
                        ListPoints.Add(New PointF(PointsMatrix(8).X, PointsMatrix(8).Y))
                        ListPoints.Add(New PointF(PointsMatrix(9).X, PointsMatrix(9).Y))
                        ListPoints.Add(New PointF(PointsMatrix(10).X, PointsMatrix(10).Y))
                    End If
                    ' After four steps the counter wraps. With Steps = 6 the picks are 11-0-1,
                    ' 2-3-4, 5-6-7, 8-9-10, then 11-0-1 and 2-3-4 again.
                    NodeCounterPoints += 1
                    If NodeCounterPoints > 3 Then NodeCounterPoints = 0
                Next
                ' Dropping the trailing control point and the leading one leaves End, Control,
                ' Control, …, End. Steps·3 − 2 = 3·(Steps−1) + 1 points is the count AddBeziers
                ' requires. With Steps = 4 that is 12 − 2 = 10 points, or three Bezier segments.
                ListPoints.RemoveAt(ListPoints.Count - 1)
                ' With Steps = 1 the three kept points shrink to one, index 0 of the only outline,
                ' which fits 3·1 − 2 = 1.
                ListPoints.RemoveAt(0)
                ' The preview takes the trimmed list as one figure of 3·(Steps−1)+1 points. It
                ' returns before the stored object is touched.
                If ShapeBeingCreated Then
                    PathBeingCreated.AddBeziers(ListPoints.ToArray)
                    Return
                End If
                MyCurrentGraphObject.PathPoints.Clear()
                MyCurrentGraphObject.PointTypes.Clear()
                MyCurrentGraphObject.NodeSnaps.Clear()
                MyCurrentGraphObject.PathPoints = CopyClass(ListPoints)

                ' PointCounter starts the End, Control, Control cycle at the first trimmed point.
                ' That point is an end point because the leading control point was removed.
                Dim PointCounter = 0
                ' The types repeat End, Control, Control, in step with the point layout that the
                ' two RemoveAt calls leave behind. Each point also gets exactly one snap entry, so
                ' all three lists stay the same length.
                For I = 0 To MyCurrentGraphObject.PathPoints.Count - 1
                    MyCurrentGraphObject.NodeSnaps.Add(New NodeSnapsClass)
                    If PointCounter = 0 Then
                        MyCurrentGraphObject.PointTypes.Add("EndPoint")
                    End If
                    If PointCounter = 1 Or PointCounter = 2 Then
                        MyCurrentGraphObject.PointTypes.Add("ControlPoint")
                    End If
                    PointCounter += 1
                    ' The wrap after 2 makes indices 0, 3, 6 and so on EndPoint. With 10 points
                    ' that gives four end points and six control points.
                    If PointCounter > 2 Then PointCounter = 0


                Next


                ' Exit Sub here has the same effect as the Return used by the other branches.
                Exit Sub
            ' Polygon and star share one branch. Within it, TypeOfShape is used only in the
            ' MakeStar calls, so those are the only place the two can differ. The drag's length
            ' sets both radii and its direction sets MyAngle.
            Case "CreatingPolygon", "CreatingStar"
                ' Point1 and Point2 are taken as the ends of a diameter: a 100-unit drag gives a
                ' radius of 50, centred on ReturnPoint at 0.5.
                Dim OutsideRadius = DistanceTwoPoints(Point1, Point2) / 2


                ' Zero radius means the points are equal. Stopping here also keeps (Point2.Y −
                ' Point1.Y)/(Point2.X − Point1.X) from being 0/0 below.
                If OutsideRadius = 0 Then
                    ' As in the other computed shapes, a zero-length drag changes neither the
                    ' preview path nor the stored object.
                    Return
                End If

                ' The centre is passed to MakeStar as separate X and Y values, not as a PointF.
                Dim ShapeCenter = ReturnPoint(Point1, Point2, 0.5)

                ' The inner size is the radius scaled by the ratio text box. With a radius of 50
                ' and "0.4" it is 20. Text that Val cannot read gives 0.
                Dim InsideRadius As Single = OutsideRadius * Val(MyTopForm.InnerDiameterRatioTextBox.Text)

                ' CInt rounds half to even: "5.5" gives 6 and "4.5" gives 4.
                Dim NumberOfPoints As Integer = CInt(Val(MyTopForm.NumberOfPointsTextbox.Text))
                Dim MyAngle As Single
                ' Math.Atan only returns −π/2 to π/2. Adding π when Point2 lies left of Point1
                ' gives the full direction. The sign is flipped because screen Y grows downward. A
                ' drag from (0,0) to (10,−10), which is up and right on screen, gives atan(−1) =
                ' −π/4, negated to π/4. A drag to (−10,0) gives π. The angle is in radians, unlike
                ' the degrees the circle passes to RotateAt.
                If Point2.X - Point1.X < 0 Then
                    ' A leftward drag from (0,0) to (−10,10), down and left on screen, gives
                    ' atan(10/−10) = −π/4. Negating that gives π/4, and adding π gives 5π/4,
                    ' pointing back along the drag.
                    MyAngle = -Math.Atan((Point2.Y - Point1.Y) / (Point2.X - Point1.X)) + Math.PI
                Else
                    ' A drag with no horizontal change also lands here, because dx = 0 is not
                    ' below 0. Single division then gives +Infinity or −Infinity, and Atan returns
                    ' ±π/2. So a drag straight down on screen gives −π/2 and one straight up gives
                    ' π/2.
                    MyAngle = -Math.Atan((Point2.Y - Point1.Y) / (Point2.X - Point1.X))
                End If
                If ShapeBeingCreated Then
                    ' In preview the shape is written straight into PathBeingCreated, and
                    ' MyCurrentGraphObject is not touched.
                    MakeStar(TypeOfShape, ShapeCenter.X, ShapeCenter.Y, NumberOfPoints, OutsideRadius, InsideRadius, PathBeingCreated, MyAngle)

                    Return
                End If

                ' MakeStar writes into a throwaway path so that the points can be read back
                ' through PathData without drawing anything into the preview path.
                Dim MyPathForPoints As New GraphicsPath

                ' The arguments are the same as the preview call except the target path, so the
                ' stored points match what the preview showed for the same drag.
                MakeStar(TypeOfShape, ShapeCenter.X, ShapeCenter.Y, NumberOfPoints, OutsideRadius, InsideRadius, MyPathForPoints, MyAngle)

                MyCurrentGraphObject.PathPoints.Clear()
                MyCurrentGraphObject.PointTypes.Clear()
                MyCurrentGraphObject.NodeSnaps.Clear()

                ' Only PathData.Points is read. The path's own point types are ignored, and the
                ' loop below marks every point as EndPoint whatever kind of segment MakeStar
                ' added.
                MyCurrentGraphObject.PathPoints = CopyClass(MyPathForPoints.PathData.Points).ToList
                ' Disposal comes after PathData has been read, since the points are needed first.
                ' The path is not used again.
                MyPathForPoints.Dispose()

                ' Each point gets one snap and one type, so the three lists keep the same length.
                For I = 0 To MyCurrentGraphObject.PathPoints.Count - 1
                    ' Unlike the circle and spiral, every point of a polygon or star is an
                    ' EndPoint with an "AN" snap, so every vertex is a corner.
                    MyCurrentGraphObject.NodeSnaps.Add(New NodeSnapsClass("AN", Nothing))
                    MyCurrentGraphObject.PointTypes.Add("EndPoint")

                Next

                ' Only the polygon and star branch sets the stitch line type and
                ' AddStitchesToLines; the other shapes leave those settings as they were.
                MyCurrentGraphObject.TypeOfStichLine = "Single"
                MyCurrentGraphObject.AddStitchesToLines = True
                ' This returns before the Select ends, so the settings above are the last change
                ' made to the object.
                Return

            ' The heart's table starts and ends at (0,−200), with its bottom end point at
            ' (0,−0.3). Its control points reach Y = −318.6 and X = ±211, outside the 200 it
            ' passes as size. Seven points make two segments, and only the bottom end point, index
            ' 3, has an "AN" snap.
            Case "CreatingHeart"
                ' Preset tables are three parallel arrays: points, node types and snaps, matched
                ' by index. Curved runs follow End, Control, Control, End. Most presets start at
                ' (0,0) and reach about Y = −200, and they pass 200 as the size argument.
                Dim ShapePoints() As PointF = {New PointF(0.0!, -200.0!), New PointF(118.3981!, -318.6024!), New PointF(210.9864!, -99.50031!), New PointF(0.0!, -0.2978363!), New PointF(-210.9864!, -99.50031!), New PointF(-118.3981!, -318.6024!), New PointF(0.0!, -200.0!)}
                Dim ShapeNodeTypes() As String = {"EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint"}
                Dim NodeSnaps() As String = {"", "", "", "AN", "", "", ""}
                ' Every preset call uses the same argument order: the drag, the preview path,
                ' points, types, size, the preview flag, the shape name and the snaps. The three
                ' arrays are handed over as declared, so they must already agree in order.
                MakeGeneralShape(Point1, Point2, PathBeingCreated, ShapePoints, ShapeNodeTypes, 200, ShapeBeingCreated, TypeOfShape, NodeSnaps)

                Return


            ' The 25 points make eight segments whose end points run (0,0), (−50,−50),
            ' (−100,−100), (−50,−150), (0,−200), (50,−150), (100,−100), (50,−50) and back to
            ' (0,0). Every end point between the first and last has an "AN" snap.
            Case "CreatingQuatrefoil"
                Dim ShapePoints() As PointF = {New PointF(0.0!, 0.0!), New PointF(-27.61423!, 0.0!), New PointF(-50.0!, -22.38575!), New PointF(-50.0!, -49.99999!), New PointF(-77.61422!, -50.0!), New PointF(-99.99999!, -72.38575!), New PointF(-99.99999!, -99.99999!), New PointF(-99.99999!, -127.6142!), New PointF(-77.61422!, -150.0!), New PointF(-50.0!, -150.0!), New PointF(-50.0!, -177.6142!), New PointF(-27.61423!, -200.0!), New PointF(-5.086262E-06!, -200.0!), New PointF(27.6142!, -200.0!), New PointF(49.99993!, -177.6142!), New PointF(49.99994!, -150.0!), New PointF(77.61412!, -150.0!), New PointF(99.99987!, -127.6143!), New PointF(99.99987!, -100.0!), New PointF(99.99987!, -72.38579!), New PointF(77.61414!, -50.00003!), New PointF(49.99994!, -50.00002!), New PointF(49.99994!, -22.38576!), New PointF(27.61421!, 0.0!), New PointF(0.0!, 0.0!)}
                Dim ShapeNodeTypes() As String = {"EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint"}
                Dim NodeSnaps() As String = {"", "", "", "AN", "", "", "AN", "", "", "AN", "", "", "AN", "", "", "AN", "", "", "AN", "", "", "AN", "", "", ""}
                MakeGeneralShape(Point1, Point2, PathBeingCreated, ShapePoints, ShapeNodeTypes, 200, ShapeBeingCreated, TypeOfShape, NodeSnaps)

                Return


            ' The tulip table is symmetric about X = 0. Its end points are (0,0), (±96.6,−92.9),
            ' (±79.2,−186.6), (±111.7,−261.0) and the centre notch (0,−200). The "AN" snaps sit at
            ' indices 9, 12 and 15, which are the two top tips and the notch.
            Case "CreatingTulip"
                Dim ShapePoints() As PointF = {New PointF(0.0!, 0.0!), New PointF(59.87796!, 0.4661833!), New PointF(96.1594!, -51.36443!), New PointF(96.592!, -92.8784!), New PointF(96.98966!, -131.0415!), New PointF(77.78307!, -161.1511!), New PointF(79.2064!, -186.5683!), New PointF(81.0814!, -220.0495!), New PointF(98.98653!, -250.2055!), New PointF(111.7085!, -261.0428!), New PointF(59.87796!, -267.1682!), New PointF(29.25077!, -247.3784!), New PointF(0.0!, -200.0!), New PointF(-29.25077!, -247.3784!), New PointF(-59.87796!, -267.1682!), New PointF(-111.7085!, -261.0428!), New PointF(-98.98654!, -250.2055!), New PointF(-81.08141!, -220.0495!), New PointF(-79.20641!, -186.5683!), New PointF(-77.78307!, -161.1511!), New PointF(-96.98967!, -131.0415!), New PointF(-96.59201!, -92.8784!), New PointF(-96.15941!, -51.36443!), New PointF(-59.87796!, 0.4661833!), New PointF(0.0!, 0.0!)}
                Dim ShapeNodeTypes() As String = {"EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint"}
                Dim NodeSnaps() As String = {"", "", "", "", "", "", "", "", "", "AN", "", "", "AN", "", "", "AN", "", "", "", "", "", "", "", "", ""}
                ' The points, types and snaps are reversed together so that index i still
                ' describes the same node. Reversing only one of them would pair points with the
                ' wrong type or snap. Reversal changes the direction the outline runs in.
                Array.Reverse(ShapePoints)
                Array.Reverse(ShapeNodeTypes)
                Array.Reverse(NodeSnaps)
                ' The tulip passes 300 instead of 200; its points reach Y ≈ −267, beyond where
                ' most presets stop.
                MakeGeneralShape(Point1, Point2, PathBeingCreated, ShapePoints, ShapeNodeTypes, 300, ShapeBeingCreated, TypeOfShape, NodeSnaps)
                Return


            ' This table has four segments. It goes from the tip at (0,0) up the right side to
            ' (51.6,−132.6), over the top at (0,−200), and down the left side to (−51.6,−132.6)
            ' and back to the tip. No node carries an "AN" snap.
            Case "CreatingTearDrop"
                Dim ShapePoints() As PointF = {New PointF(0.0!, 0.0!), New PointF(23.20972!, -36.10423!), New PointF(51.58106!, -98.36524!), New PointF(51.58106!, -132.6279!), New PointF(51.58106!, -171.3109!), New PointF(31.31471!, -200.0!), New PointF(0.0!, -200.0!), New PointF(-31.31488!, -200.0!), New PointF(-51.58138!, -171.3109!), New PointF(-51.58138!, -132.6279!), New PointF(-51.58138!, -98.36524!), New PointF(-23.20987!, -36.10423!), New PointF(0.0!, 0.0!)}
                Dim ShapeNodeTypes() As String = {"EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint"}
                Dim NodeSnaps() As String = {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
                ' After the reversal the outline leaves the tip up the left side first, with the
                ' same nodes in the opposite order.
                Array.Reverse(ShapePoints)
                Array.Reverse(ShapeNodeTypes)
                Array.Reverse(NodeSnaps)
                MakeGeneralShape(Point1, Point2, PathBeingCreated, ShapePoints, ShapeNodeTypes, 200, ShapeBeingCreated, TypeOfShape, NodeSnaps)
                Return


            ' The left paisley has four segments with end points (0,0), (38.5,−121.6),
            ' (27.1,−195.9), (−41.6,−165.5) and back to (0,0). None of its snaps is "AN".
            Case "CreatingPaisleyL"
                Dim ShapePoints() As PointF = {New PointF(0.0!, 0.0!), New PointF(-4.235247!, -60.09393!), New PointF(23.96397!, -95.00423!), New PointF(38.5192!, -121.6252!), New PointF(54.95226!, -151.6806!), New PointF(51.39354!, -182.5806!), New PointF(27.06312!, -195.8835!), New PointF(2.732599!, -209.1865!), New PointF(-25.20134!, -195.5055!), New PointF(-41.63446!, -165.4501!), New PointF(-56.18976!, -138.8292!), New PointF(-60.59547!, -78.40174!), New PointF(0.0!, 0.0!)}
                Dim ShapeNodeTypes() As String = {"EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint"}
                Dim NodeSnaps() As String = {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
                ' PaisleyR's table is this one with every X negated. Mirroring and reversing each
                ' flip the direction an outline runs, so reversing only this one leaves both
                ' paisleys running the same way round.
                Array.Reverse(ShapePoints)
                Array.Reverse(ShapeNodeTypes)
                Array.Reverse(NodeSnaps)
                MakeGeneralShape(Point1, Point2, PathBeingCreated, ShapePoints, ShapeNodeTypes, 200, ShapeBeingCreated, TypeOfShape, NodeSnaps)
                Return


            ' This table is the left paisley's with X negated. It is used in its stored order,
            ' without the reversal the left one gets.
            Case "CreatingPaisleyR"
                Dim ShapePoints() As PointF = {New PointF(0.0!, 0.0!), New PointF(4.235247!, -60.09393!), New PointF(-23.96397!, -95.00423!), New PointF(-38.5192!, -121.6252!), New PointF(-54.95226!, -151.6806!), New PointF(-51.39354!, -182.5806!), New PointF(-27.06312!, -195.8835!), New PointF(-2.732599!, -209.1865!), New PointF(25.20134!, -195.5055!), New PointF(41.63446!, -165.4501!), New PointF(56.18976!, -138.8292!), New PointF(60.59547!, -78.40174!), New PointF(0.0!, 0.0!)}
                Dim ShapeNodeTypes() As String = {"EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint"}
                Dim NodeSnaps() As String = {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
                MakeGeneralShape(Point1, Point2, PathBeingCreated, ShapePoints, ShapeNodeTypes, 200, ShapeBeingCreated, TypeOfShape, NodeSnaps)
                Return


            ' The end points are (0,0), (−100,−100), (0,−200), (100,−100) and back, a 200 by 200
            ' outline in four segments. It has no "AN" snaps and no reversal, so the table is used
            ' in the order written.
            Case "CreatingOval"
                Dim ShapePoints() As PointF = {New PointF(0.0!, 0.0!), New PointF(-55.22848!, 0.0!), New PointF(-100.0!, -44.77152!), New PointF(-100.0!, -100.0!), New PointF(-100.0!, -155.2285!), New PointF(-55.22848!, -200.0!), New PointF(0.0!, -200.0!), New PointF(55.22848!, -200.0!), New PointF(100.0!, -155.2285!), New PointF(100.0!, -100.0!), New PointF(100.0!, -44.77152!), New PointF(55.22848!, 0.0!), New PointF(0.0!, 0.0!)}
                Dim ShapeNodeTypes() As String = {"EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint"}
                Dim NodeSnaps() As String = {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}
                MakeGeneralShape(Point1, Point2, PathBeingCreated, ShapePoints, ShapeNodeTypes, 200, ShapeBeingCreated, TypeOfShape, NodeSnaps)
                Return


            Case "CreatingDaisy"
                Dim ShapePoints() As PointF
                Dim ShapeNodeTypes() As String
                ' This first value is replaced in every branch of the If below, so only the
                ' per-table arrays reach MakeGeneralShape.
                Dim NodeSnaps() As String = {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}

                ' The count only chooses among the fixed tables and is not passed on. So values
                ' within one group, such as 1 and 3, give the same outline.
                Dim NumberOfPetals = Val(MyTopForm.NumberOfPointsTextbox.Text)

                ' Val returns a Double, so only whole numbers hit these ranges. 1–3 use a 10-point
                ' table (3 segments), 4–6 a 16-point table (5 segments), 7–9 a 25-point table (8
                ' segments), and 10–15 a 40-point table (13 segments). Zero, unreadable text,
                ' numbers above 15 and fractions such as 3.5 fall to the Else table, which is the
                ' same as the 7–9 one.
                If NumberOfPetals = 1 Or NumberOfPetals = 2 Or NumberOfPetals = 3 Then
                    ' This table has three segments from (0,0) through end points at (−22.5,−34.2)
                    ' and (25.0,−34.2), with control points reaching out to about ±270. The two
                    ' inner end points carry "AN" snaps.
                    ShapePoints = {New PointF(0.0!, 0.0!), New PointF(-149.7665!, 203.4778!), New PointF(-240.2334!, 16.41062!), New PointF(-22.49927!, -34.18957!), New PointF(-102.2329!, -296.3907!), New PointF(115.5012!, -208.9903!), New PointF(25.03423!, -34.18957!), New PointF(271.9016!, 45.54402!), New PointF(141.5679!, 178.9444!), New PointF(0.0!, 0.0!)}
                    ShapeNodeTypes = {"EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint"}
                    NodeSnaps = {"", "", "", "AN", "", "", "AN", "", "", ""}
                ElseIf NumberOfPetals = 4 Or NumberOfPetals = 5 Or NumberOfPetals = 6 Then
                    ' This table has five segments whose end points stay within about 70 units of
                    ' the origin: (−30.6,−29.4), (−23.4,−68.5), (20.3,−64.9) and (25.8,−32.1).
                    ' Each of those has an "AN" snap.
                    ShapePoints = {New PointF(0.0!, 0.0!), New PointF(-105.2846!, 158.1016!), New PointF(-189.9321!, 73.45431!), New PointF(-30.64913!, -29.39677!), New PointF(-224.5193!, -61.25337!), New PointF(-162.6264!, -185.039!), New PointF(-23.36761!, -68.53488!), New PointF(-73.42798!, -250.5726!), New PointF(75.84273!, -237.83!), New PointF(20.32139!, -64.89413!), New PointF(235.1252!, -205.0632!), New PointF(200.5382!, -40.31903!), New PointF(25.7825!, -32.12734!), New PointF(190.5262!, 78.00523!), New PointF(86.76495!, 166.2933!), New PointF(0.0!, 0.0!)}
                    ShapeNodeTypes = {"EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint"}
                    NodeSnaps = {"", "", "", "AN", "", "", "AN", "", "", "AN", "", "", "AN", "", "", ""}
                ElseIf NumberOfPetals = 7 Or NumberOfPetals = 8 Or NumberOfPetals = 9 Then
                    ' This table has eight segments. Its end points stay within about 200 units of
                    ' the origin, while its control points reach X = ±395 and Y = −504.4. All
                    ' seven inner end points have "AN" snaps.
                    ShapePoints = {New PointF(0.0!, 0.0!), New PointF(-21.87627!, 226.4587!), New PointF(-180.8129!, 247.8998!), New PointF(-51.50645!, -21.56108!), New PointF(-294.7494!, 144.0012!), New PointF(-395.6138!, 31.74889!), New PointF(-97.1081!, -91.26287!), New PointF(-361.5016!, -143.6731!), New PointF(-315.6225!, -279.1887!), New PointF(-64.78904!, -137.2702!), New PointF(-208.9207!, -349.6569!), New PointF(-142.6373!, -504.4228!), New PointF(-0.9921468!, -200.3761!), New PointF(48.01174!, -429.6061!), New PointF(160.3188!, -409.6757!), New PointF(59.03324!, -176.1106!), New PointF(328.8085!, -353.0481!), New PointF(365.3048!, -195.584!), New PointF(84.98174!, -97.01794!), New PointF(358.7169!, -35.09741!), New PointF(291.8153!, 76.59167!), New PointF(79.25733!, -36.31612!), New PointF(224.1101!, 222.3293!), New PointF(97.91146!, 255.1621!), New PointF(0.0!, 0.0!)}
                    ShapeNodeTypes = {"EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint"}
                    NodeSnaps = {"", "", "", "AN", "", "", "AN", "", "", "AN", "", "", "AN", "", "", "AN", "", "", "AN", "", "", "AN", "", "", ""}
                ElseIf NumberOfPetals = 10 Or NumberOfPetals = 11 Or NumberOfPetals = 12 Or NumberOfPetals = 13 Or NumberOfPetals = 14 Or NumberOfPetals = 15 Then
                    ' This table has thirteen segments. Its end points all lie within about 80
                    ' units of the origin, and its control points reach out to Y = −261 and X =
                    ' ±218. All twelve inner end points have "AN" snaps.
                    ShapePoints = {New PointF(0.0!, 0.0!), New PointF(14.09599!, 139.2652!), New PointF(-63.89705!, 133.3167!), New PointF(-13.66423!, -8.128103!), New PointF(-90.33536!, 130.6729!), New PointF(-139.2463!, 82.423!), New PointF(-29.52722!, -18.04247!), New PointF(-152.4952!, 74.50214!), New PointF(-204.6796!, 16.42597!), New PointF(-37.45872!, -37.21026!), New PointF(-192.1229!, -33.24451!), New PointF(-200.0544!, -115.8642!), New PointF(-37.45872!, -57.69994!), New PointF(-180.8866!, -137.6759!), New PointF(-139.2463!, -186.5868!), New PointF(-22.25669!, -72.24103!), New PointF(-108.0898!, -180.9028!), New PointF(-73.79662!, -260.9745!), New PointF(-4.410818!, -78.18967!), New PointF(-5.732734!, -244.0901!), New PointF(65.65062!, -234.8366!), New PointF(16.07885!, -76.20677!), New PointF(99.35944!, -213.0251!), New PointF(120.51!, -158.1656!), New PointF(28.63704!, -69.59721!), New PointF(170.1162!, -182.6573!), New PointF(188.9983!, -101.1898!), New PointF(30.61991!, -54.39516!), New PointF(150.0377!, -87.95329!), New PointF(218.3317!, -37.21026!), New PointF(33.26372!, -37.21026!), New PointF(185.5899!, -18.15844!), New PointF(201.1468!, 53.34091!), New PointF(28.63704!, -25.313!), New PointF(179.9962!, 49.37517!), New PointF(119.1881!, 83.74492!), New PointF(16.07885!, -8.128103!), New PointF(115.9482!, 115.0269!), New PointF(33.26372!, 133.9776!), New PointF(0.0!, 0.0!)}
                    ShapeNodeTypes = {"EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint"}
                    NodeSnaps = {"", "", "", "AN", "", "", "AN", "", "", "AN", "", "", "AN", "", "", "AN", "", "", "AN", "", "", "AN", "", "", "AN", "", "", "AN", "", "", "AN", "", "", "AN", "", "", "AN", "", "", ""}
                Else
                    ShapePoints = {New PointF(0.0!, 0.0!), New PointF(-21.87627!, 226.4587!), New PointF(-180.8129!, 247.8998!), New PointF(-51.50645!, -21.56108!), New PointF(-294.7494!, 144.0012!), New PointF(-395.6138!, 31.74889!), New PointF(-97.1081!, -91.26287!), New PointF(-361.5016!, -143.6731!), New PointF(-315.6225!, -279.1887!), New PointF(-64.78904!, -137.2702!), New PointF(-208.9207!, -349.6569!), New PointF(-142.6373!, -504.4228!), New PointF(-0.9921468!, -200.3761!), New PointF(48.01174!, -429.6061!), New PointF(160.3188!, -409.6757!), New PointF(59.03324!, -176.1106!), New PointF(328.8085!, -353.0481!), New PointF(365.3048!, -195.584!), New PointF(84.98174!, -97.01794!), New PointF(358.7169!, -35.09741!), New PointF(291.8153!, 76.59167!), New PointF(79.25733!, -36.31612!), New PointF(224.1101!, 222.3293!), New PointF(97.91146!, 255.1621!), New PointF(0.0!, 0.0!)}
                    ShapeNodeTypes = {"EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint"}
                    NodeSnaps = {"", "", "", "AN", "", "", "AN", "", "", "AN", "", "", "AN", "", "", "AN", "", "", "AN", "", "", "AN", "", "", ""}
                End If
                ' Every daisy table passes 200 whatever its extent. The 7–9 table reaches Y =
                ' −504.4, while the 1–3 table stays within about 300 units.
                MakeGeneralShape(Point1, Point2, PathBeingCreated, ShapePoints, ShapeNodeTypes, 200, ShapeBeingCreated, TypeOfShape, NodeSnaps)

                Return

            ' The end points are (0,0), (79.8,−161.1), (0,−201.4), (−79.8,−161.1) and back to
            ' (0,0). Only the two shoulders, indices 3 and 9, have "AN" snaps, and the top end
            ' point at index 6 has none.
            Case "CreatingShield1"
                Dim ShapePoints() As PointF = {New PointF(-2.479568E-05!, 0.0!), New PointF(39.88922!, 0.0!), New PointF(72.71433!, -85.98038!), New PointF(79.77844!, -161.0874!), New PointF(35.90028!, -153.033!), New PointF(39.88922!, -201.3592!), New PointF(-2.479568E-05!, -201.3592!), New PointF(-39.88983!, -201.3592!), New PointF(-35.90084!, -153.033!), New PointF(-79.77963!, -161.0874!), New PointF(-72.71512!, -85.98038!), New PointF(-39.88983!, 0.0!), New PointF(-2.479568E-05!, 0.0!)}
                Dim ShapeNodeTypes() As String = {"EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint"}
                Dim NodeSnaps() As String = {"", "", "", "AN", "", "", "", "", "", "AN", "", "", ""}

                ' Reversing 13 entries maps index i to 12 − i, so the snaps at 3 and 9 swap places
                ' and the snap pattern reads the same as before.
                Array.Reverse(ShapePoints)
                Array.Reverse(ShapeNodeTypes)
                Array.Reverse(NodeSnaps)
                MakeGeneralShape(Point1, Point2, PathBeingCreated, ShapePoints, ShapeNodeTypes, 200, ShapeBeingCreated, TypeOfShape, NodeSnaps)

                Return

            ' The shoulders here are at (±79.2,−160) as in the first shield. Its top end point
            ' (0,−200), approached by control points at (±13.0,−176.5), also carries an "AN" snap,
            ' unlike the first shield's.
            Case "CreatingShield2"
                Dim ShapePoints() As PointF = {New PointF(-2.479568E-05!, 0.0!), New PointF(51.673!, -40.48388!), New PointF(72.2226!, -85.40006!), New PointF(79.23897!, -160.0001!), New PointF(35.65754!, -152.0001!), New PointF(13.02326!, -176.5322!), New PointF(-2.479568E-05!, -200.0!), New PointF(-13.02348!, -176.5322!), New PointF(-35.65813!, -152.0001!), New PointF(-79.2417!, -160.0001!), New PointF(-72.22379!, -85.40006!), New PointF(-51.67371!, -40.48388!), New PointF(-2.479568E-05!, 0.0!)}
                Dim ShapeNodeTypes() As String = {"EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint"}
                Dim NodeSnaps() As String = {"", "", "", "AN", "", "", "AN", "", "", "AN", "", "", ""}
                Array.Reverse(ShapePoints)
                Array.Reverse(ShapeNodeTypes)
                Array.Reverse(NodeSnaps)
                MakeGeneralShape(Point1, Point2, PathBeingCreated, ShapePoints, ShapeNodeTypes, 200, ShapeBeingCreated, TypeOfShape, NodeSnaps)
                Return

            ' The frame's corners at (±70,−30) and (±70,−170) are each reached through a run of
            ' three end points. For example, indices 3, 4 and 5 are (−45.9,−30), (−70,−30) and
            ' (−70,−54.1), so two straight edges meet at (−70,−30). Curved segments between the
            ' runs form the sides at X = ±100 and the top and bottom.
            Case "CreatingFrame1"
                Dim ShapePoints() As PointF = {New PointF(0.0!, 0.0!), New PointF(-20.54498!, 0.0!), New PointF(-38.19588!, -12.39142!), New PointF(-45.86823!, -30.00006!), New PointF(-70.00005!, -30.00003!), New PointF(-70.00005!, -54.13181!), New PointF(-87.67524!, -61.89911!), New PointF(-100.0!, -79.45505!), New PointF(-100.0!, -100.0001!), New PointF(-100.0!, -120.545!), New PointF(-87.60867!, -138.196!), New PointF(-70.00004!, -145.8683!), New PointF(-70.00007!, -170.0001!), New PointF(-45.86827!, -170.0001!), New PointF(-38.10096!, -187.6753!), New PointF(-20.54503!, -200.0001!), New PointF(-3.051758E-05!, -200.0001!), New PointF(20.54503!, -200.0001!), New PointF(38.10096!, -187.6753!), New PointF(45.86827!, -170.0001!), New PointF(70.00007!, -170.0001!), New PointF(70.00004!, -145.8683!), New PointF(87.60867!, -138.196!), New PointF(100.0!, -120.545!), New PointF(100.0!, -100.0001!), New PointF(100.0!, -79.45505!), New PointF(87.67524!, -61.89911!), New PointF(70.00004!, -54.13181!), New PointF(70.00004!, -30.00003!), New PointF(45.86823!, -30.00006!), New PointF(38.19588!, -12.39142!), New PointF(20.54498!, 0.0!), New PointF(0.0!, 0.0!)}
                ' Here the types break the End, Control, Control rhythm. Runs of EndPoint such as
                ' indices 3, 4 and 5 join directly with no control points between them.
                Dim ShapeNodeTypes() As String = {"EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "EndPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "EndPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "EndPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "EndPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint"}
                ' The "AN" snaps fall exactly on the three points of each straight run: indices
                ' 3–5, 11–13, 19–21 and 27–29. The curved end points between them, at 8, 16 and
                ' 24, have none.
                Dim NodeSnaps() As String = {"", "", "", "AN", "AN", "AN", "", "", "", "", "", "AN", "AN", "AN", "", "", "", "", "", "AN", "AN", "AN", "", "", "", "", "", "AN", "AN", "AN", "", "", ""}
                MakeGeneralShape(Point1, Point2, PathBeingCreated, ShapePoints, ShapeNodeTypes, 200, ShapeBeingCreated, TypeOfShape, NodeSnaps)
                Return

            ' The five points are (0,0), (66.7,−133.3), (0,−200), (−66.7,−133.3) and back to
            ' (0,0), and the three middle ones carry "AN" snaps.
            Case "CreatingKite1"
                Dim ShapePoints() As PointF = {New PointF(0.0!, 0.0!), New PointF(66.66661!, -133.3333!), New PointF(0.0!, -200.0!), New PointF(-66.66667!, -133.3333!), New PointF(0.0!, 0.0!)}
                ' Every node is an EndPoint, so all edges are straight lines between the five
                ' points.
                Dim ShapeNodeTypes() As String = {"EndPoint", "EndPoint", "EndPoint", "EndPoint", "EndPoint"}
                Dim NodeSnaps() As String = {"", "AN", "AN", "AN", ""}
                ' Reversal maps index 1 to 3 and leaves 2 in place, so the snaps stay on the three
                ' middle points while the outline runs the other way round.
                Array.Reverse(ShapePoints)
                Array.Reverse(ShapeNodeTypes)
                Array.Reverse(NodeSnaps)
                MakeGeneralShape(Point1, Point2, PathBeingCreated, ShapePoints, ShapeNodeTypes, 200, ShapeBeingCreated, TypeOfShape, NodeSnaps)
                Return


            Case "CreatingKite2"
                ' This kite starts at the top, (0,−200), rather than at the origin. Each segment's
                ' control points sit at 1/3 and 2/3 along its chord: from (0,−200) to (70,−130)
                ' they are (23.3,−176.7) and (46.7,−153.3). So the edges are straight but keep
                ' editable control points.
                Dim ShapePoints() As PointF = {New PointF(0.0!, -200.0!), New PointF(23.33333!, -176.6667!), New PointF(46.66667!, -153.3333!), New PointF(70.0!, -130.0!), New PointF(46.66667!, -86.66666!), New PointF(23.33333!, -43.33333!), New PointF(0.0!, 0.0!), New PointF(-23.33333!, -43.33333!), New PointF(-46.66667!, -86.66666!), New PointF(-70.0!, -130.0!), New PointF(-46.66667!, -153.3333!), New PointF(-23.33333!, -176.6667!), New PointF(0.0!, -200.0!)}
                Dim ShapeNodeTypes() As String = {"EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint"}
                ' The "AN" snaps sit on the three end points after the start: (70,−130), (0,0) and
                ' (−70,−130). The start and finish at the top have none.
                Dim NodeSnaps() As String = {"", "", "", "AN", "", "", "AN", "", "", "AN", "", "", ""}
                MakeGeneralShape(Point1, Point2, PathBeingCreated, ShapePoints, ShapeNodeTypes, 200, ShapeBeingCreated, TypeOfShape, NodeSnaps)
                Return

            ' The end points are (0,0), (−23.3,−76.7), (−100,−100), (−23.3,−123.3), (0,−200),
            ' (23.3,−123.3), (100,−100), (23.3,−76.7) and back. Control points reach X = ±126.7
            ' and Y from 26.7 down to −226.7. Every inner end point has an "AN" snap.
            Case "CreatingClover"
                Dim ShapePoints() As PointF = {New PointF(0.0!, 0.0!), New PointF(-26.66668!, 26.66598!), New PointF(-73.3334!, 26.66598!), New PointF(-23.33334!, -76.66682!), New PointF(-126.6667!, -26.66715!), New PointF(-126.6667!, -73.33353!), New PointF(-100.0!, -100.0001!), New PointF(-126.6667!, -126.6668!), New PointF(-126.6667!, -173.3335!), New PointF(-23.33334!, -123.3335!), New PointF(-73.3334!, -226.6668!), New PointF(-26.66668!, -226.6668!), New PointF(0.0!, -200.0001!), New PointF(26.66658!, -226.6668!), New PointF(73.33305!, -226.6668!), New PointF(23.33325!, -123.3335!), New PointF(126.6662!, -173.3335!), New PointF(126.6662!, -126.6668!), New PointF(99.99963!, -100.0001!), New PointF(126.6662!, -73.33353!), New PointF(126.6662!, -26.66715!), New PointF(23.33325!, -76.66682!), New PointF(73.33305!, 26.66598!), New PointF(26.66658!, 26.66598!), New PointF(0.0!, 0.0!)}
                Dim ShapeNodeTypes() As String = {"EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint"}
                Dim NodeSnaps() As String = {"", "", "", "AN", "", "", "AN", "", "", "AN", "", "", "AN", "", "", "AN", "", "", "AN", "", "", "AN", "", "", ""}
                MakeGeneralShape(Point1, Point2, PathBeingCreated, ShapePoints, ShapeNodeTypes, 200, ShapeBeingCreated, TypeOfShape, NodeSnaps)
                Return


            ' This table has 26 points, eight curved segments and then the straight closing run.
            ' All its points have X at or below 0, so the outline spans the left of the start
            ' point. Y ranges from 77.7 down to −262.7.
            Case "CreatingCloud1"
                Dim ShapePoints() As PointF = {New PointF(0.0!, 0.0!), New PointF(-0.5191332!, 21.0927!), New PointF(-10.04205!, 41.55717!), New PointF(-27.96305!, 54.95957!), New PointF(-58.38919!, 77.71397!), New PointF(-101.5006!, 71.49496!), New PointF(-124.255!, 41.06882!), New PointF(-139.3411!, 20.89633!), New PointF(-141.6915!, -4.852124!), New PointF(-132.6951!, -26.54724!), New PointF(-171.5417!, -37.71219!), New PointF(-196.3016!, -76.1882!), New PointF(-189.3763!, -116.553!), New PointF(-182.637!, -155.834!), New PointF(-148.2035!, -183.427!), New PointF(-109.5463!, -182.7354!), New PointF(-115.5668!, -201.0822!), New PointF(-111.904!, -222.1131!), New PointF(-98.07661!, -237.5982!), New PointF(-77.43866!, -260.7104!), New PointF(-41.97233!, -262.7159!), New PointF(-18.86018!, -242.078!), New PointF(-6.37974!, -230.9335!), New PointF(-0.05387755!, -215.465!), New PointF(-8.742278E-06!, -200.0!), New PointF(0.0!, 0.0!)}
                ' The last two types are both EndPoint. The final point (0,0) follows the end
                ' point near (0,−200) with no control points between them, so the outline closes
                ' with a straight run back to the start. Cloud2, 3, 7, 8 and 9 end the same way.
                Dim ShapeNodeTypes() As String = {"EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "EndPoint"}
                ' The "AN" snaps are at end points 9, 15 and 24, the last being the point near
                ' (0,−200) just before the closing run.
                Dim NodeSnaps() As String = {"", "", "", "", "", "", "", "", "", "AN", "", "", "", "", "", "AN", "", "", "", "", "", "", "", "", "AN", ""}
                MakeGeneralShape(Point1, Point2, PathBeingCreated, ShapePoints, ShapeNodeTypes, 200, ShapeBeingCreated, TypeOfShape, NodeSnaps)
                Return

            Case "CreatingCloud2"
                ' This table has 32 points, ten curved segments and then the straight closing run.
                ' Its "AN" snaps fall on every second end point: 6, 12, 18, 24 and 30.
                Dim ShapePoints() As PointF = {New PointF(0.0!, 0.0!), New PointF(0.3670991!, 22.13467!), New PointF(-17.27889!, 40.37597!), New PointF(-39.41357!, 40.74313!), New PointF(-55.81535!, 41.01518!), New PointF(-70.07937!, 31.39656!), New PointF(-76.51722!, 17.3899!), New PointF(-92.68312!, 22.78092!), New PointF(-110.7573!, 18.87437!), New PointF(-123.1293!, 6.105484!), New PointF(-134.754!, -5.892303!), New PointF(-138.3995!, -22.67479!), New PointF(-134.1695!, -37.67319!), New PointF(-152.6711!, -44.44989!), New PointF(-166.7974!, -60.72477!), New PointF(-169.9026!, -81.38419!), New PointF(-173.536!, -105.5576!), New PointF(-160.9824!, -128.429!), New PointF(-140.3689!, -138.9965!), New PointF(-142.4124!, -152.4254!), New PointF(-139.3166!, -166.6149!), New PointF(-130.5323!, -178.2958!), New PointF(-120.8884!, -191.1196!), New PointF(-106.4369!, -198.1953!), New PointF(-91.57119!, -198.9012!), New PointF(-89.66918!, -220.6361!), New PointF(-72.75666!, -238.5794!), New PointF(-50.44559!, -240.8845!), New PointF(-25.26389!, -243.4864!), New PointF(-2.740911!, -225.1817!), New PointF(-0.1391296!, -200.0!), New PointF(0.0!, 0.0!)}
                Dim ShapeNodeTypes() As String = {"EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "EndPoint"}
                Dim NodeSnaps() As String = {"", "", "", "", "", "", "AN", "", "", "", "", "", "AN", "", "", "", "", "", "AN", "", "", "", "", "", "AN", "", "", "", "", "", "AN", ""}
                MakeGeneralShape(Point1, Point2, PathBeingCreated, ShapePoints, ShapeNodeTypes, 200, ShapeBeingCreated, TypeOfShape, NodeSnaps)
                Return

            Case "CreatingCloud3"
                ' This table has 32 points, ten curved segments and then the straight closing run.
                ' Its "AN" snaps are at 9, 15, 21 and 30.
                Dim ShapePoints() As PointF = {New PointF(0.0!, 0.0!), New PointF(-0.5201265!, 10.82394!), New PointF(-4.467731!, 21.50831!), New PointF(-12.10187!, 30.22785!), New PointF(-29.7327!, 50.36534!), New PointF(-60.35008!, 52.3973!), New PointF(-80.48752!, 34.76653!), New PointF(-91.845!, 24.82276!), New PointF(-97.4433!, 10.74801!), New PointF(-97.00291!, -3.247684!), New PointF(-121.5648!, -3.551156!), New PointF(-144.1477!, -19.37844!), New PointF(-152.1495!, -44.01533!), New PointF(-160.9311!, -71.05364!), New PointF(-149.2675!, -99.8255!), New PointF(-125.6851!, -113.6016!), New PointF(-132.8834!, -130.1459!), New PointF(-131.5828!, -149.7663!), New PointF(-120.6824!, -165.637!), New PointF(-109.9515!, -181.2608!), New PointF(-92.48936!, -189.5056!), New PointF(-74.85718!, -189.1532!), New PointF(-78.13879!, -200.6611!), New PointF(-76.00799!, -213.5861!), New PointF(-67.93002!, -223.6668!), New PointF(-54.75228!, -240.1119!), New PointF(-30.73853!, -242.7604!), New PointF(-14.29344!, -229.5828!), New PointF(-4.919893!, -222.0715!), New PointF(-0.02870462!, -211.0396!), New PointF(-8.742278E-06!, -200.0!), New PointF(0.0!, 0.0!)}
                Dim ShapeNodeTypes() As String = {"EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "EndPoint"}
                Dim NodeSnaps() As String = {"", "", "", "", "", "", "", "", "", "AN", "", "", "", "", "", "AN", "", "", "", "", "", "AN", "", "", "", "", "", "", "", "", "AN", ""}
                MakeGeneralShape(Point1, Point2, PathBeingCreated, ShapePoints, ShapeNodeTypes, 200, ShapeBeingCreated, TypeOfShape, NodeSnaps)
                Return

            ' This table has 43 points, which is fourteen segments. The last segment comes back to
            ' (0,0) through two control points, so this cloud closes with a curve rather than the
            ' straight run of the first three. Its points reach X = 33.9, so the outline comes
            ' back down on the right of the start.
            Case "CreatingCloud4"
                Dim ShapePoints() As PointF = {New PointF(0.0!, 0.0!), New PointF(4.628371!, 17.09297!), New PointF(1.534131!, 36.07094!), New PointF(-10.04634!, 51.23001!), New PointF(-29.80801!, 77.09853!), New PointF(-66.79882!, 82.04755!), New PointF(-92.6677!, 62.28777!), New PointF(-107.4904!, 50.96445!), New PointF(-115.4451!, 33.98394!), New PointF(-115.8181!, 16.68066!), New PointF(-138.2835!, 6.989897!), New PointF(-155.2838!, -13.97555!), New PointF(-158.5528!, -40.01991!), New PointF(-162.4023!, -70.69061!), New PointF(-146.0596!, -99.24171!), New PointF(-119.8985!, -112.3207!), New PointF(-129.4253!, -124.3767!), New PointF(-132.1175!, -141.0184!), New PointF(-125.8223!, -156.1698!), New PointF(-119.9045!, -170.4122!), New PointF(-107.4499!, -179.9561!), New PointF(-93.383!, -182.7678!), New PointF(-95.41233!, -196.5963!), New PointF(-90.29834!, -211.098!), New PointF(-78.65157!, -220.514!), New PointF(-61.11165!, -234.6946!), New PointF(-35.39678!, -231.971!), New PointF(-21.21628!, -214.4311!), New PointF(-12.32502!, -203.4335!), New PointF(-10.07929!, -189.2222!), New PointF(-13.96443!, -176.6554!), New PointF(-5.004485!, -171.4731!), New PointF(1.965881!, -162.8742!), New PointF(5.099333!, -152.1146!), New PointF(8.863472!, -139.1895!), New PointF(6.282593!, -125.922!), New PointF(-0.8134205!, -115.6453!), New PointF(19.3875!, -104.6067!), New PointF(33.10798!, -83.39336!), New PointF(33.48481!, -58.84693!), New PointF(33.87127!, -33.68073!), New PointF(20.13016!, -11.58651!), New PointF(0.0!, 0.0!)}
                Dim ShapeNodeTypes() As String = {"EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint"}
                Dim NodeSnaps() As String = {"", "", "", "", "", "", "", "", "", "AN", "", "", "", "", "", "AN", "", "", "", "", "", "AN", "", "", "", "", "", "", "", "", "AN", "", "", "", "", "", "AN", "", "", "", "", "", ""}
                MakeGeneralShape(Point1, Point2, PathBeingCreated, ShapePoints, ShapeNodeTypes, 200, ShapeBeingCreated, TypeOfShape, NodeSnaps)
                Return

            ' This table has 55 points, which is eighteen segments of End, Control, Control ending
            ' on an EndPoint. Its snaps are "AN" at 9, 15, 21, 27, 36, 42 and 48.
            Case "CreatingCloud5"
                Dim ShapePoints() As PointF = {New PointF(0.0!, 0.0!), New PointF(1.223881!, 8.249163!), New PointF(-0.05302677!, 16.94683!), New PointF(-4.203781!, 24.90696!), New PointF(-14.6591!, 44.95769!), New PointF(-39.38918!, 52.73634!), New PointF(-59.43998!, 42.28104!), New PointF(-70.86893!, 36.32155!), New PointF(-78.31062!, 25.72417!), New PointF(-80.85882!, 14.05156!), New PointF(-93.27139!, 13.28148!), New PointF(-105.101!, 6.590364!), New PointF(-111.9407!, -4.903191!), New PointF(-118.4066!, -15.76842!), New PointF(-118.9734!, -28.50612!), New PointF(-114.5863!, -39.3932!), New PointF(-134.4568!, -49.61797!), New PointF(-148.4483!, -70.02038!), New PointF(-149.2988!, -93.98781!), New PointF(-150.0844!, -116.1279!), New PointF(-139.469!, -136.0282!), New PointF(-122.7187!, -148.0353!), New PointF(-124.8902!, -159.1587!), New PointF(-122.0808!, -171.2726!), New PointF(-113.9934!, -180.6093!), New PointF(-105.5435!, -190.3645!), New PointF(-93.27073!, -194.8493!), New PointF(-81.32906!, -193.7658!), New PointF(-83.21697!, -207.1481!), New PointF(-78.58963!, -220.8988!), New PointF(-67.84915!, -230.2284!), New PointF(-50.9882!, -244.8746!), New PointF(-25.44654!, -243.0791!), New PointF(-10.80037!, -226.218!), New PointF(-3.462648!, -217.7706!), New PointF(-0.2518069!, -207.1444!), New PointF(-0.9947573!, -196.8011!), New PointF(6.683867!, -191.1787!), New PointF(12.18966!, -182.7937!), New PointF(14.09145!, -172.8093!), New PointF(16.0871!, -162.3321!), New PointF(13.7447!, -152.0337!), New PointF(8.324325!, -143.7675!), New PointF(21.66522!, -135.6287!), New PointF(31.0451!, -121.2366!), New PointF(32.5652!, -104.251!), New PointF(33.99665!, -88.25616!), New PointF(28.16076!, -73.28684!), New PointF(17.78474!, -62.60641!), New PointF(26.43667!, -52.45845!), New PointF(29.6309!, -38.38474!), New PointF(25.17568!, -25.01905!), New PointF(21.05376!, -12.65327!), New PointF(11.32998!, -3.731295!), New PointF(-0.2336301!, -0.1340862!)}
                Dim ShapeNodeTypes() As String = {"EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint"}
                Dim NodeSnaps() As String = {"", "", "", "", "", "", "", "", "", "AN", "", "", "", "", "", "AN", "", "", "", "", "", "AN", "", "", "", "", "", "AN", "", "", "", "", "", "", "", "", "AN", "", "", "", "", "", "AN", "", "", "", "", "", "AN", "", "", "", "", "", ""}
                MakeGeneralShape(Point1, Point2, PathBeingCreated, ShapePoints, ShapeNodeTypes, 200, ShapeBeingCreated, TypeOfShape, NodeSnaps)
                Return

            ' This table has 46 points, which is fifteen segments, closing on (0,0) through
            ' control points as the fourth cloud does. Its "AN" snaps are at 6, 12, 18, 27, 33 and
            ' 39.
            Case "CreatingCloud6"
                Dim ShapePoints() As PointF = {New PointF(0.0!, 0.0!), New PointF(-4.504057!, 21.16177!), New PointF(-25.31027!, 34.66553!), New PointF(-46.472!, 30.16154!), New PointF(-67.63392!, 25.65754!), New PointF(-81.13763!, 4.851311!), New PointF(-76.74641!, -16.50032!), New PointF(-96.47444!, -23.49067!), New PointF(-112.0737!, -40.47098!), New PointF(-116.2867!, -62.51292!), New PointF(-121.4028!, -89.28043!), New PointF(-108.1577!, -115.3023!), New PointF(-85.37758!, -127.5809!), New PointF(-89.28999!, -138.3922!), New PointF(-88.34315!, -151.1297!), New PointF(-81.62393!, -161.9008!), New PointF(-75.54525!, -171.6453!), New PointF(-65.94376!, -177.8543!), New PointF(-55.49846!, -179.9074!), New PointF(-58.89603!, -192.2422!), New PointF(-55.85575!, -206.0569!), New PointF(-46.34286!, -216.0811!), New PointF(-31.75266!, -231.4555!), New PointF(-7.461519!, -232.0911!), New PointF(7.912857!, -217.5009!), New PointF(18.33673!, -207.6087!), New PointF(21.98542!, -193.2571!), New PointF(18.70711!, -180.2491!), New PointF(23.48186!, -176.2671!), New PointF(26.93926!, -170.5709!), New PointF(28.22406!, -163.9051!), New PointF(29.53332!, -157.1124!), New PointF(28.3739!, -150.4162!), New PointF(25.3729!, -144.7429!), New PointF(39.80962!, -137.4845!), New PointF(50.3339!, -123.579!), New PointF(52.45237!, -106.5728!), New PointF(54.93174!, -86.66919!), New PointF(45.20678!, -68.05821!), New PointF(29.12596!, -58.25264!), New PointF(35.3029!, -47.32999!), New PointF(36.02437!, -33.81601!), New PointF(30.11375!, -21.85046!), New PointF(24.03922!, -9.553068!), New PointF(12.40881!, -1.824929!), New PointF(0.0!, 0.0!)}
                Dim ShapeNodeTypes() As String = {"EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint"}
                Dim NodeSnaps() As String = {"", "", "", "", "", "", "AN", "", "", "", "", "", "AN", "", "", "", "", "", "AN", "", "", "", "", "", "", "", "", "AN", "", "", "", "", "", "AN", "", "", "", "", "", "AN", "", "", "", "", "", ""}
                MakeGeneralShape(Point1, Point2, PathBeingCreated, ShapePoints, ShapeNodeTypes, 200, ShapeBeingCreated, TypeOfShape, NodeSnaps)
                Return


            Case "CreatingCloud7"
                ' This table has 26 points, eight curved segments and then the straight closing
                ' run from the end point near (0,−199.3). Its snaps are "AN" at 6, 12, 18 and 24.
                Dim ShapePoints() As PointF = {New PointF(0.0!, 0.0!), New PointF(-11.34082!, 2.845564!), New PointF(-23.33675!, 1.081458!), New PointF(-33.21543!, -5.898026!), New PointF(-43.39453!, -13.08983!), New PointF(-49.10538!, -24.25029!), New PointF(-49.73217!, -35.79864!), New PointF(-66.29162!, -42.28092!), New PointF(-78.36633!, -57.73643!), New PointF(-79.6474!, -76.50246!), New PointF(-80.87872!, -94.53978!), New PointF(-71.81535!, -110.9023!), New PointF(-57.47195!, -119.8401!), New PointF(-62.60133!, -128.6833!), New PointF(-63.00714!, -139.8357!), New PointF(-57.56178!, -149.1939!), New PointF(-52.84622!, -157.2979!), New PointF(-44.79274!, -162.2518!), New PointF(-36.15522!, -163.3279!), New PointF(-39.17436!, -173.8766!), New PointF(-36.06255!, -185.574!), New PointF(-27.30274!, -193.1913!), New PointF(-19.61208!, -199.8788!), New PointF(-9.411467!, -201.8184!), New PointF(-8.711182E-06!, -199.2886!), New PointF(0.0!, 0.0!)}
                Dim ShapeNodeTypes() As String = {"EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "EndPoint"}
                Dim NodeSnaps() As String = {"", "", "", "", "", "", "AN", "", "", "", "", "", "AN", "", "", "", "", "", "AN", "", "", "", "", "", "AN", ""}
                MakeGeneralShape(Point1, Point2, PathBeingCreated, ShapePoints, ShapeNodeTypes, 200, ShapeBeingCreated, TypeOfShape, NodeSnaps)
                Return

            Case "CreatingCloud8"
                ' This table has 32 points, ten curved segments and then the straight closing run.
                ' Its "AN" snaps are at 6, 12, 18, 24 and 30.
                Dim ShapePoints() As PointF = {New PointF(0.0!, 0.0!), New PointF(-8.594714!, 1.851974!), New PointF(-17.9209!, -0.04532369!), New PointF(-25.30774!, -5.982395!), New PointF(-32.56454!, -11.81493!), New PointF(-36.41631!, -20.31386!), New PointF(-36.58747!, -28.94695!), New PointF(-43.31364!, -32.61136!), New PointF(-48.54472!, -38.60585!), New PointF(-51.05606!, -46.25541!), New PointF(-53.45113!, -53.55067!), New PointF(-52.96172!, -61.09972!), New PointF(-50.21263!, -67.66707!), New PointF(-57.82102!, -70.42898!), New PointF(-64.13468!, -76.0771!), New PointF(-67.56145!, -83.88762!), New PointF(-71.26478!, -92.32848!), New PointF(-70.82649!, -101.5402!), New PointF(-67.1338!, -109.2484!), New PointF(-84.25352!, -122.7242!), New PointF(-88.36358!, -147.4162!), New PointF(-75.92418!, -165.7541!), New PointF(-65.98307!, -180.4092!), New PointF(-48.36335!, -186.744!), New PointF(-32.07899!, -183.031!), New PointF(-29.49161!, -188.3885!), New PointF(-25.42158!, -193.0372!), New PointF(-20.02608!, -196.344!), New PointF(-13.74141!, -200.1959!), New PointF(-6.650793!, -201.6192!), New PointF(0.1505585!, -200.8768!), New PointF(0.0!, 0.0!)}
                Dim ShapeNodeTypes() As String = {"EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "EndPoint"}
                Dim NodeSnaps() As String = {"", "", "", "", "", "", "AN", "", "", "", "", "", "AN", "", "", "", "", "", "AN", "", "", "", "", "", "AN", "", "", "", "", "", "AN", ""}
                MakeGeneralShape(Point1, Point2, PathBeingCreated, ShapePoints, ShapeNodeTypes, 200, ShapeBeingCreated, TypeOfShape, NodeSnaps)
                Return

            Case "CreatingCloud9"
                ' This table has 26 points, eight curved segments and then the straight closing
                ' run from the end point near (0.1,−208.1). Its "AN" snaps are at 6, 12, 18 and
                ' 24.
                Dim ShapePoints() As PointF = {New PointF(0.0!, 0.0!), New PointF(-10.91389!, 4.109627!), New PointF(-23.60782!, 2.900939!), New PointF(-33.83898!, -4.349454!), New PointF(-44.15197!, -11.65788!), New PointF(-49.50227!, -23.36155!), New PointF(-49.14891!, -35.11496!), New PointF(-68.6841!, -35.72409!), New PointF(-85.87724!, -49.24328!), New PointF(-90.3936!, -68.95876!), New PointF(-94.7914!, -88.15669!), New PointF(-85.81027!, -107.2977!), New PointF(-69.57326!, -116.6199!), New PointF(-74.30985!, -128.2854!), New PointF(-73.52025!, -142.0006!), New PointF(-66.27987!, -153.484!), New PointF(-58.79973!, -165.3476!), New PointF(-46.20215!, -172.0257!), New PointF(-33.16687!, -172.4579!), New PointF(-35.56986!, -181.7376!), New PointF(-33.17334!, -192.173!), New PointF(-25.90385!, -199.6947!), New PointF(-18.91308!, -206.9279!), New PointF(-9.07571!, -209.749!), New PointF(0.09151259!, -208.0764!), New PointF(0.0!, 0.0!)}
                Dim ShapeNodeTypes() As String = {"EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "EndPoint"}
                Dim NodeSnaps() As String = {"", "", "", "", "", "", "AN", "", "", "", "", "", "AN", "", "", "", "", "", "AN", "", "", "", "", "", "AN", ""}
                MakeGeneralShape(Point1, Point2, PathBeingCreated, ShapePoints, ShapeNodeTypes, 200, ShapeBeingCreated, TypeOfShape, NodeSnaps)
                Return

            Case "CreatingHypotrochoid"
                ' ToArray makes a new array, so translating it below does not move the points kept
                ' in Spirograph.
                Dim ShapePoints() As PointF = MyTopForm.Spirograph.ToArray
                ' Dim arr(n − 1) gives n entries, one per point. ShapePoints.Count is the LINQ
                ' count of the array, which equals its Length.
                Dim ShapeNodeTypes(ShapePoints.Count - 1) As String
                ' These entries are Nothing, not "", because the array is only sized, never
                ' filled.
                Dim NodeSnaps(ShapePoints.Count - 1) As String
                ' Every sample is an EndPoint, so consecutive samples join directly, as in the
                ' first kite, with no control points between them.
                For I = 0 To ShapePoints.Count - 1
                    ShapeNodeTypes(I) = "EndPoint"
                Next
                Dim MyMatrix = New Matrix
                ' Shifts the curve so that its first point is at the origin, where the preset
                ' tables also start.
                MyMatrix.Translate(-ShapePoints(0).X, -ShapePoints(0).Y)
                ' TransformPoints shifts the array in place. If the first point is (120,40), every
                ' point moves by (−120,−40) and the first lands on (0,0).
                MyMatrix.TransformPoints(ShapePoints)
                ' The size passed is 200 whatever the curve's extent, as for most presets.
                MakeGeneralShape(Point1, Point2, PathBeingCreated, ShapePoints, ShapeNodeTypes, 200, ShapeBeingCreated, TypeOfShape, NodeSnaps)
                Return


            ' The user shapes are searched only after every built-in name has failed to match. So
            ' a user shape whose name equals a built-in one, such as "Heart", is never reached.
            Case Else
                ' ShapeFields gets a value here only so that it is assigned before the loop. It is
                ' replaced on the first pass, and read after the loop only when a match was found.
                Dim ShapeFields = Split("", ";")
                Dim UserShapeFound = False
                ' Each user shape is stored as "name;points;types;snaps". The first entry whose
                ' name, prefixed with "Creating", equals TypeOfShape wins, so later duplicates are
                ' never used. If nothing matches, nothing is drawn and the object is left
                ' unchanged.
                For I = 0 To UserDefinedShapes.MyShapes.Count - 1
                    ' A name containing ';' would split into extra fields and shift the points,
                    ' types and snaps along by one field each.
                    ShapeFields = Split(UserDefinedShapes.MyShapes(I), ";")
                    ' The stored name goes through the same "Closed" removal as TypeOfShape. A
                    ' stored "ClosedBlob" becomes "CreatingBlob", so it matches both
                    ' "CreatingBlob" and "CreatingClosedBlob".
                    If Replace("Creating" & ShapeFields(0), "Closed", "") = TypeOfShape Then
                        UserShapeFound = True
                        ' Leaving at the first match keeps ShapeFields holding that entry's fields
                        ' for the code below.
                        Exit For
                    End If
                Next
                ' With no match, nothing below runs, and neither the preview path nor
                ' MyCurrentGraphObject is changed.
                If UserShapeFound Then
                    Dim MyTempList As New List(Of PointF)
                    ' Points are stored as a flat x:y:x:y list. The entry must have at least four
                    ' ';' fields, otherwise ShapeFields(1) through ShapeFields(3) are out of range.
                    Dim TempArray() = Split(ShapeFields(1), ":")
                    ' Stepping by 2 up to Length − 2 pairs the values and ignores a lone trailing
                    ' value. "10:-20:30" gives just (10,−20), and so does "10:-20:" with its empty
                    ' last field.
                    For I = 0 To TempArray.Length - 2 Step 2
                        ' CSng reads the text using the current culture and throws on text it
                        ' cannot convert. The radius scan below uses Val, which only accepts '.'
                        ' as the decimal sign, so the two parse the same text only when it uses
                        ' '.'.
                        MyTempList.Add(New PointF(CSng(TempArray(I)), CSng(TempArray(I + 1))))
                    Next
                    Dim NewNodeTypesList As New List(Of String)
                    ' Types and snaps are taken field by field, empty fields included. Their
                    ' counts are not compared with the number of points, so MakeGeneralShape
                    ' receives whatever lengths the stored entry has.
                    Dim NewNodeTypes() = Split(ShapeFields(2), ":")
                    For I = 0 To NewNodeTypes.Length - 1
                        NewNodeTypesList.Add(NewNodeTypes(I))
                    Next
                    Dim NewNodeSnapsList As New List(Of String)
                    Dim NewNodeSnaps() = Split(ShapeFields(3), ":")
                    For I = 0 To NewNodeSnaps.Length - 1
                        NewNodeSnapsList.Add(NewNodeSnaps(I))
                    Next

                    ' The radius handed on is the largest −Y among the stored points. For points
                    ' reaching Y = −250 it is 250. Because ShapeRadius is an Integer the value is
                    ' rounded half to even, so 199.5 and 200.5 both give 200.
                    For I = 0 To TempArray.Length - 2 Step 2
                        ' Val stops at the first character it cannot read and gives 0 for text
                        ' with no number, so such a field never raises the radius. The scan walks
                        ' TempArray with the same step as the point loop, so it looks at exactly
                        ' the Y values that became points.
                        If -Val(TempArray(I + 1)) > ShapeRadius Then ShapeRadius = -Val(TempArray(I + 1))
                    Next
                    ' If no point has a negative Y the scan leaves 0, and 200 is used instead, the
                    ' same value most presets pass.
                    If ShapeRadius <= 0 Then
                        ' Stored points whose Y values are all zero or positive would otherwise
                        ' give 0. This line catches that case.
                        ShapeRadius = 200
                    End If

                    ' The point, type and snap arrays are built fresh from the stored text. The
                    ' radius is the one worked out above, unlike the presets, which pass a fixed
                    ' 200 or 300.
                    MakeGeneralShape(Point1, Point2, PathBeingCreated, MyTempList.ToArray, NewNodeTypesList.ToArray, ShapeRadius, ShapeBeingCreated, TypeOfShape, NewNodeSnapsList.ToArray)
                End If

        End Select

    End Sub

End Class
