Imports EmbroideryWare

''' <summary>
''' Edits the hoop and its grid: width, height, major and minor grid divisions, snap distance and
''' units (AppSettings.Grid, sizes in tenths of a millimetre), and the extra hoops of a multi-hoop
''' design. In a document the first hoop is stored in MultiHoop(0) of the first object, from which
''' the canvas takes the grid (CanvasControl.UpdateGridAppsettings); the extra hoops are
''' MultiHoop(1), MultiHoop(2), ... of every object, each with its own IsStitched flag.
''' </summary>
Public Class HoopSettings

    Private Sub HoopSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        UpdateDialog()
    End Sub

    Private Sub UpdateDialog()
        WidthTextBox.Text = AppSettings.Grid.Width
        HeightTextBox.Text = AppSettings.Grid.Height
        MajorDivisionTextBox.Text = AppSettings.Grid.MajorDivision
        MinorDivisionTextBox.Text = AppSettings.Grid.MinorDivision
        SnapDistanceTextBox.Text = AppSettings.Grid.SnapDistance
        UnitsComboBox.SelectedIndex = Math.Max(0, Math.Min(UnitsComboBox.Items.Count - 1, AppSettings.Grid.Units))

        HoopsDataGridView.RowCount = 0
        Dim MyDoc As MyDocument = CType(StartUp.MyTopForm.ActiveMdiChild, MyDocument)
        If IsNothing(MyDoc) Then Exit Sub
        If MyDoc.MyCanvasControl.MyGraphicObjects.Count = 0 Then Exit Sub
        Dim MyHoops As List(Of MultiHoopClass) = MyDoc.MyCanvasControl.MyGraphicObjects(0).MultiHoop
        For k = 1 To MyHoops.Count - 1
            HoopsDataGridView.Rows.Add(MyHoops(k).XStart, MyHoops(k).YStart, MyHoops(k).XWidth, MyHoops(k).YHeight)
        Next
    End Sub

    Private Sub ApplySettings()
        AppSettings.Grid.Width = CSng(Val(WidthTextBox.Text))
        AppSettings.Grid.Height = CSng(Val(HeightTextBox.Text))
        AppSettings.Grid.MajorDivision = CInt(Val(MajorDivisionTextBox.Text))
        AppSettings.Grid.MinorDivision = CInt(Val(MinorDivisionTextBox.Text))
        AppSettings.Grid.SnapDistance = CInt(Val(SnapDistanceTextBox.Text))
        AppSettings.Grid.Units = UnitsComboBox.SelectedIndex

        Dim MyDoc As MyDocument = CType(StartUp.MyTopForm.ActiveMdiChild, MyDocument)
        If IsNothing(MyDoc) Then Exit Sub
        If MyDoc.MyCanvasControl.MyGraphicObjects.Count = 0 Then Exit Sub

        Dim HoopCount As Integer = HoopsDataGridView.RowCount + 1
        For Each MyGraphic As GraphicOject In MyDoc.MyCanvasControl.MyGraphicObjects
            ' A new hoop starts with the object not stitched in it, as for new objects; the first
            ' hoop always stitches.
            Do While MyGraphic.MultiHoop.Count < HoopCount
                Dim MyNewHoop As New MultiHoopClass
                MyNewHoop.IsStitched = (MyGraphic.MultiHoop.Count = 0)
                MyGraphic.MultiHoop.Add(MyNewHoop)
            Loop
            Do While MyGraphic.MultiHoop.Count > HoopCount
                MyGraphic.MultiHoop.RemoveAt(MyGraphic.MultiHoop.Count - 1)
            Loop
            MyGraphic.MultiHoop(0).Width = AppSettings.Grid.Width
            MyGraphic.MultiHoop(0).Height = AppSettings.Grid.Height
            MyGraphic.MultiHoop(0).MajorDivision = AppSettings.Grid.MajorDivision
            MyGraphic.MultiHoop(0).MinorDivision = AppSettings.Grid.MinorDivision
            MyGraphic.MultiHoop(0).SnapDistance = AppSettings.Grid.SnapDistance
            MyGraphic.MultiHoop(0).Units = AppSettings.Grid.Units
            For k = 1 To HoopCount - 1
                MyGraphic.MultiHoop(k).XStart = CSng(Val(HoopsDataGridView.Item(0, k - 1).Value))
                MyGraphic.MultiHoop(k).YStart = CSng(Val(HoopsDataGridView.Item(1, k - 1).Value))
                MyGraphic.MultiHoop(k).XWidth = CSng(Val(HoopsDataGridView.Item(2, k - 1).Value))
                MyGraphic.MultiHoop(k).YHeight = CSng(Val(HoopsDataGridView.Item(3, k - 1).Value))
            Next
            MyGraphic.PathNeedsUpdate = True
        Next
        MyDoc.MyCanvasControl.UpdateUndoBuffer(True, True)
        MyDoc.MyCanvasControl.RedrawObjectsOnTheCanvas(True)
    End Sub

    Private Sub AddHoopButton_Click(sender As Object, e As EventArgs) Handles AddHoopButton.Click
        HoopsDataGridView.Rows.Add(0, 0, AppSettings.Grid.Width, AppSettings.Grid.Height)
    End Sub

    Private Sub RemoveHoopButton_Click(sender As Object, e As EventArgs) Handles RemoveHoopButton.Click
        If HoopsDataGridView.RowCount > 0 Then HoopsDataGridView.Rows.RemoveAt(HoopsDataGridView.RowCount - 1)
    End Sub

    Private Sub ApplyButton_Click(sender As Object, e As EventArgs) Handles ApplyButton.Click
        ApplySettings()
    End Sub

    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click
        ApplySettings()
        Me.Close()
    End Sub

    Private Sub CloseButton_Click(sender As Object, e As EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub

End Class
