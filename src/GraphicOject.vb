Imports System.Drawing.Drawing2D

Namespace Global.EmbroideryWare

    ''' <summary>
    ''' One design object: an outline (PathPoints/PointTypes/NodeSnaps), its stitch settings, the
    ''' generated stitches and its child objects (holes, underlays, end paths, emboss lines,
    ''' letters). Designs, defaults, lettering sets and pattern files are BinaryFormatter blobs of
    ''' List(Of GraphicOject), so everything reachable from here is serializable except the
    ''' GraphicsPath and Pen members, which are marked NonSerialized and rebuilt by
    ''' InitializeNonSerialiableComponents.
    ''' Units: design coordinates and lengths are tenths of a millimetre.
    ''' </summary>
    <Serializable()>
    Public Class GraphicOject
        Implements IComparable(Of GraphicOject)

        ''' <summary>
        ''' Graphics sort by ID, which is their stitch order.
        ''' </summary>
        Public Function CompareTo(ByVal Other As GraphicOject) As Integer Implements IComparable(Of GraphicOject).CompareTo
            ' A Nothing argument counts as smaller, so it sorts ahead of every real object. Equal
            ' IDs compare as 0, and List.Sort does not keep the earlier order of such ties.
            If Other Is Nothing Then Return 1
            ' Single.CompareTo orders by value, for example ID 2.9 before 3, and places NaN before
            ' every number.
            Return ID.CompareTo(Other.ID)
        End Function

        ' ---- Backing fields used directly by CopyAllParameters ----
        Public _Closed As Boolean
        ''' <summary>
        ''' These public backing fields can be written directly, bypassing the properties below.
        ''' Since the properties only get and set, both routes leave the same state.
        ''' </summary>
        Public _Color As Color = System.Drawing.Color.Black
        ''' <summary>
        ''' BinaryFormatter records fields by name, so renaming a serialized field such as this one
        ''' breaks the match with files already written.
        ''' </summary>
        Public _ConstuctionLine As Boolean
        Public _ID As Single

        ''' <summary>Path is a closed figure.</summary>
        Public Property Closed() As Boolean
            Get
                Return _Closed
            End Get
            Set(ByVal value As Boolean)
                _Closed = value
            End Set
        End Property

        ''' <summary>Display/thread colour, normally GetColorFromIndex(ColorNumber).</summary>
        Public Property Color() As Color
            Get
                Return _Color
            End Get
            Set(ByVal value As Color)
                _Color = value
            End Set
        End Property

        ''' <summary>Object is a construction/guide line and is not stitched.</summary>
        Public Property ConstructionLine() As Boolean
            Get
                Return _ConstuctionLine
            End Get
            Set(ByVal value As Boolean)
                _ConstuctionLine = value
            End Set
        End Property

        ''' <summary>
        ''' 1-based position in the object list. Single, so reordering can use ID ± 0.1 and sort.
        ''' </summary>
        Public Property ID() As Single
            Get
                Return _ID
            End Get
            Set(ByVal value As Single)
                _ID = value
            End Set
        End Property

        ' ---- Geometry ----
        Public PathPoints As New List(Of PointF)
        Public PointTypes As New List(Of String)            'EndPoint, ControlPoint, ImagePoint, KnotPoint, StopPoint, Bridge
        Public NodeSnaps As New List(Of NodeSnapsClass)     'One per path point
        ''' <summary>
        ''' HandlePoints and PathPointsFlattened start as empty arrays rather than Nothing, so a new
        ''' object can be looped over before its path is built. A deserialized object keeps whatever
        ''' the file stored.
        ''' </summary>
        Public HandlePoints As PointF() = New PointF() {}
        Public PathPointsFlattened As PointF() = New PointF() {}
        ''' <summary>
        ''' Filled by DefinePointsForm with whole-number grid points, ordered by X and, for equal X,
        ''' from highest Y to lowest, with Y positive above the centre row. An empty list is written
        ''' when no cell is black.
        ''' </summary>
        Public EdgeObjectPoints As New List(Of PointF)
        Public JumpAnchorPoints As New List(Of PointF)
        Public OriginalBoundingRectangle As RectangleF
        Public BoundingBoxRectangle As RectangleF
        Public FigureOutsideEndpoints As New List(Of Integer)
        Public FigureInsideEndpoints As New List(Of Integer)

        ' ---- Stitches ----
        Public StichLinePoints As New List(Of PointF)
        ''' <summary>
        ''' Holds one StitchPointProperties per entry of StichLinePoints, so code that adds or
        ''' removes stitch points has to keep both lists the same length.
        ''' </summary>
        Public StitchLineInfo As New List(Of StitchPointProperties)
        ''' <summary>
        ''' Set by OpenStitchPattern, which replaces the list rather than clearing it, so a
        ''' reference taken earlier keeps the old points.
        ''' </summary>
        Public StichObjectPoints As New List(Of PointF)
        Public StitchLinePointsBeforeAddPointsToLongLines As Integer

        ' ---- Tree and identity ----
        Public ChildGraphic As New List(Of GraphicOject)
        Public GroupGUID As Guid
        Public TempGuid As Guid
        Public IDText As String = ""
        ''' <summary>
        ''' Read by DefinePointsForm, AddStartPathGraphic and IsAnyGraphicSelected. Several objects
        ''' can be selected at once, and some of these callers act only on the first one in list
        ''' order.
        ''' </summary>
        Public Selected As Boolean
        Public Hide As Boolean
        Public Comments As String = ""
        ''' <summary>
        ''' For a section start-path child, AddStartPathGraphic sets this to the section's SectionID
        ''' plus one. For example, a section with SectionID 2 gets start paths with SectionID 3, and
        ''' a new start path for it replaces the old one.
        ''' </summary>
        Public SectionID As Integer
        ''' <summary>
        ''' Built through the parameterless MultiHoopClass constructor, which reads
        ''' StartUp.AppSettings, so constructing a GraphicOject needs the settings loaded.
        ''' Deserialization skips this initializer and keeps the stored hoops.
        ''' </summary>
        Public MultiHoop As New List(Of MultiHoopClass) From {New MultiHoopClass}

        ' ---- Child roles ----
        Public IsAdded As Boolean
        Public IsHole As Boolean
        Public IsUnderlay As Boolean
        Public IsEndPath As Boolean
        Public IsEmboss As Boolean
        Public IsShapeCurve As Boolean
        Public IsSatinShapeCurve As Boolean
        Public IsIntersection As Boolean
        ''' <summary>
        ''' AddStartPathGraphic sets this flag and matches it together with SectionID to find the
        ''' start path it replaces.
        ''' </summary>
        Public IsSectionStartPath As Boolean

        ' ---- Stitch settings ----
        Public TypeOfStichLine As String
        Public ColorNumber As Integer
        ''' <summary>
        ''' Measured in tenths of a millimetre, so the factory 25 is a 2.5 mm stitch.
        ''' AddStartPathGraphic copies the parent's value onto a new start path.
        ''' </summary>
        Public StichLength As Single
        Public RunningStitchLength As Single
        Public AddStitchesToLines As Boolean
        Public AddStitchesToLinesType As String
        Public AddStitchesToJumpLines As Boolean
        Public NumberOfSplits As Integer
        Public NumberOfSplitsOffset As Single
        Public LockAtStart As Boolean
        Public LockAtEnd As Boolean
        Public LockType As String
        Public AddTrimAndStop As Boolean
        Public GroupColors As Boolean
        Public GroupApplique As Boolean
        Public UsePreviousGraphicsLastPointForStartPath As Boolean
        Public EditJumpStitches As String
        Public Filename As String

        ' ---- Applique ----
        Public IsApplique As Boolean
        Public AppliqueStep As String
        Public AppliqueSatinWidth As Integer
        Public UsePlacementLine As Boolean
        Public UseCuttingLine As Boolean
        Public UseTackdown As Boolean
        Public UseTopStitch As Boolean

        ' ---- Cutwork ----
        Public NumberOfCutters As String
        Public CutLineLength As Integer
        Public TabSize As Integer
        Public CutterSpacing As Integer

        ' ---- Satin ----
        Public CurveCloseness As Single
        Public SatinWidthInside As Single
        Public SatinWidthOutside As Single
        Public SatinSpacing As Single
        Public SatinSpacingSide As String
        Public SatinEditType As String
        Public SatinManual As Boolean
        Public SatinShape As String
        Public SatinLinesStitchType As String
        Public NumberOfLinesInLineColumn As Integer
        Public ClampTolerance As Single
        Public DisableCornerShortStitching As Boolean
        Public StartCap As String
        Public EndCap As String
        Public Taper As String
        Public FeatherEdgeType As String
        Public FeatherInside As Single
        Public FeatherOutside As Single
        Public EdgePatternFilename As String
        Public EdgePatternLengthScale As Single
        Public StartEndPoint As String
        Public UnderlayType As String
        Public UnderlayOffset As Integer
        Public UnderlaySpacing As Integer
        Public StringArtType As String
        Public EdgeSpacing As Integer

        ' ---- Fill ----
        Public Angle As Single
        Public Spacing As Single
        Public SpacingMax As Single
        Public EvenSpacing As Boolean
        Public SoftFillEdge As Boolean
        Public CurvedFills As Boolean
        Public CurvedSectionLimit As Single
        Public StartPathOffset As Integer
        Public FillVersion As String
        Public FillState As String
        Public GradientFilename As String
        Public PatternIncX As Single
        Public PatternIncY As Single
        Public FillOffsetX As Single
        Public FillOffsetY As Single
        Public ProgWidth As Integer
        Public ProgHeight As Integer
        Public ProgOffset As Integer
        Public ProgRandom As Boolean
        ''' <summary>
        ''' EmbossWidth, EmbossStitchLength and EmbossStitchEdges are edited per emboss child
        ''' through EmbossControl's grid. That grid reads text with Val, so a non-numeric entry is
        ''' stored as 0.
        ''' </summary>
        Public EmbossWidth As Single
        Public EmbossStitchLength As Single
        Public EmbossStitchEdges As Boolean
        Public EditFillOrder As String
        ''' <summary>
        ''' Serialized with the object; neither SetToDefaults overload touches it, so the sections
        ''' survive a reset of the settings.
        ''' </summary>
        Public SectionOrdering As New List(Of SectionOrderingClass)
        Public CombineSections As String = ""
        ''' <summary>
        ''' AddStartPathGraphic acts only when this index lies from 0 to SectionOrdering.Count - 1.
        ''' A value of -1, or an index left over after the list shrinks, makes it do nothing.
        ''' </summary>
        Public CurrentSectionSelectedItem As Integer
        Public CurrentTopOfGridItem As Integer

        ' ---- Stitch pattern / motif ----
        Public StitchPatternFilename As String
        Public PatternAuto As Boolean
        Public PatternCount As Integer
        Public PatternOffset As Single
        Public PatternScale As Single
        Public PatternScaleXEnd As Single
        Public PatternScaleY As Single
        Public PatternScaleYEnd As Single
        Public FlipStitchPattern As Boolean
        Public DrawConnectionPaths As Boolean
        Public MotifAuto As Boolean
        Public AlternateColumns As Boolean
        Public MotifOffsetY As Single
        Public Gap As Single
        Public MultipleMotifs As Boolean
        ''' <summary>
        ''' Each entry copies the motif fields held on this object (see MultipleMotifClass); neither
        ''' SetToDefaults overload touches this list.
        ''' </summary>
        Public MultipleMotifsList As New List(Of MultipleMotifClass)

        ' ---- Lettering ----
        Public LetteringText As String = ""
        ''' <summary>
        ''' Letters whose LetterID is " " or "" get no cell in the FontSelectionControl preview.
        ''' </summary>
        Public LetterID As String = ""
        Public LetteringFilename As String = ""
        Public LetteringScale As Single
        Public AspectRatio As Single
        Public FitToLine As Boolean
        Public CanScaleLetters As Boolean = True
        Public OnlyScaleLettersUp As Boolean
        Public ShapeLettersType As String
        Public AddTrimsBetweenLetters As Boolean
        Public TextSpacingAuto As String
        Public TextSpacingValue As Integer
        Public TextStartOffset As Integer
        Public TextEndOffset As Integer
        ''' <summary>
        ''' TextSpacing, TextYOffset, TextRotation, TextSkewX, TextSkewY and LetterIsNotStitched
        ''' start as empty lists and are not reset by SetToDefaults.
        ''' </summary>
        Public TextSpacing As New List(Of Integer)
        Public TextYOffset As New List(Of Integer)
        Public TextRotation As New List(Of Integer)
        Public TextSkewX As New List(Of Single)
        Public TextSkewY As New List(Of Single)
        Public LetterIsNotStitched As New List(Of Boolean)
        Public IsMultiColor As Boolean
        Public MultiColorsOriginal As New List(Of Integer)
        Public MultiColorsNew As New List(Of Integer)
        Public EmbroiderySetCreater As String = ""
        Public MonogramText As String = ""

        ' ---- Linked object ----
        Public LinkObjectFileName As String = ""
        Public LinkObjectToFileName As Boolean

        ' ---- Image ----
        Public Image As Image
        Public ImageX As Single
        Public ImageY As Single
        Public ImageScale As Single = 1
        Public ShowImage As Boolean
        ''' <summary>
        ''' Opacity is one of the settings that both SetToDefaults overloads reset (factory value
        ''' 1), while the image and its position are left alone.
        ''' </summary>
        Public Opacity As Single
        Public ThumbnailBitmap As Image

        ' ---- Editor state and dirty flags ----
        Public PathNeedsUpdate As Boolean = True
        Public StitchesNeedUpdate As Boolean = True
        Public StitchesPathNeedUpdate As Boolean = True
        Public ThumbnailNeedsUpdate As Boolean = True
        Public AddToUndoBuffer As Boolean
        Public OverThisHandle As Integer = -1

        ' ---- Runtime drawing objects (not serializable; see InitializeNonSerialiableComponents) ----
        <NonSerialized()> Public MainPath As GraphicsPath
        <NonSerialized()> Public MainPathFlattened As GraphicsPath
        <NonSerialized()> Public JumpPath As GraphicsPath
        <NonSerialized()> Public StitchPath As GraphicsPath
        <NonSerialized()> Public StitchStartPath As GraphicsPath
        <NonSerialized()> Public StitchEndPath As GraphicsPath
        <NonSerialized()> Public HandlePath As List(Of GraphicsPath)
        <NonSerialized()> Public BoundingBoxHandlePath As List(Of GraphicsPath)
        <NonSerialized()> Public SectionPath As List(Of GraphicsPath)
        <NonSerialized()> Public StitchPathList As List(Of GraphicsPath)
        <NonSerialized()> Public StitchPathPenList As List(Of Pen)

        ''' <summary>
        ''' A new object has empty lists, one hoop, its runtime paths and the built-in settings.
        ''' Deserialization does not run this; callers then call InitializeNonSerialiableComponents.
        ''' </summary>
        Public Sub New()
            ' Field initializers have already run, so the lists and the single hoop exist before
            ' the runtime paths and factory settings are applied.
            InitializeNonSerialiableComponents()
            SetFactorySettings()
        End Sub

        ''' <summary>
        ''' Creates fresh, empty runtime paths and pens (the members BinaryFormatter skips). Only
        ''' those members change; serialized data is left as it is, and children are not visited.
        ''' </summary>
        Public Sub InitializeNonSerialiableComponents()
            ' Each call replaces every runtime path and pen list with a new empty one, so anything
            ' drawn into the old ones is gone.
            MainPath = New GraphicsPath
            MainPathFlattened = New GraphicsPath
            JumpPath = New GraphicsPath
            StitchPath = New GraphicsPath
            StitchStartPath = New GraphicsPath
            StitchEndPath = New GraphicsPath
            HandlePath = New List(Of GraphicsPath)
            BoundingBoxHandlePath = New List(Of GraphicsPath)
            SectionPath = New List(Of GraphicsPath)
            StitchPathList = New List(Of GraphicsPath)
            StitchPathPenList = New List(Of Pen)
        End Sub

        ''' <summary>
        ''' Copies the stitch settings of Template (the defaults object) onto this object, then sets
        ''' the colour. Geometry, children, identity, selection, lettering content and image are not
        ''' touched. TypeOfStichLine and SatinManual are overwritten too.
        ''' </summary>
        Public Sub SetToDefaults(ByVal Template As GraphicOject, ByVal ColorNumber As Integer, ByVal Color As Color)
            ' Copies field by field, over the same fields that SetFactorySettings sets, so a new
            ' stitch setting has to be added to both methods to be copied and reset alike.
            ' IsApplique and MultipleMotifs are not among them.
            TypeOfStichLine = Template.TypeOfStichLine
            StichLength = Template.StichLength
            RunningStitchLength = Template.RunningStitchLength
            AddStitchesToLines = Template.AddStitchesToLines
            AddStitchesToLinesType = Template.AddStitchesToLinesType
            AddStitchesToJumpLines = Template.AddStitchesToJumpLines
            NumberOfSplits = Template.NumberOfSplits
            NumberOfSplitsOffset = Template.NumberOfSplitsOffset
            LockAtStart = Template.LockAtStart
            LockAtEnd = Template.LockAtEnd
            LockType = Template.LockType
            AddTrimAndStop = Template.AddTrimAndStop
            GroupColors = Template.GroupColors
            GroupApplique = Template.GroupApplique
            UsePreviousGraphicsLastPointForStartPath = Template.UsePreviousGraphicsLastPointForStartPath
            EditJumpStitches = Template.EditJumpStitches
            ' Filename is copied along with the settings, so an object made from the defaults
            ' carries the template's Filename.
            Filename = Template.Filename

            AppliqueStep = Template.AppliqueStep
            AppliqueSatinWidth = Template.AppliqueSatinWidth
            UsePlacementLine = Template.UsePlacementLine
            UseCuttingLine = Template.UseCuttingLine
            UseTackdown = Template.UseTackdown
            UseTopStitch = Template.UseTopStitch

            NumberOfCutters = Template.NumberOfCutters
            CutLineLength = Template.CutLineLength
            TabSize = Template.TabSize
            CutterSpacing = Template.CutterSpacing

            CurveCloseness = Template.CurveCloseness
            SatinWidthInside = Template.SatinWidthInside
            SatinWidthOutside = Template.SatinWidthOutside
            SatinSpacing = Template.SatinSpacing
            SatinSpacingSide = Template.SatinSpacingSide
            SatinEditType = Template.SatinEditType
            SatinManual = Template.SatinManual
            SatinShape = Template.SatinShape
            SatinLinesStitchType = Template.SatinLinesStitchType
            NumberOfLinesInLineColumn = Template.NumberOfLinesInLineColumn
            ClampTolerance = Template.ClampTolerance
            DisableCornerShortStitching = Template.DisableCornerShortStitching
            StartCap = Template.StartCap
            EndCap = Template.EndCap
            Taper = Template.Taper
            FeatherEdgeType = Template.FeatherEdgeType
            FeatherInside = Template.FeatherInside
            FeatherOutside = Template.FeatherOutside
            EdgePatternFilename = Template.EdgePatternFilename
            EdgePatternLengthScale = Template.EdgePatternLengthScale
            StartEndPoint = Template.StartEndPoint
            UnderlayType = Template.UnderlayType
            UnderlayOffset = Template.UnderlayOffset
            UnderlaySpacing = Template.UnderlaySpacing
            StringArtType = Template.StringArtType
            EdgeSpacing = Template.EdgeSpacing

            Angle = Template.Angle
            Spacing = Template.Spacing
            SpacingMax = Template.SpacingMax
            EvenSpacing = Template.EvenSpacing
            SoftFillEdge = Template.SoftFillEdge
            CurvedFills = Template.CurvedFills
            CurvedSectionLimit = Template.CurvedSectionLimit
            StartPathOffset = Template.StartPathOffset
            FillVersion = Template.FillVersion
            FillState = Template.FillState
            GradientFilename = Template.GradientFilename
            PatternIncX = Template.PatternIncX
            PatternIncY = Template.PatternIncY
            FillOffsetX = Template.FillOffsetX
            FillOffsetY = Template.FillOffsetY
            ProgWidth = Template.ProgWidth
            ProgHeight = Template.ProgHeight
            ProgOffset = Template.ProgOffset
            ProgRandom = Template.ProgRandom
            EmbossWidth = Template.EmbossWidth
            EmbossStitchLength = Template.EmbossStitchLength
            EmbossStitchEdges = Template.EmbossStitchEdges
            EditFillOrder = Template.EditFillOrder

            StitchPatternFilename = Template.StitchPatternFilename
            PatternAuto = Template.PatternAuto
            PatternCount = Template.PatternCount
            PatternOffset = Template.PatternOffset
            PatternScale = Template.PatternScale
            PatternScaleXEnd = Template.PatternScaleXEnd
            PatternScaleY = Template.PatternScaleY
            PatternScaleYEnd = Template.PatternScaleYEnd
            FlipStitchPattern = Template.FlipStitchPattern
            DrawConnectionPaths = Template.DrawConnectionPaths
            MotifAuto = Template.MotifAuto
            AlternateColumns = Template.AlternateColumns
            MotifOffsetY = Template.MotifOffsetY
            Gap = Template.Gap

            LetteringScale = Template.LetteringScale
            AspectRatio = Template.AspectRatio
            FitToLine = Template.FitToLine
            ShapeLettersType = Template.ShapeLettersType
            AddTrimsBetweenLetters = Template.AddTrimsBetweenLetters
            TextSpacingAuto = Template.TextSpacingAuto
            TextSpacingValue = Template.TextSpacingValue

            Opacity = Template.Opacity

            ' Me. is required because the parameters are named ColorNumber and Color; without it,
            ' each would be assigned to itself and the object's colour would stay unchanged.
            Me.ColorNumber = ColorNumber
            Me.Color = Color
        End Sub

        ''' <summary>
        ''' Resets the same stitch settings that the template form copies to the built-in values,
        ''' then sets the colour.
        ''' </summary>
        Public Sub SetToDefaults(ByVal ColorNumber As Integer, ByVal Color As Color)
            ' Resets the same field set as the template overload; for example, StichLength returns
            ' to 25 and UnderlayType to "None" whatever they held before.
            SetFactorySettings()
            Me.ColorNumber = ColorNumber
            Me.Color = Color
        End Sub

        ''' <summary>
        ''' Built-in settings: a single run stitch of 2.5 mm with locks, 0.4 mm satin and fill
        ''' density, no underlay. Lengths are in tenths of a millimetre.
        ''' </summary>
        Private Sub SetFactorySettings()
            TypeOfStichLine = "Single"
            StichLength = 25
            ' RunningStitchLength 20 is 2 mm, shorter than the 2.5 mm StichLength.
            RunningStitchLength = 20
            AddStitchesToLines = True
            AddStitchesToLinesType = "Normal"
            AddStitchesToJumpLines = False
            NumberOfSplits = 1
            NumberOfSplitsOffset = 0
            LockAtStart = True
            LockAtEnd = True
            LockType = "Last3Once"
            AddTrimAndStop = False
            GroupColors = False
            GroupApplique = False
            UsePreviousGraphicsLastPointForStartPath = False
            EditJumpStitches = "Auto"
            Filename = ""

            AppliqueStep = "TopStitches"
            AppliqueSatinWidth = 0
            UsePlacementLine = True
            UseCuttingLine = True
            UseTackdown = True
            UseTopStitch = True

            NumberOfCutters = "2 Cutwork Needles"
            CutLineLength = 50
            TabSize = 10
            CutterSpacing = 5

            CurveCloseness = 1
            ' Inside and outside widths are set separately, 15 each, which is 1.5 mm each by the
            ' unit rule.
            SatinWidthInside = 15
            SatinWidthOutside = 15
            SatinSpacing = 4
            SatinSpacingSide = "Auto"
            SatinEditType = "Line"
            SatinManual = False
            SatinShape = "Satin"
            SatinLinesStitchType = "Single"
            NumberOfLinesInLineColumn = 2
            ClampTolerance = 2
            DisableCornerShortStitching = False
            StartCap = "None"
            EndCap = "None"
            Taper = "None"
            FeatherEdgeType = "Offset"
            FeatherInside = 0
            FeatherOutside = 0
            EdgePatternFilename = ""
            EdgePatternLengthScale = 1
            StartEndPoint = "Opposite"
            UnderlayType = "None"
            UnderlayOffset = 4
            UnderlaySpacing = 20
            StringArtType = "Progressive"
            EdgeSpacing = 50

            Angle = 45
            Spacing = 4
            SpacingMax = 8
            EvenSpacing = False
            SoftFillEdge = False
            CurvedFills = False
            CurvedSectionLimit = 0
            StartPathOffset = 0
            FillVersion = "V1"
            FillState = "Auto"
            GradientFilename = ""
            PatternIncX = 1
            PatternIncY = 1
            FillOffsetX = 0
            FillOffsetY = 0
            ProgWidth = 10
            ProgHeight = 10
            ProgOffset = 0
            ProgRandom = False
            ' The emboss defaults are width 10 (1 mm) and stitch length 25 (2.5 mm, the same as
            ' StichLength), with edges not stitched.
            EmbossWidth = 10
            EmbossStitchLength = 25
            EmbossStitchEdges = False
            EditFillOrder = "Auto"

            StitchPatternFilename = ""
            PatternAuto = True
            PatternCount = 1
            PatternOffset = 0
            PatternScale = 1
            PatternScaleXEnd = 1
            PatternScaleY = 1
            PatternScaleYEnd = 1
            FlipStitchPattern = False
            DrawConnectionPaths = True
            MotifAuto = True
            AlternateColumns = False
            MotifOffsetY = 0
            Gap = 0

            LetteringScale = 1
            AspectRatio = 1
            FitToLine = False
            ShapeLettersType = "None"
            AddTrimsBetweenLetters = False
            TextSpacingAuto = "Auto"
            TextSpacingValue = 0

            Opacity = 1
        End Sub
    End Class

    ''' <summary>
    ''' Snap/equation constraint of one path point, kept parallel to PathPoints. Type is "", "A",
    ''' "AN", or contains "T0"/"T1"/"T2".
    ''' </summary>
    <Serializable()>
    Public Class NodeSnapsClass
        Public Type As String = ""
        Public NodeList As List(Of Integer)
        Public EqListX As List(Of String)
        Public EqListY As List(Of String)

        ''' <summary>
        ''' All three lists are created, so no member of a new NodeSnapsClass is Nothing.
        ''' </summary>
        Public Sub New()
            NodeList = New List(Of Integer)
            EqListX = New List(Of String)
            EqListY = New List(Of String)
        End Sub

        ''' <summary>
        ''' NodeList is kept by reference, not copied, so later changes to the caller's list show up
        ''' in this snap.
        ''' </summary>
        Public Sub New(ByVal Type As String, ByVal NodeList As List(Of Integer))
            Me.Type = Type
            Me.NodeList = NodeList
            EqListX = New List(Of String)
            EqListY = New List(Of String)
        End Sub

        ''' <summary>
        ''' All four lists are stored by reference; passing Nothing for EqListX or EqListY leaves
        ''' that member Nothing.
        ''' </summary>
        Public Sub New(ByVal Type As String, ByVal NodeList As List(Of Integer), ByVal EqListX As List(Of String), ByVal EqListY As List(Of String))
            Me.Type = Type
            Me.NodeList = NodeList
            Me.EqListX = EqListX
            Me.EqListY = EqListY
        End Sub
    End Class

    ''' <summary>
    ''' Order, direction and visibility of one fill section.
    ''' </summary>
    <Serializable()>
    Public Class SectionOrderingClass
        Public SectionID As Integer
        Public IsBackwards As Boolean
        Public ShowSection As Boolean
        Public IsStartStopReversed As Boolean

        ''' <summary>
        ''' Leaves SectionID at 0 and all three flags False.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Sub New(ByVal SectionID As Integer, ByVal IsBackwards As Boolean, ByVal ShowSection As Boolean, ByVal IsStartStopReversed As Boolean)
            Me.SectionID = SectionID
            Me.IsBackwards = IsBackwards
            Me.ShowSection = ShowSection
            Me.IsStartStopReversed = IsStartStopReversed
        End Sub
    End Class

    ''' <summary>
    ''' One hoop of a design; the index in GraphicOject.MultiHoop is the hoop number. Hoop 0
    ''' carries the grid settings (Width, Height, divisions, snap, units) that
    ''' UpdateGridAppsettings copies into AppSettings.Grid; other hoops use the XStart/YStart/
    ''' XWidth/YHeight area.
    ''' </summary>
    <Serializable()>
    Public Class MultiHoopClass
        Public IsStitched As Boolean
        Public XStart As Single
        Public YStart As Single
        Public XWidth As Single
        Public YHeight As Single
        Public Height As Single
        Public Width As Single
        Public MajorDivision As Integer
        Public MinorDivision As Integer
        Public SnapDistance As Integer
        Public StitchDistanceGuideMarker As Integer
        Public Units As Integer

        ''' <summary>
        ''' A stitched hoop taking the current grid settings, centred on the origin.
        ''' </summary>
        Public Sub New()
            ' For example, with a grid of Width 1000 and Height 800, the hoop gets XStart -500,
            ' XWidth 1000, YStart 400 and YHeight 800.
            IsStitched = True
            ' Reads Global.RalnoFen.StartUp.AppSettings, so it needs AppSettings with its Grid and
            ' Defaults in place. Every new GraphicOject runs this through its MultiHoop
            ' initializer.
            With Global.RalnoFen.StartUp.AppSettings
                Height = .Grid.Height
                Width = .Grid.Width
                MajorDivision = .Grid.MajorDivision
                MinorDivision = .Grid.MinorDivision
                SnapDistance = .Grid.SnapDistance
                Units = .Grid.Units
                StitchDistanceGuideMarker = .Defaults.StitchDistanceGuideMarker
            End With
            ' The area fields are derived after the With block, from the Width and Height just
            ' copied from the grid.
            XWidth = Width
            YHeight = Height
            XStart = -Width / 2
            YStart = Height / 2
        End Sub

        ''' <summary>
        ''' Copies every argument as given, with no check that the area matches Width and Height.
        ''' </summary>
        Public Sub New(ByVal IsStitched As Boolean, ByVal XStart As Single, ByVal YStart As Single, ByVal XWidth As Single, ByVal YHeight As Single,
                       ByVal Height As Single, ByVal Width As Single, ByVal MajorDivision As Integer, ByVal MinorDivision As Integer,
                       ByVal SnapDistance As Integer, ByVal StitchDistanceGuideMarker As Integer, ByVal Units As Integer)
            Me.IsStitched = IsStitched
            Me.XStart = XStart
            Me.YStart = YStart
            Me.XWidth = XWidth
            Me.YHeight = YHeight
            Me.Height = Height
            Me.Width = Width
            Me.MajorDivision = MajorDivision
            Me.MinorDivision = MinorDivision
            Me.SnapDistance = SnapDistance
            Me.StitchDistanceGuideMarker = StitchDistanceGuideMarker
            Me.Units = Units
        End Sub
    End Class

    ''' <summary>
    ''' A snapshot of the motif settings of a GraphicOject, one per motif of a multiple-motif fill.
    ''' </summary>
    <Serializable()>
    Public Class MultipleMotifClass
        ''' <summary>
        ''' There is no parameterless constructor; BinaryFormatter does not need one, since it
        ''' restores fields without calling constructors.
        ''' </summary>
        Public StitchPatternFilename As String
        Public Gap As Single
        Public MotifOffsetY As Single
        Public PatternAuto As Boolean
        Public PatternCount As Integer
        Public PatternOffset As Single
        Public PatternScale As Single
        Public PatternScaleXEnd As Single
        Public PatternScaleY As Single
        Public PatternScaleYEnd As Single
        Public FlipStitchPattern As Boolean

        ''' <summary>
        ''' Arguments follow the field order above and are stored as given.
        ''' </summary>
        Public Sub New(ByVal StitchPatternFilename As String, ByVal Gap As Single, ByVal MotifOffsetY As Single, ByVal PatternAuto As Boolean,
                       ByVal PatternCount As Integer, ByVal PatternOffset As Single, ByVal PatternScale As Single, ByVal PatternScaleXEnd As Single,
                       ByVal PatternScaleY As Single, ByVal PatternScaleYEnd As Single, ByVal FlipStitchPattern As Boolean)
            Me.StitchPatternFilename = StitchPatternFilename
            Me.Gap = Gap
            Me.MotifOffsetY = MotifOffsetY
            Me.PatternAuto = PatternAuto
            Me.PatternCount = PatternCount
            Me.PatternOffset = PatternOffset
            Me.PatternScale = PatternScale
            Me.PatternScaleXEnd = PatternScaleXEnd
            Me.PatternScaleY = PatternScaleY
            Me.PatternScaleYEnd = PatternScaleYEnd
            Me.FlipStitchPattern = FlipStitchPattern
        End Sub
    End Class

    ''' <summary>
    ''' Properties of one stitch point, parallel to GraphicOject.StichLinePoints. SectionID -1 means
    ''' no section; AppliqueStep is the code from ReturnAppliqueType.
    ''' </summary>
    <Serializable()>
    Public Class StitchPointProperties
        Public SectionID As Integer
        Public StitchType As Integer
        Public IsMiddle As Boolean
        Public IsStart As Boolean
        Public IsEnd As Boolean
        Public AppliqueStep As Integer
        Public ColorNumber As Integer
        Public Comments As String

        Public Sub New(ByVal SectionID As Integer, ByVal StitchType As Integer, ByVal IsMiddle As Boolean, ByVal IsStart As Boolean,
                       ByVal IsEnd As Boolean, ByVal AppliqueStep As Integer, ByVal ColorNumber As Integer, ByVal Comments As String)
            Me.SectionID = SectionID
            Me.StitchType = StitchType
            Me.IsMiddle = IsMiddle
            Me.IsStart = IsStart
            Me.IsEnd = IsEnd
            Me.AppliqueStep = AppliqueStep
            Me.ColorNumber = ColorNumber
            Me.Comments = Comments
        End Sub
    End Class

    ''' <summary>
    ''' Holder for the right-click menu options (Misc.MyRightMenuOptions). The menu layout itself is
    ''' kept in AppSettings.Defaults.UserRightMenuItems.
    ''' </summary>
    Public Class RightMenuOptions
    End Class

End Namespace
