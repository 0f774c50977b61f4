''' <summary>
''' Lets the user enter an email address and license key, either by typing or by pulling both from
''' clipboard text copied out of a license email. On load the boxes show the values already held in
''' StartUp. Activating copies the boxes into StartUp, sets LicenseMode from CheckLicense, refreshes
''' the welcome screen, writes the pair to the registry, then closes the form.
''' </summary>
Public Class LicenseKeyForm
    Private Sub EnterUsingEmailCopyButton_Click(sender As Object, e As EventArgs) Handles EnterUsingEmailCopyButton.Click
        Try
            Dim licensekeyboxstring As String = Clipboard.GetText         ' this doesn't just get any IDs, it only gets IDs copied from a License Key email.

            If Not licensekeyboxstring = "" Then
                ' need the text starting at "Your Email Address: " ending at "\r\n
                Dim emailaddressstring As String = "Your Email Address:"
                Dim start1 As Integer = InStr(licensekeyboxstring, emailaddressstring) + Len(emailaddressstring)
                ' With no CrLf after the value, InStr gives 0 and the length is negative, so Mid
                ' throws and the empty Catch leaves both boxes unchanged.
                Dim length1 As Integer = InStr(start1, licensekeyboxstring, vbCrLf) - start1
                YourEmailTextBox.Text = Replace(Mid(licensekeyboxstring, start1, length1), " ", "")

                Dim licensekeystring As String = "Your License Key:"
                Dim start2 As Integer = InStr(licensekeyboxstring, licensekeystring) + Len(licensekeystring)
                Dim length2 As Integer = InStr(start2, licensekeyboxstring, vbCrLf) - start2
                YourLicenseKeyTextBox.Text = Replace(Mid(licensekeyboxstring, start2, length2), " ", "")
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ActivateButton_Click(sender As Object, e As EventArgs) Handles ActivateButton.Click
        ActivateKeyNow()
        ' The form closes whatever mode CheckLicense returned.
        Me.Close()
    End Sub

    Sub ActivateKeyNow()
        StartUp.EmailAddress = YourEmailTextBox.Text
        StartUp.LicenseKey = YourLicenseKeyTextBox.Text
        LicenseMode = CheckLicense(StartUp.EmailAddress, StartUp.LicenseKey)
        StartUp.MyWelcomeScreen.UpdateLicenseScreen()
        ' The registry is written even when the check fails.
        StartUp.WriteRegistryKey(EmailAddress, LicenseKey)


    End Sub

    Private Sub LicenseKeyForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        YourEmailTextBox.Text = StartUp.EmailAddress
        YourLicenseKeyTextBox.Text = StartUp.LicenseKey
        InstructionsLabel.Text = My.Resources.EnteringKeyInstructions

    End Sub

    Private Sub HelpVideoButton_Click(sender As Object, e As EventArgs) Handles HelpVideoButton.Click
        MyTopForm.HelpVideoSelected = True
        MyTopForm.RunHelpVideo("LicenseKeyForm")
    End Sub
End Class
