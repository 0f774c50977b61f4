''' <summary>
''' Lets the user remap each color of the selected lettering object to a new color through a
''' two-column grid of original and new color numbers. Every method acts on the first selected
''' graphic object of the active child document. LoadMe fits the panel by moving the splitters, then
''' fills the grid through UpdateMe. Clicking a row and Reset change that object's MultiColorsNew
''' and refill the grid. UpdateGraphics copies the grid's new column back, flags the selected
''' objects for redraw and records an undo step, and CloseMe runs it before redrawing and switching
''' the property controls to "MyPropertyGrid".
''' </summary>
Public Class LetteringColorSelectionControl
    ''' <summary>
    ''' Width in pixels the panel needs; LoadMe moves SplitContainer1's splitter left so at least
    ''' this much stays to its right, e.g. width 1000 and distance 800 gives 800 &gt; 718, so the
    ''' distance becomes 718.
    ''' </summary>
    Public XDimension As Integer = 282
    ''' <summary>
    ''' Height in pixels the panel needs, applied to SplitContainer2 the same way as XDimension.
    ''' </summary>
    Public YDimension As Integer = 330
    Public Sub CloseMe()
        Dim MyChildDocument As MyDocument

        MyChildDocument = StartUp.MyTopForm.ActiveMdiChild
        If Not IsNothing(MyChildDocument) AndAlso MyChildDocument IsNot Nothing Then
            Try
                ' The grid is copied into the object first so the redraw below already shows the
                ' new colors.
                UpdateGraphics()
                MyChildDocument.MyCanvasControl.RedrawObjectsOnTheCanvas(True)
                SetPropertyControls("MyPropertyGrid")
                StartUp.MyTopForm.SelectingItems()
            Catch ex As Exception
            End Try
        End If
    End Sub

    Public Sub LoadMe()
        Dim MyChildDocument As MyDocument
        MyChildDocument = StartUp.MyTopForm.ActiveMdiChild

        If Not IsNothing(MyChildDocument) AndAlso MyChildDocument IsNot Nothing Then
            UpdateInstructionStatusBar(My.Resources.TransformGraphicMode)

            Try
                ' Splitters are only ever moved to make room, never widened back.
                If (MyChildDocument.SplitContainer1.SplitterDistance > (MyChildDocument.SplitContainer1.Width - XDimension)) Then MyChildDocument.SplitContainer1.SplitterDistance = (MyChildDocument.SplitContainer1.Width - XDimension)
                If (MyChildDocument.SplitContainer2.SplitterDistance > (MyChildDocument.SplitContainer2.Height) - YDimension) Then MyChildDocument.SplitContainer2.SplitterDistance = (MyChildDocument.SplitContainer2.Height) - YDimension
            Catch ex As Exception
            End Try
            UpdateMe()
            SetPropertyControls("MyLetteringColorSelectionControl")
        End If
    End Sub

    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click
        CloseMe()
    End Sub

    Public Sub UpdateMe()
        Dim MyChildDocument As MyDocument
        MyChildDocument = StartUp.MyTopForm.ActiveMdiChild

        If Not IsNothing(MyChildDocument) AndAlso MyChildDocument IsNot Nothing Then
            ' Only the first selected object fills the grid; Exit Sub stops the scan after it.
            For Each MyGraphicObect As GraphicOject In MyChildDocument.MyCanvasControl.MyGraphicObjects
                If MyGraphicObect.Selected Then
                    Try
                        DataGridView1.RowCount = MyGraphicObect.MultiColorsOriginal.Count
                        For I = 0 To MyGraphicObect.MultiColorsOriginal.Count - 1
                            DataGridView1.Item(0, I).Value = MyGraphicObect.MultiColorsOriginal(I)
                            ' Selection color matches the cell color so a highlighted row still
                            ' shows its real color.
                            DataGridView1.Rows(I).Cells(0).Style.BackColor = GetColorFromIndex(MyGraphicObect.MultiColorsOriginal(I))
                            DataGridView1.Rows(I).Cells(0).Style.SelectionBackColor = GetColorFromIndex(MyGraphicObect.MultiColorsOriginal(I))
                            ' MultiColorsNew is indexed with the original list's indices, so it
                            ' must be at least as long; otherwise the caught exception leaves the
                            ' grid partly filled.
                            DataGridView1.Item(1, I).Value = MyGraphicObect.MultiColorsNew(I)
                            DataGridView1.Rows(I).Cells(1).Style.BackColor = GetColorFromIndex(MyGraphicObect.MultiColorsNew(I))
                            DataGridView1.Rows(I).Cells(1).Style.SelectionBackColor = GetColorFromIndex(MyGraphicObect.MultiColorsNew(I))
                        Next
                    Catch ex As Exception
                    End Try
                    Exit Sub
                End If
            Next
        End If
    End Sub

    Public Sub UpdateGraphics()
        Dim MyChildDocument As MyDocument
        MyChildDocument = StartUp.MyTopForm.ActiveMdiChild

        If Not IsNothing(MyChildDocument) AndAlso MyChildDocument IsNot Nothing Then
            For Each MyGraphicObect As GraphicOject In MyChildDocument.MyCanvasControl.MyGraphicObjects
                If MyGraphicObect.Selected Then
                    Try
                        For I = 0 To MyGraphicObect.MultiColorsOriginal.Count - 1
                            ' EditedFormattedValue also picks up a cell edit that has not yet been
                            ' committed.
                            MyGraphicObect.MultiColorsNew(I) = DataGridView1.Item(1, I).EditedFormattedValue
                        Next
                    Catch ex As Exception
                    End Try
                    Exit For
                End If
            Next
            For Each MyGraphicObect As GraphicOject In MyChildDocument.MyCanvasControl.MyGraphicObjects
                ' Every selected non-construction object is flagged, even though only the first
                ' selected one received new colors above.
                If MyGraphicObect.Selected And Not MyGraphicObect.ConstructionLine Then
                    MyChildDocument.MyCanvasControl.SetGraphicUpdateFlags(MyGraphicObect)
                End If
            Next
            ' Runs once after all flags are set, so the whole color change forms one undo step.
            MyChildDocument.MyCanvasControl.UpdateUndoBuffer(True, True)
        End If
    End Sub

    Private Sub DataGridView1_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        Dim MyChildDocument As MyDocument
        MyChildDocument = StartUp.MyTopForm.ActiveMdiChild

        If Not IsNothing(MyChildDocument) AndAlso MyChildDocument IsNot Nothing Then
            Try
                For Each MyGraphicObect As GraphicOject In MyChildDocument.MyCanvasControl.MyGraphicObjects
                    If MyGraphicObect.Selected Then
                        Try
                            ' A header click gives RowIndex -1, which fails here and is ignored by
                            ' the inner Catch.
                            MyGraphicObect.MultiColorsNew(e.RowIndex) = StartUp.MyTopForm.CurrentColorNumber
                        Catch ex As Exception
                        End Try
                        Exit For
                    End If
                Next
                ' Refilling the grid shows the clicked row in the current color at once, but the
                ' canvas is not redrawn until Update or OK.
                UpdateMe()
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub ResetButton_Click(sender As Object, e As EventArgs) Handles ResetButton.Click
        Dim MyChildDocument As MyDocument
        MyChildDocument = StartUp.MyTopForm.ActiveMdiChild

        If Not IsNothing(MyChildDocument) AndAlso MyChildDocument IsNot Nothing Then
            For Each MyGraphicObect As GraphicOject In MyChildDocument.MyCanvasControl.MyGraphicObjects
                If MyGraphicObect.Selected Then
                    Try
                        For I = 0 To MyGraphicObect.MultiColorsOriginal.Count - 1
                            ' Reset only touches the color lists; the drawing keeps its last
                            ' applied colors until UpdateGraphics runs again.
                            MyGraphicObect.MultiColorsNew(I) = MyGraphicObect.MultiColorsOriginal(I)
                        Next
                    Catch ex As Exception
                    End Try
                    Exit For
                End If
            Next
            UpdateMe()
        End If
    End Sub

    Private Sub UpdateButton_Click(sender As Object, e As EventArgs) Handles UpdateButton.Click
        UpdateGraphics()
    End Sub

    Private Sub HelpVideoButton_Click(sender As Object, e As EventArgs) Handles HelpVideoButton.Click
        ' The flag is set before the call so RunHelpVideo sees it as a user request.
        StartUp.MyTopForm.HelpVideoSelected = True
        StartUp.MyTopForm.RunHelpVideo("LetteringColorSelectionControl")
    End Sub
End Class
