''' <summary>
''' Draws spirograph-style curves on panelDraw by sampling a parametric curve at evenly spaced
''' angles, joining consecutive samples with straight lines and recording every sample in
''' StartUp.MyTopForm.Spirograph. UpdateDialog picks one of three generators by the selected tab: a
''' sum of rotating circles read from dataGridViewParms, a curve driven by the N, D, R, M and P
''' track bars, or a rose from the A, B and H track bars. Each generator clears the shared point
''' list first, reads steps and scale from textBoxSteps and textBoxScale, centres the curve on the
''' panel and closes it back to its first point. Control events update their labels or text boxes
''' and then redraw.
''' </summary>
Public Class Hypotrochoid
    ''' <summary>
    ''' Each grid row is a circle with radius, speed and phase in its first three cells. At angle
    ''' Theta the point is the sum over all circles of Radius times (cos, sin) of
    ''' Speed·(Theta+Phase). With the default rows (3,1,0) and (6,8,0), Theta=0 gives (9, 0) before
    ''' scaling.
    ''' </summary>
    Private Sub DrawHypotrochoid()

        Dim PanelDrawGraphics As Graphics = Me.panelDraw.CreateGraphics()
        ' The point list is emptied before the empty-grid check, so an empty grid leaves the list
        ' empty and the panel unpainted.
        StartUp.MyTopForm.Spirograph.Clear()

        If Me.dataGridViewParms.RowCount = 0 Then
            PanelDrawGraphics.Dispose()
            Exit Sub
        End If

        Dim iRadius As Integer
        Dim iCircle As Integer
        Dim MaxTheta As Single
        Dim StepSize As Single
        Dim Theta As Single
        Dim PosX As Single
        Dim PosY As Single
        Dim ScaleToCanvasX As Single
        Dim ScaleToCanvasY As Single

        Dim BeginX As Single = 0.0F
        Dim BeginY As Single = 0.0F
        Dim StartX As Single = 0.0F
        Dim StartY As Single = 0.0F
        Dim FirstPointFlag As Boolean = True
        Dim Scale As Single

        Dim MyPen As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.Black)
        Dim Radius(Me.dataGridViewParms.RowCount - 1) As Single
        Dim Speed(Me.dataGridViewParms.RowCount - 1) As Single
        Dim Phase(Me.dataGridViewParms.RowCount - 1) As Single

        PanelDrawGraphics.FillRectangle(System.Drawing.Brushes.White, 0, 0, Me.panelDraw.Width, Me.panelDraw.Height)

        Cursor.Current = Cursors.WaitCursor

        ' The last grid row is never read. DefaultButton_Click fills rows 0 and 1 of three and
        ' leaves row 2 blank.
        Dim NumCircles As Integer = Me.dataGridViewParms.RowCount - 1

        For iRadius = 0 To NumCircles - 1
            ' Val reads the leading number of the edited text and yields 0 when there is none, so
            ' a non-numeric cell acts as a zero value instead of raising an error.
            Radius(iRadius) = CSng(Val(Me.dataGridViewParms.Rows(iRadius).Cells(0).EditedFormattedValue))
            Speed(iRadius) = CSng(Val(Me.dataGridViewParms.Rows(iRadius).Cells(1).EditedFormattedValue))
            Phase(iRadius) = CSng(Val(Me.dataGridViewParms.Rows(iRadius).Cells(2).EditedFormattedValue))
        Next iRadius

        MyPen.Width = 1.0F
        ' Single.Parse raises an exception on non-numeric text. The text-box handlers only redraw
        ' after TextBoxesParse confirms that both boxes parse.
        Scale = Single.Parse(Me.textBoxScale.Text)
        MaxTheta = 2.0F * 3.1415927F
        ' Steps is the number of samples per full turn, so 1000 steps gives a StepSize of about
        ' 0.00628 radians. Zero steps makes StepSize infinite, so only the first point is
        ' produced. Negative steps make Theta negative after one step, which the Theta >= 0 test
        ' ends.
        StepSize = MaxTheta / Single.Parse(Me.textBoxSteps.Text)
        ' Half the panel size moves the curve origin to the panel centre. Screen Y grows downward,
        ' so a positive PosY is drawn below the centre.
        ScaleToCanvasX = CSng(Me.panelDraw.Width / 2)
        ScaleToCanvasY = CSng(Me.panelDraw.Height / 2)

        Theta = 0
        Do While Theta < MaxTheta AndAlso Theta >= 0
            PosX = 0
            PosY = 0
            For iCircle = 0 To NumCircles - 1
                PosX = CSng(PosX + Radius(iCircle) * System.Math.Cos(Speed(iCircle) * (Theta + Phase(iCircle))))
                PosY = CSng(PosY + Radius(iCircle) * System.Math.Sin(Speed(iCircle) * (Theta + Phase(iCircle))))
            Next iCircle
            ' Scale is applied after summing, so it multiplies the whole curve. A point at 9 units
            ' with Scale 10 lands 90 pixels from the centre.
            PosX *= Scale
            PosY *= Scale

            ' Translate the X and Y values to Canvas X,Y values
            Dim PointX As Single = PosX + ScaleToCanvasX
            Dim PointY As Single = PosY + ScaleToCanvasY

            ' The first sample only records a start. BeginX/BeginY keep it for the closing
            ' segment, while StartX/StartY hold the previous sample for each next line.
            If (FirstPointFlag) = True Then
                BeginX = PointX
                BeginY = PointY

                StartX = PointX
                StartY = PointY
                StartUp.MyTopForm.Spirograph.Add(New PointF(PointX, PointY))

                FirstPointFlag = False
            Else
                PanelDrawGraphics.DrawLine(MyPen, StartX, StartY, PointX, PointY)
                StartUp.MyTopForm.Spirograph.Add(New PointF(PointX, PointY))

                StartX = PointX
                StartY = PointY
            End If
            Theta += StepSize
        Loop
        ' This closing segment runs from the last sample back to the first. The first point is
        ' appended again, so the point list ends where it began.
        PanelDrawGraphics.DrawLine(MyPen, StartX, StartY, BeginX, BeginY)
        StartUp.MyTopForm.Spirograph.Add(New PointF(BeginX, BeginY))
        Cursor.Current = Cursors.Default
        MyPen.Dispose()
        PanelDrawGraphics.Dispose()
    End Sub

    Private Sub DefaultButton_Click(sender As Object, e As EventArgs) Handles DefaultButton.Click
        ' Setting RowCount to 3 gives two filled circles plus a blank third row, which
        ' DrawHypotrochoid skips.
        Me.dataGridViewParms.RowCount = 3
        dataGridViewParms(0, 0).Value = 3
        dataGridViewParms(1, 0).Value = 1
        dataGridViewParms(2, 0).Value = 0
        dataGridViewParms(0, 1).Value = 6
        dataGridViewParms(1, 1).Value = 8
        dataGridViewParms(2, 1).Value = 0
        UpdateDialog()
    End Sub

    Private Sub N_TrackBar_Scroll(sender As Object, e As EventArgs) Handles N_TrackBar.Scroll
        N_Label.Text = "N (" & Me.N_TrackBar.Value & " )"
        UpdateDialog()
    End Sub

    Private Sub D_TrackBar_Scroll(sender As Object, e As EventArgs) Handles D_TrackBar.Scroll
        D_Label.Text = "D (" & Me.D_TrackBar.Value & " )"
        UpdateDialog()
    End Sub

    Private Sub R_TrackBar_Scroll(sender As Object, e As EventArgs) Handles R_TrackBar.Scroll
        ' R and M are in hundredths, so a track bar value of 150 shows and uses 1.5.
        R_Label.Text = "R (" & Me.R_TrackBar.Value / 100 & ")"
        UpdateDialog()
    End Sub

    Private Sub M_TrackBar_Scroll(sender As Object, e As EventArgs) Handles M_TrackBar.Scroll
        M_Label.Text = "M (" & Me.M_TrackBar.Value / 100 & " )"
        UpdateDialog()
    End Sub

    Private Sub P_TrackBar_Scroll(sender As Object, e As EventArgs) Handles P_TrackBar.Scroll
        P_Label.Text = "P (" & Me.P_TrackBar.Value & ")"
        UpdateDialog()
    End Sub

    ''' <summary>
    ''' The rose sliders call DrawRose directly, so they draw a rose whatever tab is selected.
    ''' </summary>
    Private Sub A_Rose_TrackBar_Scroll(sender As Object, e As EventArgs) Handles A_Rose_TrackBar.Scroll
        A_Rose_Label.Text = "A (" & Me.A_Rose_TrackBar.Value & ")"
        DrawRose()
    End Sub

    Private Sub B_Rose_TrackBar_Scroll(sender As Object, e As EventArgs) Handles B_Rose_TrackBar.Scroll
        ' The label shows the ratio A/B, which DrawRose uses as b, rather than the raw B value.
        B_Rose_Label.Text = "B (" & Me.A_Rose_TrackBar.Value / Me.B_Rose_TrackBar.Value & " )"
        DrawRose()
    End Sub

    Private Sub H_Rose_TrackBar_Scroll(sender As Object, e As EventArgs) Handles H_Rose_TrackBar.Scroll
        H_Rose_Label.Text = "H (" & Me.H_Rose_TrackBar.Value / 100 & " )"
        DrawRose()
    End Sub

    Private Sub DrawRose()
        Dim PanelDrawGraphics As Graphics = Me.panelDraw.CreateGraphics()
        Dim MyPen As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.Black)
        StartUp.MyTopForm.Spirograph.Clear()

        PanelDrawGraphics.FillRectangle(System.Drawing.Brushes.White, 0, 0, Me.panelDraw.Width, Me.panelDraw.Height)

        ' Val yields 0 for non-numeric text, which collapses the curve to the panel centre instead
        ' of raising an exception.
        Dim Scale As Single = Val(textBoxScale.Text)

        MyPen.Width = 1.0F
        Dim MaxTheta As Single = 2.0F * 3.1415927F
        Dim StepSize As Single = MaxTheta / Single.Parse(Me.textBoxSteps.Text)
        Dim ScaleToCanvasX As Single = CSng(Me.panelDraw.Width / 2)
        Dim ScaleToCanvasY As Single = CSng(Me.panelDraw.Height / 2)

        Dim Theta As Single = 0.0F
        Dim PosX As Single = 0.0F
        Dim PointX As Single
        Dim PointY, BeginX, BeginY, StartX, StartY As Single
        Dim FirstPointFlag As Boolean = True

        Dim a As Single = A_Rose_TrackBar.Value
        ' b is the ratio A/B: A=5 and B=2 give b=2.5, so (a-b) is 2.5 and the inner angle factor
        ' (a-b)/b is 1. h is the H slider in hundredths.
        Dim b As Double = A_Rose_TrackBar.Value / B_Rose_TrackBar.Value
        Dim h = H_Rose_TrackBar.Value / 100

        ' Only one turn of Theta is sampled here, whereas DrawHypotrochoid2 widens its range by
        ' the reduced denominator.
        While (Theta < MaxTheta AndAlso Theta >= 0)
            ' A circle of radius a-b around the origin is summed with an arm of length h turning
            ' at (a-b)/b times Theta. The minus sign in PosY makes the arm turn in the opposite
            ' sense.
            PosX = (a - b) * Math.Cos(Theta) + h * Math.Cos((a - b) / b * Theta)
            Dim PosY As Single = (a - b) * Math.Sin(Theta) - h * Math.Sin((a - b) / b * Theta)


            PosX = PosX * Scale
            PosY = PosY * Scale

            ' Translate the X and Y values to Canvas X,Y values

            PointX = PosX + ScaleToCanvasX
            PointY = PosY + ScaleToCanvasY

            If (FirstPointFlag = True) Then
                BeginX = PointX
                BeginY = PointY
                StartX = PointX
                StartY = PointY
                StartUp.MyTopForm.Spirograph.Add(New PointF(PointX, PointY))

                FirstPointFlag = False
            Else
                PanelDrawGraphics.DrawLine(MyPen, StartX, StartY, PointX, PointY)
                StartUp.MyTopForm.Spirograph.Add(New PointF(PointX, PointY))
                StartX = PointX
                StartY = PointY
            End If
            Theta += StepSize
        End While
        PanelDrawGraphics.DrawLine(MyPen, StartX, StartY, BeginX, BeginY)
        StartUp.MyTopForm.Spirograph.Add(New PointF(BeginX, BeginY))
        MyPen.Dispose()
        PanelDrawGraphics.Dispose()
    End Sub

    ''' <summary>
    ''' N and D are read as integers, R and M in hundredths, and P as a phase. N/D is reduced to
    ''' lowest terms so the angle range covers the turns needed for the curve to repeat.
    ''' </summary>
    Private Sub DrawHypotrochoid2()

        Dim PanelDrawGraphics As Graphics = Me.panelDraw.CreateGraphics()
        Dim MyPen As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.Black)

        StartUp.MyTopForm.Spirograph.Clear()

        PanelDrawGraphics.FillRectangle(System.Drawing.Brushes.White, 0, 0, Me.panelDraw.Width, Me.panelDraw.Height)

        MyPen.Width = 1.0F
        Dim Scale As Single = CSng(Val(Me.textBoxScale.Text))
        Dim MaxTheta As Single = 2.0F * 3.1415927F
        Dim StepSize As Single = MaxTheta / Single.Parse(Me.textBoxSteps.Text)
        Dim ScaleToCanvasX As Single = CSng(Me.panelDraw.Width / 2)
        Dim ScaleToCanvasY As Single = CSng(Me.panelDraw.Height / 2)

        Dim Theta As Single = 0.0F
        Dim PosX As Single = 0.0F
        Dim PointX As Single
        Dim PointY, BeginX, BeginY, StartX, StartY As Single
        Dim FirstPointFlag As Boolean = True

        Dim n1 As Integer = Me.N_TrackBar.Value
        Dim n2 As Integer = Me.D_TrackBar.Value
        Dim a As Double = Me.R_TrackBar.Value / 100
        Dim b As Double = Me.M_TrackBar.Value / 100
        Dim phi As Integer = Me.P_TrackBar.Value

        ' For example, N=4 and D=6 give a GCD of 2, N'=2, D'=3, a ratio of 2/3 and a Theta range
        ' of three full turns (6π).
        Dim GCD = GCD2(n1, n2)
        Dim n1Prime As Double = n1 / GCD
        Dim n2Prime As Double = n2 / GCD
        Dim ratio As Single = CSng(n1Prime / n2Prime)

        While (Theta < MaxTheta * n2Prime AndAlso Theta >= 0)
            ' 2 ^ b is Double exponentiation, so M=100 (b=1) gives an arm factor of 2. phi is
            ' added to the angles as whole radians, unscaled.
            PosX = a * ((ratio + 1) * Math.Cos(Theta + phi) - 2 ^ b * Math.Cos((ratio + 1) * Theta + phi))
            Dim PosY As Single = a * (ratio + 1) * Math.Sin(Theta + phi) - a * 2 ^ b * Math.Sin((ratio + 1) * Theta + phi)


            PosX = PosX * Scale
            PosY = PosY * Scale

            ' Translate the X and Y values to Canvas X,Y values

            PointX = PosX + ScaleToCanvasX
            PointY = PosY + ScaleToCanvasY

            If (FirstPointFlag = True) Then
                BeginX = PointX
                BeginY = PointY
                StartX = PointX
                StartY = PointY
                StartUp.MyTopForm.Spirograph.Add(New PointF(PointX, PointY))

                FirstPointFlag = False
            Else
                PanelDrawGraphics.DrawLine(MyPen, StartX, StartY, PointX, PointY)
                StartUp.MyTopForm.Spirograph.Add(New PointF(PointX, PointY))
                StartX = PointX
                StartY = PointY
            End If
            Theta += StepSize
        End While
        PanelDrawGraphics.DrawLine(MyPen, StartX, StartY, BeginX, BeginY)
        StartUp.MyTopForm.Spirograph.Add(New PointF(BeginX, BeginY))
        MyPen.Dispose()
        PanelDrawGraphics.Dispose()
    End Sub

    ''' <summary>
    ''' Euclid's algorithm works by repeated remainders: GCD2(12, 18) passes through (18, 12), (12,
    ''' 6) and (6, 0), then returns 6. When b starts at 0, a is returned unchanged.
    ''' </summary>
    Public Shared Function GCD2(ByVal a As Integer, ByVal b As Integer) As Integer
        While b <> 0
            Dim tempNum As Integer = b
            ' B holds the value of the remainder so when A is divided by B
            ' what is the remainder? This value is then put into b since we are
            ' going to see if it divides evenly into A
            b = a Mod b
            ' A is then set to the value of the previous b so that we can 
            ' continue to divide the remainder into the previous
            ' one until we have no remainder
            a = tempNum
        End While
        ' Return the greatest common divisor
        Return a
    End Function

    ''' <summary>
    ''' Returns the Least Common Denominator
    ''' </summary>
    Public Shared Function LCD2(ByVal a As Integer,
ByVal b As Integer) As Integer
        ' Uses the theorem GCD(a,b) * LCD(a,b) = a * b
        '   so LCD(a,b) would = (a * b) / GCD(a,b)
        Return ((a * b) / GCD2(a, b))
    End Function

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        UpdateDialog()
    End Sub

    Private Sub StepsTrackBar_Scroll(sender As Object, e As EventArgs) Handles StepsTrackBar.Scroll
        ' Steps move in tens. Assigning Text raises textBoxSteps_TextChanged, which also redraws
        ' when both boxes parse.
        Me.textBoxSteps.Text = CStr(Me.StepsTrackBar.Value * 10)
        UpdateDialog()
    End Sub

    Private Sub ScaleTrackBar_Scroll(sender As Object, e As EventArgs) Handles ScaleTrackBar.Scroll
        Me.textBoxScale.Text = CStr(Me.ScaleTrackBar.Value * 10)
        UpdateDialog()
    End Sub

    Private Sub textBoxScale_TextChanged(sender As Object, e As EventArgs) Handles textBoxScale.TextChanged
        If TextBoxesParse() Then UpdateDialog()

    End Sub

    Private Sub textBoxSteps_TextChanged(sender As Object, e As EventArgs) Handles textBoxSteps.TextChanged
        If TextBoxesParse() Then UpdateDialog()
    End Sub

    ''' <summary>
    ''' Both boxes must parse as Single. The parsed numbers are discarded, so zero or negative
    ''' values still pass.
    ''' </summary>
    Private Function TextBoxesParse() As Boolean
        Dim Value As Single
        Return Single.TryParse(Me.textBoxSteps.Text, Value) AndAlso Single.TryParse(Me.textBoxScale.Text, Value)
    End Function


    ''' <summary>
    ''' The tab index selects the generator, and any other index leaves the panel as it is.
    ''' </summary>
    Public Sub UpdateDialog()
        Select Case Me.TabControl1.SelectedIndex
            Case 0
                Call DrawHypotrochoid()
            Case 1
                Call DrawHypotrochoid2()
            Case 2
                Call DrawRose()
        End Select
    End Sub

    Private Sub HelpVideoButton_Click(sender As Object, e As EventArgs) Handles HelpVideoButton.Click
        StartUp.MyTopForm.HelpVideoSelected = True
        StartUp.MyTopForm.RunHelpVideo("Hypotrochoid")
    End Sub
End Class
