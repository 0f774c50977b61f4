''' <summary>
''' Edits the toolbar layout held in the ToolbarConfig setting, a comma-separated list of
''' colon-separated entries shown one per grid row in three columns. Loading or resetting fills the
''' grid from that string, and saving rebuilds the string from the grid and then has the top form
''' rebuild its toolbars.
''' </summary>
Public Class ToolStripConfiguration

    Private Sub ToolStripConfiguration_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        UpdateDialog()
    End Sub

    'This function serves to update the current data grid with information that is contained within the updated toolstripconfig string.
    Public Sub UpdateDialog()
        Dim MyToolStrips As String() = Split(StartUp.AppSettings.Defaults.ToolbarConfig, ",")
        ToolStripDataGrid.RowCount = MyToolStrips.Count
        For Index = 0 To MyToolStrips.Count - 1
            ' Each entry needs at least three colon fields or the indexing below fails, and fields
            ' past the third are dropped on save, so "A:B:C,D:E:F" gives rows A,B,C and D,E,F.
            Dim MyArray = Split(MyToolStrips(Index), ":")
            ToolStripDataGrid.Item(0, Index).Value = MyArray(0)
            ToolStripDataGrid.Item(1, Index).Value = MyArray(1)
            ToolStripDataGrid.Item(2, Index).Value = MyArray(2)
        Next
    End Sub

    'This function serves to update the toolstripconfiguration data string with information that is contained with the data grid.
    Public Sub UpdateData()
        ' EditedFormattedValue includes a cell still being edited, and only the first row is
        ' written without a leading comma.
        StartUp.AppSettings.Defaults.ToolbarConfig = ToolStripDataGrid.Item(0, 0).EditedFormattedValue & ":" & ToolStripDataGrid.Item(1, 0).EditedFormattedValue & ":" & ToolStripDataGrid.Item(2, 0).EditedFormattedValue
        For Index = 1 To ToolStripDataGrid.RowCount - 1
            StartUp.AppSettings.Defaults.ToolbarConfig &= "," & ToolStripDataGrid.Item(0, Index).EditedFormattedValue & ":" & ToolStripDataGrid.Item(1, Index).EditedFormattedValue & ":" & ToolStripDataGrid.Item(2, Index).EditedFormattedValue
        Next
        StartUp.MyTopForm.UpdateToolbars()
    End Sub

    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click
        UpdateData()
        Me.Close()
    End Sub

    Private Sub DefaultsButton_Click(sender As Object, e As EventArgs) Handles DefaultsButton.Click
        StartUp.AppSettings.Defaults.ToolbarConfig = StartUp.ToolbarConfigDefaults
        ' The grid is reloaded first so that saving it applies the reset string to the toolbars.
        UpdateDialog()
        UpdateData()
    End Sub

    Private Sub UpdateButton_Click(sender As Object, e As EventArgs) Handles UpdateButton.Click
        UpdateData()
    End Sub

    Private Sub HelpVideoButton_Click(sender As Object, e As EventArgs) Handles HelpVideoButton.Click
        StartUp.MyTopForm.HelpVideoSelected = True
        StartUp.MyTopForm.RunHelpVideo("CustomToolstripsDialog")
    End Sub

End Class
