Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports EmbroideryWare

Partial Public Class CanvasControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Set by an Undo that had nothing left to undo. The Redo that follows then only gives back
    ''' the same state instead of stepping forward, so Undo followed by Redo (SpillOut) always
    ''' ends on the last committed state.
    ''' </summary>
    Private UndoFoundNothingToUndo As Boolean = False

#Region "Commit, undo and redo"

    ''' <summary>
    ''' The commit call after an edit. Callers flag what they changed (SetGraphicUpdateFlags, or
    ''' PathNeedsUpdate/StitchesNeedUpdate by hand), then call this. It renumbers the IDs to the
    ''' list order (callers sort first), rebuilds the flagged graphics, records an undo snapshot
    ''' of the whole design when SaveToUndoBuffer is True (not while Options, Undos Off is
    ''' checked), marks the document as changed and redraws. UpdateAll is for structural edits:
    ''' the grid, the cached layer of unselected graphics and the thumbnail rows are redrawn too.
    ''' Passing False for SaveToUndoBuffer still rebuilds and redraws; the undo step is then left
    ''' to the caller.
    ''' </summary>
    Public Sub UpdateUndoBuffer(Optional ByVal SaveToUndoBuffer As Boolean = True, Optional ByVal UpdateAll As Boolean = False)
        ' IDs are one-based positions in the list. Reordering code gives IDs such as 2.01 or
        ' 3.1 and sorts, and code such as CInt(ID - 1) relies on whole numbers again afterwards.
        For i As Integer = 0 To MyGraphicObjects.Count - 1
            MyGraphicObjects(i).ID = i + 1
        Next

        Dim RebuiltAnUnselectedGraphic As Boolean = RebuildFlaggedGraphics()

        If SaveToUndoBuffer = True And UndosAreOff() = False Then
            RecordUndoSnapshot()
        End If

        If Not IsNothing(MyLocalCurrentDocument) Then
            ' Anything but "Saved" shows the not-saved icon; callers that have just opened or
            ' created a document set "Saved" again right after this call.
            MyLocalCurrentDocument.DocumentStatus = "Modified"
        End If

        Dim RedrawBoth As Boolean = UpdateAll Or RebuiltAnUnselectedGraphic
        If UpdateAll Then UpdateGrid = True
        Try
            ' Added or removed graphics change the thumbnail rows, which only the full redraw
            ' sets up.
            If Not IsNothing(MyLocalCurrentDocument) AndAlso MyLocalCurrentDocument.GraphicObjectThumbnailGrid.RowCount <> MyGraphicObjects.Count Then RedrawBoth = True
        Catch ex As Exception
        End Try
        RedrawObjectsOnTheCanvas(RedrawBoth)
    End Sub

    ''' <summary>
    ''' Regenerates every graphic whose flags are set, through DrawPathAlreadyCreated with no
    ''' Graphics to draw on, so the paths, stitches and thumbnails are rebuilt even for graphics
    ''' the next redraw would not reach. The stitch paths are left flagged for that redraw. When
    ''' DoubleUpdate is set (SetDoubleUpdate, for satins, fills and patterns) the same graphics
    ''' are rebuilt a second time and DoubleUpdate is cleared. Returns True when an unselected
    ''' graphic was rebuilt, since the cached layer then has to be drawn again.
    ''' </summary>
    Private Function RebuildFlaggedGraphics() As Boolean
        Dim RebuiltAnUnselectedGraphic As Boolean = False
        Dim FlaggedGraphics As New List(Of Integer)
        Dim DrawHandles As Boolean = False
        Try
            DrawHandles = MyTopForm.CurveHandlesMenu.Checked
        Catch ex As Exception
        End Try

        For i As Integer = 0 To MyGraphicObjects.Count - 1
            If IsFlaggedForUpdate(MyGraphicObjects(i)) Then
                FlaggedGraphics.Add(i)
                If MyGraphicObjects(i).Selected = False And MyGraphicObjects(i).Hide = False Then RebuiltAnUnselectedGraphic = True
            End If
        Next

        Dim Passes As Integer = 1
        If DoubleUpdate Then Passes = 2
        For Pass As Integer = 1 To Passes
            For Each Index As Integer In FlaggedGraphics
                Dim Graphic As GraphicOject = MyGraphicObjects(Index)
                If Pass = 2 Then
                    Graphic.PathNeedsUpdate = True
                    Graphic.StitchesNeedUpdate = True
                End If
                Dim PreviousGraphic As GraphicOject = Nothing
                If Index > 0 Then PreviousGraphic = MyGraphicObjects(Index - 1)
                ' The same handle setting as the redraw uses, so the handle paths built here are
                ' the ones that get drawn.
                DrawPathAlreadyCreated(Graphic, PreviousGraphic, Nothing, Graphic.Selected And DrawHandles)
            Next
        Next
        DoubleUpdate = False
        Return RebuiltAnUnselectedGraphic
    End Function

    Private Function IsFlaggedForUpdate(ByVal Graphic As GraphicOject) As Boolean
        If Graphic.PathNeedsUpdate Or Graphic.StitchesNeedUpdate Or Graphic.ThumbnailNeedsUpdate Then Return True
        ' Lettering sets and object groups are rebuilt child by child.
        For Each Child As GraphicOject In Graphic.ChildGraphic
            If IsFlaggedForUpdate(Child) Then Return True
        Next
        Return False
    End Function

    Private Function UndosAreOff() As Boolean
        Return Not IsNothing(MyTopForm) AndAlso MyTopForm.UndosOffMenu.Checked
    End Function

    ''' <summary>
    ''' MyUndoBuffer holds the committed states of the design, oldest first, each the whole
    ''' graphics list serialized with BinaryFormatter (as a document is saved) and kept as a
    ''' Base64 string. UndoRedoIndex counts the states in force: 0 is the empty design every
    ''' document starts from, k is MyUndoBuffer(k - 1). A new snapshot drops the states that had
    ''' been undone, so they can no longer be redone.
    ''' </summary>
    Private Sub RecordUndoSnapshot()
        Try
            ArchiveDesign()
            For Each Graphic As GraphicOject In MyGraphicObjects
                Graphic.AddToUndoBuffer = False
            Next
            Dim Snapshot As String = SerializeGraphics(MyGraphicObjects)
            If UndoRedoIndex > MyUndoBuffer.Count Then UndoRedoIndex = MyUndoBuffer.Count
            If UndoRedoIndex < MyUndoBuffer.Count Then MyUndoBuffer.RemoveRange(UndoRedoIndex, MyUndoBuffer.Count - UndoRedoIndex)
            MyUndoBuffer.Add(Snapshot)
            UndoRedoIndex = MyUndoBuffer.Count
            UndoFoundNothingToUndo = False
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Writes the committed design into ArchivedFiles, which File, Open Archived File lists, as
    ''' the document's name and the start of its DocumentGUID. MySavingBufferClass is given the
    ''' whole design each time, since Undo, Redo and the ordering commands replace or renumber
    ''' graphics without flagging them (AddToUndoBuffer), so no graphic is left to replace.
    ''' </summary>
    Private Sub ArchiveDesign()
        If IsNothing(MyLocalCurrentDocument) Or MyGraphicObjects.Count = 0 Then Exit Sub
        MySavingBufferClass.GraphicObjects = CopyClasses.CopyClass(MyGraphicObjects)
        Dim ArchiveFileName As String = StartUp.CommonApplicationDataFolderLocation & "\ArchivedFiles\" &
            Path.GetFileNameWithoutExtension(Replace(MyLocalCurrentDocument.Text, "\", "/")) & " " & MyLocalCurrentDocument.DocumentGUID.ToString.Substring(0, 8) & ".stich"
        MySavingBufferClass.Save(New List(Of GraphicOject), ArchiveFileName)
    End Sub

    Private Function SerializeGraphics(ByVal Graphics As List(Of GraphicOject)) As String
        Using MyStream As New MemoryStream
            Dim MyFormatter As New BinaryFormatter
            MyFormatter.Serialize(MyStream, Graphics)
            Return Convert.ToBase64String(MyStream.ToArray())
        End Using
    End Function

    Private Function DeserializeGraphics(ByVal Snapshot As String) As List(Of GraphicOject)
        Using MyStream As New MemoryStream(Convert.FromBase64String(Snapshot))
            Dim MyFormatter As New BinaryFormatter
            Return CType(MyFormatter.Deserialize(MyStream), List(Of GraphicOject))
        End Using
    End Function

    ''' <summary>
    ''' Steps back one committed state and puts it in the document. With nothing left to undo it
    ''' puts the current state back (which throws away an edit not yet committed), and the next
    ''' Redo does the same instead of stepping forward. Does nothing while Undos Off is checked,
    ''' since the states recorded before then are out of date.
    ''' </summary>
    Public Sub UndoOperation()
        If UndosAreOff() Then Exit Sub
        If UndoRedoIndex > MyUndoBuffer.Count Then UndoRedoIndex = MyUndoBuffer.Count
        If UndoRedoIndex > 0 Then
            UndoRedoIndex -= 1
            UndoFoundNothingToUndo = False
            RestoreUndoState(UndoRedoIndex)
        Else
            UndoFoundNothingToUndo = True
            If MyUndoBuffer.Count > 0 Then RestoreUndoState(0)
        End If
    End Sub

    ''' <summary>
    ''' Steps forward one state that Undo went back from. Right after an Undo that found nothing
    ''' to undo it only puts the current state back, so Undo then Redo always ends on the last
    ''' committed state.
    ''' </summary>
    Public Sub RedoOperation()
        If UndosAreOff() Then Exit Sub
        If UndoRedoIndex > MyUndoBuffer.Count Then UndoRedoIndex = MyUndoBuffer.Count
        If UndoFoundNothingToUndo Then
            UndoFoundNothingToUndo = False
            If MyUndoBuffer.Count > 0 Then RestoreUndoState(UndoRedoIndex)
        ElseIf UndoRedoIndex < MyUndoBuffer.Count Then
            UndoRedoIndex += 1
            RestoreUndoState(UndoRedoIndex)
        End If
    End Sub

    ''' <summary>
    ''' Replaces the document's graphics with state Index (0 = empty design). The list object
    ''' itself is kept, so whatever holds MyGraphicObjects sees the restored graphics. The runtime
    ''' paths are recreated and flagged for rebuilding; the stitches come back as they were saved.
    ''' </summary>
    Private Sub RestoreUndoState(ByVal Index As Integer)
        Try
            Dim RestoredGraphics As List(Of GraphicOject)
            If Index = 0 Then
                RestoredGraphics = New List(Of GraphicOject)
            Else
                RestoredGraphics = DeserializeGraphics(MyUndoBuffer(Index - 1))
            End If
            For Each Graphic As GraphicOject In RestoredGraphics
                PrepareRestoredGraphic(Graphic)
            Next
            MyGraphicObjects.Clear()
            MyGraphicObjects.AddRange(RestoredGraphics)
            If Not IsNothing(MyLocalCurrentDocument) Then MyLocalCurrentDocument.DocumentStatus = "Modified"
            UpdateGrid = True
            RedrawObjectsOnTheCanvas(True)
            UpdatePropertyGrid()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub PrepareRestoredGraphic(ByVal Graphic As GraphicOject)
        Graphic.InitializeNonSerialiableComponents()
        If IsNothing(Graphic.ChildGraphic) Then Graphic.ChildGraphic = New List(Of GraphicOject)
        Graphic.PathNeedsUpdate = True
        Graphic.StitchesPathNeedUpdate = True
        Graphic.ThumbnailNeedsUpdate = True
        For Each Child As GraphicOject In Graphic.ChildGraphic
            PrepareRestoredGraphic(Child)
        Next
    End Sub

#End Region

#Region "Update flags and redraw"

    ''' <summary>
    ''' Marks a graphic (and its children) for rebuilding by the next UpdateUndoBuffer or redraw,
    ''' and for the next undo snapshot. Satins, fills and patterns also set DoubleUpdate.
    ''' </summary>
    Public Sub SetGraphicUpdateFlags(ByVal Graphic As GraphicOject)
        FlagGraphicForUpdate(Graphic)
        SetDoubleUpdate(Graphic)
    End Sub

    Public Sub SetGraphicUpdateFlags(ByVal GraphicIndex As Integer)
        FlagGraphicForUpdate(MyGraphicObjects(GraphicIndex))
        SetDoubleUpdate(GraphicIndex)
    End Sub

    Private Sub FlagGraphicForUpdate(ByVal Graphic As GraphicOject)
        Graphic.PathNeedsUpdate = True
        Graphic.StitchesNeedUpdate = True
        Graphic.StitchesPathNeedUpdate = True
        Graphic.ThumbnailNeedsUpdate = True
        Graphic.AddToUndoBuffer = True
        For Each Child As GraphicOject In Graphic.ChildGraphic
            FlagGraphicForUpdate(Child)
        Next
    End Sub

    ''' <summary>
    ''' Redraw after a change of view only (zoom, pan, selection, hiding, display options). The
    ''' screen paths of every graphic and the grid are rebuilt for the current zoom and canvas
    ''' start, but stitches are not regenerated, and nothing goes to the undo buffer.
    ''' </summary>
    Public Sub UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
        For Each Graphic As GraphicOject In MyGraphicObjects
            FlagPathForUpdate(Graphic)
        Next
        ' A shape still being drawn is not in the list yet.
        If Not IsNothing(MyCurrentGraphObject) Then FlagPathForUpdate(MyCurrentGraphObject)
        UpdateGrid = True
        RedrawObjectsOnTheCanvas(True)
    End Sub

    Private Sub FlagPathForUpdate(ByVal Graphic As GraphicOject)
        Graphic.PathNeedsUpdate = True
        Graphic.StitchesPathNeedUpdate = True
        For Each Child As GraphicOject In Graphic.ChildGraphic
            FlagPathForUpdate(Child)
        Next
    End Sub

    Private Sub CanvasControl_Load(sender As Object, e As EventArgs) Handles Me.Load
        MakeSureAppSettingsAreNotZero()
        ' Builds the cached layer at the control's size, which DrawSelectedGraphics and
        ' DrawGraphicBeingCreated start from.
        UpdateGrid = True
        RedrawObjectsOnTheCanvas(True)
    End Sub

    ''' <summary>
    ''' The cached layer of unselected graphics is sized to the control, so it is built again at
    ''' the new size. MyDocument's own Resize handler then draws the selected graphics on it.
    ''' </summary>
    Private Sub CanvasControl_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        If Not IsHandleCreated Then Exit Sub
        UpdateGrid = True
        DrawUnselectedGraphics()
    End Sub

    ''' <summary>
    ''' The redraws put their picture on screen through CreateGraphics only, which is lost when the
    ''' canvas is first shown or uncovered; the last picture they drew, OffScreenBitmap, is painted
    ''' again here. While a movie or the 3D view holds the canvas, it draws its own picture.
    ''' </summary>
    Private Sub CanvasControl_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        If PlayingMovieNow Or IsNothing(OffScreenBitmap) Then Exit Sub
        e.Graphics.DrawImageUnscaled(OffScreenBitmap, 0, 0)
    End Sub

#End Region

#Region "Helpers called from the editing commands"

    ''' <summary>
    ''' Spaces the points evenly, in place, keeping their count and order: "Vertical" spaces the
    ''' Y values, "Horizontal" the X values, "All" both. The lowest and highest values stay where
    ''' they are and each point keeps its rank between them; points with the same value keep
    ''' sharing it, so a closed outline stays closed.
    ''' </summary>
    Public Sub EvenlySpacePoints(ByRef Points As List(Of PointF), ByVal Mode As String)
        Dim XValues As List(Of Single) = Points.Select(Function(p) p.X).ToList()
        Dim YValues As List(Of Single) = Points.Select(Function(p) p.Y).ToList()
        If Mode = "Horizontal" Or Mode = "All" Then XValues = SpaceValuesEvenly(XValues)
        If Mode = "Vertical" Or Mode = "All" Then YValues = SpaceValuesEvenly(YValues)
        For i As Integer = 0 To Points.Count - 1
            Points(i) = New PointF(XValues(i), YValues(i))
        Next
    End Sub

    Private Function SpaceValuesEvenly(ByVal Values As List(Of Single)) As List(Of Single)
        Dim DistinctValues As List(Of Single) = Values.Distinct().OrderBy(Function(v) v).ToList()
        If DistinctValues.Count < 3 Then Return Values
        Dim Lowest As Single = DistinctValues.First()
        Dim Spacing As Single = (DistinctValues.Last() - Lowest) / (DistinctValues.Count - 1)
        Return Values.Select(Function(v) Lowest + DistinctValues.IndexOf(v) * Spacing).ToList()
    End Function

    ''' <summary>
    ''' Scrolls the object thumbnail grid to the row of the first selected graphic.
    ''' </summary>
    Public Sub ScrollToGraphicCell()
        If IsNothing(MyLocalCurrentDocument) Then Exit Sub
        For i As Integer = 0 To MyGraphicObjects.Count - 1
            If MyGraphicObjects(i).Selected Then
                Try
                    If i < MyLocalCurrentDocument.GraphicObjectThumbnailGrid.RowCount Then
                        MyLocalCurrentDocument.GraphicObjectThumbnailGrid.FirstDisplayedScrollingRowIndex = i 'Scroll to show the selected row
                    End If
                Catch ex As Exception
                End Try
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns the graphics in stitch order with the grouping applied, for printing and export;
    ''' the graphics themselves are not copied. A run of consecutive graphics set to
    ''' GroupApplique is ordered by applique step, and a run of consecutive graphics set to
    ''' GroupColors is ordered by colour, each kind in order of first appearance in the run and
    ''' otherwise keeping the stitch order. GroupAllColors (False at every caller) groups the whole
    ''' list by colour whatever the graphics are set to.
    ''' </summary>
    Public Function OrderGraphicByColor(ByVal Graphics As List(Of GraphicOject), ByVal GroupAllColors As Boolean) As List(Of GraphicOject)
        Dim OrderedGraphics As New List(Of GraphicOject)(Graphics)
        OrderedGraphics = GroupRunsOfGraphics(OrderedGraphics, Function(g) g.GroupApplique, Function(g) g.AppliqueStep)
        OrderedGraphics = GroupRunsOfGraphics(OrderedGraphics, Function(g) GroupAllColors Or g.GroupColors, Function(g) CStr(g.ColorNumber))
        Return OrderedGraphics
    End Function

    Private Function GroupRunsOfGraphics(ByVal Graphics As List(Of GraphicOject), ByVal InGroup As Func(Of GraphicOject, Boolean), ByVal GroupKey As Func(Of GraphicOject, String)) As List(Of GraphicOject)
        Dim Result As New List(Of GraphicOject)
        Dim i As Integer = 0
        Do While i < Graphics.Count
            If InGroup(Graphics(i)) = False Then
                Result.Add(Graphics(i))
                i += 1
            Else
                Dim GraphicRun As New List(Of GraphicOject)
                Do While i < Graphics.Count AndAlso InGroup(Graphics(i))
                    GraphicRun.Add(Graphics(i))
                    i += 1
                Loop
                ' GroupBy keeps the groups in order of first appearance and each group in list
                ' order.
                For Each SameKindGraphics In GraphicRun.GroupBy(GroupKey)
                    Result.AddRange(SameKindGraphics)
                Next
            End If
        Loop
        Return Result
    End Function

    ''' <summary>
    ''' True, after a message, when the child is one of the two edges of a satin (an unflagged
    ''' child of stitch type Satin). Those follow the centre line, so point edits on them alone are
    ''' refused.
    ''' </summary>
    Public Function CheckIfSatinEdges(ByVal Child As GraphicOject) As Boolean
        If Child.TypeOfStichLine = "Satin" And Not (Child.IsUnderlay Or Child.IsEndPath Or Child.IsHole Or Child.IsEmboss Or Child.IsShapeCurve Or Child.IsSatinShapeCurve Or Child.IsIntersection Or Child.IsSectionStartPath Or Child.IsAdded) Then
            MsgBox("This operation cannot be done on the edges of a satin, edit its center line instead.")
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Fills Bezier(0) to Bezier(3) with the live preview of the next curve of a curve through
    ''' points: from the graphic's last path point to the mouse, leaving in the direction the path
    ''' arrives there so the curve continues smoothly. With no path points yet all four are the
    ''' mouse point.
    ''' </summary>
    Public Sub UpdateSpline(ByVal MousePoint As PointF, ByVal Graphic As GraphicOject, ByRef Bezier() As PointF)
        If Graphic.PathPoints.Count = 0 Then
            For i As Integer = 0 To 3
                Bezier(i) = MousePoint
            Next
            Exit Sub
        End If
        Dim LastPoint As PointF = Graphic.PathPoints(Graphic.PathPoints.Count - 1)
        Dim ChordX As Single = MousePoint.X - LastPoint.X
        Dim ChordY As Single = MousePoint.Y - LastPoint.Y
        Dim ChordLength As Single = CSng(Math.Sqrt(ChordX ^ 2 + ChordY ^ 2))
        Dim DirectionX As Single = ChordX
        Dim DirectionY As Single = ChordY
        If Graphic.PathPoints.Count > 1 Then
            ' The point before the last one is the previous curve's control point, or the start of
            ' a straight line; either way it gives the arriving direction.
            Dim PointBefore As PointF = Graphic.PathPoints(Graphic.PathPoints.Count - 2)
            If PointBefore.X <> LastPoint.X Or PointBefore.Y <> LastPoint.Y Then
                DirectionX = LastPoint.X - PointBefore.X
                DirectionY = LastPoint.Y - PointBefore.Y
            End If
        End If
        Dim DirectionLength As Single = CSng(Math.Sqrt(DirectionX ^ 2 + DirectionY ^ 2))
        Bezier(0) = LastPoint
        If DirectionLength > 0 Then
            Bezier(1) = New PointF(LastPoint.X + DirectionX / DirectionLength * ChordLength / 3, LastPoint.Y + DirectionY / DirectionLength * ChordLength / 3)
        Else
            Bezier(1) = LastPoint
        End If
        Bezier(2) = New PointF(MousePoint.X - ChordX / 3, MousePoint.Y - ChordY / 3)
        Bezier(3) = MousePoint
    End Sub

    ''' <summary>
    ''' Enables the object buttons for what is selected: Make Object needs a selection; Explode,
    ''' Edit and Save Object To File need a selected object (Save To File only objects); Save
    ''' Object Changes needs a document that edits an object; Update Objects needs an object in
    ''' the design.
    ''' </summary>
    Public Sub UpdateObjectButtons()
        Dim AnySelected As Boolean = False
        Dim ObjectSelected As Boolean = False
        Dim OnlyObjectsSelected As Boolean = True
        Dim AnyObject As Boolean = False
        For Each Graphic As GraphicOject In MyGraphicObjects
            If Graphic.TypeOfStichLine = "Object" Or Graphic.TypeOfStichLine = "ObjectPattern" Then AnyObject = True
            If Graphic.Selected Then
                AnySelected = True
                If Graphic.TypeOfStichLine = "Object" Then
                    ObjectSelected = True
                Else
                    OnlyObjectsSelected = False
                End If
            End If
        Next
        MyTopForm.MakeObjectButton.Enabled = AnySelected
        MyTopForm.ExplodeObjectButton.Enabled = ObjectSelected
        MyTopForm.EditObjectButton.Enabled = ObjectSelected
        MyTopForm.SaveObjectToFileButton.Enabled = ObjectSelected And OnlyObjectsSelected
        MyTopForm.UpdateObjectsButton.Enabled = AnyObject
        If Not IsNothing(MyLocalCurrentDocument) Then
            MyTopForm.SaveObjectChangesButton.Enabled = MyLocalCurrentDocument.EditingObject Or MyLocalCurrentDocument.EditingLinkedObject
        End If
    End Sub

#End Region

#Region "Adding stitches to long lines"

    ''' <summary>
    ''' Splits every segment of the point list that is at least StichSize long into equal
    ''' stitches, in place (used for jump lines). The original points are kept.
    ''' </summary>
    Public Sub AddStichesToLongLines(ByRef Points As List(Of PointF), ByVal StichSize As Single)
        Dim Count As Integer = 1
        Do While Count < Points.Count
            Count += InsertStitchesInSegment(Points, Nothing, Count, StichSize, Nothing) + 1
        Loop
    End Sub

    ''' <summary>
    ''' The same for Graphic.StichLinePoints between StartIndex and EndIndex - 1 only (used for
    ''' underlay and end paths added to the stitches), keeping StitchLineInfo parallel: each new
    ''' stitch gets the default properties of the graphic.
    ''' </summary>
    Public Sub AddStichesToLongLines(ByVal Graphic As GraphicOject, ByVal StichSize As Single, ByVal StartIndex As Integer, ByVal EndIndex As Integer)
        If StartIndex < 0 Then StartIndex = 0
        Dim LastIndex As Integer = Math.Min(EndIndex, Graphic.StichLinePoints.Count) - 1
        Dim Count As Integer = StartIndex + 1
        Do While Count <= LastIndex
            Dim Added As Integer = InsertStitchesInSegment(Graphic.StichLinePoints, Graphic.StitchLineInfo, Count, StichSize, Graphic)
            Count += Added + 1
            LastIndex += Added
        Loop
    End Sub

    ''' <summary>
    ''' Inserts the stitches that split the segment from Points(Index - 1) to Points(Index) into
    ''' pieces of about StichSize (the count rounded as in the whole-graphic overload) and returns
    ''' how many were inserted. With Info given, a default StitchPointProperties of Graphic is
    ''' inserted at the same place.
    ''' </summary>
    Private Function InsertStitchesInSegment(ByVal Points As List(Of PointF), ByVal Info As List(Of StitchPointProperties), ByVal Index As Integer, ByVal StichSize As Single, ByVal Graphic As GraphicOject) As Integer
        Dim StartPoint As PointF = Points(Index - 1)
        Dim EndPoint As PointF = Points(Index)
        Dim dx As Single = EndPoint.X - StartPoint.X
        Dim dy As Single = EndPoint.Y - StartPoint.Y
        Dim TotalDist As Single = CSng((dx ^ 2 + dy ^ 2) ^ 0.5)
        If StichSize <= 0 Or TotalDist < StichSize Then Return 0
        Dim NumOfSplits As Integer = CInt(TotalDist / StichSize)
        For Count2 As Integer = 1 To NumOfSplits - 1
            Points.Insert(Index + Count2 - 1, New PointF(StartPoint.X + dx * Count2 / NumOfSplits, StartPoint.Y + dy * Count2 / NumOfSplits))
            If Not IsNothing(Info) Then
                Info.Insert(Index + Count2 - 1, New StitchPointProperties(-1, 0, False, False, False, GeometryAndPointFunctions.ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber, Graphic.Comments))
            End If
        Next
        Return Math.Max(NumOfSplits - 1, 0)
    End Function

#End Region

End Class
