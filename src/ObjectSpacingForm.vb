''' <summary>
''' Asks how the objects of an object pattern are spaced. Yes means automatic spacing ("Auto") and
''' No means manual ("Manual"), as CanvasControl.EditObjectSpacing reads it. Closing the window any
''' other way returns Cancel. One instance is kept in StartUp.MyObjectSpacingForm and shown again
''' each time.
''' </summary>
Public Class ObjectSpacingForm

    Private Sub AutoButton_Click(sender As Object, e As EventArgs) Handles AutoButton.Click
        Me.DialogResult = DialogResult.Yes
        Me.Close()
    End Sub

    Private Sub ManualButton_Click(sender As Object, e As EventArgs) Handles ManualButton.Click
        Me.DialogResult = DialogResult.No
        Me.Close()
    End Sub

End Class
