''' <summary>
''' Sets up a dialog whose title and up to seven buttons come from a string array. Callers fill
''' ButtonText, then call SetDialog before showing the form; it sets the title and shows or hides
''' each button.
''' </summary>
Public Class AutoEqOptions
    ''' <summary>
    ''' Eight slots: index 0 is the window title, and indexes 1 to 7 are the captions of Button1 to
    ''' Button7.
    ''' </summary>
    Public ButtonText(7) As String

    Public Sub SetDialog()
        Me.Text = ButtonText(0)
        ' An empty or unset caption hides its button, because Visual Basic treats Nothing as equal
        ' to an empty string here.
        If ButtonText(1) <> "" Then
            Me.Button1.Text = ButtonText(1)
            Me.Button1.Visible = True
        Else
            Me.Button1.Visible = False
        End If
        If ButtonText(2) <> "" Then
            Me.Button2.Text = ButtonText(2)
            Me.Button2.Visible = True
        Else
            Me.Button2.Visible = False
        End If
        If ButtonText(3) <> "" Then
            Me.Button3.Text = ButtonText(3)
            Me.Button3.Visible = True
        Else
            Me.Button3.Visible = False
        End If
        If ButtonText(4) <> "" Then
            Me.Button4.Text = ButtonText(4)
            Me.Button4.Visible = True
        Else
            Me.Button4.Visible = False
        End If
        If ButtonText(5) <> "" Then
            Me.Button5.Text = ButtonText(5)
            Me.Button5.Visible = True
        Else
            Me.Button5.Visible = False
        End If
        If ButtonText(6) <> "" Then
            Me.Button6.Text = ButtonText(6)
            Me.Button6.Visible = True
        Else
            Me.Button6.Visible = False
        End If
        If ButtonText(7) <> "" Then
            Me.Button7.Text = ButtonText(7)
            Me.Button7.Visible = True
        Else
            Me.Button7.Visible = False
        End If
    End Sub
End Class
