Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports EmbroideryWare
Imports SettingsListControl

Partial Public Class CanvasControl
    Inherits System.Windows.Forms.UserControl

    '***************************************************************************************************************************************
    '**** This is the path functions part of of the canvas control.  This canvas control file contains functions to modify the path objects. 
    '***************************************************************************************************************************************
    '------------------------------------------------------------------------------------------
    '--- Insert Curve Before parameters  -------------------------------------------------------

#Region "Path Functions for Pen Based Systems"

    ''' <summary>
    ''' Click handler for the Insert Curve Before tool. It exits on a miss, on a click on satin
    ''' edges, on a construction line, or when CheckIfAnObject is true.
    ''' </summary>
    Public Sub InsertCurveBefore()
        Dim ParentCurve As Integer
        Dim ChildCurve As Integer
        Dim Handle As Integer
        Dim IsChild As Boolean
        '-----------------------------------------------------------------------------------------------------
        If IsOverWhichCurveAndHandle(Me, ParentCurve, ChildCurve, Handle, IsChild, False) = False Then Exit Sub
        If IsChild = True AndAlso CheckIfSatinEdges(MyGraphicObjects(ParentCurve).ChildGraphic(ChildCurve)) = True Then Exit Sub

        '--- Make sure you do not select a construction line or an object!
        With MyGraphicObjects(ParentCurve)
            If .ConstructionLine = True OrElse CheckIfAnObject(MyGraphicObjects(ParentCurve)) = True Then Exit Sub
        End With

        '----- Find out if over curve and Handle (call returns true if over and CurveIndex and HandleIndex are set) -------------
        Select Case MultiStepIndex
            ' The first click records the handle. Later clicks reuse MultiStepHandle1 and the
            ' curve indexes from that click.
            Case 0
                MultiStepHandle1 = Handle
                MultiStepParentCurve1 = ParentCurve
                MultiStepChildCurve1 = ChildCurve
                MultiStepIsChild1 = IsChild    '-- To see if we are manipulating the parent or the child
                If IsChild = True Then   '-- We are manipulating the Child (Satin Column outside edge)
                    '-- Insert this curve before the curve clicked on.
                    InsertCurveBeforePoint(ChildCurve, MyGraphicObjects(ParentCurve).ChildGraphic)
                Else  '-- We are manipulating the Parent
                    '-- Insert this curve before the curve clicked on.
                    InsertCurveBeforePoint(ParentCurve, MyGraphicObjects)
                End If
            Case 1
                If MultiStepIsChild1 = True Then   '-- We are manipulating the Child (Satin Column outside edge)
                    '-- Insert this curve before the curve clicked on.
                    InsertCurveBeforePoint(MultiStepChildCurve1, MyGraphicObjects(MultiStepParentCurve1).ChildGraphic)
                Else  '-- We are manipulating the Parent
                    '-- Insert this curve before the curve clicked on.
                    InsertCurveBeforePoint(MultiStepParentCurve1, MyGraphicObjects)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' PathPoints, PointTypes and NodeSnaps are parallel lists; every insert below touches all
    ''' three at the same index so they stay the same length.
    ''' </summary>
    Public Sub InsertCurveBeforePoint(GraphicIndex As Integer, ByRef LocalGraphicObjects As List(Of GraphicOject))
        Dim StartX As Single, StartY As Single
        Dim EndX As Single, EndY As Single

        With LocalGraphicObjects(GraphicIndex)
            '----- Find out which handle is being used (end point or a control point) Skip everything if control point--------------
            If .PointTypes(MultiStepHandle1) = "EndPoint" Then     ' This is an End Point
                StartX = .PathPoints(MultiStepHandle1).X
                StartY = .PathPoints(MultiStepHandle1).Y
                ' When the clicked point is the first one, index -1 throws, the exception is
                ' ignored and EndX/EndY keep the clicked point.
                EndX = StartX
                EndY = StartY
                Try
                    EndX = .PathPoints(MultiStepHandle1 - 1).X
                    EndY = .PathPoints(MultiStepHandle1 - 1).Y
                Catch ex As Exception

                End Try

                If IsSatinOrLineColumns(LocalGraphicObjects(GraphicIndex)) And LocalGraphicObjects(GraphicIndex).SatinManual = True Then
                    ' Offsets are read before any insert, while index MultiStepHandle1 is still
                    ' the same point in the centre path and both edges; after the parent insert
                    ' below it would not be. This assumes both edges have the same point count and
                    ' index layout as the centre path.
                    InsideOffsetX = LocalGraphicObjects(GraphicIndex).ChildGraphic(0).PathPoints(MultiStepHandle1).X - LocalGraphicObjects(GraphicIndex).PathPoints(MultiStepHandle1).X
                    InsideOffsetY = LocalGraphicObjects(GraphicIndex).ChildGraphic(0).PathPoints(MultiStepHandle1).Y - LocalGraphicObjects(GraphicIndex).PathPoints(MultiStepHandle1).Y

                    OutsideOffsetX = LocalGraphicObjects(GraphicIndex).ChildGraphic(1).PathPoints(MultiStepHandle1).X - LocalGraphicObjects(GraphicIndex).PathPoints(MultiStepHandle1).X
                    OutsideOffsetY = LocalGraphicObjects(GraphicIndex).ChildGraphic(1).PathPoints(MultiStepHandle1).Y - LocalGraphicObjects(GraphicIndex).PathPoints(MultiStepHandle1).Y


                End If

                '--- This sections adds points before this end point. First add 2 control points and then the
                '--- end point
                .PathPoints.Insert(MultiStepHandle1, New PointF(StartX + (EndX - StartX) * 1 / 6, StartY + (EndY - StartY) * 1 / 6)) 'X Control Point
                .PointTypes.Insert(MultiStepHandle1, "ControlPoint")
                .NodeSnaps.Insert(MultiStepHandle1, New NodeSnapsClass)

                ' Worked example: clicked point (60,0) and previous point (0,0) give 1/6 at
                ' (50,0), 2/6 at (40,0) and 3/6 at (30,0). In VB, / is floating division, so 1 / 6
                ' does not truncate to 0.
                .PathPoints.Insert(MultiStepHandle1, New PointF(StartX + (EndX - StartX) * 2 / 6, StartY + (EndY - StartY) * 2 / 6)) 'X Control Point
                .PointTypes.Insert(MultiStepHandle1, "ControlPoint")
                .NodeSnaps.Insert(MultiStepHandle1, New NodeSnapsClass)

                ' This end point goes in last at the same index, so it ends up first: the 3/6 end
                ' point, then the 2/6 and 1/6 control points, then the clicked point. The example
                ' above becomes (0,0), (30,0), (40,0), (50,0), (60,0), a curve whose control
                ' points lie on the chord, so it looks straight until edited.
                .PathPoints.Insert(MultiStepHandle1, New PointF(StartX + (EndX - StartX) * 3 / 6, StartY + (EndY - StartY) * 3 / 6)) 'X Control Point
                .PointTypes.Insert(MultiStepHandle1, "EndPoint")
                .NodeSnaps.Insert(MultiStepHandle1, New NodeSnapsClass)

                ' Edge points are the new centre points shifted by the offsets taken at the
                ' clicked point, so each edge keeps the spacing it had there and all three paths
                ' stay index-aligned. Example: centre (60,0) and inside edge (60,5) give offset
                ' (0,5), so the new inside points are (30,5), (40,5) and (50,5).
                If IsSatinOrLineColumns(LocalGraphicObjects(GraphicIndex)) And LocalGraphicObjects(GraphicIndex).SatinManual = True Then

                    .ChildGraphic(0).PathPoints.Insert(MultiStepHandle1, New PointF(StartX + (EndX - StartX) * 1 / 6 + InsideOffsetX, StartY + (EndY - StartY) * 1 / 6 + InsideOffsetY)) 'X Control Point
                    .ChildGraphic(0).PointTypes.Insert(MultiStepHandle1, "ControlPoint")
                    .ChildGraphic(0).NodeSnaps.Insert(MultiStepHandle1, New NodeSnapsClass)

                    .ChildGraphic(0).PathPoints.Insert(MultiStepHandle1, New PointF(StartX + (EndX - StartX) * 2 / 6 + InsideOffsetX, StartY + (EndY - StartY) * 2 / 6 + InsideOffsetY)) 'X Control Point
                    .ChildGraphic(0).PointTypes.Insert(MultiStepHandle1, "ControlPoint")
                    .ChildGraphic(0).NodeSnaps.Insert(MultiStepHandle1, New NodeSnapsClass)

                    .ChildGraphic(0).PathPoints.Insert(MultiStepHandle1, New PointF(StartX + (EndX - StartX) * 3 / 6 + InsideOffsetX, StartY + (EndY - StartY) * 3 / 6 + InsideOffsetY)) 'X Control Point
                    .ChildGraphic(0).PointTypes.Insert(MultiStepHandle1, "EndPoint")
                    .ChildGraphic(0).NodeSnaps.Insert(MultiStepHandle1, New NodeSnapsClass)

                    .ChildGraphic(1).PathPoints.Insert(MultiStepHandle1, New PointF(StartX + (EndX - StartX) * 1 / 6 + OutsideOffsetX, StartY + (EndY - StartY) * 1 / 6 + OutsideOffsetY)) 'X Control Point
                    .ChildGraphic(1).PointTypes.Insert(MultiStepHandle1, "ControlPoint")
                    .ChildGraphic(1).NodeSnaps.Insert(MultiStepHandle1, New NodeSnapsClass)


                    .ChildGraphic(1).PathPoints.Insert(MultiStepHandle1, New PointF(StartX + (EndX - StartX) * 2 / 6 + OutsideOffsetX, StartY + (EndY - StartY) * 2 / 6 + OutsideOffsetY)) 'X Control Point
                    .ChildGraphic(1).PointTypes.Insert(MultiStepHandle1, "ControlPoint")
                    .ChildGraphic(1).NodeSnaps.Insert(MultiStepHandle1, New NodeSnapsClass)


                    .ChildGraphic(1).PathPoints.Insert(MultiStepHandle1, New PointF(StartX + (EndX - StartX) * 3 / 6 + OutsideOffsetX, StartY + (EndY - StartY) * 3 / 6 + OutsideOffsetY)) 'X Control Point
                    .ChildGraphic(1).PointTypes.Insert(MultiStepHandle1, "EndPoint")
                    .ChildGraphic(1).NodeSnaps.Insert(MultiStepHandle1, New NodeSnapsClass)
                End If

                ' Only a completed insert moves the tool to its second step.
                MultiStepIndex = 1
                UpdateInstructionStatusBar(My.Resources.InsertCurveBeforeStep2)
            End If    'End of If Start

        End With
    End Sub

    Public Sub AddLineAfter()
        Dim ParentCurve As Integer
        Dim ChildCurve As Integer
        Dim Handle As Integer
        Dim IsChild As Boolean
        '-----------------------------------------------------------------------------------------------------
        If IsOverWhichCurveAndHandle(Me, ParentCurve, ChildCurve, Handle, IsChild, False) = False Then Exit Sub
        If IsChild = True AndAlso CheckIfSatinEdges(MyGraphicObjects(ParentCurve).ChildGraphic(ChildCurve)) = True Then Exit Sub

        '--- Make sure you do not select a construction line or an object!
        With MyGraphicObjects(ParentCurve)
            If .ConstructionLine = True OrElse CheckIfAnObject(MyGraphicObjects(ParentCurve)) = True Then Exit Sub
        End With

        '----- Find out if over curve and Handle (call returns true if over and CurveIndex and HandleIndex are set) -------------
        Select Case MultiStepIndex
            Case 0
                MultiStepHandle1 = Handle
                MultiStepParentCurve1 = ParentCurve
                MultiStepChildCurve1 = ChildCurve
                MultiStepIsChild1 = IsChild    '-- To see if we are manipulating the parent or the child
                If IsChild = True Then   '-- We are manipulating the Child (Satin Column outside edge)
                    AddLineAfterThisPoint(ChildCurve, MyGraphicObjects(ParentCurve).ChildGraphic)
                Else  '-- We are manipulating the Parent
                    AddLineAfterThisPoint(ParentCurve, MyGraphicObjects)
                End If
            ' The second step keeps the advanced MultiStepHandle1; the handle from this click is
            ' not used.
            Case 1
                If MultiStepIsChild1 = True Then   '-- We are manipulating the Child (Satin Column outside edge)
                    AddLineAfterThisPoint(MultiStepChildCurve1, MyGraphicObjects(MultiStepParentCurve1).ChildGraphic)
                Else  '-- We are manipulating the Parent
                    AddLineAfterThisPoint(MultiStepParentCurve1, MyGraphicObjects)
                End If
        End Select
    End Sub

    Public Sub AddLineAfterThisPoint(GraphicIndex As Integer, ByRef LocalGraphicObjects As List(Of GraphicOject))
        Dim StartX As Single, StartY As Single
        Dim EndX As Single, EndY As Single

        With LocalGraphicObjects(GraphicIndex)
            '----- Find out which handle is being used (end point or a control point) Skip everything if control point--------------
            If .PointTypes(MultiStepHandle1) = "EndPoint" Then     ' This is an End Point
                UpdateInstructionStatusBar(My.Resources.AddLineAfterStep2)
                StartX = .PathPoints(MultiStepHandle1).X
                StartY = .PathPoints(MultiStepHandle1).Y

                If IsSatinOrLineColumns(LocalGraphicObjects(GraphicIndex)) And LocalGraphicObjects(GraphicIndex).SatinManual = True Then
                    InsideOffsetX = LocalGraphicObjects(GraphicIndex).ChildGraphic(0).PathPoints(MultiStepHandle1).X - LocalGraphicObjects(GraphicIndex).PathPoints(MultiStepHandle1).X
                    InsideOffsetY = LocalGraphicObjects(GraphicIndex).ChildGraphic(0).PathPoints(MultiStepHandle1).Y - LocalGraphicObjects(GraphicIndex).PathPoints(MultiStepHandle1).Y

                    OutsideOffsetX = LocalGraphicObjects(GraphicIndex).ChildGraphic(1).PathPoints(MultiStepHandle1).X - LocalGraphicObjects(GraphicIndex).PathPoints(MultiStepHandle1).X
                    OutsideOffsetY = LocalGraphicObjects(GraphicIndex).ChildGraphic(1).PathPoints(MultiStepHandle1).Y - LocalGraphicObjects(GraphicIndex).PathPoints(MultiStepHandle1).Y


                End If

                ' When the clicked point is not the last one, a copy of it is inserted at
                ' MultiStepHandle1, and the clicked point moves up one index. Example: handle 4 of
                ' 10 points puts the copy at 4 and the original at 5.
                If MultiStepHandle1 < .PathPoints.Count - 1 Then  '---See if it is a single click to the left of this point
                    .PathPoints.Insert(MultiStepHandle1, New PointF(StartX, StartY)) 'X End Point
                    .PointTypes.Insert(MultiStepHandle1, "EndPoint")
                    .NodeSnaps.Insert(MultiStepHandle1, New NodeSnapsClass)

                    If IsSatinOrLineColumns(LocalGraphicObjects(GraphicIndex)) And LocalGraphicObjects(GraphicIndex).SatinManual = True Then
                        .ChildGraphic(0).PathPoints.Insert(MultiStepHandle1, New PointF(StartX + InsideOffsetX, StartY + InsideOffsetY)) 'X End Point
                        .ChildGraphic(0).PointTypes.Insert(MultiStepHandle1, "EndPoint")
                        .ChildGraphic(0).NodeSnaps.Insert(MultiStepHandle1, New NodeSnapsClass)

                        .ChildGraphic(1).PathPoints.Insert(MultiStepHandle1, New PointF(StartX + OutsideOffsetX, StartY + OutsideOffsetY)) 'X End Point
                        .ChildGraphic(1).PointTypes.Insert(MultiStepHandle1, "EndPoint")
                        .ChildGraphic(1).NodeSnaps.Insert(MultiStepHandle1, New NodeSnapsClass)
                    End If
                Else    '-- If it is a double click, then this click is the end point. SO we add the end point to the end of the curve

                    ' When the clicked point is the last one, the copy is appended, so the path
                    ' grows past its old end.
                    .PathPoints.Add(New PointF(StartX, StartY)) 'X End Point
                    .PointTypes.Add("EndPoint")
                    .NodeSnaps.Add(New NodeSnapsClass)

                    If IsSatinOrLineColumns(LocalGraphicObjects(GraphicIndex)) And LocalGraphicObjects(GraphicIndex).SatinManual = True Then
                        .ChildGraphic(0).PathPoints.Add(New PointF(StartX + InsideOffsetX, StartY + InsideOffsetY)) 'X End Point
                        .ChildGraphic(0).PointTypes.Add("EndPoint")
                        .ChildGraphic(0).NodeSnaps.Add(New NodeSnapsClass)

                        .ChildGraphic(1).PathPoints.Add(New PointF(StartX + OutsideOffsetX, StartY + OutsideOffsetY)) 'X End Point
                        .ChildGraphic(1).PointTypes.Add("EndPoint")
                        .ChildGraphic(1).NodeSnaps.Add(New NodeSnapsClass)
                    End If

                End If

                ' In both branches the +1 lands on an end point: the original in the insert case,
                ' the new copy in the append case. The next click therefore passes the EndPoint
                ' check and continues from there. Example: at index 9 of 10 points the copy goes
                ' to 10 and the handle becomes 10.
                MultiStepHandle1 += 1  '-- Increase the Handle index so that the next point will add a point here (after) next time.
                MultiStepIndex = 1
            End If
        End With
    End Sub

    Public Sub AddCurveAfter()
        Dim ParentCurve As Integer
        Dim ChildCurve As Integer
        Dim Handle As Integer
        Dim IsChild As Boolean
        '-----------------------------------------------------------------------------------------------------
        If IsOverWhichCurveAndHandle(Me, ParentCurve, ChildCurve, Handle, IsChild, False) = False Then Exit Sub
        If IsChild = True AndAlso CheckIfSatinEdges(MyGraphicObjects(ParentCurve).ChildGraphic(ChildCurve)) = True Then Exit Sub

        '--- Make sure you do not select a construction line or an object!
        With MyGraphicObjects(ParentCurve)
            If .ConstructionLine = True OrElse CheckIfAnObject(MyGraphicObjects(ParentCurve)) = True Then Exit Sub
        End With

        '----- Find out if over curve and Handle (call returns true if over and CurveIndex and HandleIndex are set) -------------
        Select Case MultiStepIndex
            Case 0
                MultiStepHandle1 = Handle
                MultiStepParentCurve1 = ParentCurve
                MultiStepChildCurve1 = ChildCurve
                MultiStepIsChild1 = IsChild    '-- To see if we are manipulating the parent or the child
                ' The step moves to 1 only when AddCurveAfterThisPoint accepts an end point.
                If IsChild = True Then   '-- We are manipulating the Child (Satin Column outside edge)
                    AddCurveAfterThisPoint(ChildCurve, MyGraphicObjects(ParentCurve).ChildGraphic)
                Else  '-- We are manipulating the Parent
                    AddCurveAfterThisPoint(ParentCurve, MyGraphicObjects)
                End If
            Case 1
                If MultiStepIsChild1 = True Then   '-- We are manipulating the Child (Satin Column outside edge)
                    AddCurveAfterThisPoint(MultiStepChildCurve1, MyGraphicObjects(MultiStepParentCurve1).ChildGraphic)
                Else  '-- We are manipulating the Parent
                    AddCurveAfterThisPoint(MultiStepParentCurve1, MyGraphicObjects)
                End If
        End Select
    End Sub

    Public Sub AddCurveAfterThisPoint(GraphicIndex As Integer, ByRef LocalGraphicObjects As List(Of GraphicOject))
        Dim StartX As Single, StartY As Single
        Dim EndX As Single, EndY As Single

        With LocalGraphicObjects(GraphicIndex)
            '----- Find out which handle is being used (end point or a control point) Skip everything if control point--------------
            If .PointTypes(MultiStepHandle1) = "EndPoint" Then     ' This is an End Point
                UpdateInstructionStatusBar(My.Resources.AddCurveAfterStep2)

                StartX = .PathPoints(MultiStepHandle1).X
                StartY = .PathPoints(MultiStepHandle1).Y
                If IsSatinOrLineColumns(LocalGraphicObjects(GraphicIndex)) And LocalGraphicObjects(GraphicIndex).SatinManual = True Then
                    InsideOffsetX = LocalGraphicObjects(GraphicIndex).ChildGraphic(0).PathPoints(MultiStepHandle1).X - LocalGraphicObjects(GraphicIndex).PathPoints(MultiStepHandle1).X
                    InsideOffsetY = LocalGraphicObjects(GraphicIndex).ChildGraphic(0).PathPoints(MultiStepHandle1).Y - LocalGraphicObjects(GraphicIndex).PathPoints(MultiStepHandle1).Y

                    OutsideOffsetX = LocalGraphicObjects(GraphicIndex).ChildGraphic(1).PathPoints(MultiStepHandle1).X - LocalGraphicObjects(GraphicIndex).PathPoints(MultiStepHandle1).X
                    OutsideOffsetY = LocalGraphicObjects(GraphicIndex).ChildGraphic(1).PathPoints(MultiStepHandle1).Y - LocalGraphicObjects(GraphicIndex).PathPoints(MultiStepHandle1).Y


                End If

                ' Three copies of the clicked point go in at the same index. The end point
                ' inserted last ends up first, giving a new EndPoint, ControlPoint, ControlPoint,
                ' then the original end point at MultiStepHandle1+3. All four coincide until
                ' moved.
                If MultiStepHandle1 < .PathPoints.Count - 1 Then  '---See if it is a single click to the left of this point
                    .PathPoints.Insert(MultiStepHandle1, New PointF(StartX, StartY)) 'X Curve After
                    .PointTypes.Insert(MultiStepHandle1, "ControlPoint")
                    .NodeSnaps.Insert(MultiStepHandle1, New NodeSnapsClass)

                    .PathPoints.Insert(MultiStepHandle1, New PointF(StartX, StartY)) 'X Curve After
                    .PointTypes.Insert(MultiStepHandle1, "ControlPoint")
                    .NodeSnaps.Insert(MultiStepHandle1, New NodeSnapsClass)

                    .PathPoints.Insert(MultiStepHandle1, New PointF(StartX, StartY)) 'X Curve After
                    .PointTypes.Insert(MultiStepHandle1, "EndPoint")
                    .NodeSnaps.Insert(MultiStepHandle1, New NodeSnapsClass)


                    If IsSatinOrLineColumns(LocalGraphicObjects(GraphicIndex)) And LocalGraphicObjects(GraphicIndex).SatinManual = True Then
                        .ChildGraphic(0).PathPoints.Insert(MultiStepHandle1, New PointF(StartX + InsideOffsetX, StartY + InsideOffsetY)) 'X Control Point
                        .ChildGraphic(0).PointTypes.Insert(MultiStepHandle1, "ControlPoint")
                        .ChildGraphic(0).NodeSnaps.Insert(MultiStepHandle1, New NodeSnapsClass)

                        .ChildGraphic(0).PathPoints.Insert(MultiStepHandle1, New PointF(StartX + InsideOffsetX, StartY + InsideOffsetY)) 'X Curve After
                        .ChildGraphic(0).PointTypes.Insert(MultiStepHandle1, "ControlPoint")
                        .ChildGraphic(0).NodeSnaps.Insert(MultiStepHandle1, New NodeSnapsClass)

                        .ChildGraphic(0).PathPoints.Insert(MultiStepHandle1, New PointF(StartX + InsideOffsetX, StartY + InsideOffsetY)) 'X Curve After
                        .ChildGraphic(0).PointTypes.Insert(MultiStepHandle1, "EndPoint")
                        .ChildGraphic(0).NodeSnaps.Insert(MultiStepHandle1, New NodeSnapsClass)

                        .ChildGraphic(1).PathPoints.Insert(MultiStepHandle1, New PointF(StartX + OutsideOffsetX, StartY + OutsideOffsetY)) 'X Control Point
                        .ChildGraphic(1).PointTypes.Insert(MultiStepHandle1, "ControlPoint")
                        .ChildGraphic(1).NodeSnaps.Insert(MultiStepHandle1, New NodeSnapsClass)

                        .ChildGraphic(1).PathPoints.Insert(MultiStepHandle1, New PointF(StartX + OutsideOffsetX, StartY + OutsideOffsetY)) 'X Curve After
                        .ChildGraphic(1).PointTypes.Insert(MultiStepHandle1, "ControlPoint")
                        .ChildGraphic(1).NodeSnaps.Insert(MultiStepHandle1, New NodeSnapsClass)

                        .ChildGraphic(1).PathPoints.Insert(MultiStepHandle1, New PointF(StartX + OutsideOffsetX, StartY + OutsideOffsetY)) 'X Curve After
                        .ChildGraphic(1).PointTypes.Insert(MultiStepHandle1, "EndPoint")
                        .ChildGraphic(1).NodeSnaps.Insert(MultiStepHandle1, New NodeSnapsClass)

                    End If
                Else    '-- If it is a double click, then this click is the end point. SO we add the end point to the end of the curve

                    ' Appended as ControlPoint, ControlPoint, EndPoint after the clicked end
                    ' point, forming one curve segment of zero length.
                    .PathPoints.Add(New PointF(StartX, StartY)) 'X Curve After
                    .PointTypes.Add("ControlPoint")
                    .NodeSnaps.Add(New NodeSnapsClass)

                    .PathPoints.Add(New PointF(StartX, StartY)) 'X Curve After
                    .PointTypes.Add("ControlPoint")
                    .NodeSnaps.Add(New NodeSnapsClass)

                    .PathPoints.Add(New PointF(StartX, StartY)) 'X Curve After
                    .PointTypes.Add("EndPoint")
                    .NodeSnaps.Add(New NodeSnapsClass)

                    If IsSatinOrLineColumns(LocalGraphicObjects(GraphicIndex)) And LocalGraphicObjects(GraphicIndex).SatinManual = True Then
                        .ChildGraphic(0).PathPoints.Add(New PointF(StartX + InsideOffsetX, StartY + InsideOffsetY)) 'X Control Point
                        .ChildGraphic(0).PointTypes.Add("ControlPoint")
                        .ChildGraphic(0).NodeSnaps.Add(New NodeSnapsClass)

                        .ChildGraphic(0).PathPoints.Add(New PointF(StartX + InsideOffsetX, StartY + InsideOffsetY)) 'X Control Point
                        .ChildGraphic(0).PointTypes.Add("ControlPoint")
                        .ChildGraphic(0).NodeSnaps.Add(New NodeSnapsClass)

                        .ChildGraphic(0).PathPoints.Add(New PointF(StartX + InsideOffsetX, StartY + InsideOffsetY)) 'X End Point
                        .ChildGraphic(0).PointTypes.Add("EndPoint")
                        .ChildGraphic(0).NodeSnaps.Add(New NodeSnapsClass)

                        .ChildGraphic(1).PathPoints.Add(New PointF(StartX + OutsideOffsetX, StartY + OutsideOffsetY)) 'X Control Point
                        .ChildGraphic(1).PointTypes.Add("ControlPoint")
                        .ChildGraphic(1).NodeSnaps.Add(New NodeSnapsClass)

                        .ChildGraphic(1).PathPoints.Add(New PointF(StartX + OutsideOffsetX, StartY + OutsideOffsetY)) 'X Control Point
                        .ChildGraphic(1).PointTypes.Add("ControlPoint")
                        .ChildGraphic(1).NodeSnaps.Add(New NodeSnapsClass)

                        .ChildGraphic(1).PathPoints.Add(New PointF(StartX + OutsideOffsetX, StartY + OutsideOffsetY)) 'X End Point
                        .ChildGraphic(1).PointTypes.Add("EndPoint")
                        .ChildGraphic(1).NodeSnaps.Add(New NodeSnapsClass)

                    End If

                End If

                ' Adding 3 reaches the original end point in the insert case and the new last end
                ' point in the append case. Example: handle 4 puts the copies at 4 to 6 and the
                ' original at 7.
                MultiStepHandle1 += 3  '-- Increase the Handle index so that the next point will add a point here (after) next time.
                MultiStepIndex = 1
            End If
        End With
    End Sub
    '-----------------------------------------------------------------------------------------------------
    '------- END OF SINGLE CLICK, MULTIPLE CLICK ROUTINES  ------------------------------------------
    '-----------------------------------------------------------------------------------------------------

    Public Sub CreateSatinFromOutline()
        Dim ParentCurve As Integer
        Dim ChildCurve As Integer = 0
        Dim Handle As Integer = 0
        Dim IsChild As Boolean = False
        '-----------------------------------------------------------------------------------------------------
        If IsOverWhichCurveAndHandle(Me, ParentCurve, ChildCurve, Handle, IsChild, False) = False Then Exit Sub
        ' Only ParentCurve is used from the hit test.
        CreateSatinFromOutline(ParentCurve)
    End Sub


    ''' <summary>
    ''' Builds a closed outline from the inside edge forward, the outside edge backward, then the
    ''' first inside point again. Example: inside A0,A1,A2 and outside B0,B1,B2 give A0 A1 A2 B2 B1
    ''' B0 A0, which is 2n+1 points. This needs ChildGraphic(0) and ChildGraphic(1), and
    ''' ChildGraphic(0) must not be empty.
    ''' </summary>
    Public Sub CreateSatinFromOutline(ParentCurve As Integer)
        Dim PathPoints As New List(Of PointF)
        Dim NodeSnaps As New List(Of NodeSnapsClass)
        Dim PointTypes As New List(Of String)
        With MyGraphicObjects(ParentCurve)
            If IsSatinOrLineColumns(MyGraphicObjects(ParentCurve)) = False Then Exit Sub

            Dim NewObject As GraphicOject = CopyClass(MyGraphicObjects(ParentCurve))

            For n = 0 To NewObject.ChildGraphic(0).PathPoints.Count - 1
                PathPoints.Add(NewObject.ChildGraphic(0).PathPoints(n))
                PointTypes.Add(NewObject.ChildGraphic(0).PointTypes(n))

                ' Snaps are not carried over; every point gets a new NodeSnapsClass.
                NodeSnaps.Add(New NodeSnapsClass)

            Next

            ' Point types are reversed together with the points, so each segment's two control
            ' points still sit between its two end points.
            For n = NewObject.ChildGraphic(1).PathPoints.Count - 1 To 0 Step -1
                PathPoints.Add(NewObject.ChildGraphic(1).PathPoints(n))
                PointTypes.Add(NewObject.ChildGraphic(1).PointTypes(n))
                NodeSnaps.Add(New NodeSnapsClass)

            Next
            PathPoints.Add(NewObject.ChildGraphic(0).PathPoints(0))
            PointTypes.Add(NewObject.ChildGraphic(0).PointTypes(0))
            NodeSnaps.Add(New NodeSnapsClass)


            ' Only the point lists, the child list and the stitch type are replaced; every other
            ' setting is whatever CopyClass returned for the column.
            NewObject.ChildGraphic.Clear()
            NewObject.PathPoints = CopyClass(PathPoints)
            NewObject.PointTypes = CopyClass(PointTypes)
            NewObject.NodeSnaps = CopyClass(NodeSnaps)
            NewObject.TypeOfStichLine = "Single"

            SetGraphicUpdateFlags(NewObject)
            ' The outline goes at the end of MyGraphicObjects, and the column stays where it is,
            ' only deselected, so ParentCurve still refers to it.
            MyGraphicObjects.Add(NewObject)

            MyGraphicObjects(ParentCurve).Selected = False

            ' Undo is recorded after the new object is in the list.
            UpdateUndoBuffer(True, True)

        End With
    End Sub

    Public Sub AddCapAfter()
        Dim ParentCurve As Integer
        Dim ChildCurve As Integer
        Dim Handle As Integer
        Dim IsChild As Boolean
        '-----------------------------------------------------------------------------------------------------
        If IsOverWhichCurveAndHandle(Me, ParentCurve, ChildCurve, Handle, IsChild, False) = False Then Exit Sub
        With MyGraphicObjects(ParentCurve)
            ' Manual columns get a cap built at the clicked end point by AddCapAtEndpoint.
            ' Non-manual columns only store CapType as a setting.
            If IsSatinOrLineColumns(MyGraphicObjects(ParentCurve)) And .SatinManual = True And .PointTypes(Handle) = "EndPoint" And CheckIfAnObject(MyGraphicObjects(ParentCurve)) = False Then
                UpdateInstructionStatusBar(My.Resources.AddCurveAfterStep2)
                AddCapAtEndpoint(MyGraphicObjects(ParentCurve), Handle, CapType)
            End If
            If IsSatinOrLineColumns(MyGraphicObjects(ParentCurve)) And .SatinManual = False Then
                ' Handle 0 sets StartCap; any other handle, including a control point, sets
                ' EndCap.
                If Handle = 0 Then
                    .StartCap = CapType
                Else
                    .EndCap = CapType
                End If
            End If
            ' Flags and undo run even when neither branch above applied.
            SetGraphicUpdateFlags(MyGraphicObjects(ParentCurve))
            UpdateUndoBuffer(True, False)
        End With
    End Sub
#End Region
End Class
