' Renders the embroidery canvas in two layers and keeps the object list grid in step with it.
' DrawUnselectedGraphics paints grid, rulers and every unselected object onto a fresh bitmap and
' caches a copy in OffScreenBitmapAlreadyDrawn. DrawSelectedGraphics and DrawGraphicBeingCreated
' start from a copy of that cache, paint only the selected or in-progress objects on top, and copy
' the result to the screen, so mouse moves do not repaint the whole design. The section-ordering,
' jump-anchor and equation modes instead redraw everything, add their overlay, and re-cache the
' result as the new base layer.
Imports System.Drawing.Drawing2D
Imports EmbroideryWare

Partial Public Class CanvasControl
    Inherits UserControl

    ''' <summary>
    ''' Builds the zoom-to-area rectangle from the corner where the drag started and the current
    ''' mouse point, whichever way the drag went. For example, first point (10,40) and mouse (4,50)
    ''' give width 6 and height 10; X is 4 because the X difference is negative, and Y is 40, so the
    ''' rectangle is (4,40,6,10).
    ''' </summary>
    Public Sub UpdateZoomToAreaRectangle()
        Dim Width As Single
        Dim Height As Single

        Width = Math.Abs(CurrentTransformedMousePoint.X - ZoomToWindowFirstPoint.X)
        Height = Math.Abs(CurrentTransformedMousePoint.Y - ZoomToWindowFirstPoint.Y)
        Dim X As Single = 0
        Dim Y As Single = 0
        ' A positive difference means the mouse is right of or below the start, so the start is
        ' the left or top edge. Zero or negative takes the mouse coordinate instead.
        If CurrentTransformedMousePoint.X - ZoomToWindowFirstPoint.X > 0 Then
            X = ZoomToWindowFirstPoint.X
        Else
            X = CurrentTransformedMousePoint.X
        End If
        If CurrentTransformedMousePoint.Y - ZoomToWindowFirstPoint.Y > 0 Then
            Y = ZoomToWindowFirstPoint.Y
        Else
            Y = CurrentTransformedMousePoint.Y
        End If
        MyZoomToAreaRectangle = New RectangleF(X, Y, Width, Height)
    End Sub

    ''' <summary>
    ''' Expects PathPoints to hold at least one point, because it reads item 0 and item Count - 1.
    ''' </summary>
    Public Sub MatchEndpointToStartPointIfNeeded(Graphic As GraphicOject)
        'If the object has been closed, and object is not a Satin stitch, then match the end point to the beginning point.

        If Graphic.Closed = True And Graphic.SatinManual = False And Graphic.ConstructionLine = False Then
            ' Overwrites the last point with a new PointF holding the first point's coordinates,
            ' so the closed outline ends exactly where it began. With a single point, that point
            ' is replaced by a copy of itself.
            Graphic.PathPoints.Item(Graphic.PathPoints.Count - 1) = New PointF(Graphic.PathPoints.Item(0).X, Graphic.PathPoints.Item(0).Y)
        End If
    End Sub

    ''' <summary>
    ''' Makes Layer the off-screen bitmap, with a new Graphics on it, and disposes the bitmap and
    ''' Graphics it replaces.
    ''' </summary>
    Private Sub ReplaceOffScreenBitmap(Layer As Image)
        ' The old bitmap and Graphics are kept until the new pair is in place, so the shared
        ' fields never refer to disposed objects.
        Dim PreviousBitmap As IDisposable = OffScreenBitmap
        Dim PreviousGraphics As IDisposable = OffScreenGraphics
        OffScreenBitmap = Layer
        OffScreenGraphics = Graphics.FromImage(OffScreenBitmap)
        ' The Graphics is disposed before the bitmap it draws on.
        If PreviousGraphics IsNot Nothing Then PreviousGraphics.Dispose()
        If PreviousBitmap IsNot Nothing Then PreviousBitmap.Dispose()
    End Sub

    ''' <summary>
    ''' Caches a copy of the off-screen bitmap as the layer later redraws start from, and disposes
    ''' the copy it replaces.
    ''' </summary>
    Private Sub ReplaceAlreadyDrawnBitmap()
        Dim PreviousAlreadyDrawn As IDisposable = OffScreenBitmapAlreadyDrawn
        ' Stores a serialized copy rather than the bitmap itself. Later drawing onto
        ' OffScreenBitmap therefore cannot change the cached layer.
        OffScreenBitmapAlreadyDrawn = CopyClasses.CopyBySerialization(OffScreenBitmap)
        If PreviousAlreadyDrawn IsNot Nothing Then PreviousAlreadyDrawn.Dispose()
    End Sub

    ''' <summary>
    ''' Shows the object the user is currently building. It pastes it over a copy of the cached base
    ''' layer, so earlier in-progress strokes do not build up between mouse moves. Nothing is drawn
    ''' while a movie is playing, and any exception is caught and ignored.
    ''' </summary>
    Public Sub DrawGraphicBeingCreated(Graphic As GraphicOject)
        Try
            If Not PlayingMovieNow Then
                Using g As Graphics = CreateGraphics()
                ' Copies the cache instead of drawing on it, because the same cached layer is
                ' reused on every call.
                ReplaceOffScreenBitmap(CopyClasses.CopyBySerialization(OffScreenBitmapAlreadyDrawn))
                OffScreenGraphics.SmoothingMode = SmoothingMode.AntiAlias
                OffScreenGraphics.Clip = New Region(New Rectangle(0, 0, Width, Height))
                ' The FillPattern grid is drawn again on top of the cached layer, sized from this
                ' object's program width and height.
                If Graphic.TypeOfStichLine = "FillPattern" Then
                    DrawGrid(OffScreenGraphics, Graphic.ProgWidth, Graphic.ProgHeight)
                End If
                DrawRulers(OffScreenGraphics, False)


                ' During a pan, the mode in effect before panning decides whether the in-progress
                ' path is drawn. The path therefore stays visible while the view moves.
                If CurrentMode = "Pan" Then
                    If LastModeBeforePanning = "Creating" Or LastModeBeforePanning = "Freehand" Or LastModeBeforePanning = "CreatingColumn" Or LastModeBeforePanning = "PuffCapCurved" Or LastModeBeforePanning = "PuffCapStraight" Then

                        DrawPathAlreadyCreated(Graphic, Nothing, OffScreenGraphics, True)
                        DrawNewPathBeingCreated(Graphic, OffScreenGraphics)

                    End If
                Else
                    If CurrentMode = "Creating" Or CurrentMode = "Freehand" Or CurrentMode = "CreatingColumn" Or CurrentMode = "PuffCapCurved" Or CurrentMode = "PuffCapStraight" Then

                        DrawPathAlreadyCreated(Graphic, Nothing, OffScreenGraphics, True)
                        DrawNewPathBeingCreated(Graphic, OffScreenGraphics)

                    End If
                End If
                ' The section start path overlay is drawn for MyCurrentGraphObject, not for the
                ' Graphic argument.
                If CurrentMode = "AddingSectionStartPath" Then
                    DrawStartPathBeingCreated(MyCurrentGraphObject, OffScreenGraphics, True)

                End If
                ' The final image goes to a temporary screen Graphics clipped to the control's
                ' client size. The Using block disposes it even when drawing throws.
                g.Clip = New Region(New Rectangle(0, 0, Width, Height))
                g.DrawImageUnscaled(OffScreenBitmap, 0, 0)
                End Using
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Fully redraws the canvas from a blank bitmap while section ordering is active. It then
    ''' caches the result, including the start-path overlay, as the base layer that later
    ''' selected-object redraws start from.
    ''' </summary>
    Public Sub DrawSectionOrdering()
        Try
            Dim g As Graphics
            g = CreateGraphics()
            ReplaceOffScreenBitmap(New Bitmap(Width, Height))
            OffScreenGraphics.SmoothingMode = SmoothingMode.AntiAlias
            OffScreenGraphics.Clear(AppSettings.CanvasColor)
            OffScreenGraphics.Clip = New Region(New Rectangle(0, 0, Width, Height))
            DrawGrid(OffScreenGraphics)
            DrawRulers(OffScreenGraphics, True)

            ' Every object is drawn here, selected or not, with handles shown only for selected
            ' ones.
            For Each Graphic In MyGraphicObjects
                DrawPathAlreadyCreated(Graphic, Nothing, OffScreenGraphics, Graphic.Selected)
            Next

            If CurrentMode = "AddingSectionStartPath" Then
                DrawStartPathBeingCreated(MyCurrentGraphObject, OffScreenGraphics, True)

            End If
            g.Clip = New Region(New Rectangle(0, 0, Width, Height))
            ' Caching after the overlay is drawn means later calls to DrawSelectedGraphics keep
            ' showing the overlay.
            ReplaceAlreadyDrawnBitmap()
            g.DrawImageUnscaled(OffScreenBitmap, 0, 0)
            g.Dispose()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Same full redraw and re-cache sequence as DrawSelectedGraphics' section-ordering
    ''' counterpart. In jump-anchor mode, the overlay uses the FromGraphicId and ToGraphicID
    ''' anchors.
    ''' </summary>
    Public Sub DrawAddingJumpAnchors()
        Try
            Dim g As Graphics
            g = CreateGraphics()
            ReplaceOffScreenBitmap(New Bitmap(Width, Height))
            OffScreenGraphics.SmoothingMode = SmoothingMode.AntiAlias
            OffScreenGraphics.Clear(AppSettings.CanvasColor)
            OffScreenGraphics.Clip = New Region(New Rectangle(0, 0, Width, Height))
            DrawGrid(OffScreenGraphics)
            DrawRulers(OffScreenGraphics, True)

            For Each Graphic In MyGraphicObjects
                DrawPathAlreadyCreated(Graphic, Nothing, OffScreenGraphics, Graphic.Selected)
            Next

            If CurrentMode = "AddingJumpAnchorPoints" Then
                DrawStartPathBeingCreated(MyCurrentGraphObject, OffScreenGraphics, FromGraphicId, ToGraphicID)

            End If
            g.Clip = New Region(New Rectangle(0, 0, Width, Height))
            ReplaceAlreadyDrawnBitmap()
            g.DrawImageUnscaled(OffScreenBitmap, 0, 0)
            g.Dispose()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same full redraw and re-cache sequence, with the equation editor's preview path as the
    ''' overlay.
    ''' </summary>
    Public Sub DrawEqLine()
        Try

            Dim g As Graphics
            g = CreateGraphics()
            ReplaceOffScreenBitmap(New Bitmap(Width, Height))
            OffScreenGraphics.SmoothingMode = SmoothingMode.AntiAlias
            OffScreenGraphics.Clear(AppSettings.CanvasColor)
            OffScreenGraphics.Clip = New Region(New Rectangle(0, 0, Width, Height))
            DrawGrid(OffScreenGraphics)
            DrawRulers(OffScreenGraphics, True)

            For Each Graphic In MyGraphicObjects
                DrawPathAlreadyCreated(Graphic, Nothing, OffScreenGraphics, Graphic.Selected)
            Next

            If CurrentMode = "EquationEditor" Then
                DrawStartPathBeingCreatedEq(MyCurrentGraphObject, OffScreenGraphics)
            End If
            g.Clip = New Region(New Rectangle(0, 0, Width, Height))
            ReplaceAlreadyDrawnBitmap()
            g.DrawImageUnscaled(OffScreenBitmap, 0, 0)
            g.Dispose()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Passing True rebuilds the cached base layer before the selected layer is redrawn. Passing
    ''' False reuses the existing cache, which is cheaper during mouse moves. The GetTickCount
    ''' return values are discarded here.
    ''' </summary>
    Public Sub RedrawObjectsOnTheCanvas(UpdateBoth As Boolean)
        GetTickCount()
        If UpdateBoth = True Then
            DrawUnselectedGraphics() 'This draws the unselected lines so they are not redrawn during mouse moves
        End If

        GetTickCount()

        'Always update the selected lines (to avoid flicker in the grid)
        DrawSelectedGraphics() 'This draws the selected lines during mouse moves

    End Sub

    ''' <summary>
    ''' Builds the base layer and does not paint to the screen. The result only becomes visible when
    ''' a later call, such as DrawSelectedGraphics, copies the cache and draws it. It also sizes the
    ''' object list grid and fills the rows of unselected objects.
    ''' </summary>
    Public Sub DrawUnselectedGraphics()
        If PlayingMovieNow = False Then
            Try
                OffScreenBitmap = New Bitmap(Width, Height)
                OffScreenGraphics2 = Graphics.FromImage(OffScreenBitmap)
                OffScreenGraphics2.SmoothingMode = SmoothingMode.AntiAlias
                OffScreenGraphics2.Clear(AppSettings.CanvasColor)
                OffScreenGraphics2.Clip = New Region(New Rectangle(0, 0, Width, Height))
                DrawGrid(OffScreenGraphics2)
                DrawRulers(OffScreenGraphics2, True)
                DrawZoomToAreaSelection(OffScreenGraphics2)
                Dim MyGraphic As GraphicOject
                If Not IsNothing(MyLocalCurrentDocument) Then

                    ' The grid gets one row per object, with rows in the same order as
                    ' MyGraphicObjects. That lets row i be addressed with the loop index below.
                    MyLocalCurrentDocument.GraphicObjectThumbnailGrid.RowCount = MyGraphicObjects.Count

                    ' Setting ColumnCount to 6 also removes columns added on earlier calls. The
                    ' Comments column and hoop columns can therefore be added again without piling
                    ' up. The resulting layout is: 0 Selected, 1 Hide, 2 ConstructionLine, 3
                    ' IDText, 4 applique image, 5 thumbnail, 6 Comments, 7 onward one checkbox per
                    ' hoop.
                    MyLocalCurrentDocument.GraphicObjectThumbnailGrid.ColumnCount = 6 'Selected, Hide, IDText
                    If MyLocalCurrentDocument.EditLetterCustomer = False Then
                        Dim MyLetterCustText As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
                        MyLetterCustText.HeaderText = "Comments"
                        MyLetterCustText.Width = 100
                        MyLetterCustText.DefaultCellStyle.WrapMode = DataGridViewTriState.True
                        MyLetterCustText.SortMode = DataGridViewColumnSortMode.NotSortable
                        MyLocalCurrentDocument.GraphicObjectThumbnailGrid.Columns.Add(MyLetterCustText)

                        If MyGraphicObjects.Count > 0 Then
                            ' The number of hoop columns is taken from the first object's
                            ' MultiHoop list.
                            For k = 0 To MyGraphicObjects.Item(0).MultiHoop.Count - 1
                                Dim MyMultiHoop As DataGridViewCheckBoxColumn = New DataGridViewCheckBoxColumn
                                MyMultiHoop.HeaderText = "Hoop " & k
                                MyMultiHoop.Width = 50
                                MyLocalCurrentDocument.GraphicObjectThumbnailGrid.Columns.Add(MyMultiHoop)
                            Next
                        End If
                        For j = 0 To MyGraphicObjects.Count - 1
                            MyLocalCurrentDocument.GraphicObjectThumbnailGrid.Rows(j).Height = 50
                        Next
                    End If
                End If

                If MyGraphicObjects.Count > 0 Then
                    MyGraphic = MyGraphicObjects.Item(0)
                    ' Only the first object decides whether the FillPattern grid is drawn over the
                    ' standard grid.
                    If MyGraphic.TypeOfStichLine = "FillPattern" Then
                        UpdateGrid = True
                        DrawGrid(OffScreenGraphics2, MyGraphic.ProgWidth, MyGraphic.ProgHeight)

                    End If
                    ' Numbers objects for the IDText column. Ungrouped objects each get a new row
                    ' number. A run of objects sharing a GroupGUID shares one row number, with a
                    ' counter inside the group. For example, ungrouped A, group members B and C,
                    ' then ungrouped D give "1", "2:1", "2:2" and "3".
                    Dim PreviousGuid As New Guid
                    PreviousGuid = Guid.Empty
                    Dim GroupCounter As Integer = 0
                    Dim GroupRowCounter As Integer = 0
                    For i = 0 To MyGraphicObjects.Count - 1
                        MyGraphic = MyGraphicObjects.Item(i)

                        If MyGraphic.GroupGUID = Guid.Empty Then
                            GroupRowCounter += 1
                        ElseIf PreviousGuid <> MyGraphic.GroupGUID Then
                            PreviousGuid = MyGraphic.GroupGUID
                            GroupCounter = 0
                            GroupRowCounter += 1
                        End If

                        ' The counter is reset to 0 only when a new group starts, so within a
                        ' group the members number 1, 2, 3 and so on.
                        GroupCounter += 1

                        'InsertIDTextLayer
                        If MyGraphic.GroupGUID <> Guid.Empty Then
                            MyGraphic.IDText = GroupRowCounter & ":" & GroupCounter

                        Else
                            MyGraphic.IDText = GroupRowCounter
                        End If
                        ' Selected objects are skipped here and left to DrawSelectedGraphics.
                        ' Between them, the two methods fill every grid row.
                        If MyGraphic.Selected = False Then
                            Mytimestamp = GetTickCount()

                            DrawPathAlreadyCreated(MyGraphic, Nothing, OffScreenGraphics2, MyGraphic.Selected)
                            If Not IsNothing(MyLocalCurrentDocument) Then
                                MyLocalCurrentDocument.GraphicObjectThumbnailGrid.Item(0, i).Value = MyGraphic.Selected
                                MyLocalCurrentDocument.GraphicObjectThumbnailGrid.Item(1, i).Value = MyGraphic.Hide
                                MyLocalCurrentDocument.GraphicObjectThumbnailGrid.Item(2, i).Value = MyGraphic.ConstructionLine
                                MyLocalCurrentDocument.GraphicObjectThumbnailGrid.Item(3, i).Value = MyGraphic.IDText
                                MyLocalCurrentDocument.GraphicObjectThumbnailGrid.Item(4, i).Value = ReturnAppImage(MyGraphic.AppliqueStep)

                                If Not IsNothing(MyGraphic.ThumbnailBitmap) Then
                                    ' Thumbnails 1 pixel wide or narrower are not placed in the
                                    ' cell.
                                    If Not IsNothing(MyLocalCurrentDocument) And MyGraphic.ThumbnailBitmap.Width > 1 Then
                                        MyLocalCurrentDocument.GraphicObjectThumbnailGrid.Item(5, i).Value = MyGraphic.ThumbnailBitmap

                                    End If
                                End If

                                If MyLocalCurrentDocument.EditLetterCustomer = False Then
                                    MyLocalCurrentDocument.GraphicObjectThumbnailGrid.Item(6, i).Value = MyGraphic.Comments
                                    For k = 0 To MyGraphic.MultiHoop.Count - 1
                                        ' Hoop checkboxes start at column 7, after the six fixed
                                        ' columns and Comments.
                                        MyLocalCurrentDocument.GraphicObjectThumbnailGrid.Item(k + 7, i).Value = MyGraphic.MultiHoop.Item(k).IsStitched

                                    Next
                                End If

                            End If
                        End If
                    Next
                End If
                ' Caches the finished base layer as a serialized copy, so drawing later on
                ' OffScreenBitmap leaves the cache untouched.
                OffScreenBitmapAlreadyDrawn = CopyClasses.CopyBySerialization(OffScreenBitmap)
                OffScreenGraphics2.Dispose()


            Catch ex As Exception
                ' Errors are only written to debug output. The canvas and grid may be left partly
                ' updated.
                System.Diagnostics.Debug.WriteLine(ex.ToString())

            End Try

        End If
    End Sub

    ''' <summary>
    ''' Maps an applique step name to the matching toolbar button's image for grid column 4. Any
    ''' other value, including an empty step, returns Nothing, which leaves the cell without an
    ''' image.
    ''' </summary>
    Public Function ReturnAppImage(AppStep As String) As System.Drawing.Image
        Select Case AppStep
            Case "TopStitches"
                Return MyTopForm.TopStitchesButton.Image
            Case "PlacementLine"
                Return MyTopForm.PlacementLineButton.Image
            Case "CuttingLine"
                Return MyTopForm.CutLineButton.Image
            Case "Tackdown"
                Return MyTopForm.TackdownButton.Image
            Case Else
                Return Nothing
        End Select

    End Function

    ''' <summary>
    ''' Redraws the selected layer over a copy of the cached base layer, then paints it to the
    ''' screen. It also refreshes the quick-edit bounding box handles, fills the grid rows of
    ''' selected objects, and totals their stitch counts. It only runs when no movie is playing, and
    ''' exceptions are ignored.
    ''' </summary>
    Public Sub DrawSelectedGraphics()
        If PlayingMovieNow = False Then
            Try
                Dim g As Graphics
                g = CreateGraphics()
                ' The total is rebuilt on every call and counts only selected objects.
                TotalStiches = 0

                ReplaceOffScreenBitmap(CopyClasses.CopyBySerialization(OffScreenBitmapAlreadyDrawn))
                OffScreenGraphics.SmoothingMode = SmoothingMode.AntiAlias
                OffScreenGraphics.Clip = New Region(New Rectangle(0, 0, Width, Height))

                ' False here is the same flag DrawGraphicBeingCreated passes for its overlay pass
                ' over the cache. The full redraw methods pass True.
                DrawRulers(OffScreenGraphics, False)

                Dim MyGraphic As GraphicOject
                If MyGraphicObjects.Count > 0 Then
                    MyGraphic = MyGraphicObjects.Item(0)
                    If MyGraphic.TypeOfStichLine = "FillPattern" Then
                        UpdateGrid = True
                        DrawGrid(OffScreenGraphics, MyGraphic.ProgWidth, MyGraphic.ProgHeight)

                    End If
                    If Not IsNothing(MyLocalCurrentDocument) Then

                        For j = 0 To MyGraphicObjects.Count - 1
                            MyLocalCurrentDocument.GraphicObjectThumbnailGrid.Rows(j).Height = 50
                        Next
                    End If

                    Dim PreviousGuid As New Guid
                    PreviousGuid = Guid.Empty
                    Dim GroupCounter As Integer = 0
                    Dim GroupRowCounter As Integer = 0
                    ' When quick edit of all selected objects is on, handles are built around the
                    ' bounding rectangle of the selection. The handle list is cleared when nothing
                    ' is selected or the option is off.
                    If MyTopForm.QuickEditBoxAllSelectedMenu.Checked Then
                        Dim BoundingBoxTransform As New Matrix
                        Dim listpoints As New List(Of PointF)
                        ' Matrix.Translate followed by Scale uses GDI+'s default prepend order, so
                        ' points are scaled first and then shifted. With zoom 2 and canvas start
                        ' (100,50), the point (10,5) maps to (120,60).
                        BoundingBoxTransform.Translate(CanvasStartX, CanvasStartY)
                        BoundingBoxTransform.Scale(CurrentZoomValue, CurrentZoomValue)

                        Dim SelectedCount As Integer = 0
                        ' GetMaxRectangle fills both SelectedBoundingBoxRectangle and
                        ' SelectedCount through ByRef arguments. The count then decides whether
                        ' handles are built.
                        GetMaxRectangle(SelectedBoundingBoxRectangle, SelectedCount)

                        If SelectedCount > 0 Then
                            CreateBoundingBoxHandlePath(Me, SelectedBoundingBoxHandlePath, SelectedBoundingBoxRectangle)

                            For i = 0 To SelectedBoundingBoxHandlePath.Count - 1

                                SelectedBoundingBoxHandlePath(i).Transform(BoundingBoxTransform)
                            Next
                        Else
                            SelectedBoundingBoxHandlePath.Clear()
                        End If
                    Else
                        SelectedBoundingBoxHandlePath.Clear()

                    End If

                    ' Repeats the numbering pass from DrawUnselectedGraphics, so IDText values
                    ' match whichever method ran last.
                    For i = 0 To MyGraphicObjects.Count - 1
                        MyGraphic = MyGraphicObjects.Item(i)

                        If MyGraphic.GroupGUID = Guid.Empty Then
                            GroupRowCounter += 1
                        ElseIf PreviousGuid <> MyGraphic.GroupGUID Then
                            PreviousGuid = MyGraphic.GroupGUID
                            GroupCounter = 0
                            GroupRowCounter += 1
                        End If

                        GroupCounter += 1

                        'InsertIDTextLayer
                        If MyGraphic.GroupGUID <> Guid.Empty Then
                            MyGraphic.IDText = GroupRowCounter & ":" & GroupCounter

                        Else
                            MyGraphic.IDText = GroupRowCounter
                        End If


                        If MyGraphic.Selected = True Then
                            Mytimestamp = GetTickCount()
                            ' Curve handles appear only when the object is selected and the curve
                            ' handles menu item is checked.
                            DrawPathAlreadyCreated(MyGraphic, Nothing, OffScreenGraphics, MyGraphic.Selected And TopForm.CurveHandlesMenu.Checked)
                            If Not IsNothing(MyLocalCurrentDocument) Then
                                MyLocalCurrentDocument.GraphicObjectThumbnailGrid.Item(0, i).Value = MyGraphic.Selected
                                MyLocalCurrentDocument.GraphicObjectThumbnailGrid.Item(1, i).Value = MyGraphic.Hide
                                MyLocalCurrentDocument.GraphicObjectThumbnailGrid.Item(2, i).Value = MyGraphic.ConstructionLine
                                MyLocalCurrentDocument.GraphicObjectThumbnailGrid.Item(3, i).Value = MyGraphic.IDText
                                MyLocalCurrentDocument.GraphicObjectThumbnailGrid.Item(4, i).Value = ReturnAppImage(MyGraphic.AppliqueStep)

                                If Not IsNothing(MyGraphic.ThumbnailBitmap) Then
                                    If MyGraphic.ThumbnailBitmap.Width > 1 Then
                                        MyLocalCurrentDocument.GraphicObjectThumbnailGrid.Item(5, i).Value = MyGraphic.ThumbnailBitmap

                                    End If
                                End If

                                If MyLocalCurrentDocument.EditLetterCustomer = False Then
                                    MyLocalCurrentDocument.GraphicObjectThumbnailGrid.Item(6, i).Value = MyGraphic.Comments
                                    For k = 0 To MyGraphic.MultiHoop.Count - 1
                                        MyLocalCurrentDocument.GraphicObjectThumbnailGrid.Item(k + 7, i).Value = MyGraphic.MultiHoop.Item(k).IsStitched

                                    Next
                                End If


                            End If
                            ' A Cutwork object's stitches are counted from its child graphics
                            ' instead of its own StichLinePoints.
                            If MyGraphic.TypeOfStichLine = "Cutwork" Then
                                For Each MyChildGraphic In MyGraphic.ChildGraphic
                                    TotalStiches += MyChildGraphic.StichLinePoints.Count
                                Next
                            Else
                                TotalStiches += MyGraphic.StichLinePoints.Count

                            End If

                        End If
                    Next
                End If
                g.Clip = New Region(New Rectangle(0, 0, Width, Height))
                g.DrawImageUnscaled(OffScreenBitmap, 0, 0)
                g.Dispose()
            Catch ex As Exception

            End Try

        End If
    End Sub

    ''' <summary>
    ''' Copies grid size, divisions, snap distance, units and the stitch distance guide marker from
    ''' the first object's first hoop into AppSettings. It does nothing when there are no objects.
    ''' Any exception, such as an empty MultiHoop list, is caught and ignored, leaving the settings
    ''' partly updated.
    ''' </summary>
    Public Sub UpdateGridAppsettings()
        Try
            If MyGraphicObjects.Count > 0 Then
                AppSettings.Grid.Height = MyGraphicObjects.Item(0).MultiHoop.Item(0).Height
                AppSettings.Grid.Width = MyGraphicObjects.Item(0).MultiHoop.Item(0).Width
                AppSettings.Grid.MajorDivision = MyGraphicObjects.Item(0).MultiHoop.Item(0).MajorDivision
                AppSettings.Grid.MinorDivision = MyGraphicObjects.Item(0).MultiHoop.Item(0).MinorDivision
                AppSettings.Grid.SnapDistance = MyGraphicObjects.Item(0).MultiHoop.Item(0).SnapDistance
                AppSettings.Grid.Units = MyGraphicObjects.Item(0).MultiHoop.Item(0).Units
                ' CInt rounds the guide marker to an Integer, and values at .5 round to the
                ' nearest even number.
                AppSettings.Defaults.StitchDistanceGuideMarker = CInt(MyGraphicObjects.Item(0).MultiHoop.Item(0).StitchDistanceGuideMarker)
            End If
        Catch ex As Exception

        End Try

    End Sub
End Class
