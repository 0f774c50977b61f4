' Snaps the mouse position to the end points of drawn graphic objects and also handles
' grid-setting defaults and ending quick-modify. SnapToPointsUsingGraphicsPaths feeds each
' candidate object to FindMatchesToTheseGraphicPoints with one shared candidate point, then writes
' the result back to CurrentMousePoint. FoundX, FoundY, SnapToPointX and SnapToPointY are shared
' fields, reset and then set during one snapping pass.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports EmbroideryWare
Imports RalnoFen.StartUp
Imports RalnoFen.MainForm
Imports RalnoFen.BasicRoutines
Imports System.Security.Cryptography
Imports System.Math
Imports System.Drawing

Partial Public Class CanvasControl
    Inherits System.Windows.Forms.UserControl

    Public Sub SnapToPointsUsingGraphicsPaths()
        Dim NewCurrentMousePoint As PointF = Nothing

        ' Work on a copy so every test still measures against the unsnapped CurrentMousePoint;
        ' only the copy is changed by matches.
        NewCurrentMousePoint = New PointF(CurrentMousePoint.X, CurrentMousePoint.Y)

        ' Clear the flags first so they only reflect matches from this pass.
        FoundX = False
        FoundY = False

        ' In creation modes the object being built is tested too; any later match from
        ' MyGraphicObjects overwrites the axes it set.
        If CurrentMode = "Creating" Or CurrentMode = "CreatingColumn" Then
            FindMatchesToTheseGraphicPoints(MyCurrentGraphObject, NewCurrentMousePoint)
        End If

        Dim MyDummyGraphObject As New EmbroideryWare.GraphicOject

        For i = 0 To MyGraphicObjects.Count - 1
            FindMatchesToTheseGraphicPoints(MyGraphicObjects(i), NewCurrentMousePoint)
        Next

        ' Publish the snapped position only after all objects have been tested.
        CurrentMousePoint = New PointF(NewCurrentMousePoint.X, NewCurrentMousePoint.Y)

    End Sub

    ''' <summary>
    ''' Only "EndPoint" entries are candidates; path coordinates are converted to screen space
    ''' before comparing within a 5-unit window.
    ''' </summary>
    Public Sub FindMatchesToTheseGraphicPoints(ByRef MyGraphicObject As EmbroideryWare.GraphicOject, ByRef NewCurrentPoint As PointF)
        Dim TestCurrentMousePoint As PointF = New PointF(0.0F, 0.0F)

        For i = 0 To MyGraphicObject.PathPoints.Count - 1
            If MyGraphicObject.PointTypes(i) = "EndPoint" Then

                ' Example: X 50 at zoom 2 with CanvasStartX 10 gives 110; a mouse X of 113 differs
                ' by 3 and snaps to 110.
                TestCurrentMousePoint.X = (MyGraphicObject.PathPoints(i).X * CurrentZoomValue) + CanvasStartX
                TestCurrentMousePoint.Y = (MyGraphicObject.PathPoints(i).Y * CurrentZoomValue) + CanvasStartY

                ' A point close on both axes wins outright; Exit Sub stops only this object's
                ' scan, not the caller's loop.
                If Math.Abs(CurrentMousePoint.X - TestCurrentMousePoint.X) < 5 And Math.Abs(CurrentMousePoint.Y - TestCurrentMousePoint.Y) < 5 Then
                    NewCurrentPoint.X = TestCurrentMousePoint.X
                    SnapToPointX = New PointF((MyGraphicObject.PathPoints(i).X * CurrentZoomValue) + CanvasStartX, (MyGraphicObject.PathPoints(i).Y * CurrentZoomValue) + CanvasStartY)
                    FoundX = True

                    NewCurrentPoint.Y = TestCurrentMousePoint.Y
                    SnapToPointY = New PointF((MyGraphicObject.PathPoints(i).X * CurrentZoomValue) + CanvasStartX, (MyGraphicObject.PathPoints(i).Y * CurrentZoomValue) + CanvasStartY)
                    FoundY = True
                    Exit Sub
                End If

                ' Otherwise each axis snaps on its own, so X and Y may come from different end
                ' points.
                If Math.Abs(CurrentMousePoint.X - TestCurrentMousePoint.X) < 5 Then
                    NewCurrentPoint.X = TestCurrentMousePoint.X
                    SnapToPointX = New PointF((MyGraphicObject.PathPoints(i).X * CurrentZoomValue) + CanvasStartX, (MyGraphicObject.PathPoints(i).Y * CurrentZoomValue) + CanvasStartY)
                    FoundX = True
                End If

                If Math.Abs(CurrentMousePoint.Y - TestCurrentMousePoint.Y) < 5 Then
                    NewCurrentPoint.Y = TestCurrentMousePoint.Y
                    SnapToPointY = New PointF((MyGraphicObject.PathPoints(i).X * CurrentZoomValue) + CanvasStartX, (MyGraphicObject.PathPoints(i).Y * CurrentZoomValue) + CanvasStartY)
                    FoundY = True
                End If
            End If

        Next
    End Sub

    Public Sub MakeSureAppSettingsAreNotZero()
        ' Non-positive grid values are replaced with fixed defaults.
        If AppSettings.Grid.Height <= 0 Then
            AppSettings.Grid.Height = 120
        End If

        If AppSettings.Grid.Width <= 0 Then
            AppSettings.Grid.Width = 120
        End If

        If AppSettings.Grid.MajorDivision <= 0 Then
            AppSettings.Grid.MajorDivision = 10
        End If

        If AppSettings.Grid.MinorDivision <= 0 Then
            AppSettings.Grid.MinorDivision = 1
        End If

        If AppSettings.Grid.SnapDistance <= 0 Then
            AppSettings.Grid.SnapDistance = 1
        End If

        ' Negative units are reset to 0; 0 itself is kept.
        If AppSettings.Grid.Units <= 0 Then
            AppSettings.Grid.Units = 0
        End If
    End Sub

    Public Sub EndQuickModify()
        ActivatedQuickModify = False

        For i = 0 To MyGraphicObjects.Count - 1
            ' With the quick-edit menu checked, the index jumps to QuickModifyCurveNumber and the
            ' loop exits after that single object; otherwise every object is flagged.
            If MyTopForm.QuickEditBoxMenu.Checked = True Then
                i = QuickModifyCurveNumber
            End If

            SetGraphicUpdateFlags(i)

            If MyTopForm.QuickEditBoxMenu.Checked = True Then
                Exit For
            End If
        Next

        UpdateUndoBuffer(True, True)
    End Sub

End Class
