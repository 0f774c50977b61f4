Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

Partial Public Class MyDocument
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Passing True for Ignore2DWarning lets a graphic with two or fewer points become a Fill or
    ''' MotifFill without the warning message and without the fallback to "Single".
    ''' </summary>
    Public Sub UpdateStitchType(ByVal Graphic As EmbroideryWare.GraphicOject, ByVal NewType As String, ByVal Ignore2DWarning As Boolean)
        UpdateStitchType2(Graphic, NewType, Ignore2DWarning)
    End Sub
    ''' <summary>
    ''' This behaves like the three-argument form with the two-point warning left on.
    ''' </summary>
    Public Sub UpdateStitchType(ByVal Graphic As EmbroideryWare.GraphicOject, ByVal NewType As String)
        UpdateStitchType2(Graphic, NewType, False)
    End Sub
    ''' <summary>
    ''' Changes a graphic's stitch type and trims or prepares its child graphics for the new type.
    ''' Every check below compares the old type, so the child cleanup and fill setup must run before
    ''' the final assignment overwrites it.
    ''' </summary>
    Public Sub UpdateStitchType2(ByVal Graphic As EmbroideryWare.GraphicOject, ByVal NewType As String, ByVal Ignore2DWarning As Boolean)
        If Graphic.TypeOfStichLine = "Image" Then
            'do nothing can't change images
        ElseIf NewType = "Construction" Then
            Graphic.TypeOfStichLine = NewType
        Else
            Dim Saved_Graphic As EmbroideryWare.GraphicOject = Nothing
            Dim NewSaved_Graphic As EmbroideryWare.GraphicOject = Nothing

            ' Switching between Satin and LineSatins keeps every child. Leaving that pair keeps at
            ' most two children: a copy of the first underlay child, then a copy of the first
            ' end-path child. All other children are discarded.
            Select Case Graphic.TypeOfStichLine
                Case "Satin", "LineSatins"
                    Select Case NewType
                        Case "Satin", "LineSatins"
                            Graphic.TypeOfStichLine = NewType
                        Case Else
                            For Each GraphicChild In Graphic.ChildGraphic
                                If GraphicChild.IsUnderlay Then
                                    Saved_Graphic = New EmbroideryWare.GraphicOject
                                    Saved_Graphic.InitializeNonSerialiableComponents()
                                    ' Only the child's points, point types, node snaps and stitch
                                    ' type are carried into the new object. None of the child's
                                    ' other settings are copied here.
                                    Saved_Graphic.PathPoints = CopyClasses.CopyClass(GraphicChild.PathPoints)
                                    Saved_Graphic.PointTypes = CopyClasses.CopyClass(GraphicChild.PointTypes)
                                    Saved_Graphic.NodeSnaps = CopyClasses.CopyClass(GraphicChild.NodeSnaps)
                                    Saved_Graphic.TypeOfStichLine = GraphicChild.TypeOfStichLine
                                    Saved_Graphic.IsUnderlay = True
                                    Exit For
                                End If
                            Next
                            For Each GraphicChild In Graphic.ChildGraphic
                                If GraphicChild.IsEndPath Then
                                    NewSaved_Graphic = New EmbroideryWare.GraphicOject
                                    NewSaved_Graphic.InitializeNonSerialiableComponents()
                                    NewSaved_Graphic.PathPoints = CopyClasses.CopyClass(GraphicChild.PathPoints)
                                    NewSaved_Graphic.PointTypes = CopyClasses.CopyClass(GraphicChild.PointTypes)
                                    NewSaved_Graphic.NodeSnaps = CopyClasses.CopyClass(GraphicChild.NodeSnaps)
                                    NewSaved_Graphic.TypeOfStichLine = GraphicChild.TypeOfStichLine
                                    NewSaved_Graphic.IsEndPath = True
                                    Exit For
                                End If
                            Next
                            ' The list is cleared only after both copies exist, because both
                            ' searches above read from it.
                            Graphic.ChildGraphic.Clear()
                            If Not IsNothing(Saved_Graphic) Then Graphic.ChildGraphic.Add(Saved_Graphic)
                            If Not IsNothing(NewSaved_Graphic) Then Graphic.ChildGraphic.Add(NewSaved_Graphic)
                    End Select
            End Select

            ' Leaving Fill drops every child marked as a section start path and turns off
            ' AddStitchesToLines. All other children stay.
            If Graphic.TypeOfStichLine = "Fill" Then
                If NewType <> "Fill" Then
                    Dim NewChildGraphic As New List(Of EmbroideryWare.GraphicOject)
                    For Each SubGraphic In Graphic.ChildGraphic
                        If SubGraphic.IsSectionStartPath = False Then
                            NewChildGraphic.Add(CopyClasses.CopyClass(SubGraphic))
                        End If
                    Next
                    Graphic.ChildGraphic.Clear()
                    Graphic.ChildGraphic = CopyClasses.CopyClass(NewChildGraphic)
                    Graphic.AddStitchesToLines = False
                End If
            End If
            ' Entering Fill from any other type points the graphic at the default fill pattern
            ' file under the common application data folder, and removes anchors through the
            ' canvas.
            If Graphic.TypeOfStichLine <> "Fill" And NewType = "Fill" Then
                Graphic.AddStitchesToLines = True
                Graphic.Filename = StartUp.CommonApplicationDataFolderLocation +
                    "\FillPatterns\DefaultFillPattern.filpat"
                MyCanvasControl.RemoveAnchorsForFills(Graphic)
            End If
            If Graphic.TypeOfStichLine <> "MotifFill" And NewType = "MotifFill" Then
                MyCanvasControl.RemoveAnchors(Graphic)
            End If
            ' A three-point outline set to Fill becomes "Fill". A two-point line set to Fill or
            ' MotifFill shows the message and becomes "Single", unless Ignore2DWarning is True, in
            ' which case it takes the requested type.
            If Graphic.PathPoints.Count <= 2 And NewType = "Fill" And Ignore2DWarning = False Then
                MsgBox("Cannot create a fill with a two point graphic.")
                Graphic.TypeOfStichLine = "Single"
            ElseIf Graphic.PathPoints.Count <= 2 And NewType = "MotifFill" And Ignore2DWarning = False Then
                MsgBox("Cannot create a motif fill with a two point graphic.")
                Graphic.TypeOfStichLine = "Single"
            Else
                Graphic.TypeOfStichLine = NewType
            End If
        End If
    End Sub
    ''' <summary>
    ''' Only the "Auto" setting overwrites every per-letter spacing with the single
    ''' TextSpacingValue. Any other setting leaves the per-letter values as they are, and an empty
    ''' list is left unchanged.
    ''' </summary>
    Public Sub UpdateSpacing(ByVal Graphic As EmbroideryWare.GraphicOject)
        If Graphic.TextSpacingAuto = "Auto" Then
            For i = 0 To Graphic.TextSpacing.Count - 1
                Graphic.TextSpacing.Item(i) = Graphic.TextSpacingValue
            Next
        End If
    End Sub

    ''' <summary>
    ''' Replaces the lettering graphic's children with the letters stored in its lettering file, and
    ''' copies font-wide flags from the file's space letter. Errors from opening or deserializing
    ''' are not caught here and reach the caller.
    ''' </summary>
    Public Sub UpdateLetteringFilename(ByVal Graphic As EmbroideryWare.GraphicOject)
        ' The file is opened before the Try, so if opening fails the Finally never runs and there
        ' is no stream to close.
        Dim fs As New FileStream(Graphic.LetteringFilename, FileMode.Open, FileAccess.Read)
        Dim formatter As New BinaryFormatter With {.Binder = New DesignFileBinder}
        Dim NewGraphicData As New List(Of EmbroideryWare.GraphicOject)
        Try
        ' Children are cleared only after deserialization succeeds, so a file that fails to load
        ' leaves the current letters in place.
        NewGraphicData = CType(formatter.Deserialize(fs), List(Of EmbroideryWare.GraphicOject))
        Graphic.ChildGraphic.Clear()
        CopyClasses.DeleteSerializedElements(NewGraphicData)
        ' Font flags come from the first letter whose LetterID is a single space.
        ' AddMissingObjects runs on each letter up to and including that one, and then the loop
        ' stops. If there is no such letter, the graphic's flags keep their earlier values.
        For Each newgraphic In NewGraphicData
            StartUp.MyTopForm.AddMissingObjects(newgraphic)
            ' This runs on the first pass, so any file holding at least one letter resets the
            ' underlay type.
            Graphic.UnderlayType = "Original"
            If newgraphic.LetterID = " " Then
                If newgraphic.CanScaleLetters = True Then
                    Graphic.CanScaleLetters = True
                Else
                    ' A font that cannot scale also turns off fitting to the line and resets the
                    ' scale to 1.
                    Graphic.FitToLine = False
                    Graphic.CanScaleLetters = False
                    Graphic.LetteringScale = 1
                End If
                If newgraphic.IsApplique = True Then
                    Graphic.IsApplique = True
                Else
                    Graphic.IsApplique = False
                End If
                If newgraphic.OnlyScaleLettersUp = True Then
                    Graphic.OnlyScaleLettersUp = True
                Else
                    Graphic.OnlyScaleLettersUp = False
                End If
                If newgraphic.IsMultiColor Then
                    Graphic.IsMultiColor = True
                    ' Both colour lists are emptied here so that the second loop rebuilds them
                    ' from this file alone.
                    Graphic.MultiColorsOriginal.Clear()
                    Graphic.MultiColorsNew.Clear()
                Else
                    Graphic.IsMultiColor = False
                End If
                Exit For
            End If
        Next
        ' With multicolour on, each distinct child ColorNumber is added once to both lists, in
        ' order of first appearance, so the new colours start equal to the originals. Children
        ' with colours 3, 5, 3, 7 give [3, 5, 7] in each list.
        For Each newgraphic In NewGraphicData
            If Graphic.IsMultiColor Then
                For Each ChildGraphic In newgraphic.ChildGraphic
                    Dim found As Boolean = False
                    For Each color In Graphic.MultiColorsOriginal
                        If color = ChildGraphic.ColorNumber Then
                            found = True
                            Exit For
                        End If
                    Next
                    If found = False Then
                        Graphic.MultiColorsOriginal.Add(ChildGraphic.ColorNumber)
                        Graphic.MultiColorsNew.Add(ChildGraphic.ColorNumber)
                    End If
                Next
            End If
            ' Each letter is added as a copy, whether or not multicolour is on.
            Graphic.ChildGraphic.Add(CopyClasses.CopyClass(newgraphic, True))
        Next
        Finally
        fs.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Sets the new lettering text and rebuilds the six per-letter lists, one entry per character.
    ''' Each character takes the settings of the next equal character in the old text, at or after
    ''' the previous match. Shared letters therefore keep their values only while they stay in the
    ''' same order.
    ''' </summary>
    Public Sub AddLetterFile(ByVal graphic As EmbroideryWare.GraphicOject, ByVal MyLetteringText As String)
        Dim OldLetteringText As String = graphic.LetteringText
        Dim OldLetterIsNotStitched As New List(Of Boolean)
        Dim OldTextSpacing As New List(Of Integer)
        Dim OldTextYOffset As New List(Of Integer)
        Dim OldTextRotation As New List(Of Integer)
        Dim OldSkewX As New List(Of Single)
        Dim OldSkewY As New List(Of Single)
        ' These snapshots are taken before the lists are cleared below, and the rebuild reads old
        ' values only from them.
        OldTextSpacing = CopyClasses.CopyClass(graphic.TextSpacing)
        OldTextYOffset = CopyClasses.CopyClass(graphic.TextYOffset)
        OldTextRotation = CopyClasses.CopyClass(graphic.TextRotation)
        OldSkewX = CopyClasses.CopyClass(graphic.TextSkewX)
        OldSkewY = CopyClasses.CopyClass(graphic.TextSkewY)
        OldLetterIsNotStitched = CopyClasses.CopyClass(graphic.LetterIsNotStitched)
        Try
            ' A Nothing text is treated as empty, so every per-letter list ends up empty.
            If IsNothing(MyLetteringText) Then MyLetteringText = ""
            'make a list of where in the OldLetteringText the letters are in the new letteringtext
            ' get the orignal spacig ect
            graphic.LetteringText = MyLetteringText
            graphic.TextSpacing.Clear()
            graphic.LetterIsNotStitched.Clear()
            graphic.TextYOffset.Clear()
            graphic.TextRotation.Clear()
            graphic.TextSkewX.Clear()
            graphic.TextSkewY.Clear()

            Dim k As Integer = 0
            Dim m2 As Integer = 0
            Dim m3 As Integer = 0
            Dim m4 As Integer = 0
            Dim m5 As Integer = 0
            Dim m6 As Integer = 0
            ' Old "ABC" with spacings 10, 20, 30 and new "AXC" gives 10, TextSpacingValue, 30. X
            ' finds no match from position 1 onward, so the cursor stays put and C still finds its
            ' old slot. New "BA" gives 20 for B, but A is then searched only from position 2 and
            ' gets the default.
            For i = 0 To graphic.LetteringText.Length - 1
                Dim CurrentTextSpacing As Integer = graphic.TextSpacingValue
                ' Every search is bounded by the old spacing count, so old letters past the end of
                ' that list never match. Each setting has its own cursor, but all six use the same
                ' test and bound, so they move together.
                For j = k To OldTextSpacing.Count - 1
                    If Mid(OldLetteringText, j + 1, 1) = Mid(graphic.LetteringText, i + 1, 1) Then
                        CurrentTextSpacing = OldTextSpacing.Item(j)
                        k = j + 1
                        Exit For
                    End If
                Next
                graphic.TextSpacing.Add(CurrentTextSpacing)

                Dim CurrentYOffset As Integer = 0
                ' With no match, the offset, rotation and skews default to 0 and the not-stitched
                ' flag to False. A match whose old list is shorter also keeps the default.
                For n = m2 To OldTextSpacing.Count - 1
                    If Mid(OldLetteringText, n + 1, 1) = Mid(graphic.LetteringText, i + 1, 1) Then
                        Try ' if we added more letters sometimes there is no new yoffset so try and catch
                            CurrentYOffset = OldTextYOffset.Item(n)
                        Catch ex As Exception
                        End Try
                        m2 = n + 1
                        Exit For
                    End If
                Next
                graphic.TextYOffset.Add(CurrentYOffset)

                Dim currentrotation As Integer = 0
                For n = m3 To OldTextSpacing.Count - 1
                    If Mid(OldLetteringText, n + 1, 1) = Mid(graphic.LetteringText, i + 1, 1) Then
                        Try
                            currentrotation = OldTextRotation.Item(n)
                        Catch ex As Exception
                        End Try
                        m3 = n + 1
                        Exit For
                    End If
                Next
                graphic.TextRotation.Add(currentrotation)

                Dim CurrentSkewX As Single = 0
                For n = m4 To OldTextSpacing.Count - 1
                    If Mid(OldLetteringText, n + 1, 1) = Mid(graphic.LetteringText, i + 1, 1) Then
                        Try
                            CurrentSkewX = OldSkewX.Item(n)
                        Catch ex As Exception
                        End Try
                        m4 = n + 1
                        Exit For
                    End If
                Next
                graphic.TextSkewX.Add(CurrentSkewX)

                Dim CurrentSkewY As Single = 0
                For n = m5 To OldTextSpacing.Count - 1
                    If Mid(OldLetteringText, n + 1, 1) = Mid(graphic.LetteringText, i + 1, 1) Then
                        Try
                            CurrentSkewY = OldSkewY.Item(n)
                        Catch ex As Exception
                        End Try
                        m5 = n + 1
                        Exit For
                    End If
                Next
                graphic.TextSkewY.Add(CurrentSkewY)

                Dim isnotstitched As Boolean = False
                For n = m6 To OldTextSpacing.Count - 1
                    If Mid(OldLetteringText, n + 1, 1) = Mid(graphic.LetteringText, i + 1, 1) Then
                        Try
                            isnotstitched = OldLetterIsNotStitched.Item(n)
                        Catch ex As Exception
                        End Try
                        m6 = n + 1
                        Exit For
                    End If
                Next
                graphic.LetterIsNotStitched.Add(isnotstitched)

            Next
        Catch ex As Exception
            ' An error shows its message. LetteringText is already set, and the lists are rebuilt
            ' only up to the letter that failed.
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub MoveDownInStitchOrderButton_Click(sender As Object, e As EventArgs) Handles MoveDownInStitchOrderButton.Click
        MoveDownInStitchOrder()
    End Sub
    ''' <summary>
    ''' Moves the selected objects later in stitch order while keeping their relative order. Nothing
    ''' changes when the help video runs instead.
    ''' </summary>
    Public Sub MoveDownInStitchOrder()
        If StartUp.MyTopForm.RunHelpVideo("MoveDownInStitchOrder") = False Then
            Dim IDPlus As Single = 0
            StartUp.MyTopForm.Unset3DView()
            Dim TargetID As Integer
            ' This loop does not exit early, so TargetID ends as the index of the last selected
            ' object.
            For i = 0 To MyCanvasControl.MyGraphicObjects.Count - 1
                If MyCanvasControl.MyGraphicObjects.Item(i).Selected = True Then TargetID = i
            Next
            For i = 0 To MyCanvasControl.MyGraphicObjects.Count - 1
                If MyCanvasControl.MyGraphicObjects.Item(i).Selected = True Then
                    IDPlus = IDPlus + 0.001
                    ' Each selected object gets TargetID + 2.1, plus 0.001 for each selected
                    ' object so far. If IDs run 1, 2, 3 in list order and the last selected object
                    ' is at index 2, the selected objects get 4.101, 4.102 and so on, between IDs
                    ' 4 and 5.
                    MyCanvasControl.MyGraphicObjects.Item(i).ID = TargetID + 2.1 + IDPlus
                End If
            Next
            ' IDPlus stays 0 when nothing is selected. In that case the list, the undo buffer and
            ' the canvas are left alone.
            If IDPlus > 0 Then
                MyCanvasControl.MyGraphicObjects.Sort()
                For i = 0 To MyCanvasControl.MyGraphicObjects.Count - 1
                    ' Every object is flagged, not just the moved ones, before the undo step is
                    ' recorded.
                    MyCanvasControl.MyGraphicObjects.Item(i).AddToUndoBuffer = True
                Next
                MyCanvasControl.UpdateUndoBuffer(True, False)
                MyCanvasControl.UpdatePropertyGrid()
                MyCanvasControl.ScrollToGraphicCell()
                MyCanvasControl.UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
            End If
        End If
    End Sub
    Private Sub MoveUpInStitchOrderButton_Click(sender As Object, e As EventArgs) Handles MoveUpInStitchOrderButton.Click
        MoveUpInStitchOrder()
    End Sub
    ''' <summary>
    ''' Works like MoveDownInStitchOrder, but moves the selected objects earlier in stitch order.
    ''' </summary>
    Public Sub MoveUpInStitchOrder()
        If StartUp.MyTopForm.RunHelpVideo("MoveUpInStitchOrder") = False Then
            StartUp.MyTopForm.Unset3DView()
            Dim IDPlus As Single = 0
            Dim TargetID As Integer
            For i = 0 To MyCanvasControl.MyGraphicObjects.Count - 1
                ' Here the loop stops at the first selected object.
                If MyCanvasControl.MyGraphicObjects.Item(i).Selected = True Then TargetID = i : Exit For
            Next
            For i = 0 To MyCanvasControl.MyGraphicObjects.Count - 1
                If MyCanvasControl.MyGraphicObjects.Item(i).Selected = True Then
                    IDPlus = IDPlus + 0.001
                    ' With IDs 1, 2, 3 in list order and the first selected object at index 2, the
                    ' selected objects get 1.901, 1.902 and so on, between IDs 1 and 2.
                    MyCanvasControl.MyGraphicObjects.Item(i).ID = TargetID - 0.1 + IDPlus
                End If
            Next
            If IDPlus > 0 Then
                MyCanvasControl.MyGraphicObjects.Sort()
                For i = 0 To MyCanvasControl.MyGraphicObjects.Count - 1
                    MyCanvasControl.MyGraphicObjects.Item(i).AddToUndoBuffer = True
                Next
                MyCanvasControl.UpdateUndoBuffer(True, False)
                MyCanvasControl.UpdatePropertyGrid()
                MyCanvasControl.ScrollToGraphicCell()
                MyCanvasControl.UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Releases the document's object list, undo buffer and control references when the window
    ''' closes, then forces a garbage collection.
    ''' </summary>
    Private Sub MyDocument_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            ' The lists are cleared before MyCanvasControl is set to Nothing, because they can't
            ' be reached through it afterwards. Any exception ends the handler silently and skips
            ' the remaining steps.
            MyCanvasControl.MyGraphicObjects.Clear()
            MyCanvasControl.MyUndoBuffer.Clear()
            MyCanvasControl = Nothing
            MyPropertyGrid = Nothing
            GraphicObjectThumbnailGrid = Nothing
            System.GC.Collect()
        Catch ex As Exception
        End Try
    End Sub
End Class
