' Shows a grid of stitch-pattern or edge-pattern files, each row holding a file name and a
' rendered preview, with previews cached in StartUp.AppSettings as parallel image and key lists.
' MyDialogType picks the folder, the extension and the cache pair. UpdateDialog compares the
' folder listing with the cached keys (full path, Chr(31), last-write time) and, when they differ,
' clears the cache and refills the grid through UpdateStitchPattern or UpdateEdgePattern. Those
' methods render any missing preview on MyCanvasControl and store it with SaveImage. The
' changed-file methods re-render one row in place and then run UpdateDialog, and clicking a row
' publishes its path through FileNameTextBox and the UpdatedFileNameTextBox event.
Imports System.Drawing.Drawing2D
Imports System.IO
Imports EmbroideryWare

Public Class StitchPatternControl
    ''' <summary>
    ''' False until UpdateDialog has filled the grid once; while False, UpdateDialog refills the
    ''' grid even when every cached key matches.
    ''' </summary>
    Public LoadedDialog As Boolean
    ''' <summary>
    ''' When True, UpdateStitchPattern and UpdateEdgePattern ignore any cached preview and render
    ''' every file again, without showing the please-wait message.
    ''' </summary>
    Public Rebuilding As Boolean = False
    ''' <summary>
    ''' Full path of the file last picked or refreshed; it is set just before UpdatedFileNameTextBox
    ''' is raised, so handlers read the path from here.
    ''' </summary>
    Public FileNameTextBox As String
    ''' <summary>
    ''' Either "stipat" or "edgpat" selects the folder, extension and cache lists; any other value
    ''' makes UpdateDialog, GetImage, SaveImage and the click handler do nothing.
    ''' </summary>
    Public MyDialogType As String
    Public Event UpdatedFileNameTextBox()
    Public Use3DView As Boolean
    ''' <summary>
    ''' The row last clicked.
    ''' </summary>
    Public CurrentRow As Integer
    ''' <summary>
    ''' File listing last taken by the stitch branch of UpdateDialog or by either changed-file
    ''' method; the edge branch of UpdateDialog uses its own local array instead.
    ''' </summary>
    Public MyFileInfo() As FileInfo


    Sub New()
        'This call is required by the designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' Scans the folder for the current type, checks the preview cache and refills the grid when
    ''' needed. Any exception ends the pass with a message and can leave the grid partly filled.
    ''' </summary>
    Public Sub UpdateDialog()
        Try
            Select Case MyDialogType
                Case "stipat"
                    Dim di As IO.DirectoryInfo = My.Computer.FileSystem.GetDirectoryInfo(StartUp.CommonApplicationDataFolderLocation & "\StitchPatterns\")
                    Dim CurrentStitchPattern As Integer = 0
                    Dim FileCount As Integer = 0
                    Dim NeedToRebuildStitchList As Boolean = False
                    Dim CustomerInformedOfRebuild As Boolean = False
                    MyFileInfo = di.GetFiles()
                    For i = 0 To MyFileInfo.Count - 1
                        If MyFileInfo(i).Extension = ".stipat" Then
                            Try
                                ' The cache counts as valid only if entry FileCount holds exactly
                                ' this file's key, so cache order must follow the listing order of
                                ' .stipat files. One mismatch clears both lists; later files then
                                ' compare against an empty cache, fall into the Catch and clear it
                                ' again.
                                If MyFileInfo(i).FullName & Chr(31).ToString & MyFileInfo(i).LastWriteTime.ToString <> StartUp.AppSettings.StitchPatternImageName(FileCount) Then
                                    StartUp.AppSettings.StitchPatternImage.Clear()
                                    StartUp.AppSettings.StitchPatternImageName.Clear()
                                    NeedToRebuildStitchList = True
                                End If
                            Catch ex As Exception
                                ' Reached when the lookup throws, for example when the folder
                                ' holds more .stipat files than the cache has keys.
                                StartUp.AppSettings.StitchPatternImage.Clear()
                                StartUp.AppSettings.StitchPatternImageName.Clear()
                                NeedToRebuildStitchList = True
                            End Try
                            FileCount += 1
                        End If
                    Next

                    ' Refill when the counts differ (say 4 cached keys and 3 files whose keys all
                    ' match), when any key mismatched, or on the first call. After clearing,
                    ' GetImage finds nothing, so each file is rendered and appended in listing
                    ' order, rebuilding the cache in the same order as the grid rows.
                    If FileCount <> StartUp.AppSettings.StitchPatternImageName.Count Or NeedToRebuildStitchList Or Not LoadedDialog Then
                        For i = 0 To MyFileInfo.Count - 1
                            If MyFileInfo(i).Extension = ".stipat" Then
                                ' The grid grows one row per matching file, but
                                ' UpdateStitchPattern advances CurrentStitchPattern only when it
                                ' writes a row, so a skipped file's row is reused by the next
                                ' file.
                                CustomFileThumbnailGrid.RowCount = CurrentStitchPattern + 1
                                ' CustomerInformedOfRebuild is passed ByRef, so the please-wait
                                ' message appears at most once per pass.
                                UpdateStitchPattern(MyFileInfo, i, CustomerInformedOfRebuild, CurrentStitchPattern, False)
                            End If
                        Next
                    End If
                    LoadedDialog = True
                Case "edgpat"
                    Dim di As IO.DirectoryInfo = My.Computer.FileSystem.GetDirectoryInfo(StartUp.CommonApplicationDataFolderLocation & "\FillPatterns\")
                    ' This local array shadows the MyFileInfo field, so this branch leaves the
                    ' field unchanged.
                    Dim MyFileInfo As FileInfo()
                    Dim CurrentEdgePattern As Integer = 0
                    Dim FileCount As Integer = 0
                    Dim NeedToRebuildEdgeList As Boolean = False
                    Dim CustomerInformedOfRebuild As Boolean = False
                    MyFileInfo = di.GetFiles()
                    For i = 0 To MyFileInfo.Count - 1
                        If MyFileInfo(i).Extension = ".edgpat" Then
                            Try
                                ' Same positional key check as the stitch branch, made against the
                                ' edge-pattern cache.
                                If MyFileInfo(i).FullName & Chr(31).ToString & MyFileInfo(i).LastWriteTime.ToString <> StartUp.AppSettings.EdgePatternImageName(FileCount) Then
                                    StartUp.AppSettings.EdgePatternImage.Clear()
                                    StartUp.AppSettings.EdgePatternImageName.Clear()
                                    NeedToRebuildEdgeList = True
                                End If
                            Catch ex As Exception
                                StartUp.AppSettings.EdgePatternImage.Clear()
                                StartUp.AppSettings.EdgePatternImageName.Clear()
                                NeedToRebuildEdgeList = True
                            End Try
                            FileCount += 1
                        End If
                    Next

                    If FileCount <> StartUp.AppSettings.EdgePatternImageName.Count Or NeedToRebuildEdgeList Or Not LoadedDialog Then
                        For i = 0 To MyFileInfo.Count - 1
                            If MyFileInfo(i).Extension = ".edgpat" Then
                                CustomFileThumbnailGrid.RowCount = CurrentEdgePattern + 1
                                UpdateEdgePattern(MyFileInfo, i, CustomerInformedOfRebuild, CurrentEdgePattern, False)
                            End If
                        Next
                    End If
                    LoadedDialog = True
            End Select
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Re-renders the preview of one changed .stipat file in place. Its new last-write time gives
    ''' it a new key, so GetImage misses and UpdateStitchPattern renders it, and SaveImage with
    ''' UpdateOnly replaces the entry whose path matches. UpdateDialog then finds the keys matching
    ''' and leaves the grid alone unless something else in the folder changed.
    ''' </summary>
    Public Sub UpdateStitchFileThatChanged(ByVal FileName As String)
        Dim di As IO.DirectoryInfo = My.Computer.FileSystem.GetDirectoryInfo(StartUp.CommonApplicationDataFolderLocation & "\StitchPatterns\")
        MyFileInfo = di.GetFiles("*.stipat")
        Dim CurrentStitchPattern As Integer = 0
        ' Starting as True suppresses the please-wait message for this single re-render.
        Dim CustomerInformedOfRebuild As Boolean = True
        For i = 0 To MyFileInfo.Count - 1
            If MyFileInfo(i).FullName = FileName Then
                Dim words As String() = Split(MyFileInfo(i).FullName, "\")
                ' Grid row i is assumed to show file i of this filtered listing. The new preview
                ' is written into row i.
                If CustomFileThumbnailGrid(0, i).Value = words(words.Count - 1) Then
                    Dim MyRow As Integer = i
                    ' MyRow is a copy, so the ByRef increment inside UpdateStitchPattern leaves
                    ' the loop index i unchanged.
                    UpdateStitchPattern(MyFileInfo, i, CustomerInformedOfRebuild, MyRow, True)
                    FileNameTextBox = MyFileInfo(i).FullName
                    RaiseEvent UpdatedFileNameTextBox()
                    Exit For
                End If
                CurrentStitchPattern += 1
            End If
        Next
        ' Runs even when FileName matched no row, so other changes in the folder are still picked
        ' up.
        UpdateDialog()

    End Sub

    ''' <summary>
    ''' Edge-pattern twin of UpdateStitchFileThatChanged, relying in the same way on grid row i
    ''' showing file i of the *.edgpat listing.
    ''' </summary>
    Public Sub UpdateEdgeFileThatChanged(ByVal FileName As String)
        Dim di As IO.DirectoryInfo = My.Computer.FileSystem.GetDirectoryInfo(StartUp.CommonApplicationDataFolderLocation & "\FillPatterns\")
        MyFileInfo = di.GetFiles("*.edgpat")
        Dim CurrentEdgePattern As Integer = 0
        Dim CustomerInformedOfRebuild As Boolean = True
        For i = 0 To MyFileInfo.Count - 1
            If MyFileInfo(i).FullName = FileName Then
                Dim words As String() = Split(MyFileInfo(i).FullName, "\")
                If CustomFileThumbnailGrid(0, i).Value = words(words.Count - 1) Then
                    Dim MyRow As Integer = i
                    UpdateEdgePattern(MyFileInfo, i, CustomerInformedOfRebuild, MyRow, True)
                    FileNameTextBox = MyFileInfo(i).FullName
                    RaiseEvent UpdatedFileNameTextBox()
                    Exit For
                End If
                CurrentEdgePattern += 1
            End If
        Next
        UpdateDialog()
    End Sub

    ''' <summary>
    ''' Puts one stitch pattern's name and preview into grid row MyCurrentStitchPattern, rendering
    ''' the preview first when the cache has none for the file's current key. MyFileInfo and i only
    ''' select the file; neither is changed. Rendering replaces everything on MyCanvasControl with a
    ''' single graphic built from the pattern file.
    ''' </summary>
    Public Sub UpdateStitchPattern(ByRef MyFileInfo As FileInfo(), ByRef i As Integer, ByRef CustomerInformedOfRebuild As Boolean, ByRef MyCurrentStitchPattern As Integer, ByVal UpdateOnly As Boolean)
        Dim SetImage = True
        Dim MyImage As Bitmap = New Bitmap(1, 1)

        ' GetImage sets MyImage to Nothing on a miss, so the 1x1 bitmap above never survives this
        ' call.
        GetImage(MyFileInfo(i).FullName & Chr(31).ToString & MyFileInfo(i).LastWriteTime.ToString, MyImage)

        GC.Collect()
        GC.WaitForPendingFinalizers()

        ' Forces the render branch below even when the cache held a preview.
        If Rebuilding Then MyImage = Nothing

        If IsNothing(MyImage) Then
            If Not CustomerInformedOfRebuild And Not Rebuilding Then
                MsgBox("The stitch pattern files are being updated please wait.")
                CustomerInformedOfRebuild = True
            End If

            ' The canvas is emptied so that the graphic added below becomes item 0, which is then
            ' selected and zoomed to.
            MyCanvasControl.MyGraphicObjects.Clear()
            MyCanvasControl.UpdateUndoBuffer(False, True)
            MyCanvasControl.MyCurrentGraphObject = GraphicFunctions.CreateNewGraphObject()
            MyCanvasControl.MyCurrentGraphObject.AddStitchesToLines = False
            MyCanvasControl.MyCurrentGraphObject.StitchPatternFilename = MyFileInfo(i).FullName
            GraphicFunctions.OpenStitchPattern(MyCanvasControl.MyCurrentGraphObject)

            ' Only patterns whose first stitch lies left of their last are previewed; otherwise
            ' the file is deleted below and no row is written, so the row counter stays put.
            If MyCanvasControl.MyCurrentGraphObject.StichObjectPoints(0).X < MyCanvasControl.MyCurrentGraphObject.StichObjectPoints(MyCanvasControl.MyCurrentGraphObject.StichObjectPoints.Count - 1).X Then
                Dim MyGraphicsPath As New System.Drawing.Drawing2D.GraphicsPath
                For i1 = 0 To MyCanvasControl.MyCurrentGraphObject.StichObjectPoints.Count - 2
                    MyGraphicsPath.AddLine(MyCanvasControl.MyCurrentGraphObject.StichObjectPoints(i1), MyCanvasControl.MyCurrentGraphObject.StichObjectPoints(i1 + 1))
                Next

                Dim MyRectangles As RectangleF = MyGraphicsPath.GetBounds
                ' The preview line is a 200-unit horizontal base line when the pattern fits in 200
                ' by 200; otherwise it is a diagonal whose extent on each axis equals the larger
                ' side of the bounds. For example, bounds of 300x120 give (0,0) to (300,-300), and
                ' bounds of 150x80 give (0,0) to (200,0).
                If MyRectangles.Width > 200 Or MyRectangles.Height > 200 Then
                    ' Each path point is added together with a point type and a node snap, keeping
                    ' the three lists the same length.
                    MyCanvasControl.MyCurrentGraphObject.PathPoints.Add(New PointF(0, 0))
                    MyCanvasControl.MyCurrentGraphObject.PointTypes.Add("EndPoint")
                    MyCanvasControl.MyCurrentGraphObject.NodeSnaps.Add(New NodeSnapsClass)
                    If MyRectangles.Width > MyRectangles.Height Then
                        MyCanvasControl.MyCurrentGraphObject.PathPoints.Add(New PointF(MyRectangles.Width, -MyRectangles.Width))
                        MyCanvasControl.MyCurrentGraphObject.PointTypes.Add("EndPoint")
                        MyCanvasControl.MyCurrentGraphObject.NodeSnaps.Add(New NodeSnapsClass)
                    Else
                        MyCanvasControl.MyCurrentGraphObject.PathPoints.Add(New PointF(MyRectangles.Height, -MyRectangles.Height))
                        MyCanvasControl.MyCurrentGraphObject.PointTypes.Add("EndPoint")
                        MyCanvasControl.MyCurrentGraphObject.NodeSnaps.Add(New NodeSnapsClass)
                    End If
                Else
                    MyCanvasControl.MyCurrentGraphObject.PathPoints.Add(New PointF(0, 0))
                    MyCanvasControl.MyCurrentGraphObject.PointTypes.Add("EndPoint")
                    MyCanvasControl.MyCurrentGraphObject.NodeSnaps.Add(New NodeSnapsClass)
                    MyCanvasControl.MyCurrentGraphObject.PathPoints.Add(New PointF(200, 0))
                    MyCanvasControl.MyCurrentGraphObject.PointTypes.Add("EndPoint")
                    MyCanvasControl.MyCurrentGraphObject.NodeSnaps.Add(New NodeSnapsClass)
                End If

                MyCanvasControl.MyCurrentGraphObject.TypeOfStichLine = "StitchPattern"
                MyCanvasControl.MyCurrentGraphObject.ColorNumber = 12
                MyCanvasControl.MyCurrentGraphObject.Color = Misc.GetColorFromIndex(12)
                MyCanvasControl.MyCurrentGraphObject.PathNeedsUpdate = True
                MyCanvasControl.MyCurrentGraphObject.StitchesNeedUpdate = True
                MyCanvasControl.CurrentMode = "Creating"
                StartUp.MyTopForm.Unset3DView(MyCanvasControl)
                StartUp.MyTopForm.DoneDrawingAddGraphicToList(MyCanvasControl, False, True, False)
                MyCanvasControl.MyGraphicObjects(0).Selected = True
                StartUp.MyTopForm.ZoomToFit(MyCanvasControl)
                ' MyImage is still Nothing here; whatever it holds after SetAndDraw3DView is what
                ' the next line passes to the cache.
                StartUp.MyTopForm.SetAndDraw3DView(MyImage, MyCanvasControl)

                ' The key has the same path, Chr(31) and last-write time form that UpdateDialog
                ' compares; with UpdateOnly False the entry is appended, so call order sets cache
                ' order.
                SaveImage(MyFileInfo(i).FullName & Chr(31).ToString & MyFileInfo(i).LastWriteTime.ToString, CopyClasses.CopyBySerialization(MyImage), UpdateOnly)

            Else
                ' The pattern file itself is removed from disk, and SetImage stays False, so
                ' neither a grid row nor a counter change follows.
                File.Delete(MyFileInfo(i).FullName)
                SetImage = False
            End If
        End If

        If SetImage Then
            ' Reads the preview back from the cache rather than using MyImage, so the grid shows
            ' what was stored under the current key.
            GetImage(MyFileInfo(i).FullName & Chr(31).ToString & MyFileInfo(i).LastWriteTime.ToString, MyImage)
            Dim words As String() = Split(MyFileInfo(i).FullName, "\")
            ' Column 0 holds only the last path segment; HighlightRow and the changed-file methods
            ' match rows on this text.
            CustomFileThumbnailGrid(0, MyCurrentStitchPattern).Value = words.Last
            CustomFileThumbnailGrid(1, MyCurrentStitchPattern).Value = CopyClasses.CopyBySerialization(MyImage)
            ' ByRef, so the caller's row counter moves on for the next file.
            MyCurrentStitchPattern += 1
        End If
    End Sub

    ''' <summary>
    ''' Edge-pattern twin of UpdateStitchPattern. It loads the file through MyTopForm.Open, bounds
    ''' the stitches of every opened object together and builds a satin graphic; unlike the stitch
    ''' version, it has no branch that skips or deletes a file.
    ''' </summary>
    Public Sub UpdateEdgePattern(ByRef MyFileInfo As FileInfo(), ByRef i As Integer, ByRef CustomerInformedOfRebuild As Boolean, ByRef MyCurrentEdgePattern As Integer, ByVal UpdateOnly As Boolean)
        Dim SetImage = True
        Dim MyImage As Bitmap = New Bitmap(1, 1)

        GetImage(MyFileInfo(i).FullName & Chr(31).ToString & MyFileInfo(i).LastWriteTime.ToString, MyImage)

        GC.Collect()
        GC.WaitForPendingFinalizers()

        If Rebuilding Then MyImage = Nothing

        If IsNothing(MyImage) Then
            If Not CustomerInformedOfRebuild And Not Rebuilding Then
                MsgBox("The edge pattern files are being updated please wait.")
                CustomerInformedOfRebuild = True
            End If

            MyCanvasControl.MyGraphicObjects.Clear()
            MyCanvasControl.UpdateUndoBuffer(False, True)
            MyCanvasControl.MyCurrentGraphObject = GraphicFunctions.CreateNewGraphObject()
            MyCanvasControl.MyCurrentGraphObject.AddStitchesToLines = False
            MyCanvasControl.MyCurrentGraphObject.EdgePatternFilename = MyFileInfo(i).FullName

            Dim MyOpenedGraphicObjects As New List(Of GraphicOject)
            StartUp.MyTopForm.Open(MyCanvasControl.MyCurrentGraphObject.EdgePatternFilename, MyOpenedGraphicObjects)

            ' Lines are added per object only, so an object with fewer than two stitch points adds
            ' nothing to the bounds.
            Dim MyGraphicsPath As New System.Drawing.Drawing2D.GraphicsPath
            For Each MyOpenedGraphicObject As GraphicOject In MyOpenedGraphicObjects
                For i1 = 0 To MyOpenedGraphicObject.StichObjectPoints.Count - 2
                    MyGraphicsPath.AddLine(MyOpenedGraphicObject.StichObjectPoints(i1), MyOpenedGraphicObject.StichObjectPoints(i1 + 1))
                Next
            Next

            Dim MyRectangles As RectangleF = MyGraphicsPath.GetBounds
            If MyRectangles.Width > 200 Or MyRectangles.Height > 200 Then
                MyCanvasControl.MyCurrentGraphObject.PathPoints.Add(New PointF(0, 0))
                MyCanvasControl.MyCurrentGraphObject.PointTypes.Add("EndPoint")
                MyCanvasControl.MyCurrentGraphObject.NodeSnaps.Add(New NodeSnapsClass)
                If MyRectangles.Width > MyRectangles.Height Then
                    MyCanvasControl.MyCurrentGraphObject.PathPoints.Add(New PointF(MyRectangles.Width, -MyRectangles.Width))
                    MyCanvasControl.MyCurrentGraphObject.PointTypes.Add("EndPoint")
                    MyCanvasControl.MyCurrentGraphObject.NodeSnaps.Add(New NodeSnapsClass)
                Else
                    MyCanvasControl.MyCurrentGraphObject.PathPoints.Add(New PointF(MyRectangles.Height, -MyRectangles.Height))
                    MyCanvasControl.MyCurrentGraphObject.PointTypes.Add("EndPoint")
                    MyCanvasControl.MyCurrentGraphObject.NodeSnaps.Add(New NodeSnapsClass)
                End If
            Else
                MyCanvasControl.MyCurrentGraphObject.PathPoints.Add(New PointF(0, 0))
                MyCanvasControl.MyCurrentGraphObject.PointTypes.Add("EndPoint")
                MyCanvasControl.MyCurrentGraphObject.NodeSnaps.Add(New NodeSnapsClass)
                MyCanvasControl.MyCurrentGraphObject.PathPoints.Add(New PointF(200, 0))
                MyCanvasControl.MyCurrentGraphObject.PointTypes.Add("EndPoint")
                MyCanvasControl.MyCurrentGraphObject.NodeSnaps.Add(New NodeSnapsClass)
            End If

            MyCanvasControl.MyCurrentGraphObject.TypeOfStichLine = "Satin"
            MyCanvasControl.MyCurrentGraphObject.FeatherInside = CSng("1")
            MyCanvasControl.MyCurrentGraphObject.FeatherOutside = CSng("1")
            ' The feather edge type follows the first opened object: satin uses its defined
            ' points, anything else is scaled as a pattern. This index requires Open to have
            ' returned at least one object.
            If MyOpenedGraphicObjects(0).TypeOfStichLine = "Satin" Then
                MyCanvasControl.MyCurrentGraphObject.FeatherEdgeType = "DefinedPointsScale"
            Else
                MyCanvasControl.MyCurrentGraphObject.FeatherEdgeType = "PatternScale"
            End If
            MyCanvasControl.MyCurrentGraphObject.ColorNumber = 12
            MyCanvasControl.MyCurrentGraphObject.Color = Misc.GetColorFromIndex(12)
            MyCanvasControl.MyCurrentGraphObject.PathNeedsUpdate = True
            MyCanvasControl.MyCurrentGraphObject.StitchesNeedUpdate = True
            MyCanvasControl.CurrentMode = "Creating"
            StartUp.MyTopForm.Unset3DView(MyCanvasControl)
            StartUp.MyTopForm.DoneDrawingAddGraphicToList(MyCanvasControl, False, True, False)
            MyCanvasControl.MyGraphicObjects(0).Selected = True
            StartUp.MyTopForm.ZoomToFit(MyCanvasControl)
            StartUp.MyTopForm.SetAndDraw3DView(MyImage, MyCanvasControl)

            SaveImage(MyFileInfo(i).FullName & Chr(31).ToString & MyFileInfo(i).LastWriteTime.ToString, CopyClasses.CopyBySerialization(MyImage), UpdateOnly)
        End If

        If SetImage Then
            GetImage(MyFileInfo(i).FullName & Chr(31).ToString & MyFileInfo(i).LastWriteTime.ToString, MyImage)
            Dim words As String() = Split(MyFileInfo(i).FullName, "\")
            CustomFileThumbnailGrid(0, MyCurrentEdgePattern).Value = words.Last
            CustomFileThumbnailGrid(1, MyCurrentEdgePattern).Value = CopyClasses.CopyBySerialization(MyImage)
            MyCurrentEdgePattern += 1
        End If
    End Sub

    ''' <summary>
    ''' Looks up a preview by key and returns CopyBySerialization of the cached image, or Nothing on
    ''' a miss. For stitch patterns an exact key match is tried first, then a match on the path part
    ''' alone (the text before Chr(31)); edge patterns use the exact key only.
    ''' </summary>
    Public Sub GetImage(ByVal FileName As String, ByRef MyImage As Bitmap)
        MyImage = Nothing
        Select Case MyDialogType
            Case "stipat"
                For i = 0 To StartUp.AppSettings.StitchPatternImage.Count - 1

                    If FileName = StartUp.AppSettings.StitchPatternImageName(i) Then
                        MyImage = CopyClasses.CopyBySerialization(StartUp.AppSettings.StitchPatternImage(i))
                        Exit For
                    End If
                Next
                ' This pass can only match when FileName is a bare path: a full key still contains
                ' Chr(31), while words(0) never does, so an exact-key result from above stands.
                For i = 0 To StartUp.AppSettings.StitchPatternImage.Count - 1
                    Dim words As String() = Split(StartUp.AppSettings.StitchPatternImageName(i), Chr(31))

                    If FileName = words(0) Then
                        MyImage = CopyClasses.CopyBySerialization(StartUp.AppSettings.StitchPatternImage(i))
                        Exit Sub
                    End If
                Next

            Case "edgpat"
                For i = 0 To StartUp.AppSettings.EdgePatternImage.Count - 1
                    If FileName = StartUp.AppSettings.EdgePatternImageName(i) Then
                        MyImage = CopyClasses.CopyBySerialization(StartUp.AppSettings.EdgePatternImage(i))
                        Exit Sub
                    End If
                Next
        End Select
    End Sub

    ''' <summary>
    ''' Stores a rendered preview under its key. With UpdateOnly, the entry whose path part matches
    ''' has its image and key replaced at the same index, keeping the lists parallel; if no entry
    ''' matches, nothing is stored. Otherwise the pair is appended at the end.
    ''' </summary>
    Private Sub SaveImage(ByVal FileName As String, ByVal MyImage As Bitmap, ByVal UpdateOnly As Boolean)
        Select Case MyDialogType
            Case "stipat"
                If UpdateOnly Then
                    For i = 0 To StartUp.AppSettings.StitchPatternImageName.Count - 1
                        Dim words As String() = Split(StartUp.AppSettings.StitchPatternImageName(i), Chr(31))
                        Dim words1 As String() = Split(FileName, Chr(31))
                        If words(0) = words1(0) Then
                            StartUp.AppSettings.StitchPatternImage(i) = MyImage
                            StartUp.AppSettings.StitchPatternImageName(i) = FileName
                            Exit Sub
                        End If
                    Next
                Else

                    StartUp.AppSettings.StitchPatternImage.Add(CopyClasses.CopyBySerialization(MyImage))
                    StartUp.AppSettings.StitchPatternImageName.Add(FileName)
                End If
            Case "edgpat"
                If UpdateOnly Then
                    For i = 0 To StartUp.AppSettings.EdgePatternImageName.Count - 1
                        Dim words As String() = Split(StartUp.AppSettings.EdgePatternImageName(i), Chr(31))
                        Dim words1 As String() = Split(FileName, Chr(31))
                        If words(0) = words1(0) Then
                            StartUp.AppSettings.EdgePatternImage(i) = MyImage
                            StartUp.AppSettings.EdgePatternImageName(i) = FileName
                            Exit Sub
                        End If
                    Next
                Else
                    StartUp.AppSettings.EdgePatternImage.Add(CopyClasses.CopyBySerialization(MyImage))
                    StartUp.AppSettings.EdgePatternImageName.Add(FileName)
                End If
        End Select
    End Sub

    Private Sub CustomFileThumbnailGrid_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles CustomFileThumbnailGrid.CellClick
        ' Row index -1 is the column header, which has no file.
        If e.RowIndex < 0 Then Exit Sub
        Select Case MyDialogType
            Case "stipat"
                CurrentRow = e.RowIndex
                ' Row e.RowIndex is read as cache entry e.RowIndex, which holds because grid and
                ' cache are filled in the same order; a click on a row past the cache only updates
                ' CurrentRow.
                If e.RowIndex >= StartUp.AppSettings.StitchPatternImageName.Count Then Exit Sub
                Dim words As String() = Split(StartUp.AppSettings.StitchPatternImageName(e.RowIndex), Chr(31))
                ' words(0) is the full path without the last-write time.
                FileNameTextBox = words(0)
                RaiseEvent UpdatedFileNameTextBox()
                Me.Invalidate()
            Case "edgpat"
                CurrentRow = e.RowIndex
                If e.RowIndex >= StartUp.AppSettings.EdgePatternImageName.Count Then Exit Sub
                Dim words As String() = Split(StartUp.AppSettings.EdgePatternImageName(e.RowIndex), Chr(31))
                FileNameTextBox = words(0)
                RaiseEvent UpdatedFileNameTextBox()
                Me.Invalidate()
        End Select
    End Sub

    ''' <summary>
    ''' Selects and scrolls to the first row whose name cell equals the last segment of the given
    ''' path; for example, a path ending in \Waves.stipat selects the row showing Waves.stipat. The
    ''' parameter shadows the field of the same name, and with no match the selection is left empty.
    ''' </summary>
    Public Sub HighlightRow(ByVal FileNameTextBox As String)
        Dim words As String() = Split(FileNameTextBox, "\")
        CustomFileThumbnailGrid.ClearSelection()
        For i = 0 To CustomFileThumbnailGrid.Rows.Count - 1
            If words.Last = CustomFileThumbnailGrid(0, i).Value Then
                CustomFileThumbnailGrid.Rows(i).Selected = True
                CustomFileThumbnailGrid.FirstDisplayedScrollingRowIndex = i 'Scroll to show the selected row
                Exit For
            End If
        Next
    End Sub
End Class
