Imports EmbroideryWare

''' <summary>
''' One swatch of the thread colour palette (TopForm.ColorsTableLayoutPanel). Index is the PES
''' thread number; the swatch shows that colour and its description as a tool tip. Clicking it
''' makes it the current colour and gives it to every selected object, as the colour picker does.
''' </summary>
Public Class ThreadColorControl
    Private MyIndex As Integer

    Public Property Index As Integer
        Get
            Return MyIndex
        End Get
        Set(value As Integer)
            MyIndex = value
            PictureBox1.BackColor = Misc.GetColorFromIndex(value)
            ColorToolTip.SetToolTip(PictureBox1, PESThreadColors(value).Description)
        End Set
    End Property

    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click
        StartUp.MyTopForm.CurrentColorNumber = Index
        StartUp.MyTopForm.ResetControls()
        PictureBox1.BorderStyle = BorderStyle.Fixed3D

        Dim myDoc As MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If IsNothing(myDoc) Then Exit Sub
        ' The undo buffer is written only when a selected object changed colour.
        Dim ForceUndoUpdate As Boolean = False
        For Each GraphicObject In myDoc.MyCanvasControl.MyGraphicObjects
            If GraphicObject.Selected = True Then
                myDoc.MyCanvasControl.ChangeAllColors(GraphicObject, Index)
                ForceUndoUpdate = True
            End If
        Next
        If ForceUndoUpdate = True Then myDoc.MyCanvasControl.UpdateUndoBuffer(True)
        StartUp.MyTopForm.SelectingItems()
    End Sub
End Class
