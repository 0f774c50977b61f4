Option Strict Off
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Windows.Documents
Imports EmbroideryWare
Imports AxAcroPDFLib

Partial Public Class TopForm
    Inherits Form

    ''' <summary>
    ''' Handles the new-document menu items and toolbar button. AddUsersToToolbar gets the clicked
    ''' control's name, read late-bound from sender, and returns True when it has taken the click
    ''' for toolbar customising; in that case no document is created.
    ''' </summary>
    Private Sub ShowNewForm(sender As Object, e As EventArgs) Handles NewMenu.Click, NewButton.Click, NewWindowMenu.Click
        If AddUsersToToolbar(sender.name) = False Then
                CreateANewDocumentNow()
            End If
    End Sub

    ''' <summary>
    ''' Creates a blank document. When the new child is the active one, its status is set to "Saved"
    ''' so it starts out unmodified, and SelectingItems then refreshes the selection-dependent UI.
    ''' </summary>
    Public Sub CreateANewDocumentNow()
        Dim MyDocument As MyDocument
        CreateNewDocument()
        MyDocument = ActiveMdiChild
        If Not IsNothing(MyDocument) Then
            MyDocument.DocumentStatus = "Saved"
            SelectingItems()
        End If
    End Sub

    ''' <summary>
    ''' Builds and shows a new MDI child, then sets it up through ActiveMdiChild, relying on Show
    ''' having made the new child active. OpenFile and EditObjectNow both call this first and then
    ''' fill the blank canvas.
    ''' </summary>
    Public Sub CreateNewDocument()
        Dim ChildForm = New MyDocument
        ChildForm.MdiParent = Me
        ' The counter only grows, so default titles stay distinct in a session: the first call
        ' gives "Document 1" and the next gives "Document 2".
        m_ChildFormNumber += 1
        ChildForm.Text = "Document " & m_ChildFormNumber
        ChildForm.Show()
        Dim MyDocument As MyDocument
        MyDocument = ActiveMdiChild
        If Not IsNothing(MyDocument) Then
            ' ActiveThisChild and the FromGUIDDocument link use this GUID to find this window
            ' again.
            MyDocument.DocumentGUID = Guid.NewGuid()
            MyDocument.WindowState = FormWindowState.Maximized
            MyDocument.SplitContainer1.SplitterDistance = AppSettings.Defaults.Splitter1Distace
            MyDocument.SplitContainer2.SplitterDistance = AppSettings.Defaults.Splitter2Distace
            ' The canvas origin starts at the centre of the control, measured after maximizing; an
            ' 800 by 600 canvas starts at (400, 300).
            MyDocument.MyCanvasControl.CanvasStartX = CSng(MyDocument.MyCanvasControl.Width / 2)
            MyDocument.MyCanvasControl.CanvasStartY = CSng(MyDocument.MyCanvasControl.Height / 2)
            ' Zoom is divided by the calibration value, so a calibration of 1.25 gives a starting
            ' zoom of 100 / 1.25 = 80, and a calibration of 1 gives 100.
            MyDocument.MyCanvasControl.CurrentZoomValue = 100 / AppSettings.CalibrationValue
            MyDocument.MyCanvasControl.UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
            ' The handle pen is 1 wide and the start and stop endpoint pens are 2 wide; each pen
            ' takes its colour from a fixed slot of AppSettings.SectionColors.
            MyDocument.MyCanvasControl.HandlePen = New Pen(AppSettings.SectionColors(7), 1.0)
            MyDocument.MyCanvasControl.StartEndpointPen = New Pen(AppSettings.SectionColors(8), 2.0)
            MyDocument.MyCanvasControl.StopEndpointPen = New Pen(AppSettings.SectionColors(9), 2.0)
        End If
    End Sub


    ''' <summary>
    ''' Uses the same toolbar-customising check as ShowNewForm, then opens the dialog with option 0,
    ''' which offers every supported file type.
    ''' </summary>
    Private Sub OpenFile(sender As Object, e As EventArgs) Handles OpenMenu.Click, OpenButton.Click
        If AddUsersToToolbar(sender.name) = False Then
                OpenOptions(0)
            End If
    End Sub

    ''' <summary>
    ''' Options picks the dialog setup. Option 0 offers all types from the last-used folder, 1 to 3
    ''' offer the pattern and gradient types from FillPatterns, 4 offers stitch patterns and 5
    ''' offers archived .stich files. Any other value shows the dialog with no title or filter. A
    ''' start folder is set only when it exists.
    ''' </summary>
    Public Sub OpenOptions(Options As Integer)
        Dim OpenFileDialog As New OpenFileDialog
        Select Case Options
            Case 0
                OpenFileDialog.Title = "Open stich files"
                OpenFileDialog.Filter = "Stich files (*.stich)|*.stich|Edge Pattern  files (*.edgpat)|*.edgpat|Fill gradient files (*.filgrd)|*.filgrd|Fill Pattern files (*.filpat)|*.filpat|Stitch Pattern files (*.stipat)|*.stipat"
                If Directory.Exists(AppSettings.Defaults.CurrentDirectory) = True Then OpenFileDialog.InitialDirectory = AppSettings.Defaults.CurrentDirectory
            Case 1
                OpenFileDialog.Title = "Open edge pattern files"
                OpenFileDialog.Filter = "Edge Pattern  files (*.edgpat)|*.edgpat"
                If Directory.Exists(CommonApplicationDataFolderLocation & "\FillPatterns") = True Then OpenFileDialog.InitialDirectory = CommonApplicationDataFolderLocation & "\FillPatterns"
            Case 2
                OpenFileDialog.Title = "Open fill gradient files"
                OpenFileDialog.Filter = "Fill gradient files (*.filgrd)|*.filgrd"
                If Directory.Exists(CommonApplicationDataFolderLocation & "\FillPatterns") = True Then OpenFileDialog.InitialDirectory = CommonApplicationDataFolderLocation & "\FillPatterns"
            Case 3
                OpenFileDialog.Title = "Open fill pattern files"
                OpenFileDialog.Filter = "Fill Pattern files (*.filpat)|*.filpat"
                If Directory.Exists(CommonApplicationDataFolderLocation & "\FillPatterns") = True Then OpenFileDialog.InitialDirectory = CommonApplicationDataFolderLocation & "\FillPatterns"
            Case 4
                OpenFileDialog.Title = "Open stitch pattern files"
                OpenFileDialog.Filter = "Stitch Pattern files (*.stipat)|*.stipat"
                If Directory.Exists(CommonApplicationDataFolderLocation & "\StitchPatterns") = True Then OpenFileDialog.InitialDirectory = CommonApplicationDataFolderLocation & "\StitchPatterns"
            Case 5
                OpenFileDialog.Title = "Open archived file"
                OpenFileDialog.Filter = "Stich files (*.stich)|*.stich"
                If Directory.Exists(CommonApplicationDataFolderLocation & "\ArchivedFiles") = True Then OpenFileDialog.InitialDirectory = CommonApplicationDataFolderLocation & "\ArchivedFiles"
        End Select
        ' This catches any exception from OpenFile, including a failed deserialization that
        ' OpenFile rethrows after closing the half-built document, and shows it in a message box.
        ' SelectingItems runs afterwards whether or not a file was opened.
        Try
            If OpenFileDialog.ShowDialog() = DialogResult.OK Then OpenFile(OpenFileDialog.FileName)
        Catch ex As Exception
            MessageBox.Show("Exception:" & ex.ToString, "Load error:")
        End Try
        SelectingItems()
    End Sub

    ''' <summary>
    ''' Loads a file into a new document. Names containing ".stipat" go through
    ''' OpenStitchPatternFile; any other file is read as a binary-serialized object list. Every
    ''' object is then prepared and those with NaN points are dropped. Finally the window is
    ''' refreshed, zoomed and added to the recent-files list. An empty name does nothing.
    ''' </summary>
    Public Sub OpenFile(FileName As String)
        If Not FileName = "" Then
            Dim DirectoryInfo As DirectoryInfo
            ' GetDirectoryInfo is given the file path, so its Parent is the folder holding the
            ' file; a\b\rose.stich gives a\b. That folder becomes the next dialog start folder.
            DirectoryInfo = My.Computer.FileSystem.GetDirectoryInfo(FileName)
            AppSettings.Defaults.CurrentDirectory = DirectoryInfo.Parent.FullName()
            CreateNewDocument()
            Dim MyDocument As MyDocument
            MyDocument = ActiveMdiChild
            If Not IsNothing(MyDocument) Then
                ' InStr returns a 1-based position, or 0 when there is no match, and Option Strict
                ' Off lets that number act as the condition. So any name that contains ".stipat"
                ' anywhere takes this branch.
                If InStr(FileName, ".stipat") Then
                    ' A fresh object is added first, and the stitch pattern is read into the list
                    ' that holds it.
                    MyDocument.MyCanvasControl.MyGraphicObjects.Add(CreateNewGraphObject())
                    OpenStitchPatternFile(MyDocument.MyCanvasControl.MyGraphicObjects, FileName)
                Else
                Dim FileStreamFile As New FileStream(FileName, FileMode.Open, FileAccess.Read)
                ' DesignFileBinder is set as the formatter's Binder, which resolves the serialized
                ' type names while reading.
                Dim ser As New BinaryFormatter With {.Binder = New DesignFileBinder}
                Try
                    MyDocument.MyCanvasControl.MyGraphicObjects = ser.Deserialize(FileStreamFile)
                Catch
                    MyDocument.DocumentStatus = "Saved"
                    MyDocument.Close()
                    Throw
                Finally
                    FileStreamFile.Close()
                End Try
                End If
                ' Deserialized objects need their non-serialized parts rebuilt, so this walks the
                ' top level and three levels of children. Any "EmbroideryFont" object shows the
                ' lettering licence notice and closes the main form.
                For Each MyGraph In MyDocument.MyCanvasControl.MyGraphicObjects
                    If MyGraph.TypeOfStichLine = "EmbroideryFont" Then
                        MsgBox(My.Resources.LetteringLicenseNotice)
                        MyTopForm.Close()
                    End If
                    MyGraph.InitializeNonSerialiableComponents()
                    ' Only the top level gets an empty list in place of Nothing, so that the child
                    ' loops below and AddMissingObjects can iterate it.
                    If IsNothing(MyGraph.ChildGraphic) = True Then
                        MyGraph.ChildGraphic = New List(Of GraphicOject)
                    End If
                    For Each ChildGraph In MyGraph.ChildGraphic
                        ChildGraph.InitializeNonSerialiableComponents()
                        For Each GrandChildGraph In ChildGraph.ChildGraphic
                            GrandChildGraph.InitializeNonSerialiableComponents()
                            For Each GreatGrandGraph In GrandChildGraph.ChildGraphic
                                GreatGrandGraph.InitializeNonSerialiableComponents()
                            Next GreatGrandGraph
                        Next GrandChildGraph
                    Next ChildGraph
                    ' In a "Fill" object, a child with none of the eight role flags set is treated
                    ' as a hole. A child whose only set flag is IsUnderlay is left alone, while
                    ' one with all eight flags False gets IsHole = True.
                    If MyGraph.TypeOfStichLine = "Fill" Then
                        For Each ChildGraph In MyGraph.ChildGraphic
                            If ChildGraph.IsSectionStartPath = False And ChildGraph.IsUnderlay = False And ChildGraph.IsEndPath = False And ChildGraph.IsHole = False And ChildGraph.IsAdded = False And ChildGraph.IsEmboss = False And ChildGraph.IsShapeCurve = False And ChildGraph.IsIntersection = False Then ChildGraph.IsHole = True
                        Next ChildGraph
                    End If
                    AddMissingObjects(MyGraph)
                Next MyGraph
                ' The loop runs from the end so that RemoveAt does not shift indices not yet
                ' visited. With three objects and a NaN point in the one at index 1, that object
                ' is removed and index 0 is still checked. Exit For stops scanning the points of
                ' the removed object.
                For Index = MyDocument.MyCanvasControl.MyGraphicObjects.Count - 1 To 0 Step -1
                    Dim MyGraph = MyDocument.MyCanvasControl.MyGraphicObjects(Index)
                    For Each PathPoint As PointF In MyGraph.PathPoints
                        If Double.IsNaN(PathPoint.X) Or Double.IsNaN(PathPoint.Y) Then
                            MyDocument.MyCanvasControl.MyGraphicObjects.RemoveAt(Index)
                            Exit For
                        End If
                    Next PathPoint
                Next Index
                MyDocument.Text = FileName
                For index1 = 0 To MyDocument.MyCanvasControl.MyGraphicObjects.Count - 1
                    MyDocument.MyCanvasControl.SetGraphicUpdateFlags(index1)
                Next index1
                MyDocument.MyCanvasControl.UpdateGridAppsettings()
                ' The loaded state becomes the first undo entry, and only then is the status set
                ' to "Saved", so the freshly loaded document starts unmodified.
                MyDocument.MyCanvasControl.UpdateUndoBuffer(True, True)
                MyDocument.DocumentStatus = "Saved"
                ' LastItemClicked points at the last object, or is -1 when the file had no objects
                ' or all were dropped.
                MyDocument.MyCanvasControl.LastItemClicked = MyDocument.MyCanvasControl.MyGraphicObjects.Count - 1
                SelectingItems()
                ' The document is re-activated by its GUID and fetched again from ActiveMdiChild.
                ' This happens before the window is maximized and the splitters are restored, so
                ' those settings and ZoomAll act on this document.
                ActiveThisChild(MyDocument.DocumentGUID)
                MyDocument = ActiveMdiChild
                MyDocument.WindowState = FormWindowState.Maximized
                MyDocument.SplitContainer1.SplitterDistance = AppSettings.Defaults.Splitter1Distace
                MyDocument.SplitContainer2.SplitterDistance = AppSettings.Defaults.Splitter2Distace
                ZoomAll()
                AddItemsToOpenRecentMenu(FileName)
            End If
        End If
    End Sub

        ''' <summary>
        ''' Runs AddMissingFileObjectsForNewFileTypes on a graphic and on its descendants down to
        ''' five levels below it. Each call needs a GraphicOject variable, so every item is copied
        ''' into MyGraph, passed in, and then assigned back.
        ''' </summary>
        Public Sub AddMissingObjects(ByRef Graphic As Object)
            Dim MyGraph As GraphicOject = Graphic
            AddMissingFileObjectsForNewFileTypes(MyGraph)
            Graphic = MyGraph
            For Each ChildGraphic In Graphic.ChildGraphic
                MyGraph = ChildGraphic
                AddMissingFileObjectsForNewFileTypes(MyGraph)
                ChildGraphic = MyGraph
                For Each GrandChildGraphic In ChildGraphic.ChildGraphic
                    MyGraph = GrandChildGraphic
                    AddMissingFileObjectsForNewFileTypes(MyGraph)
                    GrandChildGraphic = MyGraph
                    For Each GreatGrandChildGraphic In GrandChildGraphic.ChildGraphic
                        MyGraph = GreatGrandChildGraphic
                        AddMissingFileObjectsForNewFileTypes(MyGraph)
                        GreatGrandChildGraphic = MyGraph
                        For Each GreatGreatGrandChildGraphic In GreatGrandChildGraphic.ChildGraphic
                            MyGraph = GreatGreatGrandChildGraphic
                            AddMissingFileObjectsForNewFileTypes(MyGraph)
                            GreatGreatGrandChildGraphic = MyGraph
                            For Each LastGraphic In GreatGreatGrandChildGraphic.ChildGraphic
                                MyGraph = LastGraphic
                                AddMissingFileObjectsForNewFileTypes(MyGraph)
                                LastGraphic = MyGraph
                            Next LastGraphic
                        Next GreatGreatGrandChildGraphic
                    Next GreatGrandChildGraphic
                Next GrandChildGraphic
            Next ChildGraphic
        End Sub


    End Class
