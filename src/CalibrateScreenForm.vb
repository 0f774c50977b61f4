''' <summary>
''' Converts the on-screen ruler's width into a calibration value, assuming the ruler spans six
''' inches; a width of 600 gives a scale of 6 and a value of (6 / 6) * 254 = 254. The help button
''' asks the top form to play this form's help video.
''' </summary>
Public Class CalibrateScreenForm
    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click
        Dim ConversionScale As Single = RulerPictureBox.Width / 100

        'Assume 6 inches wide
        AppSettings.CalibrationValue = (6 / ConversionScale) * 254
        Close()
    End Sub

    Private Sub HelpVideoButton_Click(sender As Object, e As EventArgs) Handles HelpVideoButton.Click  'Used to review a help video
        MyTopForm.HelpVideoSelected = True
        MyTopForm.RunHelpVideo("CalibrateScreenForm")
    End Sub
End Class
