' A side panel for editing the jump stitches of one graphic in the active MDI document. LoadMe
' binds the Graphic field to the canvas's CurrentEditingGraphic, shows the panel and widens its
' splitter area. The button handlers then change that graphic's anchor points and flags, or move
' to a neighbouring graphic, and call UpdateCanvas to flag a redraw and sync the checkbox and ID
' label. CloseMe leaves jump editing, flags every graphic for update, records an undo step and
' restores the property grid. Handlers read Graphic without a null check, so LoadMe must run
' before any of them.
Imports System.Math

Public Class EditJumpStichesControl
    ''' <summary>
    ''' Set by LoadMe and by the Up and Down buttons, and read by every handler that edits anchors.
    ''' </summary>
    Public Graphic As EmbroideryWare.GraphicOject
    ''' <summary>
    ''' Minimum width and height the panel keeps in LoadMe. The splitter distances are clamped so
    ''' the right pane is at least 248 wide and the bottom pane at least 185 high.
    ''' </summary>
    Public XDimension As Integer = 248
    Public YDimension As Integer = 185

    Public Sub LoadMe()
        Dim MyDocument As MyDocument = MyTopForm.ActiveMdiChild
        If IsNothing(MyDocument) Then Exit Sub
        Try
            ' Any exception here, such as an index out of range, silently abandons the rest of the
            ' load.
            Graphic = MyDocument.MyCanvasControl.MyGraphicObjects.Item(MyDocument.MyCanvasControl.CurrentEditingGraphic)
            Misc.UpdateInstructionStatusBar(My.Resources.EditingJumpStitches)
            MyTopForm.JumpStichesMenu.Checked = True
            SetPropertyControls("MyEditJumpStichesControl")
            UpdateCanvas()
            Try
                ' Example: width 1000 and distance 900 exceeds 752, so the distance becomes 752,
                ' leaving 248 for the panel.
                If MyDocument.SplitContainer1.SplitterDistance > MyDocument.SplitContainer1.Width - XDimension Then
                    MyDocument.SplitContainer1.SplitterDistance = MyDocument.SplitContainer1.Width - XDimension
                End If
                If MyDocument.SplitContainer2.SplitterDistance > MyDocument.SplitContainer2.Height - YDimension Then
                    MyDocument.SplitContainer2.SplitterDistance = MyDocument.SplitContainer2.Height - YDimension
                End If
            Catch ex As Exception
            End Try
        Catch ex As Exception
        End Try
    End Sub

    Public Sub CloseMe()
        Dim MyDocument As MyDocument = MyTopForm.ActiveMdiChild
        If IsNothing(MyDocument) Then Exit Sub
        Try
            ' While anchors are being placed, closing does nothing, so the OK button cannot
            ' interrupt that mode.
            If Not MyDocument.MyCanvasControl.CurrentMode = "AddingJumpAnchorPoints" Then
                MyDocument.MyCanvasControl.EditingJumpStitches = False
                ' Every graphic is flagged, not only Graphic, before the undo buffer records the
                ' result.
                For Each MyGraphic As EmbroideryWare.GraphicOject In MyDocument.MyCanvasControl.MyGraphicObjects
                    MyDocument.MyCanvasControl.SetGraphicUpdateFlags(MyGraphic)
                Next
                MyDocument.MyCanvasControl.UpdateUndoBuffer(True, True)
                SetPropertyControls("MyPropertyGrid")
                MyTopForm.SelectingItems()
                MyDocument.MyCanvasControl.UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Public Sub UpdateCanvas()
        Dim MyDocument As MyDocument = MyTopForm.ActiveMdiChild
        If IsNothing(MyDocument) Then Exit Sub
        MyDocument.MyCanvasControl.SetGraphicUpdateFlags(Graphic)
        MyDocument.MyCanvasControl.UpdateGrid = True
        If Graphic.AddStitchesToJumpLines = True Then
            AddStitchesToLongLinesCheckBox.Checked = True
        Else
            AddStitchesToLongLinesCheckBox.Checked = False
        End If
        ' The label is one-based: CurrentEditingGraphic 0 shows "ID 1".
        IDLabel.Text = "ID " & (MyDocument.MyCanvasControl.CurrentEditingGraphic + 1)
        MyTopForm.UpdateZoom()
    End Sub

    Private Sub DeleteAnchorsButton_Click(sender As System.Object, e As System.EventArgs) Handles DeleteAnchorsButton.Click
        ' Resets only this graphic to automatic jumps, dropping its anchors and added stitches.
        Graphic.JumpAnchorPoints.Clear()
        Graphic.EditJumpStitches = "Auto"
        Graphic.AddStitchesToJumpLines = False
        UpdateCanvas()
    End Sub

    Private Sub AddAnchorsButton_Click(sender As System.Object, e As System.EventArgs) Handles AddAnchorsButton.Click
        Dim MyDocument As MyDocument = MyTopForm.ActiveMdiChild
        If IsNothing(MyDocument) Then Exit Sub
        Dim PreviousGraphic As EmbroideryWare.GraphicOject = Nothing
        Dim LookingPath As Boolean = True, PreviousPoint As PointF
        Dim JumpPath As New List(Of PointF)
        ' Graphic.ID is used one-based (ID - 1 is its index), so the search starts at the graphic
        ' just before it and walks back to the nearest one whose ShowImage is False. For example,
        ' ID 5 checks indices 3, 2, 1, 0. With ID 1 the loop runs zero times.
        For i As Single = Graphic.ID - 2 To 0 Step -1
            PreviousGraphic = MyDocument.MyCanvasControl.MyGraphicObjects.Item(i)
            If PreviousGraphic.ShowImage = False Then
                LookingPath = False
                Exit For
            End If
        Next

        ' If no such graphic is found, FromGraphicId is -1; otherwise it is that graphic's
        ' zero-based index.
        If LookingPath = False Then
            MyDocument.MyCanvasControl.FromGraphicId = PreviousGraphic.ID - 1
        Else
            MyDocument.MyCanvasControl.FromGraphicId = -1
        End If
        MyDocument.MyCanvasControl.ToGraphicID = Graphic.ID - 1

        ' Old anchors are cleared before the mode starts, so newly placed anchors replace them.
        Graphic.EditJumpStitches = "Manual"
        Graphic.JumpAnchorPoints.Clear()

        ' CloseMe checks this mode string and does nothing while it is set.
        MyDocument.MyCanvasControl.CurrentMode = "AddingJumpAnchorPoints"
        MyDocument.MyCanvasControl.MyCurrentGraphObject = CreateNewGraphObject()
        Misc.UpdateInstructionStatusBar(My.Resources.AddingJumpAnchorPoints)
        Exit Sub
    End Sub

    Private Sub UpButton_Click(sender As System.Object, e As System.EventArgs) Handles UpButton.Click
        Dim MyDocument As MyDocument = MyTopForm.ActiveMdiChild
        If IsNothing(MyDocument) Then Exit Sub
        ' Moves the editing target to the graphic before the first selected one. If only index 0
        ' is selected, or nothing is, CurrentEditingGraphic is unchanged and Graphic is simply
        ' reloaded.
        For i = 0 To MyDocument.MyCanvasControl.MyGraphicObjects.Count - 1
            If MyDocument.MyCanvasControl.MyGraphicObjects.Item(i).Selected = True And i <> 0 Then
                MyDocument.MyCanvasControl.MyGraphicObjects.Item(i).Selected = False
                MyDocument.MyCanvasControl.MyGraphicObjects.Item(i - 1).Selected = True
                MyDocument.MyCanvasControl.CurrentEditingGraphic = i - 1
                Exit For
            End If
        Next
        Graphic = MyDocument.MyCanvasControl.MyGraphicObjects.Item(MyDocument.MyCanvasControl.CurrentEditingGraphic)
        UpdateCanvas()
    End Sub

    Private Sub DownButton_Click(sender As System.Object, e As System.EventArgs) Handles DownButton.Click
        Dim MyDocument As MyDocument = MyTopForm.ActiveMdiChild
        If IsNothing(MyDocument) Then Exit Sub
        ' Mirror of UpButton: the last index is excluded so i + 1 stays in range.
        For i = 0 To MyDocument.MyCanvasControl.MyGraphicObjects.Count - 1
            If MyDocument.MyCanvasControl.MyGraphicObjects.Item(i).Selected = True And i <> MyDocument.MyCanvasControl.MyGraphicObjects.Count - 1 Then
                MyDocument.MyCanvasControl.MyGraphicObjects.Item(i).Selected = False
                MyDocument.MyCanvasControl.MyGraphicObjects.Item(i + 1).Selected = True
                MyDocument.MyCanvasControl.CurrentEditingGraphic = i + 1
                Exit For
            End If
        Next
        Graphic = MyDocument.MyCanvasControl.MyGraphicObjects.Item(MyDocument.MyCanvasControl.CurrentEditingGraphic)
        UpdateCanvas()
    End Sub

    Private Sub ReversePointOrderButton_Click(sender As System.Object, e As System.EventArgs) Handles ReversePointOrderButton.Click
        Dim MyDocument As MyDocument = MyTopForm.ActiveMdiChild
        If IsNothing(MyDocument) Then Exit Sub
        ' Only the first selected non-construction graphic and its child graphics are reversed. A
        ' single undo entry is recorded, then the handler exits.
        For i As Integer = 0 To MyDocument.MyCanvasControl.MyGraphicObjects.Count - 1
            Dim MyGraphic As EmbroideryWare.GraphicOject = MyDocument.MyCanvasControl.MyGraphicObjects.Item(i)
            If MyGraphic.Selected = True And MyGraphic.ConstructionLine = False Then
                MyGraphic.PathPoints.Reverse()
                For Each ChildGraphic In MyDocument.MyCanvasControl.MyGraphicObjects.Item(i).ChildGraphic
                    ChildGraphic.PathPoints.Reverse()
                Next
                MyDocument.MyCanvasControl.SetGraphicUpdateFlags(MyGraphic)
                MyDocument.MyCanvasControl.UpdateUndoBuffer(True, False)
                Exit Sub
            End If
        Next
    End Sub

    Private Sub AddStitchesToLongLinesCheckBox_Click(sender As System.Object, e As System.EventArgs) Handles AddStitchesToLongLinesCheckBox.Click
        ' Toggles the model flag rather than reading the checkbox. UpdateCanvas then sets the
        ' checkbox to match.
        If Graphic.AddStitchesToJumpLines = True Then
            Graphic.AddStitchesToJumpLines = False
        Else
            Graphic.AddStitchesToJumpLines = True
        End If
        UpdateCanvas()
    End Sub

    Private Sub DeleteAllAnchorsButton_Click(sender As System.Object, e As System.EventArgs) Handles DeleteAllAnchorsButton.Click
        Dim MyDocument As MyDocument = MyTopForm.ActiveMdiChild
        If IsNothing(MyDocument) Then Exit Sub
        ' Unlike DeleteAnchorsButton, this resets every graphic in the document to automatic
        ' jumps.
        For Each MyGraphic As EmbroideryWare.GraphicOject In MyDocument.MyCanvasControl.MyGraphicObjects
            MyGraphic.JumpAnchorPoints.Clear()
            MyGraphic.EditJumpStitches = "Auto"
            MyGraphic.AddStitchesToJumpLines = False
        Next
        UpdateCanvas()
    End Sub

    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click
        ' Delegates to CloseMe, so OK has no effect while anchors are being added.
        CloseMe()
    End Sub

    Private Sub HelpVideoButton_Click(sender As Object, e As EventArgs) Handles HelpVideoButton.Click
        ' The help flag is set before the video is started.
        MyTopForm.HelpVideoSelected = True
        MyTopForm.RunHelpVideo("EditJumpStichesControl")
    End Sub
End Class
