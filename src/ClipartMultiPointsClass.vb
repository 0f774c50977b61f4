''' <summary>
''' Serializable data holders for embroidery geometry, plus a renderer that draws a graphic's stitch
''' line into a thumbnail bitmap. PointColumn groups points with parallel index lists, and Sections
''' collects columns and is ordered and compared only by its single-precision ID. RenderingClass
''' needs MyCanvasControl-independent inputs Graphic and PhotoRealistic set before
''' DrawPhotoRealisticPath runs; it leaves the result in ThumbNailBitMap for the caller.
''' </summary>
<Serializable()>
Public Class UndoBufferOld
    Public GraphicInstance As New System.Collections.Generic.List(Of EmbroideryWare.GraphicOject)
End Class
<Serializable()>
Public Class PointColumn
    Public Points As New System.Collections.Generic.List(Of System.Drawing.PointF)
    Public Pattern As New System.Collections.Generic.List(Of Boolean)
    Public ColumnStartPointIndex As New System.Collections.Generic.List(Of Integer)
    Public ColumnEndPointIndex As New System.Collections.Generic.List(Of Integer)
    Public Segment As New System.Collections.Generic.List(Of Integer)
    Public NumberOfSegments As Integer = 0
    Public ColumnStartPoint As System.Drawing.PointF
    Public ColumnEndPoint As System.Drawing.PointF
    Public ColumnSpacing As Single
    Public BaseColumnIndexX As Integer
    Public BaseColumnStartPointY As Integer
    Public BaseColumnEndPointY As Integer
    Public MazeValue As New System.Collections.Generic.List(Of Integer)
End Class
<Serializable()> Public Class Sections
    Implements IEquatable(Of Sections), IComparable(Of Sections)

    Public Columns As New System.Collections.Generic.List(Of PointColumn)
    Public _ID As Single

    Public SectionNumber As Integer
    Public StartConnections As Integer
    Public EndConnections As Integer
    Public IsFilled As Boolean

    ''' <summary>
    ''' Sorting uses only ID, so a null entry always sorts before any section and columns or
    ''' connection counts never affect order.
    ''' </summary>
    Public Function CompareTo(ByVal comparePart As Sections) As Integer _
        Implements System.IComparable(Of Sections).CompareTo

        ' A null value means that this object is greater
        If comparePart Is Nothing Then
            Return 1
        Else
            Return Me.ID.CompareTo(comparePart.ID)
        End If
    End Function
    ''' <summary>
    ''' CInt rounds the ID, so IDs 1.2 and 1.4 both hash to 1; equal IDs always give equal hashes,
    ''' which keeps hashing consistent with Equals.
    ''' </summary>
    Public Overrides Function GetHashCode() As Integer
        Return CInt(ID)
    End Function
    ''' <summary>
    ''' Two sections count as equal when their IDs match, even if their columns or flags differ.
    ''' </summary>
    Public Overloads Function Equals(ByVal other As Sections) As Boolean _
        Implements System.IEquatable(Of Sections).Equals

        If other Is Nothing Then
            Return False
        End If
        Return (Me.ID.Equals(other.ID))
    End Function

    Public Property ID() As Single
        Get
            Return _ID
        End Get
        Set(ByVal value As Single)
            _ID = value
        End Set
    End Property
End Class

Public Class PointFList
    Public MyPoints As New System.Collections.Generic.List(Of System.Drawing.PointF)
End Class
<Serializable()> Public Class MultiPointsClass
    Public CurveHandle As Integer
    Public ParentCurve As Integer
    Public ChildCurve As Integer
    Public MultiStepIsChild As Boolean
    Public MultiStepGroupID As Guid
End Class

Friend Class RenderingClass
    Public MyCanvasControl As CanvasControl
    Public PhotoRealistic As Boolean
    Public Graphic As EmbroideryWare.GraphicOject
    Public ThumbNailBitMap As System.Drawing.Bitmap
    Public Sub DrawPhotoRealisticPath()
        Try
            Dim MyGraphicsPath As New System.Drawing.Drawing2D.GraphicsPath
            ' Each pass joins point i to point i+1, so fewer than two stitch points add nothing
            ' and the bounds below become empty, which Math.Max turns into a 1x1 bitmap.
            For Zelle As Integer = 0 To Graphic.StichLinePoints.Count - 2
                'Line Point i
                MyGraphicsPath.AddLine(Graphic.StichLinePoints(Zelle), Graphic.StichLinePoints(Zelle + 1))
            Next Zelle
            Dim g As System.Drawing.Graphics
            Dim translateMatrix = New Drawing2D.Matrix()
            Dim _rect As System.Drawing.RectangleF = MyGraphicsPath.GetBounds()
            ' The bitmap is 20% larger than the path bounds, for example 100 by 50 becomes 120 by
            ' 60.
            ThumbNailBitMap = New System.Drawing.Bitmap(Math.Max(1, CInt(1.2 * _rect.Width)), Math.Max(1, CInt(1.2 * _rect.Height)))
            g = System.Drawing.Graphics.FromImage(ThumbNailBitMap)
            g.SmoothingMode = Drawing2D.SmoothingMode.None
            g.Clear(System.Drawing.Color.White)

            ' Shifting by the negative top-left plus 10% of the size centres the path; with Left
            ' 50 and Width 100 the shift is -40, placing the path from x 10 to 110 in a 120-wide
            ' bitmap.
            translateMatrix.Translate(CType(-_rect.Left + 0.1 * _rect.Width, Single), CType(-_rect.Top + 0.1 * _rect.Height, Single))

            MyGraphicsPath.Transform(translateMatrix)
            Dim myPen As New System.Drawing.Pen(System.Drawing.Color.Black, CType(1, Single))
            Dim myPen2 As System.Drawing.Pen
            Dim Startsekunde As Integer = GetTickCount()
            If PhotoRealistic = False Then
                g.DrawPath(myPen, MyGraphicsPath)
            Else

                Dim myBrush As System.Drawing.Drawing2D.LinearGradientBrush
                Dim LinePoint1 As PointF
                Dim LinePoint2 As PointF
                Dim Color1 As System.Drawing.Color
                ' The dark edge colour keeps 20% of each channel, so red 200 becomes 40.
                Color1 = System.Drawing.Color.FromArgb(255, CInt(Graphic.Color.R * 20 / 100), CInt(Graphic.Color.G * 20 / 100), CInt(Graphic.Color.B * 20 / 100))
                ' The blend runs dark, full colour, dark along the gradient so each segment looks
                ' lit in its middle.
                Dim MyColor As New System.Drawing.Drawing2D.ColorBlend
                MyColor = New System.Drawing.Drawing2D.ColorBlend(3)
                MyColor.Colors(0) = Color1
                MyColor.Colors(1) = Graphic.Color
                MyColor.Colors(2) = Color1
                MyColor.Positions(0) = 0.0!
                MyColor.Positions(1) = 0.5!
                MyColor.Positions(2) = 1.0!

                'GESTICKTE ZIELLINIE
                For Zelle = 0 To MyGraphicsPath.PathData.Points.Count - 2
                    Dim PointAusgangspunkt As New PointF(MyGraphicsPath.PathData.Points(Zelle).X, MyGraphicsPath.PathData.Points(Zelle).Y)
                    Dim PointEndpunkt As New PointF(MyGraphicsPath.PathData.Points(Zelle + 1).X, MyGraphicsPath.PathData.Points(Zelle + 1).Y)
                    LinePoint1 = New PointF(PointAusgangspunkt.X, PointAusgangspunkt.Y)
                    LinePoint2 = New PointF(PointEndpunkt.X, PointEndpunkt.Y)
                    ' A gradient brush cannot be built from two identical points, so zero-length
                    ' segments are skipped.
                    If PointAusgangspunkt <> PointEndpunkt Then
                        Try
                            ' The gradient vector follows the segment itself, so shading changes
                            ' along its length from LinePoint1 to LinePoint2.
                            myBrush = New System.Drawing.Drawing2D.LinearGradientBrush(LinePoint1, LinePoint2, Drawing.Color.Black, Drawing.Color.Black)
                            myBrush.InterpolationColors = MyColor
                            myPen2 = New System.Drawing.Pen(myBrush, 6)
                            g.DrawLine(myPen2, LinePoint1, LinePoint2)
                            myPen2.Dispose()
                            myBrush.Dispose()
                        Catch ex As Exception
                            System.Threading.Thread.Sleep(100)
                        End Try
                    End If
                Next Zelle
            End If
            ' Only drawing resources are released; ThumbNailBitMap stays alive because the caller
            ' reads it.
            myPen.Dispose()
            g.Dispose()
            translateMatrix.Dispose()
            MyGraphicsPath.Dispose()
        Catch ex As Exception

        End Try
    End Sub
End Class
