Imports System.IO
Imports RalnoFen

''' <summary>
''' The class joins the "Program" collection, so it shares the one running program with the other
''' test classes and never runs alongside them.
''' </summary>
<Collection("Program")>
Public Class ObjectTests

    <Fact>
    Public Sub MakeObjectThenExplodeObjectGivesBackTheGraphics()
        ' The whole step runs on the program's UI thread through ProgramSession.Run, and a failed
        ' assertion there is thrown again on the test thread.
        ProgramSession.Run(
            Sub()
                Dim Canvas = NewDocument().MyCanvasControl
                Dim First = NewLine(New PointF(0, 0), New PointF(100, 0))
                Dim Second = NewLine(New PointF(0, 50), New PointF(100, 80))
                First.ID = 1
                Second.ID = 2
                Canvas.MyGraphicObjects.AddRange({First, Second})
                ' The undo buffer is recorded once both lines are in the canvas list, before
                ' MakeObject acts on them.
                Canvas.UpdateUndoBuffer(True, True)
                First.Selected = True
                Second.Selected = True
                ' MakeObject works on the selected graphics, so a single remaining graphic of type
                ' "Object" shows that both lines were merged into it.
                MainForm.MakeObject()
                Assert.Single(Canvas.MyGraphicObjects)
                Assert.Equal("Object", Canvas.MyGraphicObjects(0).TypeOfStichLine)
                ' The merged graphic is selected so that ExplodeObject acts on it.
                Canvas.MyGraphicObjects(0).Selected = True
                MainForm.ExplodeObject()
                Assert.Equal(2, Canvas.MyGraphicObjects.Count)
                ' The lines come back in their original order with their points unchanged: the
                ' first line is at index 0 with (0,0) to (100,0).
                Assert.Equal({New PointF(0, 0), New PointF(100, 0)}, Canvas.MyGraphicObjects(0).PathPoints)
                Assert.Equal({New PointF(0, 50), New PointF(100, 80)}, Canvas.MyGraphicObjects(1).PathPoints)
            End Sub)
    End Sub

    <Fact>
    Public Sub StitchPatternSavedAsStipatOpensAsTheSamePattern()
        Dim FileName As String = Path.Combine(Path.GetTempPath(), "pattern-round-trip.stipat")
        ProgramSession.Run(
            Sub()
                Dim Canvas = NewDocument().MyCanvasControl
                Dim Pattern = NewLine(New PointF(10, 10), New PointF(30, 20), New PointF(50, 10))
                Pattern.TypeOfStichLine = "AsDrawnSingle"
                Pattern.LockAtStart = False
                Pattern.LockAtEnd = False
                Pattern.ID = 1
                Canvas.MyGraphicObjects.Add(Pattern)
                Canvas.UpdateUndoBuffer(True, True)
                ' The stitch points are copied into a list before saving, so the expected values
                ' do not depend on the graphic after the file is written and read back.
                Dim Saved = Pattern.StichLinePoints.ToList
                MainForm.Save(FileName, Canvas.MyGraphicObjects, False)
                MainForm.OpenFile(FileName)
                ' OpenFile makes the opened document the active MDI child, so the read-back
                ' graphics are taken from ActiveMdiChild.
                Dim Opened = CType(MainForm.ActiveMdiChild, MyDocument).MyCanvasControl.MyGraphicObjects
                Assert.Single(Opened)
                Assert.Equal(Saved.Count, Opened(0).PathPoints.Count)
                For i = 0 To Saved.Count - 1
                    ' The opened path is expected to be the saved stitches shifted so that the
                    ' first stitch sits at the origin, compared to one decimal place; a stitch at
                    ' (30,20) with the first at (10,10) must open as (20,10).
                    Assert.Equal(Saved(i).X - Saved(0).X, Opened(0).PathPoints(i).X, 1)
                    Assert.Equal(Saved(i).Y - Saved(0).Y, Opened(0).PathPoints(i).Y, 1)
                Next
            End Sub)
    End Sub

End Class
