Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports EmbroideryWare

''' <summary>
''' Turns text in an installed font into outline graphics. GraphicsPath.AddString gives the glyph
''' outlines; each closed figure of that path becomes one closed graphic whose points are stored
''' the way the program draws them (PathFunctions.DrawPathPoint): a line point is an "EndPoint",
''' a cubic Bezier is "ControlPoint", "ControlPoint", "EndPoint". The graphics of one text share a
''' group and are centred on the canvas origin.
''' </summary>
Public Class TextForm

    Private Sub TextForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If FontComboBox.Items.Count = 0 Then
            Using MyFonts As New InstalledFontCollection
                For Each MyFamily As FontFamily In MyFonts.Families
                    FontComboBox.Items.Add(MyFamily.Name)
                Next
            End Using
        End If
        If FontComboBox.SelectedIndex = -1 Then
            FontComboBox.SelectedIndex = FontComboBox.FindStringExact(FontFamily.GenericSansSerif.Name)
            If FontComboBox.SelectedIndex = -1 And FontComboBox.Items.Count > 0 Then FontComboBox.SelectedIndex = 0
        End If
        TextTextBox.Select()
    End Sub

    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click
        Dim MyDoc As MyDocument = CType(StartUp.MyTopForm.ActiveMdiChild, MyDocument)
        If IsNothing(MyDoc) Then Exit Sub
        If TextTextBox.Text = "" Or FontComboBox.Text = "" Then Exit Sub

        Dim MyStyle As FontStyle = FontStyle.Regular
        If BoldCheckBox.Checked Then MyStyle = MyStyle Or FontStyle.Bold
        If ItalicCheckBox.Checked Then MyStyle = MyStyle Or FontStyle.Italic

        Dim FigurePoints As New List(Of List(Of PointF))
        Dim FigureTypes As New List(Of List(Of String))
        ' The height box is in millimetres; the canvas works in tenths of a millimetre.
        Try
            Using MyFamily As New FontFamily(FontComboBox.Text)
                TextToFigures(TextTextBox.Text, MyFamily, MyStyle, CSng(HeightNumericUpDown.Value) * 10, FigurePoints, FigureTypes)
            End Using
        Catch ex As Exception
            MsgBox("The font " & FontComboBox.Text & " cannot be used: " & ex.Message)
            Exit Sub
        End Try
        If FigurePoints.Count = 0 Then Exit Sub

        Dim MyCanvasControl As CanvasControl = MyDoc.MyCanvasControl
        Dim MyGroupGUID As Guid = Guid.NewGuid()
        For i = 0 To FigurePoints.Count - 1
            MyCanvasControl.CurrentMode = "Creating"
            MyCanvasControl.MyCurrentGraphObject = GraphicFunctions.CreateNewGraphObject()
            For j = 0 To FigurePoints(i).Count - 1
                MyCanvasControl.MyCurrentGraphObject.PathPoints.Add(FigurePoints(i)(j))
                MyCanvasControl.MyCurrentGraphObject.PointTypes.Add(FigureTypes(i)(j))
                MyCanvasControl.MyCurrentGraphObject.NodeSnaps.Add(New NodeSnapsClass)
            Next
            MyCanvasControl.MyCurrentGraphObject.Closed = True
            MyCanvasControl.MyCurrentGraphObject.GroupGUID = MyGroupGUID
            MyCanvasControl.MyCurrentGraphObject.PathNeedsUpdate = True
            MyCanvasControl.MyCurrentGraphObject.StitchesNeedUpdate = True
            StartUp.MyTopForm.DoneDrawingAddGraphicToList(MyCanvasControl, False, True, False)
        Next
        MyCanvasControl.UpdateUndoBuffer(True, True)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub CloseButton_Click(sender As Object, e As EventArgs) Handles CloseButton.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Fills FigurePoints and FigureTypes with one entry per figure of the text's outline, Height
    ''' high and centred on (0, 0). Every figure starts and ends with an "EndPoint" at the same place, so it is
    ''' closed.
    ''' </summary>
    Public Shared Sub TextToFigures(MyText As String, MyFamily As FontFamily, MyStyle As FontStyle, Height As Single, ByRef FigurePoints As List(Of List(Of PointF)), ByRef FigureTypes As List(Of List(Of String)))
        FigurePoints = New List(Of List(Of PointF))
        FigureTypes = New List(Of List(Of String))
        Using MyPath As New GraphicsPath
            MyPath.AddString(MyText, MyFamily, CInt(MyStyle), Height, New PointF(0, 0), StringFormat.GenericDefault)
            If MyPath.PointCount = 0 Then Exit Sub
            Dim Bounds As RectangleF = MyPath.GetBounds()
            ' AddString takes the em size; the outline is scaled so the text is Height high.
            Using MyMatrix As New Matrix
                MyMatrix.Scale(Height / Bounds.Height, Height / Bounds.Height)
                MyMatrix.Translate(-(Bounds.Left + Bounds.Width / 2), -(Bounds.Top + Bounds.Height / 2))
                MyPath.Transform(MyMatrix)
            End Using

            Dim Points() As PointF = MyPath.PathPoints
            Dim Types() As Byte = MyPath.PathTypes
            Dim BezierCount As Integer = 0
            For i = 0 To Points.Length - 1
                Dim PointType As Integer = Types(i) And CInt(PathPointType.PathTypeMask)
                If PointType = CInt(PathPointType.Start) Then
                    FigurePoints.Add(New List(Of PointF))
                    FigureTypes.Add(New List(Of String))
                    FigurePoints.Last.Add(Points(i))
                    FigureTypes.Last.Add("EndPoint")
                    BezierCount = 0
                ElseIf PointType = CInt(PathPointType.Bezier) Then
                    ' Bezier points come in threes: two control points, then the end point.
                    BezierCount += 1
                    FigurePoints.Last.Add(Points(i))
                    If BezierCount Mod 3 = 0 Then
                        FigureTypes.Last.Add("EndPoint")
                    Else
                        FigureTypes.Last.Add("ControlPoint")
                    End If
                Else
                    BezierCount = 0
                    FigurePoints.Last.Add(Points(i))
                    FigureTypes.Last.Add("EndPoint")
                End If
            Next

            ' Every glyph figure is closed: a closing line back to the first point is added where
            ' the figure does not already end there.
            For i = 0 To FigurePoints.Count - 1
                If FigurePoints(i).Last <> FigurePoints(i)(0) Then
                    FigurePoints(i).Add(FigurePoints(i)(0))
                    FigureTypes(i).Add("EndPoint")
                End If
            Next
        End Using
    End Sub
End Class
