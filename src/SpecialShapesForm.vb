' Lets the user edit the comment text of each user-defined shape, shown one per row in the first
' column of the MyShapes grid, where row i stands for item i of
' UserDefinedShapes.MyShapesGraphicList. UpdateDialog copies list comments into the grid and
' UpdateVariables copies grid text back into the list. Each button handler calls UpdateVariables
' before changing the list, because UpdateDialog overwrites every cell and would otherwise drop
' unsaved edits. Closing the dialog saves the comments and rebuilds the custom shapes menu.
Imports EmbroideryWare
Public Class SpecialShapesForm
    Private Sub SpecialShapesForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        UpdateDialog()
    End Sub

    Public Sub UpdateVariables()
        Dim HowMany As Integer

        ' Sizing the grid to the list first ensures every index the loop reads has a row.
        MyShapes.RowCount = UserDefinedShapes.MyShapesGraphicList.Count
        HowMany = MyShapes.RowCount - 1
        For i As Integer = 0 To HowMany
            ' EditedFormattedValue also picks up text in a cell that is still being edited, which
            ' Value would not yet hold.
            UserDefinedShapes.MyShapesGraphicList.Item(i).Comments = MyShapes(0, i).EditedFormattedValue
        Next
    End Sub

    Public Sub UpdateDialog()
        Dim HowMany As Integer

        'make the grid the correct size
        MyShapes.RowCount = UserDefinedShapes.MyShapesGraphicList.Count
        HowMany = UserDefinedShapes.MyShapesGraphicList.Count - 1
        For i As Integer = 0 To HowMany
            MyShapes.Item(0, i).Value = UserDefinedShapes.MyShapesGraphicList(i).Comments
        Next
    End Sub
    Private Sub DeleteButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteButton.Click
        UpdateVariables()
        Try
            ' The row of the first selected cell picks the shape; with no selection this throws,
            ' and the empty catch leaves the list and grid unchanged.
            UserDefinedShapes.MyShapesGraphicList.RemoveAt(MyShapes.SelectedCells.Item(0).RowIndex)
            UpdateDialog()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Redraws the canvas of the active document while the dialog moves; with no active MDI child
    ''' nothing happens, and redraw errors are ignored.
    ''' </summary>
    Private Sub Me_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        Dim NewMDIChild As MyDocument

        NewMDIChild = StartUp.MyTopForm.ActiveMdiChild
        If Not IsNothing(NewMDIChild) Then
            Try
                NewMDIChild.MyCanvasControl.RedrawObjectsOnTheCanvas(True)
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub Me_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Dim NewMDIChild As MyDocument
        NewMDIChild = StartUp.MyTopForm.ActiveMdiChild
        If Not IsNothing(NewMDIChild) Then
            Try
                NewMDIChild.MyCanvasControl.RedrawObjectsOnTheCanvas(True)
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub OKButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OKButton.Click
        UpdateVariables()
        UserDefinedShapes.AddCustomerShapesToMenu()
        Me.Close()
    End Sub

    Private Sub DownButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DownButton.Click
        Dim index As Integer
        Dim Point1 As GraphicOject

        UpdateVariables()
        Try
            index = MyShapes.SelectedCells.Item(0).RowIndex
            ' The last row cannot move down. With three shapes and row 1 selected, the item is
            ' removed and reinserted at index 2, swapping places with the old item 2.
            If index < MyShapes.RowCount - 1 Then
                For i As Integer = 0 To MyShapes.RowCount - 1
                    MyShapes.Rows.Item(i).Cells.Item(0).Selected = False
                Next i

                Point1 = UserDefinedShapes.MyShapesGraphicList.Item(index)
                UserDefinedShapes.MyShapesGraphicList.RemoveAt(index)
                UserDefinedShapes.MyShapesGraphicList.Insert(index + 1, Point1)
                ' UpdateDialog leaves the row count unchanged, so the moved row stays selected
                ' after the refresh.
                MyShapes.Rows.Item(index + 1).Cells.Item(0).Selected = True
                UpdateDialog()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub UpButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles UpButton.Click
        Dim index As Integer
        Dim Point1 As GraphicOject

        UpdateVariables()
        Try
            index = MyShapes.SelectedCells.Item(0).RowIndex
            ' The first row cannot move up; otherwise this mirrors the down move, using index - 1.
            If index > 0 Then
                For i As Integer = 0 To MyShapes.RowCount - 1
                    MyShapes.Rows.Item(i).Cells.Item(0).Selected = False
                Next i

                Point1 = UserDefinedShapes.MyShapesGraphicList.Item(index)
                UserDefinedShapes.MyShapesGraphicList.RemoveAt(index)
                UserDefinedShapes.MyShapesGraphicList.Insert(index - 1, Point1)
                MyShapes.Rows.Item(index - 1).Cells.Item(0).Selected = True
                UpdateDialog()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub HelpVideoButton_Click(sender As Object, e As EventArgs) Handles HelpVideoButton.Click
        StartUp.MyTopForm.HelpVideoSelected = True
        StartUp.MyTopForm.RunHelpVideo("SpecialShapesForm")
    End Sub

    Private Sub SpecialShapesForm_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        ' Runs on every close, including the window's close box, so comment edits are kept even
        ' without pressing OK.
        UpdateVariables()
        UserDefinedShapes.AddCustomerShapesToMenu()
    End Sub

    Private Sub SpecialShapesForm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' After closing, the main form's SelectButton is clicked through code.
        StartUp.MyTopForm.SelectButton.PerformClick()
    End Sub
End Class
