Imports System.IO
Imports RalnoFen

''' <summary>
''' Windows, files and settings as the user reaches them: menu items and buttons clicked with
''' PerformClick, dialogs the program shows modally shown here with Show and their buttons clicked.
''' </summary>
<Collection("Program")>
Public Class JobsFilesAndSettingsTests

    ''' <summary>
    ''' Simulates one left click at canvas point (X, Y) by calling the canvas handlers directly. The
    ''' move with no button comes first so the canvas has the pointer position before the press.
    ''' Down, click and up then share one set of arguments, in the order a real click raises them.
    ''' </summary>
    Private Shared Sub ClickAt(Canvas As CanvasControl, X As Integer, Y As Integer)
        Dim Click As New MouseEventArgs(MouseButtons.Left, 1, X, Y, 0)
        Canvas.CanvasControl_MouseMove(Canvas, New MouseEventArgs(MouseButtons.None, 0, X, Y, 0))
        Canvas.CanvasControl_MouseDown(Canvas, Click)
        Canvas.CanvasControl_MouseClick(Canvas, Click)
        Canvas.CanvasControl_MouseUp(Canvas, Click)
    End Sub

    ''' <summary>
    ''' Builds a new document holding one selected straight line from (0, 0) to (100, 0) with ID 1.
    ''' Later tests check the point (100, 0) to confirm that this line survived saving and
    ''' reopening. The undo buffer is updated only after the line is in the list.
    ''' </summary>
    Private Shared Function DocumentWithALine() As MyDocument
        Dim Document = NewDocument()
        Dim Line = NewLine(New PointF(0, 0), New PointF(100, 0))
        Line.ID = 1
        Line.Selected = True
        Document.MyCanvasControl.MyGraphicObjects.Add(Line)
        Document.MyCanvasControl.UpdateUndoBuffer(True, True)
        Return Document
    End Function

    <Fact>
    Public Sub NewButtonOpensABlankSavedDocumentAtHundredPercent()
        ProgramSession.Run(
            Sub()
                ' The child count is taken before the click, so the assertion below proves that
                ' exactly one window was added.
                Dim Count = MainForm.MdiChildren.Length
                MainForm.NewButton.PerformClick()
                Dim Document = CType(MainForm.ActiveMdiChild, MyDocument)
                Assert.Equal(Count + 1, MainForm.MdiChildren.Length)
                Assert.StartsWith("Document ", Document.Text)
                Assert.Empty(Document.MyCanvasControl.MyGraphicObjects)
                Assert.Equal("Saved", Document.DocumentStatus)
                Assert.Same(MainForm.SavedIcon.Image, MainForm.SaveButton.Image)
                ' The starting zoom depends on the stored calibration; for example, a calibration
                ' of 1016 gives 100 / 1016 ≈ 0.0984, compared to 4 decimal places.
                Assert.Equal(100 / StartUp.AppSettings.CalibrationValue, Document.MyCanvasControl.CurrentZoomValue, 4)
            End Sub)
    End Sub

    <Fact>
    Public Sub TileVerticalPutsDocumentsSideBySideAndTheWindowMenuListsThem()
        ProgramSession.Run(
            Sub()
                ' Each click makes the new window active, so First and Second are read straight
                ' after their own clicks.
                MainForm.NewWindowMenu.PerformClick()
                Dim First = MainForm.ActiveMdiChild
                MainForm.NewWindowMenu.PerformClick()
                Dim Second = MainForm.ActiveMdiChild
                MainForm.TileVerticalMenu.PerformClick()
                ' Side by side means equal tops and different lefts.
                Assert.Equal(First.Top, Second.Top)
                Assert.NotEqual(First.Left, Second.Left)
                ' Opening the drop-down once fills the menu's window list, and hiding it leaves
                ' the entries in DropDownItems for the lookup below.
                MainForm.WindowsMenu.ShowDropDown()
                MainForm.WindowsMenu.HideDropDown()
                ' Single also requires that exactly one entry carries the first window's title.
                Dim Entry = MainForm.WindowsMenu.DropDownItems.Cast(Of ToolStripItem).Single(Function(Item) Item.Text = First.Text)
                Entry.PerformClick()
                Assert.Same(First, MainForm.ActiveMdiChild)
            End Sub)
    End Sub

    <Fact>
    Public Sub OpenedFileGoesOnOpenRecentWhichReopensItAndClears()
        Dim FileName As String = Path.Combine(Path.GetTempPath(), "jobs-recent.stich")
        ProgramSession.Run(
            Sub()
                Dim Document = DocumentWithALine()
                ' The file is written from the line built above, so reopening it can be checked
                ' against the point (100, 0).
                MainForm.Save(FileName, Document.MyCanvasControl.MyGraphicObjects, False)
                ' What the Open dialog does with the chosen file.
                MainForm.OpenFile(FileName)
                ' The file just opened is expected as the first entry of Open Recent.
                Dim Recent = MainForm.OpenRecentMenu.DropDownItems
                Assert.Equal(FileName, Recent(0).Text)
                ' Clicking the entry opens another document titled with the path and holding the
                ' saved line.
                Recent(0).PerformClick()
                Dim Reopened = CType(MainForm.ActiveMdiChild, MyDocument)
                Assert.Equal(FileName, Reopened.Text)
                Assert.Equal(New PointF(100, 0), Reopened.MyCanvasControl.MyGraphicObjects.Single.PathPoints(1))
                ' The last entry is "Clear this list"; after clicking it, that entry is the only
                ' one left.
                Recent(Recent.Count - 1).PerformClick()
                Assert.Equal({"Clear this list"}, Recent.Cast(Of ToolStripItem).Select(Function(Item) Item.Text))
            End Sub)
    End Sub

    <Fact>
    Public Sub SaveButtonSavesADocumentThatHasAPathInPlace()
        Dim FileName As String = Path.Combine(Path.GetTempPath(), "jobs-save.stich")
        ' Any file from an earlier run is removed, so the Open at the end reads only what the Save
        ' button writes here. File.Delete does not throw when the file is absent.
        File.Delete(FileName)
        ProgramSession.Run(
            Sub()
                Dim Document = DocumentWithALine()
                ' Marking the document Modified lets the assertions see the status and the toolbar
                ' icon return to their saved state.
                Document.DocumentStatus = "Modified"
                ' The program takes a title holding "\" for a saved file's path (MONO_IOMAP maps it).
                Document.Text = FileName.Replace("/", "\")
                MainForm.SaveButton.PerformClick()
                Assert.Equal("Saved", Document.DocumentStatus)
                Assert.Same(MainForm.SavedIcon.Image, MainForm.SaveButton.Image)
            End Sub)
        ' The file is read back in a second session, after the first has ended, and the check runs
        ' outside the program.
        Dim Loaded As List(Of GraphicOject) = Nothing
        ProgramSession.Run(Sub() MainForm.Open(FileName, Loaded))
        Assert.Equal(New PointF(100, 0), Loaded.Single.PathPoints(1))
    End Sub

    <Fact>
    Public Sub SaveOptionsDialogStoresTheTickedFormats()
        ProgramSession.Run(
            Sub()
                NewDocument()
                ' The stored string is kept so it can be put back and later tests see the original
                ' options.
                Dim Before = StartUp.AppSettings.Defaults.SaveFileOptions
                MainForm.SetSaveOptionsFileMenu.PerformClick()
                Dim Dialog = Application.OpenForms.OfType(Of SaveOptions).Single
                Dialog.CheckBox0.Checked = True
                Dialog.CheckBox7.Checked = True
                Dialog.Close()
                ' The string holds one digit per box, each followed by a comma; ten boxes with
                ' boxes 0 and 7 ticked give 1 at those places. The other boxes must start unticked
                ' for this to match.
                Assert.Equal("1,0,0,0,0,0,0,1,0,0,", StartUp.AppSettings.Defaults.SaveFileOptions)
                StartUp.AppSettings.Defaults.SaveFileOptions = Before
            End Sub)
    End Sub

    <Fact>
    Public Sub HoopSettingsSetTheHoopWidthAndAddAHoopToEveryObject()
        ProgramSession.Run(
            Sub()
                Dim Document = DocumentWithALine()
                ' The grid width is restored at the end, because the dialog writes it into the
                ' shared settings.
                Dim Width = StartUp.AppSettings.Grid.Width
                MainForm.SetHoopMenu.PerformClick()
                Dim Dialog = Application.OpenForms.OfType(Of HoopSettings).Single
                ' 1300 is typed as text, as a user would; Add Hoop then gives the object a second
                ' hoop before OK applies the settings.
                Dialog.WidthTextBox.Text = "1300"
                Dialog.AddHoopButton.PerformClick()
                Dialog.OKButton.PerformClick()
                Assert.Equal(1300, StartUp.AppSettings.Grid.Width)
                Dim Hoops = Document.MyCanvasControl.MyGraphicObjects(0).MultiHoop
                Assert.Equal(2, Hoops.Count)
                Assert.Equal(1300, Hoops(0).Width)
                ' A drag over the object's two hoop cells, columns 7 and 8, flips both hoops.
                Dim Stitched = Hoops(0).IsStitched
                ' The thumbnail grid shows the object in row 0, with its hoop cells at columns 7
                ' and 8.
                Dim Grid = Document.GraphicObjectThumbnailGrid
                Grid.ClearSelection()
                Grid(7, 0).Selected = True
                Grid(8, 0).Selected = True
                ' OnMouseUp is protected, so it is reached by reflection. Invoking the Control
                ' method still runs the grid's own override, which acts on the two selected cells.
                GetType(Control).GetMethod("OnMouseUp", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Grid, {New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)})
                Assert.Equal({Not Stitched, Not Stitched}, Hoops.Select(Function(Hoop) Hoop.IsStitched))
                ' The first object's hoop is the grid of any document that shows it again.
                Document.MyCanvasControl.MyGraphicObjects.Clear()
                ' The width goes back last, after the objects are cleared.
                StartUp.AppSettings.Grid.Width = Width
            End Sub)
    End Sub

    <Fact>
    Public Sub DefaultLengthSetInTheDefaultsDialogGoesToTheNextLineDrawn()
        ProgramSession.Run(
            Sub()
                Dim Canvas = NewDocument().MyCanvasControl
                ' The default template is kept and restored before the assertion, so a failing
                ' test does not leave the changed default behind.
                Dim Template = StartUp.DefaultFileGraphicObject(0)
                Dim Dialog As New DefaultsForm
                Dialog.Show()
                Dim Grid As PropertyGrid = Dialog.DefaultSettingsGrid
                ' The property grid exposes only the selected row, so the walk climbs to the root
                ' in order to reach every category.
                Dim Root As GridItem = Grid.SelectedGridItem
                While Root.Parent IsNot Nothing
                    Root = Root.Parent
                End While
                ' The first row labelled "Length" in any category is taken.
                Dim LengthRow = Root.GridItems.Cast(Of GridItem).SelectMany(Function(Category) Category.GridItems.Cast(Of GridItem)).First(Function(Row) Row.Label = "Length")
                ' GridItem does not declare SetValue, but the row's runtime type has a public
                ' SetValue(Object, ByRef String), found by reflection. The value goes in as the
                ' text "30", as if typed into the grid, and Nothing fills the ByRef slot.
                LengthRow.GetType().GetMethod("SetValue", {GetType(Object), GetType(String).MakeByRefType()}).Invoke(LengthRow, {"30", Nothing})
                Dialog.OKButton.PerformClick()
                ' The line tool, two clicks and Enter draw the line that should take the new
                ' default.
                MainForm.LineButton.PerformClick()
                ClickAt(Canvas, 100, 100)
                ClickAt(Canvas, 300, 100)
                Canvas.CanvasControl_KeyDown(Canvas, New KeyEventArgs(Keys.Return))
                StartUp.DefaultFileGraphicObject(0) = Template
                Assert.Equal(30.0F, Canvas.MyGraphicObjects.Single.StichLength)
            End Sub)
    End Sub

    <Fact>
    Public Sub RightClickLayoutAddsAButtonToTheGeneralRightClickMenu()
        ProgramSession.Run(
            Sub()
                Dim Document = NewDocument()
                ' The user's right-click layout is kept and restored before the final assertion.
                Dim Before = StartUp.AppSettings.Defaults.UserRightMenuItems
                MainForm.RightClickLayoutMenuItem.PerformClick()
                Dim Layout = Document.MyRightClickConfigurationControl
                Assert.True(Layout.Visible)
                ' After the Add button, the next toolbar button clicked, here the curve tool,
                ' becomes the item added. OK then appends ";CurveButton" to the stored layout.
                Layout.AddItemRightToolbar3Button.PerformClick()
                MainForm.CurveButton.PerformClick()
                Layout.OKButton.PerformClick()
                Assert.EndsWith(";CurveButton", StartUp.AppSettings.Defaults.UserRightMenuItems)
                ' A right-click on the canvas while selecting shows the general menu with it.
                Document.MyCanvasControl.CurrentMode = "Selecting"
                ' A right mouse-up at (100, 100) in Selecting mode shows the general menu; it is
                ' closed at once, and its items stay readable afterwards.
                Document.MyCanvasControl.RightMouseUp(100, 100)
                Dim Menu = MainForm.RightClickMenuGeneral
                Menu.Close()
                StartUp.AppSettings.Defaults.UserRightMenuItems = Before
                Assert.Equal("CurveButton", Menu.Items(Menu.Items.Count - 1).Tag)
            End Sub)
    End Sub

    <Fact>
    Public Sub CalibratingWithA150PixelRulerGivesCalibration1016()
        ProgramSession.Run(
            Sub()
                ' The calibration is restored before the assertion, so other tests keep the
                ' original zoom factor.
                Dim Before = StartUp.AppSettings.CalibrationValue
                Dim Dialog As New CalibrateScreenForm
                Dialog.Show()
                ' The user narrows the window until the ruler is 150 pixels wide.
                Dialog.Width -= Dialog.RulerPictureBox.Width - 150
                Dialog.OKButton.PerformClick()
                Dim Calibration = StartUp.AppSettings.CalibrationValue
                StartUp.AppSettings.CalibrationValue = Before
                Assert.Equal(1016.0F, Calibration)
            End Sub)
    End Sub

    <Fact>
    Public Sub KeyLThenTwoClicksAndEnterDrawALine()
        ProgramSession.Run(
            Sub()
                Dim Canvas = NewDocument().MyCanvasControl
                ' Pressing and releasing L chooses the line tool without the toolbar.
                Canvas.CanvasControl_KeyDown(Canvas, New KeyEventArgs(Keys.L))
                Canvas.CanvasControl_KeyUp(Canvas, New KeyEventArgs(Keys.L))
                ClickAt(Canvas, 100, 100)
                ClickAt(Canvas, 200, 150)
                Canvas.CanvasControl_KeyDown(Canvas, New KeyEventArgs(Keys.Return))
                ' Two clicks give a line of exactly two points.
                Assert.Equal(2, Canvas.MyGraphicObjects.Single.PathPoints.Count)
            End Sub)
    End Sub

    <Fact>
    Public Sub HelpModeOpensTheHelpWindowInsteadOfTheTool()
        ProgramSession.Run(
            Sub()
                Dim Canvas = NewDocument().MyCanvasControl
                ' The mode is captured so the test can confirm that clicking a tool while in help
                ' mode leaves it unchanged.
                Dim Mode = Canvas.CurrentMode
                MainForm.ActivateHelpVideoButton.PerformClick()
                MainForm.LineButton.PerformClick()
                Dim Help = Application.OpenForms.OfType(Of HelpForm).ToList
                ' Help windows are closed before the assertions run, so a failure does not leave
                ' them open for later tests.
                Help.ForEach(Sub(Form) Form.Close())
                Assert.Single(Help)
                Assert.Equal(Mode, Canvas.CurrentMode)
                ' Help mode lasts for one tool click only.
                Assert.False(MainForm.HelpVideoSelected)
            End Sub)
    End Sub

End Class
