' Builds independent copies of GraphicOject objects and of the lists, arrays, points, images and
' helper objects they hold, through one heavily overloaded CopyClass whose overload is picked at
' compile time by the declared type of each member handed to it. Copying a GraphicOject assigns
' its members one by one and recurses into ChildGraphic, while member types with no dedicated
' overload fall to the generic CopyClass(Of T), which round-trips through BinaryFormatter. The
' list overloads turn a Nothing source into an empty list, while the one-dimensional array,
' GraphicOject and StitchPointProperties overloads hand back Nothing. CopyAllParameters moves
' settings onto an existing graphic, CompareGraphic reports by message box which settings differ
' between two graphics, and DeleteSerializedElements clears images and thumbnails through a whole
' tree in place.
Imports EmbroideryWare

Module CopyClasses
    ''' <summary>
    ''' Returns a new GraphicOject, or Nothing when the source is Nothing. Members assigned with =
    ''' are carried as they stand, while list, array, image and Guid members go through a CopyClass
    ''' or CopyBySerialization overload, so later edits to the copy's points, sections or snaps
    ''' leave the source untouched. Children are copied by this same overload, so the whole
    ''' ChildGraphic tree is duplicated depth first, and Image, GroupGUID and ThumbnailBitmap are
    ''' carried at every level, which is the difference from the two-argument overload below.
    ''' </summary>
    Public Function CopyClass(ByRef MyGraphicObject As GraphicOject) As GraphicOject
        ' Stays Nothing when the source is Nothing, and that is what the caller gets back; the
        ' List(Of GraphicOject) overload therefore passes Nothing entries through as Nothing.
        Dim NewGraphic As GraphicOject = Nothing
        If Not IsNothing(MyGraphicObject) Then
            NewGraphic = New GraphicOject
            ' Each CopyClass call is bound by the member's declared type; a type with no dedicated
            ' overload in this module binds to the generic CopyClass(Of T) and must then be
            ' serializable for BinaryFormatter, or the copy throws.
            NewGraphic.PointTypes = CopyClass(MyGraphicObject.PointTypes)
            NewGraphic.PathPoints = CopyClass(MyGraphicObject.PathPoints)
            NewGraphic.HandlePoints = CopyClass(MyGraphicObject.HandlePoints)
            NewGraphic.StichLinePoints = CopyClass(MyGraphicObject.StichLinePoints)
            NewGraphic.Closed = MyGraphicObject.Closed
            NewGraphic.ColorNumber = MyGraphicObject.ColorNumber
            ' Color is not copied but rebuilt from ColorNumber through GetColorFromIndex, so the
            ' copy takes whatever color the index maps to at the time of the call; a stored Color
            ' on the source that disagrees with its index is not kept.
            NewGraphic.Color = GetColorFromIndex(MyGraphicObject.ColorNumber)
            NewGraphic.ConstructionLine = MyGraphicObject.ConstructionLine
            NewGraphic.PathPointsFlattened = CopyClass(MyGraphicObject.PathPointsFlattened)
            NewGraphic.StichObjectPoints = CopyClass(MyGraphicObject.StichObjectPoints)
            NewGraphic.StichLength = MyGraphicObject.StichLength
            NewGraphic.TypeOfStichLine = MyGraphicObject.TypeOfStichLine
            ' ID is carried unchanged, so the copy and its source report the same ID; a caller
            ' that places both in one drawing has to assign a new ID itself if the two must be
            ' told apart.
            NewGraphic.ID = MyGraphicObject.ID
            NewGraphic.LockAtStart = MyGraphicObject.LockAtStart
            NewGraphic.LockAtEnd = MyGraphicObject.LockAtEnd
            ' Image is encoded as PNG and decoded again, so the copy owns separate pixel data and
            ' disposing one image leaves the other usable.
            NewGraphic.Image = CopyBySerialization(MyGraphicObject.Image)
            NewGraphic.ImageX = MyGraphicObject.ImageX
            NewGraphic.ImageY = MyGraphicObject.ImageY
            NewGraphic.ImageScale = MyGraphicObject.ImageScale
            NewGraphic.ShowImage = MyGraphicObject.ShowImage
            NewGraphic.PatternAuto = MyGraphicObject.PatternAuto
            NewGraphic.PatternScale = MyGraphicObject.PatternScale
            NewGraphic.PatternCount = MyGraphicObject.PatternCount
            NewGraphic.PatternOffset = MyGraphicObject.PatternOffset
            ' GroupGUID is rebuilt from its bytes with the same value, so the copy stays in the
            ' source's group; putting the copy in a group of its own needs a new Guid assigned
            ' after this call.
            NewGraphic.GroupGUID = CopyBySerialization(MyGraphicObject.GroupGUID)
            NewGraphic.CurveCloseness = MyGraphicObject.CurveCloseness
            NewGraphic.SatinWidthInside = MyGraphicObject.SatinWidthInside
            NewGraphic.SatinWidthOutside = MyGraphicObject.SatinWidthOutside
            NewGraphic.SatinSpacing = MyGraphicObject.SatinSpacing
            NewGraphic.EvenSpacing = MyGraphicObject.EvenSpacing
            NewGraphic.Taper = MyGraphicObject.Taper
            NewGraphic.Angle = MyGraphicObject.Angle
            NewGraphic.Spacing = MyGraphicObject.Spacing
            NewGraphic.ProgWidth = MyGraphicObject.ProgWidth
            NewGraphic.ProgHeight = MyGraphicObject.ProgHeight
            NewGraphic.Filename = MyGraphicObject.Filename
            NewGraphic.ProgOffset = MyGraphicObject.ProgOffset
            NewGraphic.ProgRandom = MyGraphicObject.ProgRandom
            NewGraphic.PatternIncX = MyGraphicObject.PatternIncX
            NewGraphic.PatternIncY = MyGraphicObject.PatternIncY
            NewGraphic.FillOffsetX = MyGraphicObject.FillOffsetX
            NewGraphic.FillOffsetY = MyGraphicObject.FillOffsetY
            NewGraphic.FillState = MyGraphicObject.FillState
            NewGraphic.Opacity = MyGraphicObject.Opacity
            NewGraphic.Hide = MyGraphicObject.Hide
            NewGraphic.SatinManual = MyGraphicObject.SatinManual
            For I = 0 To MyGraphicObject.ChildGraphic.Count - 1
                ' Recursion depth equals the nesting depth of the child tree; a child entry that
                ' is Nothing is added to the copy as Nothing.
                NewGraphic.ChildGraphic.Add(CopyClass(MyGraphicObject.ChildGraphic(I)))
            Next
            NewGraphic.SatinEditType = MyGraphicObject.SatinEditType
            NewGraphic.SatinSpacingSide = MyGraphicObject.SatinSpacingSide
            NewGraphic.IsUnderlay = MyGraphicObject.IsUnderlay
            NewGraphic.EditFillOrder = MyGraphicObject.EditFillOrder
            NewGraphic.SectionOrdering = CopyClass(MyGraphicObject.SectionOrdering)
            NewGraphic.IsSectionStartPath = MyGraphicObject.IsSectionStartPath
            NewGraphic.SectionID = MyGraphicObject.SectionID
            NewGraphic.CombineSections = MyGraphicObject.CombineSections
            NewGraphic.SoftFillEdge = MyGraphicObject.SoftFillEdge
            NewGraphic.EditJumpStitches = MyGraphicObject.EditJumpStitches
            NewGraphic.JumpAnchorPoints = CopyClass(MyGraphicObject.JumpAnchorPoints)
            NewGraphic.NumberOfCutters = MyGraphicObject.NumberOfCutters
            NewGraphic.CutLineLength = MyGraphicObject.CutLineLength
            NewGraphic.TabSize = MyGraphicObject.TabSize
            NewGraphic.CutterSpacing = MyGraphicObject.CutterSpacing
            NewGraphic.IsAdded = MyGraphicObject.IsAdded
            NewGraphic.IsHole = MyGraphicObject.IsHole
            NewGraphic.AddStitchesToJumpLines = MyGraphicObject.AddStitchesToJumpLines
            NewGraphic.CurrentSectionSelectedItem = MyGraphicObject.CurrentSectionSelectedItem
            NewGraphic.CurrentTopOfGridItem = MyGraphicObject.CurrentTopOfGridItem
            NewGraphic.StitchPatternFilename = MyGraphicObject.StitchPatternFilename
            ' Selection state is copied as well, so a copy taken from a selected graphic starts
            ' out selected.
            NewGraphic.Selected = MyGraphicObject.Selected
            NewGraphic.LetterID = MyGraphicObject.LetterID
            NewGraphic.LetteringFilename = MyGraphicObject.LetteringFilename
            NewGraphic.LetteringText = MyGraphicObject.LetteringText
            NewGraphic.LetteringScale = MyGraphicObject.LetteringScale
            NewGraphic.FitToLine = MyGraphicObject.FitToLine
            NewGraphic.TextSpacingAuto = MyGraphicObject.TextSpacingAuto
            NewGraphic.TextSpacing = CopyClass(MyGraphicObject.TextSpacing)
            NewGraphic.TextStartOffset = MyGraphicObject.TextStartOffset
            NewGraphic.TextEndOffset = MyGraphicObject.TextEndOffset
            NewGraphic.TextSpacingValue = MyGraphicObject.TextSpacingValue
            NewGraphic.CanScaleLetters = MyGraphicObject.CanScaleLetters
            NewGraphic.LetterIsNotStitched = CopyClass(MyGraphicObject.LetterIsNotStitched)
            NewGraphic.NodeSnaps = CopyClass(MyGraphicObject.NodeSnaps)
            NewGraphic.FeatherInside = MyGraphicObject.FeatherInside
            NewGraphic.FeatherOutside = MyGraphicObject.FeatherOutside
            NewGraphic.GradientFilename = MyGraphicObject.GradientFilename
            NewGraphic.SpacingMax = MyGraphicObject.SpacingMax
            NewGraphic.FeatherEdgeType = MyGraphicObject.FeatherEdgeType
            NewGraphic.EdgePatternFilename = MyGraphicObject.EdgePatternFilename
            NewGraphic.AddStitchesToLines = MyGraphicObject.AddStitchesToLines
            NewGraphic.AddStitchesToLinesType = MyGraphicObject.AddStitchesToLinesType
            NewGraphic.MultiHoop = CopyClass(MyGraphicObject.MultiHoop)
            NewGraphic.ShapeLettersType = MyGraphicObject.ShapeLettersType
            NewGraphic.TextYOffset = CopyClass(MyGraphicObject.TextYOffset)
            NewGraphic.TextRotation = CopyClass(MyGraphicObject.TextRotation)
            NewGraphic.TextSkewX = CopyClass(MyGraphicObject.TextSkewX)
            NewGraphic.TextSkewY = CopyClass(MyGraphicObject.TextSkewY)
            NewGraphic.IsApplique = MyGraphicObject.IsApplique
            NewGraphic.UsePlacementLine = MyGraphicObject.UsePlacementLine
            NewGraphic.UseCuttingLine = MyGraphicObject.UseCuttingLine
            NewGraphic.UseTackdown = MyGraphicObject.UseTackdown
            NewGraphic.UseTopStitch = MyGraphicObject.UseTopStitch
            NewGraphic.AppliqueStep = MyGraphicObject.AppliqueStep
            NewGraphic.AppliqueSatinWidth = MyGraphicObject.AppliqueSatinWidth
            NewGraphic.PatternScaleY = MyGraphicObject.PatternScaleY
            NewGraphic.UsePreviousGraphicsLastPointForStartPath = MyGraphicObject.UsePreviousGraphicsLastPointForStartPath
            NewGraphic.IsEndPath = MyGraphicObject.IsEndPath
            NewGraphic.IsEmboss = MyGraphicObject.IsEmboss
            NewGraphic.OriginalBoundingRectangle = CopyClass(MyGraphicObject.OriginalBoundingRectangle)
            NewGraphic.LinkObjectFileName = MyGraphicObject.LinkObjectFileName
            NewGraphic.LinkObjectToFileName = MyGraphicObject.LinkObjectToFileName
            NewGraphic.GroupColors = MyGraphicObject.GroupColors
            NewGraphic.StitchLineInfo = CopyClass(MyGraphicObject.StitchLineInfo)
            NewGraphic.NumberOfSplits = MyGraphicObject.NumberOfSplits
            NewGraphic.NumberOfSplitsOffset = MyGraphicObject.NumberOfSplitsOffset
            NewGraphic.MonogramText = MyGraphicObject.MonogramText
            NewGraphic.PatternScaleYEnd = MyGraphicObject.PatternScaleYEnd
            NewGraphic.AddTrimsBetweenLetters = MyGraphicObject.AddTrimsBetweenLetters
            NewGraphic.TextYOffset = CopyClass(MyGraphicObject.TextYOffset)
            NewGraphic.EmbossWidth = MyGraphicObject.EmbossWidth
            NewGraphic.EmbossStitchLength = MyGraphicObject.EmbossStitchLength
            NewGraphic.EmbossStitchEdges = MyGraphicObject.EmbossStitchEdges
            NewGraphic.Comments = MyGraphicObject.Comments
            NewGraphic.DrawConnectionPaths = MyGraphicObject.DrawConnectionPaths
            NewGraphic.MotifAuto = MyGraphicObject.MotifAuto
            NewGraphic.AlternateColumns = MyGraphicObject.AlternateColumns
            ' ThumbnailBitmap goes through CopyBySerialization like Image, so the copy holds its
            ' own object rather than a reference to the source's thumbnail.
            NewGraphic.ThumbnailBitmap = CopyBySerialization(MyGraphicObject.ThumbnailBitmap)
            NewGraphic.Gap = MyGraphicObject.Gap
            NewGraphic.MotifOffsetY = MyGraphicObject.MotifOffsetY
            NewGraphic.FlipStitchPattern = MyGraphicObject.FlipStitchPattern
            NewGraphic.IDText = MyGraphicObject.IDText
            NewGraphic.StartCap = MyGraphicObject.StartCap
            NewGraphic.EndCap = MyGraphicObject.EndCap
            NewGraphic.ClampTolerance = MyGraphicObject.ClampTolerance
            NewGraphic.PatternScaleXEnd = MyGraphicObject.PatternScaleXEnd
            NewGraphic.NumberOfLinesInLineColumn = MyGraphicObject.NumberOfLinesInLineColumn
            NewGraphic.SatinLinesStitchType = MyGraphicObject.SatinLinesStitchType
            NewGraphic.StringArtType = MyGraphicObject.StringArtType
            NewGraphic.EdgeSpacing = MyGraphicObject.EdgeSpacing
            NewGraphic.SatinShape = MyGraphicObject.SatinShape
            NewGraphic.DisableCornerShortStitching = MyGraphicObject.DisableCornerShortStitching
            NewGraphic.CurvedFills = MyGraphicObject.CurvedFills
            NewGraphic.IsShapeCurve = MyGraphicObject.IsShapeCurve
            NewGraphic.CurvedSectionLimit = MyGraphicObject.CurvedSectionLimit
            NewGraphic.EdgePatternLengthScale = MyGraphicObject.EdgePatternLengthScale
            NewGraphic.RunningStitchLength = MyGraphicObject.RunningStitchLength
            NewGraphic.AspectRatio = MyGraphicObject.AspectRatio
            NewGraphic.MultipleMotifs = MyGraphicObject.MultipleMotifs
            NewGraphic.MultipleMotifsList = CopyClass(MyGraphicObject.MultipleMotifsList)
            NewGraphic.LockType = MyGraphicObject.LockType
            NewGraphic.EdgeObjectPoints = CopyClass(MyGraphicObject.EdgeObjectPoints)
            NewGraphic.IsSatinShapeCurve = MyGraphicObject.IsSatinShapeCurve
            NewGraphic.IsIntersection = MyGraphicObject.IsIntersection
            NewGraphic.IsMultiColor = MyGraphicObject.IsMultiColor
            NewGraphic.MultiColorsOriginal = CopyClass(MyGraphicObject.MultiColorsOriginal)
            NewGraphic.MultiColorsNew = CopyClass(MyGraphicObject.MultiColorsNew)
            NewGraphic.EmbroiderySetCreater = MyGraphicObject.EmbroiderySetCreater
            NewGraphic.AddTrimAndStop = MyGraphicObject.AddTrimAndStop
            NewGraphic.StartPathOffset = MyGraphicObject.StartPathOffset
            NewGraphic.FillVersion = MyGraphicObject.FillVersion
            NewGraphic.StartEndPoint = MyGraphicObject.StartEndPoint
            NewGraphic.UnderlayType = MyGraphicObject.UnderlayType
            NewGraphic.UnderlayOffset = MyGraphicObject.UnderlayOffset
            NewGraphic.UnderlaySpacing = MyGraphicObject.UnderlaySpacing
            NewGraphic.GroupApplique = MyGraphicObject.GroupApplique
        End If
        ' Nothing comes back only when the source was Nothing; otherwise the fully populated copy
        ' is returned.
        Return NewGraphic
    End Function
    ''' <summary>
    ''' Produces the same copy as the single-argument overload except that Image, GroupGUID and
    ''' ThumbnailBitmap are never assigned, so those members keep whatever New GraphicOject gives
    ''' them instead of receiving the source's image data or group. Color is still rebuilt from
    ''' ColorNumber, and each collection is still copied through its overload. Returns Nothing for a
    ''' Nothing source.
    ''' </summary>
    Public Function CopyClass(ByRef MyGraphicObject As GraphicOject, ByVal IsAChild As Boolean) As GraphicOject
        Dim NewGraphic As GraphicOject = Nothing
        If Not IsNothing(MyGraphicObject) Then
            NewGraphic = New GraphicOject
            NewGraphic.PointTypes = CopyClass(MyGraphicObject.PointTypes)
            NewGraphic.PathPoints = CopyClass(MyGraphicObject.PathPoints)
            NewGraphic.HandlePoints = CopyClass(MyGraphicObject.HandlePoints)
            NewGraphic.StichLinePoints = CopyClass(MyGraphicObject.StichLinePoints)
            NewGraphic.Closed = MyGraphicObject.Closed
            NewGraphic.ColorNumber = MyGraphicObject.ColorNumber
            NewGraphic.Color = GetColorFromIndex(MyGraphicObject.ColorNumber)
            NewGraphic.ConstructionLine = MyGraphicObject.ConstructionLine
            NewGraphic.PathPointsFlattened = CopyClass(MyGraphicObject.PathPointsFlattened)
            NewGraphic.StichObjectPoints = CopyClass(MyGraphicObject.StichObjectPoints)
            NewGraphic.StichLength = MyGraphicObject.StichLength
            NewGraphic.TypeOfStichLine = MyGraphicObject.TypeOfStichLine
            NewGraphic.ID = MyGraphicObject.ID
            NewGraphic.LockAtStart = MyGraphicObject.LockAtStart
            NewGraphic.LockAtEnd = MyGraphicObject.LockAtEnd
            ' No Image assignment comes before ImageX here: the image position, scale and
            ' visibility settings are copied while the image itself is left at its default.
            NewGraphic.ImageX = MyGraphicObject.ImageX
            NewGraphic.ImageY = MyGraphicObject.ImageY
            NewGraphic.ImageScale = MyGraphicObject.ImageScale
            NewGraphic.ShowImage = MyGraphicObject.ShowImage
            NewGraphic.PatternAuto = MyGraphicObject.PatternAuto
            NewGraphic.PatternScale = MyGraphicObject.PatternScale
            NewGraphic.PatternCount = MyGraphicObject.PatternCount
            NewGraphic.PatternOffset = MyGraphicObject.PatternOffset
            ' GroupGUID, which the single-argument overload assigns between PatternOffset and
            ' CurveCloseness, is not set on this path, so the copy does not join the source's
            ' group.
            NewGraphic.CurveCloseness = MyGraphicObject.CurveCloseness
            NewGraphic.SatinWidthInside = MyGraphicObject.SatinWidthInside
            NewGraphic.SatinWidthOutside = MyGraphicObject.SatinWidthOutside
            NewGraphic.SatinSpacing = MyGraphicObject.SatinSpacing
            NewGraphic.EvenSpacing = MyGraphicObject.EvenSpacing
            NewGraphic.Taper = MyGraphicObject.Taper
            NewGraphic.Angle = MyGraphicObject.Angle
            NewGraphic.Spacing = MyGraphicObject.Spacing
            NewGraphic.ProgWidth = MyGraphicObject.ProgWidth
            NewGraphic.ProgHeight = MyGraphicObject.ProgHeight
            NewGraphic.Filename = MyGraphicObject.Filename
            NewGraphic.ProgOffset = MyGraphicObject.ProgOffset
            NewGraphic.ProgRandom = MyGraphicObject.ProgRandom
            NewGraphic.PatternIncX = MyGraphicObject.PatternIncX
            NewGraphic.PatternIncY = MyGraphicObject.PatternIncY
            NewGraphic.FillOffsetX = MyGraphicObject.FillOffsetX
            NewGraphic.FillOffsetY = MyGraphicObject.FillOffsetY
            NewGraphic.FillState = MyGraphicObject.FillState
            NewGraphic.Opacity = MyGraphicObject.Opacity
            NewGraphic.Hide = MyGraphicObject.Hide
            NewGraphic.SatinManual = MyGraphicObject.SatinManual
            For I = 0 To MyGraphicObject.ChildGraphic.Count - 1
                ' Passing True keeps each child on this reduced copy, so no descendant receives
                ' Image, GroupGUID or ThumbnailBitmap from its source either. The same
                ' preconditions on ChildGraphic hold as in the single-argument overload.
                NewGraphic.ChildGraphic.Add(CopyClass(MyGraphicObject.ChildGraphic(I), True))
            Next
            NewGraphic.SatinEditType = MyGraphicObject.SatinEditType
            NewGraphic.SatinSpacingSide = MyGraphicObject.SatinSpacingSide
            NewGraphic.IsUnderlay = MyGraphicObject.IsUnderlay
            NewGraphic.EditFillOrder = MyGraphicObject.EditFillOrder
            NewGraphic.SectionOrdering = CopyClass(MyGraphicObject.SectionOrdering)
            NewGraphic.IsSectionStartPath = MyGraphicObject.IsSectionStartPath
            NewGraphic.SectionID = MyGraphicObject.SectionID
            NewGraphic.CombineSections = MyGraphicObject.CombineSections
            NewGraphic.SoftFillEdge = MyGraphicObject.SoftFillEdge
            NewGraphic.EditJumpStitches = MyGraphicObject.EditJumpStitches
            NewGraphic.JumpAnchorPoints = CopyClass(MyGraphicObject.JumpAnchorPoints)
            NewGraphic.NumberOfCutters = MyGraphicObject.NumberOfCutters
            NewGraphic.CutLineLength = MyGraphicObject.CutLineLength
            NewGraphic.TabSize = MyGraphicObject.TabSize
            NewGraphic.CutterSpacing = MyGraphicObject.CutterSpacing
            NewGraphic.IsAdded = MyGraphicObject.IsAdded
            NewGraphic.IsHole = MyGraphicObject.IsHole
            NewGraphic.AddStitchesToJumpLines = MyGraphicObject.AddStitchesToJumpLines
            NewGraphic.CurrentSectionSelectedItem = MyGraphicObject.CurrentSectionSelectedItem
            NewGraphic.CurrentTopOfGridItem = MyGraphicObject.CurrentTopOfGridItem
            NewGraphic.StitchPatternFilename = MyGraphicObject.StitchPatternFilename
            NewGraphic.Selected = MyGraphicObject.Selected
            NewGraphic.LetterID = MyGraphicObject.LetterID
            NewGraphic.LetteringFilename = MyGraphicObject.LetteringFilename
            NewGraphic.LetteringText = MyGraphicObject.LetteringText
            NewGraphic.LetteringScale = MyGraphicObject.LetteringScale
            NewGraphic.FitToLine = MyGraphicObject.FitToLine
            NewGraphic.TextSpacingAuto = MyGraphicObject.TextSpacingAuto
            NewGraphic.TextSpacing = CopyClass(MyGraphicObject.TextSpacing)
            NewGraphic.TextStartOffset = MyGraphicObject.TextStartOffset
            NewGraphic.TextEndOffset = MyGraphicObject.TextEndOffset
            NewGraphic.TextSpacingValue = MyGraphicObject.TextSpacingValue
            NewGraphic.CanScaleLetters = MyGraphicObject.CanScaleLetters
            NewGraphic.LetterIsNotStitched = CopyClass(MyGraphicObject.LetterIsNotStitched)
            NewGraphic.NodeSnaps = CopyClass(MyGraphicObject.NodeSnaps)
            NewGraphic.FeatherInside = MyGraphicObject.FeatherInside
            NewGraphic.FeatherOutside = MyGraphicObject.FeatherOutside
            NewGraphic.GradientFilename = MyGraphicObject.GradientFilename
            NewGraphic.SpacingMax = MyGraphicObject.SpacingMax
            NewGraphic.FeatherEdgeType = MyGraphicObject.FeatherEdgeType
            NewGraphic.EdgePatternFilename = MyGraphicObject.EdgePatternFilename
            NewGraphic.AddStitchesToLines = MyGraphicObject.AddStitchesToLines
            NewGraphic.AddStitchesToLinesType = MyGraphicObject.AddStitchesToLinesType
            NewGraphic.MultiHoop = CopyClass(MyGraphicObject.MultiHoop)
            NewGraphic.ShapeLettersType = MyGraphicObject.ShapeLettersType
            NewGraphic.TextYOffset = CopyClass(MyGraphicObject.TextYOffset)
            NewGraphic.TextRotation = CopyClass(MyGraphicObject.TextRotation)
            NewGraphic.TextSkewX = CopyClass(MyGraphicObject.TextSkewX)
            NewGraphic.TextSkewY = CopyClass(MyGraphicObject.TextSkewY)
            NewGraphic.IsApplique = MyGraphicObject.IsApplique
            NewGraphic.UsePlacementLine = MyGraphicObject.UsePlacementLine
            NewGraphic.UseCuttingLine = MyGraphicObject.UseCuttingLine
            NewGraphic.UseTackdown = MyGraphicObject.UseTackdown
            NewGraphic.UseTopStitch = MyGraphicObject.UseTopStitch
            NewGraphic.AppliqueStep = MyGraphicObject.AppliqueStep
            NewGraphic.AppliqueSatinWidth = MyGraphicObject.AppliqueSatinWidth
            NewGraphic.PatternScaleY = MyGraphicObject.PatternScaleY
            NewGraphic.UsePreviousGraphicsLastPointForStartPath = MyGraphicObject.UsePreviousGraphicsLastPointForStartPath
            NewGraphic.IsEndPath = MyGraphicObject.IsEndPath
            NewGraphic.IsEmboss = MyGraphicObject.IsEmboss
            NewGraphic.OriginalBoundingRectangle = CopyClass(MyGraphicObject.OriginalBoundingRectangle)
            NewGraphic.LinkObjectFileName = MyGraphicObject.LinkObjectFileName
            NewGraphic.LinkObjectToFileName = MyGraphicObject.LinkObjectToFileName
            NewGraphic.GroupColors = MyGraphicObject.GroupColors
            NewGraphic.StitchLineInfo = CopyClass(MyGraphicObject.StitchLineInfo)
            NewGraphic.NumberOfSplits = MyGraphicObject.NumberOfSplits
            NewGraphic.NumberOfSplitsOffset = MyGraphicObject.NumberOfSplitsOffset
            NewGraphic.MonogramText = MyGraphicObject.MonogramText
            NewGraphic.PatternScaleYEnd = MyGraphicObject.PatternScaleYEnd
            NewGraphic.AddTrimsBetweenLetters = MyGraphicObject.AddTrimsBetweenLetters
            NewGraphic.TextYOffset = CopyClass(MyGraphicObject.TextYOffset)
            NewGraphic.EmbossWidth = MyGraphicObject.EmbossWidth
            NewGraphic.EmbossStitchLength = MyGraphicObject.EmbossStitchLength
            NewGraphic.EmbossStitchEdges = MyGraphicObject.EmbossStitchEdges
            NewGraphic.Comments = MyGraphicObject.Comments
            NewGraphic.DrawConnectionPaths = MyGraphicObject.DrawConnectionPaths
            NewGraphic.MotifAuto = MyGraphicObject.MotifAuto
            NewGraphic.AlternateColumns = MyGraphicObject.AlternateColumns
            ' ThumbnailBitmap is not assigned between AlternateColumns and Gap, unlike in the
            ' single-argument overload, so the copy has no thumbnail taken from the source.
            NewGraphic.Gap = MyGraphicObject.Gap
            NewGraphic.MotifOffsetY = MyGraphicObject.MotifOffsetY
            NewGraphic.FlipStitchPattern = MyGraphicObject.FlipStitchPattern
            NewGraphic.IDText = MyGraphicObject.IDText
            NewGraphic.StartCap = MyGraphicObject.StartCap
            NewGraphic.EndCap = MyGraphicObject.EndCap
            NewGraphic.ClampTolerance = MyGraphicObject.ClampTolerance
            NewGraphic.PatternScaleXEnd = MyGraphicObject.PatternScaleXEnd
            NewGraphic.NumberOfLinesInLineColumn = MyGraphicObject.NumberOfLinesInLineColumn
            NewGraphic.SatinLinesStitchType = MyGraphicObject.SatinLinesStitchType
            NewGraphic.StringArtType = MyGraphicObject.StringArtType
            NewGraphic.EdgeSpacing = MyGraphicObject.EdgeSpacing
            NewGraphic.SatinShape = MyGraphicObject.SatinShape
            NewGraphic.DisableCornerShortStitching = MyGraphicObject.DisableCornerShortStitching
            NewGraphic.CurvedFills = MyGraphicObject.CurvedFills
            NewGraphic.IsShapeCurve = MyGraphicObject.IsShapeCurve
            NewGraphic.CurvedSectionLimit = MyGraphicObject.CurvedSectionLimit
            NewGraphic.EdgePatternLengthScale = MyGraphicObject.EdgePatternLengthScale
            NewGraphic.RunningStitchLength = MyGraphicObject.RunningStitchLength
            NewGraphic.AspectRatio = MyGraphicObject.AspectRatio
            NewGraphic.MultipleMotifs = MyGraphicObject.MultipleMotifs
            NewGraphic.MultipleMotifsList = CopyClass(MyGraphicObject.MultipleMotifsList)
            NewGraphic.LockType = MyGraphicObject.LockType
            NewGraphic.EdgeObjectPoints = CopyClass(MyGraphicObject.EdgeObjectPoints)
            NewGraphic.IsSatinShapeCurve = MyGraphicObject.IsSatinShapeCurve
            NewGraphic.IsIntersection = MyGraphicObject.IsIntersection
            NewGraphic.IsMultiColor = MyGraphicObject.IsMultiColor
            NewGraphic.MultiColorsOriginal = CopyClass(MyGraphicObject.MultiColorsOriginal)
            NewGraphic.MultiColorsNew = CopyClass(MyGraphicObject.MultiColorsNew)
            NewGraphic.EmbroiderySetCreater = MyGraphicObject.EmbroiderySetCreater
            NewGraphic.AddTrimAndStop = MyGraphicObject.AddTrimAndStop
            NewGraphic.StartPathOffset = MyGraphicObject.StartPathOffset
            NewGraphic.FillVersion = MyGraphicObject.FillVersion
            NewGraphic.StartEndPoint = MyGraphicObject.StartEndPoint
            NewGraphic.UnderlayType = MyGraphicObject.UnderlayType
            NewGraphic.UnderlayOffset = MyGraphicObject.UnderlayOffset
            NewGraphic.UnderlaySpacing = MyGraphicObject.UnderlaySpacing
            NewGraphic.GroupApplique = MyGraphicObject.GroupApplique
        End If
        Return NewGraphic
    End Function
    ''' <summary>
    ''' Walks a list of graphics and all their descendants in place, clearing ThumbnailBitmap and
    ''' Image and resetting GroupGUID to New Guid, so every object visited ends with the same
    ''' GroupGUID value. The objects themselves are changed, not copies, so callers that still need
    ''' the images must take a copy first, for example with the single-argument CopyClass.
    ''' </summary>
    Public Sub DeleteSerializedElements(ByRef MyGraphicObjects As List(Of GraphicOject))
        ' For Each on a Nothing list throws, so neither the top-level list nor any ChildGraphic
        ' reached below may be Nothing. The loop only reads the list, so changing members of each
        ' item does not disturb the enumeration.
        For Each GraphicObject In MyGraphicObjects
            GraphicObject.ThumbnailBitmap = Nothing
            GraphicObject.Image = Nothing
            ' New Guid yields one fixed value on each call, unlike Guid.NewGuid, so graphics that
            ' were in different groups become indistinguishable by GroupGUID after this runs.
            GraphicObject.GroupGUID = New Guid
            ' Recursion goes one level deeper for each level of ChildGraphic nesting; a graphic
            ' whose ChildGraphic is empty returns at once from this call.
            DeleteSerializedElements(GraphicObject.ChildGraphic)
        Next
    End Sub
    ''' <summary>
    ''' Overwrites the settings of an existing DestinationGraphic with those of OriginalGraphic
    ''' while leaving its geometry and structure alone: PathPoints, PointTypes, HandlePoints,
    ''' StichLinePoints, PathPointsFlattened, StichObjectPoints, ChildGraphic, SectionOrdering and
    ''' NodeSnaps are not touched, and neither are TextSpacing, TextRotation, TextSkewX, TextSkewY,
    ''' MultiHoop, LetterIsNotStitched, OriginalBoundingRectangle or StitchLineInfo. Neither
    ''' argument may be Nothing, since both are dereferenced without a check.
    ''' </summary>
    Public Sub CopyAllParameters(ByVal OriginalGraphic As GraphicOject, ByRef DestinationGraphic As GraphicOject)
        DestinationGraphic.AddStitchesToLines = OriginalGraphic.AddStitchesToLines
        DestinationGraphic.AddStitchesToJumpLines = OriginalGraphic.AddStitchesToJumpLines
        DestinationGraphic.Angle = OriginalGraphic.Angle
        ' The underscore members _Closed, _Color, _ConstuctionLine and _ID are written here,
        ' whereas CopyClass assigns Closed, Color, ConstructionLine and ID; a change to how those
        ' values are stored needs both methods checked.
        DestinationGraphic._Closed = OriginalGraphic._Closed
        ' Unlike CopyClass, which rebuilds Color from ColorNumber, this takes the source's stored
        ' color as it is, so the destination's color matches its ColorNumber only as far as the
        ' source's did.
        DestinationGraphic._Color = CopyBySerialization(OriginalGraphic._Color)
        DestinationGraphic.ColorNumber = OriginalGraphic.ColorNumber
        DestinationGraphic.CombineSections = OriginalGraphic.CombineSections
        DestinationGraphic._ConstuctionLine = OriginalGraphic._ConstuctionLine
        DestinationGraphic.CurveCloseness = OriginalGraphic.CurveCloseness
        DestinationGraphic.CutLineLength = OriginalGraphic.CutLineLength
        DestinationGraphic.CutterSpacing = OriginalGraphic.CutterSpacing
        DestinationGraphic.CurrentSectionSelectedItem = OriginalGraphic.CurrentSectionSelectedItem
        DestinationGraphic.CurrentTopOfGridItem = OriginalGraphic.CurrentTopOfGridItem
        DestinationGraphic.EditJumpStitches = OriginalGraphic.EditJumpStitches
        DestinationGraphic.EditFillOrder = OriginalGraphic.EditFillOrder
        DestinationGraphic.EvenSpacing = OriginalGraphic.EvenSpacing
        DestinationGraphic.Filename = OriginalGraphic.Filename
        DestinationGraphic.FillOffsetX = OriginalGraphic.FillOffsetX
        DestinationGraphic.FillOffsetY = OriginalGraphic.FillOffsetY
        DestinationGraphic.FillState = OriginalGraphic.FillState
        ' The Guid value is copied, so after this call the destination sits in the same group as
        ' the source.
        DestinationGraphic.GroupGUID = CopyBySerialization(OriginalGraphic.GroupGUID)
        DestinationGraphic.Hide = OriginalGraphic.Hide
        ' The destination takes the source's ID, so afterwards both objects report the same ID.
        DestinationGraphic._ID = OriginalGraphic._ID
        ' Image is re-encoded so the destination gets its own copy; a source with no image leaves
        ' the destination with none, replacing whatever it had.
        DestinationGraphic.Image = CopyBySerialization(OriginalGraphic.Image)
        DestinationGraphic.ImageX = OriginalGraphic.ImageX
        DestinationGraphic.ImageY = OriginalGraphic.ImageY
        DestinationGraphic.ImageScale = OriginalGraphic.ImageScale
        DestinationGraphic.IsUnderlay = OriginalGraphic.IsUnderlay
        DestinationGraphic.IsSectionStartPath = OriginalGraphic.IsSectionStartPath
        DestinationGraphic.IsAdded = OriginalGraphic.IsAdded
        DestinationGraphic.IsHole = OriginalGraphic.IsHole
        DestinationGraphic.LockAtEnd = OriginalGraphic.LockAtEnd
        DestinationGraphic.LockAtStart = OriginalGraphic.LockAtStart
        ' Collections are copied through CopyClass rather than shared, so editing them on the
        ' destination leaves the source unchanged.
        DestinationGraphic.JumpAnchorPoints = CopyClass(OriginalGraphic.JumpAnchorPoints)
        DestinationGraphic.Opacity = OriginalGraphic.Opacity
        DestinationGraphic.NumberOfCutters = OriginalGraphic.NumberOfCutters
        DestinationGraphic.PatternAuto = OriginalGraphic.PatternAuto
        DestinationGraphic.PatternCount = OriginalGraphic.PatternCount
        DestinationGraphic.PatternIncX = OriginalGraphic.PatternIncX
        DestinationGraphic.PatternIncY = OriginalGraphic.PatternIncY
        DestinationGraphic.PatternOffset = OriginalGraphic.PatternOffset
        DestinationGraphic.PatternScale = OriginalGraphic.PatternScale
        DestinationGraphic.ProgHeight = OriginalGraphic.ProgHeight
        DestinationGraphic.ProgOffset = OriginalGraphic.ProgOffset
        DestinationGraphic.ProgRandom = OriginalGraphic.ProgRandom
        DestinationGraphic.ProgWidth = OriginalGraphic.ProgWidth
        DestinationGraphic.SatinEditType = OriginalGraphic.SatinEditType
        DestinationGraphic.SatinManual = OriginalGraphic.SatinManual
        DestinationGraphic.SatinSpacing = OriginalGraphic.SatinSpacing
        DestinationGraphic.SatinSpacingSide = OriginalGraphic.SatinSpacingSide
        DestinationGraphic.SatinWidthInside = OriginalGraphic.SatinWidthInside
        DestinationGraphic.SatinWidthOutside = OriginalGraphic.SatinWidthOutside
        DestinationGraphic.SectionID = OriginalGraphic.SectionID
        DestinationGraphic.ShowImage = OriginalGraphic.ShowImage
        DestinationGraphic.Spacing = OriginalGraphic.Spacing
        DestinationGraphic.StichLength = OriginalGraphic.StichLength
        DestinationGraphic.SoftFillEdge = OriginalGraphic.SoftFillEdge
        DestinationGraphic.Taper = OriginalGraphic.Taper
        DestinationGraphic.TabSize = OriginalGraphic.TabSize
        DestinationGraphic.TypeOfStichLine = OriginalGraphic.TypeOfStichLine
        DestinationGraphic.StitchPatternFilename = OriginalGraphic.StitchPatternFilename
        DestinationGraphic.Selected = OriginalGraphic.Selected
        DestinationGraphic.LetterID = OriginalGraphic.LetterID
        DestinationGraphic.LetteringFilename = OriginalGraphic.LetteringFilename
        DestinationGraphic.LetteringText = OriginalGraphic.LetteringText
        DestinationGraphic.LetteringScale = OriginalGraphic.LetteringScale
        DestinationGraphic.FitToLine = OriginalGraphic.FitToLine
        DestinationGraphic.TextSpacingAuto = OriginalGraphic.TextSpacingAuto
        DestinationGraphic.TextStartOffset = OriginalGraphic.TextStartOffset
        DestinationGraphic.TextEndOffset = OriginalGraphic.TextEndOffset
        DestinationGraphic.TextSpacingValue = OriginalGraphic.TextSpacingValue
        DestinationGraphic.CanScaleLetters = OriginalGraphic.CanScaleLetters
        DestinationGraphic.FeatherInside = OriginalGraphic.FeatherInside
        DestinationGraphic.FeatherOutside = OriginalGraphic.FeatherOutside
        DestinationGraphic.GradientFilename = OriginalGraphic.GradientFilename
        DestinationGraphic.SpacingMax = OriginalGraphic.SpacingMax
        DestinationGraphic.FeatherEdgeType = OriginalGraphic.FeatherEdgeType
        DestinationGraphic.EdgePatternFilename = OriginalGraphic.EdgePatternFilename
        DestinationGraphic.AddStitchesToLinesType = OriginalGraphic.AddStitchesToLinesType
        DestinationGraphic.ShapeLettersType = OriginalGraphic.ShapeLettersType
        DestinationGraphic.IsApplique = OriginalGraphic.IsApplique
        DestinationGraphic.UsePlacementLine = OriginalGraphic.UsePlacementLine
        DestinationGraphic.UseCuttingLine = OriginalGraphic.UseCuttingLine
        DestinationGraphic.UseTackdown = OriginalGraphic.UseTackdown
        DestinationGraphic.UseTopStitch = OriginalGraphic.UseTopStitch
        DestinationGraphic.AppliqueStep = OriginalGraphic.AppliqueStep
        DestinationGraphic.AppliqueSatinWidth = OriginalGraphic.AppliqueSatinWidth
        DestinationGraphic.PatternScaleY = OriginalGraphic.PatternScaleY
        DestinationGraphic.UsePreviousGraphicsLastPointForStartPath = OriginalGraphic.UsePreviousGraphicsLastPointForStartPath
        DestinationGraphic.IsEndPath = OriginalGraphic.IsEndPath
        DestinationGraphic.IsEmboss = OriginalGraphic.IsEmboss
        DestinationGraphic.LinkObjectFileName = OriginalGraphic.LinkObjectFileName
        DestinationGraphic.LinkObjectToFileName = OriginalGraphic.LinkObjectToFileName
        DestinationGraphic.GroupColors = OriginalGraphic.GroupColors
        DestinationGraphic.NumberOfSplits = OriginalGraphic.NumberOfSplits
        DestinationGraphic.NumberOfSplitsOffset = OriginalGraphic.NumberOfSplitsOffset
        DestinationGraphic.MonogramText = OriginalGraphic.MonogramText
        DestinationGraphic.PatternScaleYEnd = OriginalGraphic.PatternScaleYEnd
        DestinationGraphic.AddTrimsBetweenLetters = OriginalGraphic.AddTrimsBetweenLetters
        DestinationGraphic.TextYOffset = CopyClass(OriginalGraphic.TextYOffset)
        DestinationGraphic.EmbossWidth = OriginalGraphic.EmbossWidth
        DestinationGraphic.EmbossStitchLength = OriginalGraphic.EmbossStitchLength
        DestinationGraphic.EmbossStitchEdges = OriginalGraphic.EmbossStitchEdges
        DestinationGraphic.Comments = OriginalGraphic.Comments
        DestinationGraphic.DrawConnectionPaths = OriginalGraphic.DrawConnectionPaths
        DestinationGraphic.MotifAuto = OriginalGraphic.MotifAuto
        DestinationGraphic.AlternateColumns = OriginalGraphic.AlternateColumns
        ' The source's thumbnail replaces the destination's as a separate object, not a shared
        ' reference.
        DestinationGraphic.ThumbnailBitmap = CopyBySerialization(OriginalGraphic.ThumbnailBitmap)
        DestinationGraphic.Gap = OriginalGraphic.Gap
        DestinationGraphic.MotifOffsetY = OriginalGraphic.MotifOffsetY
        DestinationGraphic.FlipStitchPattern = OriginalGraphic.FlipStitchPattern
        DestinationGraphic.IDText = OriginalGraphic.IDText
        DestinationGraphic.StartCap = OriginalGraphic.StartCap
        DestinationGraphic.EndCap = OriginalGraphic.EndCap
        DestinationGraphic.ClampTolerance = OriginalGraphic.ClampTolerance
        DestinationGraphic.PatternScaleXEnd = OriginalGraphic.PatternScaleXEnd
        DestinationGraphic.NumberOfLinesInLineColumn = OriginalGraphic.NumberOfLinesInLineColumn
        DestinationGraphic.SatinLinesStitchType = OriginalGraphic.SatinLinesStitchType
        DestinationGraphic.StringArtType = OriginalGraphic.StringArtType
        DestinationGraphic.EdgeSpacing = OriginalGraphic.EdgeSpacing
        DestinationGraphic.SatinShape = OriginalGraphic.SatinShape
        DestinationGraphic.DisableCornerShortStitching = OriginalGraphic.DisableCornerShortStitching
        DestinationGraphic.CurvedFills = OriginalGraphic.CurvedFills
        DestinationGraphic.IsShapeCurve = OriginalGraphic.IsShapeCurve
        DestinationGraphic.CurvedSectionLimit = OriginalGraphic.CurvedSectionLimit
        DestinationGraphic.EdgePatternLengthScale = OriginalGraphic.EdgePatternLengthScale
        DestinationGraphic.RunningStitchLength = OriginalGraphic.RunningStitchLength
        DestinationGraphic.AspectRatio = OriginalGraphic.AspectRatio
        DestinationGraphic.MultipleMotifs = OriginalGraphic.MultipleMotifs
        DestinationGraphic.MultipleMotifsList = CopyClass(OriginalGraphic.MultipleMotifsList)
        DestinationGraphic.LockType = OriginalGraphic.LockType
        DestinationGraphic.EdgeObjectPoints = CopyClass(OriginalGraphic.EdgeObjectPoints)
        DestinationGraphic.IsSatinShapeCurve = OriginalGraphic.IsSatinShapeCurve
        DestinationGraphic.IsIntersection = OriginalGraphic.IsIntersection
        DestinationGraphic.IsMultiColor = OriginalGraphic.IsMultiColor
        DestinationGraphic.MultiColorsOriginal = CopyClass(OriginalGraphic.MultiColorsOriginal)
        DestinationGraphic.MultiColorsNew = CopyClass(OriginalGraphic.MultiColorsNew)
        DestinationGraphic.EmbroiderySetCreater = OriginalGraphic.EmbroiderySetCreater
        DestinationGraphic.AddTrimAndStop = OriginalGraphic.AddTrimAndStop
        DestinationGraphic.StartPathOffset = OriginalGraphic.StartPathOffset
        DestinationGraphic.FillVersion = OriginalGraphic.FillVersion
        DestinationGraphic.StartEndPoint = OriginalGraphic.StartEndPoint
        DestinationGraphic.UnderlayType = OriginalGraphic.UnderlayType
        DestinationGraphic.UnderlayOffset = OriginalGraphic.UnderlayOffset
        DestinationGraphic.UnderlaySpacing = OriginalGraphic.UnderlaySpacing
        DestinationGraphic.GroupApplique = OriginalGraphic.GroupApplique
    End Sub
    ''' <summary>
    ''' Shows one message box, captioned with a member name, for each checked setting that differs
    ''' between the two graphics, in the order the checks are written; when nothing differs, nothing
    ''' is shown. Each box is modal, so a pair with many differences needs one click per difference.
    ''' Lists and images such as JumpAnchorPoints, TextYOffset, MultipleMotifsList,
    ''' EdgeObjectPoints, MultiColorsOriginal, MultiColorsNew, Image and ThumbnailBitmap, as well as
    ''' _Color, are not compared. Neither argument may be Nothing.
    ''' </summary>
    Public Sub CompareGraphic(ByVal OriginalGraphic As GraphicOject, ByRef DestinationGraphic As GraphicOject)
        ' Each check uses <>, so comparison is exact: a Single or Double setting that differs only
        ' in its last bits after arithmetic is still reported.
        If DestinationGraphic.AddStitchesToLines <> OriginalGraphic.AddStitchesToLines Then MsgBox("AddStitchesToLines")
        If DestinationGraphic.AddStitchesToJumpLines <> OriginalGraphic.AddStitchesToJumpLines Then MsgBox("AddStitchesToJumpLines")
        If DestinationGraphic.Angle <> OriginalGraphic.Angle Then MsgBox("Angle")
        If DestinationGraphic._Closed <> OriginalGraphic._Closed Then MsgBox("_Closed")
        If DestinationGraphic.ColorNumber <> OriginalGraphic.ColorNumber Then MsgBox("ColorNumber")
        If DestinationGraphic.CombineSections <> OriginalGraphic.CombineSections Then MsgBox("CombineSections")
        If DestinationGraphic._ConstuctionLine <> OriginalGraphic._ConstuctionLine Then MsgBox("_ConstuctionLine")
        If DestinationGraphic.CurveCloseness <> OriginalGraphic.CurveCloseness Then MsgBox("CurveCloseness")
        If DestinationGraphic.CutLineLength <> OriginalGraphic.CutLineLength Then MsgBox("CutLineLength")
        If DestinationGraphic.CutterSpacing <> OriginalGraphic.CutterSpacing Then MsgBox("CutterSpacing")
        If DestinationGraphic.CurrentSectionSelectedItem <> OriginalGraphic.CurrentSectionSelectedItem Then MsgBox("CurrentSectionSelectedItem")
        If DestinationGraphic.CurrentTopOfGridItem <> OriginalGraphic.CurrentTopOfGridItem Then MsgBox("CurrentTopOfGridItem")
        If DestinationGraphic.EditJumpStitches <> OriginalGraphic.EditJumpStitches Then MsgBox("EditJumpStitches")
        If DestinationGraphic.EditFillOrder <> OriginalGraphic.EditFillOrder Then MsgBox("EditFillOrder")
        If DestinationGraphic.EvenSpacing <> OriginalGraphic.EvenSpacing Then MsgBox("EvenSpacing")
        If DestinationGraphic.Filename <> OriginalGraphic.Filename Then MsgBox("Filename")
        If DestinationGraphic.FillOffsetX <> OriginalGraphic.FillOffsetX Then MsgBox("FillOffsetX")
        If DestinationGraphic.FillOffsetY <> OriginalGraphic.FillOffsetY Then MsgBox("FillOffsetY")
        If DestinationGraphic.FillState <> OriginalGraphic.FillState Then MsgBox("FillState")
        ' Guid values are compared by value, so two graphics in the same group pass this check
        ' even when they are different objects.
        If DestinationGraphic.GroupGUID <> OriginalGraphic.GroupGUID Then MsgBox("GroupGUID")
        If DestinationGraphic.Hide <> OriginalGraphic.Hide Then MsgBox("Hide")
        If DestinationGraphic._ID <> OriginalGraphic._ID Then MsgBox("_ID")
        If DestinationGraphic.ImageX <> OriginalGraphic.ImageX Then MsgBox("ImageX")
        If DestinationGraphic.ImageY <> OriginalGraphic.ImageY Then MsgBox("ImageY")
        If DestinationGraphic.ImageScale <> OriginalGraphic.ImageScale Then MsgBox("ImageScale")
        If DestinationGraphic.IsUnderlay <> OriginalGraphic.IsUnderlay Then MsgBox("IsUnderlay")
        If DestinationGraphic.IsSectionStartPath <> OriginalGraphic.IsSectionStartPath Then MsgBox("IsSectionStartPath")
        If DestinationGraphic.IsAdded <> OriginalGraphic.IsAdded Then MsgBox("IsAdded")
        If DestinationGraphic.IsHole <> OriginalGraphic.IsHole Then MsgBox("IsHole")
        If DestinationGraphic.LockAtEnd <> OriginalGraphic.LockAtEnd Then MsgBox("LockAtEnd")
        If DestinationGraphic.LockAtStart <> OriginalGraphic.LockAtStart Then MsgBox("LockAtStart")
        If DestinationGraphic.Opacity <> OriginalGraphic.Opacity Then MsgBox("Opacity")
        If DestinationGraphic.NumberOfCutters <> OriginalGraphic.NumberOfCutters Then MsgBox("NumberOfCutters")
        If DestinationGraphic.PatternAuto <> OriginalGraphic.PatternAuto Then MsgBox("PatternAuto")
        If DestinationGraphic.PatternCount <> OriginalGraphic.PatternCount Then MsgBox("PatternCount")
        If DestinationGraphic.PatternIncX <> OriginalGraphic.PatternIncX Then MsgBox("PatternIncX")
        If DestinationGraphic.PatternIncY <> OriginalGraphic.PatternIncY Then MsgBox("PatternIncY")
        If DestinationGraphic.PatternOffset <> OriginalGraphic.PatternOffset Then MsgBox("PatternOffset")
        If DestinationGraphic.PatternScale <> OriginalGraphic.PatternScale Then MsgBox("PatternScale")
        If DestinationGraphic.ProgHeight <> OriginalGraphic.ProgHeight Then MsgBox("ProgHeight")
        If DestinationGraphic.ProgOffset <> OriginalGraphic.ProgOffset Then MsgBox("ProgOffset")
        If DestinationGraphic.ProgRandom <> OriginalGraphic.ProgRandom Then MsgBox("ProgRandom")
        If DestinationGraphic.ProgWidth <> OriginalGraphic.ProgWidth Then MsgBox("ProgWidth")
        If DestinationGraphic.SatinEditType <> OriginalGraphic.SatinEditType Then MsgBox("SatinEditType")
        If DestinationGraphic.SatinManual <> OriginalGraphic.SatinManual Then MsgBox("SatinManual")
        If DestinationGraphic.SatinSpacing <> OriginalGraphic.SatinSpacing Then MsgBox("SatinSpacing")
        If DestinationGraphic.SatinSpacingSide <> OriginalGraphic.SatinSpacingSide Then MsgBox("SatinSpacingSide")
        If DestinationGraphic.SatinWidthInside <> OriginalGraphic.SatinWidthInside Then MsgBox("SatinWidthInside")
        If DestinationGraphic.SatinWidthOutside <> OriginalGraphic.SatinWidthOutside Then MsgBox("SatinWidthOutside")
        If DestinationGraphic.SectionID <> OriginalGraphic.SectionID Then MsgBox("SectionID")
        If DestinationGraphic.ShowImage <> OriginalGraphic.ShowImage Then MsgBox("ShowImage")
        If DestinationGraphic.Spacing <> OriginalGraphic.Spacing Then MsgBox("Spacing")
        If DestinationGraphic.StichLength <> OriginalGraphic.StichLength Then MsgBox("StichLength")
        If DestinationGraphic.SoftFillEdge <> OriginalGraphic.SoftFillEdge Then MsgBox("SoftFillEdge")
        If DestinationGraphic.Taper <> OriginalGraphic.Taper Then MsgBox("Taper")
        If DestinationGraphic.TabSize <> OriginalGraphic.TabSize Then MsgBox("TabSize")
        If DestinationGraphic.TypeOfStichLine <> OriginalGraphic.TypeOfStichLine Then MsgBox("TypeOfStichLine")
        If DestinationGraphic.StitchPatternFilename <> OriginalGraphic.StitchPatternFilename Then MsgBox("StitchPatternFilename")
        If DestinationGraphic.Selected <> OriginalGraphic.Selected Then MsgBox("Selected")
        If DestinationGraphic.LetterID <> OriginalGraphic.LetterID Then MsgBox("LetterID")
        If DestinationGraphic.LetteringFilename <> OriginalGraphic.LetteringFilename Then MsgBox("LetteringFilename")
        If DestinationGraphic.LetteringText <> OriginalGraphic.LetteringText Then MsgBox("LetteringText")
        If DestinationGraphic.LetteringScale <> OriginalGraphic.LetteringScale Then MsgBox("LetteringScale")
        If DestinationGraphic.FitToLine <> OriginalGraphic.FitToLine Then MsgBox("FitToLine")
        If DestinationGraphic.TextSpacingAuto <> OriginalGraphic.TextSpacingAuto Then MsgBox("TextSpacingAuto")
        If DestinationGraphic.TextStartOffset <> OriginalGraphic.TextStartOffset Then MsgBox("TextStartOffset")
        If DestinationGraphic.TextEndOffset <> OriginalGraphic.TextEndOffset Then MsgBox("TextEndOffset")
        If DestinationGraphic.TextSpacingValue <> OriginalGraphic.TextSpacingValue Then MsgBox("TextSpacingValue")
        If DestinationGraphic.CanScaleLetters <> OriginalGraphic.CanScaleLetters Then MsgBox("CanScaleLetters")
        If DestinationGraphic.FeatherInside <> OriginalGraphic.FeatherInside Then MsgBox("FeatherInside")
        If DestinationGraphic.FeatherOutside <> OriginalGraphic.FeatherOutside Then MsgBox("FeatherOutside")
        If DestinationGraphic.GradientFilename <> OriginalGraphic.GradientFilename Then MsgBox("GradientFilename")
        If DestinationGraphic.SpacingMax <> OriginalGraphic.SpacingMax Then MsgBox("SpacingMax")
        If DestinationGraphic.FeatherEdgeType <> OriginalGraphic.FeatherEdgeType Then MsgBox("FeatherEdgeType")
        If DestinationGraphic.EdgePatternFilename <> OriginalGraphic.EdgePatternFilename Then MsgBox("EdgePatternFilename")
        If DestinationGraphic.AddStitchesToLinesType <> OriginalGraphic.AddStitchesToLinesType Then MsgBox("AddStitchesToLinesType")
        If DestinationGraphic.ShapeLettersType <> OriginalGraphic.ShapeLettersType Then MsgBox("ShapeLettersType")
        If DestinationGraphic.IsApplique <> OriginalGraphic.IsApplique Then MsgBox("IsApplique")
        If DestinationGraphic.UsePlacementLine <> OriginalGraphic.UsePlacementLine Then MsgBox("UsePlacementLine")
        If DestinationGraphic.UseCuttingLine <> OriginalGraphic.UseCuttingLine Then MsgBox("UseCuttingLine")
        If DestinationGraphic.UseTackdown <> OriginalGraphic.UseTackdown Then MsgBox("UseTackdown")
        If DestinationGraphic.UseTopStitch <> OriginalGraphic.UseTopStitch Then MsgBox("UseTopStitch")
        If DestinationGraphic.AppliqueStep <> OriginalGraphic.AppliqueStep Then MsgBox("AppliqueStep")
        If DestinationGraphic.AppliqueSatinWidth <> OriginalGraphic.AppliqueSatinWidth Then MsgBox("AppliqueSatinWidth")
        If DestinationGraphic.PatternScaleY <> OriginalGraphic.PatternScaleY Then MsgBox("PatternScaleY")
        If DestinationGraphic.UsePreviousGraphicsLastPointForStartPath <> OriginalGraphic.UsePreviousGraphicsLastPointForStartPath Then MsgBox("UsePreviousGraphicsLastPointForStartPath")
        If DestinationGraphic.IsEndPath <> OriginalGraphic.IsEndPath Then MsgBox("IsEndPath")
        If DestinationGraphic.IsEmboss <> OriginalGraphic.IsEmboss Then MsgBox("IsEmboss")
        If DestinationGraphic.LinkObjectFileName <> OriginalGraphic.LinkObjectFileName Then MsgBox("LinkObjectFileName")
        If DestinationGraphic.LinkObjectToFileName <> OriginalGraphic.LinkObjectToFileName Then MsgBox("LinkObjectToFileName")
        If DestinationGraphic.GroupColors <> OriginalGraphic.GroupColors Then MsgBox("GroupColors")
        If DestinationGraphic.NumberOfSplits <> OriginalGraphic.NumberOfSplits Then MsgBox("NumberOfSplits")
        If DestinationGraphic.NumberOfSplitsOffset <> OriginalGraphic.NumberOfSplitsOffset Then MsgBox("NumberOfSplitsOffset")
        If DestinationGraphic.MonogramText <> OriginalGraphic.MonogramText Then MsgBox("MonogramText")
        If DestinationGraphic.PatternScaleYEnd <> OriginalGraphic.PatternScaleYEnd Then MsgBox("PatternScaleYEnd")
        If DestinationGraphic.AddTrimsBetweenLetters <> OriginalGraphic.AddTrimsBetweenLetters Then MsgBox("AddTrimsBetweenLetters")
        If DestinationGraphic.EmbossWidth <> OriginalGraphic.EmbossWidth Then MsgBox("EmbossWidth")
        If DestinationGraphic.EmbossStitchLength <> OriginalGraphic.EmbossStitchLength Then MsgBox("EmbossStitchLength")
        If DestinationGraphic.EmbossStitchEdges <> OriginalGraphic.EmbossStitchEdges Then MsgBox("EmbossStitchEdges")
        If DestinationGraphic.Comments <> OriginalGraphic.Comments Then MsgBox("Comments")
        If DestinationGraphic.DrawConnectionPaths <> OriginalGraphic.DrawConnectionPaths Then MsgBox("DrawConnectionPaths")
        If DestinationGraphic.MotifAuto <> OriginalGraphic.MotifAuto Then MsgBox("MotifAuto")
        If DestinationGraphic.AlternateColumns <> OriginalGraphic.AlternateColumns Then MsgBox("AlternateColumns")
        If DestinationGraphic.Gap <> OriginalGraphic.Gap Then MsgBox("Gap")
        If DestinationGraphic.MotifOffsetY <> OriginalGraphic.MotifOffsetY Then MsgBox("MotifOffsetY")
        If DestinationGraphic.FlipStitchPattern <> OriginalGraphic.FlipStitchPattern Then MsgBox("FlipStitchPattern")
        If DestinationGraphic.IDText <> OriginalGraphic.IDText Then MsgBox("IDText")
        If DestinationGraphic.StartCap <> OriginalGraphic.StartCap Then MsgBox("StartCap")
        If DestinationGraphic.EndCap <> OriginalGraphic.EndCap Then MsgBox("EndCap")
        If DestinationGraphic.ClampTolerance <> OriginalGraphic.ClampTolerance Then MsgBox("ClampTolerance")
        If DestinationGraphic.PatternScaleXEnd <> OriginalGraphic.PatternScaleXEnd Then MsgBox("PatternScaleXEnd")
        ' The message for a NumberOfLinesInLineColumn difference reads NumberLinesInLineColumn, so
        ' searching for the member name will not find this line from the message text.
        If DestinationGraphic.NumberOfLinesInLineColumn <> OriginalGraphic.NumberOfLinesInLineColumn Then MsgBox("NumberLinesInLineColumn")
        If DestinationGraphic.SatinLinesStitchType <> OriginalGraphic.SatinLinesStitchType Then MsgBox("SatinLinesStitchType")
        If DestinationGraphic.StringArtType <> OriginalGraphic.StringArtType Then MsgBox("StringArtType")
        ' A difference in EdgeSpacing is reported as StringArtSpacing.
        If DestinationGraphic.EdgeSpacing <> OriginalGraphic.EdgeSpacing Then MsgBox("StringArtSpacing")
        If DestinationGraphic.SatinShape <> OriginalGraphic.SatinShape Then MsgBox("SatinShape")
        If DestinationGraphic.DisableCornerShortStitching <> OriginalGraphic.DisableCornerShortStitching Then MsgBox("DisableCornerShortStitching")
        If DestinationGraphic.CurvedFills <> OriginalGraphic.CurvedFills Then MsgBox("CurvedFills")
        If DestinationGraphic.IsShapeCurve <> OriginalGraphic.IsShapeCurve Then MsgBox("IsShapeCurve")
        ' A difference in CurvedSectionLimit is reported as LowestShapedSectionDistance.
        If DestinationGraphic.CurvedSectionLimit <> OriginalGraphic.CurvedSectionLimit Then MsgBox("LowestShapedSectionDistance")
        If DestinationGraphic.EdgePatternLengthScale <> OriginalGraphic.EdgePatternLengthScale Then MsgBox("EdgePatternLengthScale")
        If DestinationGraphic.RunningStitchLength <> OriginalGraphic.RunningStitchLength Then MsgBox("RunningStitchLength")
        ' A difference in AspectRatio is reported as LetteringScaleRatio.
        If DestinationGraphic.AspectRatio <> OriginalGraphic.AspectRatio Then MsgBox("LetteringScaleRatio")
        If DestinationGraphic.MultipleMotifs <> OriginalGraphic.MultipleMotifs Then MsgBox("MultipleMotifs")

        If DestinationGraphic.LockType <> OriginalGraphic.LockType Then MsgBox("LockType")
        If DestinationGraphic.IsSatinShapeCurve <> OriginalGraphic.IsSatinShapeCurve Then MsgBox("IsSatinShapeCurve")
        If DestinationGraphic.IsIntersection <> OriginalGraphic.IsIntersection Then MsgBox("IsIntersection")
        If DestinationGraphic.IsMultiColor <> OriginalGraphic.IsMultiColor Then MsgBox("IsMultiColor")
        If DestinationGraphic.AddTrimAndStop <> OriginalGraphic.AddTrimAndStop Then MsgBox("AddTrimAndStop")
        If DestinationGraphic.StartPathOffset <> OriginalGraphic.StartPathOffset Then MsgBox("StartPathOffset")
        If DestinationGraphic.FillVersion <> OriginalGraphic.FillVersion Then MsgBox("FillVersion")
        If DestinationGraphic.StartEndPoint <> OriginalGraphic.StartEndPoint Then MsgBox("StartEndPoint")
        If DestinationGraphic.UnderlayType <> OriginalGraphic.UnderlayType Then MsgBox("UnderlayType")
        If DestinationGraphic.UnderlayOffset <> OriginalGraphic.UnderlayOffset Then MsgBox("UnderlayOffset")
        If DestinationGraphic.UnderlaySpacing <> OriginalGraphic.UnderlaySpacing Then MsgBox("UnderlaySpacing")
        If DestinationGraphic.GroupApplique <> OriginalGraphic.GroupApplique Then MsgBox("GroupApplique")

    End Sub
    ''' <summary>
    ''' Copies X, Y, Width and Height into a new RectangleF; RectangleF is a structure, so the
    ''' result is a value equal to the argument.
    ''' </summary>
    Public Function CopyClass(ByVal MyRectangle As RectangleF) As RectangleF
        Dim NewRectangle = New RectangleF
        If Not IsNothing(MyRectangle) Then
            NewRectangle.X = MyRectangle.X
            NewRectangle.Y = MyRectangle.Y
            NewRectangle.Width = MyRectangle.Width
            NewRectangle.Height = MyRectangle.Height
        End If
        Return NewRectangle
    End Function
    ''' <summary>
    ''' Returns a new SectionOrderingClass carrying SectionID, IsBackwards, ShowSection and
    ''' IsStartStopReversed; a Nothing source gives a default-constructed object rather than
    ''' Nothing, so the caller never receives Nothing from this overload.
    ''' </summary>
    Public Function CopyClass(ByVal MySections As SectionOrderingClass) As SectionOrderingClass
        Dim NewSections = New SectionOrderingClass()
        If Not IsNothing(MySections) Then
            NewSections.SectionID = MySections.SectionID
            NewSections.IsBackwards = MySections.IsBackwards
            NewSections.ShowSection = MySections.ShowSection
            NewSections.IsStartStopReversed = MySections.IsStartStopReversed
        End If
        Return NewSections
    End Function
    ''' <summary>
    ''' Builds each new item with the four-argument SectionOrderingClass constructor from the source
    ''' item's values; the values are passed by position, so their order must match the
    ''' constructor's parameters. An item that is Nothing throws NullReferenceException when its
    ''' SectionID is read, and a Nothing list yields an empty list.
    ''' </summary>
    Public Function CopyClass(ByRef MySectionOrdering As List(Of SectionOrderingClass)) As List(Of SectionOrderingClass)
        Dim NewSectionOrdering = New List(Of SectionOrderingClass)
        If Not IsNothing(MySectionOrdering) Then
            For I = 0 To MySectionOrdering.Count - 1
                NewSectionOrdering.Add(New SectionOrderingClass(MySectionOrdering.Item(I).SectionID, MySectionOrdering.Item(I).IsBackwards, MySectionOrdering.Item(I).ShowSection, MySectionOrdering.Item(I).IsStartStopReversed))
            Next
        End If
        Return NewSectionOrdering
    End Function
    ''' <summary>
    ''' Each snap is rebuilt from its Type plus copies of NodeList, EqListX and EqListY made by the
    ''' overloads for their types, so the snaps in the copy share no lists with the source. Order is
    ''' kept, an item that is Nothing throws when its Type is read, and a Nothing list yields an
    ''' empty list.
    ''' </summary>
    Public Function CopyClass(ByRef MyNodeSnaps As List(Of NodeSnapsClass)) As List(Of NodeSnapsClass)
        Dim NewNodeSnaps = New List(Of NodeSnapsClass)
        If Not IsNothing(MyNodeSnaps) Then
            For I = 0 To MyNodeSnaps.Count - 1
                NewNodeSnaps.Add(New NodeSnapsClass(MyNodeSnaps.Item(I).Type, CopyClass(MyNodeSnaps.Item(I).NodeList), CopyClass(MyNodeSnaps.Item(I).EqListX), CopyClass(MyNodeSnaps.Item(I).EqListY)))
            Next
        End If
        Return NewNodeSnaps
    End Function
    ''' <summary>
    ''' Single-snap form of the rebuild above; a Nothing source gives a default NodeSnapsClass
    ''' rather than Nothing, and otherwise the default object is replaced by the rebuilt one.
    ''' </summary>
    Public Function CopyClass(ByRef MyNodeSnaps As NodeSnapsClass) As NodeSnapsClass
        Dim NewNodeSnaps = New NodeSnapsClass
        If Not IsNothing(MyNodeSnaps) Then
            NewNodeSnaps = New NodeSnapsClass(MyNodeSnaps.Type, CopyClass(MyNodeSnaps.NodeList), CopyClass(MyNodeSnaps.EqListX), CopyClass(MyNodeSnaps.EqListY))
        End If
        Return NewNodeSnaps
    End Function
    ''' <summary>
    ''' Rebuilds each hoop from twelve positional values; XWidth and YHeight come before Height and
    ''' Width, and the order must match the MultiHoopClass constructor exactly, because swapping two
    ''' values of the same type would store them in the wrong members without any error. A Nothing
    ''' list yields an empty list.
    ''' </summary>
    Public Function CopyClass(ByRef MyMultiHoopClass As List(Of MultiHoopClass)) As List(Of MultiHoopClass)
        Dim NewMyMultiHoopClass = New List(Of MultiHoopClass)
        If Not IsNothing(MyMultiHoopClass) Then
            For I = 0 To MyMultiHoopClass.Count - 1
                NewMyMultiHoopClass.Add(New MultiHoopClass(MyMultiHoopClass.Item(I).IsStitched, MyMultiHoopClass.Item(I).XStart, MyMultiHoopClass.Item(I).YStart, MyMultiHoopClass.Item(I).XWidth, MyMultiHoopClass.Item(I).YHeight, MyMultiHoopClass.Item(I).Height, MyMultiHoopClass.Item(I).Width, MyMultiHoopClass.Item(I).MajorDivision, MyMultiHoopClass.Item(I).MinorDivision, MyMultiHoopClass.Item(I).SnapDistance, MyMultiHoopClass.Item(I).StitchDistanceGuideMarker, MyMultiHoopClass.Item(I).Units))
            Next
        End If
        Return NewMyMultiHoopClass
    End Function
    ''' <summary>
    ''' Rebuilds each motif entry from eleven positional values, StitchPatternFilename through
    ''' FlipStitchPattern, which mirror single settings that GraphicOject also holds; the order must
    ''' match the MultipleMotifClass constructor. A Nothing list yields an empty list.
    ''' </summary>
    Public Function CopyClass(ByRef MyMultipleMotifList As List(Of MultipleMotifClass)) As List(Of MultipleMotifClass)
        Dim NewMultipleMotifList = New List(Of MultipleMotifClass)
        If Not IsNothing(MyMultipleMotifList) Then
            For I = 0 To MyMultipleMotifList.Count - 1
                NewMultipleMotifList.Add(New MultipleMotifClass(MyMultipleMotifList.Item(I).StitchPatternFilename, MyMultipleMotifList.Item(I).Gap, MyMultipleMotifList.Item(I).MotifOffsetY, MyMultipleMotifList.Item(I).PatternAuto, MyMultipleMotifList.Item(I).PatternCount, MyMultipleMotifList.Item(I).PatternOffset, MyMultipleMotifList.Item(I).PatternScale, MyMultipleMotifList.Item(I).PatternScaleXEnd, MyMultipleMotifList.Item(I).PatternScaleY, MyMultipleMotifList.Item(I).PatternScaleYEnd, MyMultipleMotifList.Item(I).FlipStitchPattern))
            Next
        End If
        Return NewMultipleMotifList
    End Function
    ''' <summary>
    ''' Copies the list, not the strings; strings cannot be changed in place, so sharing them
    ''' between the two lists has no visible effect. Order and duplicates are kept, and Nothing
    ''' entries stay Nothing.
    ''' </summary>
    Public Function CopyClass(ByRef MyStringList As List(Of String)) As List(Of String)
        Dim NewStringlist = New List(Of String)
        If Not IsNothing(MyStringList) Then
            For I = 0 To MyStringList.Count - 1
                NewStringlist.Add(MyStringList.Item(I))
            Next
        End If
        Return NewStringlist
    End Function
    ''' <summary>
    ''' PointF is a structure, so Add stores a copy of each point and the new list shares no point
    ''' data with the source.
    ''' </summary>
    Public Function CopyClass(ByRef MyPointFList As List(Of PointF)) As List(Of PointF)
        Dim NewPointFList = New List(Of PointF)
        If Not IsNothing(MyPointFList) Then
            For I = 0 To MyPointFList.Count - 1
                NewPointFList.Add(MyPointFList.Item(I))
            Next
        End If
        Return NewPointFList
    End Function

    ''' <summary>
    ''' Element-wise copy in source order; a Nothing list yields an empty list rather than Nothing.
    ''' </summary>
    Public Function CopyClass(ByRef MyIntegerList As List(Of Integer)) As List(Of Integer)
        Dim NewIntegerList = New List(Of Integer)
        If Not IsNothing(MyIntegerList) Then
            For I = 0 To MyIntegerList.Count - 1
                NewIntegerList.Add(MyIntegerList.Item(I))
            Next
        End If
        Return NewIntegerList
    End Function
    ''' <summary>
    ''' Allocates an array with the same shape, upper bounds given as length minus one, and copies
    ''' row by row: a 3 by 2 source gives New Integer(2, 1) holding all six values. A dimension of
    ''' length zero gives an upper bound of -1, which VB accepts as an empty dimension, and the
    ''' loops then do not run. The argument must not be Nothing, because GetLength is called on it
    ''' before anything else.
    ''' </summary>
    Public Function CopyClass(ByRef MyIntegerArray(,) As Integer) As Integer(,)
        Dim NewIntegerArray = New Integer(MyIntegerArray.GetLength(0) - 1, MyIntegerArray.GetLength(1) - 1) {}
        For I = 0 To MyIntegerArray.GetLength(0) - 1
            For K = 0 To MyIntegerArray.GetLength(1) - 1
                NewIntegerArray(I, K) = MyIntegerArray(I, K)
            Next
        Next
        Return NewIntegerArray
    End Function
    ''' <summary>
    ''' Same element-wise pattern as the other value lists; a Nothing source gives an empty list.
    ''' </summary>
    Public Function CopyClass(ByRef MyBooleanList As List(Of Boolean)) As List(Of Boolean)
        Dim NewBooleanList = New List(Of Boolean)
        If Not IsNothing(MyBooleanList) Then
            For I = 0 To MyBooleanList.Count - 1
                NewBooleanList.Add(MyBooleanList.Item(I))
            Next
        End If
        Return NewBooleanList
    End Function
    ''' <summary>
    ''' Same element-wise pattern for Single values; order is kept and a Nothing source gives an
    ''' empty list.
    ''' </summary>
    Public Function CopyClass(ByRef MySingleList As List(Of Single)) As List(Of Single)
        Dim NewSingleList = New List(Of Single)
        If Not IsNothing(MySingleList) Then
            For I = 0 To MySingleList.Count - 1
                NewSingleList.Add(MySingleList.Item(I))
            Next
        End If
        Return NewSingleList
    End Function
    ''' <summary>
    ''' Returns Nothing for Nothing and otherwise an array of the same length, built through a List
    ''' and ToArray; an empty source gives an empty array. Count on the array is the LINQ extension
    ''' and equals its Length.
    ''' </summary>
    Public Function CopyClass(ByRef MyPointArray As PointF()) As PointF()
        Dim NewPointPointFArray As PointF() = Nothing
        If Not IsNothing(MyPointArray) Then
            Dim NewPointFList = New List(Of PointF)
            For I = 0 To MyPointArray.Count - 1
                NewPointFList.Add(New PointF(MyPointArray(I).X, MyPointArray(I).Y))
            Next
            NewPointPointFArray = NewPointFList.ToArray
        End If
        Return NewPointPointFArray
    End Function
    ''' <summary>
    ''' Integer-point version of the PointF array copy, with the same results for Nothing and empty
    ''' input.
    ''' </summary>
    Public Function CopyClass(ByRef MyPointArray As Point()) As Point()
        Dim NewPointPointArray As Point() = Nothing
        If Not IsNothing(MyPointArray) Then
            Dim NewPointFList = New List(Of Point)
            For I = 0 To MyPointArray.Count - 1
                NewPointFList.Add(New Point(MyPointArray(I).X, MyPointArray(I).Y))
            Next
            NewPointPointArray = NewPointFList.ToArray
        End If
        Return NewPointPointArray
    End Function
    ''' <summary>
    ''' Copies the points from StartIndex to EndIndex inclusive, so StartIndex 2 and EndIndex 4 give
    ''' three points taken from indices 2, 3 and 4. When EndIndex is less than StartIndex the loop
    ''' does not run and an empty array comes back, while an index outside the source throws
    ''' IndexOutOfRangeException. A Nothing source returns Nothing without the indices being
    ''' checked.
    ''' </summary>
    Public Function CopyClass(ByRef MyPointFArray As PointF(), ByVal StartIndex As Integer, ByVal EndIndex As Integer) As PointF()
        Dim NewPointPointFArray As PointF() = Nothing
        If Not IsNothing(MyPointFArray) Then
            Dim NewPointFList = New List(Of PointF)
            For I = StartIndex To EndIndex
                NewPointFList.Add(New PointF(MyPointFArray(I).X, MyPointFArray(I).Y))
            Next
            NewPointPointFArray = NewPointFList.ToArray
        End If
        Return NewPointPointFArray
    End Function
    ''' <summary>
    ''' PointF is a structure, so the result is an equal value built from X and Y.
    ''' </summary>
    Public Function CopyClass(ByRef MyPointF As PointF) As PointF
        Dim NewPoint As New PointF
        If Not IsNothing(MyPointF) Then
            NewPoint = New PointF(MyPointF.X, MyPointF.Y)
        End If
        Return NewPoint
    End Function
    ''' <summary>
    ''' Converts to an integer Point with CInt, which rounds to the nearest integer and sends exact
    ''' halves to the even one: X 2.5 becomes 2, 3.5 becomes 4 and -1.6 becomes -2. A coordinate
    ''' outside the Integer range throws OverflowException.
    ''' </summary>
    Public Function CopyClassInt(ByRef MyPointF As PointF) As Point
        Dim NewPoint As New Point
        If Not IsNothing(MyPointF) Then
            NewPoint = New Point(CInt(MyPointF.X), CInt(MyPointF.Y))
        End If
        Return NewPoint
    End Function
    ''' <summary>
    ''' Copies the array of string references into a new array; Nothing gives Nothing and an empty
    ''' array gives an empty array.
    ''' </summary>
    Public Function CopyClass(ByRef MyStringArray As String()) As String()
        Dim NewPointStringArray As String() = Nothing
        If Not IsNothing(MyStringArray) Then
            Dim NewStringList = New List(Of String)
            For I = 0 To MyStringArray.Count - 1
                NewStringList.Add(MyStringArray(I))
            Next
            NewPointStringArray = NewStringList.ToArray
        End If
        Return NewPointStringArray
    End Function
    ''' <summary>
    ''' Copies each graphic with the single-argument CopyClass, so images, thumbnails and GroupGUID
    ''' are carried, unlike the two-argument overload; a Nothing entry stays Nothing and a Nothing
    ''' list gives an empty list.
    ''' </summary>
    Public Function CopyClass(ByVal MyListOfGraphicObject As List(Of GraphicOject)) As List(Of GraphicOject)
        Dim NewListOfGraphicObject As New List(Of GraphicOject)
        If Not IsNothing(MyListOfGraphicObject) Then
            For I = 0 To MyListOfGraphicObject.Count - 1
                NewListOfGraphicObject.Add(CopyClass(MyListOfGraphicObject(I)))
            Next
        End If
        Return NewListOfGraphicObject
    End Function

    ''' <summary>
    ''' Columns are copied through the overload for their type, while _ID, SectionNumber,
    ''' StartConnections, EndConnections and IsFilled are assigned directly; a Nothing source gives
    ''' a default Sections object rather than Nothing.
    ''' </summary>
    Public Function CopyClass(MySections As Sections) As Sections
        Dim NewSections = New Sections
        If Not IsNothing(MySections) Then
            NewSections.Columns = CopyClass(MySections.Columns)
            NewSections._ID = MySections._ID
            NewSections.SectionNumber = MySections.SectionNumber
            NewSections.StartConnections = MySections.StartConnections
            NewSections.EndConnections = MySections.EndConnections
            NewSections.IsFilled = MySections.IsFilled
        End If
        Return NewSections
    End Function
    ''' <summary>
    ''' Points, pattern, index lists and segments go through the matching overloads, and the start
    ''' and end points are rebuilt from X and Y; a Nothing source gives a default PointColumn rather
    ''' than Nothing.
    ''' </summary>
    Public Function CopyClass(MyPointColumn As PointColumn) As PointColumn
        Dim NewPointColumn = New PointColumn
        If Not IsNothing(MyPointColumn) Then
            NewPointColumn.Points = CopyClass(MyPointColumn.Points)
            NewPointColumn.Pattern = CopyClass(MyPointColumn.Pattern)
            NewPointColumn.ColumnStartPointIndex = CopyClass(MyPointColumn.ColumnStartPointIndex)
            NewPointColumn.ColumnEndPointIndex = CopyClass(MyPointColumn.ColumnEndPointIndex)
            NewPointColumn.Segment = CopyClass(MyPointColumn.Segment)
            NewPointColumn.NumberOfSegments = MyPointColumn.NumberOfSegments
            NewPointColumn.ColumnStartPoint = New PointF(MyPointColumn.ColumnStartPoint.X, MyPointColumn.ColumnStartPoint.Y)
            NewPointColumn.ColumnEndPoint = New PointF(MyPointColumn.ColumnEndPoint.X, MyPointColumn.ColumnEndPoint.Y)
            NewPointColumn.ColumnSpacing = MyPointColumn.ColumnSpacing
            NewPointColumn.BaseColumnIndexX = MyPointColumn.BaseColumnIndexX
            NewPointColumn.BaseColumnStartPointY = MyPointColumn.BaseColumnStartPointY
            NewPointColumn.BaseColumnEndPointY = MyPointColumn.BaseColumnEndPointY
        End If
        Return NewPointColumn
    End Function
    ''' <summary>
    ''' Each column is copied with the PointColumn overload, so a Nothing entry comes back as a
    ''' default PointColumn rather than Nothing; a Nothing list gives an empty list.
    ''' </summary>
    Public Function CopyClass(MyPointColumnList As List(Of PointColumn)) As List(Of PointColumn)
        Dim NewPointColumnList = New List(Of PointColumn)
        If Not IsNothing(MyPointColumnList) Then
            For I = 0 To MyPointColumnList.Count - 1
                NewPointColumnList.Add(CopyClass(MyPointColumnList(I)))
            Next
        End If
        Return NewPointColumnList
    End Function
    ''' <summary>
    ''' Each entry goes through the Sections overload, so a Nothing entry becomes a default Sections
    ''' object in the copy; a Nothing list gives an empty list.
    ''' </summary>
    Public Function CopyClass(MySectionsList As List(Of Sections)) As List(Of Sections)
        Dim NewSectionsList = New List(Of Sections)
        If Not IsNothing(MySectionsList) Then
            For I = 0 To MySectionsList.Count - 1
                NewSectionsList.Add(CopyClass(MySectionsList(I)))
            Next
        End If
        Return NewSectionsList
    End Function
    ''' <summary>
    ''' Entries that are Nothing stay Nothing here, because the single-item overload below returns
    ''' Nothing for Nothing.
    ''' </summary>
    Public Function CopyClass(StitchPointPropertiesList As List(Of StitchPointProperties)) As List(Of StitchPointProperties)
        Dim NewStitchPointPropertiesList = New List(Of StitchPointProperties)
        If Not IsNothing(StitchPointPropertiesList) Then
            For I = 0 To StitchPointPropertiesList.Count - 1
                NewStitchPointPropertiesList.Add(CopyClass(StitchPointPropertiesList.Item(I)))
            Next
        End If
        Return NewStitchPointPropertiesList
    End Function
    ''' <summary>
    ''' Rebuilds the item from eight positional values, SectionID through Comments, whose order must
    ''' match the StitchPointProperties constructor; a Nothing source returns Nothing.
    ''' </summary>
    Public Function CopyClass(MyStitchPointProperties As StitchPointProperties) As StitchPointProperties
        Dim NewStitchPointProperties As StitchPointProperties = Nothing
        If Not IsNothing(MyStitchPointProperties) Then
            NewStitchPointProperties = New StitchPointProperties(MyStitchPointProperties.SectionID, MyStitchPointProperties.StitchType, MyStitchPointProperties.IsMiddle, MyStitchPointProperties.IsStart, MyStitchPointProperties.IsEnd, MyStitchPointProperties.AppliqueStep, MyStitchPointProperties.ColorNumber, MyStitchPointProperties.Comments)
        End If
        Return NewStitchPointProperties
    End Function
    ''' <summary>
    ''' Byte-by-byte copy through a List; the result equals what CopyBySerialization gives for a
    ''' Byte array, which clones instead.
    ''' </summary>
    Public Function CopyClass(ByVal MySByteArray As Byte()) As Byte()
        Dim NewByteArray As Byte() = Nothing
        If Not IsNothing(MySByteArray) Then
            Dim NewList = New List(Of Byte)
            For I = 0 To MySByteArray.Count - 1
                NewList.Add(MySByteArray(I))
            Next
            NewByteArray = NewList.ToArray
        End If
        Return NewByteArray
    End Function
    ''' <summary>
    ''' No serialization takes place despite the name: Clone makes a new array of the same length,
    ''' and since Byte is a value type the copy shares no data with the source. Nothing gives
    ''' Nothing.
    ''' </summary>
    Public Function CopyBySerialization(ByVal MySByteArray As Byte()) As Byte()
        Dim NewSByteArray As Byte() = Nothing
        If Not IsNothing(MySByteArray) Then
            NewSByteArray = CType(MySByteArray.Clone(), Byte())
        End If
        Return NewSByteArray
    End Function
    ''' <summary>
    ''' Clone on a PointF array copies the structures themselves, so the result is independent of
    ''' the source.
    ''' </summary>
    Public Function CopyBySerialization(ByVal MySByteArray As PointF()) As PointF()
        Dim NewSByteArray As PointF() = Nothing
        If Not IsNothing(MySByteArray) Then
            NewSByteArray = CType(MySByteArray.Clone(), PointF())
        End If
        Return NewSByteArray
    End Function
    ''' <summary>
    ''' Clone keeps both dimensions and their bounds, so a 4 by 3 source gives a 4 by 3 copy;
    ''' Nothing gives Nothing.
    ''' </summary>
    Public Function CopyBySerialization(ByVal MySByteArray As Byte(,)) As Byte(,)
        Dim NewSByteArray As Byte(,) = Nothing
        If Not IsNothing(MySByteArray) Then
            NewSByteArray = CType(MySByteArray.Clone(), Byte(,))
        End If
        Return NewSByteArray
    End Function
    ''' <summary>
    ''' Same Clone-based copy as the Byte(,) overload, for Boolean grids.
    ''' </summary>
    Public Function CopyBySerialization(ByVal MySByteArray As Boolean(,)) As Boolean(,)
        Dim NewSByteArray As Boolean(,) = Nothing
        If Not IsNothing(MySByteArray) Then
            NewSByteArray = CType(MySByteArray.Clone(), Boolean(,))
        End If
        Return NewSByteArray
    End Function
    ''' <summary>
    ''' Rebuilds an equal Guid from its bytes; ToByteArray and the Byte() constructor use the same
    ''' byte order, so the value round-trips unchanged.
    ''' </summary>
    Public Function CopyBySerialization(ByVal MyGuid As Guid) As Guid
        Dim NewGuid As Guid = Nothing
        If Not IsNothing(MyGuid) Then
            NewGuid = New Guid(MyGuid.ToByteArray())
        End If
        Return NewGuid
    End Function
    ''' <summary>
    ''' Copies an image by encoding it to PNG in memory and decoding it, which yields a new Image
    ''' object with its own pixel data; Nothing gives Nothing.
    ''' </summary>
    Public Function CopyBySerialization(ByVal MyImage As Image) As Image
        Dim NewImage As Image = Nothing
        If Not IsNothing(MyImage) Then
            ' The stream is neither closed nor disposed here, because an Image created by
            ' FromStream reads from its stream for as long as the image lives; the stream's
            ' lifetime is tied to NewImage.
            Dim SerializationStream As New IO.MemoryStream
            SerializationStream.SetLength(0)
            ' PNG keeps the pixels, alpha included, without loss, and the copy's RawFormat is PNG
            ' whatever format the source had.
            MyImage.Save(SerializationStream, Drawing.Imaging.ImageFormat.Png)
            ' Save leaves the position at the end of the data, where FromStream would find nothing
            ' and throw ArgumentException, so the stream is rewound first.
            SerializationStream.Seek(0, IO.SeekOrigin.Begin)
            NewImage = Image.FromStream(SerializationStream)
        End If
        Return NewImage
    End Function
    ''' <summary>
    ''' Color is a structure, so plain assignment already gives an independent value with the same
    ''' ARGB, name and known-color state.
    ''' </summary>
    Public Function CopyBySerialization(ByVal MyColor As Color) As Color
        Dim NewColor As Color = Nothing
        If Not IsNothing(MyColor) Then
            NewColor = MyColor
        End If
        Return NewColor
    End Function

    ''' <summary>
    ''' Deep copy of any serializable value through a BinaryFormatter round trip in memory.
    ''' </summary>
    Public Function CopyClass(Of T)(ByVal Source As T) As T
        ' A Nothing reference comes back as is; for a value type IsNothing is False and the value
        ' goes through serialization like any other.
        If IsNothing(Source) Then Return Source
        ' The stream is disposed on leaving the block, after Deserialize has read everything back,
        ' so the returned object does not depend on it.
        Using MyStream As New IO.MemoryStream
            Dim MyFormatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
            ' Serialize walks the whole object graph reachable from Source; any type in it without
            ' the Serializable attribute makes this throw SerializationException, and references
            ' shared inside the graph come back shared among themselves in the copy.
            MyFormatter.Serialize(MyStream, Source)
            ' Rewinding puts Deserialize at the first byte written; without it, reading would
            ' start at the end of the data.
            MyStream.Seek(0, IO.SeekOrigin.Begin)
            ' The deserialized graph is entirely new; CType only restores the static type T.
            Return CType(MyFormatter.Deserialize(MyStream), T)
        End Using
    End Function

End Module
