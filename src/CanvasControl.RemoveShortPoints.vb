' Thins a polyline, keeping its first point and then each point reached after more than Length of
' travel along the path since the last kept point.
Imports System.Drawing.Imaging

Partial Public Class CanvasControl
    Inherits System.Windows.Forms.UserControl

    Public Sub RemoveShortPoints(ByRef PathPoints As List(Of PointF), Length As Single)
        Dim X1, X2, Y1, Y2, Dist As Single
        Dim TempList As New List(Of PointF)

        ' Index 0 is read unconditionally, so an empty list throws.
        TempList.Add(New PointF(PathPoints(0).X, PathPoints(0).Y))

        For p = 1 To PathPoints.Count - 1
            X1 = PathPoints(p - 1).X
            X2 = PathPoints(p).X
            Y1 = PathPoints(p - 1).Y
            Y2 = PathPoints(p).Y
            ' Dist sums lengths across skipped segments: with Length 5 and segments 3, 3, the
            ' first point is dropped and the second kept at 6.
            Dist += ((X2 - X1) ^ 2 + (Y2 - Y1) ^ 2) ^ 0.5
            If Dist > Length Then
                TempList.Add(New PointF(PathPoints(p).X, PathPoints(p).Y))
                Dist = 0
            End If
        Next
        ' ByRef hands the thinned list back through the caller's variable.
        PathPoints = CopyClasses.CopyClass(TempList)
    End Sub

End Class
