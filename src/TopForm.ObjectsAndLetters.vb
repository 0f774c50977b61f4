Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Runtime.Serialization.Formatters.Binary

Partial Public Class TopForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The letters open for editing, by the DocumentGUID of the document that shows the letter.
    ''' Item1 is the TempGuid given to the graphic the letter came from (a lettering object, or a
    ''' letter itself), Item2 the LetterID of the letter.
    ''' </summary>
    Private EditedLetters As New Dictionary(Of Guid, Tuple(Of Guid, String))

#Region "Stitch types"

    ''' <summary>
    ''' The selected graphics become satins whose width points follow the path (SatinManual False).
    ''' </summary>
    Public Sub AutomaticSatin()

        If RunHelpVideo("AutomaticSatin") Then Exit Sub

        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) OrElse IsNothing(MyDoc.MyCanvasControl) OrElse NothingSelected() Then Exit Sub

        For Each Mygraphicsobject As GraphicOject In MyDoc.MyCanvasControl.MyGraphicObjects
            If Mygraphicsobject.Selected Then
                MyDoc.UpdateStitchType(Mygraphicsobject, "Satin")
                Mygraphicsobject.SatinManual = False
                MyDoc.MyCanvasControl.SetGraphicUpdateFlags(Mygraphicsobject)
            End If
        Next

        MyDoc.MyCanvasControl.UpdatePropertyGrid()
        MyDoc.MyCanvasControl.UpdateUndoBuffer(True, False)

        SelectingItems()
    End Sub

    ''' <summary>
    ''' The selected graphics become satins whose two edges can be edited by hand. As in
    ''' LineSatins, the first pass builds the edges from the path (the undo buffer update rebuilds
    ''' them), and only then are the graphics marked manual.
    ''' </summary>
    Public Sub ManualSatin()

        If RunHelpVideo("ManualSatin") Then Exit Sub

        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) OrElse IsNothing(MyDoc.MyCanvasControl) OrElse NothingSelected() Then Exit Sub

        For Each Mygraphicsobject As GraphicOject In MyDoc.MyCanvasControl.MyGraphicObjects
            If Mygraphicsobject.Selected Then
                MyDoc.MyCanvasControl.SetGraphicUpdateFlags(Mygraphicsobject)
                MyDoc.UpdateStitchType(Mygraphicsobject, "Satin")
            End If
        Next

        MyDoc.MyCanvasControl.UpdateUndoBuffer()

        For Each Mygraphicsobject As GraphicOject In MyDoc.MyCanvasControl.MyGraphicObjects
            If Mygraphicsobject.Selected Then
                MyDoc.MyCanvasControl.SetGraphicUpdateFlags(Mygraphicsobject)
                Mygraphicsobject.SatinManual = True
            End If
        Next

        MyDoc.MyCanvasControl.UpdatePropertyGrid()
        MyDoc.MyCanvasControl.UpdateUndoBuffer(True)

        SelectingItems()
    End Sub

    ''' <summary>
    ''' Opens the stitch pattern panel for the selection. Picking a pattern there makes the
    ''' selected graphics stitch patterns (StitchPatternSelectionControl.UpdateDesign).
    ''' </summary>
    Public Sub StitchPatternQuickMenu()
        If RunHelpVideo("StitchPatternQuickMenu") Then Exit Sub
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        If NothingSelected() Then Exit Sub
        MyDoc.MyStitchPatternSelectionControl.LoadMe()
    End Sub

    ''' <summary>
    ''' Opens the lettering file panel for the selection, which makes the selected graphics
    ''' lettering and lays the letters of the chosen file along them.
    ''' </summary>
    Public Sub LetteringQuickMenu()
        If RunHelpVideo("LetteringQuickMenu") Then Exit Sub
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        If NothingSelected() Then Exit Sub
        MyDoc.MyLetteringFileSelectionControl.StitchType = "Lettering"
        MyDoc.MyLetteringFileSelectionControl.LoadMe()
    End Sub

    ''' <summary>
    ''' As LetteringQuickMenu, for envelope lettering.
    ''' </summary>
    Public Sub EnvelopeLetteringQuickMenu()
        If RunHelpVideo("EnvelopeLetteringQuickMenu") Then Exit Sub
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        If NothingSelected() Then Exit Sub
        MyDoc.MyLetteringFileSelectionControl.StitchType = "EnvelopeLettering"
        MyDoc.MyLetteringFileSelectionControl.LoadMe()
    End Sub

#End Region

#Region "Multi-step modes"

    ''' <summary>
    ''' Mode "AddEmboss": the first click picks the graphic that receives the emboss, the second
    ''' the graphic that becomes it (CanvasControl.AddEmboss).
    ''' </summary>
    Public Sub AddEmbossOption()
        If RunHelpVideo("AddEmbossOption") Then Exit Sub

        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub

        SetButtonChecked("AddEmbossMenu,AddEmbossButton", True)
        IsOverHighlightedActive = True
        MyDoc.MyCanvasControl.MultiStepIndex = 0
        MyDoc.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
        MyDoc.MyCanvasControl.CurrentMode = "AddEmboss"

        UpdateInstructionStatusBar(My.Resources.AddEmbossStep1)
    End Sub

    ''' <summary>
    ''' Mode "PickAPointOnACurve": a click on a line or curve adds an end point there, in the same
    ''' graphic (CanvasControl.FindPointAlongCurve).
    ''' </summary>
    Public Sub PickAPointOnACurve()
        If RunHelpVideo("PickAPointOnACurve") Then Exit Sub

        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) Then Exit Sub
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub

        SetButtonChecked("AddEndpointByChoosingAPointAlongTheCurveMenu,PickAPointOnCurveButton", True)
        IsOverHighlightedActive = True
        MyDoc.MyCanvasControl.MultiStepIndex = 0
        MyDoc.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
        MyDoc.MyCanvasControl.CurrentMode = "PickAPointOnACurve"

        UpdateInstructionStatusBar(My.Resources.SplitCurvesAtNewPoint)
    End Sub

#End Region

#Region "Objects"

    ''' <summary>
    ''' Groups the selected graphics into one graphic of type "Object", put where the first of them
    ''' was. Its first child is an "ObjectsChildren" group holding the graphics themselves, as
    ''' EditObjectNow and the thumbnails read it. The object's own path is the box around them.
    ''' </summary>
    Public Sub MakeObject()
        If RunHelpVideo("MakeObject") Then Exit Sub

        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) OrElse IsNothing(MyDoc.MyCanvasControl) OrElse NothingSelected() Then Exit Sub

        Dim ObjectsChildren As New GraphicOject
        ObjectsChildren.InitializeNonSerialiableComponents()
        ObjectsChildren.TypeOfStichLine = "ObjectsChildren"

        Dim InsertAt As Integer = 0
        For Index As Integer = MyDoc.MyCanvasControl.MyGraphicObjects.Count - 1 To 0 Step -1
            Dim MyGraphic As GraphicOject = MyDoc.MyCanvasControl.MyGraphicObjects(Index)
            If MyGraphic.Selected Then
                MyGraphic.Selected = False
                ObjectsChildren.ChildGraphic.Insert(0, MyGraphic)
                MyDoc.MyCanvasControl.MyGraphicObjects.RemoveAt(Index)
                InsertAt = Index
            End If
        Next

        Dim NewObject As GraphicOject = CreateNewGraphObject()
        NewObject.TypeOfStichLine = "Object"
        NewObject.ChildGraphic.Clear()
        NewObject.ChildGraphic.Add(ObjectsChildren)
        NewObject.ColorNumber = ObjectsChildren.ChildGraphic(0).ColorNumber
        NewObject.Color = ObjectsChildren.ChildGraphic(0).Color
        SetObjectOutline(NewObject, Nothing)
        NewObject.Selected = True

        MyDoc.MyCanvasControl.MyGraphicObjects.Insert(InsertAt, NewObject)
        MyDoc.MyCanvasControl.SetGraphicUpdateFlags(NewObject)
        MyDoc.MyCanvasControl.UpdatePropertyGrid()
        MyDoc.MyCanvasControl.UpdateUndoBuffer(True, True)

        SelectingItems()
    End Sub

    ''' <summary>
    ''' Puts the graphics of every selected object back into the design in its place, selected.
    ''' If the object was moved, scaled or rotated since it was made, they are placed the same way.
    ''' </summary>
    Public Sub ExplodeObject()
        If RunHelpVideo("ExplodeObject") Then Exit Sub

        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) OrElse IsNothing(MyDoc.MyCanvasControl) OrElse NothingSelected() Then Exit Sub

        Dim Exploded As Boolean = False
        For Index As Integer = MyDoc.MyCanvasControl.MyGraphicObjects.Count - 1 To 0 Step -1
            Dim MyObject As GraphicOject = MyDoc.MyCanvasControl.MyGraphicObjects(Index)
            If MyObject.Selected And MyObject.TypeOfStichLine = "Object" And MyObject.ChildGraphic.Count > 0 Then
                Dim Placement As Matrix = ObjectPlacement(MyObject)
                Dim ObjectGraphics As List(Of GraphicOject) = MyObject.ChildGraphic(0).ChildGraphic
                MyDoc.MyCanvasControl.MyGraphicObjects.RemoveAt(Index)
                For ChildIndex As Integer = ObjectGraphics.Count - 1 To 0 Step -1
                    Dim MyGraphic As GraphicOject = ObjectGraphics(ChildIndex)
                    If Not IsNothing(Placement) Then TransformGraphicTree(MyGraphic, Placement)
                    InitializeGraphicTree(MyGraphic)
                    MyGraphic.Selected = True
                    MyDoc.MyCanvasControl.MyGraphicObjects.Insert(Index, MyGraphic)
                    MyDoc.MyCanvasControl.SetGraphicUpdateFlags(MyGraphic)
                Next
                Exploded = True
            End If
        Next

        If Exploded = False Then
            MsgBox("Select the object to explode first.")
            Exit Sub
        End If

        MyDoc.MyCanvasControl.UpdatePropertyGrid()
        MyDoc.MyCanvasControl.UpdateUndoBuffer(True, True)

        SelectingItems()
    End Sub

    ''' <summary>
    ''' Ends EditObjectNow. In the document that edits an object's graphics, they replace the
    ''' graphics of the object (ObjectBeingModified) in the document they came from, which is
    ''' activated and updated. In a document opened on a linked object's file, the file is saved
    ''' and the objects linked to it in the document it came from are read again. Saving into a
    ''' linked object's document saves its file as well.
    ''' </summary>
    Public Sub SaveObjectChanges()
        Dim EditDocument As MyDocument = ActiveMdiChild
        If IsNothing(EditDocument) OrElse IsNothing(EditDocument.MyCanvasControl) Then Exit Sub

        If EditDocument.EditingObject Then
            Dim SourceDocument As MyDocument = FindDocument(EditDocument.FromGUIDDocument)
            If IsNothing(SourceDocument) Then
                MsgBox("The design this object comes from is no longer open.")
                Exit Sub
            End If
            Dim ObjectIndex As Integer = SourceDocument.MyCanvasControl.ObjectBeingModified
            If ObjectIndex < 0 OrElse ObjectIndex >= SourceDocument.MyCanvasControl.MyGraphicObjects.Count OrElse
                SourceDocument.MyCanvasControl.MyGraphicObjects(ObjectIndex).TypeOfStichLine <> "Object" OrElse
                SourceDocument.MyCanvasControl.MyGraphicObjects(ObjectIndex).ChildGraphic.Count = 0 Then
                MsgBox("The object being edited can no longer be found.")
                Exit Sub
            End If

            Dim MyObject As GraphicOject = SourceDocument.MyCanvasControl.MyGraphicObjects(ObjectIndex)
            Dim Placement As Matrix = ObjectPlacement(MyObject)
            Dim NewGraphics As New List(Of GraphicOject)
            For Each MyGraphic As GraphicOject In EditDocument.MyCanvasControl.MyGraphicObjects
                NewGraphics.Add(CopyClass(MyGraphic))
                InitializeGraphicTree(NewGraphics.Last)
                NewGraphics.Last.Selected = False
            Next
            MyObject.ChildGraphic(0).ChildGraphic = NewGraphics
            SetObjectOutline(MyObject, Placement)
            EditDocument.DocumentStatus = "Saved"

            ActiveThisChild(SourceDocument.DocumentGUID)
            SourceDocument.MyCanvasControl.SetGraphicUpdateFlags(MyObject)
            SourceDocument.MyCanvasControl.UpdatePropertyGrid()
            SourceDocument.MyCanvasControl.UpdateUndoBuffer(True, True)

            If SourceDocument.EditingLinkedObject Then SaveLinkedObject(SourceDocument)
        ElseIf EditDocument.EditingLinkedObject Then
            SaveLinkedObject(EditDocument)
        End If
    End Sub

    ''' <summary>
    ''' Writes the document opened on a linked object's file back to that file, then gives the
    ''' objects linked to the file, in the document it was opened from, the new graphics.
    ''' </summary>
    Private Sub SaveLinkedObject(ByVal LinkedDocument As MyDocument)
        Try
            Using WriteStream As New FileStream(LinkedDocument.FromLinkedDocumentName, FileMode.Create, FileAccess.Write)
                Dim writer As New BinaryFormatter
                writer.Serialize(WriteStream, LinkedDocument.MyCanvasControl.MyGraphicObjects)
            End Using
        Catch ex As Exception
            MsgBox("The object file could not be saved. " & ex.Message)
            Exit Sub
        End Try
        LinkedDocument.DocumentStatus = "Saved"

        Dim SourceDocument As MyDocument = FindDocument(LinkedDocument.FromGUIDDocument)
        If IsNothing(SourceDocument) Then Exit Sub
        If LinkedDocument.MyCanvasControl.MyGraphicObjects.Count = 0 Then Exit Sub
        Dim LinkedObject As GraphicOject = LinkedDocument.MyCanvasControl.MyGraphicObjects(0)

        For Each MyObject As GraphicOject In SourceDocument.MyCanvasControl.MyGraphicObjects
            If MyObject.TypeOfStichLine = "Object" AndAlso MyObject.LinkObjectToFileName AndAlso MyObject.LinkObjectFileName = LinkedDocument.FromLinkedDocumentName Then
                Dim Placement As Matrix = Nothing
                If MyObject.ChildGraphic.Count > 0 Then Placement = ObjectPlacement(MyObject)
                MyObject.ChildGraphic = CopyClass(LinkedObject.ChildGraphic)
                For Each MyChild As GraphicOject In MyObject.ChildGraphic
                    InitializeGraphicTree(MyChild)
                Next
                If MyObject.ChildGraphic.Count > 0 Then SetObjectOutline(MyObject, Placement)
            End If
        Next

        ActiveThisChild(SourceDocument.DocumentGUID)
        SourceDocument.MyCanvasControl.UpdateObjectsNow(True)
    End Sub

    ''' <summary>
    ''' Sets the object's path to the box around the graphics of its first child, through
    ''' Placement when it is given. The path runs top left, top right, bottom right, bottom left.
    ''' </summary>
    Private Sub SetObjectOutline(ByVal MyObject As GraphicOject, ByVal Placement As Matrix)
        Dim Bounds As RectangleF = ObjectGraphicsBounds(MyObject)
        Dim Corners() As PointF = {New PointF(Bounds.Left, Bounds.Top), New PointF(Bounds.Right, Bounds.Top),
                                   New PointF(Bounds.Right, Bounds.Bottom), New PointF(Bounds.Left, Bounds.Bottom)}
        If Not IsNothing(Placement) Then Placement.TransformPoints(Corners)
        MyObject.PathPoints = Corners.ToList
        MyObject.PointTypes = New List(Of String)
        MyObject.NodeSnaps = New List(Of NodeSnapsClass)
        For Each Corner As PointF In Corners
            MyObject.PointTypes.Add("EndPoint")
            MyObject.NodeSnaps.Add(New NodeSnapsClass)
        Next
        MyObject.Closed = True
    End Sub

    ''' <summary>
    ''' Maps the box around the object's graphics onto the object's path (its points 0, 1 and 3),
    ''' or returns Nothing when the path is still that box.
    ''' </summary>
    Private Function ObjectPlacement(ByVal MyObject As GraphicOject) As Matrix
        If MyObject.PathPoints.Count < 4 Then Return Nothing
        Dim Bounds As RectangleF = ObjectGraphicsBounds(MyObject)
        Dim TopLeft As PointF = MyObject.PathPoints(0)
        Dim TopRight As PointF = MyObject.PathPoints(1)
        Dim BottomLeft As PointF = MyObject.PathPoints(3)
        If TopLeft = New PointF(Bounds.Left, Bounds.Top) AndAlso TopRight = New PointF(Bounds.Right, Bounds.Top) AndAlso
            BottomLeft = New PointF(Bounds.Left, Bounds.Bottom) Then Return Nothing
        If Bounds.Width > 0 And Bounds.Height > 0 Then
            Return New Matrix(Bounds, {TopLeft, TopRight, BottomLeft})
        End If
        Dim Placement As New Matrix
        Placement.Translate(TopLeft.X - Bounds.Left, TopLeft.Y - Bounds.Top)
        Return Placement
    End Function

    ''' <summary>
    ''' The box around the path points of the graphics in the object's first child, their children
    ''' included.
    ''' </summary>
    Private Function ObjectGraphicsBounds(ByVal MyObject As GraphicOject) As RectangleF
        Dim Points As New List(Of PointF)
        For Each MyGraphic As GraphicOject In MyObject.ChildGraphic(0).ChildGraphic
            AddTreePathPoints(MyGraphic, Points)
        Next
        If Points.Count = 0 Then Return New RectangleF
        Dim MinX As Single = Points.Min(Function(P) P.X)
        Dim MinY As Single = Points.Min(Function(P) P.Y)
        Return RectangleF.FromLTRB(MinX, MinY, Points.Max(Function(P) P.X), Points.Max(Function(P) P.Y))
    End Function

    Private Sub AddTreePathPoints(ByVal MyGraphic As GraphicOject, ByVal Points As List(Of PointF))
        Points.AddRange(MyGraphic.PathPoints)
        For Each MyChild As GraphicOject In MyGraphic.ChildGraphic
            AddTreePathPoints(MyChild, Points)
        Next
    End Sub

    Private Sub TransformGraphicTree(ByVal MyGraphic As GraphicOject, ByVal Placement As Matrix)
        If MyGraphic.PathPoints.Count > 0 Then
            Dim Points() As PointF = MyGraphic.PathPoints.ToArray
            Placement.TransformPoints(Points)
            MyGraphic.PathPoints = Points.ToList
        End If
        If Not IsNothing(MyGraphic.JumpAnchorPoints) AndAlso MyGraphic.JumpAnchorPoints.Count > 0 Then
            Dim Points() As PointF = MyGraphic.JumpAnchorPoints.ToArray
            Placement.TransformPoints(Points)
            MyGraphic.JumpAnchorPoints = Points.ToList
        End If
        For Each MyChild As GraphicOject In MyGraphic.ChildGraphic
            TransformGraphicTree(MyChild, Placement)
        Next
    End Sub

#End Region

#Region "Letters"

    ''' <summary>
    ''' Opens the letter of the first selected graphic in a new document, whose graphics are the
    ''' letter's shapes (EditingLetter). A lettering object gives the letter of the first
    ''' character of its text (or its first letter); a letter (EmbroideryFont, or a graphic with a
    ''' LetterID) is opened itself. SaveEditToCurrentLetter writes the edit back.
    ''' </summary>
    Public Sub EditLetter()
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) OrElse IsNothing(MyDoc.MyCanvasControl) OrElse NothingSelected() Then Exit Sub

        Dim SourceGraphic As GraphicOject = Nothing
        For Each MyGraphic As GraphicOject In MyDoc.MyCanvasControl.MyGraphicObjects
            If MyGraphic.Selected Then
                SourceGraphic = MyGraphic
                Exit For
            End If
        Next

        Dim WantedLetter As String = Nothing
        If IsLetteringObject(SourceGraphic) AndAlso Not String.IsNullOrEmpty(SourceGraphic.LetteringText) Then WantedLetter = SourceGraphic.LetteringText.Substring(0, 1)
        Dim MyLetter As GraphicOject = FindLetter(SourceGraphic, WantedLetter)
        If IsNothing(MyLetter) Then
            MsgBox("Select a lettering object or a letter to edit.")
            Exit Sub
        End If

        ' The graphic is unselected as it is opened, as CopyGraphicsForObjectsOnly does, so the
        ' next letter selected is the one opened next time.
        SourceGraphic.Selected = False
        OpenLetterDocument(MyDoc, SourceGraphic, MyLetter, False)
    End Sub

    ''' <summary>
    ''' Writes the letter edited in the active document back into the graphic it came from and,
    ''' for a lettering object, into its lettering file (.ewlet). The letter's document is closed
    ''' and the design it came from is activated.
    ''' </summary>
    Public Sub SaveEditToCurrentLetter()
        WriteLetterBack(True)
    End Sub

    ''' <summary>
    ''' Opens Letter, a copy of a letter of the lettering object being edited (CurrentEditingGraphic,
    ''' chosen in LetterSelector), in a new document for the customer (EditLetterCustomer).
    ''' </summary>
    Public Sub EditLetterCustomer(ByVal Letter As GraphicOject)
        If IsNothing(Letter) Then Exit Sub
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) OrElse IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        Dim Index As Integer = MyDoc.MyCanvasControl.CurrentEditingGraphic
        If Index < 0 OrElse Index >= MyDoc.MyCanvasControl.MyGraphicObjects.Count Then Exit Sub
        OpenLetterDocument(MyDoc, MyDoc.MyCanvasControl.MyGraphicObjects(Index), Letter, True)
    End Sub

    ''' <summary>
    ''' Writes the customer's letter edit back into the lettering object of the design only; the
    ''' lettering file is left as it is.
    ''' </summary>
    Public Sub SaveEditToCurrentLetterCustomer()
        WriteLetterBack(False)
    End Sub

    ''' <summary>
    ''' Groups the selected graphics into one letter (type EmbroideryFont) of a lettering set, put
    ''' where the first of them was. Its LetterID is set in the property grid.
    ''' </summary>
    Public Sub MakeItALetterNow()
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) OrElse IsNothing(MyDoc.MyCanvasControl) OrElse NothingSelected() Then Exit Sub

        Dim NewLetter As GraphicOject = CreateNewGraphObject()
        NewLetter.TypeOfStichLine = "EmbroideryFont"
        NewLetter.LetterID = ""
        NewLetter.ChildGraphic.Clear()

        Dim InsertAt As Integer = 0
        For Index As Integer = MyDoc.MyCanvasControl.MyGraphicObjects.Count - 1 To 0 Step -1
            Dim MyGraphic As GraphicOject = MyDoc.MyCanvasControl.MyGraphicObjects(Index)
            If MyGraphic.Selected Then
                MyGraphic.Selected = False
                NewLetter.ChildGraphic.Insert(0, MyGraphic)
                MyDoc.MyCanvasControl.MyGraphicObjects.RemoveAt(Index)
                InsertAt = Index
            End If
        Next
        NewLetter.ColorNumber = NewLetter.ChildGraphic(0).ColorNumber
        NewLetter.Color = NewLetter.ChildGraphic(0).Color
        MyDoc.MyCanvasControl.SetMaxEndOffset(NewLetter)
        NewLetter.Selected = True

        MyDoc.MyCanvasControl.MyGraphicObjects.Insert(InsertAt, NewLetter)
        MyDoc.MyCanvasControl.SetGraphicUpdateFlags(NewLetter)
        MyDoc.MyCanvasControl.UpdatePropertyGrid()
        MyDoc.MyCanvasControl.UpdateUndoBuffer(True, True)

        SelectingItems()
    End Sub

    Private Function IsLetteringObject(ByVal MyGraphic As GraphicOject) As Boolean
        Return MyGraphic.TypeOfStichLine = "Lettering" Or MyGraphic.TypeOfStichLine = "EnvelopeLettering"
    End Function

    ''' <summary>
    ''' The letter LetterID of a lettering object (its first letter other than the space when
    ''' LetterID is Nothing), or the graphic itself when it is a letter. Nothing when none.
    ''' </summary>
    Private Function FindLetter(ByVal MyGraphic As GraphicOject, ByVal LetterID As String) As GraphicOject
        If IsLetteringObject(MyGraphic) Then
            For Each MyLetter As GraphicOject In MyGraphic.ChildGraphic
                If IsNothing(LetterID) Then
                    If MyLetter.LetterID <> " " Then Return MyLetter
                ElseIf MyLetter.LetterID = LetterID Then
                    Return MyLetter
                End If
            Next
            Return Nothing
        End If
        If MyGraphic.TypeOfStichLine = "EmbroideryFont" OrElse Not String.IsNullOrEmpty(MyGraphic.LetterID) Then Return MyGraphic
        Return Nothing
    End Function

    Private Sub OpenLetterDocument(ByVal SourceDocument As MyDocument, ByVal SourceGraphic As GraphicOject, ByVal Letter As GraphicOject, ByVal ForCustomer As Boolean)
        ' The TempGuid finds the graphic again when the edit is saved, wherever it is by then.
        SourceGraphic.TempGuid = Guid.NewGuid
        Dim NameOfFrom As String = Path.GetFileNameWithoutExtension(SourceDocument.Text)

        CreateNewDocument()
        Dim LetterDocument As MyDocument = ActiveMdiChild
        If IsNothing(LetterDocument) Then Exit Sub
        LetterDocument.EditingLetter = True
        LetterDocument.EditLetterCustomer = ForCustomer
        LetterDocument.FromGUIDDocument = SourceDocument.DocumentGUID
        LetterDocument.Text = "Letter " & Letter.LetterID & " from " & NameOfFrom
        EditedLetters(LetterDocument.DocumentGUID) = New Tuple(Of Guid, String)(SourceGraphic.TempGuid, Letter.LetterID)

        For Each MyShape As GraphicOject In Letter.ChildGraphic
            Dim NewShape As GraphicOject = CopyClass(MyShape)
            InitializeGraphicTree(NewShape)
            NewShape.Selected = False
            LetterDocument.MyCanvasControl.MyGraphicObjects.Add(NewShape)
            LetterDocument.MyCanvasControl.SetGraphicUpdateFlags(NewShape)
        Next
        LetterDocument.MyCanvasControl.UpdateUndoBuffer(True, True)
        LetterDocument.DocumentStatus = "Saved"
        ActiveThisChild(LetterDocument.DocumentGUID)
        ZoomAll()
        SelectingItems()
    End Sub

    Private Sub WriteLetterBack(ByVal ToLetteringFile As Boolean)
        Dim LetterDocument As MyDocument = ActiveMdiChild
        If IsNothing(LetterDocument) OrElse IsNothing(LetterDocument.MyCanvasControl) Then Exit Sub
        If LetterDocument.EditingLetter = False Then Exit Sub

        Dim EditedLetter As Tuple(Of Guid, String) = Nothing
        If Not EditedLetters.TryGetValue(LetterDocument.DocumentGUID, EditedLetter) Then
            MsgBox("This document was not opened on a letter.")
            Exit Sub
        End If
        Dim SourceDocument As MyDocument = FindDocument(LetterDocument.FromGUIDDocument)
        If IsNothing(SourceDocument) Then
            MsgBox("The design this letter comes from is no longer open.")
            Exit Sub
        End If
        Dim SourceGraphic As GraphicOject = Nothing
        For Each MyGraphic As GraphicOject In SourceDocument.MyCanvasControl.MyGraphicObjects
            If MyGraphic.TempGuid = EditedLetter.Item1 Then
                SourceGraphic = MyGraphic
                Exit For
            End If
        Next
        Dim MyLetter As GraphicOject = Nothing
        If Not IsNothing(SourceGraphic) Then MyLetter = FindLetter(SourceGraphic, EditedLetter.Item2)
        If IsNothing(MyLetter) Then
            MsgBox("The letter being edited can no longer be found.")
            Exit Sub
        End If

        Dim NewShapes As New List(Of GraphicOject)
        For Each MyShape As GraphicOject In LetterDocument.MyCanvasControl.MyGraphicObjects
            NewShapes.Add(CopyClass(MyShape))
            InitializeGraphicTree(NewShapes.Last)
            NewShapes.Last.Selected = False
        Next
        MyLetter.ChildGraphic = NewShapes

        If ToLetteringFile AndAlso LetterDocument.EditLetterCustomer = False AndAlso IsLetteringObject(SourceGraphic) AndAlso File.Exists(SourceGraphic.LetteringFilename) Then
            Try
                Dim Letters As List(Of GraphicOject)
                Using ReadStream As New FileStream(SourceGraphic.LetteringFilename, FileMode.Open, FileAccess.Read)
                    Letters = CType((New BinaryFormatter With {.Binder = New DesignFileBinder}).Deserialize(ReadStream), List(Of GraphicOject))
                End Using
                For Each FileLetter As GraphicOject In Letters
                    If FileLetter.LetterID = EditedLetter.Item2 Then
                        FileLetter.ChildGraphic = CopyClass(NewShapes)
                        Exit For
                    End If
                Next
                Using WriteStream As New FileStream(SourceGraphic.LetteringFilename, FileMode.Create, FileAccess.Write)
                    Dim writer As New BinaryFormatter
                    writer.Serialize(WriteStream, Letters)
                End Using
            Catch ex As Exception
                MsgBox("The lettering file could not be updated. " & ex.Message)
            End Try
        End If

        EditedLetters.Remove(LetterDocument.DocumentGUID)
        LetterDocument.DocumentStatus = "Saved"
        LetterDocument.Close()

        ActiveThisChild(SourceDocument.DocumentGUID)
        SourceDocument.MyCanvasControl.SetGraphicUpdateFlags(SourceGraphic)
        SourceDocument.MyCanvasControl.UpdatePropertyGrid()
        SourceDocument.MyCanvasControl.UpdateUndoBuffer(True, True)
        SelectingItems()
    End Sub

#End Region

#Region "Stitch pattern files"

    ''' <summary>
    ''' The .stipat payload: the stitches of the given list of points, or of the graphics of a
    ''' design in stitch order (hidden and construction graphics left out), as a List(Of PointF)
    ''' moved so that the first stitch is at (0, 0). Nothing when CheckStitchPattern refuses them.
    ''' </summary>
    Public Function SaveStitchPattern(ByVal MyStitches As Object) As Object
        Dim Stitches As New List(Of PointF)
        If TypeOf MyStitches Is List(Of PointF) Then
            Stitches.AddRange(CType(MyStitches, List(Of PointF)))
        ElseIf TypeOf MyStitches Is List(Of GraphicOject) Then
            For Each MyGraphic As GraphicOject In CType(MyStitches, List(Of GraphicOject))
                If MyGraphic.Hide = False And MyGraphic.ConstructionLine = False Then Stitches.AddRange(MyGraphic.StichLinePoints)
            Next
        Else
            Return Nothing
        End If

        If CheckStitchPattern(Stitches) = False Then Return Nothing

        Dim Origin As PointF = Stitches(0)
        For Index As Integer = 0 To Stitches.Count - 1
            Stitches(Index) = New PointF(Stitches(Index).X - Origin.X, Stitches(Index).Y - Origin.Y)
        Next
        Return Stitches
    End Function

    ''' <summary>
    ''' Reads a .stipat file into Graphics, whose last graphic is a new one. A list of points makes
    ''' that graphic a path through the stitches, one end point per stitch (AsDrawnSingle); a list
    ''' of graphics takes its place.
    ''' </summary>
    Public Sub OpenStitchPatternFile(ByRef Graphics As List(Of GraphicOject), ByVal FileName As String)
        Dim Pattern As Object
        Using ReadStream As New FileStream(FileName, FileMode.Open, FileAccess.Read)
            Pattern = (New BinaryFormatter With {.Binder = New DesignFileBinder}).Deserialize(ReadStream)
        End Using

        If TypeOf Pattern Is List(Of PointF) Then
            Dim MyGraphic As GraphicOject = Graphics.Last
            MyGraphic.PathPoints = CopyClass(CType(Pattern, List(Of PointF)))
            MyGraphic.PointTypes = New List(Of String)
            MyGraphic.NodeSnaps = New List(Of NodeSnapsClass)
            For Index As Integer = 0 To MyGraphic.PathPoints.Count - 1
                MyGraphic.PointTypes.Add("EndPoint")
                MyGraphic.NodeSnaps.Add(New NodeSnapsClass)
            Next
            ' Stitched as drawn, with nothing added (no extra stitches on long lines, no locks), so
            ' the graphic's stitches are the pattern again.
            MyGraphic.TypeOfStichLine = "AsDrawnSingle"
            MyGraphic.AddStitchesToLines = False
            MyGraphic.LockAtStart = False
            MyGraphic.LockAtEnd = False
            MyGraphic.Closed = False
        ElseIf TypeOf Pattern Is List(Of GraphicOject) Then
            Graphics.RemoveAt(Graphics.Count - 1)
            Graphics.AddRange(CType(Pattern, List(Of GraphicOject)))
        End If
    End Sub

#End Region

    ''' <summary>
    ''' The open document with this DocumentGUID, or Nothing.
    ''' </summary>
    Private Function FindDocument(ByVal DocumentGUID As Guid) As MyDocument
        For Each ChildForm As Form In Me.MdiChildren
            If TypeOf ChildForm Is MyDocument AndAlso CType(ChildForm, MyDocument).DocumentGUID = DocumentGUID Then Return CType(ChildForm, MyDocument)
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' InitializeNonSerialiableComponents on a graphic and everything below it.
    ''' </summary>
    Private Sub InitializeGraphicTree(ByVal MyGraphic As GraphicOject)
        MyGraphic.InitializeNonSerialiableComponents()
        For Each MyChild As GraphicOject In MyGraphic.ChildGraphic
            InitializeGraphicTree(MyChild)
        Next
    End Sub

End Class
