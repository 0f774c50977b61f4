Imports System.Drawing.Drawing2D
Imports System.Threading
Imports EmbroideryWare

''' <summary>
''' Worker for the stitch simulator and the 3D view. PlayMovieNow runs on its own thread, so it
''' never touches the forms' controls directly: it draws on the canvas through CreateGraphics and
''' reports the stitch count through StitchSimulatorControl.UpdateCurrentStitchLabel, which marshals
''' to the UI thread.
''' Simulate = True plays the stitches of the design one after another on the canvas, from
''' SimulationStart to SimulationEnd at SimulationSpeed stitches a second, honouring the canvas's
''' MovieState ("Play", "Pause", "Stop"). Simulate = False draws the stitches photo-realistically
''' at once into MyImage (the size of the canvas) and shows it on the canvas. ThreeDMode draws the
''' simulation with shaded threads instead of thin lines. OnlySelectedItems: 1 = selected objects,
''' 2 = all.
''' </summary>
Public Class MovieClass
    Public MyCanvasControl As CanvasControl
    Public MyLocalCurrentDocument As MyDocument
    Public MyImage As Bitmap
    Private Simulate As Boolean
    Private ThreeDMode As Boolean
    Private OnlySelectedItems As Integer

    Sub New(ByVal Simulate As Boolean, ByVal ThreeDMode As Boolean, ByVal OnlySelectedItems As Integer)
        Me.Simulate = Simulate
        Me.ThreeDMode = ThreeDMode
        Me.OnlySelectedItems = OnlySelectedItems
    End Sub

    Public Sub PlayMovieNow()
        If IsNothing(MyCanvasControl) Then Exit Sub
        Try
            If Simulate Then
                PlaySimulation()
            Else
                Render3DView()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The graphics whose stitches are played, in stitch order. A Cutwork object's stitches are in
    ''' its children, as in SetAndDraw3DView and the simulator's stitch count.
    ''' </summary>
    Private Function GetStitchedGraphics() As List(Of GraphicOject)
        Dim MyGraphics As New List(Of GraphicOject)
        For Each MyGraphicObject As GraphicOject In MyCanvasControl.MyGraphicObjects
            If OnlySelectedItems = Enums.IsAllOrSelected.Selected And Not MyGraphicObject.Selected Then Continue For
            If MyGraphicObject.TypeOfStichLine = "Cutwork" Then
                For Each MyChildGraphic As GraphicOject In MyGraphicObject.ChildGraphic
                    MyGraphics.Add(MyChildGraphic)
                Next
            Else
                MyGraphics.Add(MyGraphicObject)
            End If
        Next
        Return MyGraphics
    End Function

    Private Function ToScreen(ByVal MyPoint As PointF) As PointF
        Return New PointF(MyPoint.X * MyCanvasControl.CurrentZoomValue + MyCanvasControl.CanvasStartX, MyPoint.Y * MyCanvasControl.CurrentZoomValue + MyCanvasControl.CanvasStartY)
    End Function

    Private Function NewCanvasBitmap() As Bitmap
        Dim MyBitmap As New Bitmap(Math.Max(1, MyCanvasControl.Width), Math.Max(1, MyCanvasControl.Height))
        Using g As Graphics = Graphics.FromImage(MyBitmap)
            g.Clear(AppSettings.CanvasColor)
        End Using
        Return MyBitmap
    End Function

    ''' <summary>
    ''' Puts the bitmap on the canvas, if the canvas is on screen.
    ''' </summary>
    Private Sub ShowOnCanvas(ByVal MyBitmap As Bitmap)
        If Not MyCanvasControl.IsHandleCreated Then Exit Sub
        If Not MyCanvasControl.Visible Then Exit Sub
        Using g As Graphics = MyCanvasControl.CreateGraphics()
            g.DrawImageUnscaled(MyBitmap, 0, 0)
        End Using
    End Sub

    Private Sub ReportStitch(ByVal StitchNumber As Integer)
        If IsNothing(MyLocalCurrentDocument) Then Exit Sub
        MyLocalCurrentDocument.MyStitchSimulatorControl.UpdateCurrentStitchLabel(CStr(StitchNumber))
    End Sub

    ''' <summary>
    ''' One stitch from Point1 to Point2 in screen coordinates: a thin line, or in 3D a thread 0.6
    ''' mm wide shaded dark - colour - dark along its length, as CanvasControl.DrawPhotoRealisticPath
    ''' draws it.
    ''' </summary>
    Private Sub DrawStitch(ByVal g As Graphics, ByVal Point1 As PointF, ByVal Point2 As PointF, ByVal ThreadColor As Color)
        If Point1 = Point2 Then Exit Sub
        If ThreeDMode Then
            Dim DarkerColor As Color = Color.FromArgb(255, CInt((ThreadColor.R * 20) / 100), CInt((ThreadColor.G * 20) / 100), CInt((ThreadColor.B * 20) / 100))
            Dim cb As New ColorBlend(3)
            cb.Colors(0) = DarkerColor
            cb.Colors(1) = ThreadColor
            cb.Colors(2) = DarkerColor
            cb.Positions(0) = 0.0F
            cb.Positions(1) = 0.5F
            cb.Positions(2) = 1.0F
            Using MyBrush As New LinearGradientBrush(Point1, Point2, Color.Black, Color.Black)
                MyBrush.InterpolationColors = cb
                Using MyPen As New Pen(MyBrush, 6 * MyCanvasControl.CurrentZoomValue)
                    g.DrawLine(MyPen, Point1, Point2)
                End Using
            End Using
        Else
            Using MyPen As New Pen(ThreadColor, 1)
                g.DrawLine(MyPen, Point1, Point2)
            End Using
        End If
    End Sub

    Private Sub PlaySimulation()
        MyCanvasControl.PlayingMovieNow = True
        Dim MyGraphics As List(Of GraphicOject) = GetStitchedGraphics()
        Dim FirstStitch As Integer = AppSettings.Defaults.SimulationStart
        Dim LastStitch As Integer = AppSettings.Defaults.SimulationEnd

        Dim Frame As Bitmap = NewCanvasBitmap()
        Dim g As Graphics = Graphics.FromImage(Frame)
        If ThreeDMode Then g.SmoothingMode = SmoothingMode.AntiAlias
        ShowOnCanvas(Frame)

        Dim Clock As Stopwatch = Stopwatch.StartNew()
        Dim LastShown As Long = 0
        Dim StitchesPlayed As Integer = 0
        Dim StitchNumber As Integer = 0
        For Each MyGraphic As GraphicOject In MyGraphics
            If IsNothing(MyGraphic.StichLinePoints) Then Continue For
            For i = 0 To MyGraphic.StichLinePoints.Count - 1
                If StitchNumber >= LastStitch Then Exit For
                If StitchNumber >= FirstStitch Then
                    ' Pause waits here without losing the place, with the clock stopped so that
                    ' Play goes on at the same speed; Stop ends the movie.
                    Do While MyCanvasControl.MovieState = "Pause"
                        Clock.Stop()
                        Thread.Sleep(50)
                    Loop
                    Clock.Start()
                    If MyCanvasControl.MovieState = "Stop" Then Exit For
                    If i > 0 Then DrawStitch(g, ToScreen(MyGraphic.StichLinePoints(i - 1)), ToScreen(MyGraphic.StichLinePoints(i)), MyGraphic.Color)
                    StitchesPlayed += 1

                    ' Keep to the speed (stitches a second); the picture and the count are put on
                    ' screen about 25 times a second.
                    Dim Speed As Integer = Math.Max(1, AppSettings.Defaults.SimulationSpeed)
                    Dim Due As Long = CLng(StitchesPlayed * 1000.0 / Speed)
                    If Due > Clock.ElapsedMilliseconds Then
                        ShowOnCanvas(Frame)
                        ReportStitch(StitchNumber + 1)
                        LastShown = Clock.ElapsedMilliseconds
                        ' Putting them on screen may take past the due time; a negative wait
                        ' would throw and end the movie.
                        Thread.Sleep(Math.Max(0, CInt(Due - Clock.ElapsedMilliseconds) + 1))
                    ElseIf Clock.ElapsedMilliseconds - LastShown >= 40 Then
                        ShowOnCanvas(Frame)
                        ReportStitch(StitchNumber + 1)
                        LastShown = Clock.ElapsedMilliseconds
                    End If
                End If
                StitchNumber += 1
            Next
            If StitchNumber >= LastStitch Or MyCanvasControl.MovieState = "Stop" Then Exit For
        Next
        ShowOnCanvas(Frame)
        ReportStitch(Math.Min(StitchNumber, LastStitch))
        g.Dispose()
        MyImage = Frame
        ' The last picture stays on the canvas (PlayingMovieNow stays set) until the simulator is
        ' closed; Play starts again from the beginning.
        MyCanvasControl.MovieState = "Stop"
    End Sub

    ''' <summary>
    ''' Draws every stitched graphic with CanvasControl.DrawPhotoRealisticPath on screen coordinates
    ''' and lays the results on a canvas-sized picture. A graphic lying on one horizontal or
    ''' vertical line, whose picture there would have no height or width, is drawn stitch by stitch
    ''' with DrawStitch, in the same shading.
    ''' </summary>
    Private Sub Render3DView()
        Dim Frame As Bitmap = NewCanvasBitmap()
        Using g As Graphics = Graphics.FromImage(Frame)
            For Each MyGraphic As GraphicOject In GetStitchedGraphics()
                If IsNothing(MyGraphic.StichLinePoints) Then Continue For
                If MyGraphic.StichLinePoints.Count < 2 Then Continue For
                Dim ScreenGraphic As New GraphicOject
                ScreenGraphic.Color = MyGraphic.Color
                ScreenGraphic.StichLinePoints = MyGraphic.StichLinePoints.Select(Function(p) ToScreen(p)).ToList
                Dim Left As Single = ScreenGraphic.StichLinePoints.Min(Function(p) p.X)
                Dim Top As Single = ScreenGraphic.StichLinePoints.Min(Function(p) p.Y)
                Dim Width As Single = ScreenGraphic.StichLinePoints.Max(Function(p) p.X) - Left
                Dim Height As Single = ScreenGraphic.StichLinePoints.Max(Function(p) p.Y) - Top
                If Width < 1 Or Height < 1 Then
                    For i = 1 To ScreenGraphic.StichLinePoints.Count - 1
                        DrawStitch(g, ScreenGraphic.StichLinePoints(i - 1), ScreenGraphic.StichLinePoints(i), MyGraphic.Color)
                    Next
                    Continue For
                End If
                Dim GraphicBitmap As Bitmap = Nothing
                MyCanvasControl.DrawPhotoRealisticPath(ScreenGraphic, GraphicBitmap, True)
                If IsNothing(GraphicBitmap) Then Continue For
                ' DrawPhotoRealisticPath leaves a margin of a tenth of the size on each side and
                ' fills the rest with the canvas's back colour, which is made see-through here.
                GraphicBitmap.MakeTransparent(MyCanvasControl.BackColor)
                g.DrawImageUnscaled(GraphicBitmap, CInt(Left - 0.1 * Width), CInt(Top - 0.1 * Height))
                GraphicBitmap.Dispose()
            Next
        End Using
        ' DrawPhotoRealisticPath clears PlayingMovieNow when it finishes; the 3D picture must stay
        ' until Unset3DView, so it is set again.
        MyCanvasControl.PlayingMovieNow = True
        MyImage = Frame
        ShowOnCanvas(Frame)
    End Sub
End Class
