Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Runtime.InteropServices.ComTypes
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Security.Cryptography
Imports System.Windows.Forms.VisualStyles
Imports EmbroideryWare
Imports Microsoft.VisualBasic.FileIO

Partial Public Class CanvasControl
    Inherits UserControl


    ''' <summary>
    ''' Fits the base shape in GeneralShape between Point1 and Point2. It scales the shape by the
    ''' point distance and the width factor, optionally swaps in a second, further-scaled copy for
    ''' endpoints or control points, then rotates about the origin and moves the origin to Point1.
    ''' The array is modified in place, because arrays are references even when passed ByVal. The
    ''' result then either goes to CreateSpecialObjectPaths or replaces the points of
    ''' MyCurrentGraphObject.
    ''' </summary>
    Sub MakeGeneralShape(Point1 As PointF, Point2 As PointF, ByRef PathBeingCreated As Drawing2D.GraphicsPath, ByVal GeneralShape() As PointF, ByVal GeneralShapeTypes() As String, ByVal MyScale As Single, ByVal ShapeBeingCreated As Boolean, ByVal TypeOfShape As String, ByVal NodeSnapsString() As String)

        'Object for shape is just a line with control points in between.  This is the rotation and translation into position.  The first part of the shape will scale and rotate it correctly.
        '/////////This starts scaling the base shape to the correct posiiton and angle//////////////////////////////
        Dim MyDistance As Single = (DistanceTwoPoints(Point1, Point2) / MyScale)
        Dim SecondDegrees As Single

        ' Equal points would make the slope 0/0, so nothing at all is done in that case, and
        ' neither PathBeingCreated nor MyCurrentGraphObject is touched.
        If Not (Point2 = Point1) Then
            If Point2.X - Point1.X < 0 Then
                ' The ±90 turns the slope angle into a rotation of the shape. For Point1 (0,0) and
                ' Point2 (10,0), atan(0) plus 90 gives 90, and a base point (0,-1) rotates to
                ' (1,0). For a vertical pair the division yields ±Infinity, so the result is 180
                ' when Point2 is below and 0 when it is above.
                SecondDegrees = Math.Atan((Point2.Y - Point1.Y) / (Point2.X - Point1.X)) / Math.PI * 180 - 90
            Else
                SecondDegrees = Math.Atan((Point2.Y - Point1.Y) / (Point2.X - Point1.X)) / Math.PI * 180 + 90
            End If

            Dim MyMatrix As New Matrix

            Dim MyWidthScaleFactor As Single
            ' Val returns 0 for empty or non-numeric text, and the next line turns that 0 into a
            ' factor of 1.
            MyWidthScaleFactor = Math.Abs(Val(MyTopForm.WidthScaleTextBox.Text))
            If MyWidthScaleFactor = 0 Then MyWidthScaleFactor = 1
            If TypeOfShape = "CreatingOval" Then MyWidthScaleFactor = MyWidthScaleFactor * 0.5
            ' X is scaled by the width factor as well as the distance, and Y by the distance only.
            ' With distance 20, scale 1 and width 0.5 (an oval at factor 1), the factor is 10
            ' across and 20 along the shape.
            MyMatrix.Scale(MyDistance * MyWidthScaleFactor, MyDistance)
            MyMatrix.TransformPoints(GeneralShape)

            'This is scaling of second control points - usually whole number i.e. 1,2,3
            Dim MyMatrix2 As New Matrix
            ' A copy is made so the secondary scale does not alter GeneralShape until the
            ' selection below decides which points to take from it.
            Dim GeneralShapeScaled() As PointF = CopyClass(GeneralShape)
            Dim ObjectSecondaryPointScale As Single = Val(MyTopForm.ObjectSecondaryPointScaleTextbox.Text)
            MyMatrix2.Scale(ObjectSecondaryPointScale, ObjectSecondaryPointScale)
            MyMatrix2.TransformPoints(GeneralShapeScaled)

            'This will calculate new centers so that vertical shape will rotate around its center
            Dim MyMatrix3 As New Matrix
            Dim OldCenterPoint As PointF
            Dim NewCenterPoint As PointF

            ' Only points typed "EndPoint" feed the two center calculations, one for the unscaled
            ' shape and one for the scaled copy.
            Dim MyListF As New List(Of PointF)
            Dim MyListF2 As New List(Of PointF)
            For x = 0 To GeneralShape.Count - 1
                If GeneralShapeTypes(x) = "EndPoint" Then
                    MyListF.Add(New PointF(GeneralShape(x).X, GeneralShape(x).Y))
                    MyListF2.Add(New PointF(GeneralShapeScaled(x).X, GeneralShapeScaled(x).Y))
                End If
            Next x
            Dim MyArray1() As PointF = MyListF.ToArray()
            OldCenterPoint = GetCenterGroupOfPoints(MyArray1)
            MyArray1 = MyListF2.ToArray()
            NewCenterPoint = GetCenterGroupOfPoints(MyArray1)

            ' The scaled copy is shifted in Y only, by the difference between the two endpoint
            ' centers, and X is left as the origin-based scale made it.
            MyMatrix3.Translate(0, NewCenterPoint.Y - OldCenterPoint.Y)

            MyMatrix3.TransformPoints(GeneralShapeScaled)

            'This is a travesty that line enpoints and control points are to be snapped togetehr.  This negates 
            For x = 0 To GeneralShape.Count - 1
                ' Selection index 0 takes the scaled endpoints and index 1 the scaled control
                ' points. Any other index keeps the shape unscaled by the secondary factor.
                If GeneralShapeTypes(x) = "EndPoint" And MyTopForm.EndpointControlPointSelection.SelectedIndex = 0 Then
                    GeneralShape(x) = New PointF(GeneralShapeScaled(x).X, GeneralShapeScaled(x).Y)
                End If
                If GeneralShapeTypes(x) = "ControlPoint" And MyTopForm.EndpointControlPointSelection.SelectedIndex = 1 Then
                    GeneralShape(x) = New PointF(GeneralShapeScaled(x).X, GeneralShapeScaled(x).Y)
                End If
            Next

            Dim MyMatrix4 As New Matrix
            ' The rotation is about (0,0) and the translation comes after it, so the base shape's
            ' origin lands exactly on Point1.
            MyMatrix4.RotateAt(SecondDegrees, New PointF(0, 0))
            MyMatrix4.TransformPoints(GeneralShape)

            Dim MyMatrix1 As New Matrix
            MyMatrix1.Translate(Point1.X, Point1.Y)
            MyMatrix1.TransformPoints(GeneralShape)

            Dim MyGraphicObject As New GraphicOject
            MyGraphicObject.PathPoints = CopyClass(GeneralShape).ToList()
            MyGraphicObject.PointTypes = CopyClass(GeneralShapeTypes).ToList()

            ' When ShapeBeingCreated is True, the paths are built into the caller's
            ' PathBeingCreated. Otherwise the current graphic's points are overwritten.
            If ShapeBeingCreated Then
                CreateSpecialObjectPaths(MyGraphicObject, PathBeingCreated)
            Else
                MyCurrentGraphObject.PathPoints.Clear()
                MyCurrentGraphObject.PointTypes.Clear()
                MyCurrentGraphObject.NodeSnaps.Clear()
                ' One NodeSnaps entry is added per path point, so NodeSnapsString must hold at
                ' least that many entries.
                For counter = 0 To MyGraphicObject.PathPoints.Count - 1
                    MyCurrentGraphObject.NodeSnaps.Add(New NodeSnapsClass(NodeSnapsString(counter), Nothing))
                Next

                MyCurrentGraphObject.PathPoints = CopyClass(MyGraphicObject.PathPoints)
                MyCurrentGraphObject.PointTypes = CopyClass(MyGraphicObject.PointTypes)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Appends an outline to the caller's path. It draws a regular polygon, or for "CreatingStar"
    ''' it alternates outer and inner radius points.
    ''' </summary>
    Sub MakeStar(ShapeType As String, XCenter As Single, YCenter As Single, NumberOfPoints As Integer, OutsideRadius As Single, InsideRadius As Single, ByRef MyGraphicPath As Drawing2D.GraphicsPath, Angle As Single)
        Dim theta As Single
        Dim Theta2 As Single
        Dim Y As PointF

        ' Five points give a step of 72 degrees, with the star's inner points placed halfway
        ' between, 36 degrees further on.
        Dim dTheta As Single = 2.0 * Math.PI / NumberOfPoints
        Angle = Angle + Math.PI

        Dim LastPoint1 As New PointF(XCenter, YCenter)
        Dim LastPoint2 As New PointF(0, 0)
        Dim FirstPass As Boolean = True
        ' The loop runs to NumberOfPoints inclusive, so the last outer point repeats the first and
        ' closes the outline. Adding PI to Angle turns the whole figure half a turn.
        For i As Integer = 0 To NumberOfPoints
            theta = i * dTheta
            Theta2 = theta + dTheta / 2

            Y = New PointF(XCenter + Math.Cos(theta - Angle) * OutsideRadius, YCenter + Math.Sin(theta - Angle) * OutsideRadius)
            If Not FirstPass Then MyGraphicPath.AddLine(LastPoint1, Y)
            LastPoint1 = New PointF(Y.X, Y.Y)
            FirstPass = False
            ' The exit at the final pass stops a star from adding an extra inner point after the
            ' outline has closed.
            If ShapeType = "CreatingStar" Then
                If i = NumberOfPoints Then Exit For
                Y = New PointF(XCenter + Math.Cos(Theta2 - Angle) * InsideRadius, YCenter + Math.Sin(Theta2 - Angle) * InsideRadius)
                If Not FirstPass Then MyGraphicPath.AddLine(LastPoint1, Y)
                LastPoint1 = New PointF(Y.X, Y.Y)
                FirstPass = False
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Draws the points placed so far plus a dashed rubber-band segment to the mouse, all in screen
    ''' coordinates.
    ''' </summary>
    Sub DrawStartPathBeingCreated(Graphic As GraphicOject, OffScreenGraphics As Graphics, section As Boolean)

        If Not PlayingMovieNow Then
            Try
                Using PathMatrix As New Matrix
                ' Because the Matrix prepends operations, scaling is applied before translation.
                ' With zoom 2 and start (100,50), the point (10,10) draws at (120,70).
                PathMatrix.Translate(CanvasStartX, CanvasStartY)
                PathMatrix.Scale(CurrentZoomValue, CurrentZoomValue)
                Using MyPath As New Drawing2D.GraphicsPath
                If Graphic.PathPoints.Count > 1 Then
                    For x = 0 To Graphic.PathPoints.Count - 2
                        MyPath.AddLine(Graphic.PathPoints(x), Graphic.PathPoints(x + 1))
                    Next
                End If

                ' An empty PathPoints list makes this index -1, which throws. The Catch swallows
                ' it, so nothing is drawn.
                MyPath.AddLine(Graphic.PathPoints(Graphic.PathPoints.Count - 1), CurrentTransformedMousePoint)

                MyPath.Transform(PathMatrix)
                ' These settings stay on the shared CreationPen after the call returns.
                CreationPen.DashStyle = Drawing2D.DashStyle.Dash
                CreationPen.EndCap = LineCap.DiamondAnchor
                OffScreenGraphics.DrawPath(CreationPen, MyPath)
                End Using
                End Using
            Catch ex As Exception

            End Try
        End If

    End Sub

    ''' <summary>
    ''' Marks "Object" graphics for rebuilding. For "ObjectPattern" graphics it first reloads the
    ''' child graphics of every child linked to a file. Other types are left alone.
    ''' </summary>
    Sub UpdateObjectsNow(ByVal SaveToUndoBuffer As Boolean)
        Dim TempGraphic As GraphicOject
        For Each TempGraphic In MyGraphicObjects
            If TempGraphic.TypeOfStichLine = "Object" Then
                TempGraphic.PathNeedsUpdate = True
                TempGraphic.StitchesNeedUpdate = True
            End If
            If TempGraphic.TypeOfStichLine = "ObjectPattern" Then
                For Each MyOBJ As GraphicOject In TempGraphic.ChildGraphic
                    ' There is no Try here, so a file that cannot be opened or read raises to the
                    ' caller, and the remaining graphics are not flagged.
                    If MyOBJ.LinkObjectToFileName Then
                        Using stream As FileStream = New FileStream(MyOBJ.LinkObjectFileName, FileMode.Open, FileAccess.Read)
                        Dim formatter As BinaryFormatter = New BinaryFormatter() With {.Binder = New DesignFileBinder}
                        Dim MyCollection As List(Of GraphicOject) = formatter.Deserialize(stream)
                        ' Only the first graphic in the saved list supplies the new children.
                        MyOBJ.ChildGraphic = CopyClass(MyCollection(0).ChildGraphic)
                        End Using
                        MyOBJ.PathNeedsUpdate = True
                        MyOBJ.StitchesNeedUpdate = True
                    End If
                Next
                TempGraphic.PathNeedsUpdate = True
                TempGraphic.StitchesNeedUpdate = True
            End If
        Next
        ' The same flag is passed for both arguments, so one Boolean controls whether any undo
        ' update happens.
        UpdateUndoBuffer(SaveToUndoBuffer, SaveToUndoBuffer)
    End Sub
    ''' <summary>
    ''' Draws the dashed connection from the end of the previous graphic's stitches through the new
    ''' points and the mouse to the start of the next graphic's stitches.
    ''' </summary>
    Sub DrawStartPathBeingCreated(Graphic As GraphicOject, OffScreenGraphics As Graphics, FromGraphicId As Integer, ToGraphicID As Integer)

        If Not PlayingMovieNow Then
            Try
                Using PathMatrix As New Matrix
                PathMatrix.Translate(CanvasStartX, CanvasStartY)
                PathMatrix.Scale(CurrentZoomValue, CurrentZoomValue)
                Using MyPath As New Drawing2D.GraphicsPath
                If Graphic.PathPoints.Count > 0 Then
                    ' A FromGraphicId of -1 means there is no previous graphic, so the line starts
                    ' at the canvas origin.
                    If FromGraphicId = -1 Then
                        MyPath.AddLine(New PointF(0, 0), Graphic.PathPoints(0))
                    Else
                        MyPath.AddLine(MyGraphicObjects(FromGraphicId).StichLinePoints(MyGraphicObjects(FromGraphicId).StichLinePoints.Count - 1), Graphic.PathPoints(0))
                    End If
                    For x = 0 To Graphic.PathPoints.Count - 2
                        MyPath.AddLine(Graphic.PathPoints(x), Graphic.PathPoints(x + 1))
                    Next
                    MyPath.AddLine(Graphic.PathPoints(Graphic.PathPoints.Count - 1), CurrentTransformedMousePoint)
                    ' ToGraphicID is always indexed, and its graphic must have at least one stitch
                    ' point.
                    MyPath.AddLine(CurrentTransformedMousePoint, MyGraphicObjects(ToGraphicID).StichLinePoints(0))
                Else
                    If FromGraphicId = -1 Then
                        MyPath.AddLine(New PointF(0, 0), CurrentTransformedMousePoint)
                    Else
                        MyPath.AddLine(MyGraphicObjects(FromGraphicId).StichLinePoints(MyGraphicObjects(FromGraphicId).StichLinePoints.Count - 1), CurrentTransformedMousePoint)
                    End If
                    MyPath.AddLine(CurrentTransformedMousePoint, MyGraphicObjects(ToGraphicID).StichLinePoints(0))
                End If
                MyPath.Transform(PathMatrix)
                CreationPen.DashStyle = Drawing2D.DashStyle.Dash
                CreationPen.EndCap = LineCap.DiamondAnchor
                OffScreenGraphics.DrawPath(CreationPen, MyPath)
                End Using
                End Using
            Catch ex As Exception

            End Try
        End If

    End Sub

    ''' <summary>
    ''' Previews only a straight line from the first placed point to the mouse. Any later points are
    ''' ignored.
    ''' </summary>
    Sub DrawStartPathBeingCreatedEq(Graphic As GraphicOject, OffScreenGraphics As Graphics)

        If Not PlayingMovieNow Then
            Try
                Using PathMatrix As New Matrix
                PathMatrix.Translate(CanvasStartX, CanvasStartY)
                PathMatrix.Scale(CurrentZoomValue, CurrentZoomValue)
                Using MyPath As New Drawing2D.GraphicsPath
                ' With no points placed, the path stays empty, and drawing it shows nothing.
                If Graphic.PathPoints.Count > 0 Then
                    MyPath.AddLine(Graphic.PathPoints(0), CurrentTransformedMousePoint)
                End If
                MyPath.Transform(PathMatrix)
                CreationPen.DashStyle = Drawing2D.DashStyle.Dash
                CreationPen.EndCap = LineCap.DiamondAnchor
                OffScreenGraphics.DrawPath(CreationPen, MyPath)
                End Using
                End Using
            Catch ex As Exception

            End Try
        End If

    End Sub



End Class
