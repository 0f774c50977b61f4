Imports EmbroideryWare

''' <summary>
''' The thread colour table (PESThreadColors): number, colour, description and catalogue number of
''' each thread. Double-clicking a row makes that thread the current colour and gives it to every
''' selected object, as clicking a palette swatch does.
''' </summary>
Public Class ColorsForm

    Private Sub ColorsForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ColorsDataGridView.RowCount = 0
        ColorsDataGridView.RowCount = PESThreadColors.Count
        For i = 0 To PESThreadColors.Count - 1
            ColorsDataGridView.Item(0, i).Value = i
            ColorsDataGridView.Item(1, i).Style.BackColor = GetColorFromIndex(i)
            ColorsDataGridView.Item(1, i).Style.SelectionBackColor = GetColorFromIndex(i)
            ColorsDataGridView.Item(2, i).Value = PESThreadColors(i).Description
            ColorsDataGridView.Item(3, i).Value = PESThreadColors(i).CatalogNumber
        Next
        ColorsDataGridView.ClearSelection()
    End Sub

    Private Sub ColorsDataGridView_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles ColorsDataGridView.CellDoubleClick
        ' A header double-click gives RowIndex -1 and is ignored.
        If e.RowIndex < 0 Then Exit Sub
        Dim NewColorNumber As Integer = e.RowIndex
        StartUp.MyTopForm.CurrentColorNumber = NewColorNumber
        StartUp.MyTopForm.ResetControls()
        For Each MyThreadColorControl As ThreadColorControl In StartUp.MyTopForm.ColorsTableLayoutPanel.Controls
            If NewColorNumber = MyThreadColorControl.Index Then
                MyThreadColorControl.PictureBox1.BorderStyle = BorderStyle.Fixed3D
                Exit For
            End If
        Next

        Dim myDoc As MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If IsNothing(myDoc) Then Exit Sub
        Dim ForceUndoUpdate As Boolean = False
        For Each GraphicObject In myDoc.MyCanvasControl.MyGraphicObjects
            If GraphicObject.Selected = True Then
                myDoc.MyCanvasControl.ChangeAllColors(GraphicObject, NewColorNumber)
                ForceUndoUpdate = True
            End If
        Next
        If ForceUndoUpdate = True Then myDoc.MyCanvasControl.UpdateUndoBuffer(True)
        StartUp.MyTopForm.SelectingItems()
    End Sub

    Private Sub CloseButton_Click(sender As Object, e As EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub

End Class
