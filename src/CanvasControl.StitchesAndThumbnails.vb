' Draws one graphic object onto an off-screen Graphics surface and keeps its derived data current
' along the way. The main path, generated stitches, thumbnail and stitch display path are rebuilt
' lazily through a chain of dirty flags, and each stage sets the flag of the next.
' DrawPathAlreadyCreated is the entry point: composite graphics recurse into their children, and
' each child is passed its predecessor for stitch generation. Start/stop markers, the selected
' handle and the section colouring are built in document units and then mapped to the screen by a
' matrix that scales by the zoom and translates by the canvas start. Menu check states and the
' visibility of the dynamic split, section ordering and point equation controls decide which
' layers are drawn, and exceptions are caught and ignored so one failing graphic does not stop the
' redraw.
Imports Microsoft.Office.Interop
Imports EmbroideryWare
Imports RalnoFen.CopyClasses
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Drawing.Printing
Imports WPFToolBoxLibrary

Partial Public Class CanvasControl
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Callers pass the graphic and the one drawn just before it (Nothing for the first child or
    ''' graphic). DrawControlPoints decides whether handles are drawn and is also forwarded to
    ''' UpdateMainPath; a hidden graphic draws nothing at all.
    ''' </summary>
    Public Sub DrawPathAlreadyCreated(ByRef Graphic As GraphicOject, ByVal PreviousGraphic As GraphicOject, ByRef OffScreenGraphics As System.Drawing.Graphics, ByVal DrawControlPoints As Boolean)
        Dim Tick As Integer
        If Graphic.Hide = False Then
            Try
                ' When the dynamic split control is open and this graphic is the one being edited,
                ' only its outline and the dynamic path are drawn, and the method returns before
                ' any stitch or thumbnail work. For example, ID 5 matches when
                ' CurrentEditingGraphic is 4.
                If MyLocalCurrentDocument.MyDynamicSplitControl.Visible = True And Graphic.ID - 1.0F = CurrentEditingGraphic Then
                    ' Translate followed by Scale prepends the scale, so a point is zoomed first
                    ' and then shifted: document point (10,20) at zoom 2 with canvas start
                    ' (100,50) lands at (120,90).
                    Dim TransformMatrix As New System.Drawing.Drawing2D.Matrix
                    TransformMatrix.Translate(CanvasStartX, CanvasStartY)
                    TransformMatrix.Scale(CurrentZoomValue, CurrentZoomValue)
                    ' Transform changes MainPath in place, so the path is rebuilt by CreatePaths
                    ' before each transform rather than transformed again from the last screen
                    ' result.
                    CreatePaths(Graphic)
                    Graphic.MainPath.Transform(TransformMatrix)
                    OffScreenGraphics.DrawPath(MyPathPen, Graphic.MainPath)
                    TransformMatrix = New System.Drawing.Drawing2D.Matrix
                    ' The dynamic path belongs to the document's canvas control, so its matrix is
                    ' built from that control's canvas start and zoom.
                    TransformMatrix.Translate(MyLocalCurrentDocument.MyCanvasControl.CanvasStartX, MyLocalCurrentDocument.MyCanvasControl.CanvasStartY)
                    TransformMatrix.Scale(MyLocalCurrentDocument.MyCanvasControl.CurrentZoomValue, MyLocalCurrentDocument.MyCanvasControl.CurrentZoomValue)
                    CreatePaths(MyLocalCurrentDocument.MyCanvasControl.MyDynamicPath)
                    MyLocalCurrentDocument.MyCanvasControl.MyDynamicPath.MainPath.Transform(TransformMatrix)
                    OffScreenGraphics.DrawPath(DynamicPathPen, MyDynamicPath.MainPath)
                    Exit Sub
                End If
            Catch ex As Exception
            End Try
            ' Embroidery-font text and grouped objects draw nothing themselves. Each child is
            ' drawn recursively, with its previous sibling as predecessor and without control
            ' points, and the parent's thumbnail is then rebuilt from the children on every such
            ' redraw.
            If (Graphic.TypeOfStichLine = "EmbroideryFont" Or Graphic.TypeOfStichLine = "ObjectsChildren") Then
                For j As Integer = 0 To Graphic.ChildGraphic.Count - 1
                    Dim Temp As GraphicOject = Graphic.ChildGraphic(j)
                    If (j > 0) Then
                        DrawPathAlreadyCreated(Temp, Graphic.ChildGraphic(j - 1), OffScreenGraphics, False)
                    Else
                        DrawPathAlreadyCreated(Temp, Nothing, OffScreenGraphics, False)
                    End If
                Next
                UpdateThumbnails(Graphic)
                Exit Sub
            End If
            Try


            ' Graphics without path points skip every layer below, including the pattern preview.
            If Graphic.PathPoints.Count > 0 Then
                    ' TimesRedrawingGraphics is a timing trace that is cleared here and appended
                    ' to only when the path-point layer is drawn.
                    TimesRedrawingGraphics = ""
                    ' Stage one: rebuilding the main path makes the on-screen stitch path stale,
                    ' so that flag is raised for stage four.
                    If Graphic.PathNeedsUpdate = True Then
                        UpdateMainPath(Graphic, DrawControlPoints)
                        Graphic.PathNeedsUpdate = False
                        Graphic.StitchesPathNeedUpdate = True
                    End If
                    ' Stage two: stitches are regenerated from the path and the previous graphic,
                    ' and the thumbnail is marked stale. While SupressStitchGeneration is set the
                    ' flag stays True, so the work runs on the first redraw after suppression
                    ' ends.
                    If Graphic.StitchesNeedUpdate = True And SupressStitchGeneration = False Then
                        UpdateStitches(Graphic, PreviousGraphic)
                        Graphic.StitchesNeedUpdate = False
                        Graphic.ThumbnailNeedsUpdate = True
                    End If
                    ' Stage three: the thumbnail is rebuilt only after stitches exist and
                    ' generation is not suppressed.
                    If Graphic.ThumbnailNeedsUpdate = True And SupressStitchGeneration = False Then
                        UpdateThumbnails(Graphic)
                        Graphic.ThumbnailNeedsUpdate = False
                    End If
                    ' While the section ordering control is open, the stitch path is rebuilt on
                    ' every redraw so that reordering shows at once.
                    If MyLocalCurrentDocument.MySectionOrderingControl.Visible = True Then Graphic.StitchesPathNeedUpdate = True
                    ' Stage four runs only when stitch lines are shown, the graphic is not shown
                    ' as an image and a surface exists; otherwise the flag stays set until all of
                    ' these hold.
                    If StartUp.MyTopForm.StitchLines = True And Graphic.StitchesPathNeedUpdate = True And Graphic.ShowImage = False And IsNothing(OffScreenGraphics) = False And SupressStitchGeneration = False Then
                        UpdateStitchesPath(Graphic)
                        Graphic.StitchesPathNeedUpdate = False
                    End If
                    ' The markers are drawn before the stitches, so the stitches paint over them.
                    If StartUp.MyTopForm.StitchStartStopMenu.Checked = True Then ShowStartStopPoints(Graphic, OffScreenGraphics)
                    If MyLocalCurrentDocument.MyPointEquationControl.Visible = True Then
                        ShowCurrentSelectedPoint(OffScreenGraphics)
                    End If
                    If StartUp.MyTopForm.StitchLines = True And Graphic.ShowImage = False And IsNothing(OffScreenGraphics) = False And SupressStitchGeneration = False Then
                        ShowTheStitches(Graphic, OffScreenGraphics)
                    End If
                    ' Handles are drawn after the stitches so they stay visible on top of them.
                    If DrawControlPoints = True And IsNothing(OffScreenGraphics) = False And SupressStitchGeneration = False Then
                        ShowTheHightlightHandles(Graphic, OffScreenGraphics)
                    End If
                    ' Section highlighting is called on every redraw, even when OffScreenGraphics
                    ' is Nothing.
                    HighlightSectionOrdering(Me, Graphic, OffScreenGraphics)
                    If Graphic.ShowImage = True And IsNothing(OffScreenGraphics) = False Then
                        ShowTheImage(Graphic, OffScreenGraphics)
                    End If
                    ' The path-point layer is optional and is the only place where a timing entry
                    ' is appended.
                    If StartUp.MyTopForm.PathPointsMenu.Checked = True And IsNothing(OffScreenGraphics) = False Then
                        ShowMainPath(Graphic, OffScreenGraphics)
                    TimesRedrawingGraphics = TimesRedrawingGraphics & "Drw Path" & GetTickCount - Tick & ":"
                End If


                    ' In any pattern, dynamic spacing or mirror pick mode, the shared
                    ' PatternGraphicsPath preview is drawn over each graphic that has path points,
                    ' so it ends up above earlier graphics.
                    If CurrentMode = "CircularPatternSelectCenter" Or CurrentMode = "CircularPatternMode" Or CurrentMode = "LinearPatternMode" Or CurrentMode = "DynamicSpacingD1" Or CurrentMode = "DynamicSpacingD2" Or CurrentMode = "DynamicSpacingBoth" Or CurrentMode = "DynamicSpacingD1DrivesD2" Or CurrentMode = "DynamicSpacingD1DrivesNegativeD2" Or CurrentMode = "MirrorXPickDynamicPoint" Or CurrentMode = "MirrorYPickDynamicPoint" Or CurrentMode = "MirrorXYPickDynamicPoint" Then
                        OffScreenGraphics.DrawPath(IsOverGraphicPen, PatternGraphicsPath)
                    End If
                End If
            Catch ex As Exception

            End Try
        End If
    End Sub

    '***shows starting point and end point of Embroidery path for editing**
    Public Sub ShowStartStopPoints(ByRef Graphic As GraphicOject, ByRef OffScreenGraphics As Graphics)
        ' Construction graphics get emptied marker paths and no markers.
        If Graphic.TypeOfStichLine = "Construction" Then
            Graphic.StitchStartPath.Reset()
            Graphic.StitchEndPath.Reset()
            Exit Sub
        End If
        ' At least one stitch point is needed because the first and last stitch points anchor the
        ' markers; with a single point both markers sit on the same spot.
        If Graphic.StichLinePoints.Count > 0 Then
            ' In section ordering mode only selected graphics refresh their markers, and the
            ' others keep their previous paths undrawn.
            If MyLocalCurrentDocument.MySectionOrderingControl.Visible = True And Graphic.Selected = False Then
                Exit Sub
            End If
            Graphic.StitchStartPath.Reset()
            Graphic.StitchEndPath.Reset()
            ' Sizes are divided by the zoom because the paths are scaled by the zoom later, which
            ' keeps the markers 14 and 18 pixels wide on screen; at zoom 2 the 7-unit square
            ' becomes 14 pixels.
            Dim PointWidthl As Single = 14.0F / CurrentZoomValue
            Dim PointWidthl2 As Single = 18.0F / CurrentZoomValue
            Dim myMatrix As New System.Drawing.Drawing2D.Matrix
            Dim j As Integer
            Dim FirstGraphic As Integer = 0
            Dim LastGraphic As Integer = 0
            ' These loops find the indices of the first and last non-hidden graphics in document
            ' order; both stay 0 if every graphic is hidden.
            For j = 0 To MyGraphicObjects.Count - 1
                If MyGraphicObjects(j).Hide = False Then
                    FirstGraphic = j
                    Exit For
                End If
            Next
            For j = MyGraphicObjects.Count - 1 To 0 Step -1
                If MyGraphicObjects(j).Hide = False Then
                    LastGraphic = j
                    Exit For
                End If
            Next
            myMatrix.Translate(CanvasStartX, CanvasStartY)
            myMatrix.Scale(CurrentZoomValue, CurrentZoomValue)

            'create path for textbox font
            Dim FontFammily As FontFamily = TopForm.ZoomTextBox.Font.FontFamily
            Dim FontStyle As System.Drawing.FontStyle = TopForm.ZoomTextBox.Font.Style
            Dim Fontsize As Single
            ' The label size is also divided by the zoom so the ID text keeps a fixed screen size;
            ' it stays 0 without a current document.
            If IsNothing(MyLocalCurrentDocument) = False Then
                Fontsize = 18.0F / CurrentZoomValue
            End If
            Dim CircleCenterPointInt As Integer = 0

            ' The start marker is a 14-unit square centred on the first stitch point, optionally
            ' followed by the graphic's ID with its top-left corner at that point.
            Graphic.StitchStartPath.AddRectangle(New RectangleF(Graphic.StichLinePoints(CircleCenterPointInt).X - PointWidthl / 2, Graphic.StichLinePoints(CircleCenterPointInt).Y - PointWidthl / 2, PointWidthl, PointWidthl))
            If StartUp.MyTopForm.GraphicIDsMenu.Checked = True Then
                Graphic.StitchStartPath.AddString(Graphic.ID, FontFammily, FontStyle, Fontsize, New PointF(Graphic.StichLinePoints(CircleCenterPointInt).X, Graphic.StichLinePoints(CircleCenterPointInt).Y), System.Drawing.StringFormat.GenericDefault)
            End If

            ' A plus-shaped cross is added only when this graphic sits at the first visible index,
            ' which marks where the whole design begins.
            For j = 0 To MyGraphicObjects.Count - 1
                If MyGraphicObjects(j).ID = Graphic.ID And j = FirstGraphic Then
                    Graphic.StitchStartPath.StartFigure()
                    Graphic.StitchStartPath.AddLine(New PointF(Graphic.StichLinePoints(CircleCenterPointInt).X - PointWidthl2 / 2, Graphic.StichLinePoints(CircleCenterPointInt).Y), New PointF(Graphic.StichLinePoints(CircleCenterPointInt).X + PointWidthl2 / 2, Graphic.StichLinePoints(CircleCenterPointInt).Y))
                    Graphic.StitchStartPath.StartFigure()
                    Graphic.StitchStartPath.AddLine(New PointF(Graphic.StichLinePoints(CircleCenterPointInt).X, Graphic.StichLinePoints(CircleCenterPointInt).Y + PointWidthl2 / 2), New PointF(Graphic.StichLinePoints(CircleCenterPointInt).X, Graphic.StichLinePoints(CircleCenterPointInt).Y - PointWidthl2 / 2))
                End If
            Next

            ' The end marker anchors on the last stitch point.
            CircleCenterPointInt = Graphic.StichLinePoints.Count - 1

            ' The end square is the larger 18-unit one, so the start and end markers can be told
            ' apart when they coincide.
            Graphic.StitchEndPath.AddRectangle(New RectangleF(Graphic.StichLinePoints(CircleCenterPointInt).X - PointWidthl2 / 2, Graphic.StichLinePoints(CircleCenterPointInt).Y - PointWidthl2 / 2, PointWidthl2, PointWidthl2))
            If StartUp.MyTopForm.GraphicIDsMenu.Checked = True Then
                Graphic.StitchEndPath.AddString(Graphic.ID, FontFammily, FontStyle, Fontsize, New PointF(Graphic.StichLinePoints(CircleCenterPointInt).X, Graphic.StichLinePoints(CircleCenterPointInt).Y), System.Drawing.StringFormat.GenericDefault)
            End If

            For j = 0 To MyGraphicObjects.Count - 1
                ' For the last visible graphic, four ticks run outward from the middle of each
                ' side of the square, from half to the full 18-unit width, which marks where the
                ' design ends.
                If MyGraphicObjects(j).ID = Graphic.ID And j = LastGraphic Then
                    Graphic.StitchEndPath.StartFigure()
                    Graphic.StitchEndPath.AddLine(New PointF(Graphic.StichLinePoints(CircleCenterPointInt).X - PointWidthl2 / 2, Graphic.StichLinePoints(CircleCenterPointInt).Y), New PointF(Graphic.StichLinePoints(CircleCenterPointInt).X - PointWidthl2, Graphic.StichLinePoints(CircleCenterPointInt).Y))
                    Graphic.StitchEndPath.StartFigure()
                    Graphic.StitchEndPath.AddLine(New PointF(Graphic.StichLinePoints(CircleCenterPointInt).X + PointWidthl2 / 2, Graphic.StichLinePoints(CircleCenterPointInt).Y), New PointF(Graphic.StichLinePoints(CircleCenterPointInt).X + PointWidthl2, Graphic.StichLinePoints(CircleCenterPointInt).Y))
                    Graphic.StitchEndPath.StartFigure()
                    Graphic.StitchEndPath.AddLine(New PointF(Graphic.StichLinePoints(CircleCenterPointInt).X, Graphic.StichLinePoints(CircleCenterPointInt).Y - PointWidthl2 / 2), New PointF(Graphic.StichLinePoints(CircleCenterPointInt).X, Graphic.StichLinePoints(CircleCenterPointInt).Y - PointWidthl2))
                    Graphic.StitchEndPath.StartFigure()
                    Graphic.StitchEndPath.AddLine(New PointF(Graphic.StichLinePoints(CircleCenterPointInt).X, Graphic.StichLinePoints(CircleCenterPointInt).Y + PointWidthl2 / 2), New PointF(Graphic.StichLinePoints(CircleCenterPointInt).X, Graphic.StichLinePoints(CircleCenterPointInt).Y + PointWidthl2))
                End If
            Next
            ' Everything is built in document units and transformed once at the end; transforming
            ' earlier would mix screen and document coordinates.
            Graphic.StitchStartPath.Transform(myMatrix)
            Graphic.StitchEndPath.Transform(myMatrix)
            ' The marker paths stay stored on the graphic even when there is no surface to draw
            ' them on.
            If IsNothing(OffScreenGraphics) = False Then
                OffScreenGraphics.DrawPath(StartEndpointPen, Graphic.StitchStartPath)
                OffScreenGraphics.DrawPath(StopEndpointPen, Graphic.StitchEndPath)
            End If
        End If
    End Sub


    '***shows points of control handle locations***
    Public Sub ShowCurrentSelectedPoint(ByRef OffScreenGraphics As Graphics)
        Dim Graphic As GraphicOject
        ' The point equation control names a parent curve index and, when IsChildCurve is set, a
        ' child index under that parent.
        Graphic = MyGraphicObjects(MyLocalCurrentDocument.MyPointEquationControl.ParentCurve)
        If MyLocalCurrentDocument.MyPointEquationControl.IsChildCurve = True Then
            Graphic = MyGraphicObjects(MyLocalCurrentDocument.MyPointEquationControl.ParentCurve).ChildGraphic(MyLocalCurrentDocument.MyPointEquationControl.ChildCurve)
        End If
        Dim Circles As New System.Drawing.Drawing2D.GraphicsPath
        Dim HandleIndex As Integer = MyLocalCurrentDocument.MyPointEquationControl.HandleIndex
        ' HandleIndex indexes PathPoints of the chosen curve, so it must be below that curve's
        ' point count.
        If Graphic.PathPoints.Count > 0 Then
            Dim PointWidthl As Single = 14.0F / CurrentZoomValue
            Dim PointWidthl2 As Single = 18.0F / CurrentZoomValue
            Dim myMatrix As New System.Drawing.Drawing2D.Matrix
            myMatrix.Translate(CanvasStartX, CanvasStartY)
            myMatrix.Scale(CurrentZoomValue, CurrentZoomValue)

            'create path for textbox font
            Dim FontFammily As FontFamily = TopForm.ZoomTextBox.Font.FontFamily
            Dim FontStyle As System.Drawing.FontStyle = TopForm.ZoomTextBox.Font.Style
            Dim Fontsize As Single
            If IsNothing(MyLocalCurrentDocument) = False Then
                Fontsize = 18.0F / CurrentZoomValue
            End If

            ' The handle is marked by a 14-unit square centred on the point, scaled with the path
            ' so it stays 14 pixels on screen.
            Circles.AddRectangle(New RectangleF(Graphic.PathPoints(HandleIndex).X - PointWidthl / 2, Graphic.PathPoints(HandleIndex).Y - PointWidthl / 2, PointWidthl, PointWidthl))

            Circles.Transform(myMatrix)
            If IsNothing(OffScreenGraphics) = False Then
                OffScreenGraphics.DrawPath(SelectedPen, Circles)
            End If
        End If
    End Sub


    '*** draws the stitch path***
    Public Sub ShowTheStitches(ByRef Graphic As GraphicOject, ByRef OffScreenGraphics As System.Drawing.Graphics)
        ' Jump stitches are drawn dash-dot-dot with the shared JumpPen, except while the section
        ' ordering control is open.
        If StartUp.MyTopForm.JumpStichesMenu.Checked = True And MyLocalCurrentDocument.MySectionOrderingControl.Visible = False Then
            JumpPen.DashStyle = Drawing2D.DashStyle.DashDotDot
            OffScreenGraphics.DrawPath(JumpPen, Graphic.JumpPath)
        End If
        ' While jump stitches are being edited, every graphic with an ID up to
        ' CurrentEditingGraphic is drawn as a single StitchPath in the editing pen. Note that no
        ' minus-one offset is applied here.
        If EditingJumpStitches = True And Graphic.ID <= CurrentEditingGraphic Then
            OffScreenGraphics.DrawPath(EdittingJumpPen, Graphic.StitchPath)
        Else
            ' StitchPathList and StitchPathPenList are parallel lists, with pen i drawing path i,
            ' so the pen list must be at least as long as the path list.
            If Graphic.StitchPathList.Count > 0 Then
                Dim i As Integer
                For i = 0 To Graphic.StitchPathList.Count - 1
                    OffScreenGraphics.DrawPath(Graphic.StitchPathPenList(i), Graphic.StitchPathList(i))
                Next
            End If
        End If
        If MyLocalCurrentDocument.MySectionOrderingControl.Visible = True Then
            Dim G As GraphicsPath
            Dim SectionPen As Pen = Nothing
            Dim SectionCounter As Integer = 0
            ' Highlights holds one flag per section path, and 1 means the section is drawn in red.
            Dim Highlights(Graphic.SectionPath.Count - 1) As Integer
            ' A selected item past the end of the ordering wraps back to 0.
            If Graphic.CurrentSectionSelectedItem > Graphic.SectionOrdering.Count - 1 Then Graphic.CurrentSectionSelectedItem = 0
            ' The sections at ordering positions 0 through the selected item are flagged through
            ' their SectionID; for selected item 2, the sections named at positions 0, 1 and 2
            ' turn red.
            For i As Integer = 0 To Graphic.CurrentSectionSelectedItem
                Highlights(CInt(Graphic.SectionOrdering(i).SectionID)) = 1
            Next
            ' Each section in GraphicObjectOrderingList is also flagged, and the first grid row
            ' whose column 1 holds that value is tinted light pink.
            For i As Integer = 0 To MyLocalCurrentDocument.MySectionOrderingControl.GraphicObjectOrderingList.Count - 1
                Highlights(CInt(MyLocalCurrentDocument.MySectionOrderingControl.GraphicObjectOrderingList(i))) = 1
                For j As Integer = 0 To MyLocalCurrentDocument.MySectionOrderingControl.SectionsDataGridView.RowCount - 1
                    If MyLocalCurrentDocument.MySectionOrderingControl.SectionsDataGridView.Item(1, j).Value = MyLocalCurrentDocument.MySectionOrderingControl.GraphicObjectOrderingList(i) Then
                        MyLocalCurrentDocument.MySectionOrderingControl.SectionsDataGridView.Item(1, j).Style.BackColor = System.Drawing.Color.LightPink
                        Exit For
                    End If
                Next
            Next
            ' Section pens cycle through the seven configured section colours, so the eighth
            ' section reuses colour 0.
            For i As Integer = 0 To Graphic.SectionPath.Count - 1
                G = Graphic.SectionPath(i)
                Select Case SectionCounter
                    Case 0
                        SectionPen = New Pen(StartUp.AppSettings.SectionColors(0), 1.0F)
                    Case 1
                        SectionPen = New Pen(StartUp.AppSettings.SectionColors(1), 1.0F)
                    Case 2
                        SectionPen = New Pen(StartUp.AppSettings.SectionColors(2), 1.0F)
                    Case 3
                        SectionPen = New Pen(StartUp.AppSettings.SectionColors(3), 1.0F)
                    Case 4
                        SectionPen = New Pen(StartUp.AppSettings.SectionColors(4), 1.0F)
                    Case 5
                        SectionPen = New Pen(StartUp.AppSettings.SectionColors(5), 1.0F)
                    Case 6
                        SectionPen = New Pen(StartUp.AppSettings.SectionColors(6), 1.0F)
                End Select
                ' A highlighted section swaps its colour pen for red, and the colour pen is
                ' disposed first so it is not leaked.
                If Highlights(i) = 1 Then
                    SectionPen.Dispose()
                    SectionPen = New Pen(Color.Red, 1.0F)
                End If
                ' ShowSection of section i is kept at SectionOrdering(i), the entry whose index
                ' equals the section ID (as SectionOrderingControlNew stores it). Hidden sections
                ' still advance the colour counter.
                If Graphic.SectionOrdering(i).ShowSection = True Then
                OffScreenGraphics.DrawPath(SectionPen, G)
                End If
                ' A new pen is made for every section and disposed right after use.
                SectionPen.Dispose()

                SectionCounter += 1
                If SectionCounter > 6 Then SectionCounter = 0
            Next
        End If
    End Sub

    ''' <summary>
    ''' Renders the graphic's stitches into a square bitmap with a 10% margin on each side and
    ''' stores the result on the graphic. Any failure is swallowed, which leaves the previous
    ''' thumbnail in place.
    ''' </summary>
    Public Sub UpdateThumbnails(ByRef Graphic As GraphicOject)
        Try

            Dim ThumbnailMainBitMap As Bitmap
            ThumbnailMainBitMap = Nothing
            Dim Rectangle As System.Drawing.RectangleF
            Dim Height As Single
            Dim Width As Single

            Dim OffscreenGraphics As Graphics
            Dim GraphicsP As New System.Drawing.Drawing2D.GraphicsPath
            Dim myLineMatrix As New System.Drawing.Drawing2D.Matrix
            Select Case Graphic.TypeOfStichLine
                ' For composite graphics, each child's consecutive stitch points are joined into
                ' one shared path.
                Case "EmbroideryFont", "ObjectsChildren"
                    '*** draws paths for embroidery font
                    For Each GraphicChild In Graphic.ChildGraphic
                        For j As Integer = 0 To GraphicChild.StichLinePoints.Count - 2
                            GraphicsP.AddLine(GraphicChild.StichLinePoints(j), GraphicChild.StichLinePoints(j + 1))
                        Next
                    Next
                    Rectangle = GraphicsP.GetBounds()
                    Width = Rectangle.Width
                    Height = Rectangle.Height
                    ' The side of the square is the larger of the width and height, the bitmap is
                    ' 1.2 times that side, and the path is shifted so its bounds start at 0.1
                    ' times the side. Bounds of 50x20 at (100,30) give a 60x60 bitmap with the
                    ' path spanning x 5 to 55 and y 5 to 25.
                    If Width > Height Then
                        Height = Width
                    Else
                        Width = Height
                    End If
                    ' Empty or single-point bounds give a zero-size bitmap, which the Bitmap
                    ' constructor rejects, and the outer Catch then skips the update.
                    ThumbnailMainBitMap = New System.Drawing.Bitmap(CInt(1.2 * Width), CInt(1.2 * Height))
                    OffscreenGraphics = System.Drawing.Graphics.FromImage(ThumbnailMainBitMap)
                    OffscreenGraphics.SmoothingMode = SmoothingMode.None
                    OffscreenGraphics.Clear(Me.BackColor)

                    myLineMatrix.Translate(-Rectangle.Left + 0.1 * Width, -Rectangle.Top + 0.1 * Height)
                    GraphicsP.Transform(myLineMatrix)
                    ' StichLinePen is a shared field, so the old pen is disposed before it is
                    ' replaced in the graphic's colour.
                    If StichLinePen IsNot Nothing Then StichLinePen.Dispose()
                    StichLinePen = New Pen(Graphic.Color, 3.0F)
                    OffscreenGraphics.DrawPath(StichLinePen, GraphicsP)
                Case "Image"
                    ' Image graphics use the image itself at full size as their thumbnail.
                    ThumbnailMainBitMap = New System.Drawing.Bitmap(Graphic.Image.Width, Graphic.Image.Height)
                    OffscreenGraphics = System.Drawing.Graphics.FromImage(ThumbnailMainBitMap)
                    OffscreenGraphics.SmoothingMode = SmoothingMode.None
                    OffscreenGraphics.Clear(Me.BackColor)
                    OffscreenGraphics.DrawImage(Graphic.Image, 0, 0, Graphic.Image.Width, Graphic.Image.Height)
                ' Object graphics draw the grandchildren under the first child, one path per
                ' grandchild. Rectangle is passed to GetMaxRectangle with First set only for the
                ' first grandchild.
                Case "Object"
                    Dim First As Boolean = True
                    ' MyPathPen is the shared outline pen that DrawPathAlreadyCreated uses for the
                    ' editing graphic, and it is recreated here in this graphic's colour.
                    If MyPathPen IsNot Nothing Then MyPathPen.Dispose()
                    MyPathPen = New Pen(Graphic.Color, 1.0F)

                    If (Graphic.TypeOfStichLine = "Construction") Then
                        MyPathPen.DashStyle = Drawing2D.DashStyle.Dash
                    Else
                        MyPathPen.DashStyle = Drawing2D.DashStyle.Solid
                    End If

                    Dim ObjectArray As New List(Of GraphicsPath)
                    For Each GrandChild In Graphic.ChildGraphic(0).ChildGraphic
                        ObjectArray.Add(New GraphicsPath)
                        For j As Integer = 0 To GrandChild.StichLinePoints.Count - 2
                            ObjectArray.Last.AddLine(GrandChild.StichLinePoints(j), GrandChild.StichLinePoints(j + 1))
                        Next
                        GetMaxRectangle(Rectangle, GrandChild, First)
                        First = False
                    Next

                    Width = Rectangle.Width
                    Height = Rectangle.Height
                    If Width > Height Then
                        Height = Width
                    Else
                        Width = Height
                    End If
                    ThumbnailMainBitMap = New System.Drawing.Bitmap(CInt(1.2 * Width), CInt(1.2 * Height))
                    OffscreenGraphics = System.Drawing.Graphics.FromImage(ThumbnailMainBitMap)
                    OffscreenGraphics.SmoothingMode = SmoothingMode.None
                    OffscreenGraphics.Clear(Me.BackColor)

                    myLineMatrix.Translate(-Rectangle.Left + 0.1 * Width, -Rectangle.Top + 0.1 * Height)
                    Dim i As Integer = 0
                    ' i advances in step with ObjectArray, so each path is drawn in the colour of
                    ' its own grandchild.
                    For Each ObjectPath In ObjectArray
                        ObjectPath.Transform(myLineMatrix)
                        If StichLinePen IsNot Nothing Then StichLinePen.Dispose()
                        StichLinePen = New Pen(Graphic.ChildGraphic(0).ChildGraphic(i).Color, 3.0F)
                        OffscreenGraphics.DrawPath(StichLinePen, ObjectPath)
                        i += 1
                    Next
                Case Else
                    Dim LineWidth As Single = 2.0F
                    ' The shared outline pen is recreated for these types too, dashed for
                    ' Construction and solid otherwise.
                    If MyPathPen IsNot Nothing Then MyPathPen.Dispose()
                    MyPathPen = New Pen(Graphic.Color, 1.0F)
                    If (Graphic.TypeOfStichLine = "Construction") Then
                        MyPathPen.DashStyle = Drawing2D.DashStyle.Dash
                    Else
                        MyPathPen.DashStyle = Drawing2D.DashStyle.Solid
                    End If
                    Select Case Graphic.TypeOfStichLine
                        ' Fill patterns show each stitch point as a 2-unit square instead of
                        ' joining the points with lines.
                        Case "FillPattern"
                            For j As Integer = 0 To Graphic.StichLinePoints.Count - 1
                                GraphicsP.AddRectangle(New RectangleF(Graphic.StichLinePoints(j).X - LineWidth / 2, Graphic.StichLinePoints(j).Y - LineWidth / 2, LineWidth, LineWidth))
                            Next
                        Case "Construction"
                            ' Construction graphics get their thumbnail geometry from
                            ' CreateThumbnailPaths rather than from stitch points.
                            CreateThumbnailPaths(Graphic, GraphicsP)

                        Case Else
                            ' All other types join consecutive stitch points, so fewer than two
                            ' points add nothing and the bitmap step then fails.
                            For j As Integer = 0 To Graphic.StichLinePoints.Count - 2
                                GraphicsP.AddLine(Graphic.StichLinePoints(j), Graphic.StichLinePoints(j + 1))
                            Next
                    End Select

                    Rectangle = GraphicsP.GetBounds()
                    Width = Rectangle.Width
                    Height = Rectangle.Height
                    If Width > Height Then
                        Height = Width
                    Else
                        Width = Height
                    End If
                    ThumbnailMainBitMap = New System.Drawing.Bitmap(CInt(1.2 * Width), CInt(1.2 * Height))
                    OffscreenGraphics = System.Drawing.Graphics.FromImage(ThumbnailMainBitMap)
                    OffscreenGraphics.SmoothingMode = SmoothingMode.None
                    OffscreenGraphics.Clear(Me.BackColor)
                    myLineMatrix.Translate(-Rectangle.Left + 0.1 * Width, -Rectangle.Top + 0.1 * Height)
                    GraphicsP.Transform(myLineMatrix)

                    If StichLinePen IsNot Nothing Then StichLinePen.Dispose()
                    StichLinePen = New Pen(Graphic.Color, 3.0F)

                    OffscreenGraphics.DrawPath(StichLinePen, GraphicsP)


            End Select

            ' The surface is released and ThumbnailBitmap is set from CopyBySerialization before
            ' the bitmap is disposed, because a disposed bitmap can no longer be read.
            OffscreenGraphics.Dispose()
            Graphic.ThumbnailBitmap = CopyBySerialization(ThumbnailMainBitMap)
            ThumbnailMainBitMap.Dispose()
        Catch ex As Exception

        End Try
    End Sub


End Class
