' Builds and draws the on-screen geometry of one graphic object: stitch lines, stitch point
' markers, jump lines, section labels, outlines, handle highlights and placed images.
' UpdateStitchesPath rebuilds the graphic's cached GraphicsPath collections from its stitch points
' in design units, then maps them to screen coordinates using the canvas start and zoom.
' ClearStitchPaths disposes and empties those caches before each rebuild. ShowMainPath,
' ShowTheHightlightHandles and ShowTheImage draw onto an off-screen Graphics supplied by the
' caller. All of them read shared canvas state such as CurrentZoomValue, the section ordering
' control's visibility and the main form's menu check states.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports EmbroideryWare

Partial Public Class CanvasControl
    Inherits UserControl
#Region "Drawing to Screen"
    ''' <summary>
    ''' Clears the update flag, then rebuilds paths from scratch. The matrix scales before it
    ''' translates, because Matrix prepends by default, so a design point p lands at CanvasStart + p
    ''' * zoom; e.g. p=(10,5), zoom 2, start (100,50) gives (120,60).
    ''' </summary>
    Public Sub UpdateStitchesPath(ByRef Graphic As GraphicOject)
        Graphic.StitchesPathNeedUpdate = False
        Dim temppoint As PointF
        ' Stitch line width, alwayts the same thickness
        Dim width As Single = 2 / CurrentZoomValue
        Dim mymatrix As New Matrix
        Dim stichlinelist As New List(Of PointF)
        mymatrix.Translate(CanvasStartX, CanvasStartY)
        mymatrix.Scale(CurrentZoomValue, CurrentZoomValue)
        Dim myfontfamily As FontFamily = My.Forms.TopForm.ZoomTextBox.Font.FontFamily
        Dim myfontstyle As FontStyle = My.Forms.TopForm.ZoomTextBox.Font.Style
        Dim sizeoftext As Single
        ' Text height is likewise divided by zoom so labels render at about 18 pixels; without a
        ' document it stays 0.
        If Not IsNothing(MyLocalCurrentDocument) Then
            sizeoftext = 18 / CurrentZoomValue
        End If
        ' Construction graphics never get stitch paths; their caches are only emptied.
        If Graphic.TypeOfStichLine = "Construction" Then
            ClearStitchPaths(Graphic)
        Else
            ' With no stitch points, the paths from the previous build are cleared.
            If Graphic.StichLinePoints.Count > 0 Then
                ClearStitchPaths(Graphic)

                ' One section path is added per SectionOrdering entry and is indexed by SectionID,
                ' so every SectionID used below must be below SectionOrdering.Count.
                For i = 0 To Graphic.SectionOrdering.Count - 1
                    Graphic.SectionPath.Add(New GraphicsPath)
                Next
                ' Fill patterns get only a square marker per point in StitchPath, with no
                ' connecting lines.
                If Graphic.TypeOfStichLine = "FillPattern" Then
                    For q = 0 To Graphic.StichLinePoints.Count - 1
                        Graphic.StitchPath.AddRectangle(New RectangleF(Graphic.StichLinePoints(q).X - width / 2, Graphic.StichLinePoints(q).Y - width / 2, width, width))
                    Next
                Else
                    ' Section view applies only to the selected graphic while the section ordering
                    ' control is shown. Each segment goes to the section of its starting point, a
                    ' SectionID of -1 is skipped, and the loop stops one short because each
                    ' segment needs point q+1.
                    If Graphic.StitchLineInfo.Count > 0 And MyLocalCurrentDocument.MySectionOrderingControl.Visible And Graphic.Selected Then
                        For q = 0 To Graphic.StichLinePoints.Count - 2
                            If Graphic.StitchLineInfo(q).SectionID <> -1 Then
                                Graphic.SectionPath(Graphic.StitchLineInfo(q).SectionID).AddLine(Graphic.StichLinePoints(q), Graphic.StichLinePoints(q + 1))
                                If StartUp.MyTopForm.StitchPointsMenu.Checked Then
                                    Graphic.SectionPath(Graphic.StitchLineInfo(q).SectionID).AddRectangle(New RectangleF(Graphic.StichLinePoints(q).X - width / 2, Graphic.StichLinePoints(q).Y - width / 2, width, width))
                                End If
                            End If
                        Next
                        ' Labels are placed with their top-left at the stitch point: "Section n"
                        ' at middle points, "Sn" at start points and "En" at end points.
                        ' StitchLineInfo must have at least as many entries as there are points.
                        For q = 0 To Graphic.StichLinePoints.Count - 1
                            If Graphic.StitchLineInfo(q).SectionID <> -1 Then
                                If Graphic.StitchLineInfo(q).IsMiddle Then
                                    Graphic.SectionPath(Graphic.StitchLineInfo(q).SectionID).AddString("Section " & Graphic.StitchLineInfo(q).SectionID, myfontfamily, myfontstyle, sizeoftext, New PointF(Graphic.StichLinePoints(q).X, Graphic.StichLinePoints(q).Y), StringFormat.GenericDefault)
                                End If
                                If Graphic.StitchLineInfo(q).IsStart Then
                                    Graphic.SectionPath(Graphic.StitchLineInfo(q).SectionID).AddString("S" & Graphic.StitchLineInfo(q).SectionID, myfontfamily, myfontstyle, sizeoftext, New PointF(Graphic.StichLinePoints(q).X, Graphic.StichLinePoints(q).Y), StringFormat.GenericDefault)
                                End If
                                If Graphic.StitchLineInfo(q).IsEnd Then
                                    Graphic.SectionPath(Graphic.StitchLineInfo(q).SectionID).AddString("E" & Graphic.StitchLineInfo(q).SectionID, myfontfamily, myfontstyle, sizeoftext, New PointF(Graphic.StichLinePoints(q).X, Graphic.StichLinePoints(q).Y), StringFormat.GenericDefault)
                                End If
                            End If
                        Next
                    Else
                        ' Otherwise the jump path is built from the list returned by CopyClass, so
                        ' the inserted start point and end point are not added to
                        ' Graphic.JumpAnchorPoints itself.
                        Dim jumpanchorpoints As New List(Of PointF)
                        jumpanchorpoints = CopyClass(Graphic.JumpAnchorPoints)
                        If Graphic.AddStitchesToJumpLines Then
                            If jumpanchorpoints.Count > 0 Then
                                ' AddStichesToLongLines runs only when the option is on and there
                                ' is at least one anchor.
                                AddStichesToLongLines(jumpanchorpoints, Graphic.StichLength)
                            End If
                        End If


                        Dim Doneshapepath As Boolean
                        ' Finds where the previous stitched object ended, using ID - 2 as an index
                        ' into MyGraphicObjects and walking back to 0; e.g. ID 5 checks indices 3,
                        ' 2, 1, 0. Image, Cutwork and EmbroideryFont objects are passed over.
                        If Graphic.ID - 2 < MyGraphicObjects.Count - 1 And Graphic.ID - 2 > -1 Then
                            For ii As Single = Graphic.ID - 2 To 0 Step -1
                                Dim graphictempshape As GraphicOject = MyGraphicObjects(ii)
                                If Not graphictempshape.ShowImage And graphictempshape.TypeOfStichLine <> "Cutwork" And graphictempshape.TypeOfStichLine <> "EmbroideryFont" Then
                                    ' A candidate without stitch points makes the index -1 throw;
                                    ' the exception is swallowed and the search moves to the next
                                    ' earlier object.
                                    Try
                                        jumpanchorpoints.Insert(0, graphictempshape.StichLinePoints(graphictempshape.StichLinePoints.Count - 1))
                                        Doneshapepath = True
                                        Exit For
                                    Catch ex As Exception

                                    End Try
                                End If
                            Next
                        End If

                        ' With no earlier object found, the jump line starts at the design origin.
                        If Doneshapepath = False Then
                            jumpanchorpoints.Insert(0, New PointF(0, 0))
                        End If
                        ' The jump path thus runs previous end, anchors, then this graphic's first
                        ' stitch. Markers go at the start of each segment, so the last point gets
                        ' none.
                        jumpanchorpoints.Add(Graphic.StichLinePoints(0))
                        For q = 0 To jumpanchorpoints.Count - 2
                            Graphic.JumpPath.AddLine(jumpanchorpoints(q), jumpanchorpoints(q + 1))
                            If StartUp.MyTopForm.StitchPointsMenu.Checked Then
                                Graphic.JumpPath.AddRectangle(New RectangleF(jumpanchorpoints(q).X - width / 2, jumpanchorpoints(q).Y - width / 2, width, width))
                            End If
                        Next
                    End If
                End If
                ' Outside section view, stitches are split into one path per colour run, with
                ' StitchPathList and StitchPathPenList kept paired by index. The first colour
                ' comes from the first info entry, or 0 when there is none and the lookup throws.
                If Not MyLocalCurrentDocument.MySectionOrderingControl.Visible Then
                    Dim tempcolornumb As Integer = 0
                    Try
                        tempcolornumb = Graphic.StitchLineInfo(0).ColorNumber
                    Catch ex As Exception

                    End Try

                    Graphic.StitchPathList.Add(New GraphicsPath)
                    Graphic.StitchPathPenList.Add(New Pen(GetColorFromIndex(tempcolornumb), 1))
                    ' A new path starts whenever a point's colour differs from the current one;
                    ' e.g. colours 1,1,2,2 give two paths, with segment 1→2 in the first and 2→3
                    ' in the second.
                    For q = 0 To Graphic.StichLinePoints.Count - 1
                        If Graphic.StitchLineInfo.Count > 0 Then
                            If Graphic.StitchLineInfo(q).ColorNumber <> tempcolornumb Then
                                Graphic.StitchPathList.Add(New GraphicsPath)
                                Graphic.StitchPathPenList.Add(New Pen(GetColorFromIndex(Graphic.StitchLineInfo(q).ColorNumber), 1))
                                tempcolornumb = Graphic.StitchLineInfo(q).ColorNumber
                            End If
                        End If

                        ' The last point begins no segment, and fill patterns get only markers
                        ' here.
                        If q < Graphic.StichLinePoints.Count - 1 And Graphic.TypeOfStichLine <> "FillPattern" Then
                            Graphic.StitchPathList.Last.AddLine(Graphic.StichLinePoints(q), Graphic.StichLinePoints(q + 1))
                        End If
                        If StartUp.MyTopForm.StitchPointsMenu.Checked Then
                            Graphic.StitchPathList.Last.AddRectangle(New RectangleF(Graphic.StichLinePoints(q).X - width / 2, Graphic.StichLinePoints(q).Y - width / 2, width, width))
                        End If
                    Next
                End If

                ' Maps the jump, section and colour paths from design units to screen pixels with
                ' the matrix built above.
                Graphic.JumpPath.Transform(mymatrix)
                For Each gppath In Graphic.SectionPath
                    gppath.Transform(mymatrix)
                Next
                For Each gppath In Graphic.StitchPathList
                    gppath.Transform(mymatrix)
                Next
            Else
                ' No stitch points: paths from an earlier build are removed.
                ClearStitchPaths(Graphic)
            End If
        End If
    End Sub
    ''' <summary>
    ''' StitchPath and JumpPath are reset and reused, while list members and pens are disposed and
    ''' the lists emptied. Rebuilding without this would pile new figures onto old ones.
    ''' </summary>
    Private Sub ClearStitchPaths(ByVal Graphic As GraphicOject)
        Graphic.StitchPath.Reset()
        For Each gppath In Graphic.StitchPathList
            gppath.Dispose()
        Next
        Graphic.StitchPathList.Clear()
        For Each gppen In Graphic.StitchPathPenList
            gppen.Dispose()
        Next
        Graphic.StitchPathPenList.Clear()
        Graphic.JumpPath.Reset()
        For Each gppath In Graphic.SectionPath
            gppath.Dispose()
        Next
        Graphic.SectionPath.Clear()
    End Sub
    ''' <summary>
    ''' Nothing is highlighted while the section ordering control is shown. Lettering and Object
    ''' graphics skip the general child loop, Objects highlight only their shape-curve children, and
    ''' section start paths are skipped unless the fill path handles menu item is checked.
    ''' </summary>
    Public Sub ShowTheHightlightHandles(ByRef Graphic As GraphicOject, ByRef OffScreenGraphics As Graphics)
        If Not MyLocalCurrentDocument.MySectionOrderingControl.Visible Then
            HighlightWhichHandleOver(Me, Graphic, OffScreenGraphics)
            If Graphic.TypeOfStichLine = "Lettering" Or Graphic.TypeOfStichLine = "Object" Then
            Else
                For Each childgraphic In Graphic.ChildGraphic
                    If StartUp.MyTopForm.FillPathHandlesMenuItem.Checked = False And childgraphic.IsSectionStartPath = True Then
                    Else
                        HighlightWhichHandleOver(Me, childgraphic, OffScreenGraphics)
                    End If
                Next
            End If
            If Graphic.TypeOfStichLine = "Object" Then
                For Each childgraphic In Graphic.ChildGraphic
                    If childgraphic.IsShapeCurve Then HighlightWhichHandleOver(Me, childgraphic, OffScreenGraphics)
                Next
            End If
            If Graphic.Selected Then
                ' For fills the emboss being edited is the child whose index equals
                ' CurrentEmbossedBeingEdited; all of its handles are drawn with the hover pen.
                If Graphic.TypeOfStichLine = "Fill" And EditingEmbosses Then
                    For i = 0 To Graphic.ChildGraphic.Count - 1
                        Dim childgraphic As GraphicOject = Graphic.ChildGraphic(i)
                        If childgraphic.IsEmboss And CurrentEmbossedBeingEdited = i Then
                            For j = 0 To childgraphic.HandlePath.Count - 1
                                OffScreenGraphics.DrawPath(IsOverHandlePen, childgraphic.HandlePath(j))
                            Next
                        End If
                    Next
                End If
                If Graphic.TypeOfStichLine = "Satin" And EditingEmbosses Then
                    For i = 0 To Graphic.ChildGraphic.Count - 1
                        Dim childgraphic As GraphicOject = Graphic.ChildGraphic(i)
                        ' For satins the child index is offset by two, so
                        ' CurrentEmbossedBeingEdited 0 matches child 2.
                        If childgraphic.IsEmboss And CurrentEmbossedBeingEdited = i - 2 Then
                            For j = 0 To childgraphic.HandlePath.Count - 1
                                OffScreenGraphics.DrawPath(IsOverHandlePen, childgraphic.HandlePath(j))
                            Next
                        End If
                    Next
                End If
                ' In these multi-point modes every selected handle is drawn highlighted, found by
                ' ParentCurve in MyGraphicObjects, then by ChildCurve when the item is a child,
                ' then by CurveHandle.
                Select Case CurrentMode
                    Case "SpacePointsEquallyVertically", "SpacePointsEquallyHorizontally", "SpacePointsEquallyBoth", "SpaceCurveEquallyVertical",
                    "SpaceCurveEquallyHorizontally", "SpaceCurveEquallyBoth", "MoveSelectedPoints", "RotateSelectedPoints", "MoveSelectedChild", "ScaleSelectedChild",
                    "RotateSelectedChild", "AlignPointHorizontally", "AlignPointVertically"
                        For Each multipointitem In MultiPointIndexes
                            If multipointitem.MultiStepIsChild Then
                                OffScreenGraphics.DrawPath(IsOverHandlePen, MyGraphicObjects(multipointitem.ParentCurve).ChildGraphic(multipointitem.ChildCurve).HandlePath(multipointitem.CurveHandle))
                            Else
                                OffScreenGraphics.DrawPath(IsOverHandlePen, MyGraphicObjects(multipointitem.ParentCurve).HandlePath(multipointitem.CurveHandle))
                            End If
                        Next
                End Select

            End If
        End If
        ' Appends a label and the ticks elapsed since Mytimestamp to the redraw timing string.
        TimesRedrawingGraphics = TimesRedrawingGraphics & "Drw Control Pts" & GetTickCount() - Mytimestamp & ":"
    End Sub

    ''' <summary>
    ''' In section view the outline is drawn only when its show-outline box is checked. The shared
    ''' pen is disposed and recreated on each call with the graphic's colour, dashed for
    ''' construction graphics.
    ''' </summary>
    Public Sub ShowMainPath(ByRef Graphic As GraphicOject, ByRef OffScreenGraphics As Graphics)
        If MyLocalCurrentDocument.MySectionOrderingControl.Visible Then
            If Not MyLocalCurrentDocument.MySectionOrderingControl.ShowOutlineCheckBox.Checked Then Exit Sub
        End If

        If MyPathPen IsNot Nothing Then MyPathPen.Dispose()
        MyPathPen = New Pen(Graphic.Color, 1)
        If Graphic.TypeOfStichLine = "Construction" Then
            MyPathPen.DashStyle = Drawing2D.DashStyle.Dash
        Else
            MyPathPen.DashStyle = Drawing2D.DashStyle.Solid
        End If

        ' With construction lines on, the outline is drawn here as well; a selected graphic is
        ' drawn again below with the same pen.
        If StartUp.MyTopForm.ConstructionLinesMenu.Checked Then
            If Graphic.Selected Then
                OffScreenGraphics.DrawPath(IsOverGraphicPen, Graphic.MainPath)
            Else
                OffScreenGraphics.DrawPath(MyPathPen, Graphic.MainPath)
            End If
        End If

        If Graphic.Selected Then
            OffScreenGraphics.DrawPath(IsOverGraphicPen, Graphic.MainPath)

            ' While Control is held, snap guides run from the X snap point to the mouse and from
            ' the mouse to the Y snap point, each as its own figure so they are not joined.
            If StartUp.MyTopForm.IsControlKeyPressed = True Then
                Dim SnapPointsPath As GraphicsPath = New GraphicsPath
                If FoundX = True Then
                    SnapPointsPath.StartFigure()
                    SnapPointsPath.AddLine(SnapToPointX, CurrentMousePoint)
                End If
                If FoundY = True Then
                    SnapPointsPath.StartFigure()
                    SnapPointsPath.AddLine(CurrentMousePoint, SnapToPointY)
                End If
                If FoundX = True Or FoundY = True Then
                    OffScreenGraphics.DrawPath(MyPathPen, SnapPointsPath)
                End If
                SnapPointsPath.Dispose()
            End If

            For Each childgraphic In Graphic.ChildGraphic
                OffScreenGraphics.DrawPath(IsOverGraphicPen, childgraphic.MainPath)
            Next
        Else
            ' Unselected image graphics get no outline; children whose MainPath is Nothing are
            ' skipped.
            If Graphic.ShowImage = False Then
                OffScreenGraphics.DrawPath(MyPathPen, Graphic.MainPath)
                If StartUp.MyTopForm.IsControlKeyPressed = True Then
                    Dim SnapPointsPath As GraphicsPath = New GraphicsPath
                    If FoundX = True Then
                        SnapPointsPath.StartFigure()
                        SnapPointsPath.AddLine(SnapToPointX, CurrentMousePoint)
                    End If
                    If FoundY = True Then
                        SnapPointsPath.StartFigure()
                        SnapPointsPath.AddLine(CurrentMousePoint, SnapToPointY)
                    End If
                    If FoundX = True Or FoundY = True Then
                        OffScreenGraphics.DrawPath(MyPathPen, SnapPointsPath)
                    End If
                    SnapPointsPath.Dispose()
                End If
                For Each childgraphic In Graphic.ChildGraphic
                    If Not IsNothing(childgraphic.MainPath) Then
                        OffScreenGraphics.DrawPath(MyPathPen, childgraphic.MainPath)
                    End If

                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' ImageScale is the design width of the top edge divided by the pixel width; e.g. x from 10 to
    ''' 110 over a 200-pixel image gives 0.5.
    ''' </summary>
    Public Sub ShowTheImage(ByRef Graphic As GraphicOject, ByRef OffScreenGraphics As Graphics)
        Graphic.ImageScale = (Graphic.PathPoints(1).X - Graphic.PathPoints(0).X) / Graphic.Image.Width
        Dim trwidth As Integer = CurrentZoomValue * Graphic.Image.Width
        ' DrawImage takes three destination points, upper-left, upper-right and lower-left, here
        ' PathPoints 0, 1 and 3 mapped to screen like the stitch matrix, so the image follows any
        ' rotation or skew of its corners.
        Dim ptLowerLeft2(2) As PointF
        Dim trheight As Integer = CurrentZoomValue * Graphic.Image.Height
        ptLowerLeft2(0) = New PointF(CanvasStartX + Graphic.PathPoints(0).X * CurrentZoomValue, CanvasStartY + Graphic.PathPoints(0).Y * CurrentZoomValue)
        ptLowerLeft2(1) = New PointF(CanvasStartX + Graphic.PathPoints(1).X * CurrentZoomValue, CanvasStartY + Graphic.PathPoints(1).Y * CurrentZoomValue)
        ptLowerLeft2(2) = New PointF(CanvasStartX + Graphic.PathPoints(3).X * CurrentZoomValue, CanvasStartY + Graphic.PathPoints(3).Y * CurrentZoomValue)
        ' When no Graphics is given, ImageScale is still updated but nothing is drawn.
        If Not IsNothing(OffScreenGraphics) Then
            OffScreenGraphics.DrawImage(SetImageOpacity(Graphic.Image, Graphic.Opacity), ptLowerLeft2)
        End If
        TimesRedrawingGraphics = TimesRedrawingGraphics & "Drw Image" & GetTickCount() - Mytimestamp & ":"
    End Sub
#End Region

End Class
