' Draws the canvas background overlays onto an off-screen Graphics: the centred minor, major and
' axis grid with multi-hoop outlines and guide lines, a fixed 10-unit dotted pattern grid, the
' zoom or window selection rectangle, and the rulers with their mouse indicator. The grid paths
' are built in canvas units and cached in the shared fields GridMinorLine, GridMajorLine,
' GridCenterLine, MultiHoopGridLine, GuideLines and GridPatternLine. They are rebuilt only while
' UpdateGrid is True, and the flag is then cleared, so whichever method runs first after it is set
' uses it up. Rulers work directly in screen pixels. Every method swallows exceptions, so a
' failure just ends that drawing pass.
Imports System.Drawing.Drawing2D
Imports EmbroideryWare

Partial Public Class CanvasControl
    Inherits System.Windows.Forms.UserControl

#Region " Public Declarations "

#End Region

    ''' <summary>
    ''' Refreshes the grid settings on every call, then rebuilds the cached paths only when
    ''' UpdateGrid is set, and draws them each time. The grid is centred on the canvas origin and
    ''' spans Grid.Width by Grid.Height canvas units before the zoom/pan matrix is applied.
    ''' </summary>
    Public Overloads Sub DrawGrid(OffScreenGraphics As Graphics)
        UpdateGridAppsettings()
        Try
            If MyTopForm.GridLinesMenu.Checked = True Then
                If UpdateGrid = True Then
                    Dim gridLocation(1) As PointF
                    Dim gridWidth As Single = AppSettings.Grid.Width
                    Dim gridHeight As Single = AppSettings.Grid.Height
                    'draw the minor lines               ------------------------------------------------
                    GridMinorLine.Reset()
                    ' The guard matters because a zero step would never advance the For counter.
                    ' Example: width 100 and minor division 10 give x = -50, -40 … 50, which is 11
                    ' vertical lines.
                    If AppSettings.Grid.MinorDivision > 0 Then
                        For x As Single = -gridWidth / 2 To gridWidth / 2 Step AppSettings.Grid.MinorDivision
                            gridLocation(0) = New PointF(x, -gridHeight / 2)
                            gridLocation(1) = New PointF(x, gridHeight / 2)
                            ' StartFigure keeps each segment a separate figure, so DrawPath does
                            ' not join the end of one line to the start of the next.
                            GridMinorLine.StartFigure()
                            GridMinorLine.AddLine(gridLocation(0), gridLocation(1))
                        Next
                    End If
                    If AppSettings.Grid.MinorDivision > 0 Then
                        For y As Single = -gridHeight / 2 To gridHeight / 2 Step AppSettings.Grid.MinorDivision
                            gridLocation(0) = New PointF(-gridWidth / 2, y)
                            gridLocation(1) = New PointF(gridWidth / 2, y)
                            GridMinorLine.StartFigure()
                            GridMinorLine.AddLine(gridLocation(0), gridLocation(1))
                        Next
                    End If
                    'draw the major lines                --------------------------------------------------------
                    GridMajorLine.Reset()
                    ' A single guard covers both axes here, unlike the minor lines, which check
                    ' the division twice.
                    If AppSettings.Grid.MajorDivision > 0 Then
                        For x As Single = -gridWidth / 2 To gridWidth / 2 Step AppSettings.Grid.MajorDivision
                            gridLocation(0) = New PointF(x, -gridHeight / 2)
                            gridLocation(1) = New PointF(x, gridHeight / 2)
                            GridMajorLine.StartFigure()
                            GridMajorLine.AddLine(gridLocation(0), gridLocation(1))
                        Next
                        For y As Single = -gridHeight / 2 To gridHeight / 2 Step AppSettings.Grid.MajorDivision
                            gridLocation(0) = New PointF(-gridWidth / 2, y)
                            gridLocation(1) = New PointF(gridWidth / 2, y)
                            GridMajorLine.StartFigure()
                            GridMajorLine.AddLine(gridLocation(0), gridLocation(1))
                        Next
                    End If
                    'center lines               -------------------------------------------------
                    GridCenterLine.Reset()
                    'the x axis
                    gridLocation(0) = New PointF(-gridWidth / 2, 0)
                    gridLocation(1) = New PointF(gridWidth / 2, 0)
                    ' The two axes pass through canvas (0,0), so after the transform they cross at
                    ' (CanvasStartX, CanvasStartY).
                    GridCenterLine.StartFigure()
                    GridCenterLine.AddLine(gridLocation(0), gridLocation(1))
                    'the y axis
                    gridLocation(0) = New PointF(0, -gridHeight / 2)
                    gridLocation(1) = New PointF(0, gridHeight / 2)
                    GridCenterLine.StartFigure()
                    GridCenterLine.AddLine(gridLocation(0), gridLocation(1))
                    '---------------------------------------------------------
                    'if in multi-hoop mode then add the separate hoop boundaries
                    MultiHoopGridLine.Clear()
                    ' Hoop outlines come from the first graphic object's MultiHoop list. Index 0
                    ' is skipped, so labels start at H1. With no graphic objects the list stays
                    ' empty.
                    If MyGraphicObjects.Count > 0 Then
                        Dim myZoomTextBoxFontFamily As FontFamily = TopForm.ZoomTextBox.Font.FontFamily
                        Dim myZoomTextBoxFontStyle As FontStyle = TopForm.ZoomTextBox.Font.Style
                        ' Text size and label offset are divided by the zoom so that, after the
                        ' matrix scales them by the zoom, they come out at 10 and 2 screen pixels.
                        ' At zoom 4 the size is 2.5, which scales back to 10.
                        Dim desiredTextSize As Single = 10.0F / CurrentZoomValue
                        For hoopInc As Integer = 1 To MyGraphicObjects(0).MultiHoop.Count - 1
                            Dim myMultiHoopGridLine As New GraphicsPath
                            ' YStart is negated so a hoop's upward Y maps into the canvas's
                            ' downward Y. Each field is cast to Integer for Rectangle, which drops
                            ' any fraction.
                            Dim myCurrentCanvasRectangle = New Rectangle(CType(MyGraphicObjects(0).MultiHoop(hoopInc).XStart, Integer), CType(-MyGraphicObjects(0).MultiHoop(hoopInc).YStart, Integer), CType(MyGraphicObjects(0).MultiHoop(hoopInc).XWidth, Integer), CType(MyGraphicObjects(0).MultiHoop(hoopInc).YHeight, Integer))
                            myMultiHoopGridLine.AddRectangle(myCurrentCanvasRectangle)
                            myMultiHoopGridLine.AddString("H" & CStr(hoopInc), myZoomTextBoxFontFamily, CType(myZoomTextBoxFontStyle, Integer), desiredTextSize, New PointF(MyGraphicObjects(0).MultiHoop(hoopInc).XStart + (2.0F / CurrentZoomValue), -MyGraphicObjects(0).MultiHoop(hoopInc).YStart + (2.0F / CurrentZoomValue)), StringFormat.GenericDefault)
                            MultiHoopGridLine.Add(myMultiHoopGridLine)
                        Next
                    End If

                    GuideLines.Clear()
                    ' Guides are read as consecutive point pairs, (0,1), (2,3) and so on, each
                    ' pair becoming one line. With an odd count, Guides(i + 1) throws; the catch
                    ' swallows it, so nothing further is drawn and UpdateGrid stays True.
                    For i As Integer = 0 To AppSettings.Guides.Count - 1 Step 2
                        Dim guide As New GraphicsPath
                        guide.AddLine(AppSettings.Guides(i), AppSettings.Guides(i + 1))
                        GuideLines.Add(guide)
                    Next

                    ' Translate followed by Scale uses the default prepend order, so each point is
                    ' scaled first and then offset: screen = canvas * zoom + CanvasStart. For
                    ' example, zoom 2 and start (100, 50) map (10, -5) to (120, 40).
                    Dim matrix As New System.Drawing.Drawing2D.Matrix
                    matrix.Translate(CanvasStartX, CanvasStartY)
                    matrix.Scale(CurrentZoomValue, CurrentZoomValue)
                    GridMinorLine.Transform(matrix)
                    GridMajorLine.Transform(matrix)
                    GridCenterLine.Transform(matrix)
                    For Each myMultiHoopGridLine In MultiHoopGridLine
                        myMultiHoopGridLine.Transform(matrix)
                    Next
                    For Each guideline In GuideLines
                        guideline.Transform(matrix)
                    Next
                    ' After this the paths keep their transformed screen positions. Any change to
                    ' zoom, CanvasStartX/Y, grid settings, hoops or guides needs UpdateGrid set
                    ' True again, or the old geometry is redrawn.
                    UpdateGrid = False
                End If

                Dim GridDrawingPen As New Pen(Brushes.LightBlue, 1)
                ' Minor lines are always built but only drawn above zoom 1, which keeps dense
                ' lines from cluttering zoomed-out views.
                If CurrentZoomValue > 1 Then OffScreenGraphics.DrawPath(GridDrawingPen, GridMinorLine)
                GridDrawingPen.Dispose()
                GridDrawingPen = New Pen(Brushes.CadetBlue, 1)
                OffScreenGraphics.DrawPath(GridDrawingPen, GridMajorLine)
                GridDrawingPen.Dispose()
                GridDrawingPen = New Pen(Brushes.CadetBlue, 2)
                OffScreenGraphics.DrawPath(GridDrawingPen, GridCenterLine)
                GridDrawingPen.Dispose()

                'draw the multi-hoop indicator lines
                Dim ColorCounter As Integer = 0
                ' Pen colours cycle through six entries, so hoop H1 is red, H6 is brown and H7 is
                ' red again. Each pen is disposed right after its path is drawn.
                For Each MyMultiHoopGridLine In MultiHoopGridLine
                    Select Case ColorCounter
                        Case 0 : GridDrawingPen = New Pen(Brushes.Red, 2)
                        Case 1 : GridDrawingPen = New Pen(Brushes.Green, 2)
                        Case 2 : GridDrawingPen = New Pen(Brushes.Blue, 2)
                        Case 3 : GridDrawingPen = New Pen(Brushes.Purple, 2)
                        Case 4 : GridDrawingPen = New Pen(Brushes.Orange, 2)
                        Case 5 : GridDrawingPen = New Pen(Brushes.Brown, 2)
                    End Select
                    ColorCounter += 1
                    If ColorCounter > 5 Then ColorCounter = 0
                    OffScreenGraphics.DrawPath(GridDrawingPen, MyMultiHoopGridLine)
                    GridDrawingPen.Dispose()
                Next

                'draw the guide lines
                For Each myGuideLinesGraphicsPath In GuideLines
                    ' Every guide uses entry 10 of SectionColors at width 2.
                    GridDrawingPen = New Pen(AppSettings.SectionColors(10), 2)
                    OffScreenGraphics.DrawPath(GridDrawingPen, myGuideLinesGraphicsPath)
                    GridDrawingPen.Dispose()
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Draws a dotted pattern grid with a fixed 10-unit spacing from (0,0) to Width by Height
    ''' canvas units, cached in GridPatternLine. It shares UpdateGrid with the other overload but
    ''' does not refresh the grid settings. Example: a width of 95 gives vertical lines at 0, 10 …
    ''' 90.
    ''' </summary>
    Public Overloads Sub DrawGrid(OffScreenGraphics As Graphics, Width As Integer, Height As Integer)
        'This code will draw the grid based on the current settings.
        Try
            If MyTopForm.GridLinesMenu.Checked = True Then
                Dim GridDrawingPen As Pen
                If UpdateGrid = True Then
                    Dim GridLocation(1) As PointF
                    Dim GridWidth As Single = Width
                    Dim GridHeight As Single = Height

                    GridPatternLine.Reset()
                    For GridX As Single = 0 To GridWidth Step 10
                        GridLocation(0) = New System.Drawing.PointF(GridX, 0)
                        GridLocation(1) = New System.Drawing.PointF(GridX, GridHeight)
                        GridPatternLine.StartFigure()
                        GridPatternLine.AddLine(GridLocation(0), GridLocation(1))
                    Next
                    For GridY As Single = 0 To GridHeight Step 10
                        GridLocation(0) = New System.Drawing.PointF(0, GridY)
                        GridLocation(1) = New System.Drawing.PointF(GridWidth, GridY)
                        GridPatternLine.StartFigure()
                        GridPatternLine.AddLine(GridLocation(0), GridLocation(1))
                    Next

                    ' The same scale-then-offset mapping as the other overload places the pattern
                    ' in screen space.
                    Dim MyMatrix As New System.Drawing.Drawing2D.Matrix
                    MyMatrix.Translate(CanvasStartX, CanvasStartY)
                    MyMatrix.Scale(CurrentZoomValue, CurrentZoomValue)
                    GridPatternLine.Transform(MyMatrix)
                    UpdateGrid = False
                End If

                GridDrawingPen = New Pen(Brushes.DarkBlue, 1)
                GridDrawingPen.DashStyle = Drawing.Drawing2D.DashStyle.Dot
                OffScreenGraphics.DrawPath(GridDrawingPen, GridPatternLine)
                GridDrawingPen.Dispose()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Draws MyZoomToAreaRectangle, which is held in canvas units, as a dotted outline. It draws
    ''' only in ZoomToArea or WindowSelect mode, or in one of the listed multi-point modes while
    ''' MultiPointSelectPointStep is 1.
    ''' </summary>
    Public Sub DrawZoomToAreaSelection(OffScreenGraphics As Graphics)
        'zoom to area selections
        Dim MultiPointSelectPointStepEnabled As Boolean = False
        If CurrentMode = "SpacePointsEquallyHorizontally" And MultiPointSelectPointStep = 1 Then MultiPointSelectPointStepEnabled = True
        If CurrentMode = "SpacePointsEquallyVertically" And MultiPointSelectPointStep = 1 Then MultiPointSelectPointStepEnabled = True
        If CurrentMode = "SpacePointsEquallyBoth" And MultiPointSelectPointStep = 1 Then MultiPointSelectPointStepEnabled = True
        If CurrentMode = "MoveSelectedPoints" And MultiPointSelectPointStep = 1 Then MultiPointSelectPointStepEnabled = True
        If CurrentMode = "RotateSelectedPoints" And MultiPointSelectPointStep = 1 Then MultiPointSelectPointStepEnabled = True
        If CurrentMode = "AlignPointHorizontally" And MultiPointSelectPointStep = 1 Then MultiPointSelectPointStepEnabled = True
        If CurrentMode = "AlignPointVertically" And MultiPointSelectPointStep = 1 Then MultiPointSelectPointStepEnabled = True
        ' A mode that passes none of the checks leaves the method here, before any path or pen is
        ' created.
        If CurrentMode <> "ZoomToArea" And CurrentMode <> "WindowSelect" And MultiPointSelectPointStepEnabled = False Then Exit Sub
        Try
            Dim MyZoomToAreaRectanglePath As New GraphicsPath
            MyZoomToAreaRectanglePath.Reset()
            MyZoomToAreaRectanglePath.AddRectangle(MyZoomToAreaRectangle)
            Dim MyMatrix As New Matrix
            ' The rectangle is mapped with the grid's canvas-to-screen transform, so it lines up
            ' with the grid at any zoom or pan.
            MyMatrix.Translate(CanvasStartX, CanvasStartY)
            MyMatrix.Scale(CurrentZoomValue, CurrentZoomValue)
            MyZoomToAreaRectanglePath.Transform(MyMatrix)
            MyMatrix.Dispose()
            ' Clearing UpdateGrid here means a later DrawGrid call in the same pass reuses its
            ' cached paths.
            UpdateGrid = False
            Dim GridDrawingPen As New Pen(Brushes.DarkBlue, 1)
            GridDrawingPen.DashStyle = Drawing.Drawing2D.DashStyle.Dot
            OffScreenGraphics.DrawPath(GridDrawingPen, MyZoomToAreaRectanglePath)
            GridDrawingPen.Dispose()
            MyZoomToAreaRectanglePath.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Draws rulers along the top and left edges in screen pixels, with no matrix. When DrawRuler
    ''' is True it draws ticks and unit labels at every major division. When False it draws only the
    ''' mouse-position markers and the optional distance readout.
    ''' </summary>
    Public Sub DrawRulers(OffScreenGraphics As Graphics, DrawRuler As Boolean)
        Try
            If MyTopForm.RulerMenu.Checked = True Then
                ' Val returns 0 for non-numeric text, so rulers are hidden when the zoom box is
                ' below 15 or unreadable.
                If Val(MyTopForm.ZoomTextBox.Text) < 15 Then Exit Sub
                Dim GridLocation(1) As PointF
                Dim GridWidth As Single = Width
                Dim GridHeight As Single = Height
                Dim RulerGridSpace As Single = 10
                Dim MyZoomTextBoxFontFamily As FontFamily = TopForm.ZoomTextBox.Font.FontFamily
                Dim MyZoomTextBoxFontStyle As FontStyle = TopForm.ZoomTextBox.Font.Style
                Dim DesiredTextSize As Single = 10
                Dim MyHorizontalRulerGridLine As New GraphicsPath
                Dim MyVerticalRulerGridLine As New GraphicsPath
                Dim MyHorizontalSelectionIndicatorLine As New GraphicsPath
                Dim MyVerticalSelectionIndicatorLine As New GraphicsPath
                Dim RulerCount As Single = 0
                Dim UnitsConverter As Single = 0
                Select Case AppSettings.Grid.Units
                    ' UnitsConverter is the label step per major division. The divisors treat one
                    ' canvas unit as a tenth of a millimetre: 10 per mm, 100 per cm, 254 per inch.
                    ' A major division of 100 labels ticks 10, 1 or about 0.39 apart in mm, cm or
                    ' inches.
                    Case Grid.GridUnits.Millimeters : UnitsConverter = (AppSettings.Grid.MajorDivision / 10) 'MM
                    Case Grid.GridUnits.Centimeters : UnitsConverter = (AppSettings.Grid.MajorDivision / 100) 'CM
                    Case Grid.GridUnits.Inches : UnitsConverter = (AppSettings.Grid.MajorDivision / 254) 'INCHES
                End Select

                If AppSettings.Grid.MajorDivision > 0 Then
                    If DrawRuler = True Then
                        RulerCount = 0 'X AXIS <<<<<<<<<<<<<<<<<<<<<<<<<<<<<
                        ' Ticks start at the origin's screen X and step right by one major
                        ' division in pixels until the control width. Example: CanvasStartX 200,
                        ' division 100 and zoom 0.5 give ticks at 200, 250, 300, labelled 0, 10,
                        ' 20 in millimetres.
                        For GridX As Single = CanvasStartX To GridWidth Step (AppSettings.Grid.MajorDivision * CurrentZoomValue)
                            'Ruler Increment adjustment X axis check
                            If GridX > 15 Then
                                'draw the ruler grid lines
                                GridLocation(0) = New System.Drawing.PointF(GridX, 0)
                                GridLocation(1) = New System.Drawing.PointF(GridX, RulerGridSpace * 1)
                                MyHorizontalRulerGridLine.StartFigure()
                                MyHorizontalRulerGridLine.AddLine(GridLocation(0), GridLocation(1))
                                'draw the numbers on the ruler
                                MyHorizontalRulerGridLine.AddString(CStr(RulerCount), MyZoomTextBoxFontFamily, MyZoomTextBoxFontStyle, DesiredTextSize, New PointF(GridLocation(0).X, GridLocation(0).Y), StringFormat.GenericDefault)
                            End If
                            RulerCount += UnitsConverter
                        Next
                        RulerCount = 0 'X AXIS -
                        ' A second pass walks left from the origin with decreasing labels. The
                        ' origin tick is therefore added twice with the label 0. Ticks at X of 15
                        ' or less are skipped, leaving the corner free.
                        For GridX As Single = CanvasStartX To 0 Step (-AppSettings.Grid.MajorDivision * CurrentZoomValue)
                            'Ruler Increment adjustment X axis check
                            If GridX > 15 Then
                                'draw the ruler grid lines
                                GridLocation(0) = New System.Drawing.PointF(GridX, 0)
                                GridLocation(1) = New System.Drawing.PointF(GridX, RulerGridSpace * 1)
                                MyHorizontalRulerGridLine.StartFigure()
                                MyHorizontalRulerGridLine.AddLine(GridLocation(0), GridLocation(1))
                                'draw the numbers on the ruler
                                MyHorizontalRulerGridLine.AddString(CStr(RulerCount), MyZoomTextBoxFontFamily, MyZoomTextBoxFontStyle, DesiredTextSize, New PointF(GridLocation(0).X, GridLocation(0).Y), StringFormat.GenericDefault)
                            End If
                            RulerCount -= UnitsConverter
                        Next
                        RulerCount = 0 'Y AXIS <<<<<<<<<<<<<<<<<<<<<<<<<<<<<
                        ' Y labels print -RulerCount because screen Y grows downward. Points below
                        ' the origin read negative and points above read positive.
                        For GridY As Single = CanvasStartY To GridHeight Step (AppSettings.Grid.MajorDivision * CurrentZoomValue)
                            'Ruler Increment adjustment Y axis check
                            If GridY > 15 Then
                                'draw the ruler grid lines
                                GridLocation(0) = New System.Drawing.PointF(0, GridY)
                                GridLocation(1) = New System.Drawing.PointF(RulerGridSpace * 1, GridY)
                                MyVerticalRulerGridLine.StartFigure()
                                MyVerticalRulerGridLine.AddLine(GridLocation(0), GridLocation(1))
                                'draw the numbers on the ruler
                                MyVerticalRulerGridLine.AddString(CStr(-RulerCount), MyZoomTextBoxFontFamily, MyZoomTextBoxFontStyle, DesiredTextSize, New PointF(GridLocation(0).X, GridLocation(0).Y), StringFormat.GenericDefault)
                            End If
                            RulerCount += UnitsConverter
                        Next
                        RulerCount = 0 'Y AXIS -
                        For GridY As Single = CanvasStartY To 0 Step (-AppSettings.Grid.MajorDivision * CurrentZoomValue)
                            'Ruler Increment adjustment Y axis check
                            If GridY > 15 Then
                                'draw the ruler grid lines
                                GridLocation(0) = New System.Drawing.PointF(0, GridY)
                                GridLocation(1) = New System.Drawing.PointF(RulerGridSpace * 1, GridY)
                                MyVerticalRulerGridLine.StartFigure()
                                MyVerticalRulerGridLine.AddLine(GridLocation(0), GridLocation(1))
                                'draw the numbers on the ruler
                                MyVerticalRulerGridLine.AddString(CStr(-RulerCount), MyZoomTextBoxFontFamily, MyZoomTextBoxFontStyle, DesiredTextSize, New PointF(GridLocation(0).X, GridLocation(0).Y), StringFormat.GenericDefault)
                            End If
                            RulerCount -= UnitsConverter
                        Next
                        ' One black 1-pixel pen draws both ruler paths.
                        Dim rulerdrawingline As New Pen(Brushes.Black, 1)
                        OffScreenGraphics.DrawPath(rulerdrawingline, MyHorizontalRulerGridLine)
                        OffScreenGraphics.DrawPath(rulerdrawingline, MyVerticalRulerGridLine)
                        rulerdrawingline.Dispose()
                    Else
                        'draw the Mouse indicators
                        If MyTopForm.SnapToHoop = True Then
                            'draw on grid points
                            'X AXIS
                            GridLocation(0) = New System.Drawing.PointF(CurrentSnapToGridTransformedMousePoint.X * CurrentZoomValue + CanvasStartX, 0)
                            ' In snap mode the snapped point is in canvas units, so it is
                            ' converted with the grid's mapping, canvas * zoom + CanvasStart. The
                            ' markers are 20 pixels long, twice a ruler tick.
                            GridLocation(1) = New System.Drawing.PointF(CurrentSnapToGridTransformedMousePoint.X * CurrentZoomValue + CanvasStartX, RulerGridSpace * 2)
                            MyHorizontalSelectionIndicatorLine.AddLine(GridLocation(0), GridLocation(1))
                            'Y AXIS
                            GridLocation(0) = New System.Drawing.PointF(0, CurrentSnapToGridTransformedMousePoint.Y * CurrentZoomValue + CanvasStartY)
                            GridLocation(1) = New System.Drawing.PointF(RulerGridSpace * 2, CurrentSnapToGridTransformedMousePoint.Y * CurrentZoomValue + CanvasStartY)
                            MyVerticalSelectionIndicatorLine.AddLine(GridLocation(0), GridLocation(1))
                        Else
                            'free draw the mouse position
                            'X AXIS
                            GridLocation(0) = New System.Drawing.PointF(CurrentMousePoint.X, 0)
                            ' Without snapping the raw mouse pixel position is used as-is, so the
                            ' marker can sit between grid points.
                            GridLocation(1) = New System.Drawing.PointF(CurrentMousePoint.X, RulerGridSpace * 2)
                            MyHorizontalSelectionIndicatorLine.AddLine(GridLocation(0), GridLocation(1))
                            'Y AXIS
                            GridLocation(0) = New System.Drawing.PointF(0, CurrentMousePoint.Y)
                            GridLocation(1) = New System.Drawing.PointF(RulerGridSpace * 2, CurrentMousePoint.Y)
                            MyVerticalSelectionIndicatorLine.AddLine(GridLocation(0), GridLocation(1))
                        End If
                        ' The readout measures from the last click to the current mouse in canvas
                        ' units. It divides by the same 10, 100 or 254 as the ruler labels and is
                        ' drawn 20 pixels right of the cursor. A distance of 254 units shows 25.4
                        ' in mm and 1.00 in inches.
                        If MyTopForm.StitchDistanceIndicatorMenu.Checked = True Then
                            Select Case AppSettings.Grid.Units
                                Case Grid.GridUnits.Millimeters '"MM"
                                    MyVerticalSelectionIndicatorLine.AddString(Format(DistanceTwoPoints(GetTransformedMousePoint(LastClickMousePoint), GetTransformedMousePoint(CurrentMousePoint)) / 10, "0.0"), MyZoomTextBoxFontFamily, MyZoomTextBoxFontStyle, DesiredTextSize, New PointF(CurrentMousePoint.X + 20, CurrentMousePoint.Y), StringFormat.GenericDefault)
                                Case Grid.GridUnits.Centimeters '"CM"
                                    MyVerticalSelectionIndicatorLine.AddString(Format(DistanceTwoPoints(GetTransformedMousePoint(LastClickMousePoint), GetTransformedMousePoint(CurrentMousePoint)) / 100, "0.00"), MyZoomTextBoxFontFamily, MyZoomTextBoxFontStyle, DesiredTextSize, New PointF(CurrentMousePoint.X + 20, CurrentMousePoint.Y), StringFormat.GenericDefault)
                                Case Grid.GridUnits.Inches '"IN"
                                    MyVerticalSelectionIndicatorLine.AddString(Format(DistanceTwoPoints(GetTransformedMousePoint(LastClickMousePoint), GetTransformedMousePoint(CurrentMousePoint)) / 254, "0.00"), MyZoomTextBoxFontFamily, MyZoomTextBoxFontStyle, DesiredTextSize, New PointF(CurrentMousePoint.X + 20, CurrentMousePoint.Y), StringFormat.GenericDefault)
                            End Select
                        End If
                        ' The markers and readout are drawn in red to stand apart from the black
                        ' ruler ticks.
                        Dim rulerdrawingline As New Pen(Brushes.Red, 1)
                        OffScreenGraphics.DrawPath(rulerdrawingline, MyHorizontalSelectionIndicatorLine)
                        OffScreenGraphics.DrawPath(rulerdrawingline, MyVerticalSelectionIndicatorLine)
                        rulerdrawingline.Dispose()
                    End If
                End If
                ' The four temporary paths are disposed whichever branch ran, including when the
                ' major division is zero and nothing was drawn.
                MyHorizontalRulerGridLine.Dispose()
                MyVerticalRulerGridLine.Dispose()
                MyHorizontalSelectionIndicatorLine.Dispose()
                MyVerticalSelectionIndicatorLine.Dispose()
            End If
        Catch ex As Exception
        End Try

    End Sub

End Class
