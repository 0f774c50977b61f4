' Turns a graphic's point lists into GDI+ paths, builds zoom-scaled handle shapes around them,
' hit-tests the mouse against those shapes to highlight handles and pick cursors, and adjusts
' integer maze grids used for fills. PathPoints, PointTypes and NodeSnaps are read as parallel
' lists indexed by point. A segment is either two consecutive "EndPoint" entries, which give a
' line, or "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", which give a cubic Bezier.
' CreatePaths fills MainPath and BoundingBoxRectangle, CreateHandles and
' CreateBoundingBoxHandlePath then build the shapes that the IsOver and Highlight routines test
' against. Those shapes must exist before the tests run, and HandlePath is indexed the same way as
' PathPoints. Cursor files are loaded once into a module-level cache.
Option Infer Off
Imports EmbroideryWare
Imports System.Drawing
Imports System.Drawing.Drawing2D

Module PathFunctions
    ''' <summary>
    ''' Rebuilds both MainPath and MainPathFlattened from the point lists, then stores the bounds of
    ''' MainPath on the graphic. Each segment is handed to DrawPathPoint, which checks the point
    ''' types itself.
    ''' </summary>
    Public Sub CreatePaths(ByRef Graphic As GraphicOject)
        ' Both paths are reset first, because DrawPathPoint only appends and a rebuild would
        ' otherwise stack new geometry on top of the old.
        Graphic.MainPath.Reset()
        Graphic.MainPathFlattened.Reset()

        ' FoundAnchor records whether any node among indices 0 to Count-2 has "AN" in its snap
        ' type. The last point is not checked because it can never begin a segment.
        Dim FoundAnchor As Boolean = False
        For j As Integer = 0 To Graphic.PathPoints.Count - 2
            If InStr(Graphic.NodeSnaps(j).Type, "AN") <> 0 Then
                FoundAnchor = True
                Exit For
            End If
        Next

        ' An "Image" graphic gets exactly two segments, 3→0 and then 0→1, so it needs at least
        ' four points. Lines are added only where both ends are "ImagePoint".
        If Graphic.TypeOfStichLine = "Image" Then
            DrawPathPoint(Graphic, 3, 0, FoundAnchor)
            DrawPathPoint(Graphic, 0, 1, FoundAnchor)
        Else
            ' For other graphics each adjacent pair is offered. DrawPathPoint decides whether the
            ' pair forms a line, begins a Bezier, or is skipped because it starts on a control
            ' point.
            For j As Integer = 0 To Graphic.PathPoints.Count - 2
                DrawPathPoint(Graphic, j, j + 1, FoundAnchor)
            Next
        End If

        ' The bounds are read before CloseFigure. For a closed graphic the closing edge joins
        ' points already in the path, so it does not change the rectangle.
        Graphic.BoundingBoxRectangle = Graphic.MainPath.GetBounds

        If Graphic.Closed Then
            Graphic.MainPath.CloseFigure()
        End If

    End Sub
    ''' <summary>
    ''' Adds the segment that starts at Index to the graphic's paths. Index and NextIndex are
    ''' assumed to be valid positions in PointTypes, PathPoints and NodeSnaps.
    ''' </summary>
    Public Sub DrawPathPoint(ByRef Graphic As GraphicOject, ByVal Index As Integer, ByVal NextIndex As Integer, FoundAnchor As Boolean)
        ' An "ImagePoint" pair goes into MainPath only. Image outlines add nothing to
        ' MainPathFlattened.
        If Graphic.PointTypes(Index) = "ImagePoint" And Graphic.PointTypes(NextIndex) = "ImagePoint" Then
            Graphic.MainPath.AddLine(Graphic.PathPoints(Index), Graphic.PathPoints(NextIndex))
        End If

        If Graphic.PointTypes(Index) = "EndPoint" And Graphic.PointTypes(NextIndex) = "EndPoint" Then
            Graphic.MainPath.AddLine(Graphic.PathPoints(Index), Graphic.PathPoints(NextIndex))

            ' Figure breaks in MainPathFlattened: if the graphic has anchors, a new figure starts
            ' only at segments whose start node carries "AN". Without anchors, every "Satin"
            ' segment becomes its own figure and other stitch types stay one continuous figure.
            ' For example, with anchors at nodes 0 and 3, segments 0–1, 1–2 and 2–3 share one
            ' figure, and 3–4 starts another.
            If FoundAnchor Then
                If InStr(Graphic.NodeSnaps(Index).Type, "AN") <> 0 Then
                    Graphic.MainPathFlattened.StartFigure()
                End If
            Else
                If Graphic.TypeOfStichLine = "Satin" Then
                    Graphic.MainPathFlattened.StartFigure()
                End If
            End If

            Graphic.MainPathFlattened.AddLine(Graphic.PathPoints(Index), Graphic.PathPoints(NextIndex))
        End If

        ' The guard keeps the four-point lookup inside the list. With five points, Index 1 passes
        ' (4 < 5) but Index 2 does not, so no Bezier can start within three points of the end.
        If Index + 3 < Graphic.PathPoints.Count Then
            ' The Bezier test uses Index+2 and Index+3 rather than NextIndex+1. It therefore
            ' assumes NextIndex is Index+1, which the non-image loop passes in.
            If Graphic.PointTypes(Index) = "EndPoint" And Graphic.PointTypes(NextIndex) = "ControlPoint" And Graphic.PointTypes(Index + 2) = "ControlPoint" And Graphic.PointTypes(Index + 3) = "EndPoint" Then
                Graphic.MainPath.AddBezier(Graphic.PathPoints(Index), Graphic.PathPoints(NextIndex), Graphic.PathPoints(Index + 2), Graphic.PathPoints(Index + 3))

                If FoundAnchor Then
                    If InStr(Graphic.NodeSnaps(Index).Type, "AN") <> 0 Then
                        Graphic.MainPathFlattened.StartFigure()
                    End If
                Else
                    If Graphic.TypeOfStichLine = "Satin" Then
                        Graphic.MainPathFlattened.StartFigure()
                    End If
                End If

                Graphic.MainPathFlattened.AddBezier(Graphic.PathPoints(Index), Graphic.PathPoints(NextIndex), Graphic.PathPoints(Index + 2), Graphic.PathPoints(Index + 3))
            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds only Graphic.MainPathFlattened, taking the points, types, snaps and stitch type from
    ''' CapPointGraphic. The figure-break rules are the same as DrawPathPoint's. MainPath and the
    ''' bounding box of either graphic are left as they are.
    ''' </summary>
    Public Sub CreatePaths(ByRef Graphic As GraphicOject, ByRef CapPointGraphic As GraphicOject)
        Graphic.MainPathFlattened.Reset()

        Dim FoundAnchor As Boolean = False
        For j As Integer = 0 To CapPointGraphic.PathPoints.Count - 2
            If InStr(CapPointGraphic.NodeSnaps(j).Type, "AN") <> 0 Then
                FoundAnchor = True
                Exit For
            End If
        Next

        ' As in DrawPathPoint, a line needs two consecutive "EndPoint" entries, and a Bezier needs
        ' an "EndPoint" followed by two "ControlPoint" entries and an "EndPoint".
        For j As Integer = 0 To CapPointGraphic.PathPoints.Count - 2
            If CapPointGraphic.PointTypes(j) = "EndPoint" And CapPointGraphic.PointTypes(j + 1) = "EndPoint" Then
                If FoundAnchor Then
                    If InStr(CapPointGraphic.NodeSnaps(j).Type, "AN") <> 0 Then
                        Graphic.MainPathFlattened.StartFigure()
                    End If
                Else
                    If CapPointGraphic.TypeOfStichLine = "Satin" Then
                        Graphic.MainPathFlattened.StartFigure()
                    End If
                End If

                Graphic.MainPathFlattened.AddLine(CapPointGraphic.PathPoints(j), CapPointGraphic.PathPoints(j + 1))
            End If

            ' The j+3 guard keeps the Bezier lookup in range near the end of the list.
            If j + 3 < CapPointGraphic.PathPoints.Count Then
                If CapPointGraphic.PointTypes(j) = "EndPoint" And CapPointGraphic.PointTypes(j + 1) = "ControlPoint" And CapPointGraphic.PointTypes(j + 2) = "ControlPoint" And CapPointGraphic.PointTypes(j + 3) = "EndPoint" Then

                    If FoundAnchor Then
                        If InStr(CapPointGraphic.NodeSnaps(j).Type, "AN") <> 0 Then
                            Graphic.MainPathFlattened.StartFigure()
                        End If
                    Else
                        If CapPointGraphic.TypeOfStichLine = "Satin" Then
                            Graphic.MainPathFlattened.StartFigure()
                        End If
                    End If

                    Graphic.MainPathFlattened.AddBezier(CapPointGraphic.PathPoints(j), CapPointGraphic.PathPoints(j + 1), CapPointGraphic.PathPoints(j + 2), CapPointGraphic.PathPoints(j + 3))
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Rebuilds ThumbnailPath from the graphic's line and Bezier segments with no figure breaks. It
    ''' then overwrites the graphic's BoundingBoxRectangle with the thumbnail bounds, so this should
    ''' be called where that rectangle is meant to follow this path.
    ''' </summary>
    Public Sub CreateThumbnailPaths(ByRef Graphic As GraphicOject, ByRef ThumbnailPath As GraphicsPath)
        ThumbnailPath.Reset()

        For j As Integer = 0 To Graphic.PathPoints.Count - 2
            If Graphic.PointTypes(j) = "EndPoint" And Graphic.PointTypes(j + 1) = "EndPoint" Then
                ThumbnailPath.AddLine(Graphic.PathPoints(j), Graphic.PathPoints(j + 1))
            End If

            If j + 3 < Graphic.PathPoints.Count Then
                If Graphic.PointTypes(j) = "EndPoint" And Graphic.PointTypes(j + 1) = "ControlPoint" And Graphic.PointTypes(j + 2) = "ControlPoint" And Graphic.PointTypes(j + 3) = "EndPoint" Then
                    ThumbnailPath.AddBezier(Graphic.PathPoints(j), Graphic.PathPoints(j + 1), Graphic.PathPoints(j + 2), Graphic.PathPoints(j + 3))
                End If
            End If
        Next

        ' The bounds are taken before CloseFigure, matching CreatePaths.
        Graphic.BoundingBoxRectangle = ThumbnailPath.GetBounds

        If Graphic.Closed Then
            ThumbnailPath.CloseFigure()
        End If
    End Sub
    ''' <summary>
    ''' Works like CreateThumbnailPaths but does not reset ThumbnailPath, so segments are appended
    ''' to whatever the caller has already put there. The bounding box then covers everything in the
    ''' path, not only this graphic.
    ''' </summary>
    Public Sub CreateSpecialObjectPaths(ByRef Graphic As GraphicOject, ByRef ThumbnailPath As GraphicsPath)
        For j As Integer = 0 To Graphic.PathPoints.Count - 2
            If Graphic.PointTypes(j) = "EndPoint" And Graphic.PointTypes(j + 1) = "EndPoint" Then
                ThumbnailPath.AddLine(Graphic.PathPoints(j), Graphic.PathPoints(j + 1))
            End If

            If j + 3 < Graphic.PathPoints.Count Then
                If Graphic.PointTypes(j) = "EndPoint" And Graphic.PointTypes(j + 1) = "ControlPoint" And Graphic.PointTypes(j + 2) = "ControlPoint" And Graphic.PointTypes(j + 3) = "EndPoint" Then
                    ThumbnailPath.AddBezier(Graphic.PathPoints(j), Graphic.PathPoints(j + 1), Graphic.PathPoints(j + 2), Graphic.PathPoints(j + 3))
                End If
            End If
        Next

        Graphic.BoundingBoxRectangle = ThumbnailPath.GetBounds

        If Graphic.Closed Then
            ThumbnailPath.CloseFigure()
        End If
    End Sub
    ''' <summary>
    ''' Stepwise builder: MainPathFlattened is reset to hold only the first segment found at or
    ''' after StartingIndex. After a line, StartingIndex is set to the segment's start index. After
    ''' a Bezier, it is set to the index of its second control point. For example, with types
    ''' E,C,C,E,E and StartingIndex 0, the Bezier 0–3 is added, StartingIndex becomes 2 and IsBezier
    ''' becomes True. If no segment is found, the path is left empty and both ByRef values keep
    ''' their input values.
    ''' </summary>
    Public Sub CreatePaths(ByRef Graphic As GraphicOject, ByRef StartingIndex As Integer, ByRef IsBezier As Boolean)
        Graphic.MainPathFlattened.Reset()

        ' Control points are passed over. At a "ControlPoint" index neither segment test can
        ' match, so the scan moves on to the next index.
        For j As Integer = StartingIndex To Graphic.PathPoints.Count - 2
            If Graphic.PointTypes(j) = "EndPoint" And Graphic.PointTypes(j + 1) = "EndPoint" Then
                Graphic.MainPathFlattened.AddLine(Graphic.PathPoints(j), Graphic.PathPoints(j + 1))
                StartingIndex = j
                IsBezier = False
                Exit Sub
            End If

            If j + 3 < Graphic.PathPoints.Count Then
                If Graphic.PointTypes(j) = "EndPoint" And Graphic.PointTypes(j + 1) = "ControlPoint" And Graphic.PointTypes(j + 2) = "ControlPoint" And Graphic.PointTypes(j + 3) = "EndPoint" Then
                    Graphic.MainPathFlattened.AddBezier(Graphic.PathPoints(j), Graphic.PathPoints(j + 1), Graphic.PathPoints(j + 2), Graphic.PathPoints(j + 3))
                    StartingIndex = j + 2
                    IsBezier = True
                    Exit Sub
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Appends straight lines to MainPath without resetting it, so repeated calls add duplicate
    ''' segments. Only StitchPath is reset here. "Image" graphics join their PathPoints in order.
    ''' Other graphics join their StichLinePoints. IsStitchPath does not affect the result.
    ''' </summary>
    Public Sub CreatePaths(ByRef Graphic As GraphicOject,
                           ByVal IsStitchPath As Boolean)
        Graphic.StitchPath.Reset()
        If Graphic.TypeOfStichLine = "Image" Then
            For j As Integer = 0 To Graphic.PathPoints.Count - 2
                Graphic.MainPath.AddLine(Graphic.PathPoints(j), Graphic.PathPoints(j + 1))
            Next
            Exit Sub
        End If

        For j As Integer = 0 To Graphic.StichLinePoints.Count - 2
            Graphic.MainPath.AddLine(Graphic.StichLinePoints(j), Graphic.StichLinePoints(j + 1))
        Next
    End Sub
    ''' <summary>
    ''' Maps a cursor file name to the Cursor loaded from it. Entries are added but never removed,
    ''' so each file is read at most once while the module is alive.
    ''' </summary>
    Private CursorCache As New Dictionary(Of String, Cursor)
    ''' <summary>
    ''' Loads the named cursor file from the application's startup folder on first request, and
    ''' returns the cached instance after that. If the Cursor constructor throws, nothing is cached
    ''' and the exception reaches the caller.
    ''' </summary>
    Private Function GetCachedCursor(ByVal FileName As String) As Cursor
        Dim MyCursor As Cursor = Nothing
        If Not CursorCache.TryGetValue(FileName, MyCursor) Then
            MyCursor = New Cursor(Application.StartupPath + "\" + FileName)
            CursorCache.Add(FileName, MyCursor)
        End If
        Return MyCursor
    End Function
    ''' <summary>
    ''' Builds one hit-test path per point in Graphic.HandlePath, with index j matching
    ''' PathPoints(j). End and image points get squares. Other points get a diamond-like closed
    ''' curve, plus a tangent line once a handle has been hovered. Snap letters and the optional
    ''' point number are added as text inside the same path, so the label area also counts as part
    ''' of the handle.
    ''' </summary>
    Public Sub CreateHandles(ByVal MyCanvasControl As CanvasControl, ByRef Graphic As GraphicOject, Optional IndexOfChild As Integer = -1)
        'SplitSection following creates a closed path for node
        'So you can detect if mouse is within node
        Dim HandleRectangle As RectangleF
        ' Sizes are divided by the zoom so handles keep a constant on-screen size. At zoom 2 an
        ' 8-pixel handle is 4 units wide, centred on the point.
        Dim HandleSize As Single = 8 / MyCanvasControl.CurrentZoomValue
        Dim ControlPointHandleSize As Single = 8 / MyCanvasControl.CurrentZoomValue
        Dim HandleID As String = ""
        Dim MyFontFamily As FontFamily = TopForm.ZoomTextBox.Font.FontFamily
        Dim MyFontStyle As FontStyle = TopForm.ZoomTextBox.Font.Style
        Dim MyIDFontSize As Single = 12 / MyCanvasControl.CurrentZoomValue

        ' Clearing first is required: each iteration adds exactly one path, and the code then
        ' reaches it as HandlePath(j), which only lines up when the list started empty.
        Graphic.HandlePath.Clear()
        For j As Integer = 0 To Graphic.PathPoints.Count - 1
            Dim MyGraphicsPath As New GraphicsPath
            If Graphic.PointTypes(j) = "EndPoint" Or Graphic.PointTypes(j) = "ImagePoint" Then
                'Create a rectangle with the dimensions you want
                HandleRectangle = New RectangleF(Graphic.PathPoints(j).X - (HandleSize / 2), Graphic.PathPoints(j).Y - (HandleSize / 2), HandleSize, HandleSize)
                Graphic.HandlePath.Add(MyGraphicsPath)
                Graphic.HandlePath(j).AddRectangle(HandleRectangle)
            Else
                Graphic.HandlePath.Add(MyGraphicsPath)
                'Make a diamend shaped hadle
                Dim MyCurvePoints As New List(Of PointF)
                ' The four points sit half a handle size to the right of, below, to the left of
                ' and above the point. AddClosedCurve draws a closed spline through them rather
                ' than straight edges.
                MyCurvePoints.Add(New PointF(Graphic.PathPoints(j).X + (ControlPointHandleSize / 2), Graphic.PathPoints(j).Y)) ' to the right
                MyCurvePoints.Add(New PointF(Graphic.PathPoints(j).X, Graphic.PathPoints(j).Y + (ControlPointHandleSize / 2))) ' below 
                MyCurvePoints.Add(New PointF(Graphic.PathPoints(j).X - (ControlPointHandleSize / 2), Graphic.PathPoints(j).Y)) ' to the left
                MyCurvePoints.Add(New PointF(Graphic.PathPoints(j).X, Graphic.PathPoints(j).Y - (ControlPointHandleSize / 2))) ' above 
                Graphic.HandlePath(j).AddClosedCurve(MyCurvePoints.ToArray())
                'Now add that little line
                If Not Graphic.OverThisHandle = -1 Then
                    If StartUp.MyTopForm.ControlPointTangentsMenu.Checked Then
                        If Graphic.PointTypes(j - 1) = "EndPoint" Then
                            If j - 1 >= 0 Then Graphic.HandlePath(j).AddLine(Graphic.PathPoints(j - 1), Graphic.PathPoints(j))
                        Else
                            If j + 1 <= Graphic.PointTypes.Count - 1 Then Graphic.HandlePath(j).AddLine(Graphic.PathPoints(j), Graphic.PathPoints(j + 1))
                        End If
                    End If
                End If
            End If

            ' The label is built from snap flags in a fixed order, T then A then E, followed by
            ' the 1-based point number if IDs are shown. For example, a snap type containing "AN"
            ' and "EQ" at j = 4, with IDs shown, gives "AE5".
            HandleID = ""
            If InStr(Graphic.NodeSnaps(j).Type, "T1") <> 0 Then HandleID += "T"
            If InStr(Graphic.NodeSnaps(j).Type, "AN") <> 0 Then HandleID += "A"
            If InStr(Graphic.NodeSnaps(j).Type, "EQ") <> 0 Then HandleID += "E"
            If StartUp.MyTopForm.HandleIDsMenu.Checked Then HandleID += CStr(j + 1)

            ' The text's size is 12/zoom in world units so labels stay readable at any zoom. The
            ' text starts at the point itself, so it extends down and to the right of the handle.
            If Not HandleID = "" Then Graphic.HandlePath(j).AddString(HandleID, MyFontFamily, MyFontStyle, MyIDFontSize, New PointF(Graphic.PathPoints(j).X, Graphic.PathPoints(j).Y), StringFormat.GenericDefault)

        Next
    End Sub
    ''' <summary>
    ''' Rebuilds the 21 quick-edit paths around a bounding rectangle. Index 0 is the frame plus
    ''' three connector lines. Indices 1–4 are outer corners, 5–8 outer side midpoints, 9–11 the
    ''' detached skew and rotate handles, 12–19 inner corners and midpoints, and 20 a second
    ''' detached diagonal handle. HighlightWhichHandleOver relies on these index numbers to pick
    ''' cursors, so the order of the Add calls must not change.
    ''' </summary>
    Public Sub CreateBoundingBoxHandlePath(MyCanvasControl As CanvasControl,
                                           ByRef BoundingBoxHandlePath As List(Of GraphicsPath),
                                           ByRef BoundingBoxRectangle As RectangleF)

        Dim HandleRectangle As RectangleF
        Dim HandleSize As Single = 8 / MyCanvasControl.CurrentZoomValue
        Dim ControlPointHandleSize As Single = 8 / MyCanvasControl.CurrentZoomValue
        Dim [Handles] As New GraphicsPath
        Dim HandleID As String = ""
        Dim MyFontFamily As FontFamily = TopForm.ZoomTextBox.Font.FontFamily
        Dim MyFontStyle As FontStyle = TopForm.ZoomTextBox.Font.Style
        Dim MyIDFontSize As Single = 12 / MyCanvasControl.CurrentZoomValue

        ' Clearing first makes the indices below start at 0, because each handle is added with Add
        ' and then reached through Last.
        BoundingBoxHandlePath.Clear()

        BoundingBoxHandlePath.Add(New GraphicsPath)
        ' Path 0 is the frame itself. Its outline is what gets drawn, and the hit tests in
        ' IsOverWhichModifyCurveAndHandle start at index 1, so the frame is never treated as a
        ' handle.
        HandleRectangle = New RectangleF(BoundingBoxRectangle.Left, BoundingBoxRectangle.Top, BoundingBoxRectangle.Width, BoundingBoxRectangle.Height)

        BoundingBoxHandlePath.Last.AddRectangle(HandleRectangle)

        ' Connector from just right of the frame's middle out to 2.5 handle sizes, where handle 9
        ' sits.
        BoundingBoxHandlePath.Last.AddLine(New PointF(BoundingBoxRectangle.Right + HandleSize, (BoundingBoxRectangle.Top + BoundingBoxRectangle.Bottom) / 2),
                                           New PointF(BoundingBoxRectangle.Right + (HandleSize * 2.5), (BoundingBoxRectangle.Bottom - (BoundingBoxRectangle.Height / 2))))

        ' StartFigure keeps each connector a separate open stroke instead of joining it to the
        ' previous line's end.
        BoundingBoxHandlePath.Last.StartFigure()

        ' Connector upward from the top midpoint, ending 2.5 handle sizes above the top, just
        ' below handle 10.
        BoundingBoxHandlePath.Last.AddLine(New PointF((BoundingBoxRectangle.Left + BoundingBoxRectangle.Right) / 2, BoundingBoxRectangle.Top - ControlPointHandleSize),
                                           New PointF((BoundingBoxRectangle.Left + BoundingBoxRectangle.Right) / 2, (BoundingBoxRectangle.Top - (HandleSize * 2.5))))

        BoundingBoxHandlePath.Last.StartFigure()

        ' Diagonal connector toward the upper right, from 1 to 1.76 handle sizes out, leading to
        ' handle 11.
        BoundingBoxHandlePath.Last.AddLine(New PointF(BoundingBoxRectangle.Right + ControlPointHandleSize, BoundingBoxRectangle.Top - ControlPointHandleSize),
                                           New PointF(BoundingBoxRectangle.Right + (1.76 * HandleSize), BoundingBoxRectangle.Top - (HandleSize * 1.76)))


        'Right Top Corner

        BoundingBoxHandlePath.Add(New GraphicsPath)
        ' Handle 1 sits fully outside the corner. With zoom 2 (size 4) and a box at (10,10) sized
        ' 100×50, it is the 4×4 square at (110,6).
        HandleRectangle = New RectangleF(BoundingBoxRectangle.Right, BoundingBoxRectangle.Top - HandleSize, HandleSize, HandleSize)

        BoundingBoxHandlePath.Last.AddRectangle(HandleRectangle)
        'Right Bottom Corner

        BoundingBoxHandlePath.Add(New GraphicsPath)
        HandleRectangle = New RectangleF(BoundingBoxRectangle.Right, BoundingBoxRectangle.Bottom, HandleSize, HandleSize)

        BoundingBoxHandlePath.Last.AddRectangle(HandleRectangle)

        'Left Bottom Corner

        BoundingBoxHandlePath.Add(New GraphicsPath)
        HandleRectangle = New RectangleF(BoundingBoxRectangle.Left - HandleSize, BoundingBoxRectangle.Bottom, HandleSize, HandleSize)

        BoundingBoxHandlePath.Last.AddRectangle(HandleRectangle)

        'Left Top Corner

        BoundingBoxHandlePath.Add(New GraphicsPath)
        HandleRectangle = New RectangleF(BoundingBoxRectangle.Left - HandleSize, BoundingBoxRectangle.Top - HandleSize, HandleSize, HandleSize)

        BoundingBoxHandlePath.Last.AddRectangle(HandleRectangle)

        BoundingBoxHandlePath.Add(New GraphicsPath)
        ' Handle 5 sits outside the right edge, vertically centred: for the same box, (110,33).
        HandleRectangle = New RectangleF(BoundingBoxRectangle.Right, ((BoundingBoxRectangle.Top + BoundingBoxRectangle.Bottom) / 2) - (HandleSize / 2), HandleSize, HandleSize)

        BoundingBoxHandlePath.Last.AddRectangle(HandleRectangle)

        BoundingBoxHandlePath.Add(New GraphicsPath)
        ' Handle 6 sits outside the left edge, vertically centred.
        HandleRectangle = New RectangleF(BoundingBoxRectangle.Left - HandleSize, ((BoundingBoxRectangle.Top + BoundingBoxRectangle.Bottom) / 2) - (HandleSize / 2), HandleSize, HandleSize)

        BoundingBoxHandlePath.Last.AddRectangle(HandleRectangle)

        BoundingBoxHandlePath.Add(New GraphicsPath)
        ' Handle 7 sits above the top edge, horizontally centred.
        HandleRectangle = New RectangleF(((BoundingBoxRectangle.Left + BoundingBoxRectangle.Right) / 2) - (HandleSize / 2), BoundingBoxRectangle.Top - HandleSize, HandleSize, HandleSize)

        BoundingBoxHandlePath.Last.AddRectangle(HandleRectangle)

        BoundingBoxHandlePath.Add(New GraphicsPath)

        ' Handle 8 sits below the bottom edge, horizontally centred.
        HandleRectangle = New RectangleF(((BoundingBoxRectangle.Left + BoundingBoxRectangle.Right) / 2) - (HandleSize / 2), BoundingBoxRectangle.Bottom, HandleSize, HandleSize)

        BoundingBoxHandlePath.Last.AddRectangle(HandleRectangle)


        BoundingBoxHandlePath.Add(New GraphicsPath)
        ' Handle 9 is at the end of the horizontal connector. Its cursor is horizontal skew, or No
        ' for "Object" graphics.
        HandleRectangle = New RectangleF(BoundingBoxRectangle.Right + (HandleSize * 2.5),
                                         ((BoundingBoxRectangle.Top + BoundingBoxRectangle.Bottom) / 2) - (HandleSize / 2), HandleSize, HandleSize)
        BoundingBoxHandlePath.Last.AddRectangle(HandleRectangle)


        BoundingBoxHandlePath.Add(New GraphicsPath)
        ' Handle 10 is 3.5 handle sizes above the top. Its cursor is vertical skew, or No for
        ' "Object" graphics.
        HandleRectangle = New RectangleF(((BoundingBoxRectangle.Right + BoundingBoxRectangle.Left) / 2) - (ControlPointHandleSize / 2),
                                         BoundingBoxRectangle.Top - (HandleSize * 3.5),
                                         HandleSize, HandleSize)
        BoundingBoxHandlePath.Last.AddRectangle(HandleRectangle)

        BoundingBoxHandlePath.Add(New GraphicsPath)
        ' Handle 11 is at the end of the diagonal connector and gets the rotate cursor.
        HandleRectangle = New RectangleF(BoundingBoxRectangle.Right + (1.76 * ControlPointHandleSize),
                                         BoundingBoxRectangle.Top - (HandleSize * 2.76),
                                         HandleSize, HandleSize)
        BoundingBoxHandlePath.Last.AddRectangle(HandleRectangle)

        BoundingBoxHandlePath.Add(New GraphicsPath)
        ' Handles 12 to 19 repeat the corner and midpoint handles just inside the frame. They pair
        ' with the outer ones in the cursor table: 12 and 1, 13 and 2, and so on.
        HandleRectangle = New RectangleF(BoundingBoxRectangle.Right - HandleSize,
                                         BoundingBoxRectangle.Top, HandleSize, HandleSize)
        BoundingBoxHandlePath.Last.AddRectangle(HandleRectangle)

        BoundingBoxHandlePath.Add(New GraphicsPath)
        HandleRectangle = New RectangleF(BoundingBoxRectangle.Right - HandleSize,
                                         BoundingBoxRectangle.Bottom - HandleSize, HandleSize, HandleSize)
        BoundingBoxHandlePath.Last.AddRectangle(HandleRectangle)

        BoundingBoxHandlePath.Add(New GraphicsPath)
        HandleRectangle = New RectangleF(BoundingBoxRectangle.Left,
                                         BoundingBoxRectangle.Bottom - HandleSize, HandleSize, HandleSize)
        BoundingBoxHandlePath.Last.AddRectangle(HandleRectangle)

        BoundingBoxHandlePath.Add(New GraphicsPath)
        HandleRectangle = New RectangleF(BoundingBoxRectangle.Left,
                                         BoundingBoxRectangle.Top, HandleSize, HandleSize)
        BoundingBoxHandlePath.Last.AddRectangle(HandleRectangle)

        BoundingBoxHandlePath.Add(New GraphicsPath)
        HandleRectangle = New RectangleF(BoundingBoxRectangle.Right - HandleSize,
                                         ((BoundingBoxRectangle.Top + BoundingBoxRectangle.Bottom) / 2) - (HandleSize / 2), HandleSize, HandleSize)
        BoundingBoxHandlePath.Last.AddRectangle(HandleRectangle)

        BoundingBoxHandlePath.Add(New GraphicsPath)
        HandleRectangle = New RectangleF(((BoundingBoxRectangle.Left + BoundingBoxRectangle.Right) / 2) - (HandleSize / 2),
                                         BoundingBoxRectangle.Bottom - HandleSize, HandleSize, HandleSize)
        BoundingBoxHandlePath.Last.AddRectangle(HandleRectangle)

        BoundingBoxHandlePath.Add(New GraphicsPath)
        HandleRectangle = New RectangleF(BoundingBoxRectangle.Left,
                                         ((BoundingBoxRectangle.Top + BoundingBoxRectangle.Bottom) / 2) - (HandleSize / 2), HandleSize, HandleSize)
        BoundingBoxHandlePath.Last.AddRectangle(HandleRectangle)

        BoundingBoxHandlePath.Add(New GraphicsPath)
        HandleRectangle = New RectangleF(((BoundingBoxRectangle.Left + BoundingBoxRectangle.Right) / 2) - (HandleSize / 2),
                                         BoundingBoxRectangle.Top, HandleSize, HandleSize)
        BoundingBoxHandlePath.Last.AddRectangle(HandleRectangle)

        BoundingBoxHandlePath.Add(New GraphicsPath)
        ' Handle 20 lies one handle size further out along the diagonal than handle 11 and gets
        ' the copy cursor.
        HandleRectangle = New RectangleF(BoundingBoxRectangle.Right + (2.76 * ControlPointHandleSize),
                                         BoundingBoxRectangle.Top - (HandleSize * 3.76),
                                         HandleSize, HandleSize)
        BoundingBoxHandlePath.Last.AddRectangle(HandleRectangle)

    End Sub
    ''' <summary>
    ''' In the three section-ordering modes, outlines the first fill section whose edge lies under
    ''' the mouse. The edge is widened by PathSelectionPen. At most one section is highlighted per
    ''' call.
    ''' </summary>
    Public Sub HighlightSectionOrdering(ByVal MyCanvasControl As CanvasControl,
                                        ByRef Graphic As GraphicOject,
                                        ByRef OffScreenGraphics As Graphics)

        If MyCanvasControl.CurrentMode = "OrderFillSections" Or MyCanvasControl.CurrentMode = "SetFillDirection" Or
            MyCanvasControl.CurrentMode = "SetStartEndDirection" Then
            For j As Integer = 0 To Graphic.SectionPath.Count - 1
                If Graphic.SectionPath(j).IsOutlineVisible(MyCanvasControl.CurrentMousePoint,
                                                            MyCanvasControl.PathSelectionPen) Then
                    OffScreenGraphics.DrawPath(MyCanvasControl.IsOverHandlePen, Graphic.SectionPath(j))
                    Exit Sub
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Draws the point handles and the quick-edit box for one graphic onto the off-screen surface,
    ''' highlighting whatever the mouse is over and setting the canvas cursor. Hidden graphics draw
    ''' nothing.
    ''' </summary>
    Public Sub HighlightWhichHandleOver(ByVal MyCanvasControl As CanvasControl,
                                        ByRef Graphic As GraphicOject,
                                         ByRef OffScreenGraphics As Graphics)

        If Graphic.Hide Then Exit Sub
        Dim HandleSize As Single = 8 / MyCanvasControl.CurrentZoomValue
        Dim ModifyHandleSize As Single = 6 / MyCanvasControl.CurrentZoomValue
        For j As Integer = 0 To Graphic.PathPoints.Count - 1
            If Graphic.HandlePath.Count > 0 Then
                ' For "Image" graphics the handle at index 2 is neither drawn nor hit-tested. When
                ' the curve-handles menu is unchecked, no point handles are drawn at all.
                If StartUp.MyTopForm.CurveHandlesMenu.Checked And Not (j = 2 And Graphic.TypeOfStichLine = "Image") Then
                    ' Only the filled interior of the handle path is tested, so a hovered handle
                    ' includes its label text. The loop does not stop at a hit, so the last
                    ' matching index is the one stored.
                    If Graphic.HandlePath(j).IsVisible(MyCanvasControl.CurrentMousePoint) Then

                        If StartUp.MyTopForm.IsOverHighlightedActive Or MyCanvasControl.CurrentMode = "Creating" Then OffScreenGraphics.DrawPath(MyCanvasControl.IsOverHandlePen, Graphic.HandlePath(j))

                        ' OverThisHandle is read by CreateHandles to decide whether to add tangent
                        ' lines.
                        Graphic.OverThisHandle = j
                    Else
                        'Draw The handles normally
                        Select Case Graphic.PointTypes(j)
                            Case "EndPoint"
                                OffScreenGraphics.DrawPath(MyCanvasControl.HandlePen, Graphic.HandlePath(j))
                            Case "ControlPoint"
                                OffScreenGraphics.DrawPath(MyCanvasControl.HandlePen, Graphic.HandlePath(j))
                            Case "ImagePoint"
                                OffScreenGraphics.DrawPath(MyCanvasControl.HandlePen, Graphic.HandlePath(j))
                        End Select
                    End If
                End If
            End If
        Next

        ' The single-graphic quick-edit box uses this graphic's own BoundingBoxHandlePath. It is
        ' skipped until CreateBoundingBoxHandlePath has filled that list.
        If StartUp.MyTopForm.QuickEditBoxMenu.Checked Then

            If Graphic.BoundingBoxHandlePath.Count > 0 Then
                ' The creation modes return here, after the point handles were drawn but before
                ' any box drawing, which also skips the all-selected box below.
                If MyCanvasControl.CurrentMode = "Creating" Or
                MyCanvasControl.CurrentMode = "CreatingColumn" Or
                MyCanvasControl.CurrentMode = "Freehand" Then Exit Sub

                'Draw The handles normally
                OffScreenGraphics.DrawPath(MyCanvasControl.ModifyHandlePen, Graphic.BoundingBoxHandlePath(0))

                Dim ParentCurve As Integer = -1
                Dim ControlPointHandle As Integer = -1
                Dim IsPathItself As Boolean = False

                ' The hit test covers every visible selected graphic on the canvas. The handle
                ' index it returns is then applied to this graphic's handle list, which has the
                ' same 21-entry layout.
                If IsOverWhichModifyCurveAndHandle(MyCanvasControl, ParentCurve, ControlPointHandle, IsPathItself) Then

                    ' Hovering the outline itself shows a move cursor, except in the two split
                    ' modes. All handles other than the frame are then drawn plainly.
                    If IsPathItself Then
                        If MyCanvasControl.CurrentMode <> "SliceBezier" And MyCanvasControl.CurrentMode <> "SplitCurvesAtNewPoint" Then
                            MyCanvasControl.Cursor = Cursors.SizeAll
                        End If

                        'Draw The handles normally
                        For j As Integer = 1 To Graphic.BoundingBoxHandlePath.Count - 1
                            OffScreenGraphics.DrawPath(MyCanvasControl.ModifyHandlePen, Graphic.BoundingBoxHandlePath(j))
                        Next
                    Else
                        ' ControlPointHandle stays -1 when the hit came from the all-selected list
                        ' without a handle. Index 0 cannot be returned because the search starts
                        ' at 1.
                        If Not ControlPointHandle = 0 Then
                            OffScreenGraphics.DrawPath(MyCanvasControl.IsOverHandlePen, Graphic.BoundingBoxHandlePath(ControlPointHandle))

                            ' Cursor choice follows the index layout from
                            ' CreateBoundingBoxHandlePath. For example, 1 and 3 are the
                            ' upper-right and lower-left corners, so they share the NE–SW resize
                            ' cursor.
                            Select Case ControlPointHandle
                                Case 1, 3, 12, 14
                                    MyCanvasControl.Cursor = Cursors.SizeNESW
                                Case 2, 4, 13, 15
                                    MyCanvasControl.Cursor = Cursors.SizeNWSE
                                Case 5, 6, 16, 18
                                    MyCanvasControl.Cursor = Cursors.SizeWE
                                Case 7, 8, 17, 19
                                    MyCanvasControl.Cursor = Cursors.SizeNS
                                Case 9
                                    If Graphic.TypeOfStichLine = "Object" Then
                                        MyCanvasControl.Cursor = Cursors.No
                                    Else
                                        MyCanvasControl.Cursor = GetCachedCursor("SkewHorizontal.cur")
                                    End If
                                Case 10
                                    If Graphic.TypeOfStichLine = "Object" Then
                                        MyCanvasControl.Cursor = Cursors.No
                                    Else
                                        MyCanvasControl.Cursor = GetCachedCursor("SkewVertical.cur")
                                    End If
                                Case 11
                                    MyCanvasControl.Cursor = GetCachedCursor("Rotate.cur")
                                Case 20
                                    MyCanvasControl.Cursor = GetCachedCursor("Copy.cur")
                            End Select

                            ' Every other handle is drawn plainly so the hovered one keeps its
                            ' highlight colour.
                            For j As Integer = 1 To Graphic.BoundingBoxHandlePath.Count - 1
                                If Not j = ControlPointHandle Then
                                    OffScreenGraphics.DrawPath(MyCanvasControl.ModifyHandlePen, Graphic.BoundingBoxHandlePath(j))
                                End If
                            Next
                        End If
                    End If
                Else

                    'Draw The handles normally
                    MyCanvasControl.Cursor = Cursors.Default
                    For j As Integer = 1 To Graphic.BoundingBoxHandlePath.Count - 1
                        OffScreenGraphics.DrawPath(MyCanvasControl.ModifyHandlePen, Graphic.BoundingBoxHandlePath(j))
                    Next
                End If
            End If
        End If
        ' The all-selected variant draws the canvas-wide SelectedBoundingBoxHandlePath, including
        ' index 0. Each branch exits after drawing, so the remaining code in the method never runs
        ' after it.
        If StartUp.MyTopForm.QuickEditBoxAllSelectedMenu.Checked Then
            If MyCanvasControl.CurrentMode = "Creating" Or
                MyCanvasControl.CurrentMode = "CreatingColumn" Or
                MyCanvasControl.CurrentMode = "Freehand" Then Exit Sub

            Dim ParentCurve As Integer = -1
            Dim ControlPointHandle As Integer = -1
            Dim IsPathItself As Boolean = False

            If IsOverWhichModifyCurveAndHandle(MyCanvasControl, ParentCurve, ControlPointHandle, IsPathItself) Then


                If IsPathItself Then
                    If MyCanvasControl.CurrentMode <> "SliceBezier" And MyCanvasControl.CurrentMode <> "SplitCurvesAtNewPoint" Then
                        MyCanvasControl.Cursor = Cursors.SizeAll
                    End If
                    ' The Count check avoids indexing an empty list before any group box has been
                    ' built.
                    If MyCanvasControl.SelectedBoundingBoxHandlePath.Count > 0 Then
                        'Draw The handles normally
                        For j As Integer = 0 To MyCanvasControl.SelectedBoundingBoxHandlePath.Count - 1
                            OffScreenGraphics.DrawPath(MyCanvasControl.ModifyHandlePen, MyCanvasControl.SelectedBoundingBoxHandlePath(j))
                        Next
                    End If
                    Exit Sub
                Else

                    ' A hit on index 0 here returns without drawing the group handles.
                    If ControlPointHandle = 0 Then Exit Sub
                    OffScreenGraphics.DrawPath(MyCanvasControl.IsOverHandlePen, MyCanvasControl.SelectedBoundingBoxHandlePath(ControlPointHandle))

                    Select Case ControlPointHandle
                        Case 1, 3, 12, 14
                            MyCanvasControl.Cursor = Cursors.SizeNESW
                        Case 2, 4, 13, 15
                            MyCanvasControl.Cursor = Cursors.SizeNWSE
                        Case 5, 6, 16, 18
                            MyCanvasControl.Cursor = Cursors.SizeWE
                        Case 7, 8, 17, 19
                            MyCanvasControl.Cursor = Cursors.SizeNS
                        Case 9
                            If Graphic.TypeOfStichLine = "Object" Then
                                MyCanvasControl.Cursor = Cursors.No
                            Else
                                MyCanvasControl.Cursor = GetCachedCursor("SkewHorizontal.cur")
                            End If
                        Case 10
                            If Graphic.TypeOfStichLine = "Object" Then
                                MyCanvasControl.Cursor = Cursors.No
                            Else
                                MyCanvasControl.Cursor = GetCachedCursor("SkewVertical.cur")
                            End If
                        Case 11
                            MyCanvasControl.Cursor = GetCachedCursor("Rotate.cur")
                        Case 20
                            MyCanvasControl.Cursor = GetCachedCursor("Copy.cur")
                    End Select
                    If MyCanvasControl.SelectedBoundingBoxHandlePath.Count > 0 Then
                        'Draw The handles normally
                        For j As Integer = 0 To MyCanvasControl.SelectedBoundingBoxHandlePath.Count - 1
                            OffScreenGraphics.DrawPath(MyCanvasControl.ModifyHandlePen, MyCanvasControl.SelectedBoundingBoxHandlePath(j))
                        Next
                    End If
                    Exit Sub
                End If

            Else
                'Draw The handles normally
                MyCanvasControl.Cursor = Cursors.Default
                If MyCanvasControl.SelectedBoundingBoxHandlePath.Count > 0 Then
                    'Draw The handles normally
                    For j As Integer = 0 To MyCanvasControl.SelectedBoundingBoxHandlePath.Count - 1
                        OffScreenGraphics.DrawPath(MyCanvasControl.ModifyHandlePen, MyCanvasControl.SelectedBoundingBoxHandlePath(j))
                    Next
                End If

            End If
        End If

    End Sub
    ''' <summary>
    ''' Reports whether the mouse is over a selected graphic's outline (IsPathItself True) or over a
    ''' quick-edit handle numbered 1 or more. The outline check comes first in each menu branch. Any
    ''' exception is caught and leaves the result False.
    ''' </summary>
    Public Function IsOverWhichModifyCurveAndHandle(ByVal MyCanvasControl As CanvasControl,
                                                      ByRef ParentCurve As Integer,
                                                      ByRef ControlPointHandle As Integer,
                                                      ByRef IsPathItself As Boolean) As Boolean
        Dim ModifyHandleFound As Boolean = False
        Dim Graphic As GraphicOject
        Dim CurveIndex As Integer
        Dim j As Integer

        ' Outputs are set to "not found" first, so an early exit or a swallowed exception reports
        ' no hit. ParentCurve and ControlPointHandle keep their caller values unless a hit is
        ' found.
        IsPathItself = False
        IsOverWhichModifyCurveAndHandle = False
        Try

            If StartUp.MyTopForm.QuickEditBoxMenu.Checked Then
                If IsOverWhichCurve(MyCanvasControl, j) Then
                    ' In the two split modes, hovering an outline returns False at once, so the
                    ' handle search is skipped as well.
                    If MyCanvasControl.CurrentMode = "SliceBezier" Or MyCanvasControl.CurrentMode = "SplitCurvesAtNewPoint" Then
                        IsOverWhichModifyCurveAndHandle = False
                        Exit Function
                    Else
                        ParentCurve = j
                        IsPathItself = True
                        IsOverWhichModifyCurveAndHandle = True
                        Exit Function
                    End If
                End If

                ' Graphics are searched in list order and the first handle containing the mouse
                ' wins. Index 0, the frame, is skipped so the box interior never counts as a
                ' handle.
                For CurveIndex = 0 To MyCanvasControl.MyGraphicObjects.Count - 1
                    Graphic = MyCanvasControl.MyGraphicObjects.Item(CurveIndex)

                    If Not Graphic.Hide And Graphic.Selected Then
                        For HandleIndex As Integer = 1 To Graphic.BoundingBoxHandlePath.Count - 1
                            If Graphic.BoundingBoxHandlePath(HandleIndex).IsVisible(MyCanvasControl.CurrentMousePoint) Then
                                ParentCurve = CurveIndex
                                ControlPointHandle = HandleIndex
                                ModifyHandleFound = True
                            End If
                            If ModifyHandleFound Then Exit For
                        Next
                        If ModifyHandleFound Then Exit For
                    End If
                Next
            End If
            ' When both menus are checked this branch runs too, and its handle search can
            ' overwrite ControlPointHandle found above. It leaves ParentCurve unchanged.
            If StartUp.MyTopForm.QuickEditBoxAllSelectedMenu.Checked Then
                If IsOverWhichCurve(MyCanvasControl, CurveIndex) Then
                    If MyCanvasControl.CurrentMode = "SliceBezier" Or MyCanvasControl.CurrentMode = "SplitCurvesAtNewPoint" Then
                        IsOverWhichModifyCurveAndHandle = False
                        Exit Function
                    Else
                        ParentCurve = CurveIndex
                        IsPathItself = True
                        IsOverWhichModifyCurveAndHandle = True
                        Exit Function
                    End If
                End If

                If MyCanvasControl.SelectedBoundingBoxHandlePath.Count > 0 Then
                    For HandleIndex As Integer = 1 To MyCanvasControl.SelectedBoundingBoxHandlePath.Count - 1
                        If MyCanvasControl.SelectedBoundingBoxHandlePath(HandleIndex).IsVisible(MyCanvasControl.CurrentMousePoint) Then
                            ControlPointHandle = HandleIndex
                            ModifyHandleFound = True
                        End If
                        If ModifyHandleFound Then Exit For
                    Next
                End If

            End If
            ' Only handle hits reach this line. Outline hits returned earlier.
            IsOverWhichModifyCurveAndHandle = ModifyHandleFound
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Finds the first visible selected graphic, in list order, that has a point handle under the
    ''' mouse. The graphic's own handles are checked before its children's. On a hit it fills
    ''' ParentCurve, ControlPointHandle and IsChildCurve, plus ChildCurve for child hits. Otherwise
    ''' the outputs are left alone and False is returned.
    ''' </summary>
    Public Function IsOverWhichCurveAndHandle(ByVal MyCanvasControl As CanvasControl,
                                                ByRef ParentCurve As Integer,
                                                ByRef ChildCurve As Integer,
                                                ByRef ControlPointHandle As Integer,
                                                ByRef IsChildCurve As Boolean,
                                                Optional IgnoreLockedGraphic As Boolean = False) As Boolean
        Dim CurveIndex As Integer
        Dim ChildCurveIndex As Integer
        Dim ControlPointFound As Boolean = False
        Dim CurveFound As Boolean = False
        Dim Graphic As GraphicOject
        Dim ChildGraphic As GraphicOject
        Dim DontTestForControlPoint As Boolean = False

        IsOverWhichCurveAndHandle = False
        Try
            For CurveIndex = 0 To MyCanvasControl.MyGraphicObjects.Count - 1
                Graphic = MyCanvasControl.MyGraphicObjects.Item(CurveIndex)
                DontTestForControlPoint = False
                ' With IgnoreLockedGraphic, construction-line graphics are skipped entirely.
                If IgnoreLockedGraphic Then
                    If Graphic.ConstructionLine Then DontTestForControlPoint = True
                End If
                If Not Graphic.Hide And Graphic.Selected And Not DontTestForControlPoint Then

                    For HandleIndex As Integer = 0 To Graphic.HandlePath.Count - 1
                        If Graphic.HandlePath(HandleIndex).IsVisible(MyCanvasControl.CurrentMousePoint) Then
                            ParentCurve = CurveIndex
                            ControlPointHandle = HandleIndex
                            IsChildCurve = False
                            ControlPointFound = True
                        End If
                        If ControlPointFound Then Exit For
                    Next
                    ' The Exit For statements stop the searches at the first hit.
                    If ControlPointFound Then Exit For

                    For ChildCurveIndex = 0 To Graphic.ChildGraphic.Count - 1
                        ChildGraphic = Graphic.ChildGraphic.Item(ChildCurveIndex)
                        ' Child paths marked as section starts are hit-tested only while the
                        ' fill-path handles menu item is checked.
                        If Not StartUp.MyTopForm.FillPathHandlesMenuItem.Checked And ChildGraphic.IsSectionStartPath Then Continue For
                        For HandleIndex As Integer = 0 To ChildGraphic.HandlePath.Count - 1
                            If ChildGraphic.HandlePath(HandleIndex).IsVisible(MyCanvasControl.CurrentMousePoint) Then
                                ParentCurve = CurveIndex
                                ChildCurve = ChildCurveIndex
                                ControlPointHandle = HandleIndex
                                IsChildCurve = True
                                ControlPointFound = True
                            End If
                            If ControlPointFound Then Exit For
                        Next
                        If ControlPointFound Then Exit For
                    Next
                    If ControlPointFound Then Exit For
                End If
            Next

            IsOverWhichCurveAndHandle = ControlPointFound
        Catch ex As Exception

        End Try


    End Function

    ''' <summary>
    ''' Gets the identifcation of which curve the mouse is currently
    ''' located over.  
    ''' </summary>
    Public Function IsOverWhichCurve(ByVal MyCanvasControl As CanvasControl, ByRef ParentCurve As Integer, Optional IgnoreLockedGraphic As Boolean = False) As Boolean
        ' Returns True with the index of the first visible, selected graphic whose outline
        ' (widened by PathSelectionPen) is under the mouse. If the mouse is also inside one of
        ' that graphic's point handles, it returns False and stops searching, so handles take
        ' priority over outlines.
        Dim Graphic As GraphicOject
        Dim CurveIndex As Integer
        Dim CurveFound As Boolean = False
        Dim DoNotSearchIfLocked As Boolean = False
        IsOverWhichCurve = False
        Try
            For CurveIndex = 0 To MyCanvasControl.MyGraphicObjects.Count - 1
                Graphic = MyCanvasControl.MyGraphicObjects.Item(CurveIndex)
                DoNotSearchIfLocked = False
                If IgnoreLockedGraphic Then
                    If Graphic.ConstructionLine Then DoNotSearchIfLocked = True
                End If
                If Not Graphic.Hide And Graphic.Selected And Not DoNotSearchIfLocked Then
                    If Graphic.MainPath.IsOutlineVisible(MyCanvasControl.CurrentMousePoint, MyCanvasControl.PathSelectionPen) Then
                        ' The handle check happens only on the graphic whose outline matched.
                        ' Graphics later in the list are not tried after a handle hit.
                        For Each HandlePath As GraphicsPath In Graphic.HandlePath
                            If HandlePath.IsVisible(MyCanvasControl.CurrentMousePoint) Then
                                Return False
                            End If
                        Next
                        ParentCurve = CurveIndex
                        CurveFound = True
                    End If
                    If CurveFound Then Exit For
                End If
            Next
            IsOverWhichCurve = CurveFound
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Overload that also searches child graphics. For each selected graphic in order, its own
    ''' outline is tested first, then each child's. The first match returns. Unlike the other
    ''' overload it does not skip hidden graphics, and it does not give handles priority.
    ''' </summary>
    Public Function IsOverWhichCurve(ByVal MyCanvasControl As CanvasControl,
                                 ByRef ParentCurve As Integer,
                                                 ByRef ChildCurve As Integer,
                                     ByRef IsChildCurve As Boolean) As Boolean
        Dim CurveIndex As Integer
        Dim ChildCurveIndex As Integer
        Dim CurveFound As Boolean = False
        Dim Graphic As GraphicOject

        IsChildCurve = False
        IsOverWhichCurve = False
        Try
            For CurveIndex = 0 To MyCanvasControl.MyGraphicObjects.Count - 1
                Graphic = MyCanvasControl.MyGraphicObjects.Item(CurveIndex)
                If Graphic.Selected Then
                    If Graphic.MainPath.IsOutlineVisible(MyCanvasControl.CurrentMousePoint, MyCanvasControl.PathSelectionPen) Then
                        ParentCurve = CurveIndex
                        IsOverWhichCurve = True
                        Exit Function
                    Else
                        For ChildCurveIndex = 0 To Graphic.ChildGraphic.Count - 1
                            If Graphic.ChildGraphic(ChildCurveIndex).MainPath.IsOutlineVisible(MyCanvasControl.CurrentMousePoint, MyCanvasControl.PathSelectionPen) Then
                                ParentCurve = CurveIndex
                                IsChildCurve = True
                                ChildCurve = ChildCurveIndex
                                IsOverWhichCurve = True
                                Exit Function
                            End If
                        Next

                    End If

                End If
            Next
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' One segment of a path: two end points, plus two control points when IsCurve is True.
    ''' </summary>
    Public Class CurveSegments
        Public EndPoint1 As PointF
        Public EndPoint2 As PointF
        Public ControlPoint1 As PointF
        Public ControlPoint2 As PointF
        Public IsCurve As Boolean
        ''' <summary>
        ''' Line segment: IsCurve is False and the control points keep their default value.
        ''' </summary>
        Sub New(ByRef MyEndPoint1 As PointF, ByRef MyEndPoint2 As PointF)

            EndPoint1 = CopyClass(MyEndPoint1)
            EndPoint2 = CopyClass(MyEndPoint2)
            IsCurve = False
        End Sub
        ''' <summary>
        ''' Bezier segment: the parameters are in path order, end point, control, control, end
        ''' point. The fields are named by role instead.
        ''' </summary>
        Sub New(ByRef MyEndPoint1 As PointF,
                ByRef MyControlPoint1 As PointF,
                ByRef MyControlPoint2 As PointF,
                ByRef MyEndPoint2 As PointF)


            EndPoint1 = CopyClass(MyEndPoint1)
            EndPoint2 = CopyClass(MyEndPoint2)
            ControlPoint1 = CopyClass(MyControlPoint1)
            ControlPoint2 = CopyClass(MyControlPoint2)
            IsCurve = True
        End Sub

    End Class
    ''' <summary>
    ''' Just given a simple list of points sequeninally from point 1 to point z
    ''' but only if the points are EndPoint and not control points to generate points within the
    ''' curves
    ''' </summary>
    ''' <param name="FlattenPathPoints">List of sequence points to add up path length of Flatten Path.</param>
    ''' <returns>Total path length.  This should be identical to the path length of your regular path.</returns>
    Public Function GetFlattenPathLength(ByVal FlattenPathPoints As List(Of PointF)) As Single
        ' The total is the sum of straight distances between consecutive points. Lists with fewer
        ' than two points give 0. For example, (0,0), (3,4), (3,10) gives 5 + 6 = 11.
        Dim DistanceSquared As Double
        Dim Distance As Single
        Dim X1 As Single
        Dim X2 As Single
        Dim Y1 As Single
        Dim Y2 As Single
        GetFlattenPathLength = 0
        For j As Integer = 0 To FlattenPathPoints.Count - 2
            X1 = FlattenPathPoints(j).X
            X2 = FlattenPathPoints(j + 1).X
            Y1 = FlattenPathPoints(j).Y
            Y2 = FlattenPathPoints(j + 1).Y
            ' The square is summed in Double. Each distance is then rounded to Single before being
            ' added to the total.
            DistanceSquared = Math.Pow(X2 - X1, 2) + Math.Pow(Y2 - Y1, 2)
            Distance = Math.Pow(DistanceSquared, 0.5)
            GetFlattenPathLength += Distance
        Next

        Return GetFlattenPathLength
    End Function
    ''' <summary>
    ''' Pushes each point of a solved path away from nearby boundary cells (value 1) in MazeMap. It
    ''' first moves the point along the first array index, then along the second, and writes back a
    ''' new list with the same count and order. The first index is scanned with CurrentPoint.Y and
    ''' the second with CurrentPoint.X. MazeSizeByX is the length of the first index and MazeSizeByY
    ''' the length of the second.
    ''' </summary>
    Public Sub MoveFoundPathFromBoundries(ByRef MySolvedPath As List(Of Point),
                                     ByRef MazeMap(,) As Integer,
                                     ByVal FillSpacing As Integer,
                                     ByVal StartPathOffset As Integer)

        Dim DistanceXToBlack1 As Integer
        Dim DistanceXToBlack2 As Integer
        Dim LastDistanceXToBlack1 As Integer
        Dim LastDistanceXToBlack2 As Integer
        Dim DistanceYToBlack1 As Integer
        Dim DistanceYToBlack2 As Integer
        Dim LastDistanceYToBlack1 As Integer
        Dim LastDistanceYToBlack2 As Integer

        ' The two passes use different clearances. The Y pass uses StartPathOffset directly. The X
        ' pass uses it divided by FillSpacing.
        Dim DistanceToPoint As Integer = StartPathOffset
        ' VB division here produces a Double, which is rounded to Integer with banker's rounding.
        ' For example, 10/4 = 2.5 becomes 2 and 14/4 = 3.5 becomes 4.
        Dim MarginSizeInPoints As Integer = StartPathOffset / FillSpacing
        Dim MazeSizeByX As Integer = MazeMap.GetLongLength(0)
        Dim MazeSizeByY As Integer = MazeMap.GetLongLength(1)
        Dim NewPath As New List(Of Point)
        Dim CurrentPoint As Point

        For j As Integer = 0 To MySolvedPath.Count - 1
            ' A copy is moved, so MySolvedPath is not changed until the whole new list is built.
            CurrentPoint = New Point(MySolvedPath(j).X, MySolvedPath(j).Y)

            ' The scan starts on the point's own cell, so a point lying on a boundary gets 0 for
            ' both distances. Equal distances lead to no move.
            ' With no boundary on a side, the edge of the map counts as the boundary there.
            LastDistanceXToBlack1 = CurrentPoint.Y + 1
            LastDistanceXToBlack2 = MazeSizeByX - CurrentPoint.Y
            ' Nearest boundary toward lower first-index values.
            For k As Integer = CurrentPoint.Y To 0 Step -1
                If MazeMap(k, CurrentPoint.X) = 1 Then
                    LastDistanceXToBlack1 = CurrentPoint.Y - k
                    Exit For
                End If
            Next

            ' Nearest boundary toward higher first-index values.
            For k As Integer = CurrentPoint.Y To MazeSizeByX - 1
                If MazeMap(k, CurrentPoint.X) = 1 Then
                    LastDistanceXToBlack2 = k - CurrentPoint.Y
                    Exit For
                End If
            Next

            ' The point moves away from the nearer side, and only if it is closer than the
            ' clearance while the far side is farther than the clearance. For example, with
            ' clearance 5, distances 2 and 20 move Y up by 3, leaving it 5 cells from the near
            ' boundary. With distances 2 and 4 it stays put.
            If LastDistanceXToBlack1 < LastDistanceXToBlack2 Then
                If LastDistanceXToBlack1 < DistanceToPoint And LastDistanceXToBlack2 > DistanceToPoint Then
                    CurrentPoint.Y += (DistanceToPoint - LastDistanceXToBlack1)
                End If
            Else
                If LastDistanceXToBlack2 < DistanceToPoint And LastDistanceXToBlack1 > DistanceToPoint Then
                    CurrentPoint.Y -= (DistanceToPoint - LastDistanceXToBlack2)
                End If
            End If

            ' The second pass scans along the second index on the point's row after the first
            ' move, so the two moves build on each other.
            LastDistanceXToBlack1 = CurrentPoint.X + 1
            LastDistanceXToBlack2 = MazeSizeByY - CurrentPoint.X
            For k As Integer = CurrentPoint.X To 0 Step -1
                If MazeMap(CurrentPoint.Y, k) = 1 Then
                    LastDistanceXToBlack1 = CurrentPoint.X - k
                    Exit For
                End If
            Next

            For k As Integer = CurrentPoint.X To MazeSizeByY - 1
                If MazeMap(CurrentPoint.Y, k) = 1 Then
                    LastDistanceXToBlack2 = k - CurrentPoint.X
                    Exit For
                End If
            Next

            If LastDistanceXToBlack1 < LastDistanceXToBlack2 Then
                ' Same rule as the first pass but with MarginSizeInPoints. For example, margin 2
                ' with distances 1 and 9 moves X up by 1.
                If LastDistanceXToBlack1 < MarginSizeInPoints And LastDistanceXToBlack2 > MarginSizeInPoints Then
                    CurrentPoint.X += (MarginSizeInPoints - LastDistanceXToBlack1)
                End If
            Else
                If LastDistanceXToBlack2 < MarginSizeInPoints And LastDistanceXToBlack1 > MarginSizeInPoints Then
                    CurrentPoint.X -= (MarginSizeInPoints - LastDistanceXToBlack2)
                End If
            End If

            NewPath.Add(CurrentPoint)

        Next

        ' The whole list is replaced through CopyClass rather than edited in place.
        MySolvedPath = CopyClass(NewPath.ToArray).ToList

    End Sub

    ''' <summary>
    ''' Narrows gaps of 0-cells in MazeMap. For each value of the second index, it walks the first
    ''' index and finds runs of 0s that end at a 1. In each run that is long enough, it marks
    ''' MarginSizeY cells at both ends as 1. Runs that reach the edge of the map without a 1 are
    ''' left unchanged.
    ''' </summary>
    Public Sub ReduceMapByMargin(ByRef MazeMap As Integer(,),
                                 ByVal FillSpacing As Integer,
                                 ByVal MarginSizeY As Integer,
                                 ByVal SmallestGap As Integer,
                                 ByVal FromX As Integer,
                                 ByVal ToX As Integer,
                                 ByVal FromY As Integer,
                                 ByVal ToY As Integer)
        Dim MarginSize As Integer = MarginSizeY / FillSpacing
        Dim XRange As Integer = MazeMap.GetLongLength(0)
        Dim YRange As Integer = MazeMap.GetLongLength(1)
        Dim NewRowStarted As Boolean = False
        Dim NewBlackFound As Boolean = False
        Dim WhiteStart As Integer = 0
        Dim BlackStart As Integer = 0

        ' CurrentY walks the second index and CurrentX the first, so each pass covers one column
        ' of the array as stored.
        For CurrentY As Integer = 0 To YRange - 1
            NewRowStarted = False
            NewBlackFound = False
            ' Two-state scan: first find a 0 to open a run (WhiteStart), then find the next 1.
            ' BlackStart is set to the cell just before that 1, the last 0 of the run.
            For CurrentX As Integer = 0 To XRange - 1
                If NewRowStarted Then
                    If Not NewBlackFound Then
                        If MazeMap(CurrentX, CurrentY) = 1 Then
                            NewBlackFound = True
                            ' The 1 cannot be found on the same step that opened the run, because
                            ' the opening branch and this branch are exclusive in the If.
                            BlackStart = CurrentX - 1
                        End If
                    End If
                Else
                    If MazeMap(CurrentX, CurrentY) = 0 Then
                        NewRowStarted = True
                        WhiteStart = CurrentX
                    End If
                End If
                ' Once a run is closed the state resets, so the scan continues from the following
                ' cell and can open a new run.
                If NewRowStarted And NewBlackFound Then
                    NewRowStarted = False
                    NewBlackFound = False
                    ' A run is narrowed only if its measured length (BlackStart - WhiteStart) is
                    ' more than twice the margin plus SmallestGap. For example, margin 2,
                    ' SmallestGap 3 and a run from 4 to 14 gives 10 > 7, so cells 4, 5, 13 and 14
                    ' become 1.
                    If BlackStart - WhiteStart > MarginSizeY * 2 + SmallestGap Then
                        For j As Integer = 0 To MarginSizeY - 1
                            ' This condition does not depend on j. Margins are skipped on the pass
                            ' where CurrentY equals FromY, and on every pass when FromY is not
                            ' greater than MarginSizeY.
                            If Not FromY = CurrentY And FromY > MarginSizeY Then
                                MazeMap(WhiteStart + j, CurrentY) = 1
                                MazeMap(BlackStart - j, CurrentY) = 1
                            End If
                        Next
                    End If
                End If
            Next
        Next
    End Sub
End Module
