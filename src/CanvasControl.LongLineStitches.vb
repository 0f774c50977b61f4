' Rebuilds a graphic's stitch line by inserting extra points between its existing points, using
' the mode named in AddStitchesToLinesType. The modes space points evenly by a stitch length, use
' a fixed count per segment, space evenly from a random starting phase, or keep samples that
' Boolean pattern grids loaded from files switch on. Two more modes align that grid to a guide
' curve, or break segments where they cross emboss regions. Points and their StitchPointProperties
' are built in two parallel, index-aligned lists that are copied back onto the graphic at the end.
' The pattern modes keep column and row offsets into their grids: rows advance per sample, columns
' per segment, and both wrap to zero.
Imports EmbroideryWare
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports Microsoft.Toolkit.Forms.UI.Controls
Imports System.Windows.Forms.DataVisualization.Charting

Partial Public Class CanvasControl
    Inherits System.Windows.Forms.UserControl

#Region "Methods"

    ''' <summary>
    ''' Changes Graphic in place. StichSize is read only by the "Normal"/"" and "Random" modes, as
    ''' the target spacing between points. Every mode that gets past its early exits reads point 0,
    ''' so the graphic needs at least one stitch point. A mode name that matches no Case leaves the
    ''' points and StitchLineInfo unchanged.
    ''' </summary>
    Public Sub AddStichesToLongLines(ByVal Graphic As GraphicOject, ByVal StichSize As Single)

        ' These are Integer, so each interpolated offset is rounded to whole units when stored.
        ' With a 10-unit segment cut in 3, the offsets 3.33 and 6.67 become 3 and 7. Interpolated
        ' points in the first three modes therefore sit at whole-unit offsets from the previous
        ' original point.
        Dim XOffsetOfPoint, YOffsetOfPoint As Integer
        Dim x, y As Single
        Dim dx, dy As Single
        Dim TotalDist As Single
        Dim xLoc, yLoc As Single
        Dim TempIncX, TempIncY As Single
        Dim NumOfSplitsDone As Integer
        ' TempPointList and TempStitchPointPropertiesList stay parallel. Every Add or Insert on
        ' one is matched by the same call at the same index on the other, so StitchLineInfo(i)
        ' always describes StichLinePoints(i) after the copy back.
        Dim TempPointList As New List(Of PointF)
        Dim TempStitchPointPropertiesList As New List(Of StitchPointProperties)
        Dim Count As Integer
        Dim Count2 As Integer
        ' Created once per call and shared by the "Random" and "Embosses" modes.
        Dim MyRandom As New Random
        Dim RandomAmount As Double

        ' Records half the point count before any points are inserted. "/" is floating division,
        ' so 7 points give 3.5 before conversion to the property's type. This runs before the mode
        ' is chosen, so it is set even when a mode exits early or no mode matches.
        Graphic.StitchLinePointsBeforeAddPointsToLongLines = Graphic.StichLinePoints.Count / 2

        ' Every mode that completes replaces both StichLinePoints and StitchLineInfo with the
        ' newly built lists.
        Select Case Graphic.AddStitchesToLinesType
            ' Even spacing: segments at least StichSize long are cut into roughly equal pieces
            ' close to StichSize. Shorter segments keep only their end point.
            Case "Normal", ""
                TempPointList.Add(New PointF(Graphic.StichLinePoints(0).X, Graphic.StichLinePoints(0).Y))
                ' Every point added by this method gets the same properties: the applique type
                ' derived from AppliqueStep, plus the graphic's color number and comments.
                TempStitchPointPropertiesList.Add(New StitchPointProperties(-1, 0, False, False, False, GeometryAndPointFunctions.ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))

                ' x and y track the previous original point, and the interpolated offsets are
                ' added to it. It equals StichLinePoints(Count - 1) on each pass because it is
                ' updated after the end point is written.
                x = Graphic.StichLinePoints(0).X
                y = Graphic.StichLinePoints(0).Y
                For Count = 1 To Graphic.StichLinePoints.Count - 1
                    dx = Graphic.StichLinePoints(Count).X - Graphic.StichLinePoints(Count - 1).X
                    dy = Graphic.StichLinePoints(Count).Y - Graphic.StichLinePoints(Count - 1).Y
                    TotalDist = (dx ^ 2 + dy ^ 2) ^ 0.5
                    If TotalDist >= StichSize Then
                        xLoc = Graphic.StichLinePoints(Count - 1).X
                        yLoc = Graphic.StichLinePoints(Count - 1).Y
                        TempIncX = Graphic.StichLinePoints(Count).X - xLoc
                        TempIncY = Graphic.StichLinePoints(Count).Y - yLoc

                        ' Dividing and storing in an Integer rounds to the nearest whole number of
                        ' pieces, so pieces can be shorter or longer than StichSize. For example,
                        ' 10 / 3 = 3.33 gives 3 pieces of 3.33, and 11 / 3 = 3.67 gives 4 pieces
                        ' of 2.75.
                        NumOfSplitsDone = TotalDist / StichSize
                        ' Adds N - 1 interior points at fractions 1/N to (N-1)/N. The end point
                        ' added after the loop closes the last piece, so the segment ends up as N
                        ' pieces.
                        For Count2 = 1 To NumOfSplitsDone - 1
                            XOffsetOfPoint = TempIncX * Count2 / NumOfSplitsDone
                            YOffsetOfPoint = TempIncY * Count2 / NumOfSplitsDone
                            TempPointList.Add(New PointF(x + XOffsetOfPoint, y + YOffsetOfPoint))
                            TempStitchPointPropertiesList.Add(New StitchPointProperties(-1, 0, False, False, False, GeometryAndPointFunctions.ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))
                        Next Count2
                    End If
                    ' Each original end point is kept in every case, so the original shape is
                    ' preserved and only points between original points are new.
                    TempPointList.Add(New PointF(Graphic.StichLinePoints(Count).X, Graphic.StichLinePoints(Count).Y))
                    TempStitchPointPropertiesList.Add(New StitchPointProperties(-1, 0, False, False, False, GeometryAndPointFunctions.ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))
                    x = Graphic.StichLinePoints(Count).X
                    y = Graphic.StichLinePoints(Count).Y
                Next Count
                ' The built lists replace the graphic's lists through CopyClass.
                Graphic.StichLinePoints = CopyClasses.CopyClass(TempPointList)
                Graphic.StitchLineInfo = CopyClasses.CopyClass(TempStitchPointPropertiesList)
            ' Fixed count: every segment gets the same number of cuts, whatever its length and
            ' whatever StichSize is.
            Case "NumberOfSplits"
                TempPointList.Add(New PointF(Graphic.StichLinePoints(0).X, Graphic.StichLinePoints(0).Y))
                TempStitchPointPropertiesList.Add(New StitchPointProperties(-1, 0, False, False, False, GeometryAndPointFunctions.ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))

                x = Graphic.StichLinePoints(0).X
                y = Graphic.StichLinePoints(0).Y
                For Count = 1 To Graphic.StichLinePoints.Count - 1
                    dx = Graphic.StichLinePoints(Count).X - Graphic.StichLinePoints(Count - 1).X
                    dy = Graphic.StichLinePoints(Count).Y - Graphic.StichLinePoints(Count - 1).Y
                    TotalDist = (dx ^ 2 + dy ^ 2) ^ 0.5
                    xLoc = Graphic.StichLinePoints(Count - 1).X
                    yLoc = Graphic.StichLinePoints(Count - 1).Y
                    TempIncX = Graphic.StichLinePoints(Count).X - xLoc
                    TempIncY = Graphic.StichLinePoints(Count).Y - yLoc

                    ' With NumberOfSplits of 1 or less the inner loop does not run, so no point is
                    ' added and there is no division by zero.
                    NumOfSplitsDone = Graphic.NumberOfSplits
                    For Count2 = 1 To NumOfSplitsDone - 1
                        ' NumberOfSplitsOffset shifts every cut along the segment. With N = 4 and
                        ' dx = 8, offset 0 gives 2, 4, 6, and offset 1 gives 4, 6, 8. With offset
                        ' 1 the last cut lands on the end point, which is still appended after the
                        ' loop.
                        XOffsetOfPoint = TempIncX * (Count2 + Graphic.NumberOfSplitsOffset) / NumOfSplitsDone
                        YOffsetOfPoint = TempIncY * (Count2 + Graphic.NumberOfSplitsOffset) / NumOfSplitsDone
                        TempPointList.Add(New PointF(x + XOffsetOfPoint, y + YOffsetOfPoint))
                        TempStitchPointPropertiesList.Add(New StitchPointProperties(-1, 0, False, False, False, GeometryAndPointFunctions.ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))
                    Next Count2
                    TempPointList.Add(New PointF(Graphic.StichLinePoints(Count).X, Graphic.StichLinePoints(Count).Y))
                    TempStitchPointPropertiesList.Add(New StitchPointProperties(-1, 0, False, False, False, GeometryAndPointFunctions.ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))
                    x = Graphic.StichLinePoints(Count).X
                    y = Graphic.StichLinePoints(Count).Y
                Next Count
                Graphic.StichLinePoints = CopyClasses.CopyClass(TempPointList)
                Graphic.StitchLineInfo = CopyClasses.CopyClass(TempStitchPointPropertiesList)
            ' Even spacing from a random phase: like the Normal mode, but each segment's cuts are
            ' shifted forward by the same random fraction of one piece.
            Case "Random"
                TempPointList.Add(New PointF(Graphic.StichLinePoints(0).X, Graphic.StichLinePoints(0).Y))
                TempStitchPointPropertiesList.Add(New StitchPointProperties(-1, 0, False, False, False, GeometryAndPointFunctions.ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))

                x = Graphic.StichLinePoints(0).X
                y = Graphic.StichLinePoints(0).Y
                For Count = 1 To Graphic.StichLinePoints.Count - 1
                    dx = Graphic.StichLinePoints(Count).X - Graphic.StichLinePoints(Count - 1).X
                    dy = Graphic.StichLinePoints(Count).Y - Graphic.StichLinePoints(Count - 1).Y
                    TotalDist = (dx ^ 2 + dy ^ 2) ^ 0.5
                    If TotalDist >= StichSize Then
                        xLoc = Graphic.StichLinePoints(Count - 1).X
                        yLoc = Graphic.StichLinePoints(Count - 1).Y
                        TempIncX = Graphic.StichLinePoints(Count).X - xLoc
                        TempIncY = Graphic.StichLinePoints(Count).Y - yLoc

                        ' Rounded to the nearest whole count, as in the Normal mode.
                        NumOfSplitsDone = TotalDist / StichSize
                        Count2 = 1
                        ' One random draw per segment, so the cuts inside a segment keep their
                        ' equal spacing of TotalDist / N, and only their starting phase changes.
                        RandomAmount = MyRandom.NextDouble
                        ' Runs N times, one more than the Normal mode. The phase moves the first
                        ' cut off the start point, so N cuts fit before the end. With dx = 12, N =
                        ' 3 and a random value of 0.25, the offsets are 1, 5 and 9. A draw of 0
                        ' puts the first cut on the start point.
                        Do While Count2 < NumOfSplitsDone + 1
                            XOffsetOfPoint = TempIncX * (Count2 - 1 + RandomAmount) / NumOfSplitsDone
                            YOffsetOfPoint = TempIncY * (Count2 - 1 + RandomAmount) / NumOfSplitsDone
                            TempPointList.Add(New PointF(x + XOffsetOfPoint, y + YOffsetOfPoint))
                            TempStitchPointPropertiesList.Add(New StitchPointProperties(-1, 0, False, False, False, GeometryAndPointFunctions.ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))
                            Count2 += 1
                        Loop
                    End If
                    TempPointList.Add(New PointF(Graphic.StichLinePoints(Count).X, Graphic.StichLinePoints(Count).Y))
                    TempStitchPointPropertiesList.Add(New StitchPointProperties(-1, 0, False, False, False, GeometryAndPointFunctions.ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))
                    x = Graphic.StichLinePoints(Count).X
                    y = Graphic.StichLinePoints(Count).Y
                Next Count
                Graphic.StichLinePoints = CopyClasses.CopyClass(TempPointList)
                Graphic.StitchLineInfo = CopyClasses.CopyClass(TempStitchPointPropertiesList)
            ' Pattern fill: each segment is sampled at unit steps, and a sample becomes a point
            ' when the current cell of a Boolean grid is True. Inside emboss regions, each
            ' region's own grid is used instead of the graphic's grid.
            Case "FillPattern"
                Dim tempPatternForStitchBoolPattern(0, 0) As Boolean
                Dim PatternForStitchGraphic As New GraphicOject
                Dim OpenFlag As Boolean
                ' The grid filled here is the main pattern used outside every emboss region.
                ' Whether it opened is checked only after the regions are built, so the regions
                ' can be disposed on that exit.
                Dim PatternOpened As Boolean = StartUp.MyTopForm.Open(Graphic.Filename, tempPatternForStitchBoolPattern, OpenFlag)

                Dim tempGraphic As GraphicOject
                ' The main grid's column starts at FillOffsetX. It advances once per segment and
                ' is never reset, so successive segments read successive columns.
                Dim FillOffsetXForStitchFill As Integer = Graphic.FillOffsetX
                Dim FillOffsetYForStitchFill As Integer
                Dim RegionList As New List(Of Region)
                Dim XOffsetList As New List(Of Integer)
                Dim StartWithStitchList As New List(Of Boolean)
                Dim FillFilenamesList As New List(Of String)
                Dim WidthOfFillList As New List(Of Integer)
                Dim XOffsetForFillList As New List(Of Integer)
                Dim YOffsetForFillList As New List(Of Integer)
                Dim ListOfBoolPatterns As New List(Of Boolean(,))
                Dim tempPatternForFillBoolPattern(,) As Boolean
                Dim Boolcount1 As Integer
                ' Builds one Region and one set of parallel per-region settings for each child
                ' flagged IsEmboss. List index i refers to the same region in every list.
                For EcCount = 0 To Graphic.ChildGraphic.Count - 1
                    ' All edits below, such as the width default and path building, are made to
                    ' the result of CopyClass.
                    tempGraphic = CopyClasses.CopyClass(Graphic.ChildGraphic(EcCount))
                    If tempGraphic.IsEmboss Then
                        ' A zero emboss width is replaced by 1 so the widened outline has some
                        ' thickness.
                        If tempGraphic.EmbossWidth = 0 Then tempGraphic.EmbossWidth = 1
                        ' Open outlines are passed through OffsetGraphicsForEmboss with half the
                        ' emboss width to get an area. Closed outlines only get their paths built
                        ' and are used as drawn.
                        If tempGraphic.Closed = False Then
                            tempGraphic = GeometryAndPointFunctions.OffsetGraphicsForEmboss(tempGraphic, tempGraphic.EmbossWidth / 2)
                        Else
                            PathFunctions.CreatePaths(tempGraphic)
                        End If
                        Dim RegionToAdd As New Region(tempGraphic.MainPathFlattened)

                        ' Hole children of the emboss graphic are subtracted from its region, so
                        ' samples inside a hole count as outside that region.
                        For CountHoles As Integer = 0 To tempGraphic.ChildGraphic.Count - 1
                            Dim HoleGraphic As GraphicOject = tempGraphic.ChildGraphic(CountHoles)
                            If HoleGraphic.IsHole Then
                                PathFunctions.CreatePaths(HoleGraphic)
                                Dim RegionOfHole As New Region(HoleGraphic.MainPathFlattened)
                                RegionToAdd.Exclude(RegionOfHole)
                                RegionOfHole.Dispose()
                            End If
                        Next
                        RegionList.Add(RegionToAdd)
                        XOffsetList.Add(Val(tempGraphic.PatternIncX))
                        ' Val returns a number, and storing it in a Boolean list makes any
                        ' non-zero value True. This flag decides whether an extra point is placed
                        ' where the line enters or leaves the region.
                        StartWithStitchList.Add(Val(tempGraphic.EmbossStitchEdges))
                        FillFilenamesList.Add(tempGraphic.Filename)
                        ' Each region's column advances by its own PatternIncX after every
                        ' segment.
                        WidthOfFillList.Add(tempGraphic.PatternIncX)
                        ' Every region's column starts at the parent graphic's FillOffsetX. The
                        ' row is set per segment below.
                        XOffsetForFillList.Add(Graphic.FillOffsetX)
                        YOffsetForFillList.Add(0)
                        ' Cleared before each Open. If Open leaves it untouched, this region's
                        ' list entry is Nothing rather than the previous region's grid.
                        tempPatternForFillBoolPattern = Nothing
                        StartUp.MyTopForm.Open(tempGraphic.Filename, tempPatternForFillBoolPattern, OpenFlag)
                        ListOfBoolPatterns.Add(tempPatternForFillBoolPattern)
                    End If
                Next
                ' If the main pattern failed to open, the regions are released and the graphic's
                ' points are left as they were.
                If PatternOpened = False Then
                    RegionList.ForEach(Sub(RegionToDispose) RegionToDispose.Dispose())
                    Exit Sub
                End If
                TempPointList.Add(New PointF(Graphic.StichLinePoints(0).X, Graphic.StichLinePoints(0).Y))
                TempStitchPointPropertiesList.Add(New StitchPointProperties(-1, 0, False, False, False, GeometryAndPointFunctions.ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))
                ' AddLeadingStitch is True while the samples are inside some region.
                ' AddEndingStitch is True while they are outside. Both are reset per segment, so
                ' no exit point is placed before the first entry.
                Dim AddLeadingStitch As Boolean = False
                Dim AddEndingStitch As Boolean = False
                Dim AddPoints As Boolean = False
                For Count = 1 To Graphic.StichLinePoints.Count - 1
                    dx = Graphic.StichLinePoints(Count).X - Graphic.StichLinePoints(Count - 1).X
                    dy = Graphic.StichLinePoints(Count).Y - Graphic.StichLinePoints(Count - 1).Y
                    TotalDist = (dx ^ 2 + dy ^ 2) ^ 0.5
                    AddLeadingStitch = False
                    AddEndingStitch = True
                    AddPoints = False
                    ' Odd segments are sampled forward from their start. Even segments are sampled
                    ' backward from their end, so the row phase of the pattern is anchored at
                    ' opposite ends on alternate segments.
                    If Misc.IsOdd(Count) Then
                        ' Each segment restarts the main row and every region's row at
                        ' FillOffsetY. A value past the grid's last row becomes 0.
                        FillOffsetYForStitchFill = Graphic.FillOffsetY
                        If FillOffsetYForStitchFill > tempPatternForStitchBoolPattern.GetLength(1) - 1 Then FillOffsetYForStitchFill = 0
                        For Boolcount = 0 To RegionList.Count - 1
                            YOffsetForFillList(Boolcount) = Graphic.FillOffsetY
                            If YOffsetForFillList(Boolcount) > ListOfBoolPatterns(Boolcount).GetLength(1) - 1 Then YOffsetForFillList(Boolcount) = 0
                        Next
                        ' One sample per unit of length. A segment shorter than 1 unit gets no
                        ' samples and keeps only its end point.
                        For RunningDistance = 1 To TotalDist
                            AddPoints = False
                            For Boolcount = 0 To RegionList.Count - 1
                                ' The first region containing the sample wins, so where regions
                                ' overlap, the earlier emboss child takes priority.
                                If RegionList(Boolcount).IsVisible(New PointF(Graphic.StichLinePoints(Count - 1).X + (dx * RunningDistance) / TotalDist, Graphic.StichLinePoints(Count - 1).Y + (dy * RunningDistance) / TotalDist)) Then
                                    ' Inside a region, that region's own grid at its current
                                    ' column and row decides whether the sample becomes a point.
                                    If ListOfBoolPatterns(Boolcount)(XOffsetForFillList(Boolcount), YOffsetForFillList(Boolcount)) Then
                                        TempPointList.Add(New PointF(Graphic.StichLinePoints(Count - 1).X + (dx * RunningDistance) / TotalDist, Graphic.StichLinePoints(Count - 1).Y + (dy * RunningDistance) / TotalDist))
                                        TempStitchPointPropertiesList.Add(New StitchPointProperties(-1, 0, False, False, False, GeometryAndPointFunctions.ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))
                                    End If
                                    ' Marked as inside even when the grid cell was False, so the
                                    ' entry and exit tracking follows the regions, not the
                                    ' pattern.
                                    AddPoints = True
                                    Boolcount1 = Boolcount
                                    Exit For
                                End If
                            Next
                            If AddPoints Then
                                If AddLeadingStitch = False Then
                                    AddLeadingStitch = True
                                    AddEndingStitch = False
                                    ' On entering a region whose edge flag is set, the boundary
                                    ' sample is added as well. It can appear twice if the grid
                                    ' cell was also True.
                                    If StartWithStitchList(Boolcount1) Then
                                        TempPointList.Add(New PointF(Graphic.StichLinePoints(Count - 1).X + (dx * RunningDistance) / TotalDist, Graphic.StichLinePoints(Count - 1).Y + (dy * RunningDistance) / TotalDist))
                                        TempStitchPointPropertiesList.Add(New StitchPointProperties(-1, 0, False, False, False, GeometryAndPointFunctions.ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))
                                    End If
                                End If
                            Else
                                ' On leaving a region, an exit point is added if the edge flag of
                                ' the region last entered is set. Boolcount1 still holds that
                                ' region's index.
                                If AddEndingStitch = False And StartWithStitchList.Count > 0 Then
                                    AddLeadingStitch = False
                                    AddEndingStitch = True
                                    If StartWithStitchList(Boolcount1) Then
                                        TempPointList.Add(New PointF(Graphic.StichLinePoints(Count - 1).X + (dx * RunningDistance) / TotalDist, Graphic.StichLinePoints(Count - 1).Y + (dy * RunningDistance) / TotalDist))
                                        TempStitchPointPropertiesList.Add(New StitchPointProperties(-1, 0, False, False, False, GeometryAndPointFunctions.ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))
                                    End If
                                End If
                                ' Outside every region, the main grid at its current column and
                                ' row decides whether the sample becomes a point.
                                If tempPatternForStitchBoolPattern(FillOffsetXForStitchFill, FillOffsetYForStitchFill) Then
                                    TempPointList.Add(New PointF(Graphic.StichLinePoints(Count - 1).X + (dx * RunningDistance) / TotalDist, Graphic.StichLinePoints(Count - 1).Y + (dy * RunningDistance) / TotalDist))
                                    TempStitchPointPropertiesList.Add(New StitchPointProperties(-1, 0, False, False, False, GeometryAndPointFunctions.ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))
                                End If
                            End If
                            ' increase y
                            FillOffsetYForStitchFill += Graphic.PatternIncY
                            ' Wraps by resetting to 0 rather than by remainder. With 10 rows, row
                            ' 8 and an increment of 3 give 11, which becomes 0, not 1.
                            If FillOffsetYForStitchFill > tempPatternForStitchBoolPattern.GetLength(1) - 1 Then FillOffsetYForStitchFill = 0
                            For Boolcount = 0 To RegionList.Count - 1
                                YOffsetForFillList(Boolcount) += Graphic.PatternIncY
                                If YOffsetForFillList(Boolcount) > ListOfBoolPatterns(Boolcount).GetLength(1) - 1 Then YOffsetForFillList(Boolcount) = 0
                            Next
                        Next RunningDistance
                        ' The segment's own end point is always kept after its samples.
                        TempPointList.Add(New PointF(Graphic.StichLinePoints(Count).X, Graphic.StichLinePoints(Count).Y))
                        TempStitchPointPropertiesList.Add(New StitchPointProperties(-1, 0, False, False, False, GeometryAndPointFunctions.ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))

                    Else
                        ' Even segment: same rules as the odd branch, but the samples start at the
                        ' segment's end and move toward its start.
                        FillOffsetYForStitchFill = Graphic.FillOffsetY
                        If FillOffsetYForStitchFill > tempPatternForStitchBoolPattern.GetLength(1) - 1 Then FillOffsetYForStitchFill = 0
                        For Boolcount = 0 To RegionList.Count - 1
                            YOffsetForFillList(Boolcount) = Graphic.FillOffsetY
                            If YOffsetForFillList(Boolcount) > ListOfBoolPatterns(Boolcount).GetLength(1) - 1 Then YOffsetForFillList(Boolcount) = 0
                        Next
                        ' The end point is written first, and TempCount keeps its index so that
                        ' samples can be inserted in front of it.
                        TempPointList.Add(New PointF(Graphic.StichLinePoints(Count).X, Graphic.StichLinePoints(Count).Y))
                        TempStitchPointPropertiesList.Add(New StitchPointProperties(-1, 0, False, False, False, GeometryAndPointFunctions.ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))
                        Dim TempCount As Integer = TempPointList.Count - 1
                        For RunningDistance = 1 To TotalDist
                            AddPoints = False
                            For Boolcount = 0 To RegionList.Count - 1
                                ' Sample positions are measured back from the end point, so the
                                ' first sample lies 1 unit before the end.
                                If RegionList(Boolcount).IsVisible(New PointF(Graphic.StichLinePoints(Count).X - (dx * RunningDistance) / TotalDist, Graphic.StichLinePoints(Count).Y - (dy * RunningDistance) / TotalDist)) Then
                                    If ListOfBoolPatterns(Boolcount)(XOffsetForFillList(Boolcount), YOffsetForFillList(Boolcount)) Then
                                        ' Each insert at TempCount lands in front of the earlier
                                        ' inserts, which restores forward order. For a 3-unit
                                        ' segment, the inserts 1, 2 and 3 units from the end give
                                        ' the order start, 2 from end, 1 from end, end.
                                        TempPointList.Insert(TempCount, New PointF(Graphic.StichLinePoints(Count).X - (dx * RunningDistance) / TotalDist, Graphic.StichLinePoints(Count).Y - (dy * RunningDistance) / TotalDist))
                                        TempStitchPointPropertiesList.Insert(TempCount, New StitchPointProperties(-1, 0, False, False, False, GeometryAndPointFunctions.ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))
                                    End If
                                    AddPoints = True
                                    Boolcount1 = Boolcount
                                    Exit For
                                End If
                            Next
                            If AddPoints Then
                                ' Walking backward, the first region sample met is the boundary
                                ' nearest the end. The entry and exit points therefore mirror the
                                ' odd branch in space.
                                If AddLeadingStitch = False Then
                                    AddLeadingStitch = True
                                    AddEndingStitch = False
                                    If StartWithStitchList(Boolcount1) Then
                                        TempPointList.Insert(TempCount, New PointF(Graphic.StichLinePoints(Count).X - (dx * RunningDistance) / TotalDist, Graphic.StichLinePoints(Count).Y - (dy * RunningDistance) / TotalDist))
                                        TempStitchPointPropertiesList.Insert(TempCount, New StitchPointProperties(-1, 0, False, False, False, GeometryAndPointFunctions.ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))
                                    End If
                                End If
                            Else
                                If AddEndingStitch = False And StartWithStitchList.Count > 0 Then
                                    AddLeadingStitch = False
                                    AddEndingStitch = True
                                    If StartWithStitchList(Boolcount1) Then
                                        TempPointList.Insert(TempCount, New PointF(Graphic.StichLinePoints(Count).X - (dx * RunningDistance) / TotalDist, Graphic.StichLinePoints(Count).Y - (dy * RunningDistance) / TotalDist))
                                        TempStitchPointPropertiesList.Insert(TempCount, New StitchPointProperties(-1, 0, False, False, False, GeometryAndPointFunctions.ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))
                                    End If
                                End If
                                If tempPatternForStitchBoolPattern(FillOffsetXForStitchFill, FillOffsetYForStitchFill) Then
                                    TempPointList.Insert(TempCount, New PointF(Graphic.StichLinePoints(Count).X - (dx * RunningDistance) / TotalDist, Graphic.StichLinePoints(Count).Y - (dy * RunningDistance) / TotalDist))
                                    TempStitchPointPropertiesList.Insert(TempCount, New StitchPointProperties(-1, 0, False, False, False, GeometryAndPointFunctions.ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))
                                End If
                            End If

                            ' increase y

                            FillOffsetYForStitchFill += Graphic.PatternIncY
                            ' Row wrap, as in the odd branch.
                            If FillOffsetYForStitchFill > tempPatternForStitchBoolPattern.GetLength(1) - 1 Then FillOffsetYForStitchFill = 0
                            For Boolcount = 0 To RegionList.Count - 1
                                YOffsetForFillList(Boolcount) += Graphic.PatternIncY
                                If YOffsetForFillList(Boolcount) > ListOfBoolPatterns(Boolcount).GetLength(1) - 1 Then YOffsetForFillList(Boolcount) = 0
                            Next
                        Next RunningDistance
                    End If


                    ' increase x

                    FillOffsetXForStitchFill += Graphic.PatternIncX
                    ' After each segment, the main grid moves to a new column and wraps to 0 past
                    ' its last column.
                    If FillOffsetXForStitchFill > tempPatternForStitchBoolPattern.GetLength(0) - 1 Then FillOffsetXForStitchFill = 0
                    For Boolcount = 0 To RegionList.Count - 1
                        ' Each region's column moves by that region's own step and wraps against
                        ' its own grid's width.
                        XOffsetForFillList(Boolcount) += WidthOfFillList(Boolcount)
                        If XOffsetForFillList(Boolcount) > ListOfBoolPatterns(Boolcount).GetLength(0) - 1 Then
                            XOffsetForFillList(Boolcount) = 0
                        End If
                    Next
                Next Count
                ' The regions are released only after all sampling is done, because IsVisible is
                ' called on them for every sample.
                RegionList.ForEach(Sub(RegionToDispose) RegionToDispose.Dispose())
                Graphic.StichLinePoints = CopyClasses.CopyClass(TempPointList)
                Graphic.StitchLineInfo = CopyClasses.CopyClass(TempStitchPointPropertiesList)
            ' Guide-curve pattern fill: the row phase of the main grid for each segment is set by
            ' where that segment crosses a satin shape curve child. No emboss regions are used.
            Case "FillPatternWithGuideCurve"
                Dim tempPatternForStitchBoolPattern(0, 0) As Boolean
                Dim PatternForStitchGraphic As New GraphicOject
                Dim OpenFlag As Boolean
                Dim PatternOpened As Boolean = StartUp.MyTopForm.Open(Graphic.Filename, tempPatternForStitchBoolPattern, OpenFlag)

                Dim FillOffsetXForStitchFill As Integer = Graphic.FillOffsetX
                Dim FillOffsetYForStitchFill As Integer
                Dim yValueAtX As PointF = New PointF(0, 0)
                Dim SatinShapeCurve As New GraphicOject

                ' Exits before any children are examined, so nothing needs releasing here.
                If PatternOpened = False Then Exit Sub
                For EcCount = 0 To Graphic.ChildGraphic.Count - 1
                    SatinShapeCurve = CopyClasses.CopyClass(Graphic.ChildGraphic(EcCount))
                    ' Only the first child flagged IsSatinShapeCurve is used as the guide.
                    If SatinShapeCurve.IsSatinShapeCurve Then
                        If SatinShapeCurve.EmbossWidth = 0 Then SatinShapeCurve.EmbossWidth = 1
                        PathFunctions.CreatePaths(SatinShapeCurve)
                        ' The matrix stays the identity after Translate(0, 0) and Scale(1, 1).
                        ' Flatten with 0.05 therefore only turns the curve into short line
                        ' segments for the intersection test.
                        Dim tempMatrix As New Matrix
                        tempMatrix.Translate(0, 0)
                        tempMatrix.Scale(1, 1)
                        SatinShapeCurve.MainPathFlattened.Flatten(tempMatrix, 0.05!)
                        Exit For
                    End If
                Next
                ' Without a guide curve from the loop above, the method stops and leaves the
                ' points unchanged.
                If SatinShapeCurve.IsSatinShapeCurve = False Then Exit Sub

                Dim TempAllowedNodeListForPointAtX As List(Of Integer)

                TempPointList.Add(New PointF(Graphic.StichLinePoints(0).X, Graphic.StichLinePoints(0).Y))
                TempStitchPointPropertiesList.Add(New StitchPointProperties(-1, 0, False, False, False, GeometryAndPointFunctions.ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))
                ' Starts as a list holding 1. The same list object goes to every intersection
                ' call, so anything the helper keeps in it carries from one segment to the next.
                TempAllowedNodeListForPointAtX = New List(Of Integer)
                TempAllowedNodeListForPointAtX.Add(1)
                For Count = 1 To Graphic.StichLinePoints.Count - 1
                    dx = Graphic.StichLinePoints(Count).X - Graphic.StichLinePoints(Count - 1).X
                    dy = Graphic.StichLinePoints(Count).Y - Graphic.StichLinePoints(Count - 1).Y
                    TotalDist = (dx ^ 2 + dy ^ 2) ^ 0.5
                    If Misc.IsOdd(Count) Then
                        ' When the helper reports no crossing, nothing is added for this segment,
                        ' not even its end point, but the column still advances below.
                        If GeometryAndPointFunctions.GetIntersectionOfTwoLinesIfOnlyOnSecond(Graphic.StichLinePoints(Count - 1), Graphic.StichLinePoints(Count), SatinShapeCurve.MainPathFlattened.PathPoints, yValueAtX, TempAllowedNodeListForPointAtX) Then
                            ' The row phase is the distance from the segment's start to the
                            ' crossing, plus FillOffsetY, taken modulo the grid height. With
                            ' height 8, a crossing 7 units in and FillOffsetY 2, the phase is 9
                            ' Mod 8 = 1. The pattern therefore shifts row by row along the curve.
                            FillOffsetYForStitchFill = (GeometryAndPointFunctions.DistanceTwoPoints(Graphic.StichLinePoints(Count - 1), yValueAtX) + Graphic.FillOffsetY) Mod tempPatternForStitchBoolPattern.GetLength(1)
                            ' If the remainder is fractional, storing it in an Integer can round
                            ' it up to the height. With height 10, a remainder of 9.6 becomes 10,
                            ' and this check resets it to 0.
                            If FillOffsetYForStitchFill > tempPatternForStitchBoolPattern.GetLength(1) - 1 Then FillOffsetYForStitchFill = 0
                            For RunningDistance = 1 To TotalDist
                                ' Only the main grid decides here. The samples run forward at unit
                                ' steps, as in the FillPattern mode.
                                If tempPatternForStitchBoolPattern(FillOffsetXForStitchFill, FillOffsetYForStitchFill) Then
                                    TempPointList.Add(New PointF(Graphic.StichLinePoints(Count - 1).X + (dx * RunningDistance) / TotalDist, Graphic.StichLinePoints(Count - 1).Y + (dy * RunningDistance) / TotalDist))
                                    TempStitchPointPropertiesList.Add(New StitchPointProperties(-1, 0, False, False, False, GeometryAndPointFunctions.ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))
                                End If

                                FillOffsetYForStitchFill += Graphic.PatternIncY
                                If FillOffsetYForStitchFill > tempPatternForStitchBoolPattern.GetLength(1) - 1 Then
                                    FillOffsetYForStitchFill = 0
                                End If
                            Next RunningDistance
                            TempPointList.Add(New PointF(Graphic.StichLinePoints(Count).X, Graphic.StichLinePoints(Count).Y))
                            TempStitchPointPropertiesList.Add(New StitchPointProperties(-1, 0, False, False, False, GeometryAndPointFunctions.ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))
                        End If
                    Else
                        ' Even segments are passed end first, and their phase is measured from the
                        ' end point to the crossing.
                        If GeometryAndPointFunctions.GetIntersectionOfTwoLinesIfOnlyOnSecond(Graphic.StichLinePoints(Count), Graphic.StichLinePoints(Count - 1), SatinShapeCurve.MainPathFlattened.PathPoints, yValueAtX, TempAllowedNodeListForPointAtX) Then
                            FillOffsetYForStitchFill = (GeometryAndPointFunctions.DistanceTwoPoints(Graphic.StichLinePoints(Count), yValueAtX) + Graphic.FillOffsetY) Mod tempPatternForStitchBoolPattern.GetLength(1)
                            If FillOffsetYForStitchFill > tempPatternForStitchBoolPattern.GetLength(1) - 1 Then FillOffsetYForStitchFill = 0
                            TempPointList.Add(New PointF(Graphic.StichLinePoints(Count).X, Graphic.StichLinePoints(Count).Y))
                            TempStitchPointPropertiesList.Add(New StitchPointProperties(-1, 0, False, False, False, GeometryAndPointFunctions.ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))
                            ' As in the FillPattern mode, the samples are inserted in front of the
                            ' end point, which already sits at TempCount, so the final order runs
                            ' from start to end.
                            Dim TempCount As Integer = TempPointList.Count - 1
                            For RunningDistance = 1 To TotalDist
                                If tempPatternForStitchBoolPattern(FillOffsetXForStitchFill, FillOffsetYForStitchFill) Then
                                    TempPointList.Insert(TempCount, New PointF(Graphic.StichLinePoints(Count).X - (dx * RunningDistance) / TotalDist, Graphic.StichLinePoints(Count).Y - (dy * RunningDistance) / TotalDist))
                                    TempStitchPointPropertiesList.Insert(TempCount, New StitchPointProperties(-1, 0, False, False, False, GeometryAndPointFunctions.ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))
                                End If
                                FillOffsetYForStitchFill += Graphic.PatternIncY
                                If FillOffsetYForStitchFill > tempPatternForStitchBoolPattern.GetLength(1) - 1 Then
                                    FillOffsetYForStitchFill = 0
                                End If
                            Next RunningDistance
                        End If
                    End If


                    ' increase x

                    FillOffsetXForStitchFill += Graphic.PatternIncX
                    ' Column advance and wrap after each segment, including segments skipped for
                    ' having no crossing.
                    If FillOffsetXForStitchFill > tempPatternForStitchBoolPattern.GetLength(0) - 1 Then FillOffsetXForStitchFill = 0
                Next Count
                Graphic.StichLinePoints = CopyClasses.CopyClass(TempPointList)
                Graphic.StitchLineInfo = CopyClasses.CopyClass(TempStitchPointPropertiesList)
            ' Emboss breaks: each segment is sampled at unit steps. A point is placed where the
            ' line enters an emboss region and, if that region's edge flag is set, where it
            ' leaves. The positions are pushed forward by a random amount.
            Case "Embosses"
                Dim TempRegionList As New List(Of Region)
                Dim TempGraphic As GraphicOject
                Dim TempPointF As PointF
                Dim TempStitchsEdgesList As New List(Of Boolean)
                Dim TempLengthsList As New List(Of Integer)
                Dim TempInST As PointF
                Dim started As Boolean = False
                Dim skipping As Boolean = True
                Dim AddStichesToEdges As Boolean = False
                ' Declared once and not reset per segment, so a segment can start with the region
                ' index found on an earlier segment.
                Dim WhichGraphicIsItIn As Integer = 0
                For Count = 0 To Graphic.ChildGraphic.Count - 1
                    TempGraphic = CopyClasses.CopyClass(Graphic.ChildGraphic(Count))
                    If TempGraphic.IsEmboss Then
                        If TempGraphic.EmbossWidth = 0 Then TempGraphic.EmbossWidth = 1

                        ' Every emboss child, open or closed, is widened by its full emboss width.
                        ' The FillPattern mode uses half the width and widens only open outlines.
                        TempGraphic = GeometryAndPointFunctions.OffsetGraphicsForEmboss(TempGraphic, TempGraphic.EmbossWidth)
                        TempRegionList.Add(New Region(TempGraphic.MainPathFlattened))

                        ' Val results are stored as Boolean, where non-zero means True, and as
                        ' Integer, where the value is rounded to a whole stitch length.
                        TempStitchsEdgesList.Add(Val(TempGraphic.EmbossStitchEdges))
                        TempLengthsList.Add(Val(TempGraphic.EmbossStitchLength))
                    End If
                Next
                TempPointList.Add(New PointF(Graphic.StichLinePoints(0).X, Graphic.StichLinePoints(0).Y))
                TempStitchPointPropertiesList.Add(New StitchPointProperties(-1, 0, False, False, False, GeometryAndPointFunctions.ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))
                For Count = 1 To Graphic.StichLinePoints.Count - 1
                    dx = Graphic.StichLinePoints(Count).X - Graphic.StichLinePoints(Count - 1).X
                    dy = Graphic.StichLinePoints(Count).Y - Graphic.StichLinePoints(Count - 1).Y
                    TotalDist = (dx ^ 2 + dy ^ 2) ^ 0.5
                    ' The run state is reset per segment, so an inside run never carries over from
                    ' the previous segment.
                    started = False
                    skipping = True
                    AddStichesToEdges = False
                    ' Both branches run the same forward walk from StichLinePoints(Count - 1), so
                    ' odd and even segments are treated alike.
                    If Misc.IsOdd(Count) Then
                        For ThisTotalDist = 1 To TotalDist
                            AddStichesToEdges = False
                            ' This unshifted sample is used only to test region membership. The
                            ' point actually added is the shifted candidate computed below.
                            TempInST = New PointF(Graphic.StichLinePoints(Count - 1).X + dx * ThisTotalDist / TotalDist, Graphic.StichLinePoints(Count - 1).Y + dy * ThisTotalDist / TotalDist)
                            ' The first region containing the sample wins, in the order of the
                            ' emboss children.
                            For Boolcount = 0 To TempRegionList.Count - 1
                                If TempRegionList(Boolcount).IsVisible(TempInST) Then
                                    AddStichesToEdges = True
                                    WhichGraphicIsItIn = Boolcount
                                    Exit For
                                End If
                            Next
                            Dim TempNewTotalDist As Single
                            ' The candidate point is pushed ahead of the sample by a random
                            ' fraction of the region's EmbossStitchLength and clamped to the
                            ' segment end. A sample at 10 with length 4 and NextDouble 0.5 gives
                            ' 12. WhichGraphicIsItIn keeps the last region found even when the
                            ' sample lies outside every region. With no emboss children,
                            ' no offset is added, since no sample can lie in a region.
                            TempNewTotalDist = ThisTotalDist + If(TempLengthsList.Count > 0, MyRandom.NextDouble * TempLengthsList(WhichGraphicIsItIn), 0)
                            If TempNewTotalDist > TotalDist Then TempNewTotalDist = TotalDist
                            TempPointF = New PointF(Graphic.StichLinePoints(Count - 1).X + dx * TempNewTotalDist / TotalDist, Graphic.StichLinePoints(Count - 1).Y + dy * TempNewTotalDist / TotalDist)

                            ' Only the first sample of an inside run adds a point. The rest of the
                            ' run adds nothing, so the stitch crosses the region in one piece. A
                            ' segment that is inside from units 4 to 9 adds one point near 4 plus
                            ' its random shift.
                            If AddStichesToEdges Then
                                If started = False Then
                                    started = True
                                    skipping = False
                                    TempPointList.Add(TempPointF)
                                    TempStitchPointPropertiesList.Add(New StitchPointProperties(-1, 0, False, False, False, GeometryAndPointFunctions.ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))
                                End If
                            ElseIf skipping = False Then
                                started = False
                                skipping = True
                                If TempStitchsEdgesList(WhichGraphicIsItIn) Then
                                    TempPointList.Add(TempPointF)
                                    TempStitchPointPropertiesList.Add(New StitchPointProperties(-1, 0, False, False, False, GeometryAndPointFunctions.ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))
                                End If
                            End If
                        Next
                        ' The end point is always kept after the segment's sampling.
                        TempPointList.Add(New PointF(Graphic.StichLinePoints(Count).X, Graphic.StichLinePoints(Count).Y))
                        TempStitchPointPropertiesList.Add(New StitchPointProperties(-1, 0, False, False, False, GeometryAndPointFunctions.ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))
                    Else
                        ' Identical to the odd branch: forward sampling with the same entry and
                        ' exit rules.
                        For ThisTotalDist = 1 To TotalDist
                            AddStichesToEdges = False
                            TempInST = New PointF(Graphic.StichLinePoints(Count - 1).X + dx * ThisTotalDist / TotalDist, Graphic.StichLinePoints(Count - 1).Y + dy * ThisTotalDist / TotalDist)
                            For Boolcount = 0 To TempRegionList.Count - 1
                                If TempRegionList(Boolcount).IsVisible(TempInST) Then
                                    AddStichesToEdges = True
                                    WhichGraphicIsItIn = Boolcount
                                    Exit For
                                End If
                            Next
                            Dim TempNewTotalDist As Single
                            TempNewTotalDist = ThisTotalDist + If(TempLengthsList.Count > 0, MyRandom.NextDouble * TempLengthsList(WhichGraphicIsItIn), 0)
                            If TempNewTotalDist > TotalDist Then TempNewTotalDist = TotalDist
                            TempPointF = New PointF(Graphic.StichLinePoints(Count - 1).X + dx * TempNewTotalDist / TotalDist, Graphic.StichLinePoints(Count - 1).Y + dy * TempNewTotalDist / TotalDist)

                            If AddStichesToEdges Then
                                If started = False Then
                                    started = True
                                    skipping = False
                                    TempPointList.Add(TempPointF)
                                    TempStitchPointPropertiesList.Add(New StitchPointProperties(-1, 0, False, False, False, GeometryAndPointFunctions.ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))
                                End If
                            ElseIf skipping = False Then
                                started = False
                                skipping = True
                                If TempStitchsEdgesList(WhichGraphicIsItIn) Then
                                    TempPointList.Add(TempPointF)
                                    TempStitchPointPropertiesList.Add(New StitchPointProperties(-1, 0, False, False, False, GeometryAndPointFunctions.ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))
                                End If
                            End If
                        Next
                        TempPointList.Add(New PointF(Graphic.StichLinePoints(Count).X, Graphic.StichLinePoints(Count).Y))
                        TempStitchPointPropertiesList.Add(New StitchPointProperties(-1, 0, False, False, False, GeometryAndPointFunctions.ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))
                    End If
                Next
                ' The regions are released only after every segment has been tested against them.
                TempRegionList.ForEach(Sub(RegionToDispose) RegionToDispose.Dispose())
                Graphic.StichLinePoints = CopyClasses.CopyClass(TempPointList)
                Graphic.StitchLineInfo = CopyClasses.CopyClass(TempStitchPointPropertiesList)
        End Select
    End Sub


#End Region

End Class
