' Applies each edit made in the document's property grid to every selected graphic object on the
' canvas, then records an undo step and redraws. The handler matches the changed property's
' descriptor name against a long Select Case and writes the new value into the matching field of
' each selected object, clamping a few values that cannot be zero, empty or too small. After the
' loop it clears the canvas flag set by the fill pattern dialog, then refreshes the undo buffer
' and the canvas, and for ID changes it also re-sorts the object list first. A nested binder
' limits what the stitch pattern file reader may build to point lists and point arrays.
Imports System.IO
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Drawing.Imaging
Imports EmbroideryWare

Partial Public Class MyDocument
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once per grid edit, whether one object or many are selected. Every selected object
    ''' receives the same e.ChangedItem.Value. Assignments from that Object value depend on implicit
    ''' conversion, so a value that cannot convert to the field's type raises an exception, which
    ''' the Catch below absorbs.
    ''' </summary>
    Private Sub PropertyGrid1_PropertyValueChanged(s As Object, e As PropertyValueChangedEventArgs) Handles MyPropertyGrid.PropertyValueChanged

        ' When RunHelpVideo returns True for this property name, the handler returns before any
        ' object is changed, and no undo or redraw step happens.
        If StartUp.MyTopForm.RunHelpVideo(e.ChangedItem.PropertyDescriptor.Name) Then Exit Sub

        Try
            ' Grows by 0.001 for each selected object in an ID change, so objects that are given
            ' the same new ID still end up with distinct fractional IDs.
            Dim Index As Single
            Dim GraphicObject As GraphicOject
            ' Stays 0 when no thread description matches the chosen value, so an unknown name
            ' selects entry 0.
            Dim ThreadColor As Integer = 0
            Index = 0
            ' Only objects with Selected set are touched. Unselected objects keep their values and
            ' get no update flags.
            For Each GraphicObject In MyCanvasControl.MyGraphicObjects
                If GraphicObject.Selected Then
                    Dim PC As String = e.ChangedItem.PropertyDescriptor.Name
                    Select Case PC
                        ' Scans every PES thread entry and keeps the last index whose Description
                        ' equals the grid value. Each selected object repeats the same search with
                        ' the same result.
                        Case "Brother Color"
                            For Z As Integer = 0 To PESThreadColors.Count - 1
                                If e.ChangedItem.Value = PESThreadColors(Z).Description Then
                                    ThreadColor = Z
                                End If
                            Next

                            MyCanvasControl.ChangeAllColors(GraphicObject, ThreadColor)
                            ' Writes the object's color back into grid entry 1 once
                            ' ChangeAllColors has run.
                            MyPropertyGrid.Item(1).Value = GraphicObject.Color

                        Case "Length"
                            GraphicObject.StichLength = e.ChangedItem.Value
                        Case "AddStitchesType"
                            GraphicObject.AddStitchesToLinesType = e.ChangedItem.Value
                        Case "Type"
                            UpdateStitchType(GraphicObject, e.ChangedItem.Value)

                        Case "LockAtStart"
                            GraphicObject.LockAtStart = e.ChangedItem.Value
                        Case "LockAtEnd"
                            GraphicObject.LockAtEnd = e.ChangedItem.Value
                        Case "LockGraphicObject"
                            ' The grid name and the field name differ here: LockGraphicObject sets
                            ' ConstructionLine.
                            GraphicObject.ConstructionLine = e.ChangedItem.Value
                        Case "AddStitchesToLines"
                            GraphicObject.AddStitchesToLines = e.ChangedItem.Value
                        Case "Closed"
                            GraphicObject.Closed = e.ChangedItem.Value

                        Case "AutoScaleX"
                            GraphicObject.PatternAuto = e.ChangedItem.Value
                        Case "PatternScaleXStart"
                            GraphicObject.PatternScale = e.ChangedItem.Value
                            ' A zero or negative scale is replaced by 1.0, for example an input of
                            ' 0 becomes 1.0. The same rule applies to the other pattern scale
                            ' entries.
                            If GraphicObject.PatternScale <= 0 Then GraphicObject.PatternScale = 1.0
                        Case "PatternScaleYStart"
                            GraphicObject.PatternScaleY = e.ChangedItem.Value
                            If GraphicObject.PatternScaleY <= 0 Then GraphicObject.PatternScaleY = 1.0
                        Case "PatternScaleYEnd"
                            GraphicObject.PatternScaleYEnd = e.ChangedItem.Value
                            If GraphicObject.PatternScaleYEnd <= 0 Then GraphicObject.PatternScaleYEnd = 1.0
                        Case "PatternNumber"
                            GraphicObject.PatternCount = e.ChangedItem.Value
                        Case "PatternOffset"
                            GraphicObject.PatternOffset = e.ChangedItem.Value
                        Case "CurveCloseness"
                            GraphicObject.CurveCloseness = e.ChangedItem.Value
                        Case "SatinWidthInside"
                            GraphicObject.SatinWidthInside = e.ChangedItem.Value
                        Case "SatinWidthOutside"
                            GraphicObject.SatinWidthOutside = e.ChangedItem.Value
                        Case "SatinSpacing"
                            GraphicObject.SatinSpacing = e.ChangedItem.Value
                        Case "Taper"
                            GraphicObject.Taper = e.ChangedItem.Value
                        Case "EdgeOffsetInside"
                            ' EdgeOffsetInside and EdgeOffsetOutside map to the Feather fields,
                            ' and EdgeOffsetType maps to FeatherEdgeType.
                            GraphicObject.FeatherInside = e.ChangedItem.Value
                        Case "EdgeOffsetOutside"
                            GraphicObject.FeatherOutside = e.ChangedItem.Value
                        Case "EdgeOffsetType"
                            GraphicObject.FeatherEdgeType = e.ChangedItem.Value
                        ' No field is assigned for this name. Control falls to the end of the
                        ' Select, and the object still gets update flags and the undo and redraw
                        ' step.
                        Case "EdgePatternFilename"
                        Case "Angle"
                            GraphicObject.Angle = e.ChangedItem.Value
                        Case "CurvedFills"
                            GraphicObject.CurvedFills = e.ChangedItem.Value
                        Case "CurvedSectionLimit"
                            GraphicObject.CurvedSectionLimit = e.ChangedItem.Value
                        Case "Spacing"
                            GraphicObject.Spacing = e.ChangedItem.Value
                        Case "SpacingMax"
                            GraphicObject.SpacingMax = e.ChangedItem.Value
                        Case "FillFilename"
                            ' When the fill pattern dialog has stored values, the grid value is
                            ' ignored and the dialog's angle, X and Y offsets and X increment are
                            ' copied instead. Every selected object gets the same values, because
                            ' the flag is cleared only after the loop.
                            If MyCanvasControl.ValuesSetInFillPatternDialog Then
                                GraphicObject.Angle = MyCanvasControl.AngleFromFillPatternDialog
                                GraphicObject.FillOffsetX = MyCanvasControl.FillOffsetXFromPatternDialog
                                GraphicObject.FillOffsetY = MyCanvasControl.FillOffsetYFromFillPatternDialog
                                GraphicObject.PatternIncX = MyCanvasControl.FillPatternIncXFromFillPatternDialog
                            Else
                                GraphicObject.Filename = e.ChangedItem.Value
                            End If
                        Case "GradientFilename"
                            GraphicObject.GradientFilename = e.ChangedItem.Value
                        Case "PatternFilename"
                            ' The file path is read from the object's StitchPatternFilename, not
                            ' from the new grid value, so that field must already name a readable
                            ' file. A missing file throws, and the Catch then skips the undo and
                            ' redraw.
                            Using FileToDocument As New FileStream(GraphicObject.StitchPatternFilename, FileMode.Open, FileAccess.Read)
                                ' With the binder attached, the stream can only produce a list of
                                ' PointF, a PointF or a PointF array. Any other type named in the
                                ' stream stops the read with a SerializationException.
                                Dim SerializerDocument As New BinaryFormatter With {.Binder = New StitchPointsBinder}
                                GraphicObject.StichObjectPoints = SerializerDocument.Deserialize(FileToDocument)
                            End Using
                        Case "FillPatternIncX"
                            GraphicObject.PatternIncX = e.ChangedItem.Value
                        Case "FillPatternIncY"
                            GraphicObject.PatternIncY = e.ChangedItem.Value
                        Case "FillOffsetX"
                            GraphicObject.FillOffsetX = e.ChangedItem.Value
                        Case "FillOffsetY"
                            GraphicObject.FillOffsetY = e.ChangedItem.Value

                        Case "Width"
                            GraphicObject.ProgWidth = e.ChangedItem.Value
                            ' The fill points are rebuilt once for each selected object, right
                            ' after its width changes. A Height edit does the same.
                            MyCanvasControl.UpdateFillObjectPoints()
                        Case "Height"
                            GraphicObject.ProgHeight = e.ChangedItem.Value
                            MyCanvasControl.UpdateFillObjectPoints()
                        Case "Offset"
                            GraphicObject.ProgOffset = e.ChangedItem.Value
                        Case "Random"
                            GraphicObject.ProgRandom = e.ChangedItem.Value
                        Case "EditPoints"
                            GraphicObject.FillState = e.ChangedItem.Value
                        Case "Opacity"
                            GraphicObject.Opacity = e.ChangedItem.Value
                        Case "Hide"
                            GraphicObject.Hide = e.ChangedItem.Value
                        Case "Manual"
                            GraphicObject.SatinManual = e.ChangedItem.Value
                        Case "SatinEditType"
                            GraphicObject.SatinEditType = e.ChangedItem.Value
                        Case "SatinEdgeType"
                            ' SatinEdgeType writes to Taper, the same field the Taper entry sets.
                            GraphicObject.Taper = e.ChangedItem.Value
                        Case "EditFillOrder"
                        Case "SoftFillEdge"
                            GraphicObject.SoftFillEdge = e.ChangedItem.Value
                        Case "EditJumpStitches"
                        Case "NumberOfCutters"
                            GraphicObject.NumberOfCutters = e.ChangedItem.Value
                        Case "CutLineLength"
                            GraphicObject.CutLineLength = e.ChangedItem.Value
                        Case "TabSize"
                            GraphicObject.TabSize = e.ChangedItem.Value
                        Case "CutterSpacing"
                            GraphicObject.CutterSpacing = e.ChangedItem.Value
                        Case "ID"
                            ' Worked example with new value 5 and two selected objects: if the
                            ' first object's ID is 8 before this step, 5 < 8 gives 4.9 + 0.001 =
                            ' 4.901. If the second object's ID is 2, then 5 >= 2 gives 5.1 + 0.002
                            ' = 5.102. Objects moved down land just below 5, objects moved up land
                            ' just above it, and their selection order is kept.
                            Index += 0.001
                            If e.ChangedItem.Value < GraphicObject.ID Then
                                GraphicObject.ID = (e.ChangedItem.Value - 0.1) + Index
                            Else
                                GraphicObject.ID = (e.ChangedItem.Value + 0.1) + Index
                            End If
                        Case "LetterID"
                            GraphicObject.LetterID = e.ChangedItem.Value
                        Case "LetteringFilename"
                            ' The file name comes from the lettering file selection control's
                            ' dialog result, not from the grid value. The grid is then refreshed
                            ' once per selected object.
                            GraphicObject.LetteringFilename = MyLetteringFileSelectionControl.FileNameFromSelectDialog
                            MyCanvasControl.UpdatePropertyGrid()
                        Case "LetteringText"
                            ' AddLetterFile receives the object and the typed text, and the
                            ' object's lettering is handled there instead of by a direct field
                            ' write.
                            AddLetterFile(GraphicObject, e.ChangedItem.Value)
                        Case "LetteringScale"
                            GraphicObject.LetteringScale = e.ChangedItem.Value
                        Case "ObjectScale"
                            ' ObjectScale and LetteringScale both write to LetteringScale.
                            GraphicObject.LetteringScale = e.ChangedItem.Value
                        Case "FitToLine"
                            GraphicObject.FitToLine = e.ChangedItem.Value
                        Case "TextSpacing"
                            GraphicObject.TextSpacingAuto = e.ChangedItem.Value
                        Case "TextStartOffset"
                            GraphicObject.TextStartOffset = e.ChangedItem.Value
                        Case "TextEndOffset"
                            GraphicObject.TextEndOffset = e.ChangedItem.Value
                        ' Both spacing names store the value first and then call UpdateSpacing, so
                        ' UpdateSpacing sees the new TextSpacingValue.
                        Case "LetteringSpacing", "ObjectSpacing"
                            GraphicObject.TextSpacingValue = e.ChangedItem.Value
                            UpdateSpacing(GraphicObject)
                        Case "CanScaleLetters"
                            GraphicObject.CanScaleLetters = e.ChangedItem.Value
                        Case "ShapeLettersType", "ShapeObjectsType"
                            GraphicObject.ShapeLettersType = e.ChangedItem.Value
                        Case "AppliqueLetter"
                            GraphicObject.IsApplique = e.ChangedItem.Value
                        ' The numbered applique entries each switch one applique stage on or off
                        ' for the object.
                        Case "1 Placement"
                            GraphicObject.UsePlacementLine = e.ChangedItem.Value
                        Case "2 CuttingLine"
                            GraphicObject.UseCuttingLine = e.ChangedItem.Value
                        Case "3 Tackdown"
                            GraphicObject.UseTackdown = e.ChangedItem.Value
                        Case "4 TopStitch"
                            GraphicObject.UseTopStitch = e.ChangedItem.Value
                        Case "AppliqueStep"
                            GraphicObject.AppliqueStep = e.ChangedItem.Value
                        Case "AppliqueSatinWidth"
                            GraphicObject.AppliqueSatinWidth = e.ChangedItem.Value
                        Case "OnlyScaleLettersUp"
                            GraphicObject.OnlyScaleLettersUp = e.ChangedItem.Value
                        Case "LinkObjectFileName"
                            GraphicObject.LinkObjectFileName = e.ChangedItem.Value
                        Case "LinkObjectToFileName"
                            GraphicObject.LinkObjectToFileName = e.ChangedItem.Value
                        Case "GroupColors"
                            GraphicObject.GroupColors = e.ChangedItem.Value
                        Case "NumberOfSplits"
                            GraphicObject.NumberOfSplits = e.ChangedItem.Value
                        Case "NumberOfSplitsOffset"
                            GraphicObject.NumberOfSplitsOffset = e.ChangedItem.Value
                        Case "MonogramText"
                            GraphicObject.MonogramText = e.ChangedItem.Value
                        Case "AddTrimsBetweenLetters", "AddTrimsBetweenObjects"
                            GraphicObject.AddTrimsBetweenLetters = e.ChangedItem.Value
                        Case "OverlapPattern"
                            ' OverlapPattern sets the EvenSpacing field.
                            GraphicObject.EvenSpacing = e.ChangedItem.Value
                        Case "Comments"
                            GraphicObject.Comments = e.ChangedItem.Value
                        Case "DrawConnectionPaths"
                            GraphicObject.DrawConnectionPaths = e.ChangedItem.Value
                        Case "AutoMotif"
                            GraphicObject.MotifAuto = e.ChangedItem.Value
                        Case "AlternateColumns"
                            GraphicObject.AlternateColumns = e.ChangedItem.Value
                        Case "GapAfter"
                            GraphicObject.Gap = e.ChangedItem.Value
                        Case "MotifOffsetY"
                            GraphicObject.MotifOffsetY = e.ChangedItem.Value
                        Case "FlipStitchPattern"
                            GraphicObject.FlipStitchPattern = e.ChangedItem.Value
                        Case "StartCap"
                            GraphicObject.StartCap = e.ChangedItem.Value
                        Case "EndCap"
                            GraphicObject.EndCap = e.ChangedItem.Value
                        Case "ClampTolerance"
                            GraphicObject.ClampTolerance = e.ChangedItem.Value
                        Case "PatternScaleXEnd"
                            GraphicObject.PatternScaleXEnd = e.ChangedItem.Value
                            If GraphicObject.PatternScaleXEnd <= 0 Then GraphicObject.PatternScaleXEnd = 1.0
                        Case "NumberOfLines"
                            GraphicObject.NumberOfLinesInLineColumn = e.ChangedItem.Value
                            ' A line column needs at least two lines, so an input of 0 or 1
                            ' becomes 2.
                            If GraphicObject.NumberOfLinesInLineColumn < 2 Then GraphicObject.NumberOfLinesInLineColumn = 2
                        Case "SatinLinesStitchType"
                            GraphicObject.SatinLinesStitchType = e.ChangedItem.Value
                            ' An empty stitch type string becomes "Single". StringArtType and
                            ' SatinShape follow the same pattern with their own default strings.
                            If GraphicObject.SatinLinesStitchType = "" Then GraphicObject.SatinLinesStitchType = "Single"
                        Case "StringArtType"
                            GraphicObject.StringArtType = e.ChangedItem.Value
                            If GraphicObject.StringArtType = "" Then GraphicObject.StringArtType = "Progressive"

                        Case "EdgeSpacing"
                            GraphicObject.EdgeSpacing = e.ChangedItem.Value
                            ' Only an exact zero is replaced, with 50. Negative values are stored
                            ' as given.
                            If GraphicObject.EdgeSpacing = 0 Then GraphicObject.EdgeSpacing = 50
                        Case "SatinShape"
                            GraphicObject.SatinShape = e.ChangedItem.Value
                            If GraphicObject.SatinShape = "" Then GraphicObject.SatinShape = "Satin"
                        Case "DisableCornerShortStitching"
                            GraphicObject.DisableCornerShortStitching = e.ChangedItem.Value
                        Case "EdgePatternLengthScale"
                            GraphicObject.EdgePatternLengthScale = e.ChangedItem.Value
                        ' RunningStitchLength and MinLength both write to RunningStitchLength.
                        Case "RunningStitchLength", "MinLength"
                            GraphicObject.RunningStitchLength = e.ChangedItem.Value
                        Case "AspectRatio"
                            GraphicObject.AspectRatio = e.ChangedItem.Value
                        Case "MultipleMotifs"
                            GraphicObject.MultipleMotifs = e.ChangedItem.Value
                        Case "LockType"
                            GraphicObject.LockType = e.ChangedItem.Value
                        Case "MultiColor"
                            GraphicObject.IsMultiColor = e.ChangedItem.Value
                        Case "EmbroiderySetCreater"
                            GraphicObject.EmbroiderySetCreater = e.ChangedItem.Value
                        Case "AddTrimAndStop"
                            GraphicObject.AddTrimAndStop = e.ChangedItem.Value
                        Case "FillVersion"
                            GraphicObject.FillVersion = e.ChangedItem.Value
                        Case "StartPathOffset"
                            GraphicObject.StartPathOffset = e.ChangedItem.Value
                        Case "EndPointSameOpposite"
                            ' EndPointSameOpposite sets the StartEndPoint field.
                            GraphicObject.StartEndPoint = e.ChangedItem.Value
                        Case "UnderlayOffset"
                            GraphicObject.UnderlayOffset = e.ChangedItem.Value
                        Case "UnderlaySpacing"
                            GraphicObject.UnderlaySpacing = e.ChangedItem.Value
                        Case "UnderlayType"
                            GraphicObject.UnderlayType = e.ChangedItem.Value
                        Case "GroupApplique"
                            GraphicObject.GroupApplique = e.ChangedItem.Value

                    End Select
                    ' Brother Color is excluded here because ChangeAllColors has already handled
                    ' that object. Every other name, including those with no assignment, marks the
                    ' object for regeneration.
                    If e.ChangedItem.PropertyDescriptor.Name <> "Brother Color" Then MyCanvasControl.SetGraphicUpdateFlags(GraphicObject)
                End If
            Next
            ' Cleared after all selected objects are processed, so the next FillFilename edit
            ' reads the grid value unless the dialog sets the flag again.
            MyCanvasControl.ValuesSetInFillPatternDialog = False

            ' Runs once per edit, after the loop. Each branch records an undo entry and redraws
            ' the paths.
            Select Case e.ChangedItem.PropertyDescriptor.Name
                Case "ID"
                    ' The sort runs outside the For Each over the same list, after every selected
                    ' object has its new ID, and before the grid and undo buffer are refreshed.
                    MyCanvasControl.MyGraphicObjects.Sort()
                    MyCanvasControl.UpdatePropertyGrid()
                    MyCanvasControl.UpdateUndoBuffer(True, False)
                    MyCanvasControl.UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
                Case "Brother Color"
                    MyCanvasControl.UpdateUndoBuffer(True, False)
                    MyCanvasControl.UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
                Case Else
                    MyCanvasControl.UpdateUndoBuffer(True, False)
                    MyCanvasControl.UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
            End Select
        Catch ex As Exception
        End Try

    End Sub

    ' Stitch pattern files hold only a list of points; no other type may be read from them.
    Private NotInheritable Class StitchPointsBinder
        Inherits SerializationBinder

        ''' <summary>
        ''' Called by the formatter for each type named in the stream. A matching name maps to the
        ''' local point type, and any other name throws, which aborts the whole Deserialize call.
        ''' </summary>
        Public Overrides Function BindToType(assemblyName As String, typeName As String) As Type
            ' The generic list's type name begins with its element type, so the prefix match on
            ' the PointF element accepts the list whatever assembly details follow.
            If typeName.StartsWith("System.Collections.Generic.List`1[[System.Drawing.PointF,", StringComparison.Ordinal) Then Return GetType(List(Of PointF))
            If typeName = "System.Drawing.PointF" Then Return GetType(PointF)
            If typeName = "System.Drawing.PointF[]" Then Return GetType(PointF())
            ' Throwing here, instead of returning Nothing, stops the read at the first unexpected
            ' type.
            Throw New SerializationException("Unexpected type in stitch pattern file: " & typeName)
        End Function
    End Class

End Class
