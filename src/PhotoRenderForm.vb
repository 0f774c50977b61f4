Imports EmbroideryWare

''' <summary>
''' Renders the picture of an image object as stitches: the picture is read in horizontal rows
''' RenderLineSpacing canvas units apart, each pixel of a row gets the nearest PES thread colour,
''' and every run of one colour becomes a single-stitch line of that colour. Runs shorter than
''' RenderImageMinStichSize are joined to the run before them. Near-white and transparent pixels
''' are taken as the fabric and are not stitched.
''' </summary>
Public Class PhotoRenderForm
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

    ''' <summary>
    ''' Takes the canvas bounds and scale set by the caller and redraws the preview.
    ''' </summary>
    Public Sub UpdateScale()
        If IsNothing(MyBitMap) Then Exit Sub
        GraphicScaleY = (GraphicBottom - GraphicTop) / MyBitMap.Height
        UpdatePreview()
    End Sub

    Private Sub PhotoRenderForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LineSpacingNumericUpDown.Value = Math.Max(LineSpacingNumericUpDown.Minimum, Math.Min(LineSpacingNumericUpDown.Maximum, AppSettings.Defaults.RenderLineSpacing))
        MinStitchNumericUpDown.Value = Math.Max(MinStitchNumericUpDown.Minimum, Math.Min(MinStitchNumericUpDown.Maximum, AppSettings.Defaults.RenderImageMinStichSize))
        UpdatePreview()
    End Sub

    Private Sub Settings_ValueChanged(sender As Object, e As EventArgs) Handles LineSpacingNumericUpDown.ValueChanged, MinStitchNumericUpDown.ValueChanged
        UpdatePreview()
    End Sub

    ''' <summary>
    ''' Row spacing and shortest run in bitmap pixels, from the canvas-unit settings.
    ''' </summary>
    Private Sub GetPixelSettings(ByRef RowSpacing As Single, ByRef MinimumRun As Single)
        Dim ScaleY As Single = GraphicScaleY
        Dim ScaleX As Single = GraphicScaleX
        If ScaleY <= 0 Then ScaleY = 1
        If ScaleX <= 0 Then ScaleX = 1
        RowSpacing = CSng(LineSpacingNumericUpDown.Value) / ScaleY
        MinimumRun = CSng(MinStitchNumericUpDown.Value) / ScaleX
    End Sub

    Private Sub UpdatePreview()
        If IsNothing(MyBitMap) Then Exit Sub
        Dim RowSpacing, MinimumRun As Single
        GetPixelSettings(RowSpacing, MinimumRun)
        Dim Lines As Dictionary(Of Integer, List(Of PointF())) = RenderLines(MyBitMap, RowSpacing, MinimumRun)
        Dim Preview As New Bitmap(MyBitMap.Width, MyBitMap.Height)
        Using g As Graphics = Graphics.FromImage(Preview)
            g.Clear(Color.White)
            For Each ColorLines In Lines
                Using MyPen As New Pen(GetColorFromIndex(ColorLines.Key), Math.Max(1.0F, RowSpacing / 3))
                    For Each MyLine In ColorLines.Value
                        g.DrawLine(MyPen, MyLine(0), MyLine(1))
                    Next
                End Using
            Next
        End Using
        PreviewPictureBox.Image = Preview
    End Sub

    Private Sub RenderButton_Click(sender As Object, e As EventArgs) Handles RenderButton.Click
        Dim MyDoc As MyDocument = CType(StartUp.MyTopForm.ActiveMdiChild, MyDocument)
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyBitMap) Then Exit Sub

        AppSettings.Defaults.RenderLineSpacing = CInt(LineSpacingNumericUpDown.Value)
        AppSettings.Defaults.RenderImageMinStichSize = CInt(MinStitchNumericUpDown.Value)

        Dim RowSpacing, MinimumRun As Single
        GetPixelSettings(RowSpacing, MinimumRun)
        Dim Lines As Dictionary(Of Integer, List(Of PointF())) = RenderLines(MyBitMap, RowSpacing, MinimumRun)
        If Lines.Count = 0 Then
            MsgBox("The picture has nothing to stitch.")
            Exit Sub
        End If

        ' The lines are added colour by colour, so each colour is stitched in one go.
        Dim MyGroupGUID As Guid = Guid.NewGuid()
        For Each ColorLines In Lines
            For Each MyLine In ColorLines.Value
                Dim Start As New PointF(GraphicLeft + MyLine(0).X * GraphicScaleX, GraphicTop + MyLine(0).Y * GraphicScaleY)
                Dim Finish As New PointF(GraphicLeft + MyLine(1).X * GraphicScaleX, GraphicTop + MyLine(1).Y * GraphicScaleY)
                AddLineGraphic(MyDoc.MyCanvasControl, Start, Finish, ColorLines.Key, MyGroupGUID)
            Next
        Next
        MyDoc.MyCanvasControl.UpdateUndoBuffer(True, True)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub CloseButton_Click(sender As Object, e As EventArgs) Handles CloseButton.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub AddLineGraphic(MyCanvasControl As CanvasControl, Start As PointF, Finish As PointF, ColorNumber As Integer, MyGroupGUID As Guid)
        MyCanvasControl.CurrentMode = "Creating"
        MyCanvasControl.MyCurrentGraphObject = GraphicFunctions.CreateNewGraphObject()
        MyCanvasControl.MyCurrentGraphObject.PathPoints.Add(Start)
        MyCanvasControl.MyCurrentGraphObject.PointTypes.Add("EndPoint")
        MyCanvasControl.MyCurrentGraphObject.NodeSnaps.Add(New NodeSnapsClass)
        MyCanvasControl.MyCurrentGraphObject.PathPoints.Add(Finish)
        MyCanvasControl.MyCurrentGraphObject.PointTypes.Add("EndPoint")
        MyCanvasControl.MyCurrentGraphObject.NodeSnaps.Add(New NodeSnapsClass)
        MyCanvasControl.MyCurrentGraphObject.TypeOfStichLine = "Single"
        MyCanvasControl.MyCurrentGraphObject.Closed = False
        MyCanvasControl.MyCurrentGraphObject.ColorNumber = ColorNumber
        MyCanvasControl.MyCurrentGraphObject.Color = GetColorFromIndex(ColorNumber)
        MyCanvasControl.MyCurrentGraphObject.GroupGUID = MyGroupGUID
        MyCanvasControl.MyCurrentGraphObject.PathNeedsUpdate = True
        MyCanvasControl.MyCurrentGraphObject.StitchesNeedUpdate = True
        StartUp.MyTopForm.DoneDrawingAddGraphicToList(MyCanvasControl, False, True, False)
    End Sub

    ''' <summary>
    ''' The stitch lines of the picture in bitmap pixels, by PES thread colour index. Each line is
    ''' a two-point array, start and end, on the middle of its row; rows are RowSpacing pixels
    ''' apart and each pixel's colour is the average over its row's height.
    ''' </summary>
    Public Shared Function RenderLines(MyBitmap As Bitmap, RowSpacing As Single, MinimumRun As Single) As Dictionary(Of Integer, List(Of PointF()))
        Dim Lines As New Dictionary(Of Integer, List(Of PointF()))
        If RowSpacing < 1 Then RowSpacing = 1
        Dim MyTrace As New TracingOutlineModule.TraceOulineClass
        MyTrace.MyRGBValues = MyTrace.GetBitmapColorBytes(MyBitmap)

        Dim RowTop As Single = 0
        Do While RowTop < MyBitmap.Height
            Dim Top As Integer = CInt(Math.Floor(RowTop))
            Dim Height As Integer = Math.Max(1, CInt(Math.Floor(RowTop + RowSpacing)) - Top)
            Dim RowY As Single = Math.Min(RowTop + RowSpacing / 2, MyBitmap.Height - 0.5F)

            ' Colour index of each pixel across; -1 = fabric.
            Dim PixelColors(MyBitmap.Width - 1) As Integer
            For x = 0 To MyBitmap.Width - 1
                Dim PixelColor As Color = MyTrace.GetColorAtXYCorridinate(x, Top, 1, Height)
                If PixelColor.A < 128 Or (PixelColor.R >= 240 And PixelColor.G >= 240 And PixelColor.B >= 240) Then
                    PixelColors(x) = -1
                Else
                    PixelColors(x) = JEFOutput.FindMatchingColor(PixelColor, PESThreadColors)
                End If
            Next

            ' Runs of one colour: start pixel, end pixel (exclusive) and colour.
            Dim RunStart As New List(Of Integer)
            Dim RunEnd As New List(Of Integer)
            Dim RunColor As New List(Of Integer)
            Dim x0 As Integer = 0
            For x = 1 To MyBitmap.Width
                If x = MyBitmap.Width OrElse PixelColors(x) <> PixelColors(x0) Then
                    If RunColor.Count > 0 AndAlso (RunColor.Last = PixelColors(x0) Or (x - x0 < MinimumRun And RunColor.Last <> -1 And PixelColors(x0) <> -1)) Then
                        ' A short run is taken into the run before it, and so is a run of the same
                        ' colour that follows it.
                        RunEnd(RunEnd.Count - 1) = x
                    Else
                        RunStart.Add(x0)
                        RunEnd.Add(x)
                        RunColor.Add(PixelColors(x0))
                    End If
                    x0 = x
                End If
            Next

            For i = 0 To RunColor.Count - 1
                If RunColor(i) <> -1 And RunEnd(i) - RunStart(i) >= MinimumRun Then
                    If Not Lines.ContainsKey(RunColor(i)) Then Lines.Add(RunColor(i), New List(Of PointF()))
                    Lines(RunColor(i)).Add({New PointF(RunStart(i), RowY), New PointF(RunEnd(i), RowY)})
                End If
            Next
            RowTop += RowSpacing
        Loop
        Return Lines
    End Function
End Class
