Imports EmbroideryWare

''' <summary>
''' The thread colour table (PESThreadColors): number, colour, description and catalogue number of
''' each thread.
''' </summary>
Public Class ColorsForm

    Private Sub ColorsForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Dropping to zero rows before setting the count discards rows and cell styles left from
        ' an earlier load, so the grid ends up with exactly one fresh row per thread.
        ColorsDataGridView.RowCount = 0
        ColorsDataGridView.RowCount = PESThreadColors.Count
        For i = 0 To PESThreadColors.Count - 1
            ColorsDataGridView.Item(0, i).Value = i
            ColorsDataGridView.Item(1, i).Style.BackColor = GetColorFromIndex(i)
            ' The selection colour is set to the same swatch, so a selected row still shows the
            ' thread colour instead of the highlight.
            ColorsDataGridView.Item(1, i).Style.SelectionBackColor = GetColorFromIndex(i)
            ColorsDataGridView.Item(2, i).Value = PESThreadColors(i).Description
            ColorsDataGridView.Item(3, i).Value = PESThreadColors(i).CatalogNumber
        Next
        ColorsDataGridView.ClearSelection()
    End Sub

    Private Sub CloseButton_Click(sender As Object, e As EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub

End Class
