' Lets the user edit five default GraphicOject templates, each held in a
' StartUp.DefaultFileGraphicObject slot and shown in its own SettingsList grid: slot 0 Default, 1
' PlacementLine, 2 Cutline, 3 TackDown, 4 TopStitches. On load, each slot goes through Copyclass
' and UpdateDialog builds that grid's rows from the result, showing or blanking groups of rows by
' grid name. When a row changes, the handler takes Copyclass of the slot that matches the sender's
' name, sets the field named by the row, rebuilds the grid with UpdateDialog and only then stores
' Copyclass of the result back in the slot. The buttons reset slot 0, switch all slots to a chosen
' defaults file and refill every grid, save the defaults to a file, close the form or start the
' help video. The grid-name-to-index mapping appears in several Select blocks and must agree in
' all of them.
Imports SettingsList
Imports EmbroideryWare
''' <summary>
''' The methods here keep their state only in the five grid controls and in the
''' StartUp.DefaultFileGraphicObject slots. Each grid's Name decides both which slot it reads and
''' writes and which rows UpdateDialog fills for it.
''' </summary>
Public Class DefaultsForm

    ''' <summary>
    ''' Fills all five grids in slot order. The grids are built from the Copyclass result, so
    ''' editing a grid changes no slot until the change handler stores its result back.
    ''' </summary>
    Private Sub Defaults_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Dim MyGraphic As New GraphicOject
        ' Index 0 pairs with DefaultSettingsGrid, and so on up to 4 with TopStitchesSettingsGrid.
        ' The same pairing is repeated in the change handler's two Select blocks and in
        ' GetDefaultsFileFromButton_Click, so a change here has to be made there too.
        MyGraphic = Copyclass(StartUp.DefaultFileGraphicObject(0))
        UpdateDialog(DefaultSettingsGrid, MyGraphic)
        MyGraphic = Copyclass(StartUp.DefaultFileGraphicObject(1))
        UpdateDialog(PlacementLineSettingsGrid, MyGraphic)
        MyGraphic = Copyclass(StartUp.DefaultFileGraphicObject(2))
        UpdateDialog(CutlineSettingsGrid, MyGraphic)
        MyGraphic = Copyclass(StartUp.DefaultFileGraphicObject(3))
        UpdateDialog(TackDownSettingsGrid, MyGraphic)
        MyGraphic = Copyclass(StartUp.DefaultFileGraphicObject(4))
        UpdateDialog(TopStitchesSettingsGrid, MyGraphic)
    End Sub

    ''' <summary>
    ''' Fills a grid with the rows of MyGraphic. Which rows get a value and choices depends on the
    ''' grid's Name. A grid with any other name matches no Case and keeps whatever ShowRows value came
    ''' before.
    ''' </summary>
    Public Sub UpdateDialog(ByVal MySettingsList As SettingsList.SettingsList, ByVal MyGraphic As GraphicOject)
        MySettingsList.ShowCustomProperties = True
        ' Every call removes all rows and adds them again from MyGraphic. This lets the change
        ' handler call it again on a grid that is already filled without keeping the old rows, and
        ' it keeps Item.Count - 1 pointing at the row just added.
        MySettingsList.Item.Clear()
        Dim MyColors(64) As String
        ' Only the Case branches below change this value. A grid whose Name matches none of them
        ' therefore keeps True from start to end, and every row is added with its value and
        ' choices.
        Dim ShowRows As Boolean = True
        With MySettingsList
            ' This first block gives True on all five grids, the same as the starting value. The
            ' Misc rows that follow are therefore never blanked.
            Select Case MySettingsList.Name
                Case "DefaultSettingsGrid"
                    ShowRows = True
                Case "PlacementLineSettingsGrid"
                    ShowRows = True
                Case "CutlineSettingsGrid"
                    ShowRows = True
                Case "TackDownSettingsGrid"
                    ShowRows = True
                Case "TopStitchesSettingsGrid"
                    ShowRows = True
            End Select
            ' ShowRows, the last argument, is chosen per grid by the Select blocks. Every Misc row
            ' gets True on all five grids.
            .Item.Add("LockAtStart", MyGraphic.LockAtStart, False, "Misc", "Set if a locking stitch will be placed at the start of this object.", ShowRows)
            .Item.Add("LockAtEnd", MyGraphic.LockAtEnd, False, "Misc", "Set if a locking stitch will be placed at the end of this object.", ShowRows)
            .Item.Add("AddTrimAndStop", MyGraphic.AddTrimAndStop, False, "Misc", "Set to true to put a trim and stop at the end of this object.", ShowRows)
            .Item.Add("GroupColors", MyGraphic.GroupColors, False, "Misc", "If true the same colors will be grouped together.  This applies to this graphic as well as previous and following graphics that are set to GroupedColors", ShowRows)
            .Item.Add("GroupApplique", MyGraphic.GroupApplique, False, "Misc", "If true the same applique types will be grouped together.  This applies to this graphic as well as previous and following graphics that are set to GroupedApplique", ShowRows)
            ' This row is added with an empty placeholder because its real value has to come from
            ' the MyLockTypes choice list attached below.
            .Item.Add("LockType", "", False, "Misc", "The type of lock applied", ShowRows)
            If ShowRows Then
                ' Item(.Item.Count - 1) is the row just added. Choices are attached before Value
                ' is set, and only when ShowRows is True; otherwise the row keeps the empty string it
                ' was added with.
                .Item(.Item.Count - 1).Choices = New CustomChoices(MyLockTypes, False)
                .Item(.Item.Count - 1).Value = MyGraphic.LockType
            End If

            Select Case MySettingsList.Name
                Case "DefaultSettingsGrid"
                    ShowRows = True
                Case "PlacementLineSettingsGrid"
                    ShowRows = False
                Case "CutlineSettingsGrid"
                    ShowRows = False
                Case "TackDownSettingsGrid"
                    ShowRows = False
                Case "TopStitchesSettingsGrid"
                    ShowRows = False
            End Select

            ' When the change handler runs, this object is stored back in its slot afterwards.
            ' After any edit, a slot whose MonogramText was Nothing therefore holds an empty
            ' string.
            If IsNothing(MyGraphic.MonogramText) Then MyGraphic.MonogramText = ""
            ' The Type row is the reverse of most groups: it is filled on the four step grids but
            ' not on DefaultSettingsGrid. For example, on DefaultSettingsGrid it stays an empty
            ' row with no choices, and on CutlineSettingsGrid it gets MyTypeOfStichLines and the
            ' current TypeOfStichLine.
            Select Case MySettingsList.Name
                Case "DefaultSettingsGrid"
                    ShowRows = False
                Case "PlacementLineSettingsGrid"
                    ShowRows = True
                Case "CutlineSettingsGrid"
                    ShowRows = True
                Case "TackDownSettingsGrid"
                    ShowRows = True
                Case "TopStitchesSettingsGrid"
                    ShowRows = True
            End Select
            .Item.Add("Type", "", False, "Stitches", "The type of a stitch: single, triple, satin, fill, lettering, ...", ShowRows)
            If ShowRows Then
                .Item(.Item.Count - 1).Choices = New CustomChoices(MyTypeOfStichLines, False)
                .Item(.Item.Count - 1).Value = MyGraphic.TypeOfStichLine
            End If

            ' AppliqueStep is filled only on DefaultSettingsGrid. The four step grids get an empty
            ' row with no choice list.
            Select Case MySettingsList.Name
                Case "DefaultSettingsGrid"
                    ShowRows = True
                Case "PlacementLineSettingsGrid"
                    ShowRows = False
                Case "CutlineSettingsGrid"
                    ShowRows = False
                Case "TackDownSettingsGrid"
                    ShowRows = False
                Case "TopStitchesSettingsGrid"
                    ShowRows = False
            End Select
            .Item.Add("AppliqueStep", "", False, "Stitches", "The applique step, if not an applique step set to TopStitches", ShowRows)
            If ShowRows Then
                .Item(.Item.Count - 1).Choices = New CustomChoices(MyTypeOfAppliqueStep, False)
                .Item(.Item.Count - 1).Value = MyGraphic.AppliqueStep
            End If

            ' Every grid shows the Length and AddStitches rows. They keep this True through
            ' NumberOfSplits, NumberOfSplitsOffset and FillFilename.
            Select Case MySettingsList.Name
                Case "DefaultSettingsGrid"
                    ShowRows = True
                Case "PlacementLineSettingsGrid"
                    ShowRows = True
                Case "CutlineSettingsGrid"
                    ShowRows = True
                Case "TackDownSettingsGrid"
                    ShowRows = True
                Case "TopStitchesSettingsGrid"
                    ShowRows = True
            End Select
            .Item.Add("Length", MyGraphic.StichLength, False, "Stitches", "Length of Stitch in tenths of a millimeter", ShowRows)
            .Item.Add("AddStitchesToLines", MyGraphic.AddStitchesToLines, False, "Stitches", "Set if stitches will be added to lines longer than the stitch length.", ShowRows)
            ' Unlike its neighbours, this row's third and last arguments follow AddStitchesToLines
            ' instead of ShowRows, so it tracks that checkbox. Its choices still depend on ShowRows,
            ' which is True on every grid at this point.
            .Item.Add("AddStitchesType", "", CBool(Not MyGraphic.AddStitchesToLines), "Stitches", "How the stitches are added to lines longer than the stitch length.", MyGraphic.AddStitchesToLines)
            If ShowRows Then
                .Item(.Item.Count - 1).Choices = New CustomChoices(MyTypeOfAddStitches, False)
                .Item(.Item.Count - 1).Value = MyGraphic.AddStitchesToLinesType
            End If
            ' NumberOfSplits and NumberOfSplitsOffset are stored back in the handler with CInt and
            ' CSng respectively.
            .Item.Add("NumberOfSplits", MyGraphic.NumberOfSplits, False, "Stitches", "This is the number splits the long line will be split into.  For example a value of 1 is no split.", ShowRows)
            .Item.Add("NumberOfSplitsOffset", MyGraphic.NumberOfSplitsOffset, False, "Stitches", "This is the offset from the normal split stitch point in one hundreds of percent segment length.  For example .2 is 20 percent.", ShowRows)
            ' The row is named FillFilename but shows MyGraphic.Filename. The handler maps the
            ' name FillFilename back to Filename, so the row name and that Case must stay equal.
            .Item.Add("FillFilename", MyGraphic.Filename, False, "Stitches", "The file filename for add stitches to lines.", ShowRows)

            ' Closed is filled only on DefaultSettingsGrid. The other four grids show it with
            ' ShowRows False.
            Select Case MySettingsList.Name
                Case "DefaultSettingsGrid"
                    ShowRows = True
                Case "PlacementLineSettingsGrid"
                    ShowRows = False
                Case "CutlineSettingsGrid"
                    ShowRows = False
                Case "TackDownSettingsGrid"
                    ShowRows = False
                Case "TopStitchesSettingsGrid"
                    ShowRows = False
            End Select
            .Item.Add("Closed", MyGraphic.Closed, False, "Stitches", "Closes the figure.", ShowRows)


            Select Case MySettingsList.Name
                Case "DefaultSettingsGrid"
                    ShowRows = True
                Case "PlacementLineSettingsGrid"
                    ShowRows = False
                Case "CutlineSettingsGrid"
                    ShowRows = False
                Case "TackDownSettingsGrid"
                    ShowRows = False
                Case "TopStitchesSettingsGrid"
                    ShowRows = False
            End Select
            ' The row is first added with the raw NumberOfCutters value. On DefaultSettingsGrid
            ' that value is set again after MyTypeOfCutterTypes is attached, so it is matched
            ' against the choice list. The handler stores it back as a string.
            .Item.Add("NumberOfCutters", MyGraphic.NumberOfCutters, False, "Cutwork", "2 Needles Red and Yellow, 4 Needles Red, Yellow, Green, Blue", ShowRows)
            If ShowRows Then
                .Item(.Item.Count - 1).Choices = New CustomChoices(MyTypeOfCutterTypes, False)
                .Item(.Item.Count - 1).Value = MyGraphic.NumberOfCutters
            End If
            ' CutLineLength, TabSize and CutterSpacing share the Cutwork ShowRows value, so they
            ' are filled on DefaultSettingsGrid only. The handler stores all three back with CInt.
            .Item.Add("CutLineLength", MyGraphic.CutLineLength, False, "Cutwork", "The length of the cutline between securing tabs in tenth of a millimeter.", ShowRows)
            .Item.Add("TabSize", MyGraphic.TabSize, False, "Cutwork", "The size of the securing tabs in tenths of a millimeter.  If set to zero no securing tabs will be used.", ShowRows)
            .Item.Add("CutterSpacing", MyGraphic.CutterSpacing, False, "Cutwork", "The spacing of the cuts by the cutwork needle in tenths of a millimeter.", ShowRows)

            Select Case MySettingsList.Name
                Case "DefaultSettingsGrid"
                    ShowRows = True
                Case "PlacementLineSettingsGrid"
                    ShowRows = False
                Case "CutlineSettingsGrid"
                    ShowRows = False
                Case "TackDownSettingsGrid"
                    ShowRows = False
                Case "TopStitchesSettingsGrid"
                    ShowRows = False
            End Select
            ' The whole Lettering group, from ShapeLettersType to AppliqueSatinWidth, is filled
            ' only on DefaultSettingsGrid.
            .Item.Add("ShapeLettersType", "", False, "Lettering", "Different letter shaping types.", ShowRows)
            If ShowRows Then
                .Item(.Item.Count - 1).Choices = New CustomChoices(ShapeLettersTypes, False)
                .Item(.Item.Count - 1).Value = MyGraphic.ShapeLettersType
            End If
            ' The leading digits are part of the row names. The handler matches the full strings
            ' "1 Placement" to "4 TopStitch", so the numbers cannot be dropped here alone.
            .Item.Add("1 Placement", MyGraphic.UsePlacementLine, False, "Lettering", "If set to true the placement line will be stitched.", ShowRows)
            .Item.Add("2 CuttingLine", MyGraphic.UseCuttingLine, False, "Lettering", "If set to true the cutting line will be stitched.", ShowRows)
            .Item.Add("3 Tackdown", MyGraphic.UseTackdown, False, "Lettering", "If set to true the tackdown line will be sticthed.", ShowRows)
            .Item.Add("4 TopStitch", MyGraphic.UseTopStitch, False, "Lettering", "If set to true the Top Stitch will be sticthed.", ShowRows)
            .Item.Add("AppliqueSatinWidth", MyGraphic.AppliqueSatinWidth, False, "Lettering", "The width of the satin in the applique letter.", ShowRows)


            ' The Satin group is the only one split three ways: it is filled on Default, TackDown
            ' and TopStitches but not on PlacementLine or Cutline. The value set here also covers
            ' the two Underlay rows further down, because no Select comes between them.
            Select Case MySettingsList.Name
                Case "DefaultSettingsGrid"
                    ShowRows = True
                Case "PlacementLineSettingsGrid"
                    ShowRows = False
                Case "CutlineSettingsGrid"
                    ShowRows = False
                Case "TackDownSettingsGrid"
                    ShowRows = True
                Case "TopStitchesSettingsGrid"
                    ShowRows = True
            End Select
            .Item.Add("CurveCloseness", MyGraphic.CurveCloseness, False, "Satin", "Increasing makes curve fit lines coarser", ShowRows)
            .Item.Add("SatinWidthInside", MyGraphic.SatinWidthInside, False, "Satin", "Width of Inside Satin Border in tenths of a millimeters", ShowRows)
            .Item.Add("SatinWidthOutside", MyGraphic.SatinWidthOutside, False, "Satin", "Width of Outside Satin Border in tenths of a millimeters", ShowRows)
            .Item.Add("SatinSpacing", MyGraphic.SatinSpacing, False, "Satin", "Spacing Between Stitches in tenths of a millimeter", ShowRows)
            ' Each choice row in this group follows the same order: add with an empty string,
            ' then, only when ShowRows is True, attach the list and set Value from MyGraphic. On
            ' PlacementLine and Cutline these rows therefore stay empty.
            .Item.Add("SatinEditType", "", False, "Satin", "Line, offsets line segments, curve, offsets original curve.", ShowRows)
            If ShowRows Then
                .Item(.Item.Count - 1).Choices = New CustomChoices(MyTypeOfSatinEditTypes, False)
                .Item(.Item.Count - 1).Value = MyGraphic.SatinEditType
            End If

            ' The row is named EdgeOffsetType but is backed by FeatherEdgeType. Likewise, the two
            ' EdgeOffset number rows below are backed by FeatherOutside and FeatherInside.
            .Item.Add("EdgeOffsetType", "", False, "Satin", "Different satin edge treatments.", ShowRows)
            If ShowRows Then
                .Item(.Item.Count - 1).Choices = New CustomChoices(MyTypeOFeatherEdgeTypes, False)
                .Item(.Item.Count - 1).Value = MyGraphic.FeatherEdgeType
            End If

            .Item.Add("EdgeOffsetOutside", MyGraphic.FeatherOutside, False, "Satin", "Percentage of feature 1 = 100%", ShowRows)
            .Item.Add("EdgeOffsetInside", MyGraphic.FeatherInside, False, "Satin", "Percentage of feature 1 = 100%", ShowRows)
            .Item.Add("EndPointSameOpposite", "", False, "Satin", "Same will start and end at the same end of the satin, Opposite will start at one end and stop at the opposite end of the satin.", ShowRows)
            If ShowRows Then
                .Item(.Item.Count - 1).Choices = New CustomChoices(MyStartEndPointType, False)
                .Item(.Item.Count - 1).Value = MyGraphic.StartEndPoint
            End If

            .Item.Add("UnderlayType", "", False, "Satin", "None is no underlay, single is single underlay, Zigzag is a zigzag underlay...", ShowRows)
            If ShowRows Then
                .Item(.Item.Count - 1).Choices = New CustomChoices(MyUnderLayType, False)
                .Item(.Item.Count - 1).Value = MyGraphic.UnderlayType
            End If
            ' UnderlayOffset and UnderlaySpacing are listed under Underlay, yet they take the
            ' Satin block's ShowRows value. They are filled on Default, TackDown and TopStitches.
            .Item.Add("UnderlayOffset", MyGraphic.UnderlayOffset, False, "Underlay", "Offset from graphic edge in tenths of a millimeter", ShowRows)
            .Item.Add("UnderlaySpacing", MyGraphic.UnderlaySpacing, False, "Underlay", "Spacing of underlay in tenths of a millimeter", ShowRows)

            ' The Fill group is filled only on DefaultSettingsGrid.
            Select Case MySettingsList.Name
                Case "DefaultSettingsGrid"
                    ShowRows = True
                Case "PlacementLineSettingsGrid"
                    ShowRows = False
                Case "CutlineSettingsGrid"
                    ShowRows = False
                Case "TackDownSettingsGrid"
                    ShowRows = False
                Case "TopStitchesSettingsGrid"
                    ShowRows = False
            End Select
            .Item.Add("Angle", MyGraphic.Angle, False, "Fill", "The angle Of the fill pattern", ShowRows)
            .Item.Add("Spacing", MyGraphic.Spacing, False, "Fill", "The spacing between the lines Of the fill pattern", ShowRows)
            .Item.Add("SpacingMax", MyGraphic.SpacingMax, False, "Fill", "The max spacing between the lines Of the fill pattern If Using a gradient fill.", ShowRows)
            .Item.Add("FillPatternIncX", MyGraphic.PatternIncX, False, "Fill", "The scale Of the pattern larger numbers make it smaller In x", ShowRows)
            .Item.Add("FillPatternIncY", MyGraphic.PatternIncY, False, "Fill", "The scale Of the pattern larger numbers make it smaller In y", ShowRows)
            .Item.Add("FillOffsetX", MyGraphic.FillOffsetX, False, "Fill", "The scale Of the pattern larger numbers make it smaller In x", ShowRows)
            .Item.Add("FillOffsetY", MyGraphic.FillOffsetY, False, "Fill", "The scale Of the pattern larger numbers make it smaller In y", ShowRows)
            .Item.Add("SoftFillEdge", MyGraphic.SoftFillEdge, False, "Fill", "If True one point Is at the End Of every two stitch rows.", ShowRows)
            .Item.Add("EmbossWidth", MyGraphic.EmbossWidth, False, "Fill", "The width in 10ths of a millimeter of the emboss.", ShowRows)
            .Item.Add("EmbossStitchEdges", MyGraphic.EmbossStitchEdges, False, "Fill", "If True two points are place one for each end of the emboss.", ShowRows)

            ' The MotifFill group is filled only on DefaultSettingsGrid.
            Select Case MySettingsList.Name
                Case "DefaultSettingsGrid"
                    ShowRows = True
                Case "PlacementLineSettingsGrid"
                    ShowRows = False
                Case "CutlineSettingsGrid"
                    ShowRows = False
                Case "TackDownSettingsGrid"
                    ShowRows = False
                Case "TopStitchesSettingsGrid"
                    ShowRows = False
            End Select
            .Item.Add("DrawConnectionPaths", MyGraphic.DrawConnectionPaths, False, "MotifFill", "If set will draw path along the border to connect each segment.", ShowRows)
            .Item.Add("AutoMotif", MyGraphic.MotifAuto, False, "MotifFill", "Patterns will be applied directly, if set to manual motifs are added using the add motif tool.", ShowRows)
            .Item.Add("AlternateColumns", MyGraphic.AlternateColumns, False, "MotifFill", "Each column of the pattern will stitch top bottom then bottom top and repeat.  This will only work if your pattern is reversible.", ShowRows)
            .Item.Add("MotifOffsetY", MyGraphic.MotifOffsetY, False, "MotifFill", "Every other column is offset this amount.", ShowRows)
            .Item.Add("Gap", MyGraphic.Gap, False, "MotifFill", "The gap between columns of patterns.", ShowRows)
            ' Opacity sits in the Image category but takes the ShowRows value of the MotifFill block,
            ' so only the Default grid fills it.
            .Item.Add("Opacity", MyGraphic.Opacity, False, "Image", "The opacity Of the image", ShowRows)


        End With
        ' Called once, after every row of the rebuilt list is in place.
        MySettingsList.Refresh()
    End Sub

    'Method for the property changed event.
    Private Sub PropertyGrid_PropertyValueChanged(ByVal s As Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles PlacementLineSettingsGrid.PropertyValueChanged, DefaultSettingsGrid.PropertyValueChanged, TopStitchesSettingsGrid.PropertyValueChanged, TackDownSettingsGrid.PropertyValueChanged, CutlineSettingsGrid.PropertyValueChanged
        ' This cast runs before the Try, so the Catch below does not cover it. When no MDI child
        ' is active the result is Nothing, and the handler returns without changing any slot.
        Dim MyDocument As RalnoFen.MyDocument
        MyDocument = CType(StartUp.MyTopForm.ActiveMdiChild, RalnoFen.MyDocument)
        If IsNothing(MyDocument) Then Return
        ' Any exception in this block is caught and its text is shown in a message. Because the
        ' write-back comes last, the slot then keeps its previous value.
        Try
            ' For a sender name outside the five Cases, this new object is edited and shown but
            ' never stored, because the write-back Select at the end matches nothing either.
            Dim MyGraphic As New GraphicOject
            Select Case s.name 'Which grid: default, placement, cutline, tackdown or top stitches.
                Case "DefaultSettingsGrid"
                    MyGraphic = Copyclass(StartUp.DefaultFileGraphicObject(0))
                Case "PlacementLineSettingsGrid"
                    MyGraphic = Copyclass(StartUp.DefaultFileGraphicObject(1))
                Case "CutlineSettingsGrid"
                    MyGraphic = Copyclass(StartUp.DefaultFileGraphicObject(2))
                Case "TackDownSettingsGrid"
                    MyGraphic = Copyclass(StartUp.DefaultFileGraphicObject(3))
                Case "TopStitchesSettingsGrid"
                    MyGraphic = Copyclass(StartUp.DefaultFileGraphicObject(4))
            End Select

            ' The Case strings are row names, which are the first argument to Item.Add in
            ' UpdateDialog, not GraphicOject field names. For example, "FillFilename" sets
            ' Filename and "EdgeOffsetInside" sets FeatherInside. A row name with no Case leaves
            ' MyGraphic as it was, so the rebuild below shows the slot's old value again.
            Select Case e.ChangedItem.PropertyDescriptor.Name
                Case "Type"
                    ' Stitch type is the one edit passed to the active document instead of being
                    ' set here directly. This is why the handler needs a document.
                    MyDocument.UpdateStitchType(MyGraphic, CStr(e.ChangedItem.Value))
                Case "Brother Color"
                    Dim MyIndex As Integer
                    ' Every entry is checked and the last matching Description wins. If no
                    ' Description matches, MyIndex keeps its default of 0, so the first thread
                    ' colour is used.
                    For N As Integer = 0 To PESThreadColors.Count - 1
                        If e.ChangedItem.Value = PESThreadColors(N).Description Then
                            MyIndex = N
                        End If
                    Next
                    ' ChangeAllColors receives MyGraphic and the index. The Color it leaves on
                    ' MyGraphic is then written into row 1 of DefaultSettingsGrid, whichever grid
                    ' raised the event.
                    MyDocument.MyCanvasControl.ChangeAllColors(MyGraphic, MyIndex)
                    DefaultSettingsGrid.Item(1).Value = MyGraphic.Color
                Case "Length"
                    MyGraphic.StichLength = CSng(e.ChangedItem.Value)
                Case "AddStitchesType"
                    MyGraphic.AddStitchesToLinesType = CStr(e.ChangedItem.Value)

                Case "LockAtStart"
                    MyGraphic.LockAtStart = CBool(e.ChangedItem.Value)
                Case "LockAtEnd"
                    MyGraphic.LockAtEnd = CBool(e.ChangedItem.Value)
                Case "LockType"
                    MyGraphic.LockType = CStr(e.ChangedItem.Value)
                Case "ConstructionLine"
                    MyGraphic.ConstructionLine = CBool(e.ChangedItem.Value)
                Case "AddStitchesToLines"
                    MyGraphic.AddStitchesToLines = CBool(e.ChangedItem.Value)
                Case "Closed"
                    MyGraphic.Closed = CBool(e.ChangedItem.Value)
                Case "Auto"
                    MyGraphic.PatternAuto = CBool(e.ChangedItem.Value)
                ' Start scale values at or below zero are replaced with 1. For example, an entry
                ' of 0 or -2 is stored as 1, while 0.5 is kept.
                Case "PatternScaleXStart"
                    MyGraphic.PatternScale = CSng(e.ChangedItem.Value)
                    If MyGraphic.PatternScale <= 0 Then MyGraphic.PatternScale = 1
                Case "PatternScaleXEnd"
                    MyGraphic.PatternScaleXEnd = CSng(e.ChangedItem.Value)
                    If MyGraphic.PatternScale <= 0 Then MyGraphic.PatternScale = 1
                ' The Y start and Y end scales are each checked against their own field, again
                ' with 1 replacing any value at or below zero.
                Case "PatternScaleYStart"
                    MyGraphic.PatternScaleY = CSng(e.ChangedItem.Value)
                    If MyGraphic.PatternScaleY <= 0 Then MyGraphic.PatternScaleY = 1
                Case "PatternScaleYEnd"
                    MyGraphic.PatternScaleYEnd = CSng(e.ChangedItem.Value)
                    If MyGraphic.PatternScaleYEnd <= 0 Then MyGraphic.PatternScaleYEnd = 1
                Case "PatternNumber"
                    MyGraphic.PatternCount = CInt(e.ChangedItem.Value)
                Case "PatternOffset"
                    MyGraphic.PatternOffset = CSng(e.ChangedItem.Value)
                Case "CurveCloseness"
                    MyGraphic.CurveCloseness = CSng(e.ChangedItem.Value)
                Case "SatinWidthInside"
                    MyGraphic.SatinWidthInside = CSng(e.ChangedItem.Value)
                Case "SatinWidthOutside"
                    MyGraphic.SatinWidthOutside = CSng(e.ChangedItem.Value)
                Case "SatinSpacing"
                    MyGraphic.SatinSpacing = CSng(e.ChangedItem.Value)
                ' Two row names write the same field: "Taper" here and "SatinEdgeType" further
                ' down both set MyGraphic.Taper.
                Case "Taper"
                    MyGraphic.Taper = CStr(e.ChangedItem.Value)
                Case "EdgeOffsetInside"
                    MyGraphic.FeatherInside = CSng(e.ChangedItem.Value)
                Case "EdgeOffsetOutside"
                    MyGraphic.FeatherOutside = CSng(e.ChangedItem.Value)
                Case "EdgeOffsetType"
                    MyGraphic.FeatherEdgeType = CStr(e.ChangedItem.Value)
                Case "EdgePatternFilename"
                    MyGraphic.EdgePatternFilename = CStr(e.ChangedItem.Value)
                Case "Angle"
                    MyGraphic.Angle = CSng(e.ChangedItem.Value)
                Case "Spacing"
                    MyGraphic.Spacing = CSng(e.ChangedItem.Value)
                Case "SpacingMax"
                    MyGraphic.SpacingMax = CSng(e.ChangedItem.Value)
                ' The number conversions used in these Cases throw on text that is not numeric,
                ' for example CSng("abc"). The Catch then reports it, and neither the rebuild nor
                ' the write-back runs.
                Case "FillFilename"
                    MyGraphic.Filename = CStr(e.ChangedItem.Value)
                Case "GradientFilename"
                    MyGraphic.GradientFilename = CStr(e.ChangedItem.Value)

                Case "PatternFilename"
                    MyGraphic.StitchPatternFilename = CStr(e.ChangedItem.Value)
                Case "FillPatternIncX"
                    MyGraphic.PatternIncX = CSng(e.ChangedItem.Value)
                Case "FillPatternIncY"
                    MyGraphic.PatternIncY = CSng(e.ChangedItem.Value)
                Case "FillOffsetX"
                    MyGraphic.FillOffsetX = CSng(e.ChangedItem.Value)
                Case "FillOffsetY"
                    MyGraphic.FillOffsetY = CSng(e.ChangedItem.Value)
                Case "Width"
                    MyGraphic.ProgWidth = CInt(e.ChangedItem.Value)
                Case "Height"
                    MyGraphic.ProgHeight = CInt(e.ChangedItem.Value)
                Case "Offset"
                    MyGraphic.ProgOffset = CInt(e.ChangedItem.Value)
                Case "Random"
                    MyGraphic.ProgRandom = CBool(e.ChangedItem.Value)
                Case "EditPoints"
                    MyGraphic.FillState = CStr(e.ChangedItem.Value)
                Case "Opacity"
                    MyGraphic.Opacity = CSng(e.ChangedItem.Value)
                Case "Hide"
                    MyGraphic.Hide = CBool(e.ChangedItem.Value)
                Case "Manual"
                    MyGraphic.SatinManual = CBool(e.ChangedItem.Value)
                Case "SatinEditType"
                    MyGraphic.SatinEditType = CStr(e.ChangedItem.Value)
                Case "SatinEdgeType"
                    MyGraphic.Taper = CStr(e.ChangedItem.Value)
                Case "EditFillOrder"
                    MyGraphic.EditFillOrder = CStr(e.ChangedItem.Value)
                Case "SoftFillEdge"
                    MyGraphic.SoftFillEdge = CBool(e.ChangedItem.Value)
                Case "EditJumpStitches"
                    MyGraphic.EditJumpStitches = CStr(e.ChangedItem.Value)
                Case "NumberOfCutters"
                    ' Kept as a string here, although UpdateDialog shows it through the
                    ' MyTypeOfCutterTypes choice list.
                    MyGraphic.NumberOfCutters = CStr(e.ChangedItem.Value)
                Case "CutLineLength"
                    ' CInt rounds halves to the even integer. An entry of 12.5 is stored as 12 and
                    ' 13.5 as 14, so fractional tenths of a millimetre are lost in these integer
                    ' fields.
                    MyGraphic.CutLineLength = CInt(e.ChangedItem.Value)
                Case "TabSize"
                    MyGraphic.TabSize = CInt(e.ChangedItem.Value)
                Case "CutterSpacing"
                    MyGraphic.CutterSpacing = CInt(e.ChangedItem.Value)
                Case "LetterID"
                    MyGraphic.LetterID = CStr(e.ChangedItem.Value)
                Case "LetteringFilename"
                    MyGraphic.LetteringFilename = CStr(e.ChangedItem.Value)
                Case "LetteringScale"
                    MyGraphic.LetteringScale = CSng(e.ChangedItem.Value)
                Case "FitToLine"
                    MyGraphic.FitToLine = CBool(e.ChangedItem.Value)
                ' The two spacing rows map to different fields: "TextSpacing" sets TextSpacingAuto
                ' as a string, and "LetteringSpacing" sets TextSpacingValue as an integer.
                Case "TextSpacing"
                    MyGraphic.TextSpacingAuto = CStr(e.ChangedItem.Value)
                Case "TextStartOffset"
                    MyGraphic.TextStartOffset = CInt(e.ChangedItem.Value)
                Case "TextEndOffset"
                    MyGraphic.TextEndOffset = CInt(e.ChangedItem.Value)
                Case "LetteringSpacing"
                    MyGraphic.TextSpacingValue = CInt(e.ChangedItem.Value)
                Case "CanScaleLetters"
                    MyGraphic.CanScaleLetters = CBool(e.ChangedItem.Value)
                Case "ShapeLettersType"
                    MyGraphic.ShapeLettersType = CStr(e.ChangedItem.Value)
                ' The row name "AppliqueLetter" sets IsApplique.
                Case "AppliqueLetter"
                    MyGraphic.IsApplique = CBool(e.ChangedItem.Value)
                Case "1 Placement"
                    MyGraphic.UsePlacementLine = CBool(e.ChangedItem.Value)
                Case "2 CuttingLine"
                    MyGraphic.UseCuttingLine = CBool(e.ChangedItem.Value)
                Case "3 Tackdown"
                    MyGraphic.UseTackdown = CBool(e.ChangedItem.Value)
                Case "4 TopStitch"
                    MyGraphic.UseTopStitch = CBool(e.ChangedItem.Value)
                Case "AppliqueStep"
                    MyGraphic.AppliqueStep = CStr(e.ChangedItem.Value)
                Case "AppliqueSatinWidth"
                    MyGraphic.AppliqueSatinWidth = CInt(e.ChangedItem.Value)
                Case "OnlyScaleLettersUp"
                    MyGraphic.OnlyScaleLettersUp = CBool(e.ChangedItem.Value)
                Case "LinkObjectFileName"
                    MyGraphic.LinkObjectFileName = CStr(e.ChangedItem.Value)
                Case "LinkObjectToFileName"
                    MyGraphic.LinkObjectToFileName = CBool(e.ChangedItem.Value)
                Case "GroupColors"
                    MyGraphic.GroupColors = CBool(e.ChangedItem.Value)
                Case "GroupApplique"
                    MyGraphic.GroupApplique = CBool(e.ChangedItem.Value)
                Case "NumberOfSplits"
                    MyGraphic.NumberOfSplits = CInt(e.ChangedItem.Value)
                Case "NumberOfSplitsOffset"
                    MyGraphic.NumberOfSplitsOffset = CSng(e.ChangedItem.Value)
                Case "MonogramText"
                    MyGraphic.MonogramText = CStr(e.ChangedItem.Value)
                Case "EmbossWidth"
                    MyGraphic.EmbossWidth = CSng(e.ChangedItem.Value)
                Case "EmbossStitchLength"
                    MyGraphic.EmbossStitchLength = CSng(e.ChangedItem.Value)
                Case "EmbossStitchEdges"
                    MyGraphic.EmbossStitchEdges = CBool(e.ChangedItem.Value)
                Case "DrawConnectionPaths"
                    MyGraphic.DrawConnectionPaths = CBool(e.ChangedItem.Value)
                Case "AutoMotif"
                    MyGraphic.MotifAuto = CBool(e.ChangedItem.Value)
                Case "AlternateColumns"
                    MyGraphic.AlternateColumns = CBool(e.ChangedItem.Value)
                Case "Gap"
                    MyGraphic.Gap = CSng(e.ChangedItem.Value)
                Case "MotifOffsetY"
                    MyGraphic.MotifOffsetY = CSng(e.ChangedItem.Value)
                Case "AddTrimAndStop"
                    MyGraphic.AddTrimAndStop = CBool(e.ChangedItem.Value)
                Case "EndPointSameOpposite"
                    MyGraphic.StartEndPoint = CStr(e.ChangedItem.Value)
                Case "UnderlayType"
                    MyGraphic.UnderlayType = CStr(e.ChangedItem.Value)
                Case "UnderlayOffset"
                    MyGraphic.UnderlayOffset = CInt(e.ChangedItem.Value)
                Case "UnderlaySpacing"
                    MyGraphic.UnderlaySpacing = CInt(e.ChangedItem.Value)
            End Select
            ' The grid is rebuilt from the edited object before the slot is written. The display
            ' therefore shows the clamps above, the MonogramText default and any change made by
            ' UpdateStitchType or ChangeAllColors. Toggling AddStitchesToLines, for instance,
            ' flips the AddStitchesType row's third and last arguments on this rebuild.
            UpdateDialog(CType(s, SettingsList.SettingsList), MyGraphic)
            ' Must use the same name-to-index pairs as the Select that loaded MyGraphic above. If
            ' one pair differed, an edit on one grid would be stored in another grid's slot.
            Select Case s.name 'Which grid: default, placement, cutline, tackdown or top stitches.
                Case "DefaultSettingsGrid"
                    StartUp.DefaultFileGraphicObject(0) = Copyclass(MyGraphic)
                Case "PlacementLineSettingsGrid"
                    StartUp.DefaultFileGraphicObject(1) = Copyclass(MyGraphic)
                Case "CutlineSettingsGrid"
                    StartUp.DefaultFileGraphicObject(2) = Copyclass(MyGraphic)
                Case "TackDownSettingsGrid"
                    StartUp.DefaultFileGraphicObject(3) = Copyclass(MyGraphic)
                Case "TopStitchesSettingsGrid"
                    StartUp.DefaultFileGraphicObject(4) = Copyclass(MyGraphic)
            End Select
        Catch ex As Exception
            MessageBox.Show("Exception:" & ex.ToString, "Update error:")
        End Try
    End Sub

    ''' <summary>
    ''' Resets slot 0 only; the four step slots and their grids are left as they were. The defaults
    ''' take the top form's current colour number and the colour GetColorFromIndex returns for it.
    ''' Unlike the other handlers, this one has no Try.
    ''' </summary>
    Private Sub SetToDefaultsButton_Click(sender As System.Object, e As System.EventArgs) Handles SetToDefaultsButton0.Click
        Dim MyGraphic As New GraphicOject
        MyGraphic = Copyclass(StartUp.DefaultFileGraphicObject(0))
        ' Called on the object before SetToDefaults runs, and the order is kept so that
        ' SetToDefaults works on an object whose non-serialised members have been set up.
        MyGraphic.InitializeNonSerialiableComponents()
        MyGraphic.SetToDefaults(StartUp.MyTopForm.CurrentColorNumber, GetColorFromIndex(StartUp.MyTopForm.CurrentColorNumber))
        ' The slot is written before the grid is rebuilt, so the grid shows what the slot now
        ' holds.
        StartUp.DefaultFileGraphicObject(0) = Copyclass(MyGraphic)
        UpdateDialog(DefaultSettingsGrid, MyGraphic)
    End Sub

    ''' <summary>
    ''' Nothing is committed on close, because each edit was already stored in its slot by the
    ''' change handler.
    ''' </summary>
    Private Sub OKButton_Click(sender As System.Object, e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Passes the chosen path to StartUp.GetDefaultsFile, then rebuilds every grid from its slot in
    ''' the same order as the Load handler. Cancelling the dialog leaves both the slots and the
    ''' grids unchanged.
    ''' </summary>
    Private Sub GetDefaultsFileFromButton_Click(sender As System.Object, e As System.EventArgs) Handles GetDefaultsFileFromButton.Click

        Dim MyOpenFileDialog As New OpenFileDialog
        MyOpenFileDialog.Title = "Select a defaults file to switch to"
        MyOpenFileDialog.Filter = "Defaults file (*.stich)|*.stich"
        ' The open and save dialogs both start in the common application data folder and list only
        ' .stich files.
        MyOpenFileDialog.InitialDirectory = StartUp.CommonApplicationDataFolderLocation

        Try
            If MyOpenFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' A failure in GetDefaultsFile or in any rebuild is shown in a message box. Grids
                ' that were not yet rebuilt keep their earlier rows.
                StartUp.GetDefaultsFile(MyOpenFileDialog.FileName)
                Dim MyGraphic As New GraphicOject
                MyGraphic = Copyclass(StartUp.DefaultFileGraphicObject(0))
                UpdateDialog(DefaultSettingsGrid, MyGraphic)
                MyGraphic = Copyclass(StartUp.DefaultFileGraphicObject(1))
                UpdateDialog(PlacementLineSettingsGrid, MyGraphic)
                MyGraphic = Copyclass(StartUp.DefaultFileGraphicObject(2))
                UpdateDialog(CutlineSettingsGrid, MyGraphic)
                MyGraphic = Copyclass(StartUp.DefaultFileGraphicObject(3))
                UpdateDialog(TackDownSettingsGrid, MyGraphic)
                MyGraphic = Copyclass(StartUp.DefaultFileGraphicObject(4))
                UpdateDialog(TopStitchesSettingsGrid, MyGraphic)
            End If

        Catch ex As Exception
            MessageBox.Show("Exception:" & ex.ToString, "Load error:")
        End Try
    End Sub

    ''' <summary>
    ''' Only the chosen path is passed to StartUp.SaveDefaultsFile, and no grid is read here. Grid
    ''' edits reach the slots only through the change handler. Cancelling does nothing.
    ''' </summary>
    Private Sub SaveDefaultsFileToButton_Click(sender As System.Object, e As System.EventArgs) Handles SaveDefaultsFileToButton.Click
        Dim MyOpenFileDialog As New SaveFileDialog
        MyOpenFileDialog.Title = "Select a defaults file to switch to"
        MyOpenFileDialog.Filter = "Defaults file (*.stich)|*.stich"
        MyOpenFileDialog.InitialDirectory = StartUp.CommonApplicationDataFolderLocation

        Try
            If MyOpenFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                StartUp.SaveDefaultsFile(MyOpenFileDialog.FileName)
            End If
        Catch ex As Exception
            MessageBox.Show("Exception:" & ex.ToString, "Load error:")
        End Try
    End Sub

    Private Sub HelpVideoButton_Click(sender As Object, e As EventArgs) Handles HelpVideoButton.Click
        ' The HelpVideoSelected flag is set on the top form before RunHelpVideo is called.
        ' RunHelpVideo receives this form's name as its key.
        StartUp.MyTopForm.HelpVideoSelected = True
        StartUp.MyTopForm.RunHelpVideo("DefaultsForm")
    End Sub
End Class
