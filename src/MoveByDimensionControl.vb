''' <summary>
''' A tool panel for moving objects by dimension, which keeps its six text boxes in sync with string
''' properties on the shared GeometryAndPointFunctions.MyMoveByDimensionClass object. Every action
''' handler follows the same order: UpdateVaribles pushes the typed text into that object, one move
''' or nudge method runs on it, then UpdateMe copies the resulting values back into the boxes.
''' LoadMe prepares the class, shows this panel in the property area and narrows the document's
''' split panels. CloseMe ends the session with an undo-buffer flag and restores the property grid.
''' </summary>
Public Class MoveByDimensionControl

#Region "New Entries"

    Dim StichLinesButtonState As Boolean
    Dim StichPointsButtonState As Boolean
    Dim PathPointsButtonState As Boolean

    ''' <summary>
    ''' Does nothing unless the top form has an active MDI child. LoadClass runs before UpdateMe so
    ''' the text boxes receive the values the class has just prepared.
    ''' </summary>
    Public Sub LoadMe()
        Dim MyCurrentDocument As MyDocument = MyTopForm.ActiveMdiChild
        If IsNothing(MyCurrentDocument) = False Then
            Try
                GeometryAndPointFunctions.MyMoveByDimensionClass.LoadClass()

                SetPropertyControls("MyMoveByDimensionControl")
                UpdateInstructionStatusBar(My.Resources.MoveByDimensionDialog)

                ' reduces windows when necessary so objects can be seen while in the dialog
                Try
                    ' Caps the splitter so at least XDimension pixels stay to its right. For
                    ' example, with a width of 1000 and XDimension 240, any distance above 760 is
                    ' set to 760. SplitContainer2 is capped the same way by height and YDimension.
                    ' The inner Try keeps a failure here from skipping UpdateMe.
                    If MyCurrentDocument.SplitContainer1.SplitterDistance > MyCurrentDocument.SplitContainer1.Width - XDimension Then
                        MyCurrentDocument.SplitContainer1.SplitterDistance = MyCurrentDocument.SplitContainer1.Width - XDimension
                    End If
                    If MyCurrentDocument.SplitContainer2.SplitterDistance > MyCurrentDocument.SplitContainer2.Height - YDimension Then
                        MyCurrentDocument.SplitContainer2.SplitterDistance = MyCurrentDocument.SplitContainer2.Height - YDimension
                    End If
                Catch ex As Exception

                End Try

                UpdateMe()
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' The flag is passed unchanged to CloseClass. Only the OK handler passes True; no other code
    ''' shown calls this method. Afterwards the property area switches back to "MyPropertyGrid" and
    ''' the top form returns to selecting items.
    ''' </summary>
    Public Sub CloseMe(ByVal SaveToUndoBuffer As Boolean)
        Try
            GeometryAndPointFunctions.MyMoveByDimensionClass.CloseClass(SaveToUndoBuffer)

            SetPropertyControls("MyPropertyGrid")
            MyTopForm.SelectingItems()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Copies class to screen, the reverse of UpdateVaribles. The properties are read as text, so
    ''' no number parsing happens here.
    ''' </summary>
    Public Sub UpdateMe()

        GraphicXTextBox.Text = GeometryAndPointFunctions.MyMoveByDimensionClass.GraphicXTextBox
        GraphicYTextBox.Text = GeometryAndPointFunctions.MyMoveByDimensionClass.GraphicYTextBox

        NewXTextBox.Text = GeometryAndPointFunctions.MyMoveByDimensionClass.NewXTextBox
        NewYTextBox.Text = GeometryAndPointFunctions.MyMoveByDimensionClass.NewYTextBox

        XNudgeTextBox.Text = GeometryAndPointFunctions.MyMoveByDimensionClass.XNudgeTextBox
        YNudgeTextBox.Text = GeometryAndPointFunctions.MyMoveByDimensionClass.YNudgeTextBox

    End Sub

    ''' <summary>
    ''' Copies screen to class. It must run before any class action so the action sees the latest
    ''' typed values rather than the values shown at the last refresh.
    ''' </summary>
    Public Sub UpdateVaribles()
        GeometryAndPointFunctions.MyMoveByDimensionClass.GraphicXTextBox = GraphicXTextBox.Text
        GeometryAndPointFunctions.MyMoveByDimensionClass.GraphicYTextBox = GraphicYTextBox.Text

        GeometryAndPointFunctions.MyMoveByDimensionClass.NewXTextBox = NewXTextBox.Text
        GeometryAndPointFunctions.MyMoveByDimensionClass.NewYTextBox = NewYTextBox.Text

        GeometryAndPointFunctions.MyMoveByDimensionClass.XNudgeTextBox = XNudgeTextBox.Text
        GeometryAndPointFunctions.MyMoveByDimensionClass.YNudgeTextBox = YNudgeTextBox.Text

    End Sub

    ''' <summary>
    ''' Pushes the text first so the values being committed are current. The session then closes
    ''' with True, and the boxes are refreshed from the class after the close.
    ''' </summary>
    Public Sub OKButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OKButton.Click
        UpdateVaribles()
        CloseMe(True)
        UpdateMe()
    End Sub

    ''' <summary>
    ''' This handler is wired to PreviewButton. It runs MoveOjects with False, the same argument
    ''' every action handler passes, and leaves the panel open.
    ''' </summary>
    Public Sub UpdateButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreviewButton.Click
        UpdateVaribles()
        GeometryAndPointFunctions.MyMoveByDimensionClass.MoveOjects(False)
        UpdateMe()
    End Sub

    ''' <summary>
    ''' This handler and the seven after it each call the matching directional nudge method, all
    ''' with False. The XNudge and YNudge texts are pushed just before each call.
    ''' </summary>
    Public Sub NudgeRightButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NudgeRightButton.Click
        UpdateVaribles()
        GeometryAndPointFunctions.MyMoveByDimensionClass.NudgeRightButton(False)
        UpdateMe()
    End Sub
    Private Sub NudgeRightDownButton_Click(sender As Object, e As EventArgs) Handles NudgeRightDownButton.Click
        UpdateVaribles()
        GeometryAndPointFunctions.MyMoveByDimensionClass.NudgeRightDownButton(False)
        UpdateMe()
    End Sub
    Private Sub NudgeDownButton_Click(sender As Object, e As EventArgs) Handles NudgeDownButton.Click
        UpdateVaribles()
        GeometryAndPointFunctions.MyMoveByDimensionClass.NudgeDownButton(False)
        UpdateMe()
    End Sub
    Private Sub NudgeLeftDownButton_Click(sender As Object, e As EventArgs) Handles NudgeLeftDownButton.Click
        UpdateVaribles()
        GeometryAndPointFunctions.MyMoveByDimensionClass.NudgeLeftDownButton(False)
        UpdateMe()
    End Sub
    Private Sub NudgeLeftButton_Click(sender As Object, e As EventArgs) Handles NudgeLeftButton.Click
        UpdateVaribles()
        GeometryAndPointFunctions.MyMoveByDimensionClass.NudgeLeftButton(False)
        UpdateMe()
    End Sub
    Private Sub NudgeLeftUpButton_Click(sender As Object, e As EventArgs) Handles NudgeLeftUpButton.Click
        UpdateVaribles()
        GeometryAndPointFunctions.MyMoveByDimensionClass.NudgeLeftUpButton(False)
        UpdateMe()
    End Sub
    Private Sub NudgeUpButton_Click(sender As Object, e As EventArgs) Handles NudgeUpButton.Click
        UpdateVaribles()
        GeometryAndPointFunctions.MyMoveByDimensionClass.NudgeUpButton(False)
        UpdateMe()
    End Sub
    Private Sub NudgeRightUpButton_Click(sender As Object, e As EventArgs) Handles NudgeRightUpButton.Click
        UpdateVaribles()
        GeometryAndPointFunctions.MyMoveByDimensionClass.NudgeRightUpButton(False)
        UpdateMe()
    End Sub
    ''' <summary>
    ''' Despite its name, this handler is wired to CenterButton and calls MoveObjectsToCenter.
    ''' </summary>
    Private Sub CopyCurrentToNewButton_Click(sender As Object, e As EventArgs) Handles CenterButton.Click
        UpdateVaribles()
        GeometryAndPointFunctions.MyMoveByDimensionClass.MoveObjectsToCenter(False)
        UpdateMe()
    End Sub
    ''' <summary>
    ''' Each of the six origin handlers from here on passes 0 as the first argument and False as the
    ''' second. They differ only in which X or Y alignment method they call.
    ''' </summary>
    Private Sub NudgeXToOriginLeftButton_Click(sender As Object, e As EventArgs) Handles NudgeXToOriginLeftButton.Click
        UpdateVaribles()
        GeometryAndPointFunctions.MyMoveByDimensionClass.MoveToXOriginLeft(0, False)
        UpdateMe()
    End Sub
    Private Sub NudgeXToOriginRightButton_Click(sender As Object, e As EventArgs) Handles NudgeXToOriginRightButton.Click
        UpdateVaribles()
        GeometryAndPointFunctions.MyMoveByDimensionClass.MoveToXOriginRight(0, False)
        UpdateMe()
    End Sub
    Private Sub NudgeXToOriginCenterButton_Click(sender As Object, e As EventArgs) Handles NudgeXToOriginCenterButton.Click
        UpdateVaribles()
        GeometryAndPointFunctions.MyMoveByDimensionClass.MoveToXOriginCenter(0, False)
        UpdateMe()
    End Sub
    Private Sub NudgeYToOriginBottomButton_Click(sender As Object, e As EventArgs) Handles NudgeYToOriginBottomButton.Click
        UpdateVaribles()
        GeometryAndPointFunctions.MyMoveByDimensionClass.MoveToYOriginBottom(0, False)
        UpdateMe()
    End Sub
    Private Sub NudgeYToOriginTopButton_Click(sender As Object, e As EventArgs) Handles NudgeYToOriginTopButton.Click
        UpdateVaribles()
        GeometryAndPointFunctions.MyMoveByDimensionClass.MoveToYOriginTop(0, False)
        UpdateMe()
    End Sub
    Private Sub NudgeYToOriginCenterButton_Click(sender As Object, e As EventArgs) Handles NudgeYToOriginCenterButton.Click
        UpdateVaribles()
        GeometryAndPointFunctions.MyMoveByDimensionClass.MoveToYOriginCenter(0, False)
        UpdateMe()
    End Sub

    ''' <summary>
    ''' HelpVideoSelected is set before RunHelpVideo, which receives this control's name as its key.
    ''' </summary>
    Private Sub HelpVideoButton_Click(sender As Object, e As EventArgs) Handles HelpVideoButton.Click
        MyTopForm.HelpVideoSelected = True
        MyTopForm.RunHelpVideo("MoveByDimensionControl")
    End Sub

#End Region

    Private MyMaxRec As New RectangleF
    Private SaveToBuffer As Boolean

    ''' <summary>
    ''' These are the pixel sizes LoadMe keeps free in the document's split panels: 240 wide and 401
    ''' high. They are Public, so other code can change them before LoadMe runs.
    ''' </summary>
    Public XDimension As Integer = 240
    Public YDimension As Integer = 401
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
End Class
