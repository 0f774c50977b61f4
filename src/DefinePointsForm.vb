Imports EmbroideryWare

''' <summary>
''' Edits the defined points of the selected satins' edge (EdgeObjectPoints, used by the
''' "DefinedPointsOffset" and "DefinedPointsScale" feather edge types), in the manner of
''' EditPatternPointsDialog: each black cell is a point, the column is X and the row is Y, with
''' row CenterRow as Y = 0 and Y growing upwards. OK writes the points to every selected object and
''' returns DialogResult.OK; Cancel leaves them as they were.
''' </summary>
Public Class DefinePointsForm
    Private Const CenterRow As Integer = 10

    Private Sub DefinePointsForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        PointsDataGridView.Columns.Clear()
        PointsDataGridView.Rows.Clear()
        PointsDataGridView.ColumnCount = 60
        PointsDataGridView.RowCount = 2 * CenterRow + 1
        PointsDataGridView.RowHeadersWidth = 10
        PointsDataGridView.ColumnHeadersHeight = 10
        For i As Integer = 0 To PointsDataGridView.Rows.Count - 1
            PointsDataGridView.Rows(i).Height = 10
        Next
        PointsDataGridView.Rows(CenterRow).HeaderCell.Style.BackColor = Color.Blue
        For i As Integer = 0 To PointsDataGridView.Columns.Count - 1
            PointsDataGridView.Columns(i).Width = 10
            If i Mod 10 = 0 Then PointsDataGridView.Columns(i).HeaderCell.Style.BackColor = Color.Gray
        Next

        Dim MyDoc As MyDocument = CType(StartUp.MyTopForm.ActiveMdiChild, MyDocument)
        If IsNothing(MyDoc) Then Exit Sub
        ' The grid shows the points of the first selected object.
        For Each go As GraphicOject In MyDoc.MyCanvasControl.MyGraphicObjects
            If go.Selected Then
                If IsNothing(go.EdgeObjectPoints) Then Exit For
                For Each pt As PointF In go.EdgeObjectPoints
                    Dim x As Integer = CInt(pt.X)
                    Dim y As Integer = CenterRow - CInt(pt.Y)
                    If x >= 0 And x < PointsDataGridView.ColumnCount And y >= 0 And y < PointsDataGridView.RowCount Then
                        PointsDataGridView(x, y).Style.BackColor = Color.Black
                    End If
                Next
                Exit For
            End If
        Next
        PointsDataGridView.ClearSelection()
    End Sub

    Private Sub PointsDataGridView_CellMouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles PointsDataGridView.CellMouseUp
        ' Header clicks give an index of -1 and are ignored.
        If e.ColumnIndex < 0 Or e.RowIndex < 0 Then Exit Sub
        If PointsDataGridView.Item(e.ColumnIndex, e.RowIndex).Style.BackColor = Color.Black Then
            PointsDataGridView.Item(e.ColumnIndex, e.RowIndex).Style.BackColor = Color.White
        Else
            PointsDataGridView.Item(e.ColumnIndex, e.RowIndex).Style.BackColor = Color.Black
        End If
        PointsDataGridView.ClearSelection()
    End Sub

    Private Sub ClearAllButton_Click(sender As Object, e As EventArgs) Handles ClearAllButton.Click
        For row As Integer = 0 To PointsDataGridView.Rows.Count - 1
            For col As Integer = 0 To PointsDataGridView.Columns.Count - 1
                PointsDataGridView.Item(col, row).Style.BackColor = Color.White
            Next
        Next
    End Sub

    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click
        Dim MyDoc As MyDocument = CType(StartUp.MyTopForm.ActiveMdiChild, MyDocument)
        If IsNothing(MyDoc) Then Exit Sub

        ' Points are collected column by column, so they are in order of X.
        Dim MyPoints As New List(Of PointF)
        For col As Integer = 0 To PointsDataGridView.Columns.Count - 1
            For row As Integer = 0 To PointsDataGridView.Rows.Count - 1
                If PointsDataGridView.Item(col, row).Style.BackColor = Color.Black Then
                    MyPoints.Add(New PointF(col, CenterRow - row))
                End If
            Next
        Next

        For Each go As GraphicOject In MyDoc.MyCanvasControl.MyGraphicObjects
            If go.Selected Then
                go.EdgeObjectPoints = New List(Of PointF)(MyPoints)
                MyDoc.MyCanvasControl.SetGraphicUpdateFlags(go)
            End If
        Next
        MyDoc.MyCanvasControl.UpdateUndoBuffer(True, False)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub CloseButton_Click(sender As Object, e As EventArgs) Handles CloseButton.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
