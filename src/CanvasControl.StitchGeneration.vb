Imports System.Drawing.Drawing2D
Imports EmbroideryWare

Partial Public Class CanvasControl
    Inherits System.Windows.Forms.UserControl

#Region "Stitch generation"

    ''' <summary>
    ''' One generator for the random choices of the stitch types (random splits, random feather),
    ''' kept so that two calls in the same tick do not give the same sequence.
    ''' </summary>
    Private StitchesRandom As New Random

    ''' <summary>
    ''' Rebuilds Graphic.StichLinePoints and Graphic.StitchLineInfo (one StitchPointProperties per
    ''' stitch point) from the graphic's path for its TypeOfStichLine. Construction and Image objects
    ''' get no stitches. EmbroideryFont, ObjectsChildren, Object, ObjectPattern, Lettering,
    ''' EnvelopeLettering and Cutwork get none of their own either: their children are stitched and
    ''' the parent holds the children's stitches in order, each with the child's colour, so that the
    ''' exporters, the simulator and the status bar read one list. Every other type is stitched from
    ''' its path, and then gets the user's underlay child at the front, the end path child at the end
    ''' and the lock stitches. PreviousGraphic is the object stitched before this one (or Nothing);
    ''' fills use its last stitch to find their first start path.
    ''' </summary>
    Public Sub UpdateStitches(Graphic As GraphicOject, PreviousGraphic As GraphicOject)
        Graphic.StichLinePoints = New List(Of PointF)
        Graphic.StitchLineInfo = New List(Of StitchPointProperties)
        Select Case Graphic.TypeOfStichLine
            Case "Construction", "Image"
                Exit Sub
            Case "EmbroideryFont", "ObjectsChildren"
                UpdateChildStitchesAndCollect(Graphic, Graphic.ChildGraphic, PreviousGraphic)
                ' A letter of a lettering set keeps its end offset in step with its stitches.
                If Graphic.TypeOfStichLine = "EmbroideryFont" Then SetMaxEndOffset(Graphic)
                Exit Sub
            Case "Object"
                CreateObjectStitches(Graphic)
                Exit Sub
            Case "ObjectPattern"
                CreateObjectPatternStitches(Graphic)
                Exit Sub
            Case "Lettering", "EnvelopeLettering"
                CreateLetteringStitches(Graphic)
                Exit Sub
            Case "Cutwork"
                CreateCutworkStitches(Graphic)
                Exit Sub
        End Select

        If Graphic.PathPoints.Count = 0 Then Exit Sub

        CreateStitchesForType(Graphic, PreviousGraphic)

        ' Stitches of a column or a line pattern that fall in a hole child are taken out, joined
        ' along the hole's edge when DrawConnectionPaths is set. The hole paths are rebuilt there,
        ' so the object's paths are flagged to be made again for the screen.
        Select Case Graphic.TypeOfStichLine
            Case "Satin", "LineSatins", "StitchPattern"
                If Graphic.StichLinePoints.Count > 0 And Graphic.ChildGraphic.Any(Function(ChildLine) ChildLine.IsHole And ChildLine.PathPoints.Count > 2) Then
                    MakeStitchLineInfoMatchPoints(Graphic)
                    JustReturnPointsOutsideGraphicWithLines(Graphic)
                    Graphic.PathNeedsUpdate = True
                End If
        End Select

        If Graphic.StichLinePoints.Count = 0 Then Exit Sub
        ' The user's underlay child goes in front of the stitches and the end path child after
        ' them, both before the locks so the locks sit on the real first and last stitches.
        AddUnderlay(Graphic)
        AddEndPath(Graphic)
        If Graphic.StichLinePoints.Count > 1 And (Graphic.LockAtStart Or Graphic.LockAtEnd) Then
            AddLockStiches(Graphic)
        End If
        MakeStitchLineInfoMatchPoints(Graphic)
    End Sub

    ''' <summary>
    ''' Builds the stitches of one object from its own path only: no underlay child, end path or
    ''' locks.
    ''' </summary>
    Private Sub CreateStitchesForType(Graphic As GraphicOject, PreviousGraphic As GraphicOject)
        Select Case Graphic.TypeOfStichLine
            Case "AsDrawnSingle", "AsDrawnDouble", "AsDrawnTriple", "AsDrawnQuad"
                CreateAsDrawnStitches(Graphic)
                If Graphic.StichLinePoints.Count > 0 Then AddStitchesForDoubleTripleQuad(Graphic, Graphic.TypeOfStichLine)
            Case "Single", "Double", "Triple", "Quad"
                CreateRunningStitches(Graphic, Graphic.StichLength)
                If Graphic.StichLinePoints.Count > 0 Then AddStitchesForDoubleTripleQuad(Graphic, Graphic.TypeOfStichLine)
            Case "Jump"
                CreateJumpStitches(Graphic)
            Case "Chain"
                CreateChainStitches(Graphic)
            Case "Hand"
                CreateHandStitches(Graphic)
            Case "Wide"
                CreateWideStitches(Graphic)
            Case "Satin"
                CreateSatinStitches(Graphic)
            Case "LineSatins"
                CreateLineSatinStitches(Graphic)
            Case "Fill"
                CreateFillStitches(Graphic, PreviousGraphic)
            Case "FillPattern"
                CreateFillPatternStitches(Graphic)
            Case "MotifFill"
                CreateMotifFillStitches(Graphic)
            Case "StitchPattern"
                CreateStitchPatternStitches(Graphic)
            Case "StringArt"
                CreateStringArtStitches(Graphic)
            Case Else
                ' An unknown or empty type is stitched as a single line, so nothing drawn is left
                ' without stitches.
                CreateRunningStitches(Graphic, Graphic.StichLength)
        End Select
    End Sub

    ''' <summary>
    ''' Stitches every child (its path first when it is flagged or its stitches are empty) and
    ''' appends the children's stitches to Graphic in order. Hidden and construction children and
    ''' the shaping children (holes, shape curves, start paths...) add nothing.
    ''' </summary>
    Private Sub UpdateChildStitchesAndCollect(Graphic As GraphicOject, Children As List(Of GraphicOject), PreviousGraphic As GraphicOject)
        Dim PreviousChild As GraphicOject = PreviousGraphic
        For Each ChildLine As GraphicOject In Children
            If ChildLine.Hide Or ChildLine.TypeOfStichLine = "Construction" Or ChildLine.ConstructionLine Then Continue For
            If IsChildrenEmbeddedObject(ChildLine) And ChildLine.TypeOfStichLine <> "EmbroideryFont" Then Continue For
            UpdateOneChildStitches(ChildLine, PreviousChild)
            AppendStitches(Graphic, ChildLine)
            If ChildLine.StichLinePoints.Count > 0 Then PreviousChild = ChildLine
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds the path (satin rails and underlay layers are made there) and the stitches of a
    ''' child object, the same steps DrawPathAlreadyCreated takes for a top level object.
    ''' </summary>
    Private Sub UpdateOneChildStitches(ChildLine As GraphicOject, PreviousChild As GraphicOject)
        If IsNothing(ChildLine.MainPath) Then ChildLine.InitializeNonSerialiableComponents()
        If ChildLine.PathPoints.Count > 0 And ChildLine.TypeOfStichLine <> "EmbroideryFont" And ChildLine.TypeOfStichLine <> "ObjectsChildren" Then
            Try
                If ChildLine.PathNeedsUpdate Or ChildLine.StichLinePoints.Count = 0 Or IsSatinOrLineColumns(ChildLine) Then
                    PadNodeSnapsAndPointTypes(ChildLine)
                    UpdateMainPath(ChildLine, False)
                    ChildLine.PathNeedsUpdate = False
                End If
            Catch ex As Exception
            End Try
        End If
        UpdateStitches(ChildLine, PreviousChild)
        ChildLine.StitchesNeedUpdate = False
        ChildLine.StitchesPathNeedUpdate = True
    End Sub

    ''' <summary>
    ''' Appends Source's stitches to Target. Each point keeps its own properties (and so its colour);
    ''' a point without properties takes Source's colour.
    ''' </summary>
    Private Sub AppendStitches(Target As GraphicOject, Source As GraphicOject)
        For i As Integer = 0 To Source.StichLinePoints.Count - 1
            Target.StichLinePoints.Add(New PointF(Source.StichLinePoints(i).X, Source.StichLinePoints(i).Y))
            If i < Source.StitchLineInfo.Count Then
                Dim Info As StitchPointProperties = Source.StitchLineInfo(i)
                Target.StitchLineInfo.Add(New StitchPointProperties(-1, Info.StitchType, False, False, False, Info.AppliqueStep, Info.ColorNumber, Info.Comments))
            Else
                Target.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Source.AppliqueStep), Source.ColorNumber, Source.Comments))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Adds one stitch point with the default properties of Graphic.
    ''' </summary>
    Private Sub AddStitchPoint(Graphic As GraphicOject, MyPoint As PointF)
        Graphic.StichLinePoints.Add(New PointF(MyPoint.X, MyPoint.Y))
        Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))
    End Sub

    ''' <summary>
    ''' Adds one stitch point that belongs to a fill section.
    ''' </summary>
    Private Sub AddStitchPoint(Graphic As GraphicOject, MyPoint As PointF, SectionID As Integer, IsMiddle As Boolean, IsStart As Boolean, IsEnd As Boolean)
        Graphic.StichLinePoints.Add(New PointF(MyPoint.X, MyPoint.Y))
        Graphic.StitchLineInfo.Add(New StitchPointProperties(SectionID, 0, IsMiddle, IsStart, IsEnd, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))
    End Sub

    ''' <summary>
    ''' Adds MyPoint after the last stitch, with extra points on the way when the stitch would be
    ''' longer than MaxLength, so a connection never gives one long stitch.
    ''' </summary>
    Private Sub AddStitchPointWithSplits(Graphic As GraphicOject, MyPoint As PointF, MaxLength As Single, SectionID As Integer)
        If Graphic.StichLinePoints.Count > 0 And MaxLength > 0 Then
            Dim LastPoint As PointF = Graphic.StichLinePoints.Last
            Dim MyDistance As Single = DistanceTwoPoints(LastPoint, MyPoint)
            If MyDistance > MaxLength Then
                Dim NumberOfSplits As Integer = CInt(Math.Ceiling(MyDistance / MaxLength))
                For k As Integer = 1 To NumberOfSplits - 1
                    AddStitchPoint(Graphic, ReturnPoint(LastPoint, MyPoint, CSng(k / NumberOfSplits)), SectionID, False, False, False)
                Next
            End If
        End If
        AddStitchPoint(Graphic, MyPoint, SectionID, False, False, False)
    End Sub

    ''' <summary>
    ''' Splits every stitch longer than MaxLength into equal parts. Unlike AddStichesToLongLines the
    ''' new points copy the properties of the stitch's start point, so section numbers and colours
    ''' are kept.
    ''' </summary>
    Private Sub SplitLongStitchesKeepInfo(Graphic As GraphicOject, MaxLength As Single)
        If MaxLength <= 0 Or Graphic.StichLinePoints.Count < 2 Then Exit Sub
        MakeStitchLineInfoMatchPoints(Graphic)
        Dim NewPoints As New List(Of PointF)
        Dim NewInfo As New List(Of StitchPointProperties)
        NewPoints.Add(Graphic.StichLinePoints(0))
        NewInfo.Add(Graphic.StitchLineInfo(0))
        For i As Integer = 1 To Graphic.StichLinePoints.Count - 1
            Dim MyDistance As Single = DistanceTwoPoints(Graphic.StichLinePoints(i - 1), Graphic.StichLinePoints(i))
            If MyDistance > MaxLength Then
                Dim NumberOfSplits As Integer = CInt(Math.Ceiling(MyDistance / MaxLength))
                Dim Info As StitchPointProperties = Graphic.StitchLineInfo(i - 1)
                For k As Integer = 1 To NumberOfSplits - 1
                    NewPoints.Add(ReturnPoint(Graphic.StichLinePoints(i - 1), Graphic.StichLinePoints(i), CSng(k / NumberOfSplits)))
                    NewInfo.Add(New StitchPointProperties(Info.SectionID, Info.StitchType, False, False, False, Info.AppliqueStep, Info.ColorNumber, Info.Comments))
                Next
            End If
            NewPoints.Add(Graphic.StichLinePoints(i))
            NewInfo.Add(Graphic.StitchLineInfo(i))
        Next
        Graphic.StichLinePoints = NewPoints
        Graphic.StitchLineInfo = NewInfo
    End Sub

    ''' <summary>
    ''' StitchLineInfo must hold one entry per stitch point: surplus entries are dropped and missing
    ''' ones get the default properties.
    ''' </summary>
    Private Sub MakeStitchLineInfoMatchPoints(Graphic As GraphicOject)
        If Graphic.StitchLineInfo.Count > Graphic.StichLinePoints.Count Then
            Graphic.StitchLineInfo.RemoveRange(Graphic.StichLinePoints.Count, Graphic.StitchLineInfo.Count - Graphic.StichLinePoints.Count)
        End If
        Do While Graphic.StitchLineInfo.Count < Graphic.StichLinePoints.Count
            Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))
        Loop
    End Sub

    ''' <summary>
    ''' Reverses the stitch points and their properties together.
    ''' </summary>
    Private Sub ReverseStitches(Graphic As GraphicOject)
        MakeStitchLineInfoMatchPoints(Graphic)
        Graphic.StichLinePoints.Reverse()
        Graphic.StitchLineInfo.Reverse()
    End Sub

    ''' <summary>
    ''' Paths built by other code keep NodeSnaps and PointTypes in step with PathPoints. A path that
    ''' lacks some gets empty snaps and end points, so CreatePaths can read one per point.
    ''' </summary>
    Private Sub PadNodeSnapsAndPointTypes(Graphic As GraphicOject)
        Do While Graphic.NodeSnaps.Count < Graphic.PathPoints.Count
            Graphic.NodeSnaps.Add(New NodeSnapsClass)
        Loop
        Do While Graphic.PointTypes.Count < Graphic.PathPoints.Count
            Graphic.PointTypes.Add("EndPoint")
        Loop
    End Sub

#End Region

#Region "Flattening the path"

    ''' <summary>
    ''' The flatness used for stitching: CurveCloseness, or 0.25 when it is not set.
    ''' </summary>
    Private Function ReturnStitchFlatness(Graphic As GraphicOject) As Single
        If Graphic.CurveCloseness > 0 Then
            Return Graphic.CurveCloseness
        Else
            Return 0.25F
        End If
    End Function

    Private Function ReturnStitchPointType(Graphic As GraphicOject, Index As Integer) As String
        If Index < Graphic.PointTypes.Count Then
            If IsNothing(Graphic.PointTypes(Index)) Then Return "EndPoint"
            Return Graphic.PointTypes(Index)
        End If
        Return "EndPoint"
    End Function

    ''' <summary>
    ''' Splits the path into its drawn pieces, each flattened: a line between two path points, or a
    ''' Bezier curve EndPoint, ControlPoint, ControlPoint, EndPoint flattened with the graphic's
    ''' flatness. Every piece ends where the next one starts, so the drawn corners stay exact. A
    ''' closed path gets the closing line as its last piece.
    ''' </summary>
    Private Function ReturnFlattenedPieces(Graphic As GraphicOject, Closed As Boolean) As List(Of List(Of PointF))
        Dim Pieces As New List(Of List(Of PointF))
        Dim Flatness As Single = ReturnStitchFlatness(Graphic)
        Dim j As Integer = 0
        Do While j < Graphic.PathPoints.Count - 1
            If j + 3 < Graphic.PathPoints.Count AndAlso ReturnStitchPointType(Graphic, j + 1) = "ControlPoint" AndAlso ReturnStitchPointType(Graphic, j + 2) = "ControlPoint" Then
                Dim MyPath As New GraphicsPath
                MyPath.AddBezier(Graphic.PathPoints(j), Graphic.PathPoints(j + 1), Graphic.PathPoints(j + 2), Graphic.PathPoints(j + 3))
                MyPath.Flatten(New Matrix, Flatness)
                Pieces.Add(MyPath.PathPoints.ToList)
                MyPath.Dispose()
                j += 3
            ElseIf ReturnStitchPointType(Graphic, j + 1) = "ControlPoint" Or ReturnStitchPointType(Graphic, j) = "ControlPoint" Then
                ' A control point that is not part of a full curve is passed over.
                j += 1
            Else
                Dim MyLine As New List(Of PointF)
                MyLine.Add(New PointF(Graphic.PathPoints(j).X, Graphic.PathPoints(j).Y))
                MyLine.Add(New PointF(Graphic.PathPoints(j + 1).X, Graphic.PathPoints(j + 1).Y))
                Pieces.Add(MyLine)
                j += 1
            End If
        Loop
        If Closed And Pieces.Count > 0 Then
            Dim FirstPoint As PointF = Pieces(0)(0)
            Dim LastPoint As PointF = Pieces.Last.Last
            If DistanceTwoPoints(FirstPoint, LastPoint) > 0.01 Then
                Dim MyLine As New List(Of PointF)
                MyLine.Add(LastPoint)
                MyLine.Add(FirstPoint)
                Pieces.Add(MyLine)
            End If
        End If
        Return Pieces
    End Function

    ''' <summary>
    ''' The whole path as one flattened polyline. The figures of the flattened main path are split
    ''' with SplitupIntoManycurves and joined again; repeated points are dropped. A closed path ends
    ''' on its first point.
    ''' </summary>
    Private Function ReturnFlattenedPolyline(Graphic As GraphicOject, Closed As Boolean) As List(Of PointF)
        Dim MyPolyline As New List(Of PointF)
        If Graphic.PathPoints.Count = 0 Then Return MyPolyline
        If Graphic.PathPoints.Count = 1 Then
            MyPolyline.Add(Graphic.PathPoints(0))
            Return MyPolyline
        End If
        Dim TempGraphic As New GraphicOject
        TempGraphic.PathPoints = Graphic.PathPoints
        TempGraphic.PointTypes = New List(Of String)(Graphic.PointTypes)
        TempGraphic.NodeSnaps = New List(Of NodeSnapsClass)(Graphic.NodeSnaps)
        TempGraphic.TypeOfStichLine = "Single"
        PadNodeSnapsAndPointTypes(TempGraphic)
        CreatePaths(TempGraphic)
        If TempGraphic.MainPathFlattened.PointCount = 0 Then Return MyPolyline
        TempGraphic.MainPathFlattened.Flatten(New Matrix, ReturnStitchFlatness(Graphic))
        Dim MyFigures As New List(Of List(Of PointF))
        SplitupIntoManycurves(TempGraphic.MainPathFlattened, MyFigures)
        For Each MyFigure In MyFigures
            For Each MyPoint In MyFigure
                If MyPolyline.Count = 0 Then
                    MyPolyline.Add(MyPoint)
                ElseIf DistanceTwoPoints(MyPolyline.Last, MyPoint) > 0.001 Then
                    MyPolyline.Add(MyPoint)
                End If
            Next
        Next
        If Closed And MyPolyline.Count > 2 Then
            If DistanceTwoPoints(MyPolyline(0), MyPolyline.Last) > 0.01 Then MyPolyline.Add(MyPolyline(0))
        End If
        Return MyPolyline
    End Function

    ''' <summary>
    ''' The points of a polyline at equal steps no longer than StitchLength, the first and last
    ''' point included.
    ''' </summary>
    Private Function ReturnEvenlySpacedPoints(MyPolyline As List(Of PointF), StitchLength As Single) As List(Of PointF)
        Dim MyPoints As New List(Of PointF)
        If MyPolyline.Count = 0 Then Return MyPoints
        MyPoints.Add(MyPolyline(0))
        Dim TotalLength As Single = TotalPathLength(MyPolyline)
        If TotalLength <= 0 Then Return MyPoints
        If StitchLength <= 0 Then StitchLength = 25
        ' The small margin keeps a piece exactly one stitch long from being split in two by
        ' rounding.
        Dim NumberOfStitches As Integer = CInt(Math.Ceiling(TotalLength / StitchLength - 0.0001))
        If NumberOfStitches < 1 Then NumberOfStitches = 1
        Dim MyLengths As List(Of Single) = FlattenCurvePointsLengths(MyPolyline)
        Dim StepLength As Single = TotalLength / NumberOfStitches
        For k As Integer = 1 To NumberOfStitches - 1
            Dim MyPoint As New PointF
            If ReturnPoint(CSng(k * StepLength), MyPolyline, MyLengths, MyPoint) Then MyPoints.Add(MyPoint)
        Next
        MyPoints.Add(MyPolyline.Last)
        Return MyPoints
    End Function

    ''' <summary>
    ''' A running stitch along the pieces: each piece is split into equal stitches no longer than
    ''' StitchLength, and the piece ends (the drawn corners) are always stitched.
    ''' </summary>
    Private Function ReturnRunningStitchPoints(Pieces As List(Of List(Of PointF)), StitchLength As Single) As List(Of PointF)
        Dim MyPoints As New List(Of PointF)
        For Each Piece In Pieces
            Dim PiecePoints As List(Of PointF) = ReturnEvenlySpacedPoints(Piece, StitchLength)
            For Each MyPoint In PiecePoints
                If MyPoints.Count = 0 Then
                    MyPoints.Add(MyPoint)
                ElseIf DistanceTwoPoints(MyPoints.Last, MyPoint) > 0.01 Then
                    MyPoints.Add(MyPoint)
                End If
            Next
        Next
        Return MyPoints
    End Function

    ''' <summary>
    ''' Unit normal (to the left when walking from Point1 to Point2); (0,0) for a zero length.
    ''' </summary>
    Private Function ReturnStitchNormal(Point1 As PointF, Point2 As PointF) As PointF
        Dim MyLength As Single = DistanceTwoPoints(Point1, Point2)
        If MyLength = 0 Then Return New PointF(0, 0)
        Return New PointF(-(Point2.Y - Point1.Y) / MyLength, (Point2.X - Point1.X) / MyLength)
    End Function

#End Region

#Region "Lines"

    ''' <summary>
    ''' Stitches at the drawn points (curves at their flattened points). With AddStitchesToLines,
    ''' lines longer than the stitch length get extra stitches by AddStitchesToLinesType.
    ''' </summary>
    Private Sub CreateAsDrawnStitches(Graphic As GraphicOject)
        Dim Pieces As List(Of List(Of PointF)) = ReturnFlattenedPieces(Graphic, Graphic.Closed)
        For Each Piece In Pieces
            For Each MyPoint In Piece
                If Graphic.StichLinePoints.Count = 0 Then
                    AddStitchPoint(Graphic, MyPoint)
                ElseIf DistanceTwoPoints(Graphic.StichLinePoints.Last, MyPoint) > 0.01 Then
                    AddStitchPoint(Graphic, MyPoint)
                End If
            Next
        Next
        If Graphic.PathPoints.Count = 1 Then AddStitchPoint(Graphic, Graphic.PathPoints(0))
        If Graphic.AddStitchesToLines And Graphic.StichLinePoints.Count > 1 And Graphic.StichLength > 0 Then
            AddStichesToLongLines(Graphic, Graphic.StichLength)
        End If
    End Sub

    ''' <summary>
    ''' A running stitch of equal stitches no longer than StitchLength, keeping the drawn corners.
    ''' </summary>
    Private Sub CreateRunningStitches(Graphic As GraphicOject, StitchLength As Single)
        Dim Pieces As List(Of List(Of PointF)) = ReturnFlattenedPieces(Graphic, Graphic.Closed)
        Dim MyPoints As List(Of PointF) = ReturnRunningStitchPoints(Pieces, StitchLength)
        If MyPoints.Count = 0 And Graphic.PathPoints.Count > 0 Then MyPoints.Add(Graphic.PathPoints(0))
        For Each MyPoint In MyPoints
            AddStitchPoint(Graphic, MyPoint)
        Next
    End Sub

    ''' <summary>
    ''' A jump line: one stitch from each drawn point to the next, never split.
    ''' </summary>
    Private Sub CreateJumpStitches(Graphic As GraphicOject)
        Dim Pieces As List(Of List(Of PointF)) = ReturnFlattenedPieces(Graphic, Graphic.Closed)
        For Each Piece In Pieces
            If Graphic.StichLinePoints.Count = 0 Then AddStitchPoint(Graphic, Piece(0))
            AddStitchPoint(Graphic, Piece.Last)
        Next
    End Sub

    ''' <summary>
    ''' A chain look: after every running stitch the thread loops out to one side of the stitch
    ''' middle and back, a quarter of the stitch length away.
    ''' </summary>
    Private Sub CreateChainStitches(Graphic As GraphicOject)
        Dim MyPoints As List(Of PointF) = ReturnRunningStitchPoints(ReturnFlattenedPieces(Graphic, Graphic.Closed), Graphic.StichLength)
        If MyPoints.Count = 0 Then Exit Sub
        AddStitchPoint(Graphic, MyPoints(0))
        For i As Integer = 1 To MyPoints.Count - 1
            Dim MyNormal As PointF = ReturnStitchNormal(MyPoints(i - 1), MyPoints(i))
            Dim LoopSize As Single = DistanceTwoPoints(MyPoints(i - 1), MyPoints(i)) / 4
            Dim MiddlePoint As PointF = ReturnPoint(MyPoints(i - 1), MyPoints(i), 0.5F)
            AddStitchPoint(Graphic, New PointF(MiddlePoint.X + MyNormal.X * LoopSize, MiddlePoint.Y + MyNormal.Y * LoopSize))
            AddStitchPoint(Graphic, MyPoints(i))
            AddStitchPoint(Graphic, New PointF(MiddlePoint.X - MyNormal.X * LoopSize, MiddlePoint.Y - MyNormal.Y * LoopSize))
            AddStitchPoint(Graphic, MyPoints(i))
        Next
    End Sub

    ''' <summary>
    ''' A hand stitch look: every running stitch ends with a short back stitch of 2 units and a
    ''' stitch forward again, which lays the thread twice at the stitch ends.
    ''' </summary>
    Private Sub CreateHandStitches(Graphic As GraphicOject)
        Dim MyPoints As List(Of PointF) = ReturnRunningStitchPoints(ReturnFlattenedPieces(Graphic, Graphic.Closed), Graphic.StichLength)
        If MyPoints.Count = 0 Then Exit Sub
        AddStitchPoint(Graphic, MyPoints(0))
        For i As Integer = 1 To MyPoints.Count - 1
            AddStitchPoint(Graphic, MyPoints(i))
            AddStitchPoint(Graphic, ReturnPoint(MyPoints(i), 2, MyPoints(i - 1)))
            AddStitchPoint(Graphic, MyPoints(i))
        Next
    End Sub

    ''' <summary>
    ''' A wide line: a zigzag along the path at the stitch length, SatinWidthInside to one side and
    ''' SatinWidthOutside to the other.
    ''' </summary>
    Private Sub CreateWideStitches(Graphic As GraphicOject)
        Dim MyPoints As List(Of PointF) = ReturnRunningStitchPoints(ReturnFlattenedPieces(Graphic, Graphic.Closed), Graphic.StichLength / 2)
        If MyPoints.Count < 2 Then
            If MyPoints.Count = 1 Then AddStitchPoint(Graphic, MyPoints(0))
            Exit Sub
        End If
        For i As Integer = 0 To MyPoints.Count - 1
            Dim MyNormal As PointF
            If i < MyPoints.Count - 1 Then
                MyNormal = ReturnStitchNormal(MyPoints(i), MyPoints(i + 1))
            Else
                MyNormal = ReturnStitchNormal(MyPoints(i - 1), MyPoints(i))
            End If
            If IsOdd(i) Then
                AddStitchPoint(Graphic, New PointF(MyPoints(i).X + MyNormal.X * Graphic.SatinWidthOutside, MyPoints(i).Y + MyNormal.Y * Graphic.SatinWidthOutside))
            Else
                AddStitchPoint(Graphic, New PointF(MyPoints(i).X - MyNormal.X * Graphic.SatinWidthInside, MyPoints(i).Y - MyNormal.Y * Graphic.SatinWidthInside))
            End If
        Next
    End Sub

#End Region

#Region "Satin"

    ''' <summary>
    ''' A satin column. Its rails are ChildGraphic(0) (inside) and ChildGraphic(1) (outside), which
    ''' UpdateMainPath rebuilds from the path for an automatic satin. The underlay layers UpdateMainPath
    ''' puts in the last child (an ObjectsChildren group) are stitched first, in order: a layer whose
    ''' Comments is 1 (or UnderlaySatin1) runs backwards. The group's own Comments tells where the top
    ''' column goes: 0 forwards, 1 backwards (start and end at the same end), -1 none (the NoTop
    ''' underlay types). The underlay satin copies themselves are stitched as a plain column.
    ''' </summary>
    Private Sub CreateSatinStitches(Graphic As GraphicOject)
        If Graphic.Comments = "UnderlaySatin0" Or Graphic.Comments = "UnderlaySatin1" Then
            CreateSatinColumnStitches(Graphic)
            Exit Sub
        End If

        ' The top column first, alone in the graphic, so that AddStichesToLongLines only splits the
        ' column's own stitches. An automatic satin with a cap is stitched from the capped copy
        ' UpdateMainPath draws, whose stitches go into the graphic's own lists.
        Dim Column As GraphicOject = ReturnCappedSatin(Graphic)
        If IsNothing(Column) Then Column = Graphic
        Column.StichLinePoints = Graphic.StichLinePoints
        Column.StitchLineInfo = Graphic.StitchLineInfo
        CreateSatinColumnStitches(Column)
        If Graphic.AddStitchesToLines And Graphic.StichLength > 0 And Graphic.StichLinePoints.Count > 1 Then
            AddStichesToLongLines(Graphic, Graphic.StichLength)
        End If
        MakeStitchLineInfoMatchPoints(Graphic)
        Dim ColumnPoints As List(Of PointF) = Graphic.StichLinePoints
        Dim ColumnInfo As List(Of StitchPointProperties) = Graphic.StitchLineInfo

        Dim UnderlayGroup As GraphicOject = Nothing
        For i As Integer = Graphic.ChildGraphic.Count - 1 To 2 Step -1
            If Graphic.ChildGraphic(i).TypeOfStichLine = "ObjectsChildren" Then
                UnderlayGroup = Graphic.ChildGraphic(i)
                Exit For
            End If
        Next
        If IsNothing(UnderlayGroup) Then Exit Sub

        Graphic.StichLinePoints = New List(Of PointF)
        Graphic.StitchLineInfo = New List(Of StitchPointProperties)
        For Each UnderlayLayer As GraphicOject In UnderlayGroup.ChildGraphic
            UnderlayLayer.StichLinePoints = New List(Of PointF)
            UnderlayLayer.StitchLineInfo = New List(Of StitchPointProperties)
            UnderlayLayer.ColorNumber = Graphic.ColorNumber
            UnderlayLayer.AppliqueStep = Graphic.AppliqueStep
            If UnderlayLayer.TypeOfStichLine = "Satin" Then
                CreateSatinColumnStitches(UnderlayLayer)
            Else
                ' The walk along the middle stops 4 units short of each end, so it stays under the
                ' top stitches.
                Dim MyStitchLength As Single = UnderlayLayer.StichLength
                If MyStitchLength <= 0 Then MyStitchLength = Graphic.StichLength
                Dim WalkPoints As List(Of PointF) = ReturnRunningStitchPoints(ReturnFlattenedPieces(UnderlayLayer, Graphic.Closed), MyStitchLength)
                If Not Graphic.Closed Then AdjustEndWalkEnds(WalkPoints)
                For Each MyPoint In WalkPoints
                    AddStitchPoint(UnderlayLayer, MyPoint)
                Next
            End If
            If UnderlayLayer.Comments = "1" Or UnderlayLayer.Comments = "UnderlaySatin1" Then ReverseStitches(UnderlayLayer)
            AppendStitches(Graphic, UnderlayLayer)
        Next

        If UnderlayGroup.Comments <> "-1" Then
            If UnderlayGroup.Comments = "1" Then
                ColumnPoints.Reverse()
                ColumnInfo.Reverse()
            End If
            Graphic.StichLinePoints.AddRange(ColumnPoints)
            Graphic.StitchLineInfo.AddRange(ColumnInfo)
        End If
    End Sub

    ''' <summary>
    ''' The flattened inside and outside rails of a satin and the indexes where their figures start
    ''' (FigureInsideEndpoints and FigureOutsideEndpoints, last index included). Figures run between
    ''' the knots CreateKnots finds on each rail (its end points and knot points); when the rails do
    ''' not have the same number of knots the whole rail is one figure. A satin without rails gets
    ''' them by offsetting the flattened path by SatinWidthInside and SatinWidthOutside.
    ''' </summary>
    Private Sub ReturnSatinRails(Graphic As GraphicOject, ByRef InsidePoints As List(Of PointF), ByRef OutsidePoints As List(Of PointF), ByRef FigureInside As List(Of Integer), ByRef FigureOutside As List(Of Integer))
        InsidePoints = New List(Of PointF)
        OutsidePoints = New List(Of PointF)
        FigureInside = New List(Of Integer)
        FigureOutside = New List(Of Integer)
        Dim HasRails As Boolean = False
        If Graphic.ChildGraphic.Count >= 2 Then
            If Graphic.ChildGraphic(0).PathPoints.Count > 1 And Graphic.ChildGraphic(1).PathPoints.Count > 1 Then HasRails = True
        End If

        If HasRails Then
            ' The rails are flattened piece by piece, so their corners are exact points of the
            ' lists.
            InsidePoints = ReturnJoinedPieces(ReturnFlattenedPieces(Graphic.ChildGraphic(0), Graphic.Closed))
            OutsidePoints = ReturnJoinedPieces(ReturnFlattenedPieces(Graphic.ChildGraphic(1), Graphic.Closed))
            Dim InsideKnots As List(Of PointF) = ReturnRailKnots(Graphic.ChildGraphic(0), Graphic.Closed)
            Dim OutsideKnots As List(Of PointF) = ReturnRailKnots(Graphic.ChildGraphic(1), Graphic.Closed)
            If InsideKnots.Count = OutsideKnots.Count And InsideKnots.Count > 1 Then
                FigureInside = ReturnKnotIndexes(InsideKnots, InsidePoints)
                FigureOutside = ReturnKnotIndexes(OutsideKnots, OutsidePoints)
            End If
        Else
            Dim CenterLine As List(Of PointF) = ReturnFlattenedPolyline(Graphic, Graphic.Closed)
            If CenterLine.Count < 2 Then Exit Sub
            OffsetGraphic(CenterLine, InsidePoints, -Graphic.SatinWidthInside, Graphic.Closed)
            OffsetGraphic(CenterLine, OutsidePoints, Graphic.SatinWidthOutside, Graphic.Closed)
            ' OffsetGraphic gives one point per path point, so every segment is a figure.
            For i As Integer = 0 To InsidePoints.Count - 1
                FigureInside.Add(i)
                FigureOutside.Add(i)
            Next
        End If

        If FigureInside.Count < 2 Or FigureOutside.Count < 2 Then
            FigureInside = New List(Of Integer) From {0, Math.Max(InsidePoints.Count - 1, 0)}
            FigureOutside = New List(Of Integer) From {0, Math.Max(OutsidePoints.Count - 1, 0)}
        End If
    End Sub

    ''' <summary>
    ''' Joins flattened pieces into one list without repeating the shared end points.
    ''' </summary>
    Private Function ReturnJoinedPieces(Pieces As List(Of List(Of PointF))) As List(Of PointF)
        Dim MyPoints As New List(Of PointF)
        For Each Piece In Pieces
            For Each MyPoint In Piece
                If MyPoints.Count = 0 Then
                    MyPoints.Add(MyPoint)
                ElseIf DistanceTwoPoints(MyPoints.Last, MyPoint) > 0.001 Then
                    MyPoints.Add(MyPoint)
                End If
            Next
        Next
        Return MyPoints
    End Function

    ''' <summary>
    ''' The knots of a rail in path order: the end points and knot points CreateKnots returns, each
    ''' once, plus the first point again at the end of a closed rail.
    ''' </summary>
    Private Function ReturnRailKnots(Rail As GraphicOject, Closed As Boolean) As List(Of PointF)
        Dim MyKnots As New List(Of PointF)
        Try
            Dim TempRail As New GraphicOject
            TempRail.PathPoints = Rail.PathPoints
            TempRail.PointTypes = New List(Of String)(Rail.PointTypes)
            PadNodeSnapsAndPointTypes(TempRail)
            Dim MyKnotsList As New List(Of NewKnotPairs)
            Dim KnotFrequencyOutput As Integer
            CreateKnots(TempRail, False, MyKnotsList, True, 1, KnotFrequencyOutput)
            For Each KnotPair In MyKnotsList
                For Each MyKnot In KnotPair.Knots
                    If MyKnots.Count = 0 Then
                        MyKnots.Add(MyKnot)
                    ElseIf DistanceTwoPoints(MyKnots.Last, MyKnot) > 0.001 Then
                        MyKnots.Add(MyKnot)
                    End If
                Next
            Next
            If Closed And MyKnots.Count > 1 Then
                If DistanceTwoPoints(MyKnots(0), MyKnots.Last) > 0.01 Then MyKnots.Add(MyKnots(0))
            End If
        Catch ex As Exception
            MyKnots.Clear()
        End Try
        Return MyKnots
    End Function

    ''' <summary>
    ''' The index in the flattened rail of each knot, searching forward from the previous knot; the
    ''' first is 0 and the last is the rail's last index.
    ''' </summary>
    Private Function ReturnKnotIndexes(MyKnots As List(Of PointF), RailPoints As List(Of PointF)) As List(Of Integer)
        Dim MyIndexes As New List(Of Integer)
        Dim StartIndex As Integer = 0
        For k As Integer = 0 To MyKnots.Count - 1
            Dim BestIndex As Integer = StartIndex
            Dim BestDistance As Single = Single.MaxValue
            For i As Integer = StartIndex To RailPoints.Count - 1
                Dim MyDistance As Single = DistanceTwoPoints(MyKnots(k), RailPoints(i))
                If MyDistance < BestDistance Then
                    BestDistance = MyDistance
                    BestIndex = i
                    If MyDistance < 0.001 Then Exit For
                End If
            Next
            If k = 0 Then BestIndex = 0
            If k = MyKnots.Count - 1 Then BestIndex = RailPoints.Count - 1
            ' A knot that maps onto the previous index adds no figure.
            If MyIndexes.Count = 0 OrElse BestIndex > MyIndexes.Last Then MyIndexes.Add(BestIndex)
            StartIndex = BestIndex
        Next
        Return MyIndexes
    End Function

    ''' <summary>
    ''' The point at a fraction (0 to 1) of the length of a polyline.
    ''' </summary>
    Private Function ReturnPointAtFraction(MyPolyline As List(Of PointF), MyLengths As List(Of Single), TotalLength As Single, Fraction As Single) As PointF
        If Fraction <= 0 Or TotalLength <= 0 Then Return MyPolyline(0)
        If Fraction >= 1 Then Return MyPolyline.Last
        Dim MyPoint As New PointF
        If ReturnPoint(Fraction * TotalLength, MyPolyline, MyLengths, MyPoint) Then Return MyPoint
        Return MyPolyline.Last
    End Function

    ''' <summary>
    ''' The rungs of a satin column: pairs (inside point, outside point) along the rails, SatinSpacing
    ''' apart on the side SatinSpacingSide names (Inside, Outside, or Auto for the longer rail). Each
    ''' figure is spaced on its own, so rungs always fall on the figure ends.
    ''' </summary>
    Private Function ReturnSatinRungs(Graphic As GraphicOject, InsidePoints As List(Of PointF), OutsidePoints As List(Of PointF), FigureInside As List(Of Integer), FigureOutside As List(Of Integer), SatinSpacing As Single) As List(Of PointF())
        Dim Rungs As New List(Of PointF())
        If InsidePoints.Count < 1 Or OutsidePoints.Count < 1 Then Return Rungs
        If SatinSpacing <= 0 Then SatinSpacing = 4
        For m As Integer = 0 To Math.Min(FigureInside.Count, FigureOutside.Count) - 2
            Dim InsideFigure As List(Of PointF) = InsidePoints.GetRange(FigureInside(m), FigureInside(m + 1) - FigureInside(m) + 1)
            Dim OutsideFigure As List(Of PointF) = OutsidePoints.GetRange(FigureOutside(m), FigureOutside(m + 1) - FigureOutside(m) + 1)
            Dim InsideLength As Single = TotalPathLength(InsideFigure)
            Dim OutsideLength As Single = TotalPathLength(OutsideFigure)
            Dim InsideLengths As List(Of Single) = FlattenCurvePointsLengths(InsideFigure)
            Dim OutsideLengths As List(Of Single) = FlattenCurvePointsLengths(OutsideFigure)
            Dim SpacingLength As Single
            Select Case Graphic.SatinSpacingSide
                Case "Inside"
                    SpacingLength = InsideLength
                Case "Outside"
                    SpacingLength = OutsideLength
                Case Else
                    SpacingLength = Math.Max(InsideLength, OutsideLength)
            End Select
            Dim NumberOfRungs As Integer = CInt(Math.Round(SpacingLength / SatinSpacing))
            If NumberOfRungs < 1 Then NumberOfRungs = 1
            ' The first rung of a figure is the last rung of the one before.
            Dim FirstRung As Integer = 1
            If m = 0 Then FirstRung = 0
            For k As Integer = FirstRung To NumberOfRungs
                Dim Fraction As Single = CSng(k / NumberOfRungs)
                Dim Rung(1) As PointF
                Rung(0) = ReturnPointAtFraction(InsideFigure, InsideLengths, InsideLength, Fraction)
                Rung(1) = ReturnPointAtFraction(OutsideFigure, OutsideLengths, OutsideLength, Fraction)
                Rungs.Add(Rung)
            Next
        Next
        Return Rungs
    End Function

    ''' <summary>
    ''' Moves the rung ends by the edge treatment FeatherEdgeType. Offset moves the inside end out
    ''' by FeatherInside and the outside end by FeatherOutside (negative values narrow the column, as
    ''' the underlay layers use); Scale does the same as a fraction of the column width (1 = 100%);
    ''' Random moves each end by a random part of the offset; the tapers narrow the column to nothing
    ''' at the end (TaperDown), the start (TaperUp) or both ends (TaperEnds). The pattern and defined
    ''' point types read EdgeObjectPoints as (position 0 to 1, amount) pairs: the Offset ones move
    ''' the ends by the amount times the offsets, the Scale ones widen the column by the amount as a
    ''' share of its width (-1 to nothing, as an edge pattern's widths are kept) and then act as
    ''' Scale; without points they act as Offset or Scale.
    ''' </summary>
    Private Sub ApplyFeatherToRungs(Graphic As GraphicOject, Rungs As List(Of PointF()))
        If IsNothing(Graphic.FeatherEdgeType) Then Exit Sub
        For k As Integer = 0 To Rungs.Count - 1
            Dim InsidePoint As PointF = Rungs(k)(0)
            Dim OutsidePoint As PointF = Rungs(k)(1)
            Dim RungWidth As Single = DistanceTwoPoints(InsidePoint, OutsidePoint)
            Dim Fraction As Single = 0
            If Rungs.Count > 1 Then Fraction = CSng(k / (Rungs.Count - 1))
            Dim InsideChange As Single = 0
            Dim OutsideChange As Single = 0
            Dim WidthScale As Single = 1
            Select Case Graphic.FeatherEdgeType
                Case "Offset"
                    InsideChange = Graphic.FeatherInside
                    OutsideChange = Graphic.FeatherOutside
                Case "Scale"
                    InsideChange = Graphic.FeatherInside * RungWidth
                    OutsideChange = Graphic.FeatherOutside * RungWidth
                Case "Random"
                    InsideChange = CSng(StitchesRandom.NextDouble * Graphic.FeatherInside)
                    OutsideChange = CSng(StitchesRandom.NextDouble * Graphic.FeatherOutside)
                Case "TaperDown"
                    WidthScale = 1 - Fraction
                Case "TaperUp"
                    WidthScale = Fraction
                Case "TaperEnds"
                    WidthScale = 1 - Math.Abs(2 * Fraction - 1)
                Case "PatternOffset", "DefinedPointsOffset"
                    Dim Amount As Single = ReturnEdgeAmount(Graphic, Fraction)
                    InsideChange = Amount * Graphic.FeatherInside
                    OutsideChange = Amount * Graphic.FeatherOutside
                    If Graphic.EdgeObjectPoints.Count = 0 Then
                        InsideChange = Graphic.FeatherInside
                        OutsideChange = Graphic.FeatherOutside
                    End If
                Case "PatternScale", "DefinedPointsScale"
                    If Graphic.EdgeObjectPoints.Count > 0 Then WidthScale = Math.Max(0, 1 + ReturnEdgeAmount(Graphic, Fraction))
                    InsideChange = Graphic.FeatherInside * RungWidth
                    OutsideChange = Graphic.FeatherOutside * RungWidth
            End Select
            If RungWidth <= 0 Then Continue For
            Dim CenterPoint As PointF = ReturnPoint(InsidePoint, OutsidePoint, 0.5F)
            If WidthScale <> 1 Then
                InsidePoint = ReturnPoint(CenterPoint, InsidePoint, WidthScale)
                OutsidePoint = ReturnPoint(CenterPoint, OutsidePoint, WidthScale)
            End If
            ' A column narrowed past nothing collapses onto its middle.
            If RungWidth + InsideChange + OutsideChange <= 0 Then
                InsidePoint = CenterPoint
                OutsidePoint = CenterPoint
            Else
                Dim UnitX As Single = (InsidePoint.X - OutsidePoint.X) / RungWidth
                Dim UnitY As Single = (InsidePoint.Y - OutsidePoint.Y) / RungWidth
                InsidePoint = New PointF(InsidePoint.X + UnitX * InsideChange, InsidePoint.Y + UnitY * InsideChange)
                OutsidePoint = New PointF(OutsidePoint.X - UnitX * OutsideChange, OutsidePoint.Y - UnitY * OutsideChange)
            End If
            Rungs(k)(0) = InsidePoint
            Rungs(k)(1) = OutsidePoint
        Next
    End Sub

    ''' <summary>
    ''' The edge amount at a position along the column from EdgeObjectPoints (X the position, 0 to
    ''' 1, or 0 to 100; Y the amount), straight between the listed points. 1 without points.
    ''' </summary>
    Private Function ReturnEdgeAmount(Graphic As GraphicOject, Fraction As Single) As Single
        If Graphic.EdgeObjectPoints.Count = 0 Then Return 1
        Dim MaxX As Single = 0
        For Each MyPoint In Graphic.EdgeObjectPoints
            If MyPoint.X > MaxX Then MaxX = MyPoint.X
        Next
        Dim Position As Single = Fraction
        If MaxX > 1 Then Position = Fraction * MaxX
        Dim Sorted As List(Of PointF) = Graphic.EdgeObjectPoints.OrderBy(Function(p) p.X).ToList
        If Position <= Sorted(0).X Then Return Sorted(0).Y
        For i As Integer = 1 To Sorted.Count - 1
            If Position <= Sorted(i).X Then
                Dim Span As Single = Sorted(i).X - Sorted(i - 1).X
                If Span <= 0 Then Return Sorted(i).Y
                Return Sorted(i - 1).Y + (Sorted(i).Y - Sorted(i - 1).Y) * (Position - Sorted(i - 1).X) / Span
            End If
        Next
        Return Sorted.Last.Y
    End Function

    ''' <summary>
    ''' The rungs of a satin column (ReturnSatinRungs, SatinSpacing apart) with its edge treatment
    ''' applied (ApplyFeatherToRungs); none when it has no rails. The figure ends of its rails are
    ''' kept in FigureInsideEndpoints and FigureOutsideEndpoints.
    ''' </summary>
    Private Function ReturnFeatheredRungs(Graphic As GraphicOject, SatinSpacing As Single) As List(Of PointF())
        Dim InsidePoints As List(Of PointF) = Nothing
        Dim OutsidePoints As List(Of PointF) = Nothing
        Dim FigureInside As List(Of Integer) = Nothing
        Dim FigureOutside As List(Of Integer) = Nothing
        ReturnSatinRails(Graphic, InsidePoints, OutsidePoints, FigureInside, FigureOutside)
        Graphic.FigureInsideEndpoints = FigureInside
        Graphic.FigureOutsideEndpoints = FigureOutside
        If InsidePoints.Count < 2 Or OutsidePoints.Count < 2 Then Return New List(Of PointF())
        Dim Rungs As List(Of PointF()) = ReturnSatinRungs(Graphic, InsidePoints, OutsidePoints, FigureInside, FigureOutside, SatinSpacing)
        ApplyFeatherToRungs(Graphic, Rungs)
        Return Rungs
    End Function

    ''' <summary>
    ''' The widths of an edge pattern's satin along it, as EdgeObjectPoints for the scale edge
    ''' types: X the position (0 to 1), Y how much wider (below 0, narrower) the pattern is there
    ''' than its mean width.
    ''' </summary>
    Public Function ReturnEdgePatternPoints(Pattern As GraphicOject) As List(Of PointF)
        Dim MyPoints As New List(Of PointF)
        Dim Widths As List(Of Single) = ReturnFeatheredRungs(Pattern, Pattern.SatinSpacing).Select(Function(Rung) DistanceTwoPoints(Rung(0), Rung(1))).ToList
        If Widths.Count < 2 Then Return MyPoints
        Dim MeanWidth As Single = Widths.Average
        If MeanWidth <= 0 Then Return MyPoints
        For k As Integer = 0 To Widths.Count - 1
            MyPoints.Add(New PointF(CSng(k / (Widths.Count - 1)), Widths(k) / MeanWidth - 1))
        Next
        Return MyPoints
    End Function

    ''' <summary>
    ''' The stitches of one satin column from its rungs, by SatinShape: Satin goes straight across
    ''' every rung; ZigZag (and the ZigZagUnderlay of the underlay layers) meets the outside rail
    ''' half way between two rungs; Square runs along the rails between rungs, and the Soft variants
    ''' keep the square turns on one side only; EdgeWalk walks along the inside rail and back along
    ''' the outside rail.
    ''' </summary>
    Private Sub CreateSatinColumnStitches(Graphic As GraphicOject)
        Dim Rungs As List(Of PointF()) = ReturnFeatheredRungs(Graphic, Graphic.SatinSpacing)
        If Rungs.Count = 0 Then Exit Sub

        Select Case Graphic.SatinShape
            Case "ZigZag", "ZigZagUnderlay", "SquareSoftBoth"
                For k As Integer = 0 To Rungs.Count - 1
                    AddStitchPoint(Graphic, Rungs(k)(0))
                    If k < Rungs.Count - 1 Then
                        AddStitchPoint(Graphic, ReturnPoint(Rungs(k)(1), Rungs(k + 1)(1), 0.5F))
                    Else
                        AddStitchPoint(Graphic, Rungs(k)(1))
                    End If
                Next
            Case "Square"
                For k As Integer = 0 To Rungs.Count - 1
                    If IsOdd(k) Then
                        AddStitchPoint(Graphic, Rungs(k)(1))
                        AddStitchPoint(Graphic, Rungs(k)(0))
                    Else
                        AddStitchPoint(Graphic, Rungs(k)(0))
                        AddStitchPoint(Graphic, Rungs(k)(1))
                    End If
                Next
            Case "SquareSoftInside"
                ' Square turns on the outside rail, single points on the inside rail.
                For k As Integer = 0 To Rungs.Count - 1 Step 2
                    AddStitchPoint(Graphic, Rungs(k)(0))
                    AddStitchPoint(Graphic, Rungs(k)(1))
                    If k + 1 < Rungs.Count Then AddStitchPoint(Graphic, Rungs(k + 1)(1))
                Next
            Case "SquareSoftOutside"
                ' Square turns on the inside rail, single points on the outside rail.
                For k As Integer = 0 To Rungs.Count - 1 Step 2
                    AddStitchPoint(Graphic, Rungs(k)(0))
                    If k + 1 < Rungs.Count Then
                        AddStitchPoint(Graphic, Rungs(k + 1)(0))
                        AddStitchPoint(Graphic, Rungs(k + 1)(1))
                    Else
                        AddStitchPoint(Graphic, Rungs(k)(1))
                    End If
                Next
            Case "EdgeWalk"
                Dim WalkPoints As New List(Of PointF)
                For k As Integer = 0 To Rungs.Count - 1
                    WalkPoints.Add(Rungs(k)(0))
                Next
                For k As Integer = Rungs.Count - 1 To 0 Step -1
                    WalkPoints.Add(Rungs(k)(1))
                Next
                AdjustEndWalkEnds(WalkPoints)
                For Each MyPoint In WalkPoints
                    AddStitchPoint(Graphic, MyPoint)
                Next
            Case Else
                For k As Integer = 0 To Rungs.Count - 1
                    AddStitchPoint(Graphic, Rungs(k)(0))
                    AddStitchPoint(Graphic, Rungs(k)(1))
                Next
        End Select
    End Sub

#End Region

#Region "Line satins"

    ''' <summary>
    ''' A column of NumberOfLinesInLineColumn lines between the inside and outside rails, stitched
    ''' one after the other in alternate directions. Each line is a running stitch of StichLength
    ''' (AddStitchesToLinesType Random moves every stitch by a random part of a stitch, RandomStart
    ''' only the first one), stitches closer than RunningStitchLength are removed, and each line is
    ''' walked once, twice, three or four times by SatinLinesStitchType. With SoftFillEdge a line
    ''' starts without its end point, so only one point sits at each turn.
    ''' </summary>
    Private Sub CreateLineSatinStitches(Graphic As GraphicOject)
        ' Stations along the column, 1 unit apart, carry the line positions.
        Dim Rungs As List(Of PointF()) = ReturnFeatheredRungs(Graphic, 1)
        If Rungs.Count < 2 Then Exit Sub

        Dim NumberOfLines As Integer = Graphic.NumberOfLinesInLineColumn
        If NumberOfLines < 2 Then NumberOfLines = 2
        Dim MyStitchLength As Single = Graphic.StichLength
        If MyStitchLength <= 0 Then MyStitchLength = 25
        For LineNumber As Integer = 0 To NumberOfLines - 1
            Dim LineFraction As Single = CSng(LineNumber / (NumberOfLines - 1))
            Dim LinePolyline As New List(Of PointF)
            For Each Rung In Rungs
                LinePolyline.Add(ReturnPoint(Rung(0), Rung(1), LineFraction))
            Next
            ' A line walked Double or Quad ends where it started, so those lines all run the same
            ' way.
            If IsOdd(LineNumber) And Graphic.SatinLinesStitchType <> "Double" And Graphic.SatinLinesStitchType <> "Quad" Then LinePolyline.Reverse()

            Dim LinePoints As List(Of PointF)
            Select Case Graphic.AddStitchesToLinesType
                Case "Random", "RandomStart"
                    LinePoints = New List(Of PointF)
                    Dim LineLength As Single = TotalPathLength(LinePolyline)
                    Dim LineLengths As List(Of Single) = FlattenCurvePointsLengths(LinePolyline)
                    LinePoints.Add(LinePolyline(0))
                    Dim Position As Single = CSng(StitchesRandom.NextDouble * MyStitchLength)
                    Do While Position < LineLength
                        Dim MyPoint As New PointF
                        If ReturnPoint(Position, LinePolyline, LineLengths, MyPoint) Then LinePoints.Add(MyPoint)
                        If Graphic.AddStitchesToLinesType = "Random" Then
                            Position += CSng(MyStitchLength * (0.5 + StitchesRandom.NextDouble * 0.5))
                        Else
                            Position += MyStitchLength
                        End If
                    Loop
                    LinePoints.Add(LinePolyline.Last)
                Case Else
                    LinePoints = ReturnEvenlySpacedPoints(LinePolyline, MyStitchLength)
            End Select
            If Graphic.RunningStitchLength > 0 And LinePoints.Count > 2 Then
                Dim LastPoint As PointF = LinePoints.Last
                RemoveShortPoints(LinePoints, Graphic.RunningStitchLength)
                If DistanceTwoPoints(LinePoints.Last, LastPoint) > 0.01 Then LinePoints.Add(LastPoint)
            End If
            LinePoints = ReturnRepeatedWalk(LinePoints, Graphic.SatinLinesStitchType)
            If Graphic.SoftFillEdge And LineNumber > 0 And LinePoints.Count > 1 Then LinePoints.RemoveAt(0)
            For Each MyPoint In LinePoints
                AddStitchPoint(Graphic, MyPoint)
            Next
        Next
    End Sub

    ''' <summary>
    ''' A line walked by StitchType: Double forward and back, Triple every stitch three times (so it
    ''' still ends at the far end), Quad forward, back, forward and back.
    ''' </summary>
    Private Function ReturnRepeatedWalk(MyPoints As List(Of PointF), StitchType As String) As List(Of PointF)
        Dim NewPoints As New List(Of PointF)
        If MyPoints.Count = 0 Then Return NewPoints
        Select Case StitchType
            Case "Double"
                NewPoints.AddRange(MyPoints)
                For i As Integer = MyPoints.Count - 2 To 0 Step -1
                    NewPoints.Add(MyPoints(i))
                Next
            Case "Triple"
                NewPoints.Add(MyPoints(0))
                For i As Integer = 1 To MyPoints.Count - 1
                    NewPoints.Add(MyPoints(i))
                    NewPoints.Add(MyPoints(i - 1))
                    NewPoints.Add(MyPoints(i))
                Next
            Case "Quad"
                NewPoints.AddRange(MyPoints)
                For i As Integer = MyPoints.Count - 2 To 0 Step -1
                    NewPoints.Add(MyPoints(i))
                Next
                For i As Integer = 1 To MyPoints.Count - 1
                    NewPoints.Add(MyPoints(i))
                Next
                For i As Integer = MyPoints.Count - 2 To 0 Step -1
                    NewPoints.Add(MyPoints(i))
                Next
            Case Else
                NewPoints.AddRange(MyPoints)
        End Select
        Return NewPoints
    End Function

#End Region

#Region "Fill"

    ''' <summary>
    ''' Stretches of the vertical line at X inside the polygons, counting crossings even-odd, so a
    ''' hole inside an outline cuts its stretch. Each stretch is (top Y, bottom Y).
    ''' </summary>
    Private Function ReturnEvenOddIntervals(X As Single, Polygons As List(Of List(Of PointF))) As List(Of PointF)
        Dim Crossings As New List(Of Single)
        For Each Polygon In Polygons
            For i As Integer = 0 To Polygon.Count - 1
                Dim Point1 As PointF = Polygon(i)
                Dim Point2 As PointF = Polygon((i + 1) Mod Polygon.Count)
                If (Point1.X <= X And X < Point2.X) Or (Point2.X <= X And X < Point1.X) Then
                    Crossings.Add(Point1.Y + (X - Point1.X) * (Point2.Y - Point1.Y) / (Point2.X - Point1.X))
                End If
            Next
        Next
        Crossings.Sort()
        Dim Intervals As New List(Of PointF)
        For i As Integer = 0 To Crossings.Count - 2 Step 2
            Intervals.Add(New PointF(Crossings(i), Crossings(i + 1)))
        Next
        Return Intervals
    End Function

    Private Function ReturnIntervalUnion(Intervals1 As List(Of PointF), Intervals2 As List(Of PointF)) As List(Of PointF)
        Dim AllIntervals As New List(Of PointF)(Intervals1)
        AllIntervals.AddRange(Intervals2)
        AllIntervals = AllIntervals.OrderBy(Function(Interval) Interval.X).ToList
        Dim Result As New List(Of PointF)
        For Each Interval In AllIntervals
            If Result.Count > 0 AndAlso Interval.X <= Result.Last.Y Then
                If Interval.Y > Result.Last.Y Then Result(Result.Count - 1) = New PointF(Result.Last.X, Interval.Y)
            Else
                Result.Add(Interval)
            End If
        Next
        Return Result
    End Function

    Private Function ReturnIntervalIntersection(Intervals1 As List(Of PointF), Intervals2 As List(Of PointF)) As List(Of PointF)
        Dim Result As New List(Of PointF)
        For Each Interval1 In Intervals1
            For Each Interval2 In Intervals2
                Dim Top As Single = Math.Max(Interval1.X, Interval2.X)
                Dim Bottom As Single = Math.Min(Interval1.Y, Interval2.Y)
                If Bottom > Top Then Result.Add(New PointF(Top, Bottom))
            Next
        Next
        Return Result.OrderBy(Function(Interval) Interval.X).ToList
    End Function

    ''' <summary>
    ''' The stretches of the vertical line at X that are filled: inside the outline and out of the
    ''' holes, joined with the added parts and cut to the intersection parts.
    ''' </summary>
    Private Function ReturnFillIntervals(X As Single, Outline As List(Of PointF), Holes As List(Of List(Of PointF)), AddedParts As List(Of List(Of PointF)), IntersectionParts As List(Of List(Of PointF))) As List(Of PointF)
        Dim MainPolygons As New List(Of List(Of PointF))
        MainPolygons.Add(Outline)
        MainPolygons.AddRange(Holes)
        Dim Intervals As List(Of PointF) = ReturnEvenOddIntervals(X, MainPolygons)
        For Each AddedPart In AddedParts
            Intervals = ReturnIntervalUnion(Intervals, ReturnEvenOddIntervals(X, New List(Of List(Of PointF)) From {AddedPart}))
        Next
        For Each IntersectionPart In IntersectionParts
            Intervals = ReturnIntervalIntersection(Intervals, ReturnEvenOddIntervals(X, New List(Of List(Of PointF)) From {IntersectionPart}))
        Next
        Return Intervals
    End Function

    ''' <summary>
    ''' True when MyPoint lies inside the polygons, counting their edges even-odd (a hole inside an
    ''' outline is outside).
    ''' </summary>
    Private Function IsPointInPolygons(MyPoint As PointF, Polygons As List(Of List(Of PointF))) As Boolean
        Dim IsInside As Boolean = False
        For Each Polygon In Polygons
            For i As Integer = 0 To Polygon.Count - 1
                Dim Point1 As PointF = Polygon(i)
                Dim Point2 As PointF = Polygon((i + 1) Mod Polygon.Count)
                If (Point1.Y > MyPoint.Y) <> (Point2.Y > MyPoint.Y) Then
                    Dim CrossingX As Single = Point1.X + (MyPoint.Y - Point1.Y) * (Point2.X - Point1.X) / (Point2.Y - Point1.Y)
                    If MyPoint.X < CrossingX Then IsInside = Not IsInside
                End If
            Next
        Next
        Return IsInside
    End Function

    ''' <summary>
    ''' True when MyPoint is filled: inside the outline and out of the holes, or inside an added
    ''' part, and inside every intersection part.
    ''' </summary>
    Private Function IsPointInFill(MyPoint As PointF, Outline As List(Of PointF), Holes As List(Of List(Of PointF)), AddedParts As List(Of List(Of PointF)), IntersectionParts As List(Of List(Of PointF))) As Boolean
        Dim MainPolygons As New List(Of List(Of PointF))
        MainPolygons.Add(Outline)
        MainPolygons.AddRange(Holes)
        Dim IsInside As Boolean = IsPointInPolygons(MyPoint, MainPolygons)
        For Each AddedPart In AddedParts
            If IsPointInPolygons(MyPoint, New List(Of List(Of PointF)) From {AddedPart}) Then IsInside = True
        Next
        For Each IntersectionPart In IntersectionParts
            If Not IsPointInPolygons(MyPoint, New List(Of List(Of PointF)) From {IntersectionPart}) Then IsInside = False
        Next
        Return IsInside
    End Function

    ''' <summary>
    ''' The outline, holes, added parts and intersection parts of a fill as closed polygons, in
    ''' design units.
    ''' </summary>
    Private Sub ReturnFillPolygons(Graphic As GraphicOject, ByRef Outline As List(Of PointF), ByRef Holes As List(Of List(Of PointF)), ByRef AddedParts As List(Of List(Of PointF)), ByRef IntersectionParts As List(Of List(Of PointF)))
        Outline = ReturnFlattenedPolyline(Graphic, True)
        Holes = New List(Of List(Of PointF))
        AddedParts = New List(Of List(Of PointF))
        IntersectionParts = New List(Of List(Of PointF))
        For Each ChildLine As GraphicOject In Graphic.ChildGraphic
            If ChildLine.PathPoints.Count < 3 Then Continue For
            If ChildLine.IsHole Then Holes.Add(ReturnFlattenedPolyline(ChildLine, True))
            If ChildLine.IsAdded Then AddedParts.Add(ReturnFlattenedPolyline(ChildLine, True))
            If ChildLine.IsIntersection Then IntersectionParts.Add(ReturnFlattenedPolyline(ChildLine, True))
        Next
    End Sub

    Private Function ReturnPolygonsBounds(Polygons As List(Of List(Of PointF))) As RectangleF
        Dim MinX As Single = Single.MaxValue
        Dim MinY As Single = Single.MaxValue
        Dim MaxX As Single = Single.MinValue
        Dim MaxY As Single = Single.MinValue
        For Each Polygon In Polygons
            For Each MyPoint In Polygon
                If MyPoint.X < MinX Then MinX = MyPoint.X
                If MyPoint.Y < MinY Then MinY = MyPoint.Y
                If MyPoint.X > MaxX Then MaxX = MyPoint.X
                If MyPoint.Y > MaxY Then MaxY = MyPoint.Y
            Next
        Next
        If MinX > MaxX Then Return New RectangleF(0, 0, 0, 0)
        Return New RectangleF(MinX, MinY, MaxX - MinX, MaxY - MinY)
    End Function

    ''' <summary>
    ''' A fill of parallel rows. The shape is turned by Angle about the centre of its bounding box
    ''' (OriginalBoundingBoxPoints), so the rows are the vertical columns CreateBaseColumns lays over
    ''' the turned box (BoundingBoxPoints) at Spacing, one point per unit with the needle points
    ''' marked by the fill pattern file or every StichLength units. With CurvedFills the columns
    ''' follow the first shape curve child (CreateCurvedBaseColumns) and nothing is turned. Each
    ''' column is cut to the filled stretches; the stretches are grouped into sections of
    ''' neighbouring columns (SplitDisjoinedSections, GroupSectionList, OrderSectionList, and
    ''' SplitColumn for a split set in the section ordering), the sections are ordered
    ''' (CreateListOrderAndDirection, unless the order was edited by hand) and joined by start paths
    ''' found through the maze of filled cells (FindStartPaths). The stitches run column by column,
    ''' down the even columns and up the odd ones, section after section, each section entered by
    ''' its start path child; every point carries its section number for the section view. The
    ''' emboss children press their grooves into every row (ReturnEmbossedColumnPoints).
    ''' </summary>
    Private Sub CreateFillStitches(Graphic As GraphicOject, PreviousGraphic As GraphicOject)
        Dim Outline As List(Of PointF) = Nothing
        Dim Holes As List(Of List(Of PointF)) = Nothing
        Dim AddedParts As List(Of List(Of PointF)) = Nothing
        Dim IntersectionParts As List(Of List(Of PointF)) = Nothing
        ReturnFillPolygons(Graphic, Outline, Holes, AddedParts, IntersectionParts)
        If Outline.Count < 3 Then Exit Sub
        If Graphic.Spacing <= 0 Then Graphic.Spacing = 2
        Dim EmbossParts As List(Of List(Of List(Of PointF))) = Nothing
        Dim EmbossChildren As List(Of GraphicOject) = Nothing
        ReturnEmbossPolygons(Graphic, EmbossParts, EmbossChildren)

        Dim OuterPolygons As New List(Of List(Of PointF))
        OuterPolygons.Add(Outline)
        OuterPolygons.AddRange(AddedParts)
        Dim OriginalBoundingBoxPoints(4) As PointF
        GetBoundingBox(ReturnPolygonsBounds(OuterPolygons), OriginalBoundingBoxPoints, 0)
        Dim RotationCenter As PointF = OriginalBoundingBoxPoints(0)

        ' Curved fills: columns between the sides of the shape curve child, nothing turned.
        Dim BaseColumnList As New List(Of PointColumn)
        Dim IsCurved As Boolean = False
        If Graphic.CurvedFills Then
            Try
                CreateCurvedBaseColumns(Graphic, BaseColumnList)
            Catch ex As Exception
                BaseColumnList.Clear()
            End Try
            IsCurved = BaseColumnList.Count > 0
        End If
        Dim FrameAngle As Single = Graphic.Angle
        If Graphic.CurvedFills Then FrameAngle = 0

        ' Everything below works in the turned frame; the stitches are turned back at the end.
        If FrameAngle <> 0 Then
            RotatePointArray(FrameAngle, Outline, RotationCenter)
            RotatePolygons(FrameAngle, Holes, RotationCenter)
            RotatePolygons(FrameAngle, AddedParts, RotationCenter)
            RotatePolygons(FrameAngle, IntersectionParts, RotationCenter)
            For Each EmbossPart In EmbossParts
                RotatePolygons(FrameAngle, EmbossPart, RotationCenter)
            Next
        End If
        OuterPolygons = New List(Of List(Of PointF))
        OuterPolygons.Add(Outline)
        OuterPolygons.AddRange(AddedParts)
        Dim BoundingBoxPoints(4) As PointF
        GetBoundingBox(ReturnPolygonsBounds(OuterPolygons), BoundingBoxPoints, 0)

        If Not IsCurved Then
            CreateBaseColumns(Graphic, BoundingBoxPoints, BaseColumnList, Graphic.Filename, Graphic.PatternIncX)
        End If
        If BaseColumnList.Count = 0 Then Exit Sub

        ' The maze map has one row per column point and one column per base column: 0 is a filled
        ' cell, 1 a cell outside the fill.
        Dim RowCount As Integer = 0
        For Each BaseColumn In BaseColumnList
            If BaseColumn.Points.Count > RowCount Then RowCount = BaseColumn.Points.Count
        Next
        If RowCount = 0 Then Exit Sub
        Dim MazeMap(RowCount - 1, BaseColumnList.Count - 1) As Integer
        For Row As Integer = 0 To RowCount - 1
            For Col As Integer = 0 To BaseColumnList.Count - 1
                MazeMap(Row, Col) = 1
            Next
        Next

        Dim TopY As Single = BoundingBoxPoints(1).Y
        Dim ColumnSegments As New List(Of List(Of PointColumn))
        For Col As Integer = 0 To BaseColumnList.Count - 1
            Dim BaseColumn As PointColumn = BaseColumnList(Col)
            Dim Segments As New List(Of PointColumn)
            Dim RowRanges As New List(Of Point)
            Dim EndPoints As New List(Of PointF())
            If IsCurved Then
                ' Runs of column points inside the fill.
                Dim RunStart As Integer = -1
                For Row As Integer = 0 To BaseColumn.Points.Count
                    Dim IsInside As Boolean = False
                    If Row < BaseColumn.Points.Count Then IsInside = IsPointInFill(BaseColumn.Points(Row), Outline, Holes, AddedParts, IntersectionParts)
                    If IsInside And RunStart = -1 Then RunStart = Row
                    If Not IsInside And RunStart <> -1 Then
                        If Row - 1 > RunStart Then
                            RowRanges.Add(New Point(RunStart, Row - 1))
                            EndPoints.Add(New PointF() {BaseColumn.Points(RunStart), BaseColumn.Points(Row - 1)})
                        End If
                        RunStart = -1
                    End If
                Next
            Else
                Dim ColumnX As Single = BaseColumn.Points(0).X
                For Each Interval In ReturnFillIntervals(ColumnX, Outline, Holes, AddedParts, IntersectionParts)
                    If Interval.Y - Interval.X < 0.5 Then Continue For
                    Dim RowStart As Integer = CInt(Math.Ceiling(Interval.X - TopY))
                    Dim RowEnd As Integer = CInt(Math.Floor(Interval.Y - TopY))
                    If RowStart < 0 Then RowStart = 0
                    If RowEnd > BaseColumn.Points.Count - 1 Then RowEnd = BaseColumn.Points.Count - 1
                    ' A stretch with no column point inside (shorter than one unit, at a tip) is
                    ' left out: it would be a cell of the maze with no neighbour.
                    If RowEnd < RowStart Then Continue For
                    If RowStart > BaseColumn.Points.Count - 1 Then Continue For
                    RowRanges.Add(New Point(RowStart, RowEnd))
                    EndPoints.Add(New PointF() {New PointF(ColumnX, Interval.X), New PointF(ColumnX, Interval.Y)})
                Next
            End If

            ' The short stretches of a curved fill are left out (CurvedSectionLimit).
            BaseColumn.NumberOfSegments = 0
            For k As Integer = 0 To RowRanges.Count - 1
                If IsCurved And Graphic.CurvedSectionLimit > 0 Then
                    If DistanceTwoPoints(EndPoints(k)(0), EndPoints(k)(1)) < Graphic.CurvedSectionLimit Then Continue For
                End If
                Dim Segment As New PointColumn
                Segment.ColumnStartPoint = EndPoints(k)(0)
                Segment.ColumnEndPoint = EndPoints(k)(1)
                Segment.ColumnSpacing = BaseColumn.ColumnSpacing
                If Segment.ColumnSpacing <= 0 Then Segment.ColumnSpacing = Graphic.Spacing
                Segment.BaseColumnIndexX = Col
                Segment.BaseColumnStartPointY = RowRanges(k).X
                Segment.BaseColumnEndPointY = RowRanges(k).Y
                BaseColumn.NumberOfSegments += 1
                BaseColumn.ColumnStartPointIndex.Add(RowRanges(k).X)
                BaseColumn.ColumnEndPointIndex.Add(RowRanges(k).Y)
                For Row As Integer = RowRanges(k).X To RowRanges(k).Y
                    Segment.Points.Add(BaseColumn.Points(Row))
                    Segment.Pattern.Add(BaseColumn.Pattern(Row))
                    Segment.Segment.Add(BaseColumn.NumberOfSegments)
                    Segment.MazeValue.Add(0)
                    BaseColumn.Segment(Row) = BaseColumn.NumberOfSegments
                    MazeMap(Row, Col) = 0
                Next
                Segments.Add(Segment)
            Next
            ColumnSegments.Add(Segments)
        Next

        ' Where the outline runs steeply (a slanted tip), the stretches of two neighbouring columns
        ' need not overlap, and the maze would be cut there. When the fill half way between the two
        ' columns joins two such stretches, the rows between them are opened in the first column.
        If Not IsCurved Then
            For Col As Integer = 0 To ColumnSegments.Count - 2
                If BaseColumnList(Col).Points.Count = 0 Or BaseColumnList(Col + 1).Points.Count = 0 Then Continue For
                Dim MiddleX As Single = (BaseColumnList(Col).Points(0).X + BaseColumnList(Col + 1).Points(0).X) / 2
                Dim MiddleIntervals As List(Of PointF) = ReturnFillIntervals(MiddleX, Outline, Holes, AddedParts, IntersectionParts)
                For Each Segment1 In ColumnSegments(Col)
                    For Each Segment2 In ColumnSegments(Col + 1)
                        Dim GapStart As Integer = Math.Min(Segment1.BaseColumnEndPointY, Segment2.BaseColumnEndPointY) + 1
                        Dim GapEnd As Integer = Math.Max(Segment1.BaseColumnStartPointY, Segment2.BaseColumnStartPointY) - 1
                        ' Stretches that overlap or touch need nothing.
                        If GapEnd < GapStart Then Continue For
                        For Each Interval In MiddleIntervals
                            Dim RowStart As Integer = CInt(Math.Floor(Interval.X - TopY))
                            Dim RowEnd As Integer = CInt(Math.Ceiling(Interval.Y - TopY))
                            If RowStart <= Math.Min(Segment1.BaseColumnEndPointY, Segment2.BaseColumnEndPointY) + 1 And RowEnd >= Math.Max(Segment1.BaseColumnStartPointY, Segment2.BaseColumnStartPointY) - 1 Then
                                For Row As Integer = Math.Max(GapStart, 0) To Math.Min(GapEnd, BaseColumnList(Col).Points.Count - 1)
                                    MazeMap(Row, Col) = 0
                                Next
                            End If
                        Next
                    Next
                Next
            Next
        End If

        ' Sections: the k-th stretch of neighbouring columns that have the same number of stretches;
        ' a change in that number starts new sections.
        Dim SectionList As New List(Of Sections)
        Dim OpenSections As New List(Of Sections)
        Dim PreviousCount As Integer = -1
        For Col As Integer = 0 To ColumnSegments.Count - 1
            Dim Segments As List(Of PointColumn) = ColumnSegments(Col)
            If Segments.Count <> PreviousCount Then
                OpenSections = New List(Of Sections)
                For k As Integer = 0 To Segments.Count - 1
                    Dim NewSection As New Sections
                    OpenSections.Add(NewSection)
                    SectionList.Add(NewSection)
                Next
            End If
            For k As Integer = 0 To Segments.Count - 1
                OpenSections(k).Columns.Add(Segments(k))
            Next
            PreviousCount = Segments.Count
        Next
        If SectionList.Count = 0 Then Exit Sub

        ' A section is cut where two columns do not overlap in Y, joined to a section that goes on
        ' from its last column, and the sections are put in the order they connect.
        SplitDisjoinedSections(SectionList)
        RenumberSections(SectionList)
        If IsCurved Then
            CurvedGroupSectionList(SectionList, Graphic)
        Else
            GroupSectionList(SectionList, Graphic)
        End If
        RenumberSections(SectionList)
        For i As Integer = 0 To SectionList.Count - 2
            If IsCurved Then
                CurvedOrderSectionList(i, SectionList)
            Else
                OrderSectionList(i, SectionList)
            End If
        Next
        RenumberSections(SectionList)
        If SectionIsSplit(Graphic) Then
            Dim SplitString() As String = Split(Graphic.CombineSections, ":")
            If SplitString.Count > 2 Then
                Dim SectionToSplit As Integer = CInt(Val(SplitString(1)))
                Dim PercentToSplit As Integer = CInt(Val(SplitString(2)))
                If SectionToSplit >= 0 And SectionToSplit < SectionList.Count And PercentToSplit > 0 And PercentToSplit < 100 Then
                    SplitColumn(SectionList, SectionToSplit, PercentToSplit)
                End If
            End If
        End If
        SectionList.RemoveAll(Function(MySection) MySection.Columns.Count = 0)
        RenumberSections(SectionList)

        ' One ordering entry per section. Auto (or a section count that changed) orders them anew;
        ' an order edited by hand is kept.
        Dim IsAutoOrder As Boolean = Graphic.EditFillOrder <> "Manual"
        Dim OrderingReset As Boolean = False
        If IsAutoOrder Or Graphic.SectionOrdering.Count <> SectionList.Count Then
            ' Which sections are shown is kept while the number of sections stays the same.
            Dim NewOrdering As New List(Of SectionOrderingClass)
            For i As Integer = 0 To SectionList.Count - 1
                Dim ShowSection As Boolean = True
                If Graphic.SectionOrdering.Count = SectionList.Count Then ShowSection = Graphic.SectionOrdering(i).ShowSection
                NewOrdering.Add(New SectionOrderingClass(i, False, ShowSection, False))
            Next
            Graphic.SectionOrdering = NewOrdering
            CreateListOrderAndDirection(SectionList, Graphic)
            OrderingReset = True
        End If

        ' FindStartPaths walls off the filled sections in the map, so a copy of the open map is
        ' kept for the travel between sections that get no start path.
        Dim OpenMazeMap(,) As Integer = CType(MazeMap.Clone, Integer(,))

        ' Start paths are found again for an automatic order, when asked (FindPaths) or when the
        ' sections changed; start paths drawn by hand stay otherwise.
        If IsAutoOrder Or FindPaths Or OrderingReset Then
            ClearSectionChildGraphics(Graphic)
            Dim StartPathGraphic As GraphicOject = Nothing
            Try
                FindStartPaths(Graphic, PreviousGraphic, MazeMap, OriginalBoundingBoxPoints, BoundingBoxPoints, MyGraphicObjects, SectionList, BaseColumnList, StartPathGraphic)
            Catch ex As Exception
            End Try
            FindPaths = False
        End If

        Dim MaxLength As Single = Graphic.StichLength
        If MaxLength <= 0 Then MaxLength = 25
        For i As Integer = 0 To Graphic.SectionOrdering.Count - 1
            Dim SectionIndex As Integer = Graphic.SectionOrdering(i).SectionID
            If SectionIndex < 0 Or SectionIndex > SectionList.Count - 1 Then Continue For
            ' The direction flags are kept at the index of the section, as
            ' CreateListOrderAndDirection and FindStartPaths keep them.
            Dim IsBackwards As Boolean = Graphic.SectionOrdering(SectionIndex).IsBackwards
            Dim IsStartStopReversed As Boolean = Graphic.SectionOrdering(SectionIndex).IsStartStopReversed

            Dim SectionPoints As New List(Of PointF)
            Dim MiddleIndex As Integer = 0
            Dim MyColumns As New List(Of PointColumn)(SectionList(SectionIndex).Columns)
            If IsBackwards Then MyColumns.Reverse()
            For n As Integer = 0 To MyColumns.Count - 1
                Dim IsDownwards As Boolean = Not IsOdd(MyColumns(n).BaseColumnIndexX)
                If IsStartStopReversed Then IsDownwards = Not IsDownwards
                Dim ColumnPoints As List(Of PointF) = ReturnFillColumnPoints(MyColumns(n), IsDownwards, MaxLength)
                If EmbossParts.Count > 0 Then ColumnPoints = ReturnEmbossedColumnPoints(ColumnPoints, EmbossParts, EmbossChildren)
                ' With SoftFillEdge only one point sits at each turn between two rows.
                If Graphic.SoftFillEdge And n > 0 And ColumnPoints.Count > 1 Then ColumnPoints.RemoveAt(0)
                If n = MyColumns.Count \ 2 Then MiddleIndex = SectionPoints.Count
                SectionPoints.AddRange(ColumnPoints)
            Next
            If SectionPoints.Count = 0 Then Continue For
            If FrameAngle <> 0 Then RotatePointArray(-FrameAngle, SectionPoints, RotationCenter)

            ' The start path of the section (in design units) leads into it. A section without one
            ' is reached through the filled cells of the open map, so the travel stays inside.
            Dim StartPath As GraphicOject = ReturnGraphicForSectionID(Graphic, SectionIndex + 1)
            Dim HasStartPath As Boolean = False
            If Not IsNothing(StartPath) Then
                If StartPath.IsSectionStartPath And StartPath.PathPoints.Count > 0 Then HasStartPath = True
            End If
            If HasStartPath Then
                For Each MyPoint In StartPath.PathPoints
                    AddStitchPointWithSplits(Graphic, MyPoint, MaxLength, SectionIndex)
                Next
            ElseIf Graphic.StichLinePoints.Count > 0 And Not IsCurved Then
                Dim TravelPoints As List(Of PointF) = ReturnFillTravelPath(Graphic.StichLinePoints.Last, SectionPoints(0), OpenMazeMap, BaseColumnList, TopY, FrameAngle, RotationCenter, MaxLength)
                For Each MyPoint In TravelPoints
                    AddStitchPointWithSplits(Graphic, MyPoint, MaxLength, SectionIndex)
                Next
            End If

            For k As Integer = 0 To SectionPoints.Count - 1
                If k = 0 Then
                    AddStitchPointWithSplits(Graphic, SectionPoints(k), MaxLength, SectionIndex)
                Else
                    AddStitchPoint(Graphic, SectionPoints(k), SectionIndex, False, False, False)
                End If
                Dim Info As StitchPointProperties = Graphic.StitchLineInfo.Last
                If k = 0 Then Info.IsStart = True
                If k = SectionPoints.Count - 1 Then Info.IsEnd = True
                If k = MiddleIndex Then Info.IsMiddle = True
            Next
        Next

        If Graphic.AddStitchesToLines Then SplitLongStitchesKeepInfo(Graphic, MaxLength)
    End Sub

    ''' <summary>
    ''' A travel path through the open maze map (filled cells only) from one design point to
    ''' another, as column points thinned to the stitch length; empty when no way is found.
    ''' </summary>
    Private Function ReturnFillTravelPath(FromPoint As PointF, ToPoint As PointF, OpenMazeMap(,) As Integer, BaseColumnList As List(Of PointColumn), TopY As Single, FrameAngle As Single, RotationCenter As PointF, StitchLength As Single) As List(Of PointF)
        Dim TravelPoints As New List(Of PointF)
        Dim EndPoints As New List(Of PointF) From {FromPoint, ToPoint}
        If FrameAngle <> 0 Then RotatePointArray(FrameAngle, EndPoints, RotationCenter)
        ' Each end goes to the nearest filled cell that has a filled neighbour, looking a few
        ' columns either side.
        Dim Cells As New List(Of Point)
        Dim RowCount As Integer = OpenMazeMap.GetLength(0)
        Dim ColumnCount As Integer = OpenMazeMap.GetLength(1)
        For Each MyPoint In EndPoints
            Dim BestColumn As Integer = 0
            Dim BestDistance As Single = Single.MaxValue
            For Col As Integer = 0 To BaseColumnList.Count - 1
                If BaseColumnList(Col).Points.Count = 0 Then Continue For
                Dim MyDistance As Single = Math.Abs(BaseColumnList(Col).Points(0).X - MyPoint.X)
                If MyDistance < BestDistance Then
                    BestDistance = MyDistance
                    BestColumn = Col
                End If
            Next
            Dim CenterRow As Integer = CInt(Math.Round(MyPoint.Y - TopY))
            Dim BestCell As New Point(-1, -1)
            BestDistance = Single.MaxValue
            For Col As Integer = Math.Max(0, BestColumn - 3) To Math.Min(ColumnCount - 1, BestColumn + 3)
                For Row As Integer = Math.Max(0, CenterRow - 30) To Math.Min(RowCount - 1, CenterRow + 30)
                    If OpenMazeMap(Row, Col) <> 0 Then Continue For
                    If Row >= BaseColumnList(Col).Points.Count Then Continue For
                    Dim HasNeighbour As Boolean = False
                    For NeighbourRow As Integer = Math.Max(0, Row - 1) To Math.Min(RowCount - 1, Row + 1)
                        For NeighbourCol As Integer = Math.Max(0, Col - 1) To Math.Min(ColumnCount - 1, Col + 1)
                            If (NeighbourRow <> Row Or NeighbourCol <> Col) AndAlso OpenMazeMap(NeighbourRow, NeighbourCol) = 0 Then HasNeighbour = True
                        Next
                    Next
                    If Not HasNeighbour Then Continue For
                    Dim MyDistance As Single = DistanceTwoPoints(BaseColumnList(Col).Points(Row), MyPoint)
                    If MyDistance < BestDistance Then
                        BestDistance = MyDistance
                        BestCell = New Point(Col, Row)
                    End If
                Next
            Next
            If BestCell.X = -1 Then Return TravelPoints
            Cells.Add(BestCell)
        Next
        If OpenMazeMap(Cells(1).Y, Cells(1).X) <> 0 Then Return TravelPoints
        Dim Maze As New MazeSolverModule.MazeSolver(OpenMazeMap)
        Maze.AllowDiagonals = True
        Dim MyPath As New List(Of Point)
        Maze.GetSolvedPath(Cells(0).X, Cells(0).Y, Cells(1).X, Cells(1).Y, MyPath)
        If MyPath.Count < 2 Then Return TravelPoints
        For Each Cell In MyPath
            TravelPoints.Add(BaseColumnList(Cell.X).Points(Cell.Y))
        Next
        TravelPoints = RemoveShortStitches(TravelPoints, StitchLength)
        If FrameAngle <> 0 Then RotatePointArray(-FrameAngle, TravelPoints, RotationCenter)
        Return TravelPoints
    End Function

    Private Sub RenumberSections(SectionList As List(Of Sections))
        For i As Integer = 0 To SectionList.Count - 1
            SectionList(i).ID = i
            SectionList(i).SectionNumber = i + 1
            SectionList(i).IsFilled = False
        Next
    End Sub

    ''' <summary>
    ''' The areas of the emboss children of a fill, made as the FillPattern case of
    ''' AddStichesToLongLines makes them: an open child is widened by OffsetGraphicsForEmboss to a
    ''' band EmbossWidth wide (a width of 0 counts as 1), a closed child is its own outline, and the
    ''' child's own hole children are cut out (the polygons of an area are read even-odd).
    ''' EmbossChildren holds the child of each area, for its EmbossStitchEdges and
    ''' EmbossStitchLength.
    ''' </summary>
    Private Sub ReturnEmbossPolygons(Graphic As GraphicOject, ByRef EmbossParts As List(Of List(Of List(Of PointF))), ByRef EmbossChildren As List(Of GraphicOject))
        EmbossParts = New List(Of List(Of List(Of PointF)))
        EmbossChildren = New List(Of GraphicOject)
        For Each ChildLine As GraphicOject In Graphic.ChildGraphic
            If Not ChildLine.IsEmboss Or ChildLine.PathPoints.Count < 2 Then Continue For
            Dim EmbossArea As GraphicOject = ChildLine
            Dim EmbossWidth As Single = ChildLine.EmbossWidth
            If EmbossWidth = 0 Then EmbossWidth = 1
            If Not ChildLine.Closed Then EmbossArea = GeometryAndPointFunctions.OffsetGraphicsForEmboss(ChildLine, EmbossWidth / 2)
            Dim EmbossPart As New List(Of List(Of PointF))
            EmbossPart.Add(ReturnFlattenedPolyline(EmbossArea, True))
            If EmbossPart(0).Count < 3 Then Continue For
            For Each HoleLine As GraphicOject In ChildLine.ChildGraphic
                If HoleLine.IsHole And HoleLine.PathPoints.Count > 2 Then EmbossPart.Add(ReturnFlattenedPolyline(HoleLine, True))
            Next
            EmbossParts.Add(EmbossPart)
            EmbossChildren.Add(ChildLine)
        Next
    End Sub

    ''' <summary>
    ''' The index of the first emboss area MyPoint lies in, or -1.
    ''' </summary>
    Private Function ReturnEmbossIndex(MyPoint As PointF, EmbossParts As List(Of List(Of List(Of PointF)))) As Integer
        For i As Integer = 0 To EmbossParts.Count - 1
            If IsPointInPolygons(MyPoint, EmbossParts(i)) Then Return i
        Next
        Return -1
    End Function

    ''' <summary>
    ''' One fill row with the emboss areas pressed into it, walked in steps of one unit as the
    ''' Embosses case of AddStichesToLongLines walks a line: where the row enters an area it gets a
    ''' needle point (the groove); inside the area the row's own needle points give way to one every
    ''' EmbossStitchLength of that emboss; where it leaves, the last point inside is added only when
    ''' that emboss has EmbossStitchEdges set. The two ends of the row are kept.
    ''' </summary>
    Private Function ReturnEmbossedColumnPoints(ColumnPoints As List(Of PointF), EmbossParts As List(Of List(Of List(Of PointF))), EmbossChildren As List(Of GraphicOject)) As List(Of PointF)
        Dim MyPoints As New List(Of PointF)
        If ColumnPoints.Count = 0 Then Return MyPoints
        MyPoints.Add(ColumnPoints(0))
        Dim InsideIndex As Integer = ReturnEmbossIndex(ColumnPoints(0), EmbossParts)
        Dim LastEmbossPoint As PointF = ColumnPoints(0)
        For i As Integer = 1 To ColumnPoints.Count - 1
            Dim dx As Single = ColumnPoints(i).X - ColumnPoints(i - 1).X
            Dim dy As Single = ColumnPoints(i).Y - ColumnPoints(i - 1).Y
            Dim SegmentLength As Single = DistanceTwoPoints(ColumnPoints(i - 1), ColumnPoints(i))
            Dim PreviousPoint As PointF = ColumnPoints(i - 1)
            For Along As Single = 1 To SegmentLength
                Dim MyPoint As New PointF(ColumnPoints(i - 1).X + dx * Along / SegmentLength, ColumnPoints(i - 1).Y + dy * Along / SegmentLength)
                Dim EmbossIndex As Integer = ReturnEmbossIndex(MyPoint, EmbossParts)
                If EmbossIndex <> -1 And InsideIndex = -1 Then
                    MyPoints.Add(MyPoint)
                    LastEmbossPoint = MyPoint
                ElseIf EmbossIndex = -1 And InsideIndex <> -1 Then
                    If EmbossChildren(InsideIndex).EmbossStitchEdges And DistanceTwoPoints(MyPoints.Last, PreviousPoint) > 0.01 Then MyPoints.Add(PreviousPoint)
                ElseIf EmbossIndex <> -1 Then
                    If EmbossChildren(EmbossIndex).EmbossStitchLength > 0 AndAlso DistanceTwoPoints(LastEmbossPoint, MyPoint) >= EmbossChildren(EmbossIndex).EmbossStitchLength Then
                        MyPoints.Add(MyPoint)
                        LastEmbossPoint = MyPoint
                    End If
                End If
                InsideIndex = EmbossIndex
                PreviousPoint = MyPoint
            Next
            If InsideIndex = -1 Or i = ColumnPoints.Count - 1 Then
                If DistanceTwoPoints(MyPoints.Last, ColumnPoints(i)) > 0.01 Then MyPoints.Add(ColumnPoints(i))
            End If
        Next
        Return MyPoints
    End Function

    ''' <summary>
    ''' The stitches of one fill column: its two ends on the outline and the marked needle points
    ''' between them (those closer than a third of a stitch to an end are left out), top to bottom
    ''' or bottom to top.
    ''' </summary>
    Private Function ReturnFillColumnPoints(Column As PointColumn, IsDownwards As Boolean, StitchLength As Single) As List(Of PointF)
        Dim MyPoints As New List(Of PointF)
        Dim MinimumGap As Single = Math.Min(2.0F, StitchLength / 3)
        MyPoints.Add(Column.ColumnStartPoint)
        For Row As Integer = 0 To Column.Points.Count - 1
            If Column.Pattern(Row) Then
                If DistanceTwoPoints(Column.Points(Row), Column.ColumnStartPoint) > MinimumGap And DistanceTwoPoints(Column.Points(Row), Column.ColumnEndPoint) > MinimumGap Then
                    MyPoints.Add(Column.Points(Row))
                End If
            End If
        Next
        MyPoints.Add(Column.ColumnEndPoint)
        If Not IsDownwards Then MyPoints.Reverse()
        Return MyPoints
    End Function

#End Region

#Region "Patterns"

    ''' <summary>
    ''' The points of a fill pattern object: the pattern cell (StichObjectPoints, X below ProgWidth
    ''' and Y below ProgHeight) repeated over the shape, one cell column every ProgWidth rows of
    ''' Spacing and every ProgHeight units down. Every other cell column moves down by ProgOffset
    ''' (by a random part of it with ProgRandom). Only points inside the shape are kept; they are
    ''' shown as points, not joined.
    ''' </summary>
    Private Sub CreateFillPatternStitches(Graphic As GraphicOject)
        If Graphic.StichObjectPoints.Count = 0 Or Graphic.ProgWidth <= 0 Or Graphic.ProgHeight <= 0 Then Exit Sub
        Dim Outline As List(Of PointF) = Nothing
        Dim Holes As List(Of List(Of PointF)) = Nothing
        Dim AddedParts As List(Of List(Of PointF)) = Nothing
        Dim IntersectionParts As List(Of List(Of PointF)) = Nothing
        ReturnFillPolygons(Graphic, Outline, Holes, AddedParts, IntersectionParts)
        If Outline.Count < 3 Then Exit Sub
        Dim MyBounds As RectangleF = ReturnPolygonsBounds(New List(Of List(Of PointF)) From {Outline})
        Dim ColumnSpacing As Single = Graphic.Spacing
        If ColumnSpacing <= 0 Then ColumnSpacing = 2
        Dim CellWidth As Single = Graphic.ProgWidth * ColumnSpacing
        Dim CellHeight As Single = Graphic.ProgHeight
        Dim CellColumn As Integer = 0
        Dim CellX As Single = MyBounds.X
        Do While CellX <= MyBounds.Right
            Dim ColumnOffset As Single = 0
            If IsOdd(CellColumn) Then
                ColumnOffset = Graphic.ProgOffset
                If Graphic.ProgRandom Then ColumnOffset = CSng(StitchesRandom.NextDouble * Graphic.ProgOffset)
            End If
            Dim CellY As Single = MyBounds.Y - CellHeight + ColumnOffset
            Do While CellY <= MyBounds.Bottom
                For Each PatternPoint In Graphic.StichObjectPoints
                    Dim MyPoint As New PointF(CellX + PatternPoint.X * ColumnSpacing, CellY + PatternPoint.Y)
                    If IsPointInFill(MyPoint, Outline, Holes, AddedParts, IntersectionParts) Then AddStitchPoint(Graphic, MyPoint)
                Next
                CellY += CellHeight
            Loop
            CellX += CellWidth
            CellColumn += 1
        Loop
    End Sub

    ''' <summary>
    ''' The points of a stitch pattern or motif file for Graphic: its StichObjectPoints, loaded from
    ''' StitchPatternFilename when empty.
    ''' </summary>
    Private Function ReturnPatternPoints(Graphic As GraphicOject) As List(Of PointF)
        If Graphic.StichObjectPoints.Count = 0 And Graphic.StitchPatternFilename <> "" Then
            OpenStitchPattern(Graphic)
        End If
        Return Graphic.StichObjectPoints
    End Function

    ''' <summary>
    ''' A motif fill: the motif (the stitch pattern file) is repeated in columns over the shape turned
    ''' by Angle, one under the other. Columns are the motif width (PatternScale, changing to
    ''' PatternScaleXEnd across the shape) plus Gap apart; motifs are the motif height (PatternScaleY
    ''' to PatternScaleYEnd) apart, and every other column moves down by MotifOffsetY. With
    ''' FlipStitchPattern the motif is mirrored, with AlternateColumns every other column is stitched
    ''' bottom to top. Without automatic scaling PatternCount columns start PatternOffset in. With
    ''' MultipleMotifs the columns take the motifs of MultipleMotifsList in turn. Points outside the
    ''' shape or in its holes are left out and the motif goes on at its next point inside.
    ''' </summary>
    Private Sub CreateMotifFillStitches(Graphic As GraphicOject)
        Dim Outline As List(Of PointF) = Nothing
        Dim Holes As List(Of List(Of PointF)) = Nothing
        Dim AddedParts As List(Of List(Of PointF)) = Nothing
        Dim IntersectionParts As List(Of List(Of PointF)) = Nothing
        ReturnFillPolygons(Graphic, Outline, Holes, AddedParts, IntersectionParts)
        If Outline.Count < 3 Then Exit Sub

        ' The motifs and their settings: one, or each entry of MultipleMotifsList.
        Dim Motifs As New List(Of List(Of PointF))
        Dim MotifSettings As New List(Of MultipleMotifClass)
        If Graphic.MultipleMotifs And Graphic.MultipleMotifsList.Count > 0 Then
            For Each MotifEntry In Graphic.MultipleMotifsList
                Dim MotifGraphic As New GraphicOject
                MotifGraphic.StitchPatternFilename = MotifEntry.StitchPatternFilename
                OpenStitchPattern(MotifGraphic)
                If MotifGraphic.StichObjectPoints.Count > 1 Then
                    Motifs.Add(MotifGraphic.StichObjectPoints)
                    MotifSettings.Add(MotifEntry)
                End If
            Next
        End If
        If Motifs.Count = 0 Then
            Dim MotifPoints As List(Of PointF) = ReturnPatternPoints(Graphic)
            If MotifPoints.Count > 1 Then
                Motifs.Add(MotifPoints)
                MotifSettings.Add(New MultipleMotifClass(Graphic.StitchPatternFilename, Graphic.Gap, Graphic.MotifOffsetY, Graphic.PatternAuto, Graphic.PatternCount, Graphic.PatternOffset, Graphic.PatternScale, Graphic.PatternScaleXEnd, Graphic.PatternScaleY, Graphic.PatternScaleYEnd, Graphic.FlipStitchPattern))
            End If
        End If
        If Motifs.Count = 0 Then Exit Sub
        ' The hole region in design units, before the shape is turned.
        Dim DesignHoles As New List(Of List(Of PointF))
        For Each Hole In Holes
            DesignHoles.Add(New List(Of PointF)(Hole))
        Next

        Dim OuterPolygons As New List(Of List(Of PointF)) From {Outline}
        Dim RotationCenter As PointF
        Dim OriginalBounds As RectangleF = ReturnPolygonsBounds(OuterPolygons)
        RotationCenter = New PointF(OriginalBounds.X + OriginalBounds.Width / 2, OriginalBounds.Y + OriginalBounds.Height / 2)
        Dim FrameAngle As Single = 0
        If Graphic.PatternAuto Then FrameAngle = Graphic.Angle
        If FrameAngle <> 0 Then
            RotatePointArray(FrameAngle, Outline, RotationCenter)
            RotatePolygons(FrameAngle, Holes, RotationCenter)
            RotatePolygons(FrameAngle, AddedParts, RotationCenter)
            RotatePolygons(FrameAngle, IntersectionParts, RotationCenter)
        End If
        ' Points in holes stay for now; they are taken out after the motifs are laid.
        Dim NoHoles As New List(Of List(Of PointF))
        OuterPolygons = New List(Of List(Of PointF)) From {Outline}
        OuterPolygons.AddRange(AddedParts)
        Dim MyBounds As RectangleF = ReturnPolygonsBounds(OuterPolygons)

        ' The column widths decide how many columns there are.
        Dim FirstSettings As MultipleMotifClass = MotifSettings(0)
        Dim FirstWidth As PointF = GetPatternWidth(Motifs(0))
        Dim MotifWidth As Single = FirstWidth.Y - FirstWidth.X
        If MotifWidth <= 0 Then MotifWidth = 1
        Dim StartScaleX As Single = FirstSettings.PatternScale
        If StartScaleX <= 0 Then StartScaleX = 1
        Dim EndScaleX As Single = FirstSettings.PatternScaleXEnd
        If EndScaleX <= 0 Then EndScaleX = StartScaleX
        Dim AverageColumnWidth As Single = MotifWidth * (StartScaleX + EndScaleX) / 2 + FirstSettings.Gap
        If AverageColumnWidth <= 0 Then AverageColumnWidth = MotifWidth
        Dim NumberOfColumns As Integer
        Dim ColumnX As Single = MyBounds.X
        If FirstSettings.PatternAuto Then
            NumberOfColumns = CInt(Math.Ceiling(MyBounds.Width / AverageColumnWidth))
        Else
            NumberOfColumns = FirstSettings.PatternCount
            ColumnX += FirstSettings.PatternOffset
        End If
        If NumberOfColumns < 1 Then NumberOfColumns = 1

        Dim MaxLength As Single = Graphic.StichLength
        If MaxLength <= 0 Then MaxLength = 25
        Dim AllPoints As New List(Of PointF)
        For Column As Integer = 0 To NumberOfColumns - 1
            Dim MotifIndex As Integer = Column Mod Motifs.Count
            Dim Settings As MultipleMotifClass = MotifSettings(MotifIndex)
            Dim Motif As List(Of PointF) = Motifs(MotifIndex)
            Dim Fraction As Single = 0
            If NumberOfColumns > 1 Then Fraction = CSng(Column / (NumberOfColumns - 1))
            Dim ScaleXStart As Single = Settings.PatternScale
            If ScaleXStart <= 0 Then ScaleXStart = 1
            Dim ScaleXEnd As Single = Settings.PatternScaleXEnd
            If ScaleXEnd <= 0 Then ScaleXEnd = ScaleXStart
            Dim ScaleYStart As Single = Settings.PatternScaleY
            If ScaleYStart <= 0 Then ScaleYStart = 1
            Dim ScaleYEnd As Single = Settings.PatternScaleYEnd
            If ScaleYEnd <= 0 Then ScaleYEnd = ScaleYStart
            Dim ScaleX As Single = ScaleXStart + (ScaleXEnd - ScaleXStart) * Fraction
            Dim ScaleY As Single = ScaleYStart + (ScaleYEnd - ScaleYStart) * Fraction
            Dim PatternWidth As PointF = GetPatternWidth(Motif)
            Dim PatternHeight As PointF = GetPatternHeight(Motif)
            Dim MotifHeight As Single = (PatternHeight.Y - PatternHeight.X) * ScaleY
            If MotifHeight <= 0 Then MotifHeight = MaxLength

            Dim ColumnPoints As New List(Of PointF)
            Dim MotifY As Single = MyBounds.Y - MotifHeight
            If IsOdd(Column) Then MotifY += Settings.MotifOffsetY
            Do While MotifY <= MyBounds.Bottom
                For Each PatternPoint In Motif
                    Dim LocalY As Single = PatternPoint.Y - PatternHeight.X
                    If Settings.FlipStitchPattern Then LocalY = PatternHeight.Y - PatternPoint.Y
                    ColumnPoints.Add(New PointF(ColumnX + (PatternPoint.X - PatternWidth.X) * ScaleX, MotifY + LocalY * ScaleY))
                Next
                MotifY += MotifHeight
            Loop
            If Graphic.AlternateColumns And IsOdd(Column) Then ColumnPoints.Reverse()
            For Each MyPoint In ColumnPoints
                If IsPointInFill(MyPoint, Outline, NoHoles, AddedParts, IntersectionParts) Then AllPoints.Add(MyPoint)
            Next
            ColumnX += (PatternWidth.Y - PatternWidth.X) * ScaleX + Settings.Gap
        Next
        If AllPoints.Count = 0 Then Exit Sub
        If FrameAngle <> 0 Then RotatePointArray(-FrameAngle, AllPoints, RotationCenter)
        For Each MyPoint In AllPoints
            AddStitchPointWithSplits(Graphic, MyPoint, MaxLength, -1)
        Next

        ' A stitch that crosses a hole gets points in the hole (AddExtraPointsInHoles); then the
        ' points in holes are taken out and the ends joined along the hole's edge when
        ' DrawConnectionPaths is set (JustReturnPointsOutsideGraphicWithLines).
        If DesignHoles.Count > 0 Then
            ' Everything but the holes: a box round the design with the holes in it, filled
            ' alternate.
            Dim AllowedPath As New GraphicsPath(FillMode.Alternate)
            Dim DesignBounds As RectangleF = ReturnPolygonsBounds(New List(Of List(Of PointF)) From {ReturnFlattenedPolyline(Graphic, True)})
            AllowedPath.AddRectangle(New RectangleF(DesignBounds.X - 100, DesignBounds.Y - 100, DesignBounds.Width + 200, DesignBounds.Height + 200))
            For Each Hole In DesignHoles
                If Hole.Count > 2 Then AllowedPath.AddPolygon(Hole.ToArray)
            Next
            Dim HoleRegion As New Region(AllowedPath)
            AddExtraPointsInHoles(HoleRegion, New List(Of GraphicOject) From {Graphic})
            MakeStitchLineInfoMatchPoints(Graphic)
            JustReturnPointsOutsideGraphicWithLines(Graphic)
            Graphic.PathNeedsUpdate = True
        End If
    End Sub

    ''' <summary>
    ''' A stitch pattern along the path: the pattern (its X along the line, its Y across it) is laid
    ''' along the flattened path, repeated PatternCount times from PatternOffset or, with PatternAuto,
    ''' as many whole times as fit. The length scale goes from PatternScale to PatternScaleXEnd and
    ''' the height scale from PatternScaleY to PatternScaleYEnd along the line; FlipStitchPattern
    ''' mirrors it across the line. Without a pattern the line gets a running stitch.
    ''' </summary>
    Private Sub CreateStitchPatternStitches(Graphic As GraphicOject)
        Dim PatternPoints As List(Of PointF) = ReturnPatternPoints(Graphic)
        Dim MyPolyline As List(Of PointF) = ReturnFlattenedPolyline(Graphic, Graphic.Closed)
        If PatternPoints.Count < 2 Or MyPolyline.Count < 2 Then
            CreateRunningStitches(Graphic, Graphic.StichLength)
            Exit Sub
        End If
        Dim LineLength As Single = TotalPathLength(MyPolyline)
        Dim LineLengths As List(Of Single) = FlattenCurvePointsLengths(MyPolyline)
        Dim PatternWidth As PointF = GetPatternWidth(PatternPoints)
        Dim PatternHeight As PointF = GetPatternHeight(PatternPoints)
        Dim PatternLength As Single = PatternWidth.Y - PatternWidth.X
        If PatternLength <= 0 Or LineLength <= 0 Then
            CreateRunningStitches(Graphic, Graphic.StichLength)
            Exit Sub
        End If
        Dim PatternMiddle As Single = (PatternHeight.X + PatternHeight.Y) / 2

        Dim ScaleXStart As Single = Graphic.PatternScale
        If ScaleXStart <= 0 Then ScaleXStart = 1
        Dim ScaleXEnd As Single = Graphic.PatternScaleXEnd
        If ScaleXEnd <= 0 Then ScaleXEnd = ScaleXStart
        Dim ScaleYStart As Single = Graphic.PatternScaleY
        If ScaleYStart <= 0 Then ScaleYStart = 1
        Dim ScaleYEnd As Single = Graphic.PatternScaleYEnd
        If ScaleYEnd <= 0 Then ScaleYEnd = ScaleYStart

        Dim NumberOfPatterns As Integer
        Dim StartPosition As Single = 0
        If Graphic.PatternAuto Then
            ' Whole patterns stretched to fill the line exactly.
            NumberOfPatterns = CInt(Math.Round(LineLength / (PatternLength * (ScaleXStart + ScaleXEnd) / 2)))
            If NumberOfPatterns < 1 Then NumberOfPatterns = 1
        Else
            NumberOfPatterns = Graphic.PatternCount
            If NumberOfPatterns < 1 Then NumberOfPatterns = 1
            StartPosition = Graphic.PatternOffset
        End If
        ' The length of each repeat, growing from the start scale to the end scale.
        Dim RepeatLengths As New List(Of Single)
        Dim TotalRepeatLength As Single = 0
        For r As Integer = 0 To NumberOfPatterns - 1
            Dim Fraction As Single = 0
            If NumberOfPatterns > 1 Then Fraction = CSng(r / (NumberOfPatterns - 1))
            RepeatLengths.Add(PatternLength * (ScaleXStart + (ScaleXEnd - ScaleXStart) * Fraction))
            TotalRepeatLength += RepeatLengths.Last
        Next
        Dim Stretch As Single = 1
        If Graphic.PatternAuto And TotalRepeatLength > 0 Then Stretch = LineLength / TotalRepeatLength

        Dim Position As Single = StartPosition
        For r As Integer = 0 To NumberOfPatterns - 1
            Dim RepeatLength As Single = RepeatLengths(r) * Stretch
            For Each PatternPoint In PatternPoints
                Dim Along As Single = Position + (PatternPoint.X - PatternWidth.X) / PatternLength * RepeatLength
                If Along < 0 Or Along > LineLength Then Continue For
                Dim Fraction As Single = Along / LineLength
                Dim ScaleY As Single = ScaleYStart + (ScaleYEnd - ScaleYStart) * Fraction
                Dim Across As Single = (PatternPoint.Y - PatternMiddle) * ScaleY
                If Graphic.FlipStitchPattern Then Across = -Across
                Dim LinePoint As New PointF
                Dim Rotation As Single
                If Not ReturnPoint(Along, Rotation, MyPolyline, LineLengths, LinePoint) Then
                    LinePoint = MyPolyline.Last
                    Rotation = GetAngleOfLineNegativeOK(MyPolyline(MyPolyline.Count - 2), MyPolyline.Last)
                End If
                Dim Radians As Double = Rotation * Math.PI / 180
                ' Across the line is the direction turned 90 degrees from it. The last point of a
                ' repeat and the first of the next often fall together; one is enough.
                Dim PatternStitch As New PointF(CSng(LinePoint.X - Math.Sin(Radians) * Across), CSng(LinePoint.Y + Math.Cos(Radians) * Across))
                If Graphic.StichLinePoints.Count > 0 Then
                    If DistanceTwoPoints(Graphic.StichLinePoints.Last, PatternStitch) < 0.01 Then Continue For
                End If
                AddStitchPoint(Graphic, PatternStitch)
            Next
            Position += RepeatLength
        Next
        If Graphic.StichLinePoints.Count = 0 Then CreateRunningStitches(Graphic, Graphic.StichLength)
    End Sub

    ''' <summary>
    ''' String art over the outline. Progressive joins the two sides of every corner with
    ''' NumberOfLinesInLineColumn straight stitches (the classic curve of lines); Random joins points
    ''' EdgeSpacing apart along the outline in a random order.
    ''' </summary>
    Private Sub CreateStringArtStitches(Graphic As GraphicOject)
        Dim Pieces As List(Of List(Of PointF)) = ReturnFlattenedPieces(Graphic, Graphic.Closed)
        If Pieces.Count = 0 Then Exit Sub
        If Graphic.StringArtType = "Random" Then
            Dim EdgeSpacing As Single = Graphic.EdgeSpacing
            If EdgeSpacing <= 0 Then EdgeSpacing = 50
            Dim EdgePoints As List(Of PointF) = ReturnRunningStitchPoints(Pieces, EdgeSpacing)
            If EdgePoints.Count < 2 Then Exit Sub
            Dim CurrentIndex As Integer = 0
            AddStitchPoint(Graphic, EdgePoints(0))
            For i As Integer = 1 To EdgePoints.Count * 2
                Dim NextIndex As Integer = StitchesRandom.Next(EdgePoints.Count)
                If NextIndex = CurrentIndex Then NextIndex = (NextIndex + 1) Mod EdgePoints.Count
                AddStitchPoint(Graphic, EdgePoints(NextIndex))
                CurrentIndex = NextIndex
            Next
        Else
            Dim NumberOfLines As Integer = Graphic.NumberOfLinesInLineColumn
            If NumberOfLines < 2 Then NumberOfLines = 2
            Dim Corners As Integer = Pieces.Count - 1
            If Graphic.Closed Then Corners = Pieces.Count
            For c As Integer = 0 To Corners - 1
                Dim FirstSide As List(Of PointF) = Pieces(c)
                Dim SecondSide As List(Of PointF) = Pieces((c + 1) Mod Pieces.Count)
                Dim FirstLength As Single = TotalPathLength(FirstSide)
                Dim SecondLength As Single = TotalPathLength(SecondSide)
                Dim FirstLengths As List(Of Single) = FlattenCurvePointsLengths(FirstSide)
                Dim SecondLengths As List(Of Single) = FlattenCurvePointsLengths(SecondSide)
                For k As Integer = 0 To NumberOfLines
                    Dim Fraction As Single = CSng(k / NumberOfLines)
                    Dim Point1 As PointF = ReturnPointAtFraction(FirstSide, FirstLengths, FirstLength, Fraction)
                    Dim Point2 As PointF = ReturnPointAtFraction(SecondSide, SecondLengths, SecondLength, Fraction)
                    ' Every other line is laid from the second side, so the thread zigzags.
                    If IsOdd(k) Then
                        AddStitchPoint(Graphic, Point2)
                        AddStitchPoint(Graphic, Point1)
                    Else
                        AddStitchPoint(Graphic, Point1)
                        AddStitchPoint(Graphic, Point2)
                    End If
                Next
            Next
            If Graphic.StichLinePoints.Count = 0 Then CreateRunningStitches(Graphic, Graphic.StichLength)
        End If
    End Sub

#End Region

#Region "Cutwork"

    ''' <summary>
    ''' Cutwork: the outline is cut by 2 or 4 cutwork needles (NumberOfCutters), each with its blade
    ''' at its own angle (2 needles 45 and 135 degrees, 4 needles 0, 45, 90 and 135). Every piece of
    ''' the outline goes to the needle whose blade lies closest to its direction. Cuts are
    ''' CutterSpacing apart; after every CutLineLength of cut a TabSize piece is left uncut to hold
    ''' the fabric (no tabs when TabSize is 0). Each needle's cuts are a child object in its needle
    ''' colour; the parent holds them all in needle order.
    ''' </summary>
    Private Sub CreateCutworkStitches(Graphic As GraphicOject)
        ' The needle children of the last update are replaced.
        Graphic.ChildGraphic.RemoveAll(Function(ChildLine) ChildLine.Comments = "CutworkNeedle")
        If Graphic.PathPoints.Count < 2 Then Exit Sub
        Dim MyPolyline As List(Of PointF) = ReturnFlattenedPolyline(Graphic, Graphic.Closed)
        If MyPolyline.Count < 2 Then Exit Sub
        Dim CutterSpacing As Single = Graphic.CutterSpacing
        If CutterSpacing <= 0 Then CutterSpacing = 5
        Dim CutPoints As List(Of PointF) = ReturnEvenlySpacedPoints(MyPolyline, CutterSpacing)

        Dim BladeAngles As New List(Of Single)
        If Graphic.NumberOfCutters = "4 Cutwork Needles" Then
            BladeAngles.AddRange(New Single() {0, 45, 90, 135})
        Else
            BladeAngles.AddRange(New Single() {45, 135})
        End If
        Dim Needles As New List(Of GraphicOject)
        For n As Integer = 0 To BladeAngles.Count - 1
            Dim Needle As New GraphicOject
            Needle.PathPoints.Clear()
            Needle.TypeOfStichLine = "Single"
            Needle.Comments = "CutworkNeedle"
            ' Needle colours are the fixed colours -1 to -4.
            Needle.ColorNumber = -1 - n
            Needle.Color = GetColorFromIndex(Needle.ColorNumber)
            Needle.AppliqueStep = Graphic.AppliqueStep
            Needles.Add(Needle)
        Next

        Dim CutSoFar As Single = 0
        Dim InTab As Boolean = False
        Dim TabSoFar As Single = 0
        Dim LastNeedle As Integer = -1
        For i As Integer = 1 To CutPoints.Count - 1
            Dim StepLength As Single = DistanceTwoPoints(CutPoints(i - 1), CutPoints(i))
            If Graphic.TabSize > 0 Then
                If InTab Then
                    TabSoFar += StepLength
                    If TabSoFar >= Graphic.TabSize Then
                        InTab = False
                        CutSoFar = 0
                    End If
                    LastNeedle = -1
                    Continue For
                End If
                CutSoFar += StepLength
                If Graphic.CutLineLength > 0 And CutSoFar > Graphic.CutLineLength Then
                    InTab = True
                    TabSoFar = 0
                    LastNeedle = -1
                    Continue For
                End If
            End If
            Dim PieceAngle As Single = GetAngleOfLine(CutPoints(i - 1), CutPoints(i))
            Dim BestNeedle As Integer = 0
            Dim BestDifference As Single = Single.MaxValue
            For n As Integer = 0 To BladeAngles.Count - 1
                Dim Difference As Single = Math.Abs(PieceAngle - BladeAngles(n))
                If Difference > 90 Then Difference = 180 - Difference
                If Difference < BestDifference Then
                    BestDifference = Difference
                    BestNeedle = n
                End If
            Next
            Dim Needle As GraphicOject = Needles(BestNeedle)
            If LastNeedle <> BestNeedle Or Needle.StichLinePoints.Count = 0 Then AddStitchPoint(Needle, CutPoints(i - 1))
            AddStitchPoint(Needle, CutPoints(i))
            LastNeedle = BestNeedle
        Next
        For Each Needle In Needles
            If Needle.StichLinePoints.Count > 0 Then
                Graphic.ChildGraphic.Add(Needle)
                AppendStitches(Graphic, Needle)
            End If
        Next
    End Sub

#End Region

#Region "Objects and lettering"

    ''' <summary>
    ''' Moves every path point of Graphic and of all its children (at every depth) by MyMatrix and
    ''' flags them for a new path and new stitches.
    ''' </summary>
    Private Sub TransformAllPathPoints(Graphic As GraphicOject, MyMatrix As Matrix)
        If Graphic.PathPoints.Count > 0 Then
            Dim TempPoints() As PointF = Graphic.PathPoints.ToArray
            MyMatrix.TransformPoints(TempPoints)
            Graphic.PathPoints = TempPoints.ToList
        End If
        Graphic.PathNeedsUpdate = True
        Graphic.StitchesNeedUpdate = True
        For Each ChildLine As GraphicOject In Graphic.ChildGraphic
            TransformAllPathPoints(ChildLine, MyMatrix)
        Next
    End Sub

    ''' <summary>
    ''' Moves every path point of Graphic and its children (at every depth) onto a line: X along the
    ''' line from Along, Y across it (the distorting of letters and objects to the line).
    ''' </summary>
    Private Sub DistortAllPathPointsToLine(Graphic As GraphicOject, Along As Single, MyPolyline As List(Of PointF), MyLengths As List(Of Single), LineLength As Single)
        For i As Integer = 0 To Graphic.PathPoints.Count - 1
            Graphic.PathPoints(i) = ReturnPointAlongLine(Along + Graphic.PathPoints(i).X, Graphic.PathPoints(i).Y, MyPolyline, MyLengths, LineLength)
        Next
        Graphic.PathNeedsUpdate = True
        Graphic.StitchesNeedUpdate = True
        For Each ChildLine As GraphicOject In Graphic.ChildGraphic
            DistortAllPathPointsToLine(ChildLine, Along, MyPolyline, MyLengths, LineLength)
        Next
    End Sub

    ''' <summary>
    ''' The point Along the line and Across from it (positive Across to the right of the line's
    ''' direction, which is down for a line drawn left to right). Beyond the ends the line goes on
    ''' straight.
    ''' </summary>
    Private Function ReturnPointAlongLine(Along As Single, Across As Single, MyPolyline As List(Of PointF), MyLengths As List(Of Single), LineLength As Single) As PointF
        Dim LinePoint As New PointF
        Dim Rotation As Single
        If Along < 0 Then
            Rotation = GetAngleOfLineNegativeOK(MyPolyline(0), MyPolyline(1))
            LinePoint = MyPolyline(0)
            Dim Radians0 As Double = Rotation * Math.PI / 180
            LinePoint = New PointF(CSng(LinePoint.X + Math.Cos(Radians0) * Along), CSng(LinePoint.Y + Math.Sin(Radians0) * Along))
        ElseIf Not ReturnPoint(Along, Rotation, MyPolyline, MyLengths, LinePoint) Then
            Rotation = GetAngleOfLineNegativeOK(MyPolyline(MyPolyline.Count - 2), MyPolyline.Last)
            Dim Radians1 As Double = Rotation * Math.PI / 180
            Dim Beyond As Single = Along - LineLength
            LinePoint = New PointF(CSng(MyPolyline.Last.X + Math.Cos(Radians1) * Beyond), CSng(MyPolyline.Last.Y + Math.Sin(Radians1) * Beyond))
        End If
        Dim Radians As Double = Rotation * Math.PI / 180
        Return New PointF(CSng(LinePoint.X - Math.Sin(Radians) * Across), CSng(LinePoint.Y + Math.Cos(Radians) * Across))
    End Function

    ''' <summary>
    ''' The bounds of the path points of Graphic and all its children; Found is False without points.
    ''' </summary>
    Private Sub ReturnAllPathPointsBounds(Graphic As GraphicOject, ByRef MinX As Single, ByRef MaxX As Single, ByRef MinY As Single, ByRef MaxY As Single, ByRef Found As Boolean)
        For Each MyPoint In Graphic.PathPoints
            If Not Found Then
                MinX = MyPoint.X
                MaxX = MyPoint.X
                MinY = MyPoint.Y
                MaxY = MyPoint.Y
                Found = True
            Else
                If MyPoint.X < MinX Then MinX = MyPoint.X
                If MyPoint.X > MaxX Then MaxX = MyPoint.X
                If MyPoint.Y < MinY Then MinY = MyPoint.Y
                If MyPoint.Y > MaxY Then MaxY = MyPoint.Y
            End If
        Next
        For Each ChildLine As GraphicOject In Graphic.ChildGraphic
            If ChildLine.IsShapeCurve Then Continue For
            ReturnAllPathPointsBounds(ChildLine, MinX, MaxX, MinY, MaxY, Found)
        Next
    End Sub

    ''' <summary>
    ''' A deep copy with its runtime paths made at every depth.
    ''' </summary>
    Private Function ReturnWorkingCopy(Graphic As GraphicOject) As GraphicOject
        Dim MyCopy As GraphicOject = CopyClass(Graphic)
        InitializeAllNonSerialiableComponents(MyCopy)
        Return MyCopy
    End Function

    Private Sub InitializeAllNonSerialiableComponents(Graphic As GraphicOject)
        Graphic.InitializeNonSerialiableComponents()
        For Each ChildLine As GraphicOject In Graphic.ChildGraphic
            InitializeAllNonSerialiableComponents(ChildLine)
        Next
    End Sub

    ''' <summary>
    ''' An object: the graphics of its first child (an ObjectsChildren group) are stitched in order.
    ''' With a shape curve child the graphics are first fitted into that four sided shape
    ''' (EnvelopeTransform) on copies, so the object itself keeps its graphics.
    ''' </summary>
    Private Sub CreateObjectStitches(Graphic As GraphicOject)
        If Graphic.ChildGraphic.Count = 0 Then Exit Sub
        Dim ObjectGraphics As List(Of GraphicOject)
        If Graphic.ChildGraphic(0).TypeOfStichLine = "ObjectsChildren" Then
            ObjectGraphics = Graphic.ChildGraphic(0).ChildGraphic
        Else
            ObjectGraphics = Graphic.ChildGraphic.Where(Function(ChildLine) Not ChildLine.IsShapeCurve).ToList
        End If
        Dim ShapeCurve As GraphicOject = Nothing
        For Each ChildLine As GraphicOject In Graphic.ChildGraphic
            If ChildLine.IsShapeCurve Then
                ShapeCurve = ChildLine
                Exit For
            End If
        Next
        If IsNothing(ShapeCurve) Then
            UpdateChildStitchesAndCollect(Graphic, ObjectGraphics, Nothing)
        Else
            Dim ShapedGraphics As New List(Of GraphicOject)
            For Each ObjectGraphic In ObjectGraphics
                ShapedGraphics.Add(ReturnWorkingCopy(ObjectGraphic))
            Next
            ' The envelope is measured on the stitches, so they are made before and after.
            For Each ShapedGraphic In ShapedGraphics
                UpdateOneChildStitches(ShapedGraphic, Nothing)
            Next
            EnvelopeTransform(ReturnWorkingCopy(ShapeCurve), ShapedGraphics)
            For Each ShapedGraphic In ShapedGraphics
                ShapedGraphic.PathNeedsUpdate = True
            Next
            UpdateChildStitchesAndCollect(Graphic, ShapedGraphics, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' An object pattern: the object children (type Object) are laid along the line one after the
    ''' other, TextSpacingValue apart and scaled by LetteringScale, and repeated until the line is
    ''' full. With FitToLine one row of the objects is scaled to fill the line. ShapeLettersType
    ''' DistortToLine bends each object along the line; otherwise each is turned to the line.
    ''' </summary>
    Private Sub CreateObjectPatternStitches(Graphic As GraphicOject)
        Dim PatternObjects As List(Of GraphicOject) = Graphic.ChildGraphic.Where(Function(ChildLine) ChildLine.TypeOfStichLine = "Object").ToList
        If PatternObjects.Count = 0 Then Exit Sub
        Dim MyPolyline As List(Of PointF) = ReturnFlattenedPolyline(Graphic, Graphic.Closed)
        If MyPolyline.Count < 2 Then Exit Sub
        Dim LineLength As Single = TotalPathLength(MyPolyline)
        Dim LineLengths As List(Of Single) = FlattenCurvePointsLengths(MyPolyline)
        If LineLength <= 0 Then Exit Sub

        Dim Widths As New List(Of Single)
        Dim Lefts As New List(Of Single)
        Dim Middles As New List(Of Single)
        Dim RowWidth As Single = 0
        For Each PatternObject In PatternObjects
            Dim MinX, MaxX, MinY, MaxY As Single
            Dim Found As Boolean = False
            ReturnAllPathPointsBounds(PatternObject, MinX, MaxX, MinY, MaxY, Found)
            If Not Found Then
                MinX = 0
                MaxX = 0
            End If
            Lefts.Add(MinX)
            Widths.Add(MaxX - MinX)
            Middles.Add((MinY + MaxY) / 2)
            RowWidth += MaxX - MinX
        Next
        RowWidth += Graphic.TextSpacingValue * (PatternObjects.Count - 1)
        Dim MyScale As Single = Graphic.LetteringScale
        If MyScale <= 0 Then MyScale = 1
        If Graphic.FitToLine And RowWidth > 0 Then MyScale = LineLength / RowWidth

        Dim Along As Single = 0
        Dim ObjectIndex As Integer = 0
        Dim PlacedCount As Integer = 0
        Do
            Dim ObjectWidth As Single = Widths(ObjectIndex) * MyScale
            If PlacedCount > 0 And Along + ObjectWidth > LineLength + 0.01 Then Exit Do
            If Graphic.FitToLine And PlacedCount >= PatternObjects.Count Then Exit Do
            Dim Placed As GraphicOject = ReturnWorkingCopy(PatternObjects(ObjectIndex))
            Dim LocalMatrix As New Matrix
            LocalMatrix.Scale(MyScale, MyScale)
            LocalMatrix.Translate(-Lefts(ObjectIndex), -Middles(ObjectIndex))
            TransformAllPathPoints(Placed, LocalMatrix)
            If Graphic.ShapeLettersType = "DistortToLine" Then
                DistortAllPathPointsToLine(Placed, Along, MyPolyline, LineLengths, LineLength)
            Else
                Dim Rotation As Single
                Dim CenterPoint As New PointF
                If Not ReturnPoint(Along + ObjectWidth / 2, Rotation, MyPolyline, LineLengths, CenterPoint) Then
                    CenterPoint = MyPolyline.Last
                    Rotation = GetAngleOfLineNegativeOK(MyPolyline(MyPolyline.Count - 2), MyPolyline.Last)
                End If
                Dim PlaceMatrix As New Matrix
                PlaceMatrix.Translate(CenterPoint.X, CenterPoint.Y)
                PlaceMatrix.Rotate(Rotation)
                PlaceMatrix.Translate(-ObjectWidth / 2, 0)
                TransformAllPathPoints(Placed, PlaceMatrix)
            End If
            UpdateStitches(Placed, Nothing)
            AppendStitches(Graphic, Placed)
            Along += ObjectWidth + Graphic.TextSpacingValue * MyScale
            ObjectIndex = (ObjectIndex + 1) Mod PatternObjects.Count
            PlacedCount += 1
            If ObjectWidth + Graphic.TextSpacingValue * MyScale <= 0 Then Exit Do
        Loop
    End Sub

    ''' <summary>
    ''' The width of a letter of the lettering set: from TextStartOffset to TextEndOffset when the
    ''' letter has them, else the bounds of its points.
    ''' </summary>
    Private Sub ReturnLetterExtent(Letter As GraphicOject, ByRef LeftX As Single, ByRef RightX As Single)
        Dim MinX, MaxX, MinY, MaxY As Single
        Dim Found As Boolean = False
        ReturnAllPathPointsBounds(Letter, MinX, MaxX, MinY, MaxY, Found)
        If Letter.TextEndOffset > Letter.TextStartOffset Then
            LeftX = Letter.TextStartOffset
            RightX = Letter.TextEndOffset
        ElseIf Found Then
            LeftX = MinX
            RightX = MaxX
        Else
            LeftX = 0
            RightX = 0
        End If
    End Sub

    ''' <summary>
    ''' Lettering: for every character of LetteringText the matching letter of the lettering set
    ''' (the child whose LetterID is the character) is copied, scaled by LetteringScale (AspectRatio
    ''' widens it), spaced by TextSpacing and laid along the path turned to it (or bent along it with
    ''' DistortToLine), with the letter's own Y offset, turn (TextRotation) and skew. FitToLine scales
    ''' the text to the length of the path. The letter strokes take the lettering's satin spacing,
    ''' edge treatment, running stitch length, underlay (unless Original) and colours, then are
    ''' stitched. Envelope lettering lays the letters in a straight row and fits them into the
    ''' lettering's own four sided outline (EnvelopeTransform). Letters marked in LetterIsNotStitched
    ''' keep their place but get no stitches.
    ''' </summary>
    Private Sub CreateLetteringStitches(Graphic As GraphicOject)
        If IsNothing(Graphic.LetteringText) Then Exit Sub
        If Graphic.LetteringText.Length = 0 Then Exit Sub
        Dim IsEnvelope As Boolean = Graphic.TypeOfStichLine = "EnvelopeLettering"
        Dim MyPolyline As List(Of PointF) = ReturnFlattenedPolyline(Graphic, Graphic.Closed)
        If IsEnvelope Or MyPolyline.Count < 2 Then
            ' A straight line to the right of the first point.
            Dim StartPoint As New PointF(0, 0)
            If Graphic.PathPoints.Count > 0 And Not IsEnvelope Then StartPoint = Graphic.PathPoints(0)
            MyPolyline = New List(Of PointF) From {StartPoint, New PointF(StartPoint.X + 100000, StartPoint.Y)}
        End If
        Dim LineLength As Single = TotalPathLength(MyPolyline)
        Dim LineLengths As List(Of Single) = FlattenCurvePointsLengths(MyPolyline)

        ' The letters of the text and their widths.
        Dim Letters As New List(Of GraphicOject)
        Dim LeftXs As New List(Of Single)
        Dim Widths As New List(Of Single)
        Dim SpaceWidth As Single = 0
        Dim LetterCount As Integer = 0
        For Each ChildLine As GraphicOject In Graphic.ChildGraphic
            If ChildLine.TypeOfStichLine = "EmbroideryFont" And ChildLine.LetterID <> " " Then
                Dim LeftX, RightX As Single
                ReturnLetterExtent(ChildLine, LeftX, RightX)
                SpaceWidth += RightX - LeftX
                LetterCount += 1
            End If
        Next
        If LetterCount > 0 Then SpaceWidth = SpaceWidth / LetterCount / 2 Else SpaceWidth = 30
        Dim TextWidth As Single = 0
        For i As Integer = 0 To Graphic.LetteringText.Length - 1
            Dim MyLetter As String = Mid(Graphic.LetteringText, i + 1, 1)
            Dim Letter As GraphicOject = Nothing
            For Each ChildLine As GraphicOject In Graphic.ChildGraphic
                If ChildLine.LetterID = MyLetter And ChildLine.TypeOfStichLine = "EmbroideryFont" Then
                    Letter = ChildLine
                    Exit For
                End If
            Next
            Letters.Add(Letter)
            If IsNothing(Letter) Then
                LeftXs.Add(0)
                Widths.Add(SpaceWidth)
            Else
                Dim LeftX, RightX As Single
                ReturnLetterExtent(Letter, LeftX, RightX)
                If RightX - LeftX <= 0 And MyLetter = " " Then RightX = LeftX + SpaceWidth
                LeftXs.Add(LeftX)
                Widths.Add(RightX - LeftX)
            End If
            TextWidth += Widths.Last + ReturnLetterSpacing(Graphic, i)
        Next

        Dim MyScale As Single = Graphic.LetteringScale
        If MyScale <= 0 Then MyScale = 1
        If Graphic.FitToLine And Not IsEnvelope And TextWidth > 0 Then MyScale = LineLength / TextWidth
        Dim AspectRatio As Single = Graphic.AspectRatio
        If AspectRatio <= 0 Then AspectRatio = 1

        Dim PlacedLetters As New List(Of GraphicOject)
        Dim Along As Single = 0
        For i As Integer = 0 To Letters.Count - 1
            Along += ReturnLetterSpacing(Graphic, i) * MyScale
            Dim LetterWidth As Single = Widths(i) * MyScale * AspectRatio
            Dim IsStitched As Boolean = Not IsNothing(Letters(i))
            If i < Graphic.LetterIsNotStitched.Count Then
                If Graphic.LetterIsNotStitched(i) Then IsStitched = False
            End If
            If IsStitched Then
                Dim Placed As GraphicOject = ReturnWorkingCopy(Letters(i))
                ApplyLetteringSettings(Graphic, Placed, i)
                ' The letter is moved to start at 0 and scaled about its start on the base line.
                For Each Stroke As GraphicOject In Placed.ChildGraphic
                    TransformOnlyThisGraphic(Stroke, -LeftXs(i), 0)
                    ScaleOnlyThisGraphic(Stroke, MyScale * AspectRatio, MyScale)
                Next
                If Graphic.ShapeLettersType = "DistortToLine" And Not IsEnvelope Then
                    DistortAllPathPointsToLine(Placed, Along, MyPolyline, LineLengths, LineLength)
                Else
                    Dim Rotation As Single
                    Dim CenterPoint As New PointF
                    If Not ReturnPoint(Along + LetterWidth / 2, Rotation, MyPolyline, LineLengths, CenterPoint) Then
                        CenterPoint = MyPolyline.Last
                        Rotation = GetAngleOfLineNegativeOK(MyPolyline(MyPolyline.Count - 2), MyPolyline.Last)
                    End If
                    Dim LetterRotation As Single = 0
                    Dim LetterYOffset As Integer = 0
                    Dim ShearX As Single = 0
                    Dim ShearY As Single = 0
                    If i < Graphic.TextRotation.Count Then LetterRotation = Graphic.TextRotation(i)
                    If i < Graphic.TextYOffset.Count Then LetterYOffset = Graphic.TextYOffset(i)
                    If i < Graphic.TextSkewX.Count Then ShearX = Graphic.TextSkewX(i) / 100
                    If i < Graphic.TextSkewY.Count Then ShearY = Graphic.TextSkewY(i) / 100
                    For Each Stroke As GraphicOject In Placed.ChildGraphic
                        PlaceStrokeOnLine(Stroke, Rotation, LetterRotation, CenterPoint, LetterWidth, LetterYOffset, ShearX, ShearY)
                    Next
                End If
                PlacedLetters.Add(Placed)
            End If
            Along += LetterWidth
        Next
        If PlacedLetters.Count = 0 Then Exit Sub

        For Each Placed In PlacedLetters
            UpdateOneChildStitches(Placed, Nothing)
        Next
        If IsEnvelope Then
            Dim EnvelopeShape As GraphicOject = ReturnWorkingCopy(Graphic)
            EnvelopeShape.ChildGraphic.Clear()
            EnvelopeTransform(EnvelopeShape, PlacedLetters)
            For Each Placed In PlacedLetters
                For Each Stroke As GraphicOject In Placed.ChildGraphic
                    Stroke.PathNeedsUpdate = True
                Next
                UpdateOneChildStitches(Placed, Nothing)
            Next
        End If
        For Each Placed In PlacedLetters
            AppendStitches(Graphic, Placed)
        Next
    End Sub

    ''' <summary>
    ''' The space before letter i, which moves it and the letters after it: its own TextSpacing,
    ''' else TextSpacingValue. The first letter moves only by what its row differs from
    ''' TextSpacingValue, so the text still starts at the line's start.
    ''' </summary>
    Private Function ReturnLetterSpacing(Graphic As GraphicOject, i As Integer) As Single
        Dim Spacing As Single = Graphic.TextSpacingValue
        If i < Graphic.TextSpacing.Count Then Spacing = Graphic.TextSpacing(i)
        If i = 0 Then Return Spacing - Graphic.TextSpacingValue
        Return Spacing
    End Function

    ''' <summary>
    ''' Lays the points of a stroke and its rails (its direct children) on the line with
    ''' TranslateThenRotatePointArray: centred on CenterPoint, turned to the line and by the letter's
    ''' own turn, moved by its Y offset and skewed.
    ''' </summary>
    Private Sub PlaceStrokeOnLine(Stroke As GraphicOject, Rotation As Single, LetterRotation As Single, CenterPoint As PointF, LetterWidth As Single, LetterYOffset As Integer, ShearX As Single, ShearY As Single)
        Dim StrokePoints As List(Of PointF) = Stroke.PathPoints
        TranslateThenRotatePointArray(Rotation, LetterRotation, StrokePoints, CenterPoint, LetterWidth, LetterYOffset, ShearX, ShearY)
        Stroke.PathPoints = StrokePoints
        Stroke.PathNeedsUpdate = True
        Stroke.StitchesNeedUpdate = True
        For Each ChildLine As GraphicOject In Stroke.ChildGraphic
            Dim ChildPoints As List(Of PointF) = ChildLine.PathPoints
            TranslateThenRotatePointArray(Rotation, LetterRotation, ChildPoints, CenterPoint, LetterWidth, LetterYOffset, ShearX, ShearY)
            ChildLine.PathPoints = ChildPoints
        Next
    End Sub

    ''' <summary>
    ''' Gives the strokes of a placed letter the lettering's settings: satin spacing, edge treatment
    ''' and underlay (unless the underlay is Original) for satins, RunningStitchLength for lines, the
    ''' lettering colour (or the chosen colours of a multi colour set), the applique steps that are
    ''' switched on, and the locks at the letter's ends when its neighbours need them (LockNeeded).
    ''' </summary>
    Private Sub ApplyLetteringSettings(Graphic As GraphicOject, Placed As GraphicOject, LetterIndex As Integer)
        For Each Stroke As GraphicOject In Placed.ChildGraphic
            Select Case Stroke.TypeOfStichLine
                Case "Satin", "LineSatins"
                    If Graphic.SatinSpacing > 0 Then Stroke.SatinSpacing = Graphic.SatinSpacing
                    If Graphic.FeatherEdgeType <> "" Then
                        Stroke.FeatherEdgeType = Graphic.FeatherEdgeType
                        Stroke.FeatherInside = Graphic.FeatherInside
                        Stroke.FeatherOutside = Graphic.FeatherOutside
                    End If
                    If Graphic.UnderlayType <> "Original" And Graphic.UnderlayType <> "" Then
                        Stroke.UnderlayType = Graphic.UnderlayType
                        Stroke.UnderlayOffset = Graphic.UnderlayOffset
                        Stroke.UnderlaySpacing = Graphic.UnderlaySpacing
                    End If
                    If Graphic.IsApplique And Graphic.AppliqueSatinWidth <> 0 Then Stroke.AppliqueSatinWidth = Graphic.AppliqueSatinWidth
                Case "Single", "Double", "Triple", "Quad", "AsDrawnSingle", "AsDrawnDouble", "AsDrawnTriple", "AsDrawnQuad"
                    If Graphic.RunningStitchLength > 0 Then Stroke.StichLength = Graphic.RunningStitchLength
            End Select
            If Graphic.IsMultiColor Then
                Dim ColorIndex As Integer = Graphic.MultiColorsOriginal.IndexOf(Stroke.ColorNumber)
                If ColorIndex >= 0 And ColorIndex < Graphic.MultiColorsNew.Count Then Stroke.ColorNumber = Graphic.MultiColorsNew(ColorIndex)
            Else
                Stroke.ColorNumber = Graphic.ColorNumber
            End If
            Stroke.Color = GetColorFromIndex(Stroke.ColorNumber)
            If Graphic.IsApplique Then
                Select Case Stroke.AppliqueStep
                    Case "PlacementLine"
                        If Not Graphic.UsePlacementLine Then Stroke.Hide = True
                    Case "CuttingLine"
                        If Not Graphic.UseCuttingLine Then Stroke.Hide = True
                    Case "Tackdown"
                        If Not Graphic.UseTackdown Then Stroke.Hide = True
                    Case Else
                        If Not Graphic.UseTopStitch Then Stroke.Hide = True
                End Select
            End If
        Next
        ' A letter locks where its neighbour locks: after a letter that ends with a lock (or a
        ' space) and before one that starts with a lock.
        If Placed.ChildGraphic.Count > 0 Then
            If LetterIndex > 0 Then
                If LockNeeded(Mid(Graphic.LetteringText, LetterIndex, 1), Graphic, True) Then Placed.ChildGraphic(0).LockAtStart = True
            End If
            If LetterIndex < Graphic.LetteringText.Length - 1 Then
                If LockNeeded(Mid(Graphic.LetteringText, LetterIndex + 2, 1), Graphic, False) Then Placed.ChildGraphic.Last.LockAtEnd = True
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Turns every polygon of the list about Center, as RotatePointArray turns one.
    ''' </summary>
    Private Sub RotatePolygons(Angle As Single, Polygons As List(Of List(Of PointF)), Center As PointF)
        For i As Integer = 0 To Polygons.Count - 1
            Dim Polygon As List(Of PointF) = Polygons(i)
            RotatePointArray(Angle, Polygon, Center)
            Polygons(i) = Polygon
        Next
    End Sub

End Class
