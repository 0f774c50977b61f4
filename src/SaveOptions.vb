''' <summary>
''' Persists the on/off state of ten checkboxes as a comma-separated string of 0/1 flags in
''' StartUp.AppSettings.Defaults.SaveFileOptions. Load reads a stored string back into the boxes,
''' and Closed rebuilds that string from every box, so both handlers must use the same
''' index-to-checkbox order. The help button passes control to the top form's video runner.
''' </summary>
Public Class SaveOptions
    Private Sub SaveOptions_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' An empty setting means nothing has been stored yet, so the boxes are left untouched.
        If StartUp.AppSettings.Defaults.SaveFileOptions <> "" Then
            ' The string written on close ends in a comma, so Split yields eleven items with an
            ' empty last one, and only indices 0 to 9 are read. Fewer than ten items makes ar(i)
            ' throw, and a non-numeric item makes CDbl throw.
            Dim ar() As String = StartUp.AppSettings.Defaults.SaveFileOptions.Split(","c)
            ' An entry checks its box only when it equals 1; a 0 leaves the box as it was rather
            ' than clearing it.
            If CDbl(ar(0)) = 1 Then
                CheckBox0.Checked = True
            End If
            If CDbl(ar(1)) = 1 Then
                CheckBox1.Checked = True
            End If
            If CDbl(ar(2)) = 1 Then
                CheckBox2.Checked = True
            End If
            If CDbl(ar(3)) = 1 Then
                CheckBox3.Checked = True
            End If
            If CDbl(ar(4)) = 1 Then
                CheckBox4.Checked = True
            End If
            If CDbl(ar(5)) = 1 Then
                CheckBox5.Checked = True
            End If
            If CDbl(ar(6)) = 1 Then
                CheckBox6.Checked = True
            End If
            If CDbl(ar(7)) = 1 Then
                CheckBox7.Checked = True
            End If
            If CDbl(ar(8)) = 1 Then
                CheckBox8.Checked = True
            End If
            If CDbl(ar(9)) = 1 Then
                CheckBox9.Checked = True
            End If
        End If
    End Sub
    Private Sub SaveOptions_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        ' The setting is cleared first because every step below appends to it. For example, with
        ' only boxes 0 and 2 checked the result is "1,0,1,0,0,0,0,0,0,0,".
        StartUp.AppSettings.Defaults.SaveFileOptions = ""
        If CheckBox0.Checked = True Then
            StartUp.AppSettings.Defaults.SaveFileOptions += "1,"
        Else
            StartUp.AppSettings.Defaults.SaveFileOptions += "0,"
        End If
        If CheckBox1.Checked = True Then
            StartUp.AppSettings.Defaults.SaveFileOptions += "1,"
        Else
            StartUp.AppSettings.Defaults.SaveFileOptions += "0,"
        End If
        If CheckBox2.Checked = True Then
            StartUp.AppSettings.Defaults.SaveFileOptions += "1,"
        Else
            StartUp.AppSettings.Defaults.SaveFileOptions += "0,"
        End If
        If CheckBox3.Checked = True Then
            StartUp.AppSettings.Defaults.SaveFileOptions += "1,"
        Else
            StartUp.AppSettings.Defaults.SaveFileOptions += "0,"
        End If
        If CheckBox4.Checked = True Then
            StartUp.AppSettings.Defaults.SaveFileOptions += "1,"
        Else
            StartUp.AppSettings.Defaults.SaveFileOptions += "0,"
        End If
        If CheckBox5.Checked = True Then
            StartUp.AppSettings.Defaults.SaveFileOptions += "1,"
        Else
            StartUp.AppSettings.Defaults.SaveFileOptions += "0,"
        End If
        If CheckBox6.Checked = True Then
            StartUp.AppSettings.Defaults.SaveFileOptions += "1,"
        Else
            StartUp.AppSettings.Defaults.SaveFileOptions += "0,"
        End If
        If CheckBox7.Checked = True Then
            StartUp.AppSettings.Defaults.SaveFileOptions += "1,"
        Else
            StartUp.AppSettings.Defaults.SaveFileOptions += "0,"
        End If
        If CheckBox8.Checked = True Then
            StartUp.AppSettings.Defaults.SaveFileOptions += "1,"
        Else
            StartUp.AppSettings.Defaults.SaveFileOptions += "0,"
        End If
        If CheckBox9.Checked = True Then
            StartUp.AppSettings.Defaults.SaveFileOptions += "1,"
        Else
            StartUp.AppSettings.Defaults.SaveFileOptions += "0,"
        End If
    End Sub
    Private Sub HelpVideoButton_Click(sender As Object, e As EventArgs) Handles HelpVideoButton.Click
        ' The flag is set on the top form before the video keyed "SaveOptions" is requested.
        StartUp.MyTopForm.HelpVideoSelected = True
        StartUp.MyTopForm.RunHelpVideo("SaveOptions")
    End Sub
End Class
