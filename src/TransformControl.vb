' Makes evenly spaced in-between copies of two graphics by blending the points of one into the
' other, with a preview before the result is kept. LoadMe copies the current graphics, suppresses
' stitch generation and shows the panel. PreviewUpdate and OkOperation both call
' OffsetGraphicsPreview, which inserts the blended copies into the canvas list. GraphicsCreated
' records whether a preview already made the copies, so OK does not make them again. CloseMe
' stores the copy count, turns stitch generation back on and redraws.
Imports System.Windows.Forms
Public Class TransformControl
    Dim GraphicsCreated As Boolean = False
    Public XDimension As Integer = 224
    Public YDimension As Integer = 101

    ''' <summary>
    ''' Not used anywhere in this class.
    ''' </summary>
    Dim FirstItemInTransform As Integer
    ''' <summary>
    ''' Turns stitch generation back on, which LoadMe turned off, then redraws with a grid update.
    ''' Any exception is swallowed, so the property grid may not be restored if an earlier step
    ''' throws.
    ''' </summary>
    Public Sub CloseMe()

        Dim myDoc As MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If IsNothing(myDoc) Then
            Exit Sub
        End If
        Try
            'update variables
            UpdateVariables()

            myDoc.MyCanvasControl.SupressStitchGeneration = False

            myDoc.MyCanvasControl.UpdateGrid = True
            myDoc.MyCanvasControl.RedrawObjectsOnTheCanvas(True)

            SetPropertyControls("MyPropertyGrid")
            StartUp.MyTopForm.SelectingItems()

        Catch ex As Exception

        End Try
    End Sub
    Public Sub LoadMe()

        Dim myDoc As MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If IsNothing(myDoc) = False Then

            ' CopyGraphics runs before anything else here. OffsetGraphicsPreview later reads
            ' MyCutCopyPasteGraphic and only acts when it holds exactly two objects.
            ' GraphicsCreated is reset so a new session starts with no preview made.
            StartUp.MyTopForm.CopyGraphics()
            GraphicsCreated = False
            myDoc.MyCanvasControl.SupressStitchGeneration = True

            UpdateInstructionStatusBar(My.Resources.TransformGraphicMode)

            Try
                If myDoc.SplitContainer1.SplitterDistance > myDoc.SplitContainer1.Width - XDimension Then
                    myDoc.SplitContainer1.SplitterDistance = myDoc.SplitContainer1.Width - XDimension
                End If

                If myDoc.SplitContainer2.SplitterDistance > myDoc.SplitContainer2.Height - YDimension Then
                    myDoc.SplitContainer2.SplitterDistance = myDoc.SplitContainer2.Height - YDimension
                End If
            Catch ex As Exception

            End Try

            SetPropertyControls("MyTransformControl")
            UpdateMe()
        End If
    End Sub
    ''' <summary>
    ''' Shows the stored copy count, AppSettings.Defaults.Offset, in the text box. UpdateVariables
    ''' writes it back.
    ''' </summary>
    Public Sub UpdateMe()
        NumberOfCopiesTextBox.Text = StartUp.AppSettings.Defaults.Offset
    End Sub
    ''' <summary>
    ''' Val reads the leading number and gives 0 for text that is not numeric. For example, "3abc"
    ''' gives 3 and "abc" gives 0; a count of 0 makes OffsetGraphicsPreview create no copies.
    ''' </summary>
    Public Sub UpdateVariables()
        StartUp.AppSettings.Defaults.Offset = Val(NumberOfCopiesTextBox.Text)
    End Sub
    Private Sub OKButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OKButton.Click
        OkOperation()
    End Sub
    ''' <summary>
    ''' If no preview was made, the copies are created here and every object in the list gets its
    ''' update flags set. The undo buffer is then updated either way before closing.
    ''' </summary>
    Public Sub OkOperation()
        Dim myDoc As MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If IsNothing(myDoc) = False Then
            If GraphicsCreated = False Then
                UpdateVariables()
                OffsetGraphicsPreview(True)
                For Each Gr In myDoc.MyCanvasControl.MyGraphicObjects
                    myDoc.MyCanvasControl.SetGraphicUpdateFlags(Gr)
                Next
            End If
            myDoc.MyCanvasControl.UpdateUndoBuffer(True, True)
            CloseMe()
        End If
    End Sub
    ''' <summary>
    ''' Needs exactly two source objects. For each copy k, from 0 to NumberOfCopies - 1, ReturnPoint
    ''' is given the matching points of both sources and the fraction (k + 1) / (NumberOfCopies +
    ''' 1). With 3 copies the fractions are 0.25, 0.5 and 0.75, so neither source is repeated. The
    ''' IsInside parameter is not read.
    ''' </summary>
    Public Sub OffsetGraphicsPreview(ByVal IsInside As Boolean)
        Dim myDoc As MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If IsNothing(myDoc) = False Then
            Try
                If My.Forms.TopForm.MyCutCopyPasteGraphic.Count = 2 Then
                    Dim TempGraphicObject As GraphicOject
                    Dim SourceGraphicOject As GraphicOject = CopyClasses.CopyClass(My.Forms.TopForm.MyCutCopyPasteGraphic.Item(0))
                    Dim FirstComponentID As Integer = SourceGraphicOject.ID
                    Dim SourceGraphicOject2 As GraphicOject = CopyClasses.CopyClass(My.Forms.TopForm.MyCutCopyPasteGraphic.Item(1))
                    Dim NumberOfCopies As Integer = CInt(Val(NumberOfCopiesTextBox.Text))
                    ' Each copy starts as a fresh clone of the first source, so its other
                    ' properties come from that object; only the path points are replaced.
                    For k = 0 To NumberOfCopies - 1
                        TempGraphicObject = CopyClasses.CopyClass(My.Forms.TopForm.MyCutCopyPasteGraphic.Item(0))
                        TempGraphicObject.InitializeNonSerialiableComponents()


                        Dim MyPathList As New List(Of PointF)
                        ' Walks by index over the first source's points and reads the same index
                        ' from the second source. If the second source has fewer points, an
                        ' exception is thrown and the catch block shows the message box.
                        For MyPathListIndex = 0 To SourceGraphicOject.PathPoints.Count - 1
                            MyPathList.Add(ReturnPoint(SourceGraphicOject.PathPoints.Item(MyPathListIndex), SourceGraphicOject2.PathPoints.Item(MyPathListIndex), (k + 1) / (NumberOfCopies + 1)))
                        Next
                        TempGraphicObject.PathPoints = CopyClasses.CopyClass(MyPathList)

                        ' Child paths are blended only when the parent's type is not "Object".
                        ' Children of type "Object" and section start paths are skipped and keep
                        ' the first source's points.
                        If TempGraphicObject.TypeOfStichLine <> "Object" Then
                            For index1 = 0 To TempGraphicObject.ChildGraphic.Count - 1
                                If TempGraphicObject.ChildGraphic(index1).TypeOfStichLine <> "Object" And TempGraphicObject.ChildGraphic(index1).IsSectionStartPath = False Then
                                    MyPathList.Clear()
                                    For MyPathListIndex = 0 To TempGraphicObject.ChildGraphic(index1).PathPoints.Count - 1
                                        MyPathList.Add(ReturnPoint(SourceGraphicOject.ChildGraphic(index1).PathPoints.Item(MyPathListIndex), SourceGraphicOject2.ChildGraphic(index1).PathPoints.Item(MyPathListIndex), (k + 1) / (NumberOfCopies + 1)))
                                    Next
                                    TempGraphicObject.ChildGraphic(index1).PathPoints = CopyClasses.CopyClass(MyPathList)
                                End If
                            Next
                        End If

                        ' The first source's ID is used as the list position for the insert. The
                        ' position is then increased so each later copy goes after the previous
                        ' one, which keeps the copies in order. Each inserted copy is marked
                        ' selected and needing a path update.
                        myDoc.MyCanvasControl.MyGraphicObjects.Insert(FirstComponentID, CopyClasses.CopyClass(TempGraphicObject))
                        myDoc.MyCanvasControl.MyGraphicObjects.Item(FirstComponentID).InitializeNonSerialiableComponents()
                        myDoc.MyCanvasControl.MyGraphicObjects.Item(FirstComponentID).Selected = True
                        myDoc.MyCanvasControl.MyGraphicObjects.Item(FirstComponentID).PathNeedsUpdate = True
                        FirstComponentID += 1
                    Next

                    ' For fill sources, every selected object is set to "Single", the undo buffer
                    ' is updated, and then each is set back to "Fill". Both passes run from the
                    ' end of the list to the start.
                    If SourceGraphicOject.TypeOfStichLine = "Fill" Then

                        For j = myDoc.MyCanvasControl.MyGraphicObjects.Count - 1 To 0 Step -1
                            If myDoc.MyCanvasControl.MyGraphicObjects.Item(j).Selected = True Then
                                myDoc.UpdateStitchType(myDoc.MyCanvasControl.MyGraphicObjects.Item(j), "Single")
                            End If
                        Next
                        myDoc.MyCanvasControl.UpdateUndoBuffer(False)
                        For j = myDoc.MyCanvasControl.MyGraphicObjects.Count - 1 To 0 Step -1
                            If myDoc.MyCanvasControl.MyGraphicObjects.Item(j).Selected = True Then
                                myDoc.UpdateStitchType(myDoc.MyCanvasControl.MyGraphicObjects.Item(j), "Fill")
                            End If
                        Next
                    End If

                End If

            Catch ex As Exception
                MsgBox("These object could not be transformed.  Make sure they have the same number and types of curves.")
            End Try
        End If
    End Sub

    Private Sub PreviewButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreviewButton.Click
        PreviewUpdate()
    End Sub
    ''' <summary>
    ''' DeleteGraphObjects(False) is called before new copies are made, and the undo buffer is
    ''' updated without forcing. GraphicsCreated is then set so OkOperation keeps these copies
    ''' instead of making more.
    ''' </summary>
    Public Sub PreviewUpdate()
        Dim myDoc As MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If IsNothing(myDoc) = False Then
            UpdateVariables()

            StartUp.MyTopForm.DeleteGraphObjects(False)

            OffsetGraphicsPreview(True)
            For Each MyGraphicObject In myDoc.MyCanvasControl.MyGraphicObjects
                If MyGraphicObject.Selected = True Then myDoc.MyCanvasControl.SetGraphicUpdateFlags(MyGraphicObject)
            Next
            myDoc.MyCanvasControl.UpdateUndoBuffer(False, True)

            GraphicsCreated = True
        End If
    End Sub
    ''' <summary>
    ''' Marks every object, not only the selected ones, as needing a path update before the full
    ''' redraw.
    ''' </summary>
    Public Sub UpdateMyLocalCurrentDocument()
        Dim myDoc As MyDocument = StartUp.MyTopForm.ActiveMdiChild

        If IsNothing(myDoc) = False Then
            For Each GraphicObject In myDoc.MyCanvasControl.MyGraphicObjects
                GraphicObject.PathNeedsUpdate = True
            Next

            myDoc.MyCanvasControl.UpdateGrid = True
            myDoc.MyCanvasControl.RedrawObjectsOnTheCanvas(True)
        End If

    End Sub

    ''' <summary>
    ''' Pressing Enter in the count box runs the same preview as the Preview button.
    ''' </summary>
    Private Sub NumberOfCopiesTextBox_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NumberOfCopiesTextBox.KeyDown
        If e.KeyCode = Keys.Enter Then
            PreviewUpdate()
        End If
    End Sub

    Private Sub HelpVideoButton_Click(sender As Object, e As EventArgs) Handles HelpVideoButton.Click
        StartUp.MyTopForm.HelpVideoSelected = True
        StartUp.MyTopForm.RunHelpVideo("TransformControl")
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
End Class
