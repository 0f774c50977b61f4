Imports RalnoFen

''' <summary>
''' The class is in the "Program" collection, so these checks run against the one shared session.
''' </summary>
<Collection("Program")>
Public Class StartTests

    <Fact>
    Public Sub StartBringsUpMenusToolStripsAndFirstDocument()
        ProgramSession.Run(
            Sub()
                Assert.True(MainForm.IsMdiContainer)
                Assert.Contains(MainForm.FileMenu, MainForm.MenuStrip.Items.Cast(Of ToolStripItem))
                Assert.Contains(MainForm.ExportFileMenu, MainForm.FileMenu.DropDownItems.Cast(Of ToolStripItem))
                ' The line button may sit on any of the three tool strips, so their items are
                ' joined before the check.
                Assert.Contains(MainForm.LineButton, MainForm.FirstToolStrip.Items.Cast(Of ToolStripItem).Concat(MainForm.SecondToolStrip.Items.Cast(Of ToolStripItem)).Concat(MainForm.MainToolStrip.Items.Cast(Of ToolStripItem)))
                Assert.Equal(MainForm.AddItemToUserToolbar1Button, MainForm.UsersToolStrip1.Items(0))
                ' Start-up opens a first document titled "Document 1".
                Assert.Contains(MainForm.MdiChildren, Function(Child) Child.Text = "Document 1")
            End Sub)
    End Sub

    <Fact>
    Public Sub StartReadsTheShippedDefaultFiles()
        ProgramSession.Run(
            Sub()
                ' Both files are read again from the application directory on the UI thread, and
                ' the assertions afterwards read the shared StartUp state from the test thread.
                StartUp.GetDefaultsFile(StartUp.ApplicationDirectoryPath & "\" & StartUp.DefaultGraphicFileName)
                StartUp.GetDefaultsData(StartUp.ApplicationDirectoryPath & "\" & StartUp.DefaultsDataFileName)
            End Sub)
        ' The shipped defaults hold five graphics, the fifth with applique step "TopStitches", and
        ' eleven section colors.
        Assert.Equal(5, StartUp.DefaultFileGraphicObject.Count)
        Assert.Equal("TopStitches", StartUp.DefaultFileGraphicObject(4).AppliqueStep)
        Assert.Equal(11, StartUp.AppSettings.SectionColors.Count)
    End Sub

    <Fact>
    Public Sub UndoRemovesTheAddedGraphicAndRedoBringsItBack()
        ProgramSession.Run(
            Sub()
                Dim Document = NewDocument()
                Dim Canvas = Document.MyCanvasControl
                Dim Line As GraphicOject = NewLine(New PointF(0, 0), New PointF(50, 0))
                Line.ID = 1
                Canvas.MyGraphicObjects.Add(Line)
                ' Update flags are set before the undo buffer is recorded, the same order that
                ' StitchTests.Commit uses.
                Canvas.SetGraphicUpdateFlags(Line)
                Canvas.UpdateUndoBuffer(True, True)
                ' Undo goes back to the state before the add, which is an empty canvas because the
                ' document is new.
                Canvas.UndoOperation()
                Assert.Empty(Canvas.MyGraphicObjects)
                Canvas.RedoOperation()
                Assert.Single(Canvas.MyGraphicObjects)
                ' Redo restores the point data as well as the graphic, so the second point is
                ' (50,0) again.
                Assert.Equal(New PointF(50, 0), Canvas.MyGraphicObjects(0).PathPoints(1))
            End Sub)
    End Sub

End Class
