Imports EmbroideryWare.PaisleyLine
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Threading
Imports Microsoft.Win32
Imports EmbroideryWare.PantographLines
Imports System.Math
Imports System.Drawing.Printing
Imports System.Drawing.Imaging
Imports EmbroideryWare.PathFollows
Imports EmbroideryWare
Imports SettingsListControl.SettingsListControl
Imports RalnoFen.StartUp
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ToolBar
Imports System.Security.Cryptography
Imports EmbroideryWare.TemplateFilling
Imports EmbroideryWareColorStatistics

Partial Public Class CanvasControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Renders the stitch line into a new bitmap handed back through ThumbNailBitMap, sized 1.2
    ''' times the path bounds with at least 1 pixel per side.
    ''' </summary>
    Public Sub DrawPhotoRealisticPath(ByRef Graphic As GraphicOject, ByRef ThumbNailBitMap As Bitmap, Photorealistic As Boolean)

        ' Any exception is swallowed, so the caller can be left with no bitmap or a partly drawn
        ' one.
        Try
            Dim GP As New GraphicsPath
            ' Joins each point to the next; with fewer than two points the path stays empty and
            ' the bitmap ends up 1 by 1.
            For i As Integer = 0 To Graphic.StichLinePoints.Count - 2
                GP.AddLine(Graphic.StichLinePoints(i), Graphic.StichLinePoints(i + 1))
            Next

            Dim boundsofpath As New RectangleF
            boundsofpath = GP.GetBounds
            ThumbNailBitMap = New Bitmap(Math.Max(1, CInt(1.2 * boundsofpath.Width)), Math.Max(1, CInt(1.2 * boundsofpath.Height)))
            Dim GR As Graphics = Graphics.FromImage(ThumbNailBitMap)
            GR.SmoothingMode = Drawing2D.SmoothingMode.None
            GR.Clear(BackColor)
            Dim mat As New Drawing2D.Matrix
            ' Shifts the path so its bounds start 10% of width and height in, centering it in the
            ' 20% larger bitmap. Example: bounds at (200,300) of size 100 by 50 give a 120 by 60
            ' bitmap and a shift of (-190,-295), so the left edge lands at x 10.
            mat.Translate(-boundsofpath.Left + 0.1 * boundsofpath.Width, -boundsofpath.Top + 0.1 * boundsofpath.Height)
            GP.Transform(mat)
            Dim MyPen As New Pen(Color.Black, 1)
            Dim DebugI As Int32 = GetTickCount()

            If Photorealistic = False Then
                GR.DrawPath(MyPen, GP)
            Else

                Dim MyLinearGradientBrush As LinearGradientBrush

                Dim Pt1 As New PointF
                ' The dark shade keeps 20% of each channel, so R 200 becomes 40, with alpha forced
                ' to 255.
                Dim DarkerColor As Color = Color.FromArgb(255, CInt((Graphic.Color.R * 20) / 100), CInt((Graphic.Color.G * 20) / 100), CInt((Graphic.Color.B * 20) / 100))
                ' The blend runs dark, full color at the midpoint, then dark again along each
                ' segment, so every stitch is bright in the middle and darker at both ends.
                Dim cb As ColorBlend = New ColorBlend()
                cb = New ColorBlend(3)
                cb.Colors(0) = DarkerColor
                cb.Colors(1) = Graphic.Color
                cb.Colors(2) = DarkerColor
                cb.Positions(0) = 0.0F
                cb.Positions(1) = 0.5F
                cb.Positions(2) = 1.0F
                ' PlayingMovieNow stays True for the whole segment loop and is reset after it.
                PlayingMovieNow = True
                Dim Pt2 As New PointF

                For i As Integer = 0 To GP.PathData.Points.Count - 2
                    Dim Point1 As New PointF(GP.PathData.Points(i).X, GP.PathData.Points(i).Y)
                    Dim Point2 As New PointF(GP.PathData.Points(i + 1).X, GP.PathData.Points(i + 1).Y)
                    Pt1 = New PointF(Point1.X, Point1.Y)
                    Pt2 = New PointF(Point2.X, Point2.Y)
                    ' Zero-length segments are skipped, since a gradient brush needs two distinct
                    ' points.
                    If Point1 <> Point2 Then
                        Try
                            MyLinearGradientBrush = New LinearGradientBrush(Pt1, Pt2, Color.Black, Color.Black)
                            MyLinearGradientBrush.InterpolationColors = cb
                            MyPen.Dispose()
                            ' Pen width follows the zoom, 6 pixels at zoom 1. A new pen is built
                            ' for each segment because the gradient axis changes with every
                            ' segment.
                            MyPen = New Pen(MyLinearGradientBrush, 6 * CurrentZoomValue)
                            MyLinearGradientBrush.Dispose()

                            GR.DrawLine(MyPen, Pt1, Pt2)

                        Catch ex As Exception
                            ' A failed segment is skipped after a 100 ms pause, and drawing goes
                            ' on with the next one.
                            Thread.Sleep(100)
                        End Try

                    End If

                Next
                PlayingMovieNow = False

            End If
            MyPen.Dispose()
            GR.Dispose()
            GP.Dispose()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Acts only on the first object whose FillState is "Manual" and whose TypeOfStichLine is
    ''' "FillPattern", then redraws and returns, so later matching objects wait for another call.
    ''' </summary>
    Public Sub UpdateFillObjectPoints()

        For i = 0 To MyGraphicObjects.Count - 1
            If MyGraphicObjects(i).FillState = "Manual" And MyGraphicObjects(i).TypeOfStichLine = "FillPattern" Then
                Dim OriginalGraphic As EmbroideryWare.GraphicOject
                ' The copy keeps the old points readable after the live list is cleared below.
                OriginalGraphic = CopyClasses.CopyClass(MyGraphicObjects(i))
                MyGraphicObjects(i).StichObjectPoints.Clear()
                MyGraphicObjects(i).FillState = "Manual"
                MyGraphicObjects(i).PathNeedsUpdate = True
                MyGraphicObjects(i).StitchesNeedUpdate = True
                For j As Integer = 0 To OriginalGraphic.StichObjectPoints.Count - 1
                    ' Keeps only points with X below ProgWidth and Y below ProgHeight, so with
                    ' ProgWidth 100 a point at (120, 40) is dropped. No lower bound is checked.
                    If OriginalGraphic.StichObjectPoints(j).X < OriginalGraphic.ProgWidth And OriginalGraphic.StichObjectPoints(j).Y < OriginalGraphic.ProgHeight Then
                        MyGraphicObjects(i).StichObjectPoints.Add(New PointF(OriginalGraphic.StichObjectPoints(j).X, OriginalGraphic.StichObjectPoints(j).Y))
                    End If
                Next
                RedrawObjectsOnTheCanvas(False)
                Exit Sub
            End If
        Next

    End Sub


    ''' <summary>
    ''' Sets TextStartOffset to the smallest and TextEndOffset to the largest X over every stitch
    ''' point of every child, each rounded by CInt. Example: X values 12.4, 80.6 and 35 give start
    ''' 12 and end 81.
    ''' </summary>
    Public Sub SetMaxEndOffset(ByRef MyGraphic As GraphicOject)
        Try
            ' Both offsets are seeded from the first child's first point; if that point does not
            ' exist the exception is caught and neither offset changes.
            MyGraphic.TextEndOffset = CInt(MyGraphic.ChildGraphic(0).StichLinePoints(0).X)
            MyGraphic.TextStartOffset = CInt(MyGraphic.ChildGraphic(0).StichLinePoints(0).X)
            For i = 0 To MyGraphic.ChildGraphic.Count - 1
                Dim Temp As EmbroideryWare.GraphicOject = MyGraphic.ChildGraphic(i)
                For k = 0 To Temp.StichLinePoints.Count - 1
                    If MyGraphic.TextEndOffset < Temp.StichLinePoints(k).X Then
                        MyGraphic.TextEndOffset = CInt(Temp.StichLinePoints(k).X)
                    End If

                    If MyGraphic.TextStartOffset > Temp.StichLinePoints(k).X Then
                        MyGraphic.TextStartOffset = CInt(Temp.StichLinePoints(k).X)
                    End If
                Next
            Next

        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Unlike SetMaxEndOffset, this takes the first point of the first child and the last point of
    ''' the last child instead of scanning for extremes, so the offsets follow stroke order.
    ''' </summary>
    Public Sub SetMaxEndOffsetCursive(ByRef MyGraphic As GraphicOject)
        Try
            Dim Temp As EmbroideryWare.GraphicOject

            Dim childindex As Int32 = MyGraphic.ChildGraphic.Count - 1
            Dim IndexOfEndPoint As Int32 = MyGraphic.ChildGraphic(childindex).StichLinePoints.Count - 1

            MyGraphic.TextStartOffset = CInt(MyGraphic.ChildGraphic(0).StichLinePoints(0).X)
            MyGraphic.TextEndOffset = CInt(MyGraphic.ChildGraphic(childindex).StichLinePoints(IndexOfEndPoint).X)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Any failure opening or deserializing the file returns False without a message.
    ''' </summary>
    Public Function LetteringPermitted(LetteringFilename As String) As Boolean
        LetteringPermitted = False
        Try
            Dim fS As New FileStream(LetteringFilename, FileMode.Open, FileAccess.Read)
            Dim bF As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()

            Dim CopiedElements As New List(Of EmbroideryWare.GraphicOject)
            ' Only a List(Of GraphicOject) is accepted; any other stored type fails the CType and
            ' returns False.
            CopiedElements = CType(bF.Deserialize(fS), List(Of EmbroideryWare.GraphicOject))
            Call CopyClasses.DeleteSerializedElements(CopiedElements)
            LetteringPermitted = LetteringPermitted(CopiedElements)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Shows the license notice and returns False as soon as an object whose LetterID is a single
    ''' space has a non-empty EmbroiderySetCreater different from StartUp.EmailAddress. An empty
    ''' creator passes, and an empty list returns True.
    ''' </summary>
    Public Function LetteringPermitted(ByRef LetteringGraphicObjects As List(Of EmbroideryWare.GraphicOject)) As Boolean
        LetteringPermitted = False
        Try
            For Each graphic In LetteringGraphicObjects
                If graphic.LetterID = " " Then
                    If graphic.EmbroiderySetCreater = "" Then
                    ElseIf graphic.EmbroiderySetCreater <> "" And graphic.EmbroiderySetCreater <> StartUp.EmailAddress Then
                        MsgBox(My.Resources.LetteringLicenseNotice)
                        LetteringPermitted = False
                        Exit Function

                    End If

                End If

            Next
            LetteringPermitted = True

        Catch ex As Exception

        End Try

    End Function
    ''' <summary>
    ''' Stamps StartUp.EmailAddress as creator on only the first child whose LetterID is a single
    ''' space, the same marker that LetteringPermitted checks.
    ''' </summary>
    Public Sub setEmbroiderySetCreater(ByRef graphic As EmbroideryWare.GraphicOject)

        Try
            For Each childgraphics In graphic.ChildGraphic
                If childgraphics.LetterID = " " Then
                    childgraphics.EmbroiderySetCreater = StartUp.EmailAddress

                    Exit For
                End If
            Next
        Catch ex As Exception
        End Try

    End Sub

End Class
