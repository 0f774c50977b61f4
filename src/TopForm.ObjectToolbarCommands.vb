Imports EmbroideryWare
Imports RalnoFen.Misc
Imports RalnoFen.StartUp
Imports RalnoFen.GraphicFunctions
Imports RalnoFen.CopyClasses
Imports RalnoFen.Selecting
Imports RalnoFen.HelpFunctions
Imports RalnoFen.EditGraphics
Imports System.IO

Partial Public Class TopForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starts the tangent tool without adding a point. The click is dropped while toolbar
    ''' customising takes it, or when a help video plays for this command. Otherwise MultiStepIndex
    ''' and MultiStepGroupGUID are reset so the multi-step mode starts at its first step, and the
    ''' status bar shows the instruction.
    ''' </summary>
    Private Sub MakeTangentWithoutAddingTangentMenu_Click(sender As Object, e As EventArgs) Handles MakeTangentWithoutAddingTangentMenu.Click
        'tan oh two
        If AddUsersToToolbar(sender.name) Then Exit Sub 'has been skipped
        If RunHelpVideo("MakeTangentWithoutAddingTangentMenu") = True Then Exit Sub
        Dim MyDocument As MyDocument = ActiveMdiChild
        If IsNothing(MyDocument) Then Exit Sub
        If IsNothing(MyDocument.MyCanvasControl) Then Exit Sub
        IsOverHighlightedActive = True
        MyDocument.MyCanvasControl.MultiStepIndex = 0
        MyDocument.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
        MyDocument.MyCanvasControl.CurrentMode = "AddTangentWithOutAdding"
        UpdateInstructionStatusBar(My.Resources.Resources.MakeTangent)
    End Sub

    ''' <summary>
    ''' Fits the other selected objects to an envelope. The first selected object in list order
    ''' becomes the envelope shape and is deselected, so the second pass collects only the objects
    ''' to transform.
    ''' </summary>
    Private Sub EnvelopeTransformationMenu_Click(sender As Object, e As EventArgs) Handles EnvelopeTransformationMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub 'has been skipped
        If RunHelpVideo("EnvelopeTransformationMenu") = True Then Exit Sub
        Dim MyDocument As MyDocument = ActiveMdiChild
        If IsNothing(MyDocument) Then Exit Sub
        If IsNothing(MyDocument.MyCanvasControl) Then Exit Sub
        Dim EnvelopeObject As New GraphicOject
        Dim ObjectSelectedList As New List(Of GraphicOject)


        For Each Graphic In MyDocument.MyCanvasControl.MyGraphicObjects
            If Graphic.Selected = True Then
                ' If nothing is selected, the newly constructed GraphicOject stays as the envelope
                ' and the object list is empty.
                EnvelopeObject = Graphic
                Graphic.Selected = False
                Exit For
            End If
        Next

        For Each Graphic In MyDocument.MyCanvasControl.MyGraphicObjects
            If Graphic.Selected = True Then
                ObjectSelectedList.Add(Graphic)
            End If
        Next
        MyDocument.MyCanvasControl.EnvelopeTransform(EnvelopeObject, ObjectSelectedList)


        ' Only objects still selected after the transform are flagged for update. One undo entry
        ' then records the whole operation.
        For Each Graphic In MyDocument.MyCanvasControl.MyGraphicObjects
            If Graphic.Selected = True Then
                MyDocument.MyCanvasControl.SetGraphicUpdateFlags(Graphic)
            End If
        Next
        MyDocument.MyCanvasControl.UpdateUndoBuffer(True, True)
        SelectingItems()

    End Sub

    ''' <summary>
    ''' The licence key dialog and then a new welcome screen are both shown modally, one after the
    ''' other.
    ''' </summary>
    Private Sub EnterLicenseKeyMenu_Click(sender As Object, e As EventArgs) Handles EnterLicenseKeyMenu.Click
        If RunHelpVideo("EnterLicenseKeyMenu") = True Then Exit Sub
        LicenseKeyForm.ShowDialog()
        'if key success then no trial message should show up
        MyWelcomeScreen = New WelcomeScreen
        MyWelcomeScreen.ShowDialog()
    End Sub

    ''' <summary>
    ''' CancelClosing is one-shot: when set, it cancels a single close attempt and is cleared, so
    ''' the next close goes ahead.
    ''' </summary>
    Private Sub TopForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If CancelClosing Then
            CancelClosing = False
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Uses the NoCheckChange variant of the toolbar-customising check, then zooms to show
    ''' everything.
    ''' </summary>
    Private Sub ZoomAllMenu_Click(sender As Object, e As EventArgs) Handles ZoomAllButton.Click
        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub 'has been skipped
        If RunHelpVideo("ZoomAllButton") = True Then Exit Sub
        ZoomAll()
    End Sub

    ''' <summary>
    ''' Zooms to show every object. ZoomToFit fits the selected items, so the selection is saved,
    ''' all objects are selected for the fit, and the saved flags are put back by index. Flags
    ''' [True, False, False] become all True for the fit and then [True, False, False] again. The
    ''' restore relies on ZoomToFit leaving the list's count and order unchanged.
    ''' </summary>
    Public Sub ZoomAll()
        Dim MyDocument As MyDocument = ActiveMdiChild
        If IsNothing(MyDocument) Then Exit Sub

        'store the selection
        Dim OldSelection As New List(Of Boolean)
        For I = 0 To MyDocument.MyCanvasControl.MyGraphicObjects.Count - 1
            OldSelection.Add(MyDocument.MyCanvasControl.MyGraphicObjects(I).Selected)
        Next

        For I = 0 To MyDocument.MyCanvasControl.MyGraphicObjects.Count - 1
            MyDocument.MyCanvasControl.MyGraphicObjects(I).Selected = True
        Next

        'zoom in on the selected items
        ZoomToFit(MyDocument.MyCanvasControl)

        For I = 0 To MyDocument.MyCanvasControl.MyGraphicObjects.Count - 1
            MyDocument.MyCanvasControl.MyGraphicObjects(I).Selected = OldSelection(I)
        Next
        ' The zoom display is refreshed last, once the original selection is back in place.
        UpdateZoom()
    End Sub

    ''' <summary>
    ''' The three dynamic mirror commands differ only in the mode string for X, Y or XY. Each one
    ''' also sets ClickAndThenReset and SupressStitchGeneration on the canvas, in addition to
    ''' resetting the multi-step state.
    ''' </summary>
    Private Sub MirrorCurveInXDynamicallyMenu_Click(sender As Object, e As EventArgs) Handles MirrorCurveInXDynamicallyMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub 'has been skipped
        If RunHelpVideo("MirrorCurveInXDynamicallyMenu") = True Then Exit Sub
        Dim MyDocument As MyDocument = ActiveMdiChild
        If IsNothing(MyDocument) Then Exit Sub
        If IsNothing(MyDocument.MyCanvasControl) Then Exit Sub
        IsOverHighlightedActive = True
        MyDocument.MyCanvasControl.MultiStepIndex = 0
        MyDocument.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
        MyDocument.MyCanvasControl.CurrentMode = "MirrorXPickDynamicPoint"
        MyDocument.MyCanvasControl.ClickAndThenReset = True
        MyDocument.MyCanvasControl.SupressStitchGeneration = True
        UpdateInstructionStatusBar(My.Resources.Resources.MirrorDynamically)
    End Sub

    ''' <summary>
    ''' Same setup as the X mirror, with the Y mode string.
    ''' </summary>
    Private Sub MirrorCurveInYDynamicallyMenu_Click(sender As Object, e As EventArgs) Handles MirrorCurveInYDynamicallyMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub 'has been skipped
        If RunHelpVideo("MirrorCurveInYDynamicallyMenu") = True Then Exit Sub
        Dim MyDocument As MyDocument = ActiveMdiChild
        If IsNothing(MyDocument) Then Exit Sub
        If IsNothing(MyDocument.MyCanvasControl) Then Exit Sub
        IsOverHighlightedActive = True
        MyDocument.MyCanvasControl.MultiStepIndex = 0
        MyDocument.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
        MyDocument.MyCanvasControl.CurrentMode = "MirrorYPickDynamicPoint"
        MyDocument.MyCanvasControl.ClickAndThenReset = True
        MyDocument.MyCanvasControl.SupressStitchGeneration = True
        UpdateInstructionStatusBar(My.Resources.Resources.MirrorDynamically)
    End Sub

    ''' <summary>
    ''' Same setup as the X mirror, with the combined XY mode string.
    ''' </summary>
    Private Sub MirrorCurveInXYDynamicallyMenu_Click(sender As Object, e As EventArgs) Handles MirrorCurveInXYDynamicallyMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub 'has been skipped
        If RunHelpVideo("MirrorCurveInXYDynamicallyMenu") = True Then Exit Sub
        Dim MyDocument As MyDocument = ActiveMdiChild
        If IsNothing(MyDocument) Then Exit Sub
        If IsNothing(MyDocument.MyCanvasControl) Then Exit Sub
        IsOverHighlightedActive = True
        MyDocument.MyCanvasControl.MultiStepIndex = 0
        MyDocument.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
        MyDocument.MyCanvasControl.CurrentMode = "MirrorXYPickDynamicPoint"
        MyDocument.MyCanvasControl.ClickAndThenReset = True
        MyDocument.MyCanvasControl.SupressStitchGeneration = True
        UpdateInstructionStatusBar(My.Resources.Resources.MirrorDynamically)
    End Sub


    ''' <summary>
    ''' The object buttons pass the NoCheckChange check and then hand off to MakeObject,
    ''' ExplodeObject and EditObjectNow, which do the work.
    ''' </summary>
    Private Sub MakeObjectButton_Click(sender As Object, e As EventArgs) Handles MakeObjectButton.Click
        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub 'has been skipped
        MakeObject()
    End Sub

    Private Sub ExplodeObjectButton_Click(sender As Object, e As EventArgs) Handles ExplodeObjectButton.Click
        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub 'has been skipped
        ExplodeObject()

    End Sub

    Private Sub EditObjectButton_Click(sender As Object, e As EventArgs) Handles EditObjectButton.Click
        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub 'has been skipped
        EditObjectNow()
    End Sub

    ''' <summary>
    ''' Opens the first selected "Object" for editing in a new document window. A linked object is
    ''' edited from its own file. Otherwise its contents are copied into a blank document, which
    ''' takes over the source's zoom and pan and records the source's GUID in FromGUIDDocument.
    ''' </summary>
    Public Sub EditObjectNow()
        If RunHelpVideo("EditObjectNow") = True Then Exit Sub
        Dim MyDocument As MyDocument = MyTopForm.ActiveMdiChild
        If IsNothing(MyDocument) Then Exit Sub
        ' Zoom and canvas origin are read from the source now, because MyDocument is later
        ' reassigned to the new window.
        Dim Zoom As Single = MyDocument.MyCanvasControl.CurrentZoomValue
        Dim CanvasStartX As Single = MyDocument.MyCanvasControl.CanvasStartX
        Dim CanvasStartY As Single = MyDocument.MyCanvasControl.CanvasStartY
        Dim Graphic As GraphicOject

        Dim ObjectIndex As Integer

        Dim Found As Boolean
        Dim ObjectFromFileName As Boolean
        Dim ObjectFileName As String
        Dim GUIDDoc As Guid
        Dim NameOfFrom As String

        Found = False
        ObjectIndex = 0
        ObjectFromFileName = False
        ObjectFileName = ""
        GUIDDoc = MyDocument.DocumentGUID
        ' The main form's Text without its extension names the new window; a Text of "rose.stich"
        ' gives "Object from rose".
        NameOfFrom = Path.GetFileNameWithoutExtension(MyTopForm.Text)

        'find the most recent object
        For I = 0 To MyDocument.MyCanvasControl.MyGraphicObjects.Count - 1
            Graphic = MyDocument.MyCanvasControl.MyGraphicObjects.Item(I)
            If Graphic.Selected = True And Graphic.TypeOfStichLine = "Object" Then
                ObjectIndex = I
                Found = True
                ObjectFromFileName = Graphic.LinkObjectToFileName
                ObjectFileName = Graphic.LinkObjectFileName
            End If
            ' The loop stops at the first match, so with several objects selected, the one at the
            ' lowest index is edited. When nothing matches, Found stays False and the method does
            ' nothing.
            If Found = True Then Exit For
        Next

        If Found = True Then
            ' A linked object is opened from its file in a new document, and EditObjectNow runs
            ' again there with the first item selected. The new document's FromLinkedDocumentName
            ' now equals the link name. So if item 0 is a linked "Object" with that same name, the
            ' second call fails this test and takes the copy path below.
            If ObjectFromFileName = True AndAlso ObjectFileName <> MyDocument.FromLinkedDocumentName Then
                'OK I know that in the past I saved what was going to go into the object and edited that, now I need to load that into a completely a new document
                MyTopForm.OpenFile(ObjectFileName)
                MyDocument = MyTopForm.ActiveMdiChild
                If IsNothing(MyDocument) Then Exit Sub
                MyDocument.EditingLinkedObject = True
                MyDocument.MyCanvasControl.MyGraphicObjects.Item(0).Selected = True
                MyDocument.FromGUIDDocument = GUIDDoc
                MyDocument.Text = "Object from " & NameOfFrom
                MyDocument.FromLinkedDocumentName = ObjectFileName 'used to reload it after it is updated.
                EditObjectNow()
                Exit Sub
            End If

            'editing graphic that is not from a file
            MyDocument.MyCanvasControl.ObjectBeingModified = ObjectIndex

            'clear and copy graphic first
            MyTopForm.CopyGraphicsForObjectsOnly() 'Copy the object
            ' The object index is stored on the source canvas and the copy is made before the new
            ' window is created. From here on, MyDocument refers to the new window.
            MyTopForm.CreateNewDocument()
            MyDocument = MyTopForm.ActiveMdiChild
            If IsNothing(MyDocument) Then Exit Sub
            ' The blank canvas gets an undo entry before the copied items arrive, and it starts as
            ' "Saved" with EditingObject set.
            MyDocument.MyCanvasControl.UpdateUndoBuffer(True, False)
            MyDocument.DocumentStatus = "Saved"
            MyDocument.EditingObject = True
            MyDocument.MyCanvasControl.CurrentZoomValue = Zoom
            MyDocument.MyCanvasControl.CanvasStartX = CanvasStartX
            MyDocument.MyCanvasControl.CanvasStartY = CanvasStartY
            MyDocument.FromGUIDDocument = GUIDDoc
            MyDocument.Text = "Object from " & NameOfFrom
            MyTopForm.ActiveThisChild(MyDocument.DocumentGUID)
            Try
                ' Only the first copied object is used. The children of its first child become
                ' top-level items of the new document, each a CopyClass copy with its
                ' non-serialized parts rebuilt two levels down. A failure here shows a message box
                ' and leaves the new window open.
                If MyTopForm.MyCopyGraphicForObjects.Count > 0 Then
                    Dim copiedGraphicObject As GraphicOject = MyTopForm.MyCopyGraphicForObjects.Item(0)
                    Try
                        For Each Graphic In copiedGraphicObject.ChildGraphic(0).ChildGraphic
                            MyDocument.MyCanvasControl.MyGraphicObjects.Add(CopyClass(Graphic))
                            MyDocument.MyCanvasControl.MyGraphicObjects.Last().InitializeNonSerialiableComponents()
                            For Each ChildGraph In MyDocument.MyCanvasControl.MyGraphicObjects.Last().ChildGraphic
                                ChildGraph.InitializeNonSerialiableComponents()
                                For Each GrandChildGraph In ChildGraph.ChildGraphic
                                    GrandChildGraph.InitializeNonSerialiableComponents()
                                Next
                            Next
                        Next
                        MyTopForm.ForceUpdate()
                    Catch ex As Exception
                        MsgBox("The object could not be copied for editing. " & ex.Message)
                    End Try
                End If
            Catch ex As Exception
            End Try
        End If

    End Sub
    ''' <summary>
    ''' Saving is delegated to SaveObjectChanges on the main form.
    ''' </summary>
    Private Sub SaveObjectChangesButton_Click(sender As Object, e As EventArgs) Handles SaveObjectChangesButton.Click
        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub 'has been skipped
        If RunHelpVideo("SaveObjectChangesButton") = True Then Exit Sub
        MyTopForm.SaveObjectChanges()
    End Sub

    ''' <summary>
    ''' Rebuilds the objects of the active document through UpdateObjectsNow(True).
    ''' </summary>
    Private Sub UpdateObjects_Click(sender As Object, e As EventArgs) Handles UpdateObjectsButton.Click
        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub 'has been skipped
        If RunHelpVideo("UpdateObjectsButton") = True Then Exit Sub
        Dim MyDocument As MyDocument = MyTopForm.ActiveMdiChild
        If IsNothing(MyDocument) Then Exit Sub
        MyDocument.MyCanvasControl.UpdateObjectsNow(True)
    End Sub

    ''' <summary>
    ''' Inserts an "Object" stored in a .stich file as a linked object. The file must hold a
    ''' serialized object list whose first item is an "Object". The inserted copy keeps the file
    ''' path, which EditObjectNow later uses to open that file for editing.
    ''' </summary>
    Private Sub InsertObjectFromFileButton_Click(sender As Object, e As EventArgs) Handles InsertObjectFromFileButton.Click
        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub 'skipped
        If RunHelpVideo("InsertObjectFromFileButton") = True Then Exit Sub
        Dim MyDocument As MyDocument = MyTopForm.ActiveMdiChild
        If IsNothing(MyDocument) Then Exit Sub
        Dim CurrentCanvas As CanvasControl
        CurrentCanvas = MyDocument.MyCanvasControl

        Dim FileDialog As New OpenFileDialog

        FileDialog.Title = "Open stich files"
        FileDialog.Filter = "Stich files (*.stich)|*.stich"
        FileDialog.InitialDirectory = AppSettings.Defaults.CurrentDirectory

        Try
            If FileDialog.ShowDialog() = DialogResult.OK Then
                If FileDialog.FileName <> "" Then
                    'Check if inserted object is same as the open file object (Linking it self to it self) - Then forbid
                    If FileDialog.FileName = Text Then
                        MsgBox("An Object cannot link to itself.")
                        Exit Sub
                    End If

                    ' The new object is appended and its slot is at once overwritten with a copy
                    ' of the file's first item, so the list grows by exactly one. An empty list in
                    ' the file makes the index throw, and the Catch below reports it.
                    CurrentCanvas.MyCurrentGraphObject = CreateNewGraphObject()
                    Dim ReadStream As FileStream = New FileStream(FileDialog.FileName, FileMode.Open, FileAccess.Read)
                    Dim reader As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
                    Dim NewGraphicObject As List(Of GraphicOject)
                    reader = New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter With {.Binder = New DesignFileBinder}
                    ' The stream is closed in Finally whether or not reading succeeds. The same
                    ' DesignFileBinder as in OpenFile resolves the stored types.
                    Try
                        NewGraphicObject = CType(reader.Deserialize(ReadStream), List(Of GraphicOject))
                    Finally
                        ReadStream.Close()
                    End Try

                    If NewGraphicObject(0).TypeOfStichLine = "Object" Then
                        CurrentCanvas.MyGraphicObjects.Add(CurrentCanvas.MyCurrentGraphObject)
                        CurrentCanvas.MyGraphicObjects(CurrentCanvas.MyGraphicObjects.Count - 1) = CopyClass(NewGraphicObject(0))
                        CurrentCanvas.MyGraphicObjects.Item(CurrentCanvas.MyGraphicObjects.Count - 1).LinkObjectFileName = FileDialog.FileName
                        CurrentCanvas.MyGraphicObjects.Item(CurrentCanvas.MyGraphicObjects.Count - 1).LinkObjectToFileName = True
                        ' Both update flags are set so that the canvas regenerates the inserted
                        ' object's path and stitches, and one undo entry records the insertion.
                        CurrentCanvas.MyGraphicObjects.Item(CurrentCanvas.MyGraphicObjects.Count - 1).PathNeedsUpdate = True
                        CurrentCanvas.MyGraphicObjects.Item(CurrentCanvas.MyGraphicObjects.Count - 1).StitchesNeedUpdate = True
                        CurrentCanvas.UpdateUndoBuffer(True, True)
                    Else
                        MsgBox("This file does not have an object in it.")
                        Exit Sub
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox("The object could not be inserted. " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the first selected "Object" to a .stich file as a one-item list, the same shape
    ''' InsertObjectFromFileButton_Click reads back. The object is then linked to that file.
    ''' </summary>
    Private Sub SaveObjectToFileButton_Click(sender As Object, e As EventArgs) Handles SaveObjectToFileButton.Click

        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub 'skipped
        If RunHelpVideo("SaveObjectToFileButton") = True Then Exit Sub
        Dim MyDocument As MyDocument = MyTopForm.ActiveMdiChild
        If IsNothing(MyDocument) Then Exit Sub
        Dim CurrentCanvas As CanvasControl
        CurrentCanvas = MyDocument.MyCanvasControl

        Dim FileDialog As New SaveFileDialog

        FileDialog.Title = "Open stich files"
        FileDialog.Filter = "Stich files (*.stich)|*.stich"
        FileDialog.InitialDirectory = AppSettings.Defaults.CurrentDirectory

        ' Any selected item that is not an "Object" cancels the save before the dialog opens, so
        ' the loop below meets only objects.
        For Each Graphic In CurrentCanvas.MyGraphicObjects
            If Graphic.Selected = True AndAlso Graphic.TypeOfStichLine <> "Object" Then
                MsgBox("This is not an object it cannot be saved as one.")
                Exit Sub
            End If
        Next

        Try
            If FileDialog.ShowDialog() = DialogResult.OK Then
                If FileDialog.FileName <> "" Then
                    For Each Graphic In CurrentCanvas.MyGraphicObjects
                        If Graphic.Selected = True AndAlso Graphic.TypeOfStichLine = "Object" Then
                            Dim SaveList As New List(Of GraphicOject)

                            ' FileMode.Create replaces an existing file. A CopyClass copy is
                            ' written rather than the live graphic, and the link fields are set
                            ' only after the write has completed.
                            Dim writer As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter = New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
                            SaveList.Add(CopyClass(Graphic))
                            Using WriteStream As FileStream = New FileStream(FileDialog.FileName, FileMode.Create, FileAccess.Write)
                                writer.Serialize(WriteStream, SaveList)
                            End Using

                            Graphic.LinkObjectFileName = FileDialog.FileName  'link to that file afterwards
                            Graphic.LinkObjectToFileName = True
                            CurrentCanvas.UpdatePropertyGrid()
                            ' Because of Exit For, at most one object is saved even when several
                            ' are selected.
                            CurrentCanvas.UpdateObjectsNow(True)
                            Exit For
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            MsgBox("The object could not be saved. " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' The toolbar button and the menu item both route to EnvelopeLetteringQuickMenu.
    ''' </summary>
    Private Sub EnvelopeLetteringMenu_Click(sender As Object, e As EventArgs) Handles EnvelopeLetteringButton.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub 'has been skipped
        EnvelopeLetteringQuickMenu()
    End Sub

    Private Sub EnvelopeLetteringMenuItem_Click(sender As Object, e As EventArgs) Handles EnvelopeLetteringMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub 'has been skipped
        EnvelopeLetteringQuickMenu()
    End Sub

    ''' <summary>
    ''' Starts the equally spaced endpoints tool as the multi-step canvas mode "SliceBezier",
    ''' resetting the step state first.
    ''' </summary>
    Private Sub AddEquallySpacedEndpointsMenu_Click(sender As Object, e As EventArgs) Handles AddEquallySpacedEndpointsMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub 'has been skipped
        If RunHelpVideo("AddEquallySpacedEndpointsMenu") = True Then Exit Sub
        Dim MyDocument As MyDocument = ActiveMdiChild
        If IsNothing(MyDocument) Then Exit Sub
        If IsNothing(MyDocument.MyCanvasControl) Then Exit Sub
        IsOverHighlightedActive = True
        MyDocument.MyCanvasControl.MultiStepIndex = 0
        MyDocument.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
        MyDocument.MyCanvasControl.CurrentMode = "SliceBezier"
        UpdateInstructionStatusBar(My.Resources.Resources.SplitCurvesPercentage)
    End Sub

    Private Sub SkewXYByAmountBelowMenu_Click(sender As Object, e As EventArgs) Handles SkewXYByAmountBelowMenu.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub 'has been skipped
        If RunHelpVideo("SkewXYByAmountBelowMenu") = True Then Exit Sub
        Dim MyDocument As MyDocument = ActiveMdiChild
        If IsNothing(MyDocument) Then Exit Sub
        If IsNothing(MyDocument.MyCanvasControl) Then Exit Sub
        IsOverHighlightedActive = True
        MyDocument.MyCanvasControl.MultiStepIndex = 0
        MyDocument.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
        MyDocument.MyCanvasControl.CurrentMode = "SkewXYByAmount"
        UpdateInstructionStatusBar(My.Resources.Resources.Scale)
        ' Val reads the leading number of each text box and gives 0 when there is none: "1.5"
        ' gives 1.5, "2x" gives 2 and "abc" gives 0. Both values are stored after the mode has
        ' been set.
        AppSettings.Defaults.ObjectScale = Val(ScaleThisAmountXTextBox.Text)
        AppSettings.Defaults.ObjectYScale = Val(ScaleThisAmountYTextBox.Text)

    End Sub

    ''' <summary>
    ''' Starts puff cap drawing. The selection is cleared, a fresh current object is created for the
    ''' clicks to build, and both CurrentMode and LastMode are set.
    ''' </summary>
    Private Sub PuffCapCurvedMenu_Click(sender As Object, e As EventArgs) Handles PuffCapCurvedButton.Click
        If AddUsersToToolbar(sender.name) Then Exit Sub 'has been skipped
        If RunHelpVideo("PuffCapCurvedButton") = True Then Exit Sub

        Dim MyDocument As MyDocument = ActiveMdiChild
        If IsNothing(MyDocument) Then Exit Sub
        If IsNothing(MyDocument.MyCanvasControl) Then Exit Sub 'on strtup
        MyTopForm.UnselectAll()
        MyDocument.MyCanvasControl.MyCurrentGraphObject = CreateNewGraphObject()
        UpdateInstructionStatusBar(My.Resources.Resources.PuffStep1)
        MyDocument.MyCanvasControl.CurrentMode = "PuffCapCurved"
        MyDocument.MyCanvasControl.LastMode = "PuffCapCurved"

    End Sub

    ''' <summary>
    ''' Same setup as the curved handler, with mode "PuffCapStraight".
    ''' </summary>
    Private Sub PuffCapStraightMenu_Click(sender As Object, e As EventArgs) Handles PuffCapButton.Click 'used to be just straight, now only curce works
        If AddUsersToToolbar(sender.name) Then Exit Sub 'has been skipped
        If RunHelpVideo("PuffCapButton") = True Then Exit Sub

        Dim MyDocument As MyDocument = ActiveMdiChild
        If IsNothing(MyDocument) Then Exit Sub
        If IsNothing(MyDocument.MyCanvasControl) Then Exit Sub 'on strtup
        MyTopForm.UnselectAll()
        MyDocument.MyCanvasControl.MyCurrentGraphObject = CreateNewGraphObject()
        UpdateInstructionStatusBar(My.Resources.Resources.PuffStep1)
        MyDocument.MyCanvasControl.CurrentMode = "PuffCapStraight"
        MyDocument.MyCanvasControl.LastMode = "PuffCapStraight"

    End Sub

End Class
