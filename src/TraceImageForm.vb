Imports EmbroideryWare

''' <summary>
''' Traces the picture of an image object into closed outline graphics in the active document. The
''' picture is cut into square cells of TraceImageScale pixels; a cell is "on" when its average
''' colour is closer than Threshold to SearchColor (black by default, so dark parts are traced).
''' The boundary between on and off cells is followed into closed loops, one outline graphic per
''' loop (holes give loops of their own), all in one group.
''' </summary>
Public Class TraceImageForm
    Public MyBitMap As Bitmap
    Public GraphicLeft As Single
    Public GraphicRight As Single
    Public GraphicTop As Single
    Public GraphicBottom As Single
    ''' <summary>
    ''' Canvas units per bitmap pixel across.
    ''' </summary>
    Public GraphicScaleX As Single
    Private GraphicScaleY As Single
    Private SearchColor As Color = Color.Black

    ''' <summary>
    ''' Takes the canvas bounds and scale set by the caller and shows the cells that would be
    ''' traced.
    ''' </summary>
    Public Sub UpdateScale()
        If IsNothing(MyBitMap) Then Exit Sub
        GraphicScaleY = (GraphicBottom - GraphicTop) / MyBitMap.Height
        UpdatePreview()
    End Sub

    Private Sub TraceImageForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SearchColor = AppSettings.Defaults.SearchColor
        ' The stored values are clamped into the ranges of the two boxes.
        ThresholdNumericUpDown.Value = Math.Max(ThresholdNumericUpDown.Minimum, Math.Min(ThresholdNumericUpDown.Maximum, AppSettings.Defaults.Threshold))
        ScaleNumericUpDown.Value = Math.Max(ScaleNumericUpDown.Minimum, Math.Min(ScaleNumericUpDown.Maximum, AppSettings.Defaults.TraceImageScale))
        SearchColorButton.BackColor = SearchColor
        UpdatePreview()
    End Sub

    Private Sub UpdatePreview()
        If IsNothing(MyBitMap) Then Exit Sub
        Dim Cells(,) As Boolean = FindTracedCells(MyBitMap, SearchColor, CInt(ThresholdNumericUpDown.Value), CInt(ScaleNumericUpDown.Value))
        Dim CellSize As Integer = CInt(ScaleNumericUpDown.Value)
        Dim Preview As New Bitmap(MyBitMap.Width, MyBitMap.Height)
        Using g As Graphics = Graphics.FromImage(Preview)
            g.Clear(Color.White)
            For cx = 0 To Cells.GetLength(0) - 1
                For cy = 0 To Cells.GetLength(1) - 1
                    If Cells(cx, cy) Then g.FillRectangle(Brushes.Black, cx * CellSize, cy * CellSize, CellSize, CellSize)
                Next
            Next
        End Using
        PreviewPictureBox.Image = Preview
    End Sub

    Private Sub ThresholdNumericUpDown_ValueChanged(sender As Object, e As EventArgs) Handles ThresholdNumericUpDown.ValueChanged, ScaleNumericUpDown.ValueChanged
        UpdatePreview()
    End Sub

    Private Sub SearchColorButton_Click(sender As Object, e As EventArgs) Handles SearchColorButton.Click
        Dim MyColorDialog As New ColorDialog
        MyColorDialog.Color = SearchColor
        If MyColorDialog.ShowDialog() = DialogResult.OK Then
            SearchColor = MyColorDialog.Color
            SearchColorButton.BackColor = SearchColor
            UpdatePreview()
        End If
    End Sub

    Private Sub TraceButton_Click(sender As Object, e As EventArgs) Handles TraceButton.Click
        Dim MyDoc As MyDocument = CType(StartUp.MyTopForm.ActiveMdiChild, MyDocument)
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyBitMap) Then Exit Sub

        AppSettings.Defaults.SearchColor = SearchColor
        AppSettings.Defaults.Threshold = CInt(ThresholdNumericUpDown.Value)
        AppSettings.Defaults.TraceImageScale = CInt(ScaleNumericUpDown.Value)

        Dim Outlines As List(Of List(Of PointF)) = TraceOutlines(MyBitMap, SearchColor, CInt(ThresholdNumericUpDown.Value), CInt(ScaleNumericUpDown.Value))
        If Outlines.Count = 0 Then
            MsgBox("Nothing to trace was found with this colour and threshold.")
            Exit Sub
        End If

        Dim MyGroupGUID As Guid = Guid.NewGuid()
        For Each Outline In Outlines
            Dim CanvasPoints As New List(Of PointF)
            For Each PixelPoint In Outline
                CanvasPoints.Add(New PointF(GraphicLeft + PixelPoint.X * GraphicScaleX, GraphicTop + PixelPoint.Y * GraphicScaleY))
            Next
            AddOutlineGraphic(MyDoc.MyCanvasControl, CanvasPoints, MyGroupGUID)
        Next
        MyDoc.MyCanvasControl.UpdateUndoBuffer(True, True)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub CloseButton_Click(sender As Object, e As EventArgs) Handles CloseButton.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Adds one closed outline through the canvas's usual finish step. The points must already be
    ''' closed (last point = first point).
    ''' </summary>
    Private Sub AddOutlineGraphic(MyCanvasControl As CanvasControl, Points As List(Of PointF), MyGroupGUID As Guid)
        MyCanvasControl.CurrentMode = "Creating"
        MyCanvasControl.MyCurrentGraphObject = GraphicFunctions.CreateNewGraphObject()
        For Each MyPoint In Points
            MyCanvasControl.MyCurrentGraphObject.PathPoints.Add(MyPoint)
            MyCanvasControl.MyCurrentGraphObject.PointTypes.Add("EndPoint")
            MyCanvasControl.MyCurrentGraphObject.NodeSnaps.Add(New NodeSnapsClass)
        Next
        MyCanvasControl.MyCurrentGraphObject.Closed = True
        MyCanvasControl.MyCurrentGraphObject.GroupGUID = MyGroupGUID
        MyCanvasControl.MyCurrentGraphObject.PathNeedsUpdate = True
        MyCanvasControl.MyCurrentGraphObject.StitchesNeedUpdate = True
        StartUp.MyTopForm.DoneDrawingAddGraphicToList(MyCanvasControl, False, True, False)
    End Sub

    ''' <summary>
    ''' Cells(cx, cy) is True when the CellSize by CellSize block of pixels at cell (cx, cy) is
    ''' traced: its average colour is opaque and its mean channel difference from SearchColor is
    ''' below Threshold.
    ''' </summary>
    Public Shared Function FindTracedCells(MyBitmap As Bitmap, SearchColor As Color, Threshold As Integer, CellSize As Integer) As Boolean(,)
        If CellSize < 1 Then CellSize = 1
        Dim MyTrace As New TracingOutlineModule.TraceOulineClass
        MyTrace.MyRGBValues = MyTrace.GetBitmapColorBytes(MyBitmap)
        Dim CellsX As Integer = CInt(Math.Ceiling(MyBitmap.Width / CellSize))
        Dim CellsY As Integer = CInt(Math.Ceiling(MyBitmap.Height / CellSize))
        Dim Cells(CellsX - 1, CellsY - 1) As Boolean
        For cx = 0 To CellsX - 1
            For cy = 0 To CellsY - 1
                Dim CellColor As Color = MyTrace.GetColorAtXYCorridinate(cx * CellSize, cy * CellSize, CellSize, CellSize)
                Dim Difference As Double = (Math.Abs(CInt(CellColor.R) - SearchColor.R) + Math.Abs(CInt(CellColor.G) - SearchColor.G) + Math.Abs(CInt(CellColor.B) - SearchColor.B)) / 3
                Cells(cx, cy) = CellColor.A >= 128 And Difference < Threshold
            Next
        Next
        Return Cells
    End Function

    ''' <summary>
    ''' Returns the closed outlines of the traced parts of the bitmap in pixel coordinates. Each
    ''' outline ends with a copy of its first point. Outlines of fewer than 8 cell edges (specks of
    ''' one or two cells) are left out.
    ''' </summary>
    Public Shared Function TraceOutlines(MyBitmap As Bitmap, SearchColor As Color, Threshold As Integer, CellSize As Integer) As List(Of List(Of PointF))
        If CellSize < 1 Then CellSize = 1
        Dim Cells(,) As Boolean = FindTracedCells(MyBitmap, SearchColor, Threshold, CellSize)
        Dim CellsX As Integer = Cells.GetLength(0)
        Dim CellsY As Integer = Cells.GetLength(1)
        Dim CornersX As Integer = CellsX + 1

        ' Every side between an on cell and an off cell (or the picture edge) is an edge between
        ' two cell corners, directed clockwise around the on cells. Corners are numbered
        ' y * CornersX + x.
        Dim EdgeStart As New List(Of Integer)
        Dim EdgeEnd As New List(Of Integer)
        Dim OutgoingEdges As New Dictionary(Of Integer, List(Of Integer))
        For cx = 0 To CellsX - 1
            For cy = 0 To CellsY - 1
                If Cells(cx, cy) Then
                    Dim TopLeft As Integer = cy * CornersX + cx
                    Dim TopRight As Integer = TopLeft + 1
                    Dim BottomLeft As Integer = TopLeft + CornersX
                    Dim BottomRight As Integer = BottomLeft + 1
                    If cy = 0 OrElse Not Cells(cx, cy - 1) Then AddEdge(TopLeft, TopRight, EdgeStart, EdgeEnd, OutgoingEdges)
                    If cx = CellsX - 1 OrElse Not Cells(cx + 1, cy) Then AddEdge(TopRight, BottomRight, EdgeStart, EdgeEnd, OutgoingEdges)
                    If cy = CellsY - 1 OrElse Not Cells(cx, cy + 1) Then AddEdge(BottomRight, BottomLeft, EdgeStart, EdgeEnd, OutgoingEdges)
                    If cx = 0 OrElse Not Cells(cx - 1, cy) Then AddEdge(BottomLeft, TopLeft, EdgeStart, EdgeEnd, OutgoingEdges)
                End If
            Next
        Next

        ' Every corner has as many edges in as out, so following unused edges from any edge always
        ' comes back to where it started.
        Dim Used(EdgeStart.Count - 1) As Boolean
        Dim Outlines As New List(Of List(Of PointF))
        For FirstEdge = 0 To EdgeStart.Count - 1
            If Not Used(FirstEdge) Then
                Dim Corners As New List(Of Integer)
                Dim Edge As Integer = FirstEdge
                Do
                    Used(Edge) = True
                    Corners.Add(EdgeStart(Edge))
                    Dim NextEdge As Integer = -1
                    For Each Candidate In OutgoingEdges(EdgeEnd(Edge))
                        If Not Used(Candidate) Then
                            NextEdge = Candidate
                            Exit For
                        End If
                    Next
                    If NextEdge = -1 Then Exit Do
                    Edge = NextEdge
                Loop
                If Corners.Count >= 8 Then
                    Dim Outline As New List(Of PointF)
                    For Each Corner In Corners
                        Outline.Add(New PointF((Corner Mod CornersX) * CellSize, (Corner \ CornersX) * CellSize))
                    Next
                    Outline = SimplifyClosedOutline(Outline, 0.75F * CellSize)
                    If Outline.Count >= 3 Then
                        Outline.Add(Outline(0))
                        Outlines.Add(Outline)
                    End If
                End If
            End If
        Next
        Return Outlines
    End Function

    Private Shared Sub AddEdge(FromCorner As Integer, ToCorner As Integer, EdgeStart As List(Of Integer), EdgeEnd As List(Of Integer), OutgoingEdges As Dictionary(Of Integer, List(Of Integer)))
        EdgeStart.Add(FromCorner)
        EdgeEnd.Add(ToCorner)
        If Not OutgoingEdges.ContainsKey(FromCorner) Then OutgoingEdges.Add(FromCorner, New List(Of Integer))
        OutgoingEdges(FromCorner).Add(EdgeStart.Count - 1)
    End Sub

    ''' <summary>
    ''' Smooths the cell staircase of a closed outline (points without a repeated last point) by
    ''' Douglas-Peucker simplification with the given tolerance, split at the first point and the
    ''' point farthest from it.
    ''' </summary>
    Private Shared Function SimplifyClosedOutline(Outline As List(Of PointF), Tolerance As Single) As List(Of PointF)
        Dim Far As Integer = 0
        Dim FarDistance As Double = 0
        For i = 1 To Outline.Count - 1
            Dim Distance As Double = Math.Sqrt((Outline(i).X - Outline(0).X) ^ 2 + (Outline(i).Y - Outline(0).Y) ^ 2)
            If Distance > FarDistance Then
                FarDistance = Distance
                Far = i
            End If
        Next
        If Far = 0 Then Return Outline
        Dim Keep(Outline.Count) As Boolean
        Keep(0) = True
        Keep(Far) = True
        Keep(Outline.Count) = True
        Dim Closed As New List(Of PointF)(Outline)
        Closed.Add(Outline(0))
        SimplifySpan(Closed, 0, Far, Tolerance, Keep)
        SimplifySpan(Closed, Far, Outline.Count, Tolerance, Keep)
        Dim Result As New List(Of PointF)
        For i = 0 To Outline.Count - 1
            If Keep(i) Then Result.Add(Outline(i))
        Next
        Return Result
    End Function

    Private Shared Sub SimplifySpan(Points As List(Of PointF), First As Integer, Last As Integer, Tolerance As Single, Keep() As Boolean)
        If Last - First < 2 Then Exit Sub
        Dim A As PointF = Points(First)
        Dim B As PointF = Points(Last)
        Dim Length As Double = Math.Sqrt((B.X - A.X) ^ 2 + (B.Y - A.Y) ^ 2)
        Dim Far As Integer = -1
        Dim FarDistance As Double = 0
        For i = First + 1 To Last - 1
            Dim Distance As Double
            If Length = 0 Then
                Distance = Math.Sqrt((Points(i).X - A.X) ^ 2 + (Points(i).Y - A.Y) ^ 2)
            Else
                Distance = Math.Abs((B.X - A.X) * (A.Y - Points(i).Y) - (A.X - Points(i).X) * (B.Y - A.Y)) / Length
            End If
            If Distance > FarDistance Then
                FarDistance = Distance
                Far = i
            End If
        Next
        If Far <> -1 And FarDistance > Tolerance Then
            Keep(Far) = True
            SimplifySpan(Points, First, Far, Tolerance, Keep)
            SimplifySpan(Points, Far, Last, Tolerance, Keep)
        End If
    End Sub
End Class
