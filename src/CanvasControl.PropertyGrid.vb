' Rebuilds the canvas's custom property grid so that it describes the first selected graphic
' object in MyGraphicObjects. Once a current document is confirmed, it calls GetSelectedDesignSize
' and UpdateObjectButtons, clears the grid, and copies thread colour descriptions 1 to 64 into a
' lookup array. It then walks the objects in list order and stops after the first one whose
' Selected is True. For that object it appends rows for every category in one fixed order,
' whatever the object's type, with a per-category Boolean as each row's last argument; choice
' lists, click handlers and values are mostly attached only when that Boolean is set. Each wired
' click editor also writes the object's index to the shared CurrentEditingGraphic field, and any
' exception is shown in a message box before the grid is refreshed with the rows added so far.
Imports EmbroideryWare
Imports SettingsList
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.IO
Imports System.Xml.Serialization
Imports System.Threading

Partial Public Class CanvasControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Rebuilds the property grid for the first selected graphic object. It clears every row, then
    ''' adds one category per stitch type. Each category's flag, ShowRows, is True only when the
    ''' object's TypeOfStichLine matches, so only the rows that apply to that type take the flag.
    ''' With no selection the grid is left empty and then refreshed.
    ''' </summary>
    Sub UpdatePropertyGrid()
        ' Everything below runs inside one Try, so a failure anywhere stops the rebuild at that
        ' point instead of reaching the caller. That covers the colour table copy, the file
        ' lookups and any single row assignment. Rows appended before the failure stay in the
        ' grid, and the Catch refreshes it.
        Try
            ' Starts at 0 and is only filled for the one selected object the loop handles, so it
            ' needs no reset between objects. Its only reader is the NumberOfStitches row.
            Dim PointCount As Integer
            ' With no current document there is no grid to fill. Exit Sub leaves the Try directly,
            ' so neither GetSelectedDesignSize nor the final Refresh runs in that case.
            If IsNothing(MyLocalCurrentDocument) Then Exit Sub
            ' Called on every rebuild that has a document, before the grid is touched and whether
            ' or not anything is selected.
            GetSelectedDesignSize()
            MyLocalCurrentDocument.MyPropertyGrid.ShowCustomProperties = True
            ' The grid is emptied on every call, so rows never accumulate across rebuilds. From
            ' here on rows are only appended, and their order in the grid is the order of the Add
            ' calls below.
            MyLocalCurrentDocument.MyPropertyGrid.Item.Clear()
            ' Declared with upper bound 64, so it has 65 slots, 0 to 64, and colour numbers 1 to
            ' 64 can index it directly. The whole array, slot 0 included, is later handed to
            ' CustomChoices as the Brother Color list.
            Dim PESThreadColorDescriptions(64) As String
            ' One flag is reused for every block of rows. Each category block reassigns it before
            ' its first Add, so a block's rows only see the value that block computed, except
            ' where a block narrows it further part way through.
            Dim ShowRows As Boolean
            ' Starts False and is only ever set True, in the Lettering block. It is never reset,
            ' which does no harm because one call handles a single object.
            Dim ReadOnly2 As Boolean
            ' Copies descriptions 1 to 64 from PESThreadColors. If that table has no entry 64, the
            ' exception is raised here, after the grid was cleared, so the Catch reports it and
            ' refreshes an empty grid.
            For i As Integer = 1 To 64
                PESThreadColorDescriptions(i) = PESThreadColors(i).Description
            Next

            ' UpdateObjectButtons is called before the selection is examined, so it runs even when
            ' no object is selected.
            UpdateObjectButtons()

            'Populate the PropertyGrid
            For i As Integer = 0 To MyGraphicObjects.Count - 1
                ' Objects are visited in list order, and i is the object's position in
                ' MyGraphicObjects. That same position is what CurrentEditingGraphic receives
                ' further down.
                Dim MyEmbGraphic As GraphicOject = MyGraphicObjects(i)
                ' Only the first selected object is shown. The Exit For at the end of this branch
                ' ends the loop, so with several objects selected the one with the lowest index
                ' wins and the rest are ignored.
                If MyEmbGraphic.Selected = True Then
                    'set graphic object properities
                    If MyEmbGraphic.TypeOfStichLine = "Cutwork" Then
                        ' For Cutwork the count is the sum of the children's points, and the
                        ' parent's own StichLinePoints are not counted. For example, children with
                        ' 40 and 25 points give 65, and no children give 0.
                        Dim EmbStitchLine As GraphicOject
                        For Each EmbStitchLine In MyEmbGraphic.ChildGraphic
                            ' Each child's StichLinePoints.Count is added in turn. A ChildGraphic
                            ' of Nothing makes the For Each throw, and the outer Catch reports it
                            ' before any row exists.
                            PointCount = PointCount + EmbStitchLine.StichLinePoints.Count
                        Next
                    Else
                        ' Every other type uses the object's own point count. That includes
                        ' Object, even though Object never shows the NumberOfStitches row.
                        PointCount = MyEmbGraphic.StichLinePoints.Count
                    End If

                    ' All rows below go to the current document's grid, in one fixed sequence of
                    ' categories that does not depend on the object's type. The type only decides
                    ' which flag each row receives.
                    With MyLocalCurrentDocument.MyPropertyGrid
                        ' The opening rows take their flag from ShowImage, inverted; these are
                        ' colour, misc, locking or linking, and the generic stitch rows. An object
                        ' drawn as an image gets False for all of them.
                        If MyEmbGraphic.ShowImage Then
                            ShowRows = False
                        Else
                            ShowRows = True
                        End If
                        ' The row starts with an empty value. When the flag is False it keeps that
                        ' empty value and gets no choice list.
                        .Item.Add("Brother Color", "", False, "Color", "Brother embroidery colors", ShowRows)
                        If ShowRows Then
                            ' .Item(.Item.Count - 1) addresses the row appended by the previous
                            ' Add, and the whole method relies on Add putting the new row last.
                            ' Inserting another Add between a row and its follow-up assignments
                            ' would make those assignments land on the wrong row.
                            .Item(.Item.Count - 1).Choices = New CustomChoices(PESThreadColorDescriptions, False)
                            ' ColorNumber indexes straight into the 1 to 64 table. Slot 0 is never
                            ' filled, so 0 gives a Nothing value. A number above 64 throws, and
                            ' the outer Catch then reports the error and refreshes the half built
                            ' grid.
                            .Item(.Item.Count - 1).Value = PESThreadColorDescriptions(MyEmbGraphic.ColorNumber)
                        End If

                        ' Passed True as the third argument, unlike the colour and misc rows
                        ' around it. It shows the object's Color value next to the Brother
                        ' description.
                        .Item.Add("System Color", MyEmbGraphic.Color, True, "Color", "Matching System Color", ShowRows)
                        ' Writes "" back into the object when Comments is Nothing, so opening the
                        ' grid changes the model as well as displaying it. LetterID and
                        ' LetteringText are normalised the same way further down.
                        If IsNothing(MyEmbGraphic.Comments) Then MyEmbGraphic.Comments = ""
                        .Item.Add("Comments", MyEmbGraphic.Comments, False, "Misc", "Put any comments for this graphic object here.", ShowRows)
                        ' The ID row shows IDText, passed straight from the object.
                        .Item.Add("ID", MyEmbGraphic.IDText, False, "Misc", "The ID determines where the graphic object is in the stitch order. Note: typing in a new number will move the graphic to that position.", ShowRows)
                        .Item.Add("GroupColors", MyEmbGraphic.GroupColors, False, "Misc", "If true the same colors will be grouped together.  This applies to this graphic as well as previous and following graphics that are set to GroupedColors", ShowRows)
                        .Item.Add("GroupApplique", MyEmbGraphic.GroupApplique, False, "Misc", "If true the same applique types will be grouped together.  This applies to this graphic as well as previous and following graphics that are set to GroupedApplique", ShowRows)
                        .Item.Add("AddTrimAndStop", MyEmbGraphic.AddTrimAndStop, False, "Misc", "Set to true to put a trim and stop at the end of this object.", ShowRows)
                        ' Added with the text "Auto". When the flag is set, the click handler is
                        ' attached and the value is replaced by the object's own EditJumpStitches,
                        ' so "Auto" only remains for image objects.
                        .Item.Add("EditJumpStitches", "Auto", False, "Misc", "Click to this to manually add anchor points for jump stitches.", ShowRows)
                        If ShowRows Then
                            ' CurrentEditingGraphic is shared state written wherever a click
                            ' editor is wired in this method, always with the same i. Its final
                            ' value is therefore the selected object's index whenever at least one
                            ' editor is wired. An image object whose type adds none of these
                            ' editors leaves the previous value in place.
                            CurrentEditingGraphic = i
                            ' AddressOf binds EditJumpStitches to the UICustomEventEditor.OnClick
                            ' delegate, so the handler must keep a signature that matches that
                            ' delegate.
                            .Item(.Item.Count - 1).OnClick = New UICustomEventEditor.OnClick(AddressOf EditJumpStitches)
                            .Item(.Item.Count - 1).Value = MyEmbGraphic.EditJumpStitches
                        End If
                        ' Objects of type Object get the two link rows in place of the three
                        ' locking rows; every other type gets the locking rows.
                        If MyEmbGraphic.TypeOfStichLine <> "Object" Then
                            .Item.Add("LockAtStart", MyEmbGraphic.LockAtStart, False, "Misc", "Set if a locking stitch will be placed at the start of this object.", ShowRows)
                            .Item.Add("LockAtEnd", MyEmbGraphic.LockAtEnd, False, "Misc", "Set if a locking stitch will be placed at the end of this object.", ShowRows)
                            .Item.Add("LockType", "", False, "Misc", "The type of lock applied", ShowRows)
                            If ShowRows Then
                                ' The lock type is picked from MyLockTypes, and the object's
                                ' current LockType becomes the shown value.
                                .Item(.Item.Count - 1).Choices = New CustomChoices(MyLockTypes, False)
                                .Item(.Item.Count - 1).Value = MyEmbGraphic.LockType
                            End If
                        Else
                            .Item.Add("LinkObjectToFileName", MyEmbGraphic.LinkObjectToFileName, False, "Object", "If true the object is linked to a file.", ShowRows)
                            ' The file name row starts empty. When the flag is set it becomes a
                            ' file name editor for opening .stich files, and then it takes the
                            ' stored LinkObjectFileName.
                            .Item.Add("LinkObjectFileName", "", False, "Object", "The file of the object", ShowRows)
                            If ShowRows Then
                                .Item(.Item.Count - 1).UseFileNameEditor = True
                                .Item(.Item.Count - 1).FileNameDialogType = UIFilenameEditor.FileDialogType.[Open]
                                .Item(.Item.Count - 1).FileNameFilter = "Stich files (*.stich)|*.stich"
                                .Item(.Item.Count - 1).Value = MyEmbGraphic.LinkObjectFileName
                                ' Points the open dialog at the folder of the currently linked
                                ' file. GetDirectoryInfo is given the file path, and its Parent is
                                ' the folder holding that file; for a path ending in
                                ' \Designs\rose.stich that is the Designs folder. Any failure,
                                ' such as a malformed path or a root path with no parent, is
                                ' swallowed and the InitialDirectory assignment is simply skipped.
                                Try
                                    ' An empty name skips the lookup entirely.
                                    If MyEmbGraphic.LinkObjectFileName <> "" Then
                                        Dim file As DirectoryInfo = My.Computer.FileSystem.GetDirectoryInfo(MyEmbGraphic.LinkObjectFileName)
                                        ' FullName gives that parent folder as an absolute path.
                                        .Item(.Item.Count - 1).InitialDirectory = file.Parent.FullName
                                    End If
                                Catch ex As Exception

                                End Try
                            End If
                        End If

                        ' Object types also skip the generic stitch rows, so they never show
                        ' Length, Type or NumberOfStitches.
                        If MyEmbGraphic.TypeOfStichLine <> "Object" Then
                            .Item.Add("Length", MyEmbGraphic.StichLength, False, "Stitches", "Length of Stitch in tenths of a millimeter", ShowRows)
                            .Item.Add("Type", "", False, "Stitches", "The type of a stitch: single, triple, satin, fill, lettering, ...", ShowRows)
                            If ShowRows Then
                                ' The Type row offers MyTypeOfStichLines and shows
                                ' TypeOfStichLine. That is the same string every category switch
                                ' below compares against.
                                .Item(.Item.Count - 1).Choices = New CustomChoices(MyTypeOfStichLines, False)
                                .Item(.Item.Count - 1).Value = MyEmbGraphic.TypeOfStichLine
                            End If
                            .Item.Add("AppliqueStep", "", False, "Stitches", "The applique step, if not an applique step set to TopStitches", ShowRows)
                            If ShowRows Then
                                ' The applique step is chosen from MyTypeOfAppliqueStep and shows
                                ' AppliqueStep.
                                .Item(.Item.Count - 1).Choices = New CustomChoices(MyTypeOfAppliqueStep, False)
                                .Item(.Item.Count - 1).Value = MyEmbGraphic.AppliqueStep
                            End If
                            ' PointCount is derived from the point lists, and this row gets True
                            ' as its third argument, as the System Color row does.
                            .Item.Add("NumberOfStitches", PointCount, True, "Stitches", "Number of Stitches in this object", ShowRows)
                            .Item.Add("Closed", MyEmbGraphic.Closed, False, "Stitches", "Closes the figure.", ShowRows)
                            .Item.Add("AddStitchesToLines", MyEmbGraphic.AddStitchesToLines, False, "Stitches", "Set if stitches will be added to lines longer than the stitch length.", ShowRows)
                            ' Only Satin objects get this row, and both its flags come from
                            ' AddStitchesToLines instead of ShowRows: the third argument is its
                            ' negation and the last is its value. So an image Satin with
                            ' AddStitchesToLines True passes True last while its neighbours pass
                            ' False. Because ShowRows is False there, its choices and value stay
                            ' unset.
                            If MyEmbGraphic.TypeOfStichLine = "Satin" Then
                                .Item.Add("AddStitchesType", "", Not MyEmbGraphic.AddStitchesToLines, "Stitches", "How the stitches are added to lines longer than the stitch length.", MyEmbGraphic.AddStitchesToLines)
                                If ShowRows Then
                                    .Item(.Item.Count - 1).Choices = New CustomChoices(MyTypeOfAddStitches, False)
                                    .Item(.Item.Count - 1).Value = MyEmbGraphic.AddStitchesToLinesType
                                End If
                                ' The split rows depend only on AddStitchesToLinesType being
                                ' "NumberOfSplits". AddStitchesToLines itself is not checked, so
                                ' they appear even when adding stitches is off.
                                If MyEmbGraphic.AddStitchesToLinesType = "NumberOfSplits" Then
                                    .Item.Add("NumberOfSplits", MyEmbGraphic.NumberOfSplits, False, "Stitches", "This is the number splits the long line will be split into.  For example a value of 1 is no split.", ShowRows)
                                    .Item.Add("NumberOfSplitsOffset", MyEmbGraphic.NumberOfSplitsOffset, False, "Stitches", "This is the offset from the normal split stitch point in one hundreds of percent segment length.  For example .2 is 20 percent.", ShowRows)
                                End If
                            End If
                            ' LineSatins reuses the AddStitchesType row with its own list,
                            ' MyTypeOfAddStitchesLineSatins, and shows RunningStitchLength under
                            ' the name MinLength.
                            If MyEmbGraphic.TypeOfStichLine = "LineSatins" Then
                                .Item.Add("MinLength", MyEmbGraphic.RunningStitchLength, False, "Stitches", "The Min Spacing Between Stitches in tenths of a millimeter", ShowRows)
                                .Item.Add("AddStitchesType", "", Not MyEmbGraphic.AddStitchesToLines, "Stitches", "How the stitches are added to lines longer than the stitch length.", MyEmbGraphic.AddStitchesToLines)
                                If ShowRows Then
                                    .Item(.Item.Count - 1).Choices = New CustomChoices(MyTypeOfAddStitchesLineSatins, False)
                                    .Item(.Item.Count - 1).Value = MyEmbGraphic.AddStitchesToLinesType
                                End If
                            End If
                        End If
                        'Stitch Pattern--------------------------------------
                        If MyEmbGraphic.TypeOfStichLine = "StitchPattern" Then
                            ' From here on ShowRows is recomputed at the start of every category
                            ' and overwrites the ShowImage value. Any row added below must sit
                            ' after the category switch it belongs to, or it picks up the previous
                            ' category's flag.
                            ShowRows = True
                        Else
                            ShowRows = False
                        End If
                        ' Every block from here to the Image category adds its rows for all object
                        ' types, and only the block matching TypeOfStichLine passes True. An image
                        ' object of type StitchPattern therefore gets True here while its opening
                        ' rows got False.
                        .Item.Add("DrawConnectionPaths", MyEmbGraphic.DrawConnectionPaths, False, "StitchPattern", "If set will draw path along the holes to connect each line.", ShowRows)
                        .Item.Add("FlipStitchPattern", MyEmbGraphic.FlipStitchPattern, False, "StitchPattern", "Flips the stitch pattern in the y direction.", ShowRows)
                        .Item.Add("PatternScaleYStart", MyEmbGraphic.PatternScaleY, False, "StitchPattern", "The Scale of the pattern applied in the Y at the start.", ShowRows)
                        .Item.Add("PatternScaleYEnd", MyEmbGraphic.PatternScaleYEnd, False, "StitchPattern", "The Scale of the pattern applied in Y at then end.", ShowRows)
                        .Item.Add("AutoScaleX", MyEmbGraphic.PatternAuto, False, "StitchPattern", "The X Scale of the pattern applied automatically.", ShowRows)
                        ' The four manual pattern rows also require PatternAuto to be False. For a
                        ' StitchPattern with PatternAuto True, AutoScaleX above passes True, while
                        ' PatternNumber, PatternOffset and both X scales pass False.
                        .Item.Add("PatternNumber", MyEmbGraphic.PatternCount, False, "StitchPattern", "The number of patterns applied.", ShowRows And Not MyEmbGraphic.PatternAuto)
                        .Item.Add("PatternOffset", MyEmbGraphic.PatternOffset, False, "StitchPattern", "The offset from starting position of patterns applied.", ShowRows And Not MyEmbGraphic.PatternAuto)
                        .Item.Add("PatternScaleXStart", MyEmbGraphic.PatternScale, False, "StitchPattern", "The Scale of the pattern applied in the X at the start.", ShowRows And Not MyEmbGraphic.PatternAuto)
                        .Item.Add("PatternScaleXEnd", MyEmbGraphic.PatternScaleXEnd, False, "StitchPattern", "The Scale of the pattern applied in the X at the end.", ShowRows And Not MyEmbGraphic.PatternAuto)

                        ' The pattern file row starts empty. Its click handler, EditStitchPattern,
                        ' is wired without writing CurrentEditingGraphic.
                        .Item.Add("PatternFilename", "", False, "StitchPattern", "The file of the stitch pattern.", ShowRows)
                        If ShowRows Then
                            .Item(.Item.Count - 1).OnClick = New UICustomEventEditor.OnClick(AddressOf EditStitchPattern)
                            .Item(.Item.Count - 1).Value = MyEmbGraphic.StitchPatternFilename
                        End If
                        'Cutwork Line --------------------------------------------
                        If MyEmbGraphic.TypeOfStichLine = "Cutwork" Then
                            ShowRows = True
                        Else
                            ShowRows = False
                        End If
                        ' The row is created with NumberOfCutters as its value. When the flag is
                        ' set, it is given MyTypeOfCutterTypes and the same value again.
                        .Item.Add("NumberOfCutters", MyEmbGraphic.NumberOfCutters, False, "Cutwork", "2 Needles Red and Yellow, 4 Needles Red, Yellow, Green, Blue", ShowRows)
                        If ShowRows Then
                            .Item(.Item.Count - 1).Choices = New CustomChoices(MyTypeOfCutterTypes, False)
                            .Item(.Item.Count - 1).Value = MyEmbGraphic.NumberOfCutters
                        End If
                        .Item.Add("CutLineLength", MyEmbGraphic.CutLineLength, False, "Cutwork", "The length of the cutline between securing tabs in tenth of a millimeter.", ShowRows)
                        ' TabSize is passed unchanged. Zero is a valid value that, per the row
                        ' text, turns the tabs off.
                        .Item.Add("TabSize", MyEmbGraphic.TabSize, False, "Cutwork", "The size of the securing tabs in tenths of a millimeter.  If set to zero no securing tabs will be used.", ShowRows)
                        .Item.Add("CutterSpacing", MyEmbGraphic.CutterSpacing, False, "Cutwork", "The spacing of the cuts by the cutwork needle in tenths of a millimeter.", ShowRows)
                        ' All eight EmbroideryFont rows are plain value rows; no choice list or
                        ' handler is attached to any of them.
                        If MyEmbGraphic.TypeOfStichLine = "EmbroideryFont" Then
                            ShowRows = True
                        Else
                            ShowRows = False
                        End If
                        ' LetterID is normalised to "" in the object before it becomes a row
                        ' value.
                        If IsNothing(MyEmbGraphic.LetterID) Then MyEmbGraphic.LetterID = ""
                        .Item.Add("LetterID", MyEmbGraphic.LetterID, False, "EmbroideryFont", "The keyboard letter that matches this letter", ShowRows)
                        .Item.Add("TextStartOffset", MyEmbGraphic.TextStartOffset, False, "EmbroideryFont", "The offset before the letter", ShowRows)
                        .Item.Add("TextEndOffset", MyEmbGraphic.TextEndOffset, False, "EmbroideryFont", "The offset after the letter", ShowRows)
                        .Item.Add("CanScaleLetters", MyEmbGraphic.CanScaleLetters, False, "EmbroideryFont", "Set to scale letters", ShowRows)
                        .Item.Add("AppliqueLetter", MyEmbGraphic.IsApplique, False, "EmbroideryFont", "These letters are designed to be appliqued.", ShowRows)
                        .Item.Add("OnlyScaleLettersUp", MyEmbGraphic.OnlyScaleLettersUp, False, "EmbroideryFont", "These letters are designed to be scale up only.", ShowRows)
                        .Item.Add("MultiColor", MyEmbGraphic.IsMultiColor, False, "EmbroideryFont", "If true this lettering set has multiple colors", ShowRows)
                        .Item.Add("EmbroiderySetCreater", MyEmbGraphic.EmbroiderySetCreater, False, "EmbroideryFont", "The user that modified this lettering set", ShowRows)
                        If MyEmbGraphic.TypeOfStichLine = "ObjectPattern" Then
                            ShowRows = True
                        Else
                            ShowRows = False
                        End If
                        ' This normalisation runs for every selected object, whatever its type.
                        ' The same checks in the Lettering and EnvelopeLettering blocks therefore
                        ' find a string already.
                        If IsNothing(MyEmbGraphic.LetteringText) Then MyEmbGraphic.LetteringText = ""
                        .Item.Add("FitToLine", MyEmbGraphic.FitToLine, False, "ObjectPattern", "The text is scaled to fit the length of the line", ShowRows)
                        .Item.Add("AddTrimsBetweenObjects", MyEmbGraphic.AddTrimsBetweenLetters, False, "ObjectPattern", "If set will put trims between objects.", ShowRows)
                        ' ObjectScale passes FitToLine as its third argument, so a pattern fitted
                        ' to the line gets True there and a free one gets False.
                        .Item.Add("ObjectScale", MyEmbGraphic.LetteringScale, MyEmbGraphic.FitToLine, "ObjectPattern", "The scale of the embroidery object.", ShowRows)
                        ' Only a TextSpacingAuto of exactly "Auto" gives False as the third
                        ' argument of the spacing row; any other value gives True.
                        If MyEmbGraphic.TextSpacingAuto = "Auto" Then
                            .Item.Add("ObjectSpacing", MyEmbGraphic.TextSpacingValue, False, "ObjectPattern", "The object spacing when auto is selected.", ShowRows)
                        Else
                            .Item.Add("ObjectSpacing", MyEmbGraphic.TextSpacingValue, True, "ObjectPattern", "The object spacing when auto is selected.", ShowRows)
                        End If
                        ' Starts as "Auto". When the flag is set it takes TextSpacingAuto, with
                        ' EditObjectSpacing as its click handler.
                        .Item.Add("SpacingAuto", "Auto", False, "ObjectPattern", "Click this to manually edit the objects spacing.", ShowRows)
                        If ShowRows Then
                            CurrentEditingGraphic = i
                            .Item(.Item.Count - 1).OnClick = New UICustomEventEditor.OnClick(AddressOf EditObjectSpacing)
                            .Item(.Item.Count - 1).Value = MyEmbGraphic.TextSpacingAuto
                        End If
                        ' ObjectPattern shares the ShapeLettersTypes list and the ShapeLettersType
                        ' property with the Lettering block.
                        .Item.Add("ShapeObjectsType", "", False, "ObjectPattern", "Different object shaping types.", ShowRows)
                        If ShowRows Then
                            .Item(.Item.Count - 1).Choices = New CustomChoices(ShapeLettersTypes, False)
                            .Item(.Item.Count - 1).Value = MyEmbGraphic.ShapeLettersType
                        End If


                        'Lettering Line --------------------------------------------
                        If MyEmbGraphic.TypeOfStichLine = "Lettering" Then
                            ShowRows = True
                        Else
                            ShowRows = False
                        End If
                        If IsNothing(MyEmbGraphic.LetteringText) Then MyEmbGraphic.LetteringText = ""
                        ' Here FitToLine's third argument is Not CanScaleLetters, so letters that
                        ' cannot scale get True.
                        .Item.Add("FitToLine", MyEmbGraphic.FitToLine, Not MyEmbGraphic.CanScaleLetters, "Lettering", "The text is scaled to fit the length of the line", ShowRows)
                        .Item.Add("AddTrimsBetweenLetters", MyEmbGraphic.AddTrimsBetweenLetters, False, "Lettering", "If set will put trims between letters.", ShowRows)
                        .Item.Add("AspectRatio", MyEmbGraphic.AspectRatio, False, "Lettering", "The ratio of the width to the height of the letters. 0.5 makes the width 1/2 the height, 2 makes the width double the height.", ShowRows)
                        ' ReadOnly2 becomes True when either condition holds. CanScaleLetters True
                        ' with FitToLine False leaves it False, so LetteringScale gets False.
                        ' CanScaleLetters False, or FitToLine True, makes it True.
                        If Not MyEmbGraphic.CanScaleLetters Then ReadOnly2 = True
                        If MyEmbGraphic.FitToLine Then ReadOnly2 = True
                        .Item.Add("LetteringScale", MyEmbGraphic.LetteringScale, ReadOnly2, "Lettering", "The scale of the embroidery lettering.", ShowRows)
                        .Item.Add("LetteringText", MyEmbGraphic.LetteringText, False, "Lettering", "The text of the lettering.", ShowRows)
                        ' Same rule as ObjectSpacing above: only exactly "Auto" gives False as the
                        ' third argument.
                        If MyEmbGraphic.TextSpacingAuto = "Auto" Then
                            .Item.Add("LetteringSpacing", MyEmbGraphic.TextSpacingValue, False, "Lettering", "The letter spacing when auto is selected.", ShowRows)
                        Else
                            .Item.Add("LetteringSpacing", MyEmbGraphic.TextSpacingValue, True, "Lettering", "The letter spacing when auto is selected.", ShowRows)
                        End If
                        .Item.Add("SpacingAuto", "Auto", False, "Lettering", "Click this to manually edit the text spacing.", ShowRows)
                        If ShowRows Then
                            ' As in every click editor, the index is stored just before the
                            ' handler is attached; here the handler is EditTextSpacing.
                            CurrentEditingGraphic = i
                            .Item(.Item.Count - 1).OnClick = New UICustomEventEditor.OnClick(AddressOf EditTextSpacing)
                            .Item(.Item.Count - 1).Value = MyEmbGraphic.TextSpacingAuto
                        End If
                        ' EditLetteringFileName handles clicks on the lettering file row, and the
                        ' value shown is LetteringFilename.
                        .Item.Add("LetteringFilename", "", False, "Lettering", "The file of the embroidery lettering", ShowRows)
                        If ShowRows Then
                            .Item(.Item.Count - 1).OnClick = New UICustomEventEditor.OnClick(AddressOf EditLetteringFileName)
                            .Item(.Item.Count - 1).Value = MyEmbGraphic.LetteringFilename
                        End If


                        .Item.Add("ShapeLettersType", "", False, "Lettering", "Different letter shaping types.", ShowRows)
                        If ShowRows Then
                            .Item(.Item.Count - 1).Choices = New CustomChoices(ShapeLettersTypes, False)
                            .Item(.Item.Count - 1).Value = MyEmbGraphic.ShapeLettersType
                        End If
                        ' Lettering and EnvelopeLettering use MyTypeOFeatherEdgeTypes2, while
                        ' Satin and LineSatins use MyTypeOFeatherEdgeTypes.
                        .Item.Add("EdgeOffsetType", "", False, "Lettering", "Different satin edge treatments.", ShowRows)
                        If ShowRows Then
                            .Item(.Item.Count - 1).Choices = New CustomChoices(MyTypeOFeatherEdgeTypes2, False)
                            .Item(.Item.Count - 1).Value = MyEmbGraphic.FeatherEdgeType
                        End If
                        ' This row shows PatternScaleY, the same property that the StitchPattern
                        ' and MotifFill blocks expose under this name.
                        .Item.Add("PatternScaleYStart", MyEmbGraphic.PatternScaleY, False, "Lettering", "Scale of lettering pattern", ShowRows)
                        .Item.Add("EdgeOffsetOutside", MyEmbGraphic.FeatherOutside, False, "Lettering", "Percentage of feature 1 = 100%", ShowRows)
                        .Item.Add("EdgeOffsetInside", MyEmbGraphic.FeatherInside, False, "Lettering", "Percentage of feature 1 = 100%", ShowRows)
                        .Item.Add("SatinSpacing", MyEmbGraphic.SatinSpacing, False, "Lettering", "Spacing Between Stitches in tenths of a millimeter", ShowRows)
                        .Item.Add("RunningStitchLength", MyEmbGraphic.RunningStitchLength, False, "Lettering", "Spacing Between Stitches in tenths of a millimeter", ShowRows)

                        ' The Edit Colors row only exists for multi-colour lettering. The inner
                        ' check on ShowRows is then always True.
                        If ShowRows And MyEmbGraphic.IsMultiColor Then
                            ' Edit Colors opens LetteringColorSelection on click. Its value is
                            ' fixed prompt text, not an object property.
                            .Item.Add("Edit Colors", "", False, "Lettering", "The click to open color selection dialog.", ShowRows)
                            If ShowRows Then
                                .Item(.Item.Count - 1).OnClick = New UICustomEventEditor.OnClick(AddressOf LetteringColorSelection)
                                .Item(.Item.Count - 1).Value = "Click to edit colors"
                            End If
                        End If
                        ' The applique step rows are only added for Lettering objects. Their last
                        ' argument is IsApplique, not ShowRows.
                        If ShowRows Then
                            ' ShowAppliqueRows mirrors IsApplique. A lettering that is not
                            ' applique still gets the five applique rows, but with False.
                            Dim ShowAppliqueRows As Boolean
                            If MyEmbGraphic.IsApplique Then
                                ShowAppliqueRows = True
                            Else
                                ShowAppliqueRows = False
                            End If
                            .Item.Add("1 Placement", MyEmbGraphic.UsePlacementLine, False, "Lettering", "If set to true the placement line will be stitched.", ShowAppliqueRows)
                            .Item.Add("2 CuttingLine", MyEmbGraphic.UseCuttingLine, False, "Lettering", "If set to true the cutting line will be stitched.", ShowAppliqueRows)
                            .Item.Add("3 Tackdown", MyEmbGraphic.UseTackdown, False, "Lettering", "If set to true the tackdown line will be sticthed.", ShowAppliqueRows)
                            .Item.Add("4 TopStitch", MyEmbGraphic.UseTopStitch, False, "Lettering", "If set to true the Top Stitch will be sticthed.", ShowAppliqueRows)
                            .Item.Add("AppliqueSatinWidth", MyEmbGraphic.AppliqueSatinWidth, False, "Lettering", "The width of the satin in the applique letter.", ShowAppliqueRows)
                        End If

                        ' This block is evaluated for every selected object, not only lettering.
                        ' When the children can or do have underlay, these rows are added even for
                        ' other types, with ShowRows False.
                        If CanLetteringHaveUnderlay(MyEmbGraphic.ChildGraphic) Or DoesLetteringHaveUnderlay(MyEmbGraphic.ChildGraphic) Then
                            ' The enclosing test uses Or, so both CanLetteringHaveUnderlay and
                            ' DoesLetteringHaveUnderlay run on the children for every selected
                            ' object. The lettering list MyLetteringUnderLayType is used here, not
                            ' the satin list MyUnderLayType.
                            .Item.Add("UnderlayType", "", False, "Lettering", "None is no underlay, single is single underlay, Zigzag is a zigzag underlay.", ShowRows)
                            If ShowRows Then
                                .Item(.Item.Count - 1).Choices = New CustomChoices(MyLetteringUnderLayType, False)
                                .Item(.Item.Count - 1).Value = MyEmbGraphic.UnderlayType
                            End If
                            ' Offset and spacing also need an UnderlayType other than "None". A
                            ' lettering with UnderlayType "None" passes True for the type row and
                            ' False for these two.
                            .Item.Add("UnderlayOffset", MyEmbGraphic.UnderlayOffset, False, "Lettering", "Offset from graphic edge in tenths of a millimeter", ShowRows And MyEmbGraphic.UnderlayType <> "None")
                            .Item.Add("UnderlaySpacing", MyEmbGraphic.UnderlaySpacing, False, "Lettering", "Spacing of underlay in tenths of a millimeter", ShowRows And MyEmbGraphic.UnderlayType <> "None")
                        End If


                        ' AndAlso skips CheckIfNewLetteringTypeOrHasSatinFill entirely unless the
                        ' flag is set, so here it is only called for Lettering objects.
                        If ShowRows AndAlso CheckIfNewLetteringTypeOrHasSatinFill(MyEmbGraphic) Then
                            .Item.Add("FillFilename", "", False, "Lettering", "The file Of the repeating pattern", ShowRows)
                            If ShowRows Then
                                .Item(.Item.Count - 1).OnClick = New UICustomEventEditor.OnClick(AddressOf EditFillFileName)
                                .Item(.Item.Count - 1).Value = MyEmbGraphic.Filename
                            End If
                            ' With SatinManual True, the inside and outside widths pass False even
                            ' for a Lettering object, while DisableCornerShortStitching still
                            ' passes the plain flag.
                            .Item.Add("SatinWidthInside", MyEmbGraphic.SatinWidthInside, False, "Lettering", "Width of Inside Satin Border in tenths of a millimeters", Not MyEmbGraphic.SatinManual And ShowRows)
                            .Item.Add("SatinWidthOutside", MyEmbGraphic.SatinWidthOutside, False, "Lettering", "Width of Outside Satin Border in tenths of a millimeters", Not MyEmbGraphic.SatinManual And ShowRows)
                            .Item.Add("DisableCornerShortStitching", MyEmbGraphic.DisableCornerShortStitching, False, "Lettering", "Set to true to turn off short stiching inside tight corners.  Caution: thread mounding or bunching will occur.", ShowRows)
                        End If
                        'Envelope Lettering Line --------------------------------------------
                        If MyEmbGraphic.TypeOfStichLine = "EnvelopeLettering" Then
                            ShowRows = True
                        Else
                            ShowRows = False
                        End If
                        If IsNothing(MyEmbGraphic.LetteringText) Then MyEmbGraphic.LetteringText = ""
                        ' EnvelopeLettering repeats most Lettering rows in its own category,
                        ' without FitToLine, AspectRatio, LetteringScale or ShapeLettersType. Its
                        ' spacing and file rows have their own handlers.
                        .Item.Add("AddTrimsBetweenLetters", MyEmbGraphic.AddTrimsBetweenLetters, False, "EnvelopeLettering", "If set will put trims between letters.", ShowRows)
                        .Item.Add("LetteringText", MyEmbGraphic.LetteringText, False, "EnvelopeLettering", "The text of the lettering.", ShowRows)
                        If MyEmbGraphic.TextSpacingAuto = "Auto" Then
                            .Item.Add("LetteringSpacing", MyEmbGraphic.TextSpacingValue, False, "EnvelopeLettering", "The letter spacing when auto is selected.", ShowRows)
                        Else
                            .Item.Add("LetteringSpacing", MyEmbGraphic.TextSpacingValue, True, "EnvelopeLettering", "The letter spacing when auto is selected.", ShowRows)
                        End If
                        .Item.Add("SpacingAuto", "Auto", False, "EnvelopeLettering", "Click this to manually edit the text spacing.", ShowRows)
                        If ShowRows Then
                            ' The index is stored before the handler is attached;
                            ' EditEnvelopeTextSpacing takes the place of EditTextSpacing here.
                            CurrentEditingGraphic = i
                            .Item(.Item.Count - 1).OnClick = New UICustomEventEditor.OnClick(AddressOf EditEnvelopeTextSpacing)
                            .Item(.Item.Count - 1).Value = MyEmbGraphic.TextSpacingAuto
                        End If
                        .Item.Add("LetteringFilename", "", False, "EnvelopeLettering", "The file of the embroidery lettering", ShowRows)
                        If ShowRows Then
                            ' EditEnvelopeLetteringFileName takes the place of
                            ' EditLetteringFileName for the envelope file row.
                            .Item(.Item.Count - 1).OnClick = New UICustomEventEditor.OnClick(AddressOf EditEnvelopeLetteringFileName)
                            .Item(.Item.Count - 1).Value = MyEmbGraphic.LetteringFilename
                        End If

                        .Item.Add("EdgeOffsetType", "", False, "EnvelopeLettering", "Different satin edge treatments.", ShowRows)
                        If ShowRows Then
                            .Item(.Item.Count - 1).Choices = New CustomChoices(MyTypeOFeatherEdgeTypes2, False)
                            .Item(.Item.Count - 1).Value = MyEmbGraphic.FeatherEdgeType
                        End If
                        .Item.Add("PatternScaleYStart", MyEmbGraphic.PatternScaleY, False, "EnvelopeLettering", "Scale of lettering pattern", ShowRows)
                        .Item.Add("EdgeOffsetOutside", MyEmbGraphic.FeatherOutside, False, "EnvelopeLettering", "Percentage of feature 1 = 100%", ShowRows)
                        .Item.Add("EdgeOffsetInside", MyEmbGraphic.FeatherInside, False, "EnvelopeLettering", "Percentage of feature 1 = 100%", ShowRows)
                        .Item.Add("SatinSpacing", MyEmbGraphic.SatinSpacing, False, "EnvelopeLettering", "Spacing Between Stitches in tenths of a millimeter", ShowRows)
                        .Item.Add("RunningStitchLength", MyEmbGraphic.RunningStitchLength, False, "EnvelopeLettering", "Spacing Between Stitches in tenths of a millimeter", ShowRows)

                        ' Same guard as the Lettering block: Edit Colors only exists for multi
                        ' colour envelope lettering.
                        If ShowRows And MyEmbGraphic.IsMultiColor Then
                            .Item.Add("Edit Colors", "", False, "EnvelopeLettering", "The click to open color selection dialog.", ShowRows)
                            If ShowRows Then
                                .Item(.Item.Count - 1).OnClick = New UICustomEventEditor.OnClick(AddressOf LetteringColorSelection)
                                .Item(.Item.Count - 1).Value = "Click to edit colors"
                            End If
                        End If
                        ' Envelope applique rows follow the Lettering pattern: they are added only
                        ' for EnvelopeLettering objects and flagged by IsApplique.
                        If ShowRows Then
                            Dim ShowAppliqueRows As Boolean
                            If MyEmbGraphic.IsApplique Then
                                ShowAppliqueRows = True
                            Else
                                ShowAppliqueRows = False
                            End If
                            .Item.Add("1 Placement", MyEmbGraphic.UsePlacementLine, False, "EnvelopeLettering", "If set to true the placement line will be stitched.", ShowAppliqueRows)
                            .Item.Add("2 CuttingLine", MyEmbGraphic.UseCuttingLine, False, "EnvelopeLettering", "If set to true the cutting line will be stitched.", ShowAppliqueRows)
                            .Item.Add("3 Tackdown", MyEmbGraphic.UseTackdown, False, "EnvelopeLettering", "If set to true the tackdown line will be sticthed.", ShowAppliqueRows)
                            .Item.Add("4 TopStitch", MyEmbGraphic.UseTopStitch, False, "EnvelopeLettering", "If set to true the Top Stitch will be sticthed.", ShowAppliqueRows)
                            .Item.Add("AppliqueSatinWidth", MyEmbGraphic.AppliqueSatinWidth, False, "EnvelopeLettering", "The width of the satin in the applique letter.", ShowAppliqueRows)
                        End If
                        If CanLetteringHaveUnderlay(MyEmbGraphic.ChildGraphic) Or DoesLetteringHaveUnderlay(MyEmbGraphic.ChildGraphic) Then
                            ' These underlay rows are filed under the Lettering category but carry
                            ' the EnvelopeLettering flag. When the children qualify, the Lettering
                            ' category therefore holds two sets of underlay rows, and only this
                            ' second set is True for an envelope lettering object.
                            .Item.Add("UnderlayType", "", False, "Lettering", "None is no underlay, single is single underlay, Zigzag is a zigzag underlay.", ShowRows)
                            If ShowRows Then
                                .Item(.Item.Count - 1).Choices = New CustomChoices(MyLetteringUnderLayType, False)
                                .Item(.Item.Count - 1).Value = MyEmbGraphic.UnderlayType
                            End If
                            .Item.Add("UnderlayOffset", MyEmbGraphic.UnderlayOffset, False, "Lettering", "Offset from graphic edge in tenths of a millimeter", ShowRows And MyEmbGraphic.UnderlayType <> "None")
                            .Item.Add("UnderlaySpacing", MyEmbGraphic.UnderlaySpacing, False, "Lettering", "Spacing of underlay in tenths of a millimeter", ShowRows And MyEmbGraphic.UnderlayType <> "None")
                        End If
                        ' As above, the fill check only runs when the object is EnvelopeLettering.
                        If ShowRows AndAlso CheckIfNewLetteringTypeOrHasSatinFill(MyEmbGraphic) Then
                            .Item.Add("FillFilename", "", False, "EnvelopeLettering", "The file Of the repeating pattern", ShowRows)
                            If ShowRows Then
                                .Item(.Item.Count - 1).OnClick = New UICustomEventEditor.OnClick(AddressOf EditFillFileName)
                                .Item(.Item.Count - 1).Value = MyEmbGraphic.Filename
                            End If
                            .Item.Add("SatinWidthInside", MyEmbGraphic.SatinWidthInside, False, "EnvelopeLettering", "Width of Inside Satin Border in tenths of a millimeters", Not MyEmbGraphic.SatinManual And ShowRows)
                            .Item.Add("SatinWidthOutside", MyEmbGraphic.SatinWidthOutside, False, "EnvelopeLettering", "Width of Outside Satin Border in tenths of a millimeters", Not MyEmbGraphic.SatinManual And ShowRows)
                            .Item.Add("DisableCornerShortStitching", MyEmbGraphic.DisableCornerShortStitching, False, "EnvelopeLettering", "Set to true to turn off short stiching inside tight corners.  Caution: thread mounding or bunching will occur.", ShowRows)
                        End If

                        ' Satin is the longest block. It mixes rows that depend only on the flag
                        ' with rows that appear only for particular edge types, manual mode or
                        ' add-stitches types.
                        If MyEmbGraphic.TypeOfStichLine = "Satin" Then
                            ShowRows = True
                        Else
                            ShowRows = False
                        End If
                        .Item.Add("DisableCornerShortStitching", MyEmbGraphic.DisableCornerShortStitching, False, "Satin", "Set to true to turn off short stiching inside tight corners.  Caution: thread mounding or bunching will occur.", ShowRows)
                        .Item.Add("CurveCloseness", MyEmbGraphic.CurveCloseness, False, "Satin", "Increasing makes curve fit lines coarser", ShowRows)
                        ' Both width rows again require SatinManual to be False.
                        .Item.Add("SatinWidthInside", MyEmbGraphic.SatinWidthInside, False, "Satin", "Width of Inside Satin Border in tenths of a millimeters", Not MyEmbGraphic.SatinManual And ShowRows)
                        .Item.Add("SatinWidthOutside", MyEmbGraphic.SatinWidthOutside, False, "Satin", "Width of Outside Satin Border in tenths of a millimeters", Not MyEmbGraphic.SatinManual And ShowRows)
                        .Item.Add("SatinSpacing", MyEmbGraphic.SatinSpacing, False, "Satin", "Spacing Between Stitches in tenths of a millimeter", ShowRows)
                        .Item.Add("ClampTolerance", MyEmbGraphic.ClampTolerance, False, "Satin", "Offset percentage where point blunting will occur. The default is 2.", ShowRows)
                        .Item.Add("DrawConnectionPaths", MyEmbGraphic.DrawConnectionPaths, False, "Satin", "If set will draw path along the holes to connect each line.", ShowRows)
                        .Item.Add("SatinEditType", "", False, "Satin", "Line, offsets line segments, curve, offsets original curve.", ShowRows)
                        If ShowRows Then
                            .Item(.Item.Count - 1).Choices = New CustomChoices(MyTypeOfSatinEditTypes, False)
                            .Item(.Item.Count - 1).Value = MyEmbGraphic.SatinEditType
                        End If
                        ' StartCap and EndCap are added only when the satin is not manual. At this
                        ' point .Item(.Item.Count - 1) is still the SatinEditType row, because no
                        ' row has been added since.
                        If Not MyEmbGraphic.SatinManual Then
                            If ShowRows Then
                                .Item(.Item.Count - 1).Choices = New CustomChoices(MyTypeOfSatinEditTypes, False)
                                .Item(.Item.Count - 1).Value = MyEmbGraphic.SatinEditType
                            End If
                            .Item.Add("StartCap", "", False, "Satin", "The type of start for this satin, ball, point etc...", ShowRows)
                            If ShowRows Then
                                ' Start and end caps share the MyTypeOfCaps list.
                                .Item(.Item.Count - 1).Choices = New CustomChoices(MyTypeOfCaps, False)
                                .Item(.Item.Count - 1).Value = MyEmbGraphic.StartCap
                            End If
                            .Item.Add("EndCap", "", False, "Satin", "The type of end for this satin, ball, point etc...", ShowRows)
                            If ShowRows Then
                                .Item(.Item.Count - 1).Choices = New CustomChoices(MyTypeOfCaps, False)
                                .Item(.Item.Count - 1).Value = MyEmbGraphic.EndCap
                            End If
                        End If
                        ' EmbossSettings is added for every Satin regardless of its children,
                        ' whereas the Fill category's EmbossSettings row needs an emboss child.
                        ' Its placeholder "Auto" is replaced by an empty value when the flag is
                        ' set.
                        .Item.Add("EmbossSettings", "Auto", False, "Satin", "Click this to edit the emboss items settings.", ShowRows)
                        If ShowRows Then
                            CurrentEditingGraphic = i
                            .Item(.Item.Count - 1).OnClick = New UICustomEventEditor.OnClick(AddressOf EditEmbossSettings)
                            .Item(.Item.Count - 1).Value = ""
                        End If
                        .Item.Add("SatinLinesStitchType", "", False, "Satin", "Choose single, double, triple or quad.", ShowRows)
                        If ShowRows Then
                            .Item(.Item.Count - 1).Choices = New CustomChoices(MySatinLinesStitchType, False)
                            .Item(.Item.Count - 1).Value = MyEmbGraphic.SatinLinesStitchType
                        End If
                        .Item.Add("SatinShape", "", False, "Satin", "Different types of satins, satin, zigzag, squarewave...", ShowRows)
                        If ShowRows Then
                            .Item(.Item.Count - 1).Choices = New CustomChoices(MySatinShapes, False)
                            .Item(.Item.Count - 1).Value = MyEmbGraphic.SatinShape
                        End If
                        .Item.Add("EdgeOffsetType", "", False, "Satin", "Different satin edge treatments.", ShowRows)
                        If ShowRows Then
                            .Item(.Item.Count - 1).Choices = New CustomChoices(MyTypeOFeatherEdgeTypes, False)
                            .Item(.Item.Count - 1).Value = MyEmbGraphic.FeatherEdgeType
                        End If
                        .Item.Add("EdgeOffsetOutside", MyEmbGraphic.FeatherOutside, False, "Satin", "Percentage of feature 1 = 100%", ShowRows)
                        .Item.Add("EdgeOffsetInside", MyEmbGraphic.FeatherInside, False, "Satin", "Percentage of feature 1 = 100%", ShowRows)
                        ' Manual shows SatinManual, the same value that gates the width rows and
                        ' the caps above.
                        .Item.Add("Manual", MyEmbGraphic.SatinManual, False, "Satin", "If set to true you can manually edit the satin width points.", ShowRows)
                        ' EndPointSameOpposite offers MyStartEndPointType and shows StartEndPoint.
                        .Item.Add("EndPointSameOpposite", "", False, "Satin", "Same will start and end at the same end of the satin, Opposite will start at one end and stop at the opposite end of the satin.", ShowRows)
                        If ShowRows Then
                            .Item(.Item.Count - 1).Choices = New CustomChoices(MyStartEndPointType, False)
                            .Item(.Item.Count - 1).Value = MyEmbGraphic.StartEndPoint
                        End If
                        ' Satin underlay uses MyUnderLayType, and unlike the lettering underlay
                        ' rows it is added whatever the children hold.
                        .Item.Add("UnderlayType", "", False, "Satin", "None is no underlay, single is single underlay, Zigzag is a zigzag underlay.", ShowRows)
                        If ShowRows Then
                            .Item(.Item.Count - 1).Choices = New CustomChoices(MyUnderLayType, False)
                            .Item(.Item.Count - 1).Value = MyEmbGraphic.UnderlayType
                        End If
                        .Item.Add("UnderlayOffset", MyEmbGraphic.UnderlayOffset, False, "Satin", "Offset from graphic edge in tenths of a millimeter", ShowRows And MyEmbGraphic.UnderlayType <> "None")
                        .Item.Add("UnderlaySpacing", MyEmbGraphic.UnderlaySpacing, False, "Satin", "Spacing of underlay in tenths of a millimeter", ShowRows And MyEmbGraphic.UnderlayType <> "None")
                        ' Edge pattern rows appear only for the pattern edge types. The row's
                        ' handler and value are assigned whether or not ShowRows is set.
                        If MyEmbGraphic.FeatherEdgeType = "PatternOffset" Or MyEmbGraphic.FeatherEdgeType = "PatternScale" Then
                            .Item.Add("EdgePatternFilename", "", False, "Satin", "The file of the edge pattern.", ShowRows)
                            .Item(.Item.Count - 1).OnClick = New UICustomEventEditor.OnClick(AddressOf EditEdgePattern)
                            .Item(.Item.Count - 1).Value = MyEmbGraphic.EdgePatternFilename
                            ' EdgePatternLengthScale belongs to the same condition and passes the
                            ' plain flag.
                            .Item.Add("EdgePatternLengthScale", MyEmbGraphic.EdgePatternLengthScale, False, "Satin", "The scale of the edge pattern along it's length.", ShowRows)
                        End If
                        ' These rows depend on AddStitchesToLinesType, not on the object's type.
                        ' Any object whose value is "FillPattern" or "FillPatternWithGuideCurve"
                        ' gets them under Satin, with True only for Satin objects.
                        If MyEmbGraphic.AddStitchesToLinesType = "FillPattern" Or MyEmbGraphic.AddStitchesToLinesType = "FillPatternWithGuideCurve" Then
                            .Item.Add("FillPatternIncX", MyEmbGraphic.PatternIncX, False, "Satin", "The scale Of the pattern larger numbers make it smaller In x", ShowRows)
                            .Item.Add("FillPatternIncY", MyEmbGraphic.PatternIncY, False, "Satin", "The scale Of the pattern larger numbers make it smaller In y", ShowRows)
                            .Item.Add("FillOffsetX", MyEmbGraphic.FillOffsetX, False, "Satin", "The starting position of the fill in the X.  Increasing numbers will move the position to the left.", ShowRows)
                            .Item.Add("FillOffsetY", MyEmbGraphic.FillOffsetY, False, "Satin", "The starting position of the fill in the Y.  Increasing numbers will move the position to the up.", ShowRows)
                            .Item.Add("FillFilename", "", False, "Satin", "The file Of the repeating pattern", ShowRows)
                            If ShowRows Then
                                .Item(.Item.Count - 1).OnClick = New UICustomEventEditor.OnClick(AddressOf EditFillFileName)
                                .Item(.Item.Count - 1).Value = MyEmbGraphic.Filename
                            End If
                        End If
                        ' Defined points editing is reached through EditEdgePatternPoints, and
                        ' only for the two DefinedPoints edge types. The value is fixed prompt
                        ' text.
                        If MyEmbGraphic.FeatherEdgeType = "DefinedPointsOffset" Or MyEmbGraphic.FeatherEdgeType = "DefinedPointsScale" Then
                            .Item.Add("DefinedPointsList", "", False, "Satin", "The click to open defined points dialog.", ShowRows)
                            If ShowRows Then
                                .Item(.Item.Count - 1).OnClick = New UICustomEventEditor.OnClick(AddressOf EditEdgePatternPoints)
                                .Item(.Item.Count - 1).Value = "Click to edit points"
                            End If
                        End If

                        ' LineSatins reuses many Satin row names under its own category. It has no
                        ' caps, emboss or underlay rows.
                        If MyEmbGraphic.TypeOfStichLine = "LineSatins" Then
                            ShowRows = True
                        Else
                            ShowRows = False
                        End If
                        .Item.Add("CurveCloseness", MyEmbGraphic.CurveCloseness, False, "LineSatins", "Increasing makes curve fit lines coarser", ShowRows)
                        .Item.Add("SatinWidthInside", MyEmbGraphic.SatinWidthInside, False, "LineSatins", "Width of Inside Satin Border in tenths of a millimeters", Not MyEmbGraphic.SatinManual And ShowRows)
                        .Item.Add("SatinWidthOutside", MyEmbGraphic.SatinWidthOutside, False, "LineSatins", "Width of Outside Satin Border in tenths of a millimeters", Not MyEmbGraphic.SatinManual And ShowRows)
                        .Item.Add("SoftFillEdge", MyEmbGraphic.SoftFillEdge, False, "LineSatins", "If True one one point Is at the End Of every two stitch rows.", ShowRows)
                        .Item.Add("ClampTolerance", MyEmbGraphic.ClampTolerance, False, "LineSatins", "Offset percentage where point blunting will occur. The default is 2.", ShowRows)
                        .Item.Add("DrawConnectionPaths", MyEmbGraphic.DrawConnectionPaths, False, "LineSatins", "If set will draw path along the holes to connect each line.", ShowRows)
                        .Item.Add("SatinEditType", "", False, "LineSatins", "Line, offsets line segments, curve, offsets original curve.", ShowRows)
                        If ShowRows Then
                            .Item(.Item.Count - 1).Choices = New CustomChoices(MyTypeOfSatinEditTypes, False)
                            .Item(.Item.Count - 1).Value = MyEmbGraphic.SatinEditType
                        End If
                        .Item.Add("EdgeOffsetType", "", False, "LineSatins", "Different satin edge treatments.", ShowRows)
                        If ShowRows Then
                            .Item(.Item.Count - 1).Choices = New CustomChoices(MyTypeOFeatherEdgeTypes, False)
                            .Item(.Item.Count - 1).Value = MyEmbGraphic.FeatherEdgeType
                        End If
                        .Item.Add("SatinLinesStitchType", "", False, "LineSatins", "Choose single, double, triple or quad.", ShowRows)
                        If ShowRows Then
                            .Item(.Item.Count - 1).Choices = New CustomChoices(MySatinLinesStitchType, False)
                            .Item(.Item.Count - 1).Value = MyEmbGraphic.SatinLinesStitchType
                        End If
                        ' NumberOfLines shows NumberOfLinesInLineColumn; StringArt exposes the
                        ' same property under the same name.
                        .Item.Add("NumberOfLines", MyEmbGraphic.NumberOfLinesInLineColumn, False, "LineSatins", "Number of lines in the line column.", ShowRows)
                        .Item.Add("EdgeOffsetOutside", MyEmbGraphic.FeatherOutside, False, "LineSatins", "Percentage of feature 1 = 100%", ShowRows)
                        .Item.Add("EdgeOffsetInside", MyEmbGraphic.FeatherInside, False, "LineSatins", "Percentage of feature 1 = 100%", ShowRows)
                        .Item.Add("Manual", MyEmbGraphic.SatinManual, False, "LineSatins", "If set to true you can manually edit the satin width points.", ShowRows)
                        ' As in Satin, the edge pattern handler and value are assigned without
                        ' checking the flag.
                        If MyEmbGraphic.FeatherEdgeType = "PatternOffset" Or MyEmbGraphic.FeatherEdgeType = "PatternScale" Then
                            .Item.Add("EdgePatternFilename", "", False, "LineSatins", "The file of the edge pattern.", ShowRows)
                            .Item(.Item.Count - 1).OnClick = New UICustomEventEditor.OnClick(AddressOf EditEdgePattern)
                            .Item(.Item.Count - 1).Value = MyEmbGraphic.EdgePatternFilename
                            .Item.Add("EdgePatternLengthScale", MyEmbGraphic.EdgePatternLengthScale, False, "LineSatins", "The scale of the edge pattern along it's length.", ShowRows)
                        End If

                        If MyEmbGraphic.TypeOfStichLine = "StringArt" Then
                            ShowRows = True
                        Else
                            ShowRows = False
                        End If
                        .Item.Add("StringArtType", "", False, "StringArt", "The type of string art.", ShowRows)
                        If ShowRows Then
                            .Item(.Item.Count - 1).Choices = New CustomChoices(MyStringArtType, False)
                            .Item(.Item.Count - 1).Value = MyEmbGraphic.StringArtType
                        End If
                        ' StringArtType decides which extra row is on: "Progressive" turns on
                        ' NumberOfLines and "Random" turns on EdgeSpacing. Any other type leaves
                        ' both False.
                        .Item.Add("NumberOfLines", MyEmbGraphic.NumberOfLinesInLineColumn, False, "StringArt", "Number of lines per segment.", ShowRows And MyEmbGraphic.StringArtType = "Progressive")
                        .Item.Add("EdgeSpacing", MyEmbGraphic.EdgeSpacing, False, "StringArt", "Number of lines per segment.", ShowRows And MyEmbGraphic.StringArtType = "Random")

                        If MyEmbGraphic.TypeOfStichLine = "Fill" Then
                            ShowRows = True
                        Else
                            ShowRows = False
                        End If
                        .Item.Add("Angle", MyEmbGraphic.Angle, False, "Fill", "The angle Of the fill pattern", ShowRows)
                        .Item.Add("CurvedFills", MyEmbGraphic.CurvedFills, False, "Fill", "If true fills are controlled by shaping curves.", ShowRows)
                        ' CurvedSectionLimit passes Not CurvedFills as its third argument, so it
                        ' gets False only while curved fills are on.
                        .Item.Add("CurvedSectionLimit", MyEmbGraphic.CurvedSectionLimit, Not MyEmbGraphic.CurvedFills, "Fill", "Increasing this value with remove short sections in curved fills.", ShowRows)
                        .Item.Add("Spacing", MyEmbGraphic.Spacing, False, "Fill", "The spacing between the lines Of the fill pattern", ShowRows)
                        .Item.Add("StartPathOffset", MyEmbGraphic.StartPathOffset, False, "Fill", "The start path offset from the edges of the fill.", ShowRows)
                        .Item.Add("SpacingMax", MyEmbGraphic.SpacingMax, False, "Fill", "The max spacing between the lines Of the fill pattern If Using a gradient fill.", ShowRows)
                        .Item.Add("FillFilename", "", False, "Fill", "The file Of the repeating pattern", ShowRows)
                        If ShowRows Then
                            .Item(.Item.Count - 1).OnClick = New UICustomEventEditor.OnClick(AddressOf EditFillFileName)
                            .Item(.Item.Count - 1).Value = MyEmbGraphic.Filename
                        End If
                        .Item.Add("FillVersion", "", False, "Fill", "The version of the fill. V2 offsets from edges and does not cross over your stitches.", ShowRows)
                        If ShowRows Then
                            .Item(.Item.Count - 1).Choices = New CustomChoices(MyFillType, False)
                            .Item(.Item.Count - 1).Value = MyEmbGraphic.FillVersion
                        End If
                        ' The gradient file row first points its dialog at the FillPatterns folder
                        ' under CommonApplicationDataFolderLocation. When a gradient file is
                        ' stored, it then moves to that file's folder.
                        .Item.Add("GradientFilename", "", False, "Fill", "The file Of the gradient curve", ShowRows)
                        If ShowRows Then
                            .Item(.Item.Count - 1).InitialDirectory = StartUp.CommonApplicationDataFolderLocation & "\FillPatterns"
                            .Item(.Item.Count - 1).UseFileNameEditor = True
                            .Item(.Item.Count - 1).FileNameDialogType = UIFilenameEditor.FileDialogType.[Open]
                            .Item(.Item.Count - 1).FileNameFilter = "Fill gradient files (*.filgrd)|*.filgrd"
                            .Item(.Item.Count - 1).Value = MyEmbGraphic.GradientFilename
                            ' Unlike the link file lookup above, a failure here puts the default
                            ' FillPatterns folder back, so the row keeps an initial directory
                            ' whenever the flag is set.
                            Try
                                If MyEmbGraphic.GradientFilename <> "" Then
                                    Dim file As DirectoryInfo = My.Computer.FileSystem.GetDirectoryInfo(MyEmbGraphic.GradientFilename)
                                    .Item(.Item.Count - 1).InitialDirectory = file.Parent.FullName
                                End If
                            Catch ex As Exception
                                .Item(.Item.Count - 1).InitialDirectory = StartUp.CommonApplicationDataFolderLocation & "\FillPatterns"
                            End Try
                        End If
                        .Item.Add("FillPatternIncX", MyEmbGraphic.PatternIncX, False, "Fill", "The scale Of the pattern larger numbers make it smaller In x", ShowRows)
                        .Item.Add("FillPatternIncY", MyEmbGraphic.PatternIncY, False, "Fill", "The scale Of the pattern larger numbers make it smaller In y", ShowRows)
                        .Item.Add("FillOffsetX", MyEmbGraphic.FillOffsetX, False, "Fill", "The scale Of the pattern larger numbers make it smaller In x", ShowRows)
                        .Item.Add("FillOffsetY", MyEmbGraphic.FillOffsetY, False, "Fill", "The scale Of the pattern larger numbers make it smaller In y", ShowRows)
                        .Item.Add("SoftFillEdge", MyEmbGraphic.SoftFillEdge, False, "Fill", "If True only one point is at the end of every two stitch rows.", ShowRows)
                        .Item.Add("EditFillOrder", "Auto", False, "Fill", "Click To this To manually edit the fill order.", ShowRows)
                        If ShowRows Then
                            CurrentEditingGraphic = i
                            ' EditSectionOrder handles the fill order row, which shows
                            ' EditFillOrder once the flag is set.
                            .Item(.Item.Count - 1).OnClick = New UICustomEventEditor.OnClick(AddressOf EditSectionOrder)
                            .Item(.Item.Count - 1).Value = MyEmbGraphic.EditFillOrder
                        End If
                        ' The Fill category's EmbossSettings row is True only for a Fill object
                        ' with at least one child whose IsEmboss is True. A Fill whose children
                        ' are a plain child and then an emboss child becomes True on the second
                        ' child. A Fill without children stays False, and so does any other type,
                        ' though the loop still walks all its children.
                        ShowRows = False
                        For Each ChildObject As GraphicOject In MyEmbGraphic.ChildGraphic
                            If ChildObject.IsEmboss And MyEmbGraphic.TypeOfStichLine = "Fill" Then
                                ' Exit For stops the scan at the first emboss child.
                                ShowRows = True
                                Exit For
                            End If
                        Next
                        .Item.Add("EmbossSettings", "Auto", False, "Fill", "Click this to edit the emboss items settings.", ShowRows)
                        If ShowRows Then
                            CurrentEditingGraphic = i
                            .Item(.Item.Count - 1).OnClick = New UICustomEventEditor.OnClick(AddressOf EditEmbossSettings)
                            .Item(.Item.Count - 1).Value = ""
                        End If
                        '-----------------------------motif fill-----------------------------------------------
                        If MyEmbGraphic.TypeOfStichLine = "MotifFill" Then
                            ShowRows = True
                        Else
                            ShowRows = False
                        End If
                        .Item.Add("DrawConnectionPaths", MyEmbGraphic.DrawConnectionPaths, False, "MotifFill", "If set will draw path along the border to connect each segment.", ShowRows)
                        .Item.Add("AlternateColumns", MyEmbGraphic.AlternateColumns, False, "MotifFill", "Each column of the pattern will stitch top bottom then bottom top and repeat.  This will only work if your pattern is reversible.", ShowRows)
                        .Item.Add("FlipStitchPattern", MyEmbGraphic.FlipStitchPattern, False, "MotifFill", "Flips the stitch pattern in the y direction.", ShowRows)
                        ' GapAfter and Angle need PatternAuto True, the opposite of the manual
                        ' pattern rows further down, which need it False.
                        .Item.Add("GapAfter", MyEmbGraphic.Gap, False, "MotifFill", "The gap between columns of patterns.", ShowRows And MyEmbGraphic.PatternAuto)
                        .Item.Add("Angle", MyEmbGraphic.Angle, False, "MotifFill", "The angle of the motif pattern", ShowRows And MyEmbGraphic.PatternAuto)
                        .Item.Add("AutoMotif", MyEmbGraphic.MotifAuto, False, "MotifFill", "Patterns will be applied directly, if set to manual motifs are added using the add motif tool.", ShowRows)
                        ' With manual motifs, that is MotifAuto False, the flag is cleared, so
                        ' MultipleMotifs, PatternFilename and every later MotifFill row pass
                        ' False.
                        If ShowRows And Not MyEmbGraphic.MotifAuto Then
                            ShowRows = False
                        End If
                        .Item.Add("MultipleMotifs", MyEmbGraphic.MultipleMotifs, False, "MotifFill", "If set can have more than on motif pattern.", ShowRows)
                        ' This pattern file row uses EditStitchPatternMotif rather than
                        ' EditStitchPattern.
                        .Item.Add("PatternFilename", "", False, "MotifFill", "The file of the stitch pattern", ShowRows)
                        If ShowRows Then
                            .Item(.Item.Count - 1).OnClick = New UICustomEventEditor.OnClick(AddressOf EditStitchPatternMotif)
                            .Item(.Item.Count - 1).Value = MyEmbGraphic.StitchPatternFilename
                        End If
                        ' Once ShowRows is cleared here it stays False for the rest of the
                        ' MotifFill rows. The FillPattern switch below sets it again from the
                        ' type.
                        If ShowRows And MyEmbGraphic.MultipleMotifs Then
                            ShowRows = False
                        End If
                        ' A MotifFill with MotifAuto True and MultipleMotifs False keeps the flag,
                        ' so MotifOffsetY through AutoScaleX pass True. The last four rows also
                        ' need PatternAuto False.
                        .Item.Add("MotifOffsetY", MyEmbGraphic.MotifOffsetY, False, "MotifFill", "Every other column is offset this amount.", ShowRows)
                        .Item.Add("PatternScaleYStart", MyEmbGraphic.PatternScaleY, False, "MotifFill", "The Scale of the pattern applied in the Y at the start.", ShowRows)
                        .Item.Add("PatternScaleYEnd", MyEmbGraphic.PatternScaleYEnd, False, "MotifFill", "The Scale of the pattern applied in Y at then end.", ShowRows)
                        .Item.Add("AutoScaleX", MyEmbGraphic.PatternAuto, False, "MotifFill", "The X Scale of the pattern applied automatically", ShowRows)
                        .Item.Add("PatternNumber", MyEmbGraphic.PatternCount, False, "MotifFill", "The number of patterns applied", ShowRows And Not MyEmbGraphic.PatternAuto)
                        .Item.Add("PatternOffset", MyEmbGraphic.PatternOffset, False, "MotifFill", "The offset from starting position of patterns applied", ShowRows And Not MyEmbGraphic.PatternAuto)
                        .Item.Add("PatternScaleXStart", MyEmbGraphic.PatternScale, False, "MotifFill", "The Scale of the pattern applied in the X at the start.", ShowRows And Not MyEmbGraphic.PatternAuto)
                        .Item.Add("PatternScaleXEnd", MyEmbGraphic.PatternScaleXEnd, False, "MotifFill", "The Scale of the pattern applied in the X at the end.", ShowRows And Not MyEmbGraphic.PatternAuto)
                        'Fill Pattern---------------------------------------------------------
                        If MyEmbGraphic.TypeOfStichLine = "FillPattern" Then
                            ShowRows = True
                        Else
                            ShowRows = False
                        End If
                        ' Width, Height and Offset show ProgWidth, ProgHeight and ProgOffset, and
                        ' OverlapPattern shows EvenSpacing.
                        .Item.Add("Width", MyEmbGraphic.ProgWidth, False, "FillPattern", "The width Of repeating pattern", ShowRows)
                        .Item.Add("Height", MyEmbGraphic.ProgHeight, False, "FillPattern", "The height Of repeating pattern", ShowRows)
                        .Item.Add("Offset", MyEmbGraphic.ProgOffset, False, "FillPattern", "The height Of the offset For every other fill line.", ShowRows)
                        .Item.Add("Random", MyEmbGraphic.ProgRandom, False, "FillPattern", "The offset will be random For every fill line within the offset value.", ShowRows)
                        .Item.Add("OverlapPattern", MyEmbGraphic.EvenSpacing, False, "FillPattern", "The pattern will be overlapped.", ShowRows)
                        ' EditPoints starts as "Auto". When the flag is set it shows FillState,
                        ' with EditFillPatternPoints as its handler and no CurrentEditingGraphic
                        ' write.
                        .Item.Add("EditPoints", "Auto", False, "FillPattern", "Click To this To manually edit the fill points.", ShowRows)
                        If ShowRows Then
                            .Item(.Item.Count - 1).OnClick = New UICustomEventEditor.OnClick(AddressOf EditFillPatternPoints)
                            .Item(.Item.Count - 1).Value = MyEmbGraphic.FillState
                        End If
                        ' The Image category uses ShowImage directly, the reverse of the opening
                        ' rows. An image object gets True here, and elsewhere only in the category
                        ' that matches its type.
                        If MyEmbGraphic.ShowImage Then
                            ShowRows = True
                        Else
                            ShowRows = False
                        End If
                        .Item.Add("Opacity", MyEmbGraphic.Opacity, False, "Image", "The opacity of the image", ShowRows)
                    End With
                    ' Ends the loop after the first selected object, which also keeps PointCount
                    ' and ReadOnly2 from carrying over to another object.
                    Exit For
                End If
            Next
            ' Reached only when nothing above threw. Any exception is reported by the Catch
            ' below, which then refreshes the grid with the rows added so far.
            MyLocalCurrentDocument.MyPropertyGrid.Refresh()
        Catch ex As Exception
            ' Only the exception's message is shown to the user.
            MsgBox(ex.Message)
            ' The Refresh above may be what threw, so a second failure here is not let out.
            Try
                ' The document and its grid are both checked again, because the exception may have
                ' come from either being missing.
                If Not IsNothing(MyLocalCurrentDocument) AndAlso Not IsNothing(MyLocalCurrentDocument.MyPropertyGrid) Then MyLocalCurrentDocument.MyPropertyGrid.Refresh()
            Catch
            End Try
        End Try
    End Sub

End Class
