''' <summary>
''' The program's manual. It was shown inside the window by the Adobe Reader control, which is not
''' available here; this window names the manual's PDF file (Manual.pdf in the program folder)
''' and opens it with the system's PDF viewer.
''' </summary>
Public Class Manual
    Private ManualFileName As String = StartUp.ApplicationDirectoryPath & "\Manual.pdf"

    Private Sub Manual_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If IO.File.Exists(ManualFileName) Then
            MessageLabel.Text = "The manual is the PDF file " & ManualFileName & "."
            OpenButton.Enabled = True
        Else
            MessageLabel.Text = "The manual (" & ManualFileName & ") was not found."
            OpenButton.Enabled = False
        End If
    End Sub

    Private Sub OpenButton_Click(sender As Object, e As EventArgs) Handles OpenButton.Click
        Try
            Process.Start(ManualFileName)
        Catch ex As Exception
            MsgBox("The manual could not be opened: " & ex.Message)
        End Try
    End Sub

    Private Sub CloseButton_Click(sender As Object, e As EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub

End Class
