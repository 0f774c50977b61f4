' Lets the user click a point on a stored bitmap to choose the nearest thread colour and apply it
' to the selected objects of the active document. LoadMe prepares the panel: it sizes the
' splitters and shows a copy of MyBitMap in ImageBox. ImageBox_MouseClick reads the colour at the
' clicked pixel, matches it to a thread colour index, highlights that colour's swatch and
' recolours every selected graphic. CloseMe hands the property area back to the property grid.
Imports System.Windows.Forms

Public Class ThreadColorPickerControl
    Dim GraphicsCreated As Boolean = False
    Public XDimension As Integer = 301
    Public YDimension As Integer = 311
    Public MyBitMap As Image
    Public CurrentMousePoint As PointF
    Private Sub OKButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OKButton.Click
        CloseMe()
    End Sub
    ''' <summary>
    ''' Does nothing when no document is active; otherwise switches the property area to this picker
    ''' and sizes the document's splitters so this panel fits.
    ''' </summary>
    Public Sub LoadMe()

        Dim myDoc As MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If IsNothing(myDoc) = False Then
            SetPropertyControls("MyThreadColorPickerControl")
            UpdateInstructionStatusBar(My.Resources.PickAColor)

            ' Keeps at least XDimension pixels of width and YDimension pixels of height for the
            ' panel. For example, with a width of 1000 and a splitter distance of 800, the
            ' distance becomes 1000 - 301 = 699. Any exception from the splitter setters is
            ' ignored so loading still finishes.
            Try
                If myDoc.SplitContainer1.SplitterDistance > myDoc.SplitContainer1.Width - XDimension Then
                    myDoc.SplitContainer1.SplitterDistance = myDoc.SplitContainer1.Width - XDimension
                End If

                If myDoc.SplitContainer2.SplitterDistance > myDoc.SplitContainer2.Height - YDimension Then
                    myDoc.SplitContainer2.SplitterDistance = myDoc.SplitContainer2.Height - YDimension
                End If
            Catch ex As Exception
            End Try

            ' ImageBox gets its own copy of MyBitMap. The previous image is disposed only when it
            ' is not MyBitMap itself, so the source bitmap stays usable for later clicks.
            Dim OldImage As Image = ImageBox.Image
            ImageBox.Image = CopyClasses.CopyBySerialization(MyBitMap)
            If OldImage IsNot Nothing AndAlso OldImage IsNot MyBitMap Then OldImage.Dispose()

        End If
    End Sub
    Public Sub CloseMe()
        Try


            Dim myDoc As MyDocument = StartUp.MyTopForm.ActiveMdiChild
            If IsNothing(myDoc) Then
                Exit Sub
            End If

            SetPropertyControls("MyPropertyGrid")

            StartUp.MyTopForm.SelectingItems()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub ImageBox_MouseMove(sender As Object, e As MouseEventArgs) Handles ImageBox.MouseMove
        CurrentMousePoint = New PointF(e.X, e.Y)
    End Sub
    ''' <summary>
    ''' The click position e.X, e.Y is passed straight to GetColorAtXYCorridinate as the bitmap
    ''' coordinate, with no scaling. The colour bytes are read from a disposable copy, so MyBitMap
    ''' itself is never handed to the tracing class.
    ''' </summary>
    Private Sub ImageBox_MouseClick(sender As Object, e As MouseEventArgs) Handles ImageBox.MouseClick
        Dim myDoc As MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If IsNothing(myDoc) = False Then
            Dim myTraceStitch As New TracingOutlineModule.TraceOulineClass
            Using BitmapCopy As Image = CopyClasses.CopyBySerialization(MyBitMap)
                myTraceStitch.MyRGBValues = myTraceStitch.GetBitmapColorBytes(BitmapCopy)
            End Using
            Dim NewColorNumber As Integer = JEFOutput.FindMatchingColor(myTraceStitch.GetColorAtXYCorridinate(e.X, e.Y, 1, 1), PESThreadColors)
            StartUp.MyTopForm.CurrentColorNumber = NewColorNumber
            StartUp.MyTopForm.ResetControls()

            ' Stops at the first swatch whose Index equals the matched colour number and gives it
            ' a 3D border. ResetControls runs first.
            For Each MyThreadColorControl As ThreadColorControl In StartUp.MyTopForm.ColorsTableLayoutPanel.Controls

                If NewColorNumber = MyThreadColorControl.Index Then
                    MyThreadColorControl.PictureBox1.BorderStyle = BorderStyle.Fixed3D
                    Exit For
                End If
            Next
            ' The undo buffer is written only when at least one selected object was recoloured, so
            ' a click with nothing selected adds no undo step.
            Dim ForceUndoUpdate As Boolean = False
            For Each GraphicObject In myDoc.MyCanvasControl.MyGraphicObjects
                If GraphicObject.Selected = True Then
                    myDoc.MyCanvasControl.ChangeAllColors(GraphicObject, NewColorNumber)
                    ForceUndoUpdate = True
                End If
            Next
            If ForceUndoUpdate = True Then myDoc.MyCanvasControl.UpdateUndoBuffer(True)
            My.Forms.TopForm.SelectingItems()
        End If
    End Sub

    Private Sub HelpVideoButton_Click(sender As Object, e As EventArgs) Handles HelpVideoButton.Click
        StartUp.MyTopForm.HelpVideoSelected = True
        StartUp.MyTopForm.RunHelpVideo("ThreadColorPickerControl")
    End Sub
End Class
