' Turns a straight segment of a path into a segment with two control points, and back again,
' through a two-click interaction on the canvas. Each routine finds the graphic and handle under
' the pointer with IsOverWhichCurveAndHandle. The first click stores the handle, parent, child and
' inside flag in the shared MultiStep fields and moves MultiStepIndex from 0 to 1. The second
' click must land on the same graphic and pass the handle checks; then the point lists are edited,
' the parent entry is flagged, the undo buffer is updated and MultiStepIndex goes back to 0. A
' rejected second click leaves MultiStepIndex at 1, so the first handle stays remembered, and
' PathPoints, PointTypes and NodeSnaps are always edited at matching indexes so they stay aligned.
Imports System.Collections.Generic
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Window
Imports EmbroideryWare
Imports RalnoFen.DefaultSettingsClass
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.Drawing.Drawing2D.Matrix
Partial Public Class CanvasControl
    Inherits UserControl


    ''' <summary>
    ''' Handles one click of the line-to-curve command; it must be called once for each of the two
    ''' endpoint clicks.
    ''' </summary>
    Sub TurnLineIntoCurve()

        Dim Graphics1 As GraphicOject
        Dim CurveIndex As Integer
        Dim HandleIndex As Integer
        Dim ChildIndex As Integer
        Dim IsSatinInside As Boolean

        ' Nothing under the pointer: the click is ignored and a pending first click stays
        ' recorded.
        If (IsOverWhichCurveAndHandle(Me, CurveIndex, ChildIndex, HandleIndex, IsSatinInside, False) = False) Then
            Exit Sub
        End If

        ' An inside child for which CheckIfSatinEdges returns True is not edited.
        If IsSatinInside Then
            If CheckIfSatinEdges(MyGraphicObjects(CurveIndex).ChildGraphic(ChildIndex)) Then
                Exit Sub
            End If
        End If

        If IsSatinInside Then
            Graphics1 = MyGraphicObjects(CurveIndex).ChildGraphic(ChildIndex)
        Else
            Graphics1 = MyGraphicObjects(CurveIndex)
        End If
        ' Graphics for which CheckIfAnObject returns True are skipped before any multi-step state
        ' changes.
        If CheckIfAnObject(Graphics1) Then
            Exit Sub
        End If


        Select Case MultiStepIndex
            Case 0
                MultiStepHandle1 = HandleIndex
                MultiStepParentCurve1 = CurveIndex
                MultiStepChildCurve1 = ChildIndex
                MultiStepIsChild1 = IsSatinInside
                MultiStepIndex = 1
                UpdateInstructionStatusBar(My.Resources.Resources.TurnLineIntoCurve2)
            Case 1
                MultiStepHandle2 = HandleIndex
                ' A second click on another parent, on the parent after a child, or on another
                ' child is dropped without resetting MultiStepIndex.
                If CurveIndex <> MultiStepParentCurve1 OrElse IsSatinInside <> MultiStepIsChild1 OrElse (IsSatinInside AndAlso ChildIndex <> MultiStepChildCurve1) Then
                    Exit Select
                End If
                If MultiStepHandle1 = MultiStepHandle2 Then
                    Exit Select
                End If
                ' A straight segment is two neighbouring endpoints, such as handles 4 and 5; any
                ' gap means control points or other nodes lie between them.
                If (Math.Abs(MultiStepHandle2 - MultiStepHandle1) <> 1) Then
                    Exit Select
                End If
                If (Graphics1.PointTypes(MultiStepHandle1) <> "EndPoint") Or (Graphics1.PointTypes(MultiStepHandle2) <> "EndPoint") Then
                    Exit Select
                End If

                ' Graphics1 may be a child of MyGraphicObjects(CurveIndex), yet the parent entry
                ' is the one flagged and stored back, since the edited child belongs to it.
                TurnThisIntoACurve(Graphics1)
                Dim x = MyGraphicObjects(CurveIndex)
                SetGraphicUpdateFlags(x)
                MyGraphicObjects(CurveIndex) = x

                UpdateUndoBuffer(True, False)
                UpdateInstructionStatusBar(My.Resources.Resources.TurnLineIntoCurve1)
                MultiStepIndex = 0

        End Select

    End Sub

    ''' <summary>
    ''' Inserts two control points between the endpoints at MultiStepHandle1 and MultiStepHandle2,
    ''' at one third and two thirds of the way, so the new curve starts out as a straight line.
    ''' </summary>
    Sub TurnThisIntoACurve(ByRef MyGraphic As GraphicOject)
        Dim X1 As Single
        Dim Y1 As Single
        Dim X2 As Single
        Dim Y2 As Single
        ' Sorting the handles makes MultiStepHandle2 the insertion index; the swap writes the
        ' shared fields, not local copies.
        If MultiStepHandle1 > MultiStepHandle2 Then
            Dim TempHold As Integer
            TempHold = MultiStepHandle1
            MultiStepHandle1 = MultiStepHandle2
            MultiStepHandle2 = TempHold
        End If
        X1 = MyGraphic.PathPoints(MultiStepHandle1).X
        Y1 = MyGraphic.PathPoints(MultiStepHandle1).Y
        X2 = MyGraphic.PathPoints(MultiStepHandle2).X
        Y2 = MyGraphic.PathPoints(MultiStepHandle2).Y


        ' The offsets of both children from the parent are measured at the second endpoint and
        ' then added to the new points, so the children's control points keep that same
        ' displacement.
        If IsSatinOrLineColumns(MyGraphic) And MyGraphic.SatinManual Then
            InsideOffsetX = MyGraphic.ChildGraphic(0).PathPoints(MultiStepHandle2).X - MyGraphic.PathPoints(MultiStepHandle2).X
            InsideOffsetY = MyGraphic.ChildGraphic(0).PathPoints(MultiStepHandle2).Y - MyGraphic.PathPoints(MultiStepHandle2).Y
            OutsideOffsetX = MyGraphic.ChildGraphic(1).PathPoints(MultiStepHandle2).X - MyGraphic.PathPoints(MultiStepHandle2).X
            OutsideOffsetY = MyGraphic.ChildGraphic(1).PathPoints(MultiStepHandle2).Y - MyGraphic.PathPoints(MultiStepHandle2).Y
        End If
        ' Both points go in at the same index. With endpoints 2 at (0,0) and 3 at (30,60), (20,40)
        ' is inserted at 3, then (10,20) at 3 pushes it to 4, giving endpoint, (10,20), (20,40),
        ' endpoint at indexes 2 to 5.
        MyGraphic.PathPoints.Insert(MultiStepHandle2, New PointF(X1 + ((X2 - X1) * 2 / 3), Y1 + ((Y2 - Y1) * 2 / 3)))
        MyGraphic.PointTypes.Insert(MultiStepHandle2, "ControlPoint")
        ' A fresh NodeSnapsClass per inserted point keeps NodeSnaps the same length as PathPoints.
        MyGraphic.NodeSnaps.Insert(MultiStepHandle2, New NodeSnapsClass)
        MyGraphic.PathPoints.Insert(MultiStepHandle2, New PointF(X1 + ((X2 - X1) * 1 / 3), Y1 + ((Y2 - Y1) * 1 / 3)))
        MyGraphic.PointTypes.Insert(MultiStepHandle2, "ControlPoint")
        MyGraphic.NodeSnaps.Insert(MultiStepHandle2, New NodeSnapsClass)
        'Update Childs if necessary
        If IsSatinOrLineColumns(MyGraphic) And MyGraphic.SatinManual Then
            ' The children repeat the parent's two inserts in the same order, so their indexes
            ' still match the parent.
            MyGraphic.ChildGraphic(0).PathPoints.Insert(MultiStepHandle2, New PointF(X1 + ((X2 - X1) * 2 / 3) + InsideOffsetX, Y1 + ((Y2 - Y1) * 2 / 3) + InsideOffsetY))
            MyGraphic.ChildGraphic(0).PointTypes.Insert(MultiStepHandle2, "ControlPoint")
            MyGraphic.ChildGraphic(0).NodeSnaps.Insert(MultiStepHandle2, New NodeSnapsClass)
            MyGraphic.ChildGraphic(0).PathPoints.Insert(MultiStepHandle2, New PointF(X1 + ((X2 - X1) * 1 / 3) + InsideOffsetX, Y1 + ((Y2 - Y1) * 1 / 3) + InsideOffsetY))
            MyGraphic.ChildGraphic(0).PointTypes.Insert(MultiStepHandle2, "ControlPoint")
            MyGraphic.ChildGraphic(0).NodeSnaps.Insert(MultiStepHandle2, New NodeSnapsClass)
            MyGraphic.ChildGraphic(1).PathPoints.Insert(MultiStepHandle2, New PointF(X1 + ((X2 - X1) * 2 / 3) + OutsideOffsetX, Y1 + ((Y2 - Y1) * 2 / 3) + OutsideOffsetY))
            MyGraphic.ChildGraphic(1).PointTypes.Insert(MultiStepHandle2, "ControlPoint")
            MyGraphic.ChildGraphic(1).NodeSnaps.Insert(MultiStepHandle2, New NodeSnapsClass)
            MyGraphic.ChildGraphic(1).PathPoints.Insert(MultiStepHandle2, New PointF(X1 + ((X2 - X1) * 1 / 3) + OutsideOffsetX, Y1 + ((Y2 - Y1) * 1 / 3) + OutsideOffsetY))
            MyGraphic.ChildGraphic(1).PointTypes.Insert(MultiStepHandle2, "ControlPoint")
            MyGraphic.ChildGraphic(1).NodeSnaps.Insert(MultiStepHandle2, New NodeSnapsClass)
        End If
    End Sub

    ''' <summary>
    ''' Handles one click of the curve-to-line command, mirroring TurnLineIntoCurve but removing the
    ''' two control points between the clicked endpoints.
    ''' </summary>
    Sub TurnCurveIntoLine()
        Dim Graphics1 As GraphicOject
        Dim CurveIndex As Integer
        Dim HandleIndex As Integer
        Dim ChildIndex As Integer
        Dim IsSatinInside As Boolean

        If (IsOverWhichCurveAndHandle(Me, CurveIndex, ChildIndex, HandleIndex, IsSatinInside, False) = False) Then
            Exit Sub
        End If

        If IsSatinInside Then
            If CheckIfSatinEdges(MyGraphicObjects(CurveIndex).ChildGraphic(ChildIndex)) Then
                Exit Sub
            End If
        End If

        If IsSatinInside Then
            Graphics1 = MyGraphicObjects(CurveIndex).ChildGraphic(ChildIndex)
        Else
            Graphics1 = MyGraphicObjects(CurveIndex)
        End If
        If CheckIfAnObject(Graphics1) Then
            Exit Sub
        End If

        Select Case MultiStepIndex
            Case 0
                MultiStepHandle1 = HandleIndex
                MultiStepParentCurve1 = CurveIndex
                MultiStepChildCurve1 = ChildIndex
                MultiStepIsChild1 = IsSatinInside
                MultiStepIndex = 1
                UpdateInstructionStatusBar(My.Resources.Resources.TurnCurveIntoLine2)
            Case 1
                MultiStepHandle2 = HandleIndex
                If CurveIndex <> MultiStepParentCurve1 OrElse IsSatinInside <> MultiStepIsChild1 OrElse (IsSatinInside AndAlso ChildIndex <> MultiStepChildCurve1) Then
                    Exit Select
                End If
                If MultiStepHandle1 = MultiStepHandle2 Then
                    Exit Select
                End If
                ' A curve segment spans exactly four indexes: endpoint, two control points,
                ' endpoint, so the handles differ by 3.
                If (Math.Abs(MultiStepHandle2 - MultiStepHandle1) <> 3) Then
                    Exit Select
                End If
                ' The swap happens before the type check, so after a rejected check
                ' MultiStepHandle1 holds the smaller of the two clicked indexes.
                If (MultiStepHandle1 > MultiStepHandle2) Then
                    Dim TempHolder As Integer
                    TempHolder = MultiStepHandle1
                    MultiStepHandle1 = MultiStepHandle2
                    MultiStepHandle2 = TempHolder
                End If
                ' The span must read EndPoint, ControlPoint, ControlPoint, EndPoint from the lower
                ' handle upward.
                If Not ((Graphics1.PointTypes(MultiStepHandle1) <> "EndPoint") Or (Graphics1.PointTypes(MultiStepHandle1 + 1) <> "ControlPoint") Or (Graphics1.PointTypes(MultiStepHandle1 + 2) <> "ControlPoint") Or (Graphics1.PointTypes(MultiStepHandle2) <> "EndPoint")) Then
                    If Graphics1.PointTypes(MultiStepHandle2) <> "EndPoint" Then
                        Exit Select
                    End If

                    ' Handles 6 and 3 become 3 and 6; indexes 4 and 5 are removed and the endpoint
                    ' at 6 moves to 4.
                    Graphics1.PathPoints.RemoveRange(MultiStepHandle1 + 1, 2)
                    Graphics1.PointTypes.RemoveRange(MultiStepHandle1 + 1, 2)
                    Graphics1.NodeSnaps.RemoveRange(MultiStepHandle1 + 1, 2)
                    ' update child graphics if necessary
                    If IsSatinOrLineColumns(Graphics1) And Graphics1.SatinManual Then
                        ' The same range is removed from both children, which relies on their
                        ' lists matching the parent's indexes.
                        Graphics1.ChildGraphic(0).PathPoints.RemoveRange(MultiStepHandle1 + 1, 2)
                        Graphics1.ChildGraphic(0).PointTypes.RemoveRange(MultiStepHandle1 + 1, 2)
                        Graphics1.ChildGraphic(0).NodeSnaps.RemoveRange(MultiStepHandle1 + 1, 2)
                        Graphics1.ChildGraphic(1).PathPoints.RemoveRange(MultiStepHandle1 + 1, 2)
                        Graphics1.ChildGraphic(1).PointTypes.RemoveRange(MultiStepHandle1 + 1, 2)
                        Graphics1.ChildGraphic(1).NodeSnaps.RemoveRange(MultiStepHandle1 + 1, 2)
                    End If

                    Dim x = MyGraphicObjects(CurveIndex)
                    SetGraphicUpdateFlags(x)
                    MyGraphicObjects(CurveIndex) = x

                    ' The undo buffer is updated after the edit, and the reset to 0 readies the
                    ' next first click.
                    UpdateUndoBuffer(True, False)
                    UpdateInstructionStatusBar(My.Resources.Resources.TurnCurveIntoLine1)
                    MultiStepIndex = 0
                End If

        End Select

    End Sub

End Class
