Imports EmbroideryWare

''' <summary>
''' Lists the letters (LetterID of the children) of the lettering object being edited and opens the
''' chosen one for editing through TopForm.ModifyThisLetter.
''' </summary>
Public Class LetterSelector

    Private Sub LetterSelector_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LettersListBox.Items.Clear()
        ' When no MDI child is active the cast gives Nothing, and the list is left empty.
        Dim MyDocument As MyDocument = CType(StartUp.MyTopForm.ActiveMdiChild, MyDocument)
        If IsNothing(MyDocument) Then Exit Sub
        Dim MyGraphic As GraphicOject = MyDocument.MyCanvasControl.MyGraphicObjects(MyDocument.MyCanvasControl.CurrentEditingGraphic)
        For Each MyLetterGraphic As GraphicOject In MyGraphic.ChildGraphic
            ' Children with no LetterID are skipped, and a LetterID shared by several children is
            ' listed once, so the list holds distinct letters in child order.
            If Not IsNothing(MyLetterGraphic.LetterID) AndAlso Not LettersListBox.Items.Contains(MyLetterGraphic.LetterID) Then
                LettersListBox.Items.Add(MyLetterGraphic.LetterID)
            End If
        Next
        ' Preselecting the first letter lets Edit work without a click.
        If LettersListBox.Items.Count > 0 Then LettersListBox.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Shared by the Edit button and a double-click on the list, so both take the same path.
    ''' </summary>
    Private Sub EditSelectedLetter()
        ' With no letter selected, nothing happens.
        If LettersListBox.SelectedIndex = -1 Then Exit Sub
        Dim MyLetter As String = CStr(LettersListBox.SelectedItem)
        ' The letter is read first; the dialog closes before ModifyThisLetter is called.
        Me.Close()
        StartUp.MyTopForm.ModifyThisLetter(MyLetter)
    End Sub

    Private Sub EditButton_Click(sender As Object, e As EventArgs) Handles EditButton.Click
        EditSelectedLetter()
    End Sub

    Private Sub LettersListBox_DoubleClick(sender As Object, e As EventArgs) Handles LettersListBox.DoubleClick
        EditSelectedLetter()
    End Sub

    Private Sub CloseButton_Click(sender As Object, e As EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub

End Class
