' Draws shapes on the canvas cnv as Path elements whose geometries share one ScaleTransform, so
' changing that transform rescales every shape already drawn. The drawing methods build a
' geometry, attach MyTransform and add the path; the zoom handlers update scale and pass it to
' Zoom.
Imports System.Windows
Imports System.Windows.Shapes
Imports System.Windows.Media

Public Class WPFCanvasControl

    Public scale As Single = 1.0F
    ''' <summary>
    ''' Shared by every geometry added here, so one change rescales all existing shapes together.
    ''' </summary>
    Public MyTransform As New ScaleTransform


    Private Sub Line_bt_Click(sender As Object, e As RoutedEventArgs)
        Dim MyLine As New Line()
    End Sub
    Private Sub Circle_bt_Click(sender As Object, e As RoutedEventArgs)
        ' The figure's start point is left at its default (0,0), which is also the first polyline
        ' point.
        Dim myPathGeometry As New PathGeometry()
        Dim myPathFigure As New PathFigure()
        Dim myPolyLineSegment As New PolyLineSegment()
        myPolyLineSegment.Points.Add(New System.Windows.Point(0, 0))
        myPolyLineSegment.Points.Add(New System.Windows.Point(50, 50))
        myPolyLineSegment.Points.Add(New System.Windows.Point(100, 50))
        myPolyLineSegment.Points.Add(New System.Windows.Point(50, 100))
        myPathFigure.Segments.Add(myPolyLineSegment)
        myPathGeometry.Figures.Add(myPathFigure)
        Dim MyPath As New Path() With {
            .Data = myPathGeometry,
            .StrokeThickness = 0.2,
            .Stroke = System.Windows.Media.Brushes.Red
            }
        myPathGeometry.Transform = MyTransform
        cnv.Children.Add(MyPath)
    End Sub
    ''' <summary>
    ''' Draws the points as one connected open line. The first point becomes the figure's start and
    ''' is also added as a segment point, and an empty array adds a path that draws nothing.
    ''' </summary>
    Sub Drawlines(ByVal points() As System.Drawing.PointF)
        Dim myPathGeometry As New PathGeometry()
        Dim myPathFigure As New PathFigure()
        Dim myPolyLineSegment As New PolyLineSegment()
        If points.Length > 0 Then myPathFigure.StartPoint = New System.Windows.Point(points(0).X, points(0).Y)
        For Each pt In points
            myPolyLineSegment.Points.Add(New System.Windows.Point(pt.X, pt.Y))
        Next
        myPathFigure.Segments.Add(myPolyLineSegment)
        myPathGeometry.Figures.Add(myPathFigure)
        Dim MyPath As New Path() With {
            .Data = myPathGeometry,
            .StrokeThickness = 0.2,
            .Stroke = System.Windows.Media.Brushes.Red
            }
        myPathGeometry.Transform = MyTransform
        cnv.Children.Add(MyPath)
    End Sub
    Private Sub Square_bt_Click(sender As Object, e As RoutedEventArgs)
        Dim myPathGeometry As New PathGeometry()
        Dim myRect As New Rect(0, 0, 200, 200)
        Dim myRectGeometry As New RectangleGeometry(myRect)
        myPathGeometry.AddGeometry(myRectGeometry)
        Dim MyPath As New Path() With {
            .Data = myPathGeometry,
            .StrokeThickness = 0.2,
            .Stroke = System.Windows.Media.Brushes.Black
            }
        myPathGeometry.Transform = MyTransform
        cnv.Children.Add(MyPath)
    End Sub

    Private Sub Zoom_up_bt_Click(sender As Object, e As RoutedEventArgs)
        ' The factor compounds: 1.0 becomes 1.1, then 1.21, and one step down from 1.1 gives 0.99,
        ' not 1.0.
        scale = scale * 1.1
        Zoom(scale)
    End Sub

    Private Sub Zoom_down_bt_Click(sender As Object, e As RoutedEventArgs)
        scale = scale * 0.9
        Zoom(scale)
    End Sub

    ''' <summary>
    ''' Sets an absolute scale, equal on both axes so shapes keep their proportions.
    ''' </summary>
    Sub Zoom(ZoomVal As Double)
        MyTransform.ScaleX = ZoomVal
        MyTransform.ScaleY = ZoomVal
    End Sub
End Class
