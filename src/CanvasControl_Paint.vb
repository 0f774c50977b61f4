' Cuts and splits embroidery graphics held in GraphicOject lists. SplitCurves and
' SplitCurvesAndRemoveLineSegment break one graphic at a point index into two graphics that share
' that point, and trim the manual satin children in step. SplitBezierInTwo passes the segment that
' ends at an end-point handle to SplitThisCurveInTwo or SplitThisLineInTwo.
' JustReturnPointsInsideGraphic and JustReturnPointsOutsideGraphic build a GDI+ region from a
' bounding graphic. They then choose a polyline or curve routine, depending on whether the graphic
' to be cut has any non-EndPoint types. PathPoints, PointTypes and NodeSnaps are kept the same
' length and indexed together throughout.
Imports EmbroideryWare

Partial Public Class CanvasControl
  Inherits UserControl


  ''' <summary>
  ''' Splits a curve according to the manual split of a bezier curve.
  ''' </summary>
  ''' <param name="CurveHandle">The curve segement of the bezier handle.  See the Function CurveSegementOfBezierCurveHandle.</param>
  ''' <param name="GraphicIndex">Index to the graphic you wish to split.</param>
  ''' <remarks>
  ''' The primary function to split graphics manually.  For example soft satin columns or line types.
  ''' </remarks>
  Sub SplitCurves(ByVal CurveHandle As Integer, ByVal GraphicIndex As Integer, ByRef LocalGraphicObjects As List(Of GraphicOject))
    Dim TempGraphic As GraphicOject
    Dim i As Integer
    Dim NumberOfBezierPoints As Integer

    TempGraphic = New GraphicOject
    ' Closed is cleared on the original before it is copied, so both halves come out open.
    LocalGraphicObjects(GraphicIndex).Closed = False
    TempGraphic = CopyClass(LocalGraphicObjects(GraphicIndex))
    With TempGraphic
      ' The copy becomes the second half: dropping the first CurveHandle entries of all three
      ' parallel lists leaves original indices CurveHandle to the end. With seven points E C C E C
      ' C E and CurveHandle 3, the copy keeps original points 3 to 6.
      .PathPoints.RemoveRange(0, CurveHandle)
      .PointTypes.RemoveRange(0, CurveHandle)
      .NodeSnaps.RemoveRange(0, CurveHandle)
    End With
    ' Manual satin or line columns carry two child graphics trimmed with the same indices as the
    ' parent, so each child must hold as many entries as the parent or RemoveRange throws.
    If IsSatinOrLineColumns(TempGraphic) And TempGraphic.SatinManual Then
      For i = 0 To 1
        With TempGraphic.ChildGraphic(i)
          .PathPoints.RemoveRange(0, CurveHandle)
          .PointTypes.RemoveRange(0, CurveHandle)
          .NodeSnaps.RemoveRange(0, CurveHandle)
        End With
      Next
    End If

    TempGraphic.GroupGUID = Guid.Empty
    ' The copy is appended at the end of the list, so GraphicIndex still addresses the original
    ' below and Last addresses the new half.
    LocalGraphicObjects.Add(CopyClass(TempGraphic))

    LocalGraphicObjects.Last.InitializeNonSerialiableComponents()
    For Each Child As GraphicOject In LocalGraphicObjects.Last.ChildGraphic
      Child.InitializeNonSerialiableComponents()
    Next
    SetGraphicUpdateFlags(LocalGraphicObjects.Last)
    ' ID is set from GraphicIndex plus 1.01, not from the new list position.
    LocalGraphicObjects.Last.ID = GraphicIndex + 1.01

    ' The count comes from the untrimmed original. Removing Count - CurveHandle - 1 entries from
    ' CurveHandle + 1 keeps indices 0 to CurveHandle; in the seven-point example three go and
    ' points 0 to 3 stay, so point 3 ends the first half and starts the second.
    NumberOfBezierPoints = LocalGraphicObjects(GraphicIndex).PathPoints.Count


    LocalGraphicObjects(GraphicIndex).PathPoints.RemoveRange(CurveHandle + 1, NumberOfBezierPoints - CurveHandle - 1)
    LocalGraphicObjects(GraphicIndex).PointTypes.RemoveRange(CurveHandle + 1, NumberOfBezierPoints - CurveHandle - 1)
    LocalGraphicObjects(GraphicIndex).NodeSnaps.RemoveRange(CurveHandle + 1, NumberOfBezierPoints - CurveHandle - 1)
    ' Children are trimmed with the parent's count, so they must hold the same number of entries.
    If IsSatinOrLineColumns(LocalGraphicObjects(GraphicIndex)) And LocalGraphicObjects(GraphicIndex).SatinManual Then
      For i = 0 To 1
        With LocalGraphicObjects(GraphicIndex).ChildGraphic(i)
          .PathPoints.RemoveRange(CurveHandle + 1, NumberOfBezierPoints - CurveHandle - 1)
          .PointTypes.RemoveRange(CurveHandle + 1, NumberOfBezierPoints - CurveHandle - 1)
          .NodeSnaps.RemoveRange(CurveHandle + 1, NumberOfBezierPoints - CurveHandle - 1)
        End With
      Next
    End If

    SetGraphicUpdateFlags(LocalGraphicObjects(GraphicIndex))
    LocalGraphicObjects(GraphicIndex).GroupGUID = Guid.Empty
  End Sub

  ''' <summary>
  ''' Splits the graphic at CurveIndex the same way as SplitCurves: the appended copy keeps points
  ''' CurveHandle onward and the original keeps points 0 to CurveHandle. Unlike SplitCurves it
  ''' leaves Closed and the original's ID unchanged. Each half gets a fresh TempGuid, returned
  ''' through FirstGuid for the original and SecondGuid for the appended half.
  ''' </summary>
  Sub SplitCurvesAndRemoveLineSegment(ByVal CurveHandle As Integer, ByVal CurveIndex As Integer, ByRef FirstGuid As Guid, ByRef SecondGuid As Guid, ByRef LocalGraphicObjects As List(Of GraphicOject))
    Dim TempGraphic As GraphicOject
    Dim i As Integer
    Dim NumberOfBezierPoints As Integer

    TempGraphic = New GraphicOject
    ' GroupGUID is cleared before copying, so the copy inherits the empty guid too.
    LocalGraphicObjects(CurveIndex).GroupGUID = Guid.Empty
    TempGraphic = CopyClass(LocalGraphicObjects(CurveIndex))
    With TempGraphic
      .PathPoints.RemoveRange(0, CurveHandle)
      .PointTypes.RemoveRange(0, CurveHandle)
      .NodeSnaps.RemoveRange(0, CurveHandle)
    End With
    If IsSatinOrLineColumns(TempGraphic) And TempGraphic.SatinManual Then
      For i = 0 To 1
        With TempGraphic.ChildGraphic(i)
          .PathPoints.RemoveRange(0, CurveHandle)
          .PointTypes.RemoveRange(0, CurveHandle)
          .NodeSnaps.RemoveRange(0, CurveHandle)
        End With
      Next
    End If

    ' Appended at the end, so CurveIndex still refers to the original half.
    LocalGraphicObjects.Add(CopyClass(TempGraphic))

    LocalGraphicObjects.Last.InitializeNonSerialiableComponents()
    For Each Child As GraphicOject In LocalGraphicObjects.Last.ChildGraphic
      Child.InitializeNonSerialiableComponents()
    Next
    ' The appended half is tagged first; SecondGuid receives its guid through CopyBySerialization.
    LocalGraphicObjects.Last.TempGuid = Guid.NewGuid
    SecondGuid = CopyBySerialization(LocalGraphicObjects.Last.TempGuid)
    SetGraphicUpdateFlags(LocalGraphicObjects.Last)
    LocalGraphicObjects.Last.ID = CurveIndex + 1.01

    ' Read after the append but from the untrimmed original, so the removal below leaves indices 0
    ' to CurveHandle.
    NumberOfBezierPoints = LocalGraphicObjects(CurveIndex).PathPoints.Count


    LocalGraphicObjects(CurveIndex).PathPoints.RemoveRange(CurveHandle + 1, NumberOfBezierPoints - CurveHandle - 1)
    LocalGraphicObjects(CurveIndex).PointTypes.RemoveRange(CurveHandle + 1, NumberOfBezierPoints - CurveHandle - 1)
    LocalGraphicObjects(CurveIndex).NodeSnaps.RemoveRange(CurveHandle + 1, NumberOfBezierPoints - CurveHandle - 1)
    If IsSatinOrLineColumns(LocalGraphicObjects(CurveIndex)) And LocalGraphicObjects(CurveIndex).SatinManual Then
      For i = 0 To 1
        With LocalGraphicObjects(CurveIndex).ChildGraphic(i)
          .PathPoints.RemoveRange(CurveHandle + 1, NumberOfBezierPoints - CurveHandle - 1)
          .PointTypes.RemoveRange(CurveHandle + 1, NumberOfBezierPoints - CurveHandle - 1)
          .NodeSnaps.RemoveRange(CurveHandle + 1, NumberOfBezierPoints - CurveHandle - 1)
        End With
      Next
    End If
    ' The original half is tagged last and reported through FirstGuid.
    LocalGraphicObjects(CurveIndex).TempGuid = Guid.NewGuid
    FirstGuid = CopyBySerialization(LocalGraphicObjects(CurveIndex).TempGuid)
    SetGraphicUpdateFlags(LocalGraphicObjects(CurveIndex))
  End Sub


  ''' <summary>
  ''' Returns True as soon as any listed flag is set or the stitch line type is the string
  ''' EmbroideryFont; Result is never changed, so every other graphic gives False.
  ''' </summary>
  Function IsChildrenEmbeddedObject(Graphic As GraphicOject) As Boolean
    Dim Result As Boolean = False
    If Graphic.IsAdded Then Return True
    If Graphic.IsHole Then Return True
    If Graphic.IsSectionStartPath Then Return True
    If Graphic.IsUnderlay Then Return True
    If Graphic.IsEndPath Then Return True
    If Graphic.IsEmboss Then Return True
    If Graphic.IsShapeCurve Then Return True
    If Graphic.IsIntersection Then Return True
    If Graphic.IsSatinShapeCurve Then Return True
    If Graphic.TypeOfStichLine = "EmbroideryFont" Then Return True
    Return Result
  End Function


  ''' <summary>
  ''' Works on MyGraphicObjects(ParentCurve), or on its child ChildCurve when IsChildCurve is True,
  ''' and only if the parent is selected, is not a construction line and the handle is an end point.
  ''' Ratio is passed unchanged to the split helper.
  ''' </summary>
  Sub SplitBezierInTwo(ByVal Ratio As Single,
                       ByRef ParentCurve As Integer,
                       ByRef ChildCurve As Integer,
                       ByRef CurveHandle As Integer,
                       ByRef IsChildCurve As Boolean)
    Dim ParentGraphic As GraphicOject
    Dim GraphicToBeSplit As GraphicOject

    ParentGraphic = MyGraphicObjects(ParentCurve)
    If IsChildCurve Then
      GraphicToBeSplit = ParentGraphic.ChildGraphic(ChildCurve)
    Else
      GraphicToBeSplit = ParentGraphic
    End If


    If ParentGraphic.Selected And Not ParentGraphic.ConstructionLine And GraphicToBeSplit.PointTypes(CurveHandle) = "EndPoint" Then
      ' From index 3 up, the four entries ending at the handle are checked for the EndPoint,
      ' ControlPoint, ControlPoint, EndPoint pattern of a cubic segment. Types E C C E with handle
      ' 3 go to SplitThisCurveInTwo; E E E E with handle 3 go to SplitThisLineInTwo.
      If CurveHandle >= 3 Then
        ' Update flags go on the parent even when a child is the one being split.
        SetGraphicUpdateFlags(ParentGraphic)
        If GraphicToBeSplit.PointTypes(CurveHandle) = "EndPoint" And GraphicToBeSplit.PointTypes(CurveHandle - 1) = "ControlPoint" And GraphicToBeSplit.PointTypes(CurveHandle - 2) = "ControlPoint" And GraphicToBeSplit.PointTypes(CurveHandle - 3) = "EndPoint" Then
          SplitThisCurveInTwo(GraphicToBeSplit, CurveHandle, Ratio)
          ' CurveHandle is ByRef, so the caller sees it moved on by 3 after a curve split and by 1
          ' after a line split, which keeps it on the same end point if the helper inserts that
          ' many entries before it.
          CurveHandle = CurveHandle + 3
        Else
          SplitThisLineInTwo(GraphicToBeSplit, CurveHandle, Ratio)
          CurveHandle = CurveHandle + 1
        End If
      ElseIf CurveHandle >= 1 Then
        SetGraphicUpdateFlags(ParentGraphic)
        SplitThisLineInTwo(GraphicToBeSplit, CurveHandle, Ratio)
        CurveHandle = CurveHandle + 1
      End If
    End If

  End Sub

  ''' <summary>
  ''' Routes the cut: if every PointTypes entry of GraphicToBeCut is EndPoint the polyline routine
  ''' runs, otherwise the curve routine.
  ''' </summary>
  Sub JustReturnPointsInsideGraphic(ByRef BoundingGraphic As GraphicOject, ByRef GraphicToBeCut As GraphicOject)
    Dim ContinueWithCurves As Boolean
    Dim i As Integer

    ' A bounding graphic with two or fewer points encloses no area, so the user is told and the
    ' graphic to be cut is left untouched.
    If BoundingGraphic.PathPoints.Count <= 2 Then
      MsgBox("Cannot create a region cut with a two point graphic.")
      Exit Sub
    End If

    ContinueWithCurves = False
    ' One non-EndPoint entry is enough to choose the curve route; an empty PointTypes list selects
    ' the line route.
    For i = 0 To GraphicToBeCut.PointTypes.Count - 1
      If GraphicToBeCut.PointTypes(i) <> "EndPoint" Then
        ContinueWithCurves = True
        Exit For
      End If
    Next
    If ContinueWithCurves Then
      ReturnPointsInsideGraphicWithCurves(BoundingGraphic, GraphicToBeCut)
    Else
      ReturnPointsInsideGraphicWithLines(BoundingGraphic, GraphicToBeCut)
    End If
  End Sub

  ''' <summary>
  ''' Same validation and routing as JustReturnPointsInsideGraphic, but for the outside routines.
  ''' </summary>
  Sub JustReturnPointsOutsideGraphic(ByRef BoundingGraphic As GraphicOject, ByRef GraphicToBeCut As GraphicOject)
    Dim ContinueWithCurves As Boolean
    Dim i As Integer

    If BoundingGraphic.PathPoints.Count <= 2 Then
      MsgBox("Cannot create a region cut with a two point graphic.")
      Exit Sub
    End If

    ContinueWithCurves = False
    For i = 0 To GraphicToBeCut.PointTypes.Count - 1
      If GraphicToBeCut.PointTypes(i) <> "EndPoint" Then
        ContinueWithCurves = True
        Exit For
      End If
    Next
    If ContinueWithCurves Then
      ReturnPointsOutsideGraphicWithCurves(BoundingGraphic, GraphicToBeCut)
    Else
      ReturnPointsOutsideGraphicWithLines(BoundingGraphic, GraphicToBeCut)
    End If
  End Sub

  ''' <summary>
  ''' Keeps the parts of a polyline inside the bounding graphic, adding approximate crossing points.
  ''' For points A outside, B inside, C inside, D outside the result is S1, B, C, S2: S1 is the
  ''' first inside sample from A toward B, S2 the first inside sample from D toward C. Separate
  ''' inside stretches go into one list, so they come out joined in a single path.
  ''' </summary>
  Sub ReturnPointsInsideGraphicWithLines(ByRef BoundingGraphic As GraphicOject, ByRef GraphicToBeCut As GraphicOject)
    Dim i As Integer
    Dim Distance As Single

    Dim PointIsInside As Boolean = False
    Dim PointIsOutside As Boolean = False

    Dim OrginalPoint As PointF
    Dim DistanceBetweenPoints As Single
    Dim TempPoint As PointF
    Dim TempPoint2 As PointF

    Dim BoundingRegion As Region
    Dim GraphicToBeCutCopy As GraphicOject
    Dim PathPointsOnCurve As New List(Of PointF)
    Dim w As Integer

    ' The bounding graphic is copied before RemoveAnchors and CreatePaths, and the copy's
    ' flattened main path becomes the region used for IsVisible tests.
    GraphicToBeCutCopy = CopyClass(BoundingGraphic)
    RemoveAnchors(GraphicToBeCutCopy)
    CreatePaths(GraphicToBeCutCopy)
    BoundingRegion = New Region(GraphicToBeCutCopy.MainPathFlattened)

    ' OrginalPoint holds the previous point, and the two flags record which side it lay on.
    For w = 0 To GraphicToBeCut.PathPoints.Count - 1
      TempPoint = GraphicToBeCut.PathPoints(w)
      If BoundingRegion.IsVisible(TempPoint) Then
        If PointIsOutside Then
          DistanceBetweenPoints = DistanceTwoPoints(TempPoint, OrginalPoint)
          ' Distance steps one unit at a time from 0 up to the gap length, so a crossing is found
          ' to within about one unit; a gap of 3.5 is sampled at 0, 1, 2 and 3.
          For Distance = 0 To DistanceBetweenPoints
            TempPoint2 = ReturnPoint(OrginalPoint, Distance, TempPoint)
            If BoundingRegion.IsVisible(TempPoint2) Then
              PathPointsOnCurve.Add(New PointF(TempPoint2.X, TempPoint2.Y))
              PathPointsOnCurve.Add(New PointF(TempPoint.X, TempPoint.Y))
              Exit For
            End If
          Next
          PointIsOutside = False
        Else
          PathPointsOnCurve.Add(New PointF(TempPoint.X, TempPoint.Y))
        End If
        PointIsInside = True
        OrginalPoint = New PointF(TempPoint.X, TempPoint.Y)
      Else
        If PointIsInside Then
          DistanceBetweenPoints = DistanceTwoPoints(TempPoint, OrginalPoint)
          For Distance = 0 To DistanceBetweenPoints
            ' On leaving, sampling starts at the outside point and moves toward the last inside
            ' point, so the first hit is the inside sample nearest the exit.
            TempPoint2 = ReturnPoint(TempPoint, Distance, OrginalPoint)
            If BoundingRegion.IsVisible(TempPoint2) Then
              PathPointsOnCurve.Add(New PointF(TempPoint2.X, TempPoint2.Y))
              Exit For
            End If
          Next
          PointIsInside = False
        End If
        PointIsOutside = True
        OrginalPoint = New PointF(TempPoint.X, TempPoint.Y)
      End If
    Next
    ' The region holds a GDI+ handle, so it is disposed once the walk ends.
    BoundingRegion.Dispose()

    GraphicToBeCut.PathPoints = CopyClass(PathPointsOnCurve)

    ' All results are straight ends, so PointTypes is refilled with EndPoint and NodeSnaps with
    ' fresh entries, one per point, keeping the three lists the same length as the split routines
    ' require.
    GraphicToBeCut.PointTypes.Clear()
    For i = 0 To PathPointsOnCurve.Count - 1
      GraphicToBeCut.PointTypes.Add("EndPoint")
    Next
    GraphicToBeCut.NodeSnaps.Clear()
    For i = 0 To PathPointsOnCurve.Count - 1
      GraphicToBeCut.NodeSnaps.Add(New NodeSnapsClass)
    Next

  End Sub

  ''' <summary>
  ''' Mirror of ReturnPointsInsideGraphicWithLines with every IsVisible test negated: outside points
  ''' are kept, and crossing samples are the first outside points found walking from an inside point
  ''' toward its outside neighbour.
  ''' </summary>
  Sub ReturnPointsOutsideGraphicWithLines(ByRef BoundingGraphic As GraphicOject, ByRef GraphicToBeCut As GraphicOject)
    Dim i As Integer
    Dim Distance As Single

    Dim PointIsInside As Boolean = False
    Dim PointIsOutside As Boolean = False

    Dim OrginalPoint As PointF
    Dim DistanceBetweenPoints As Single
    Dim TempPoint As PointF
    Dim TempPoint2 As PointF
    Dim BoundingRegion As Region
    Dim GraphicToBeCutCopy As GraphicOject
    Dim PathPointsOnCurve As New List(Of PointF)
    Dim w As Integer

    GraphicToBeCutCopy = CopyClass(BoundingGraphic)
    RemoveAnchors(GraphicToBeCutCopy)
    CreatePaths(GraphicToBeCutCopy)
    BoundingRegion = New Region(GraphicToBeCutCopy.MainPathFlattened)

    For w = 0 To GraphicToBeCut.PathPoints.Count - 1
      TempPoint = GraphicToBeCut.PathPoints(w)
      If Not BoundingRegion.IsVisible(TempPoint) Then
        If PointIsInside Then
          DistanceBetweenPoints = DistanceTwoPoints(TempPoint, OrginalPoint)
          For Distance = 0 To DistanceBetweenPoints
            TempPoint2 = ReturnPoint(OrginalPoint, Distance, TempPoint)
            If Not BoundingRegion.IsVisible(TempPoint2) Then
              PathPointsOnCurve.Add(New PointF(TempPoint2.X, TempPoint2.Y))
              PathPointsOnCurve.Add(New PointF(TempPoint.X, TempPoint.Y))
              Exit For
            End If
          Next
          PointIsInside = False
        Else
          PathPointsOnCurve.Add(New PointF(TempPoint.X, TempPoint.Y))
        End If
        PointIsOutside = True
        OrginalPoint = New PointF(TempPoint.X, TempPoint.Y)
      Else
        If PointIsOutside Then
          DistanceBetweenPoints = DistanceTwoPoints(TempPoint, OrginalPoint)
          For Distance = 0 To DistanceBetweenPoints
            TempPoint2 = ReturnPoint(TempPoint, Distance, OrginalPoint)
            If Not BoundingRegion.IsVisible(TempPoint2) Then
              PathPointsOnCurve.Add(New PointF(TempPoint2.X, TempPoint2.Y))
              Exit For
            End If
          Next
          PointIsOutside = False
        End If
        PointIsInside = True
        OrginalPoint = New PointF(TempPoint.X, TempPoint.Y)
      End If
    Next
    BoundingRegion.Dispose()

    GraphicToBeCut.PathPoints = CopyClass(PathPointsOnCurve)

    GraphicToBeCut.PointTypes.Clear()
    For i = 0 To PathPointsOnCurve.Count - 1
      GraphicToBeCut.PointTypes.Add("EndPoint")
    Next
    GraphicToBeCut.NodeSnaps.Clear()
    For i = 0 To PathPointsOnCurve.Count - 1
      GraphicToBeCut.NodeSnaps.Add(New NodeSnapsClass)
    Next

  End Sub


  ''' <summary>
  ''' Walks the flattened curve instead of the stored points. The curve is flattened with tolerance
  ''' 0.1, measured with DistanceOfACurve and sampled at each whole unit of length. At each change
  ''' between inside and outside, FindPointAlongCurve gets the first sample on the new side; no
  ''' points are removed directly here.
  ''' </summary>
  Sub ReturnPointsInsideGraphicWithCurves(ByRef BoundingGraphic As GraphicOject, ByRef GraphicToBeCut As GraphicOject)
    Dim PointIsInside As Boolean = False
    Dim BoundingRegion As Region
    Dim GraphicToBeCutCopy As GraphicOject
    Dim PathPointsOnCurve As New List(Of PointF)
    Dim w As Integer
    Dim Distance As Single

    GraphicToBeCutCopy = CopyClass(BoundingGraphic)
    RemoveAnchors(GraphicToBeCutCopy)
    CreatePaths(GraphicToBeCutCopy)
    BoundingRegion = New Region(GraphicToBeCutCopy.MainPathFlattened)

    PathPointsOnCurve = FlattenPathPointsNow(GraphicToBeCut, 0.1)

    Dim CurveDistance As Single = DistanceOfACurve(PathPointsOnCurve)
    Dim TempPoint4 As PointF

    PointIsInside = False
    For Distance = 0 To CurveDistance
      ReturnPoint(Distance, PathPointsOnCurve, TempPoint4)
      If BoundingRegion.IsVisible(TempPoint4) Then
        ' PointIsInside starts False, so a curve beginning inside the region triggers a call at
        ' Distance 0.
        If Not PointIsInside Then
          PointIsInside = True
          Call FindPointAlongCurve(GraphicToBeCut, 0, TempPoint4)
        End If
      Else
        If PointIsInside Then
          PointIsInside = False
          Call FindPointAlongCurve(GraphicToBeCut, 0, TempPoint4)
        End If
      End If

    Next

    ' NodeSnaps is rebuilt to one entry per path point as they stand after the calls, then the
    ' undo buffer is updated.
    GraphicToBeCut.NodeSnaps.Clear()
    For w = 0 To GraphicToBeCut.PathPoints.Count - 1
      GraphicToBeCut.NodeSnaps.Add(New NodeSnapsClass)
    Next
    BoundingRegion.Dispose()
    UpdateUndoBuffer(True, False)
  End Sub


  ''' <summary>
  ''' Calls FindPointAlongCurve at the same crossings as ReturnPointsInsideGraphicWithCurves,
  ''' including Distance 0 when the curve starts inside; only the order of the branches differs.
  ''' </summary>
  Sub ReturnPointsOutsideGraphicWithCurves(ByRef BoundingGraphic As GraphicOject, ByRef GraphicToBeCut As GraphicOject)
    Dim PointIsInside As Boolean = False
    Dim BoundingRegion As Region
    Dim GraphicToBeCutCopy As GraphicOject
    Dim PathPointsOnCurve As New List(Of PointF)
    Dim w As Integer
    Dim Distance As Single

    GraphicToBeCutCopy = CopyClass(BoundingGraphic)
    RemoveAnchors(GraphicToBeCutCopy)
    CreatePaths(GraphicToBeCutCopy)
    BoundingRegion = New Region(GraphicToBeCutCopy.MainPathFlattened)

    PathPointsOnCurve = FlattenPathPointsNow(GraphicToBeCut, 0.1)

    Dim CurveDistance As Single = DistanceOfACurve(PathPointsOnCurve)
    Dim TempPoint4 As PointF

    For Distance = 0 To CurveDistance
      ReturnPoint(Distance, PathPointsOnCurve, TempPoint4)
      If Not BoundingRegion.IsVisible(TempPoint4) Then
        If PointIsInside Then
          PointIsInside = False
          Call FindPointAlongCurve(GraphicToBeCut, 0, TempPoint4)
        End If
      Else
        If Not PointIsInside Then
          PointIsInside = True
          Call FindPointAlongCurve(GraphicToBeCut, 0, TempPoint4)
        End If
      End If

    Next

    ' As in the inside version, NodeSnaps is rebuilt to match PathPoints before the undo buffer is
    ' updated.
    GraphicToBeCut.NodeSnaps.Clear()
    For w = 0 To GraphicToBeCut.PathPoints.Count - 1
      GraphicToBeCut.NodeSnaps.Add(New NodeSnapsClass)
    Next
    BoundingRegion.Dispose()
    UpdateUndoBuffer(True, False)

  End Sub

End Class
