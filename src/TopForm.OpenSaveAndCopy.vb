Imports EmbroideryWare

Partial Public Class TopForm
    Inherits Form

    ''' <summary>
    ''' Runs on each loaded object so that members missing from files written by older builds get
    ''' usable values before the object is used. Each check fills a default only when the member
    ''' reads as Nothing, so values that were present in the file are kept.
    ''' </summary>
    Public Sub AddMissingFileObjectsForNewFileTypes(ByRef Graphic As GraphicOject)
        ' A missing section order list also resets EditFillOrder to "Auto", because an explicit
        ' order has no sections to refer to.
        If IsNothing(Graphic.SectionOrdering) Then
            Graphic.SectionOrdering = New List(Of SectionOrderingClass)
            Graphic.EditFillOrder = "Auto"
        End If
        If IsNothing(Graphic.EditJumpStitches) Then
            Graphic.EditJumpStitches = "Auto"
        End If
        If IsNothing(Graphic.JumpAnchorPoints) Then
            Graphic.JumpAnchorPoints = New List(Of PointF)
        End If
        If IsNothing(Graphic.LetteringText) Then
            Graphic.LetteringText = ""
        End If
        If IsNothing(Graphic.LetterIsNotStitched) Then
            Graphic.LetterIsNotStitched = New List(Of Boolean)
        End If
        ' A new MultiHoop list starts with one default MultiHoopClass entry rather than empty.
        If IsNothing(Graphic.MultiHoop) Then
            Graphic.MultiHoop = New List(Of MultiHoopClass)
            Dim MyMultiHoopClass As New MultiHoopClass
            Graphic.MultiHoop.Add(MyMultiHoopClass)
        End If
        If IsNothing(Graphic.NodeSnaps) Then
            Dim MyNodeSnaps As New NodeSnapsClass
            Graphic.NodeSnaps = New List(Of NodeSnapsClass)
        End If
        ' When the counts differ, one new NodeSnapsClass is appended per path point onto whatever
        ' the list already holds. For example, 3 path points and an empty list give 3 entries.
        If Graphic.PathPoints.Count <> Graphic.NodeSnaps.Count Then
            For I = 0 To Graphic.PathPoints.Count - 1
                Graphic.NodeSnaps.Add(New NodeSnapsClass)
            Next
        End If
        If IsNothing(Graphic.TextSpacing) Then
            Graphic.TextSpacing = New List(Of Integer)
        End If
        ' The per-letter lists follow the same pattern, keyed to the character count of
        ' LetteringText. For example, "ABC" with an empty TextSpacing list adds three copies of
        ' TextSpacingValue, and TextYOffset, TextRotation and the skew lists each get three zeros.
        If Graphic.TextSpacing.Count <> Graphic.LetteringText.Count Then
            For J = 0 To Graphic.LetteringText.Count - 1
                Graphic.TextSpacing.Add(Graphic.TextSpacingValue)
            Next
        End If
        If IsNothing(Graphic.TextYOffset) Then
            Graphic.TextYOffset = New List(Of Integer)
        End If
        If Graphic.TextYOffset.Count <> Graphic.LetteringText.Count Then
            For J = 0 To Graphic.LetteringText.Count - 1
                Graphic.TextYOffset.Add(0)
            Next
        End If
        If IsNothing(Graphic.TextRotation) Then
            Graphic.TextRotation = New List(Of Integer)
        End If
        If Graphic.TextRotation.Count <> Graphic.LetteringText.Count Then
            For J = 0 To Graphic.LetteringText.Count - 1
                Graphic.TextRotation.Add(0)
            Next
        End If
        If IsNothing(Graphic.TextSkewX) Then
            Graphic.TextSkewX = New List(Of Single)
        End If
        If Graphic.TextSkewX.Count <> Graphic.LetteringText.Count Then
            For J = 0 To Graphic.LetteringText.Count - 1
                Graphic.TextSkewX.Add(0)
            Next
        End If
        If IsNothing(Graphic.TextSkewY) Then
            Graphic.TextSkewY = New List(Of Single)
        End If
        If Graphic.TextSkewY.Count <> Graphic.LetteringText.Count Then
            For J = 0 To Graphic.LetteringText.Count - 1
                Graphic.TextSkewY.Add(0)
            Next
        End If
        If IsNothing(Graphic.Comments) Then
            Graphic.Comments = ""
        End If
        If IsNothing(Graphic.EdgeObjectPoints) Then
            Graphic.EdgeObjectPoints = New List(Of PointF)
        End If
        If IsNothing(Graphic.MultiColorsOriginal) Then
            Graphic.MultiColorsOriginal = New List(Of Integer)
        End If
        If IsNothing(Graphic.MultiColorsNew) Then
            Graphic.MultiColorsNew = New List(Of Integer)
        End If
        If IsNothing(Graphic.EmbroiderySetCreater) Then
            Graphic.EmbroiderySetCreater = ""
        End If
        If IsNothing(Graphic.AddTrimAndStop) Then
            Graphic.AddTrimAndStop = False
        End If
        If IsNothing(Graphic.StartEndPoint) Then
            Graphic.StartEndPoint = "Opposite"
        End If
        If IsNothing(Graphic.UnderlayType) Then
            Graphic.UnderlayType = "None"
        End If
        If IsNothing(Graphic.UnderlayOffset) Then
            Graphic.UnderlayOffset = 4
        End If
        If IsNothing(Graphic.UnderlaySpacing) Then
            Graphic.UnderlaySpacing = 20
        End If
        If IsNothing(Graphic.GroupApplique) Then
            Graphic.GroupApplique = False
        End If
    End Sub
    ''' <summary>
    ''' Loads a design file and marks every stitch point of every object in a Boolean grid. The grid
    ''' is sized from the first object's ProgWidth and ProgHeight, and Overlap is taken from its
    ''' EvenSpacing. Any failure, including an empty list or a point outside the grid, is caught and
    ''' returns False. The ByRef arguments may already have been changed by then.
    ''' </summary>
    Public Function Open(FileName As String, ByRef FillPattern(,) As Boolean, ByRef Overlap As Boolean) As Boolean
        Open = False
        ' An empty name falls through to the initial False result without touching the disk.
        If FileName = "" Then
        Else
            Try
                Dim MyGraphicObjects As List(Of GraphicOject)
                Using MyFileSteam As New System.IO.FileStream(FileName, IO.FileMode.Open, IO.FileAccess.Read)
                Dim MyFormatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter With {.Binder = New DesignFileBinder}
                MyGraphicObjects = MyFormatter.Deserialize(MyFileSteam)
                End Using
                Dim PatternGraphic = MyGraphicObjects.Item(0)
                Overlap = PatternGraphic.EvenSpacing
                ' For example, ProgWidth 10 and ProgHeight 8 give indices 0 to 9 and 0 to 7.
                ReDim FillPattern(PatternGraphic.ProgWidth - 1, PatternGraphic.ProgHeight - 1)
                For I As Integer = 0 To MyGraphicObjects.Count - 1
                    PatternGraphic = MyGraphicObjects.Item(I)
                    ' Non-serialized members must be rebuilt before the points are read.
                    PatternGraphic.InitializeNonSerialiableComponents()
                    For J = 0 To PatternGraphic.StichObjectPoints.Count - 1
                        ' CInt rounds each coordinate to the nearest cell, so (3.6, 2.2) marks
                        ' cell (4, 2).
                        FillPattern(CInt(PatternGraphic.StichObjectPoints.Item(J).X), CInt(PatternGraphic.StichObjectPoints.Item(J).Y)) = True
                    Next

                Next
                Return True
            Catch ex As Exception
                Return False
            End Try
        End If
    End Function
    ''' <summary>
    ''' Returns only the first object in the file, as a copy made through CopyClass. That copy is
    ''' then reinitialized. Any read or cast error gives False.
    ''' </summary>
    Public Function Open(FileName As String, ByRef FillGradient As GraphicOject) As Boolean
        'will open a file containing one grahic (EmbroideryFill)
        Open = False
        If FileName = "" Then
        Else
            Try
                Dim MyGraphicObjects As List(Of GraphicOject)
                Using MyFileSteam As New System.IO.FileStream(FileName, IO.FileMode.Open, IO.FileAccess.Read)
                Dim MyFormatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter With {.Binder = New DesignFileBinder}
                MyGraphicObjects = MyFormatter.Deserialize(MyFileSteam)
                End Using
                FillGradient = CopyClass(MyGraphicObjects(0))
                FillGradient.InitializeNonSerialiableComponents()
                Return True
            Catch ex As Exception
                Return False
            End Try
        End If
    End Function
    ''' <summary>
    ''' Replaces the caller's list reference with the deserialized list, then rebuilds the
    ''' non-serialized members of each object. On failure it returns False, and the caller's
    ''' variable may or may not have been replaced.
    ''' </summary>
    Public Function Open(FileName As String, ByRef MyGraphicObjects As List(Of GraphicOject)) As Boolean
        Open = False
        If FileName = "" Then
        Else
            Try
                Using MyFileSteam As New System.IO.FileStream(FileName, IO.FileMode.Open, IO.FileAccess.Read)
                Dim MyFormatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter With {.Binder = New DesignFileBinder}
                MyGraphicObjects = MyFormatter.Deserialize(MyFileSteam)
                End Using
                For I As Integer = 0 To MyGraphicObjects.Count - 1
                    MyGraphicObjects.Item(I).InitializeNonSerialiableComponents()
                Next
                Return True
            Catch ex As Exception
                Return False
            End Try
        End If
    End Function

    ''' <summary>
    ''' The document caption serves as the file name. SaveCurrentDocument decides whether that is a
    ''' real path or a name that still needs a dialog.
    ''' </summary>
    Private Sub SaveToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveButton.Click, SaveMenu.Click
        'This will save just the graphic files
        'When designing modify the SaveStitchPattern routine
        If AddUsersToToolbar(sender.name) = True Then Exit Sub
        Dim MyDocument As MyDocument = ActiveMdiChild
        If IsNothing(MyDocument) Then Exit Sub
        SaveCurrentDocument(MyDocument.Text)
    End Sub

    ''' <summary>
    ''' A caption containing a backslash is treated as a full path and saved in place. Any other
    ''' caption, such as a new untitled document, opens the Save As dialog. Exceptions are
    ''' swallowed, and SelectingItems runs either way.
    ''' </summary>
    Public Sub SaveCurrentDocument(ByVal SaveAsFileName As String)
        Try
            Dim MyDocument As MyDocument = ActiveMdiChild
            If IsNothing(MyDocument) Then Exit Sub
            If InStr(SaveAsFileName, "\") > 0 Then
                'this as a path
                StartUp.MyTopForm.Save(SaveAsFileName, MyDocument.MyCanvasControl.MyGraphicObjects)
            Else
                StartUp.MyTopForm.SaveAsOptions(0, SaveAsFileName, MyDocument.MyCanvasControl.MyGraphicObjects)
            End If
        Catch ex As Exception

        End Try
        SelectingItems()
    End Sub
    Private Sub SaveAsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveAsMenu.Click
        'this will save all the graphics for a file in different file types
        'When designing modify the SaveStitchPattern routine
        Dim MyDocument As MyDocument = ActiveMdiChild
        If IsNothing(MyDocument) Then Exit Sub
        ' Option 0 offers every save type, so the user can switch format from here.
        SaveAsOptions(0, MyDocument.Text, MyDocument.MyCanvasControl.MyGraphicObjects)
    End Sub
    ''' <summary>
    ''' Options picks the dialog setup. Option 0 offers all five file types and uses the last-used
    ''' folder. Options 1 to 4 each offer a single type and start in a shared folder under the
    ''' common application data location. Any other value shows a dialog with no title or filter
    ''' set.
    ''' </summary>
    Public Sub SaveAsOptions(Options As Integer, SaveAsFileName As String, ByRef MyGraphicObjects As List(Of GraphicOject))
        Dim MySaveFileDialog1 As New SaveFileDialog
        Select Case Options
            Case 0
                MySaveFileDialog1.Title = "Save stich files"
                MySaveFileDialog1.Filter = "Stich files (*.stich)|*.stich|Edge Pattern  files (*.edgpat)|*.edgpat|Fill gradient files (*.filgrd)|*.filgrd|Fill Pattern files (*.filpat)|*.filpat|Stitch Pattern files (*.stipat)|*.stipat"
                ' The text after the last dot preselects the matching filter. For example,
                ' "rose.filpat" selects index 4. A name with no dot, or an unknown extension,
                ' selects index 1.
                Select Case Split(SaveAsFileName, ".").Last
                    Case "stich"
                        MySaveFileDialog1.FilterIndex = 1
                    Case "edgpat"
                        MySaveFileDialog1.FilterIndex = 2
                    Case "filgrd"
                        MySaveFileDialog1.FilterIndex = 3
                    Case "filpat"
                        MySaveFileDialog1.FilterIndex = 4
                    Case "stipat"
                        MySaveFileDialog1.FilterIndex = 5
                    Case Else
                        MySaveFileDialog1.FilterIndex = 1
                End Select
                If System.IO.Directory.Exists(StartUp.AppSettings.Defaults.CurrentDirectory) Then
                    MySaveFileDialog1.InitialDirectory = StartUp.AppSettings.Defaults.CurrentDirectory
                End If
                ' The extension is stripped so that the selected filter supplies it.
                MySaveFileDialog1.FileName = System.IO.Path.GetFileNameWithoutExtension(SaveAsFileName)
            Case 1
                MySaveFileDialog1.Title = "Save edge pattern files"
                MySaveFileDialog1.Filter = "Edge Pattern  files (*.edgpat)|*.edgpat"
                If System.IO.Directory.Exists(StartUp.CommonApplicationDataFolderLocation & "\FillPatterns") Then
                    MySaveFileDialog1.InitialDirectory = StartUp.CommonApplicationDataFolderLocation & "\FillPatterns"
                End If
                MySaveFileDialog1.FileName = System.IO.Path.GetFileNameWithoutExtension(SaveAsFileName)
            Case 2
                MySaveFileDialog1.Title = "Save fill gradient files"
                MySaveFileDialog1.Filter = "Fill gradient files (*.filgrd)|*.filgrd"
                If System.IO.Directory.Exists(StartUp.CommonApplicationDataFolderLocation & "\FillPatterns") Then
                    MySaveFileDialog1.InitialDirectory = StartUp.CommonApplicationDataFolderLocation & "\FillPatterns"
                End If
                MySaveFileDialog1.FileName = System.IO.Path.GetFileNameWithoutExtension(SaveAsFileName)
            Case 3
                MySaveFileDialog1.Title = "Save fill pattern files"
                MySaveFileDialog1.Filter = "Fill Pattern files (*.filpat)|*.filpat"
                If System.IO.Directory.Exists(StartUp.CommonApplicationDataFolderLocation & "\FillPatterns") Then
                    MySaveFileDialog1.InitialDirectory = StartUp.CommonApplicationDataFolderLocation & "\FillPatterns"
                End If
                MySaveFileDialog1.FileName = System.IO.Path.GetFileNameWithoutExtension(SaveAsFileName)
            Case 4
                MySaveFileDialog1.Title = "Save stitch pattern files"
                MySaveFileDialog1.Filter = "Stitch Pattern files (*.stipat)|*.stipat"
                If System.IO.Directory.Exists(StartUp.CommonApplicationDataFolderLocation & "\StitchPatterns") Then
                    MySaveFileDialog1.InitialDirectory = StartUp.CommonApplicationDataFolderLocation & "\StitchPatterns"
                End If
                MySaveFileDialog1.FileName = System.IO.Path.GetFileNameWithoutExtension(SaveAsFileName)
        End Select

        Try
            If MySaveFileDialog1.ShowDialog() = DialogResult.OK Then

                If MySaveFileDialog1.FileName <> "" Then
                    ' GetDirectoryInfo on the file path gives an entry whose Parent is the folder
                    ' holding the file. That folder becomes the next default directory.
                    Dim ParentFolder = My.Computer.FileSystem.GetDirectoryInfo(MySaveFileDialog1.FileName)
                    StartUp.AppSettings.Defaults.CurrentDirectory = ParentFolder.Parent.FullName
                    ' This call goes through the overload that also updates the document caption
                    ' and status.
                    Save(MySaveFileDialog1.FileName, MyGraphicObjects)
                    AddItemsToOpenRecentMenu(MySaveFileDialog1.FileName)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("Exception:" + ex.ToString, "Save error:")
        End Try
    End Sub
    ''' <summary>
    ''' Saves with UpdateDocumentStatus set to True, so the active document takes the new name and
    ''' is marked Saved.
    ''' </summary>
    Public Sub Save(FileName As String, ByRef MyGraphicObjects As List(Of GraphicOject))
        Save(FileName, MyGraphicObjects, True)
    End Sub
    ''' <summary>
    ''' Writes the list with BinaryFormatter, replacing any existing file. Nothing is written unless
    ''' an MDI document is active, even though the list is passed in. UpdateDocumentStatus controls
    ''' whether that document's caption and status follow the save.
    ''' </summary>
    Public Sub Save(FileName As String, ByRef MyGraphicObjects As List(Of GraphicOject), UpdateDocumentStatus As Boolean)
        Try
            Dim MyDocument As MyDocument = ActiveMdiChild
            If IsNothing(MyDocument) Then Exit Sub
            ' InStr returns the match position, and any non-zero position counts as True. So
            ' ".stipat" anywhere in the name takes this branch, and that check comes before the
            ' ".stich" test.
            If InStr(FileName, ".stipat") Then
                Dim Stitches = SaveStitchPattern(MyGraphicObjects)
                ' Only a List(Of PointF) or a List(Of GraphicOject) from SaveStitchPattern is
                ' written. Any other result leaves the file untouched and the status unchanged.
                If TypeOf Stitches Is List(Of PointF) = False And TypeOf Stitches Is List(Of GraphicOject) = False Then Exit Sub
                Dim MyFormatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
                Using MyFileSteam As New System.IO.FileStream(FileName, IO.FileMode.Create, IO.FileAccess.Write)
                MyFormatter.Serialize(MyFileSteam, Stitches)
                End Using
                If UpdateDocumentStatus Then
                    MyDocument.Text = FileName
                    MyDocument.DocumentStatus = "Saved"
                    ActiveThisChild(MyDocument.DocumentGUID)
                End If
            Else
                Dim MyFormatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
                Using MyFileSteam As New System.IO.FileStream(FileName, IO.FileMode.Create, IO.FileAccess.Write)
                Dim MyTickCount As Long = GetTickCount()
                MyFormatter.Serialize(MyFileSteam, MyGraphicObjects)
                End Using
                If UpdateDocumentStatus Then
                    MyDocument.Text = FileName
                    MyDocument.DocumentStatus = "Saved"
                    ActiveThisChild(MyDocument.DocumentGUID)
                End If
                ' After a .stich save, embroidery exports are produced from the same base name.
                ' For example, "C:\a\rose.stich" passes "C:\a\rose".
                If InStr(FileName, ".stich") Then ExportEmbroideryFilesFromSave(ReplaceCharacterWithCharacter(FileName, ".stich", "")) 'we output the file
            End If
        Catch ex As Exception
            MessageBox.Show("Exception:" + ex.ToString, "Save error:")
        End Try
    End Sub
    Private Sub ExitToolsStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExitMenu.Click
        ' Closing the form raises FormClosed, which runs EndProgram.
        Me.Close()
    End Sub
    Private Sub CutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CutMenu.Click
        If AddUsersToToolbar(sender.name) = True Then Exit Sub
        Dim MyDocument As MyDocument = ActiveMdiChild
        If IsNothing(MyDocument) Then Exit Sub
        If IsNothing(MyDocument.MyCanvasControl) Then Exit Sub
        ' Both the internal list and the system clipboard are cleared. Paste checks for a
        ' clipboard image first, so an old image would otherwise win over the cut objects.
        MyCutCopyPasteGraphic.Clear()
        Clipboard.Clear()
        ' The loop goes backwards so that RemoveAt does not shift objects that have not been
        ' visited yet. The objects themselves move into the cut list, last one first, instead of
        ' being copied.
        For J = MyDocument.MyCanvasControl.MyGraphicObjects.Count - 1 To 0 Step -1
            If MyDocument.MyCanvasControl.MyGraphicObjects(J).Selected Then
                MyCutCopyPasteGraphic.Add(MyDocument.MyCanvasControl.MyGraphicObjects(J))
                MyDocument.MyCanvasControl.MyGraphicObjects.RemoveAt(J)
                ' Resetting PasteOffset makes the next paste start from the base offset.
                PasteOffset = 0
            End If
        Next
        ' The undo snapshot is taken after the removal, so undo restores the cut objects.
        MyDocument.MyCanvasControl.UpdateUndoBuffer(True, True)
        SelectingItems()
    End Sub
    Private Sub CopyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopyMenu.Click
        If AddUsersToToolbar(sender.name) = True Then Exit Sub
        Dim MyDocument As MyDocument = ActiveMdiChild
        If IsNothing(MyDocument) Then Exit Sub
        If IsNothing(MyDocument.MyCanvasControl) Then Exit Sub
        CopyGraphics()
        SelectingItems()
    End Sub

    ''' <summary>
    ''' Fills the shared cut/copy list with CopyClass copies of the selected objects and deselects
    ''' the originals. The redraw at the end shows them unselected. Both lists are cleared before
    ''' the active-document check, so with no document they end up empty.
    ''' </summary>
    Public Sub CopyGraphics()
        MyCutCopyPasteGraphic.Clear()
        Clipboard.Clear()
        Dim MyDocument As MyDocument = ActiveMdiChild
        If IsNothing(MyDocument) Then Exit Sub
        For J = 0 To MyDocument.MyCanvasControl.MyGraphicObjects.Count - 1
            If MyDocument.MyCanvasControl.MyGraphicObjects(J).Selected Then
                MyDocument.MyCanvasControl.MyGraphicObjects(J).Selected = False
                MyCutCopyPasteGraphic.Add(CopyClass(MyDocument.MyCanvasControl.MyGraphicObjects(J)))
                PasteOffset = 0
            End If
        Next
        MyDocument.MyCanvasControl.RedrawObjectsOnTheCanvas(True)
    End Sub
    ''' <summary>
    ''' Uses its own list, MyCopyGraphicForObjects. The cut/copy list and the system clipboard are
    ''' left alone, so a normal paste is not affected.
    ''' </summary>
    Public Sub CopyGraphicsForObjectsOnly()
        Dim MyDocument As MyDocument = ActiveMdiChild
        If IsNothing(MyDocument) Then Exit Sub
        If IsNothing(MyDocument.MyCanvasControl) Then Exit Sub
        MyCopyGraphicForObjects.Clear()
        For J = 0 To MyDocument.MyCanvasControl.MyGraphicObjects.Count - 1
            If MyDocument.MyCanvasControl.MyGraphicObjects(J).Selected Then
                MyDocument.MyCanvasControl.MyGraphicObjects(J).Selected = False
                MyCopyGraphicForObjects.Add(CopyClass(MyDocument.MyCanvasControl.MyGraphicObjects(J)))
                PasteOffset = 0
            End If
        Next
        MyDocument.MyCanvasControl.RedrawObjectsOnTheCanvas(True)
    End Sub
    Public Sub CopyGraphics(DoNotActivateSelect As Boolean)
        Dim MyDocument As MyDocument = ActiveMdiChild
        If IsNothing(MyDocument) Then Exit Sub
        If IsNothing(MyDocument.MyCanvasControl) Then Exit Sub
        MyCutCopyPasteGraphic.Clear()
        Clipboard.Clear()
        ' The source GUIDs recorded below are kept in MyMirrorCopiedGraphicGuid. Paste records the
        ' pasted copies' TempGuids separately in MyMirrorPastedGraphicGuid.
        MyMirrorCopiedGraphicGuid.Clear()
        'Assign a new guid.  Later used to identify which one to mirror
        For J = 0 To MyDocument.MyCanvasControl.MyGraphicObjects.Count - 1
            ' Every object, selected or not, gets a fresh TempGuid, so stale values from an
            ' earlier copy cannot match.
            MyDocument.MyCanvasControl.MyGraphicObjects(J).TempGuid = System.Guid.NewGuid
        Next
        For J = 0 To MyDocument.MyCanvasControl.MyGraphicObjects.Count - 1
            ' Construction lines are skipped even when selected.
            If MyDocument.MyCanvasControl.MyGraphicObjects(J).Selected And MyDocument.MyCanvasControl.MyGraphicObjects(J).ConstructionLine = False Then
                MyMirrorCopiedGraphicGuid.Add(MyDocument.MyCanvasControl.MyGraphicObjects(J).TempGuid)
                MyDocument.MyCanvasControl.MyGraphicObjects(J).Selected = False
                MyCutCopyPasteGraphic.Add(CopyClass(MyDocument.MyCanvasControl.MyGraphicObjects(J)))
                ' The copy gets yet another GUID, so it never shares a TempGuid with the original
                ' whose GUID was just recorded.
                MyCutCopyPasteGraphic.Last.TempGuid = System.Guid.NewGuid
                PasteOffset = 0
            End If
        Next
        MyDocument.MyCanvasControl.RedrawObjectsOnTheCanvas(True)
    End Sub
    ''' <summary>
    ''' GraphicID is a list index, not the object's ID property, and an out-of-range value throws.
    ''' The object's selection is left unchanged and the canvas is not redrawn.
    ''' </summary>
    Public Sub CopyGraphics(GraphicID As Integer)

        Dim MyDocument As MyDocument = ActiveMdiChild
        If IsNothing(MyDocument) Then Exit Sub
        If IsNothing(MyDocument.MyCanvasControl) Then Exit Sub
        MyCutCopyPasteGraphic.Clear()
        Clipboard.Clear()
        MyCutCopyPasteGraphic.Add(CopyClass(MyDocument.MyCanvasControl.MyGraphicObjects(GraphicID)))
        PasteOffset = 0
    End Sub
End Class
