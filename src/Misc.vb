Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Windows.Forms.AxHost
Imports System.Threading
Imports System.ComponentModel
Imports System.Net

Module Misc

    Public LicenseMode As Integer
    Public LicensedDate As String
    Public InstructionFile() As String
    Public RunWorkListThread As Threading.Thread

    Public UpgradeDate As String = "20211130" 'Used to determine the upgrade window

    Public PromotionalFolder = "https://downloads.example/promotions/"
    ''' <summary>
    ''' Built once when the module initialises; assigning PromotionalFolder later does not change
    ''' this address.
    ''' </summary>
    Public PromotionalAddress As String = PromotionalFolder & "PurchasedCustomer.txt"

    ''' <summary>
    ''' Stitch type names are compared as literal strings elsewhere in this module, such as "Satin",
    ''' "LineSatins", "Construction" and "Cutwork". Renaming one here means changing those
    ''' comparisons too.
    ''' </summary>
    Public MyTypeOfStichLines() As String = {"AsDrawnSingle", "AsDrawnDouble", "AsDrawnTriple", "AsDrawnQuad",
                                             "Single", "Double", "Triple", "Quad", "Chain", "Hand",
                                             "Wide", "Jump", "Fill", "MotifFill", "FillPattern", "Construction",
                                             "StitchPattern", "Satin",
                                             "LineSatins",
                                             "StringArt",
                                             "Cutwork", "Lettering", "EnvelopeLettering", "ObjectPattern"}

    Public MyTypeOfAddStitches() As String = {"Normal", "Random", "FillPattern", "FillPatternWithGuideCurve", "NumberOfSplits", "Embosses"}
    Public MyTypeOfAddStitchesLineSatins() As String = {"Normal", "Random", "RandomStart"}
    Public MyTypeOfCaps() As String = {"None", "Arrow", "ArrowCurved", "Ball", "Birdfoot", "Diamond", "Feather", "FinialNailHeadVase", "FinialNailHeadBall",
        "Fishtail", "Fleur-de-lis", "NailHead", "Point", "Radius", "RingHeart", "RingRound", "Serif", "SpiralLeft", "SpiralRight", "SquiggleLeft", "SquiggleRight",
                                        "TaperBallLeft", "TaperBallRight"}
    Public MyTypeOfSatinEditTypes() As String = {"Line", "Curve"}
    Public MyTypeOFeatherEdgeTypes() As String = {"Scale", "Offset", "PatternScale", "PatternOffset", "Random", "TaperDown", "TaperUp", "TaperEnds",
                                                  "DefinedPointsScale", "DefinedPointsOffset"}
    Public MyTypeOFeatherEdgeTypes2() As String = {"Scale", "Offset", "Random"}
    Public ShapeLettersTypes() As String = {"None", "DistortToLine"}
    Public MyTypeOfSatinSpacingSideTypes() As String = {"Inside", "Outside", "Auto"}
    Public MyTypeOfCutterTypes() As String = {"2 Cutwork Needles", "4 Cutwork Needles"}
    Public MyStringArtType() As String = {"Progressive", "Random"}
    Public MySatinLinesStitchType() As String = {"Single", "Double", "Triple", "Quad"}
    Public MyTypeOfAppliqueStep() As String = {"PlacementLine", "CuttingLine", "Tackdown", "TopStitches"}

    Public MySatinShapes() As String = {"Satin", "ZigZag", "Square", "SquareSoftInside", "SquareSoftOutside", "SquareSoftBoth"}
    Public MyLockTypes() As String = {"Last3Once", "Last3Twice", "BackAndForthOnce", "BackAndForthTwice", "AtPointTwice", "AtPointThrice"}
    Public MyFillType() As String = {"V1", "V2"}
    Public MyStartEndPointType() As String = {"Same", "Opposite"}
    Public MyUnderLayType() As String = {"None", "Single", "ZigZag", "DoubleZigZag", "EdgeWalk", "EdgeWalkZigZag", "EdgeWalkDoubleZigZag",
                                         "SingleNoTop", "ZigZagNoTop", "DoubleZigZagNoTop", "EdgeWalkNoTop", "EdgeWalkZigZagNoTop", "EdgeWalkDoubleZigZagNoTop"}
    Public MyLetteringUnderLayType() As String = {"Original", "Single", "ZigZag", "DoubleZigZag", "EdgeWalk", "EdgeWalkZigZag", "EdgeWalkDoubleZigZag"}
    Public PixelToTenthMMConverison As Single = 37.795277!

    ''' <summary>
    ''' Members take the values 0 to 9 in declaration order, so inserting or reordering changes the
    ''' number behind each name.
    ''' </summary>
    Public Enum LicenseModeEnum
        TrialUnlicensed
        TrialLicensed
        TrialExpired
        PurchasedUnlicensed
        PurchasedLicensed
        EmailOrKeyIncorrect
        UpgradeExpired
        UsingTrialKeyOnReleasedProduct
        UsingPurchasedKeyOnTrialProduct
        UsingTrialKeyOnUpgradeProduct
    End Enum

    ''' <summary>
    ''' A bound of 64 gives 65 slots, 0 to 64; BuildPESColorTable fills every one.
    ''' </summary>
    Public PESThreadColors(64) As ThreadColorTypes 'List of PES thread colors in order and numbered from 0 - 64...
    ''' <summary>
    ''' These are upper bounds, not counts: 78 and 56 slots.
    ''' </summary>
    Public JefThreadColors(77) As ThreadColorTypes
    Public ExpThreadColors(55) As ThreadColorTypes

    ''' <summary>
    ''' Colour, name and catalog number of one thread. The PES table leaves CatalogNumber empty in
    ''' every entry.
    ''' </summary>
    Public Class ThreadColorTypes
        Public Color As Color
        Public Description As String
        Public CatalogNumber As String
    End Class

    Public DiffTimes As String = "" 'Test the speed of our out put function
    Public TimesRedrawingGraphics As String = ""

    'Used for the right-click menu
    Public MyRightMenuOptions As QuadaFen.RightMenuOptions = New QuadaFen.RightMenuOptions

    Public Declare Function timeGetTime Lib "winmm.dll" () As Long
    Public Declare Function timeBeginPeriod Lib "winmm.dll" () As Long
    Public Declare Function GetTickCount Lib "kernel32" () As Integer

    Public Sub GetInstructionsFile()
        'Start downloading the file and store the values in handshake
        Dim handshake As New WebClient()

        ' Downloads synchronously and blocks the calling thread until done. Network and HTTP
        ' errors surface as a WebException from DownloadString and are not caught here.
        Dim localString As String = handshake.DownloadString(PromotionalAddress)
        ' Split breaks only on CR LF, so a file with bare LF line ends comes back as one element.
        ' An empty response gives a single empty string.
        InstructionFile = Split(localString, vbCrLf)
    End Sub

    'Use this to turn on and off the control on the property page.
    Public Sub SetPropertyControls(ActivateControl As String)
        ' Hides every panel, then shows the one whose name matches ActivateControl. An unknown
        ' name leaves all panels hidden, and a new panel needs a line in both lists.
        Dim MyCurrentDocument As MyDocument
        MyCurrentDocument = StartUp.MyTopForm.ActiveMdiChild

        If IsNothing(MyCurrentDocument) Then
            Exit Sub
        End If

        'First turn everything off...
        MyCurrentDocument.MyCircularPatternControl.Visible = False
        MyCurrentDocument.MyLinearPatternControl.Visible = False
        MyCurrentDocument.MyMoveByDimensionControl.Visible = False
        MyCurrentDocument.MySectionOrderingControl.Visible = False
        MyCurrentDocument.MyPropertyGridToolStrip.Enabled = False
        MyCurrentDocument.MyPropertyGrid.Visible = False
        MyCurrentDocument.MyOffsetGraphicControl.Visible = False
        MyCurrentDocument.MyTransformControl.Visible = False
        MyCurrentDocument.MyEditJumpStichesControl.Visible = False
        MyCurrentDocument.MyStitchSimulatorControl.Visible = False
        MyCurrentDocument.MyDynamicSplitControl.Visible = False
        MyCurrentDocument.MyEmbossControl.Visible = False
        MyCurrentDocument.MyEmbossedControlAbridged.Visible = False
        MyCurrentDocument.MyFillPatternSelectionControl.Visible = False
        MyCurrentDocument.MyLetteringColorSelectionControl.Visible = False
        MyCurrentDocument.MyThreadColorPickerControl.Visible = False
        MyCurrentDocument.MyPointEquationControl.Visible = False
        MyCurrentDocument.MyLetteringFileSelectionControl.Visible = False
        MyCurrentDocument.MyRightClickConfigurationControl.Visible = False
        MyCurrentDocument.MyMotifControl.Visible = False
        MyCurrentDocument.MyStitchPatternSelectionControl.Visible = False
        MyCurrentDocument.MyEdgePatternSelectionControl.Visible = False
        MyCurrentDocument.MyLetteringSpacingControl.Visible = False
        MyCurrentDocument.MyEnvelopeLetteringControl.Visible = False

        'Now determine which tab is on and show it
        Select Case ActivateControl
            Case "MyCircularPatternControl" : MyCurrentDocument.MyCircularPatternControl.Visible = True
            Case "MyLinearPatternControl" : MyCurrentDocument.MyLinearPatternControl.Visible = True
            Case "MyMoveByDimensionControl" : MyCurrentDocument.MyMoveByDimensionControl.Visible = True
            Case "MySectionOrderingControl" : MyCurrentDocument.MySectionOrderingControl.Visible = True
            ' The property grid is the only choice that also re-enables its tool strip.
            Case "MyPropertyGrid" : MyCurrentDocument.MyPropertyGridToolStrip.Enabled = True : MyCurrentDocument.MyPropertyGrid.Visible = True
            Case "MyOffsetGraphicControl" : MyCurrentDocument.MyOffsetGraphicControl.Visible = True
            Case "MyTransformControl" : MyCurrentDocument.MyTransformControl.Visible = True
            Case "MyEditJumpStichesControl" : MyCurrentDocument.MyEditJumpStichesControl.Visible = True
            Case "MyStitchSimulatorControl" : MyCurrentDocument.MyStitchSimulatorControl.Visible = True
            Case "MyDynamicSplitControl" : MyCurrentDocument.MyDynamicSplitControl.Visible = True
            Case "MyEmbossControl" : MyCurrentDocument.MyEmbossControl.Visible = True
            Case "MyEmbossedControlAbridged" : MyCurrentDocument.MyEmbossedControlAbridged.Visible = True
            Case "MyFillPatternSelectionControl" : MyCurrentDocument.MyFillPatternSelectionControl.Visible = True
            Case "MyLetteringColorSelectionControl" : MyCurrentDocument.MyLetteringColorSelectionControl.Visible = True
            Case "MyThreadColorPickerControl" : MyCurrentDocument.MyThreadColorPickerControl.Visible = True
            Case "MyPointEquationControl" : MyCurrentDocument.MyPointEquationControl.Visible = True
            Case "MyLetteringFileSelectionControl" : MyCurrentDocument.MyLetteringFileSelectionControl.Visible = True
            Case "MyRightClickConfigurationControl" : MyCurrentDocument.MyRightClickConfigurationControl.Visible = True
            Case "MyMotifControl" : MyCurrentDocument.MyMotifControl.Visible = True
            Case "MyStitchPatternSelectionControl" : MyCurrentDocument.MyStitchPatternSelectionControl.Visible = True
            Case "MyEdgePatternSelectionControl" : MyCurrentDocument.MyEdgePatternSelectionControl.Visible = True
            Case "MyLetteringSpacingControl" : MyCurrentDocument.MyLetteringSpacingControl.Visible = True
            Case "MyEnvelopeLetteringControl" : MyCurrentDocument.MyEnvelopeLetteringControl.Visible = True
        End Select
    End Sub

    'Published conversion code did not work here, therefore I made my own, wo hoo!  Works well, the conversion was basically this:  divide by 255 - then
    'calculate the black based on that & modify the other colors accordingly.
    Public Sub ConvertCMYK(R As Integer, G As Integer, B As Integer,
                           ByRef C_Temp2 As Integer, ByRef M_Temp2 As Integer, ByRef Y_Temp2 As Integer, ByRef K_Temp2 As Integer)
        ' Results are on a 0 to 255 scale, not 0 to 100. For 255, 128, 0 the inverted values are
        ' 0, 0.498 and 1, and black is their minimum, 0, so the output is C 0, M 127, Y 255, K 0.
        ' For gray 128, 128, 128 all three equal black, so C, M and Y are 0 and K is 127.
        Dim R_Temp, G_Temp, B_Temp, K_Temp As Single
        R_Temp = 1 - (R / 255)
        G_Temp = 1 - (G / 255)
        B_Temp = 1 - (B / 255)

        K_Temp = 1

        If R_Temp < K_Temp Then K_Temp = R_Temp
        If G_Temp < K_Temp Then K_Temp = G_Temp
        If B_Temp < K_Temp Then K_Temp = B_Temp
        ' Pure black gives K = 1, which would make the divisor below zero, so C, M and Y are set
        ' to 0 instead.
        If K_Temp = 1 Then
            R_Temp = 0
            G_Temp = 0
            B_Temp = 0
        Else
            R_Temp = (R_Temp - K_Temp) / (1 - K_Temp)
            G_Temp = (G_Temp - K_Temp) / (1 - K_Temp)
            B_Temp = (B_Temp - K_Temp) / (1 - K_Temp)
        End If
        ' CInt rounds halves to the nearest even integer.
        C_Temp2 = CInt(R_Temp * 255)
        M_Temp2 = CInt(G_Temp * 255)
        Y_Temp2 = CInt(B_Temp * 255)
        K_Temp2 = CInt(K_Temp * 255)

    End Sub

    ''' <summary>
    ''' Returns True for a space, or when the first child of Graphic whose LetterID equals MyLetter
    ''' has a lock at the joining end. For a start point that is its last child's LockAtEnd; for an
    ''' end point, its first child's LockAtStart. Only the first matching letter is checked, and no
    ''' match returns False.
    ''' </summary>
    Public Function LockNeeded(MyLetter As String, Graphic As QuadaFen.GraphicOject, isStart As Boolean) As Boolean
        'Two situations: 1st - One might want to lock at the start of a letter but not need to
        'by the checks in the canvas control... That is if the letter is spaced such that a lock needs to be added, it is added.
        'But that letter, if spaced far enough is not adjacent to other graphics in canvas control.
        'IE, start and end points need only have a lock added if there is another section connecting
        'to that point; which is not always the case in lettering files or motif files (lines);
        'Avoid locks unless needed.

        'If a space; each space needs a lock; if you don't, when you open the lettering
        'file, you won't know if the space has a lock or not.
        If MyLetter = " " Then Return (True)

        For Each MyLetterGraphicObject As QuadaFen.GraphicOject In Graphic.ChildGraphic
            If MyLetterGraphicObject.LetterID = MyLetter Then
                If isStart Then 'Starting point
                    ' A matching letter must have at least one child, since both branches index
                    ' into ChildGraphic.
                    If MyLetterGraphicObject.ChildGraphic(MyLetterGraphicObject.ChildGraphic.Count - 1).LockAtEnd Then Return (True)
                Else 'End point
                    If MyLetterGraphicObject.ChildGraphic(0).LockAtStart Then Return (True)
                End If
                Exit For
            End If
        Next
        Return (False)
    End Function

    ''' <summary>
    ''' Indices -1 to -4 map to fixed colours. Indices 0 to 64 read PESThreadColors, so
    ''' BuildPESColorTable must have run first. Any other negative value ends at Exit Function and
    ''' returns the default Color, which is Color.Empty.
    ''' </summary>
    Public Function GetColorFromIndex(Index As Integer) As Color

        If Index < 0 Then
            If Index = -1 Then Return (System.Drawing.Color.Red) '#FF0000
            If Index = -2 Then Return (System.Drawing.Color.Gold) '#F2F200
            If Index = -3 Then Return (System.Drawing.Color.Green) '#00CC00
            If Index = -4 Then Return (System.Drawing.Color.Blue) '#0000FF
            Exit Function
        Else
            ' The three-argument FromArgb builds an opaque colour from the table entry's RGB, so
            ' the entry's alpha does not carry over.
            Return (System.Drawing.Color.FromArgb(PESThreadColors(Index).Color.R, PESThreadColors(Index).Color.G, PESThreadColors(Index).Color.B))
        End If
    End Function

    ''' <summary>
    ''' Reads PESThreadColors directly with alpha 255. The Boolean only selects this overload, and
    ''' negative indices are not mapped here.
    ''' </summary>
    Public Function GetColorFromIndex(Index As Integer, DudePerson As Boolean) As Color
        Return (System.Drawing.Color.FromArgb(255, PESThreadColors(Index).Color.R, PESThreadColors(Index).Color.G, PESThreadColors(Index).Color.B))
    End Function

    ''' <summary>
    ''' Fills all 65 slots of PESThreadColors, index 0 to 64, in the order written; that order is
    ''' the colour index GetColorFromIndex reads. Adding an entry means raising the array bound and
    ''' this loop limit to match.
    ''' </summary>
    Public Sub BuildPESColorTable()

        'Initialize the color matrix
        For i = 0 To 64
            ' Every slot needs an object before its fields are set below.
            PESThreadColors(i) = New ThreadColorTypes
        Next

        'Now, actually enter color definitions in this table...  0-based table starts here

        Dim cndx As Integer = 0 'Current color index...
        ' Starting at -1 makes the first increment land on index 0.
        cndx = -1 'Set the thread color exceptions
        cndx += 1
        PESThreadColors(cndx).Color = Color.FromArgb(0, 0, 0)
        PESThreadColors(cndx).Description = "Unknown"
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 ' 1
        PESThreadColors(cndx).Color = Color.FromArgb(14, 31, 124)
        PESThreadColors(cndx).Description = "Prussian Blue"
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 ' 2
        PESThreadColors(cndx).Color = Color.FromArgb(10, 85, 163)
        PESThreadColors(cndx).Description = "Blue" ' Number is 07 this is EC_0002_07
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 ' 3
        PESThreadColors(cndx).Color = Color.FromArgb(0, 135, 119)
        PESThreadColors(cndx).Description = "Teal Green" ' 0013_09
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 ' 4
        PESThreadColors(cndx).Color = Color.FromArgb(75, 107, 175)
        PESThreadColors(cndx).Description = "Cornflower Blue" 'EC_ 0067_05
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 ' 5
        PESThreadColors(cndx).Color = Color.FromArgb(237, 23, 31)
        PESThreadColors(cndx).Description = "Red" 'EC_0005_23
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 ' 6
        PESThreadColors(cndx).Color = Color.FromArgb(209, 92, 0)
        PESThreadColors(cndx).Description = "Reddish Brown" 'EC_0060_02
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 ' 7
        PESThreadColors(cndx).Color = Color.FromArgb(145, 54, 151)
        PESThreadColors(cndx).Description = "Magenta" ' EC_0020_24
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 ' 8
        PESThreadColors(cndx).Color = Color.FromArgb(228, 154, 203)
        PESThreadColors(cndx).Description = "Light Lilac" ' EC_0032_06
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 ' 9
        PESThreadColors(cndx).Color = Color.FromArgb(145, 95, 172)
        PESThreadColors(cndx).Description = "Lilac" ' EC_0026_24
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 ' 10
        PESThreadColors(cndx).Color = Color.FromArgb(158, 214, 125)
        PESThreadColors(cndx).Description = "Mint Green" ' EC 0042_04
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 ' 11
        PESThreadColors(cndx).Color = Color.FromArgb(232, 169, 0)
        PESThreadColors(cndx).Description = "Deep Gold" ' EC_0034_05
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 ' 12
        PESThreadColors(cndx).Color = Color.FromArgb(254, 186, 53)
        PESThreadColors(cndx).Description = "Orange" ' EC_0004_10
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 ' 13
        PESThreadColors(cndx).Color = Color.FromArgb(255, 255, 0)
        PESThreadColors(cndx).Description = "Yellow" 'EC 0015_09
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 ' 14
        PESThreadColors(cndx).Color = Color.FromArgb(112, 188, 31)
        PESThreadColors(cndx).Description = "Lime Green" 'EC_0002_02 #FD850F
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 ' 15
        PESThreadColors(cndx).Color = Color.FromArgb(186, 152, 0)
        PESThreadColors(cndx).Description = "Brass" 'EC_0023_11
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 ' 16
        PESThreadColors(cndx).Color = Color.FromArgb(168, 168, 168)
        PESThreadColors(cndx).Description = "Silver" 'EC_0044_03
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 ' 17
        PESThreadColors(cndx).Color = Color.FromArgb(125, 111, 0)
        PESThreadColors(cndx).Description = "Russet Brown" ' EC_0037_27
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 ' 18
        PESThreadColors(cndx).Color = Color.FromArgb(255, 255, 179)
        PESThreadColors(cndx).Description = "Cream Brown" 'EC_0102_11  Color in real life is: 255, 255, 179
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 ' 19
        PESThreadColors(cndx).Color = Color.FromArgb(79, 85, 86)
        PESThreadColors(cndx).Description = "Pewter" 'EC_0045_24
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 ' 20
        PESThreadColors(cndx).Color = Color.FromArgb(0, 0, 0)
        PESThreadColors(cndx).Description = "Black" 'EC_0045_01
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 ' 21
        PESThreadColors(cndx).Color = Color.FromArgb(11, 61, 145)
        PESThreadColors(cndx).Description = "Ultramarine" 'EC_0001_02 Right Number #42887C
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 ' 22
        PESThreadColors(cndx).Color = Color.FromArgb(119, 1, 118)
        PESThreadColors(cndx).Description = "Royal Purple" 'EC_0020_24 IsMatch!!
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 ' 23
        PESThreadColors(cndx).Color = Color.FromArgb(41, 49, 51)
        PESThreadColors(cndx).Description = "Dark Gray" 'EC_0030_27
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 ' 24
        PESThreadColors(cndx).Color = Color.FromArgb(42, 19, 1)
        PESThreadColors(cndx).Description = "Dark Brown" 'EC_0008_16  187816
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 ' 25
        PESThreadColors(cndx).Color = Color.FromArgb(246, 74, 138)
        PESThreadColors(cndx).Description = "Deep Rose" 'EC_0017_14
        PESThreadColors(cndx).CatalogNumber = ""

        ' From here the index comments are hexadecimal: 1A is 26, and 3E further down is 62.
        cndx += 1 ' 1A
        PESThreadColors(cndx).Color = Color.FromArgb(178, 118, 36)
        PESThreadColors(cndx).Description = "Light Brown" 'EC_0054_22
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 '1B
        PESThreadColors(cndx).Color = Color.FromArgb(252, 187, 197)
        PESThreadColors(cndx).Description = "Salmon Pink" 'EC_0017_01
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 '1C
        PESThreadColors(cndx).Color = Color.FromArgb(254, 55, 15)
        PESThreadColors(cndx).Description = "Vermillion" 'EC_0002_01
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 '1D
        PESThreadColors(cndx).Color = Color.FromArgb(240, 240, 240)
        PESThreadColors(cndx).Description = "White" 'EC_0046_24 Realistic:  240, 240, 240
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 '1E  EC_0048_813
        PESThreadColors(cndx).Color = Color.FromArgb(106, 28, 138)
        PESThreadColors(cndx).Description = "Violet" 'EC_0046_24  Match
        PESThreadColors(cndx).CatalogNumber = ""
        cndx += 1 '1F  0955_0754
        PESThreadColors(cndx).Color = Color.FromArgb(168, 221, 196)
        PESThreadColors(cndx).Description = "Seacrest" 'EC_0054_06
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 '20  EC_ 0927_0796
        PESThreadColors(cndx).Color = Color.FromArgb(37, 132, 187)
        PESThreadColors(cndx).Description = "Sky Blue" 'EC_0039_19
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 '21
        PESThreadColors(cndx).Color = Color.FromArgb(254, 179, 67)
        PESThreadColors(cndx).Description = "Pumpkin" 'EC_0004_22
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 '22  EC_0015_06
        PESThreadColors(cndx).Color = Color.FromArgb(255, 243, 107)
        PESThreadColors(cndx).Description = "Cream Yellow" 'EC_0014_12
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 '23
        PESThreadColors(cndx).Color = Color.FromArgb(208, 166, 96)
        PESThreadColors(cndx).Description = "Khaki" 'EC_0102_11
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 '24  EC_0079_67
        PESThreadColors(cndx).Color = Color.FromArgb(209, 84, 0)
        PESThreadColors(cndx).Description = "Clay Brown" 'EC_0060_02
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 '25
        PESThreadColors(cndx).Color = Color.FromArgb(102, 186, 73)
        PESThreadColors(cndx).Description = "Leaf Green" '#EC_0024_02
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 '26
        PESThreadColors(cndx).Color = Color.FromArgb(19, 74, 70)
        PESThreadColors(cndx).Description = "Peacock Blue" 'Unclear EC_0037_27
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 '27
        PESThreadColors(cndx).Color = Color.FromArgb(135, 135, 135)
        PESThreadColors(cndx).Description = "Gray" 'EC_0044_24
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 '28
        PESThreadColors(cndx).Color = Color.FromArgb(216, 204, 198)
        PESThreadColors(cndx).Description = "Warm Gray" 'EC_0054_33
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 '29
        PESThreadColors(cndx).Color = Color.FromArgb(67, 86, 7)
        PESThreadColors(cndx).Description = "Dark Olive" 'EC_0086_46
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 '2A
        PESThreadColors(cndx).Color = Color.FromArgb(253, 217, 222)
        PESThreadColors(cndx).Description = "Linen" 'EC_0039_19
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 '2B
        PESThreadColors(cndx).Color = Color.FromArgb(249, 147, 188)
        PESThreadColors(cndx).Description = "Pink" 'EC_0017_01
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 '2C
        PESThreadColors(cndx).Color = Color.FromArgb(0, 56, 34)
        PESThreadColors(cndx).Description = "Deep Green" 'EC_0073_42
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 '2D
        PESThreadColors(cndx).Color = Color.FromArgb(178, 175, 212)
        PESThreadColors(cndx).Description = "Lavender" 'EC_0070_24
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 '2E   +
        PESThreadColors(cndx).Color = Color.FromArgb(104, 106, 176)
        PESThreadColors(cndx).Description = "Wisteria Violet" 'EC_0019_24
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 '2F
        PESThreadColors(cndx).Color = Color.FromArgb(239, 227, 185)
        PESThreadColors(cndx).Description = "Beige" 'EC_0102_11
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 '30
        PESThreadColors(cndx).Color = Color.FromArgb(247, 56, 102)
        PESThreadColors(cndx).Description = "Carmine" 'EC_0017_14
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 '31
        PESThreadColors(cndx).Color = Color.FromArgb(181, 75, 100)
        PESThreadColors(cndx).Description = "Amber Red" 'Match
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 '32
        PESThreadColors(cndx).Color = Color.FromArgb(19, 43, 26)
        PESThreadColors(cndx).Description = "Olive Green" 'EC_0047_24, EC_0086_46
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 '33
        PESThreadColors(cndx).Color = Color.FromArgb(199, 1, 86)
        PESThreadColors(cndx).Description = "Dark Fuschia" 'EC_0018_16
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 '34
        PESThreadColors(cndx).Color = Color.FromArgb(254, 158, 50)
        PESThreadColors(cndx).Description = "Tangerine" 'EC_0015_18
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 '35
        PESThreadColors(cndx).Color = Color.FromArgb(168, 222, 235)
        PESThreadColors(cndx).Description = "Light Blue" 'EC_0036_19
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 '36
        PESThreadColors(cndx).Color = Color.FromArgb(0, 103, 62)
        PESThreadColors(cndx).Description = "Emerald Green" 'EC_0073_46
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 '37
        PESThreadColors(cndx).Color = Color.FromArgb(78, 41, 144)
        PESThreadColors(cndx).Description = "Purple" 'EC_0002_07
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 '38
        PESThreadColors(cndx).Color = Color.FromArgb(47, 126, 32)
        PESThreadColors(cndx).Description = "Moss Green" 'EC_0024_22
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 '39
        PESThreadColors(cndx).Color = Color.FromArgb(255, 204, 204)
        PESThreadColors(cndx).Description = "Flesh Pink" 'EC_0080_02
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 '3A
        PESThreadColors(cndx).Color = Color.FromArgb(255, 217, 17)
        PESThreadColors(cndx).Description = "Harvest Gold" 'EC_0015_09  Unknown Description
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1
        PESThreadColors(cndx).Color = Color.FromArgb(9, 91, 166)
        PESThreadColors(cndx).Description = "Electric Blue" 'EC_0001_30
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 ' 3C
        PESThreadColors(cndx).Color = Color.FromArgb(240, 249, 112)
        PESThreadColors(cndx).Description = "Lemon Yellow"
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1
        PESThreadColors(cndx).Color = Color.FromArgb(227, 243, 91)
        PESThreadColors(cndx).Description = "Fresh Green"
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1 ' 3E
        PESThreadColors(cndx).Color = Color.FromArgb(100, 100, 100)
        PESThreadColors(cndx).Description = "Applique Material"
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1
        PESThreadColors(cndx).Color = Color.FromArgb(150, 150, 150)
        PESThreadColors(cndx).Description = "Applique Position"
        PESThreadColors(cndx).CatalogNumber = ""

        cndx += 1
        PESThreadColors(cndx).Color = Color.FromArgb(200, 200, 200)
        PESThreadColors(cndx).Description = "Applique"
        PESThreadColors(cndx).CatalogNumber = ""

    End Sub

    Public Sub UpdateInstructionStatusBar(MyText As String)
        ' Refresh repaints the status strip at once, so the text shows even while the UI thread
        ' stays busy. These are form controls, so call this from the UI thread.
        StartUp.MyTopForm.InstructionStatusBar.Text = MyText
        StartUp.MyTopForm.StatusStrip.Refresh()

    End Sub

    Public MyMovieClass As MovieClass

    Public Sub PlayMovie(ThreeDMode As Boolean)
        Dim MyCurrentDocument As MyDocument
        MyCurrentDocument = StartUp.MyTopForm.ActiveMdiChild

        If IsNothing(MyCurrentDocument) Then
            Exit Sub 'No more processing needed...
        End If

        'Create and start the thread that runs the movie
        MyMovieClass = New MovieClass(True, ThreeDMode, Enums.IsAllOrSelected.All)
        ' Each call starts another thread and replaces MyMovieClass, so only the latest movie
        ' stays reachable through it. The canvas and document are set before Start, so the new
        ' thread sees them.
        Dim MyNewMovieThread As New System.Threading.Thread(AddressOf MyMovieClass.PlayMovieNow)
        MyMovieClass.MyCanvasControl = MyCurrentDocument.MyCanvasControl
        MyMovieClass.MyLocalCurrentDocument = MyCurrentDocument
        MyNewMovieThread.Start()

    End Sub

    Public Function IsOdd(i As Integer) As Boolean
        ' VB Mod keeps the sign of the dividend: -3 Mod 2 is -1, still non-zero, so negative odd
        ' numbers return True.
        If (i Mod 2) <> 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function IsSatinOrLineColumns(Graphic As QuadaFen.GraphicOject) As Boolean
        Return (Graphic.TypeOfStichLine = "Satin") Or (Graphic.TypeOfStichLine = "LineSatins")
    End Function

    Public Sub AddGraphicPathsToGraphicList(ByRef MyMotifGraphicList As List(Of QuadaFen.GraphicOject),
                                            ByVal MyMotifGraphic As QuadaFen.GraphicOject)
        Dim MyCurrentDocument As MyDocument
        MyCurrentDocument = StartUp.MyTopForm.ActiveMdiChild

        If IsNothing(MyCurrentDocument) Then
            Exit Sub 'No more processing needed...
        End If

        'Very important - must match lettering code exactly - edit it in both places please
        MyMotifGraphicList.Add(CopyClasses.CopyClass(MyMotifGraphic))
        ' The appended item, not MyMotifGraphic, gets both update flags before it is drawn.
        ' Nothing is added when no document is active.
        MyMotifGraphicList.Last.PathNeedsUpdate = True
        MyMotifGraphicList.Last.StitchesNeedUpdate = True
        MyCurrentDocument.MyCanvasControl.DrawPathAlreadyCreated(MyMotifGraphicList.Last, Nothing, Nothing, False)

    End Sub

    Public Sub AddGraphicStitchPointsToList(ByRef MyMotifGraphicList As List(Of QuadaFen.GraphicOject),
                                        ByVal MyMotifGraphic As QuadaFen.GraphicOject)
        Dim MyCurrentDocument As MyDocument

        MyCurrentDocument = StartUp.MyTopForm.ActiveMdiChild

        If IsNothing(MyCurrentDocument) Then
            Exit Sub 'No more processing needed...
        End If

        'Very important - must match lettering code exactly - edit it in both places please
        MyMotifGraphicList.Add(CopyClasses.CopyClass(MyMotifGraphic))
        MyMotifGraphicList.Last.PathNeedsUpdate = True
        MyMotifGraphicList.Last.StitchesNeedUpdate = True
        MyCurrentDocument.MyCanvasControl.DrawPathAlreadyCreated(MyMotifGraphicList.Last, Nothing, Nothing, False)

        'Add a stitch to every point
        For i = 1 To MyMotifGraphicList.Last.StichLinePoints.Count - 1
            MyMotifGraphicList.Last.StichLinePoints.Add(New PointF(MyMotifGraphicList.Last.StichLinePoints(i).X,
                                                                   MyMotifGraphicList.Last.StichLinePoints(i).Y))
        Next

    End Sub

    ''' <summary>
    ''' Linear search by TempGuid; returns the first match, or Nothing when none matches.
    ''' </summary>
    Public Function ReturnGraphic(MyGraphicObjects As List(Of QuadaFen.GraphicOject), MyGuid As Guid) As QuadaFen.GraphicOject
        Dim x As Integer
        Dim MyGraphicFound As QuadaFen.GraphicOject = Nothing

        For x = 0 To MyGraphicObjects.Count - 1
            If MyGraphicObjects.Item(x).TempGuid = MyGuid Then
                MyGraphicFound = MyGraphicObjects.Item(x)
                Exit For
            End If
        Next

        Return MyGraphicFound

    End Function

    ''' <summary>
    ''' Returns the index of the first match; 0 is also returned when nothing matches.
    ''' </summary>
    Public Function ReturnGraphicID(MygraphicObjects As List(Of QuadaFen.GraphicOject), MyGuid As Guid) As Integer
        Dim MyGraphicFoundID As Integer = 0

        For x = 0 To MygraphicObjects.Count - 1
            If MygraphicObjects.Item(x).TempGuid = MyGuid Then
                MyGraphicFoundID = x
                Exit For
            End If
        Next

        Return MyGraphicFoundID

    End Function

    ''' <summary>
    ''' Returns a new bitmap with every pixel's alpha scaled by opacity: 0.5 halves it, 1 keeps it,
    ''' 0 makes the image fully transparent. Matrix33 is the alpha scale in an otherwise identity
    ''' ColorMatrix. Any exception is shown in a message box and Nothing is returned, so callers
    ''' must check for Nothing.
    ''' </summary>
    Public Function SetImageOpacity(ByVal image As Image, ByVal opacity As Single) As Image

        Try
            'create a Bitmap the size of the image provided  
            Dim bmp As Bitmap = New Bitmap(image.Width, image.Height)

            'create a graphics object from the image  
            Using gfx As Graphics = Graphics.FromImage(bmp)

                'create a color matrix object  
                Dim matrix As ColorMatrix = New ColorMatrix()

                'set the opacity  
                matrix.Matrix33 = opacity

                'create image attributes  
                Using attributes As ImageAttributes = New ImageAttributes()

                'set the color(opacity) of the image  
                attributes.SetColorMatrix(matrix, ColorMatrixFlag.[Default], ColorAdjustType.Bitmap)

                'now draw the image  
                gfx.DrawImage(image, New Rectangle(0, 0, bmp.Width, bmp.Height), 0, 0, image.Width, image.Height, GraphicsUnit.Pixel, attributes)
                End Using
            End Using
            Return bmp
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return Nothing
        End Try

    End Function

    'Used for the applique movie and right clicking feature...
    Public Sub ReorderList(MyFlattenCurvePoints As List(Of PointF),
                           ByRef MyOffsetCurvePoints As List(Of PointF))
        'Determine if the points being passed moving the same way on the 
        Dim x1, y1, x2, y2, d, Mind As Single
        ' Reorders MyOffsetCurvePoints to start at the point nearest the first flatten point and
        ' to run the same way as the flatten curve, wrapping past the end. The list keeps its
        ' length. If either list has fewer than 2 points, the offset list is left unchanged.
        Dim MyPointClosest1, MyPointClosest2 As Integer
        Dim MyNewList As New List(Of PointF)

        MyPointClosest1 = -1  'This is the point that is in flatten curve that is closest to the offset curve
        MyPointClosest2 = -1  'This is the point in flatten curve 2 spaces points over... p+2

        If (MyFlattenCurvePoints.Count > 1) And
            (MyOffsetCurvePoints.Count > 1) Then 'We want 2 points in each to do this work...

            x1 = MyFlattenCurvePoints.Item(0).X
            y1 = MyFlattenCurvePoints.Item(0).Y

            x2 = MyOffsetCurvePoints.Item(0).X
            y2 = MyOffsetCurvePoints.Item(0).Y

            Mind = ((x2 - x1) ^ 2 + (y2 - y1) ^ 2) ^ (1 / 2)
            MyPointClosest1 = 0

            'Now check each other point to see if it is closer...
            For i = 0 To MyOffsetCurvePoints.Count - 1
                x2 = MyOffsetCurvePoints.Item(i).X
                y2 = MyOffsetCurvePoints.Item(i).Y

                d = ((x2 - x1) ^ 2 + (y2 - y1) ^ 2) ^ (1 / 2)

                ' Strict less-than keeps the lowest index when distances tie.
                If (d < Mind) Then
                    Mind = d
                    MyPointClosest1 = i
                End If

            Next

            'Now check the 2nd point in the flatten curve...
            x1 = MyFlattenCurvePoints.Item(1).X
            y1 = MyFlattenCurvePoints.Item(1).Y

            x2 = MyOffsetCurvePoints.Item(0).X
            y2 = MyOffsetCurvePoints.Item(0).Y

            Mind = ((x2 - x1) ^ 2 + (y2 - y1) ^ 2) ^ (1 / 2)
            MyPointClosest2 = 0

            'Now check each other point to see if it is closer...
            For i = 0 To MyOffsetCurvePoints.Count - 1
                x2 = MyOffsetCurvePoints.Item(i).X
                y2 = MyOffsetCurvePoints.Item(i).Y

                d = ((x2 - x1) ^ 2 + (y2 - y1) ^ 2) ^ (1 / 2)

                If (d < Mind) Then
                    Mind = d
                    MyPointClosest2 = i
                End If

            Next

            'Now determine if we need to go forwards or backwards
            Dim isForwards As Boolean
            Dim MyIndexPoint As Integer = MyPointClosest1

            ' Direction comes only from where the offset point nearest flatten point 1 sits
            ' relative to the one nearest point 0. With 6 offset points, nearest indices 4 and 5
            ' give the order 4, 5, 0, 1, 2, 3. If both are nearest the same index, the walk goes
            ' backwards.
            If (((MyPointClosest2 - MyPointClosest1) > 0) And
                Not ((MyPointClosest1 = 0) And (MyPointClosest2 = MyOffsetCurvePoints.Count - 1))) Or
                ((MyPointClosest1 = MyOffsetCurvePoints.Count - 1) And (MyPointClosest2 = 0)) Then
                isForwards = True
            Else
                isForwards = False
            End If

            'Now rebuld the curve based on the forwards or backwards flow...
            For i = 0 To MyOffsetCurvePoints.Count - 1
                MyNewList.Add(New PointF(MyOffsetCurvePoints.Item(MyIndexPoint).X, MyOffsetCurvePoints.Item(MyIndexPoint).Y))

                If isForwards = True Then MyIndexPoint = MyIndexPoint + 1 Else MyIndexPoint = MyIndexPoint - 1
                ' These two checks wrap the index, so the walk treats the offset curve as closed.
                If MyIndexPoint > (MyOffsetCurvePoints.Count - 1) Then MyIndexPoint = 0
                If MyIndexPoint < 0 Then MyIndexPoint = MyOffsetCurvePoints.Count - 1
            Next

            MyOffsetCurvePoints = CopyClasses.CopyClass(MyNewList) 'Overwrite the new list...
        End If

    End Sub

    ''' <summary>
    ''' Gives every object after the first the MultiHoop returned by CopyClass of item 0's list.
    ''' With fewer than two objects nothing changes.
    ''' </summary>
    Public Sub RationalizeHoops(ByRef MyGraphicObjectList As List(Of QuadaFen.GraphicOject))
        'Copies the hoops in the first path to all of the paths
        For i = 1 To MyGraphicObjectList.Count - 1
            Dim MyGraphicObject As QuadaFen.GraphicOject = MyGraphicObjectList.Item(i)

            MyGraphicObject.MultiHoop.Clear()
            MyGraphicObject.MultiHoop = CopyClasses.CopyClass(MyGraphicObjectList.Item(0).MultiHoop)
        Next

    End Sub

    ''' <summary>
    ''' String.Replace throws when OldCharacter is Nothing or empty, and a NewCharacter of Nothing
    ''' removes every match. The ByRef arguments are not changed; the result comes back as the
    ''' return value.
    ''' </summary>
    Public Function ReplaceCharacterWithCharacter(ByRef StringToChange As String, ByRef OldCharacter As String, ByRef NewCharacter As String) As String
        Dim MyNewString As String

        MyNewString = StringToChange.Replace(OldCharacter, NewCharacter)
        Return MyNewString

    End Function

    ''' <summary>
    ''' Builds the stitch blocks for one hoop from every object marked stitched in it, keeping list
    ''' order. A new block starts whenever ChangeColorIfNeededPESAndOthers reports a change. Empty
    ''' blocks are removed, and the result is placed by CenterEmbroideryPattern. Returns Nothing
    ''' when no document is active.
    ''' </summary>
    Public Function CreateStitchBlocks(MyGraphicObjects As List(Of QuadaFen.GraphicOject), HoopNumber As Integer, Scale As Single, TranslateType As Integer) As List(Of PesPECOutputModule.StitchBlocks)
        Dim MyGraphicObject As QuadaFen.GraphicOject
        Dim MyCurrentDocument As MyDocument
        Dim i As Integer
        Dim ColorIndex, ColorIDRef As Integer
        Dim MyStitchBlocks2 As List(Of PesPECOutputModule.StitchBlocks)
        Dim Comments As String

        Dim HoopWidth, HoopHeight As Single

        MyCurrentDocument = StartUp.MyTopForm.ActiveMdiChild

        If IsNothing(MyCurrentDocument) Then
            Return Nothing 'No more processing needed...
        End If

        ColorIDRef = 0 'Should start at 0 which is the Exp needle return
        Dim MyStichLinePoints As New List(Of PointF)
        Dim MyStitchBlocks As New List(Of PesPECOutputModule.StitchBlocks)

        ColorIndex = 0 ' Color to start the file with...

        For DesignIndex = 0 To MyGraphicObjects.Count - 1
            MyGraphicObject = MyGraphicObjects.Item(DesignIndex)

            'Ok here's the thing.  This is where we figure which cycle on the nth object we are working
            'on, I really don't remember how you put it together, so here's some thought:
            'The items should be how many stitchable cycles you have effectively.
            If (MyGraphicObject.MultiHoop.Item(HoopNumber).IsStitched) Then
                'We grab the jump points and add them no matter if this is a cutwork or not
                MyStichLinePoints = CopyClasses.CopyClass(MyGraphicObject.JumpAnchorPoints)
                If (MyGraphicObject.AddStitchesToJumpLines) AndAlso (MyStichLinePoints.Count > 0) Then
                    MyCurrentDocument.MyCanvasControl.AddStichesToLongLines(MyStichLinePoints, MyGraphicObject.StichLength)
                End If

                'For construction lines, it does not have any stitches in it, just addanchorpoints
                If MyGraphicObject.TypeOfStichLine <> "Construction" Then
                    'Using Anchor Points in embroidery software - we actually start out by moving to the first one
                    'if the last jumppoint to start isn't it.
                    'We do this when practical.
                    If PesPECOutputModule.ChangeColorIfNeededPESAndOthers(0, MyGraphicObject, ColorIndex, ColorIDRef, Comments) Then
                        MyStitchBlocks.Add(New PesPECOutputModule.StitchBlocks)
                        MyStitchBlocks.Last.ColorIndex = ColorIndex
                        MyStitchBlocks.Last.Comments = Comments
                    End If

                    'Add the jump points, then the first stitch point
                    If (MyStichLinePoints.Count > 0) And (MyGraphicObject.TypeOfStichLine <> "Cutwork") Then
                        For i = 0 To MyStichLinePoints.Count - 1
                            ' Coordinates are scaled, then rounded with Math.Round, which rounds
                            ' halves to even: X = 12.34 with Scale 10 gives 123, and 2.5 gives 2.
                            MyStitchBlocks.Last.MyPoints.Add(New Point(
                                    Math.Round(MyStichLinePoints(i).X * Scale), Math.Round(MyStichLinePoints(i).Y * Scale)))
                        Next
                        MyStitchBlocks.Last.MyPoints.Add(New Point(
                                Math.Round(MyGraphicObject.StichLinePoints.Item(0).X * Scale),
                                Math.Round(MyGraphicObject.StichLinePoints.Item(0).Y * Scale)))
                    End If

                    For i = 0 To MyGraphicObject.StichLinePoints.Count - 1

                        If PesPECOutputModule.ChangeColorIfNeededPESAndOthers(i, MyGraphicObject, ColorIndex, ColorIDRef, Comments) Then
                            MyStitchBlocks.Add(New PesPECOutputModule.StitchBlocks)
                            MyStitchBlocks.Last.ColorIndex = ColorIndex
                            MyStitchBlocks.Last.Comments = Comments
                        End If

                        MyStitchBlocks.Last.MyPoints.Add(New Point(
                            Math.Round(MyGraphicObject.StichLinePoints.Item(i).X * Scale),
                            Math.Round(MyGraphicObject.StichLinePoints.Item(i).Y * Scale)))
                    Next

                    If ((DesignIndex <> MyGraphicObjects.Count - 1)) Then

                        'Add a jump stitch to each new line...
                        'Add a stop thread change command only if you did not add that already.
                        If (MyGraphicObject.AddTrimAndStop And Not MyGraphicObject.AddTrimsBetweenLetters) Then
                            ' This block gets no points of its own. The next object's stitches
                            ' land in it through MyStitchBlocks.Last unless that object opens a
                            ' block on a colour change. If it stays empty, the clean-up loop below
                            ' drops it.
                            MyStitchBlocks.Add(New PesPECOutputModule.StitchBlocks)
                            MyStitchBlocks.Last.ColorIndex = ColorIndex
                            MyStitchBlocks.Last.Comments = MyGraphicObject.Comments
                        End If

                    End If
                End If
            End If
        Next

        ' Walking backwards keeps RemoveAt from shifting entries that have not been checked yet.
        For i = MyStitchBlocks.Count - 1 To 0 Step -1

            'Clean this up - be sure to remove stitch blocks that have no stitches inside them.
            If (MyStitchBlocks.Item(i).MyPoints.Count = 0) Then
                MyStitchBlocks.RemoveAt(i)
            End If
        Next

        ' Hoop size always comes from the first object. Hoop 0 is read from Width and Height,
        ' every other hoop from XWidth and YHeight.
        HoopWidth = MyGraphicObjects.Item(0).MultiHoop(HoopNumber).Width
        HoopHeight = MyGraphicObjects.Item(0).MultiHoop(HoopNumber).Height
        If HoopNumber <> 0 Then
            HoopWidth = MyGraphicObjects.Item(0).MultiHoop(HoopNumber).XWidth
            HoopHeight = MyGraphicObjects.Item(0).MultiHoop(HoopNumber).YHeight
        End If

        ' A hoop wider than tall rotates the pattern; a square hoop does not.
        MyStitchBlocks2 = CenterEmbroideryPattern(MyStitchBlocks, TranslateType, (HoopWidth > HoopHeight))
        Return MyStitchBlocks2

    End Function

    ''' <summary>
    ''' Returns True and shows a message when a stitched object other than Construction or Image has
    ''' no stitch points. The message repeats for each hoop where that object is stitched. Also
    ''' returns True when no hoop holds a stitched path at all. An empty list returns False with no
    ''' message. The hoop count comes from the first object, so every object needs at least that
    ''' many MultiHoop entries.
    ''' </summary>
    Public Function DesignHasMissingStitches(MyGraphicObjects As List(Of QuadaFen.GraphicOject)) As Boolean
        Dim MyGraphicObject As QuadaFen.GraphicOject
        Dim DesignHasNoStitches As Boolean = False

        If MyGraphicObjects.Count > 0 Then
            DesignHasNoStitches = False
            Dim HoopHasAtLeastOneStitchPath As Boolean = False

            For i = 0 To MyGraphicObjects.Item(0).MultiHoop.Count - 1

                For DesignIndex = 0 To MyGraphicObjects.Count - 1
                    'Ok here's the thing.  This is where we figure which cycle on the nth object we are working
                    'on, I really don't remember how you put it together, so here's some thought:
                    'The items should be how many stitchable cycles you have effectively.
                    MyGraphicObject = MyGraphicObjects.Item(DesignIndex)

                    If (MyGraphicObject.MultiHoop.Item(i).IsStitched) AndAlso
                     (MyGraphicObject.TypeOfStichLine <> "Construction") And
                     (MyGraphicObject.TypeOfStichLine <> "Image") Then
                        If MyGraphicObject.StichLinePoints.Count = 0 Then
                            MsgBox("Graphic " & MyGraphicObject.IDText & " does not have any stitch points. Fix it, unselect it from your hoops, or delete it and try again." & vbCrLf & vbCrLf &
                                   "One clue might be that it is set to a stitch type of, " & MyGraphicObject.TypeOfStichLine & ", are you sure that's what you want?")
                            DesignHasNoStitches = True
                        Else
                            HoopHasAtLeastOneStitchPath = True
                        End If
                    End If
                Next

            Next

            ' The no-hoop message only shows when no object was already reported for missing
            ' points.
            If (DesignHasNoStitches = False) And (HoopHasAtLeastOneStitchPath = False) Then
                MsgBox("No hoops are selected to output any graphics.  Make your hoop selections and try again.")
                DesignHasNoStitches = True
            End If
        End If

        Return DesignHasNoStitches

    End Function

    ''' <summary>
    ''' Moves all stitch points by TranslateType. 0 centres the bounding box on 0,0, 1 puts its
    ''' top-left corner on 0,0, and 2 or any other value leaves them in place. The blocks are
    ''' changed in place and the same list is returned.
    ''' </summary>
    Public Function CenterEmbroideryPattern(pattern As List(Of PesPECOutputModule.StitchBlocks), TranslateType As Integer, Rotate As Boolean) As List(Of PesPECOutputModule.StitchBlocks)

        Dim semiMatrix As Drawing2D.Matrix
        Dim MyRectangle As Rectangle


        MyRectangle = PesPECOutputModule.StitchBlockGetBounds(pattern)
        semiMatrix = New Drawing2D.Matrix()

        'Now determine how much to move to center the picture...
        Select Case TranslateType
            Case 0 'We center it in the hoop
                ' Bounds Left 100, Right 300, Top 50, Bottom 150 give a shift of -200, -100, so
                ' the box centre lands on 0,0.
                semiMatrix.Translate(
                    (-(MyRectangle.Left + MyRectangle.Right) / 2), '^^ - Translate this much to center it
                    (-(MyRectangle.Top + MyRectangle.Bottom) / 2)) '^^ - Translate this much to center it
                For ctr1 = 0 To pattern.Count - 1 'Modify the points so It is centered...
                    Dim points() As Point = pattern(ctr1).MyPoints.ToArray()
                    semiMatrix.TransformPoints(points)
                    pattern(ctr1).MyPoints = points.ToList()
                Next
            Case 1 'We move it to the upper left corner of the hoop
                semiMatrix.Translate(
                    (-MyRectangle.Left), '^^ - Translate this much to the corner
                    (-MyRectangle.Top)) '^^ - Translate this much to the corner
                For ctr1 = 0 To pattern.Count - 1 'Modify the points so It is moved...
                    Dim points() As Point = pattern(ctr1).MyPoints.ToArray()
                    semiMatrix.TransformPoints(points)
                    pattern(ctr1).MyPoints = points.ToList()
                Next
            Case 2 'Do nothing, we keep it at zero zero
        End Select

        'See if we need to rotate, if so rotate it.
        If Rotate Then
            Dim pesMatrix As New Drawing2D.Matrix()
            ' The rotation is about 0,0 and runs after the move, so a centred design stays centred
            ' while a corner-aligned one swings around its corner. With y pointing down, -90 maps
            ' x,y to y,-x: the point 10,0 becomes 0,-10.
            pesMatrix.RotateAt(-90, New PointF(0, 0)) 'Left rotate the matrix 90 degrees for the pes file format
            For ctr1 = 0 To pattern.Count - 1
                Dim Points() As Point = pattern(ctr1).MyPoints.ToArray()
                pesMatrix.TransformPoints(Points)
                pattern(ctr1).MyPoints = Points.ToList()
            Next
        End If

        Return pattern
    End Function

    ''' <summary>
    ''' Same moves and rotation as the block overload, applied in place to each object's
    ''' StichLinePoints. Other point lists on the objects, such as JumpAnchorPoints, are not moved.
    ''' </summary>
    Public Function CenterEmbroideryPattern(MyGraphicObjects As List(Of QuadaFen.GraphicOject), TranslateType As Integer, Rotate As Boolean) As List(Of QuadaFen.GraphicOject)

        Dim semiMatrix As Drawing2D.Matrix
        Dim MyRectangle As Rectangle

        MyRectangle = PesPECOutputModule.StitchBlockGetBounds(MyGraphicObjects)
        semiMatrix = New Drawing2D.Matrix()

        'Now determine how much to move to center the picture...
        Select Case TranslateType
            Case 0
                semiMatrix.Translate(
                    (-(MyRectangle.Left + MyRectangle.Right) / 2), '^^ - Translate this much to center it
                    (-(MyRectangle.Top + MyRectangle.Bottom) / 2)) '^^ - Translate this much to center it
                For ctr1 = 0 To MyGraphicObjects.Count - 1 'Modify the points so It is centered...
                    Dim points() As PointF = MyGraphicObjects(ctr1).StichLinePoints.ToArray()
                    semiMatrix.TransformPoints(points)
                    MyGraphicObjects(ctr1).StichLinePoints = points.ToList()
                Next
            Case 1
                semiMatrix.Translate(
                    (-MyRectangle.Left), '^^ - Translate this much to the corner
                    (-MyRectangle.Top)) '^^ - Translate this much to the corner
                For ctr1 = 0 To MyGraphicObjects.Count - 1 'Modify the points so It is moved...
                    Dim points() As PointF = MyGraphicObjects(ctr1).StichLinePoints.ToArray()
                    semiMatrix.TransformPoints(points)
                    MyGraphicObjects(ctr1).StichLinePoints = points.ToList()
                Next
            Case 2 'Do nothing

        End Select

        'See if we need to rotate, if so rotate it.
        If Rotate Then
            Dim pesMatrix As New Drawing2D.Matrix()
            pesMatrix.RotateAt(-90, New PointF(0, 0)) 'Left rotate the matrix 90 degrees for the pes file format
            For ctr1 = 0 To MyGraphicObjects.Count - 1
                Dim Points() As PointF = MyGraphicObjects(ctr1).StichLinePoints.ToArray()
                pesMatrix.TransformPoints(Points)
                MyGraphicObjects(ctr1).StichLinePoints = Points.ToList()
            Next
        End If

        Return MyGraphicObjects

    End Function

    ''' <summary>
    ''' Splits the objects by hoop. An object stitched in several hoops is added once per hoop, and
    ''' each added item has only that hoop marked stitched. Each hoop's group is centred and rotated
    ''' on its own. The result lists hoop 0's items first, then hoop 1's, keeping input order within
    ''' a hoop. Hoop count and sizes come from the first object, so the list must not be empty.
    ''' </summary>
    Public Function TranslateAndRotateGraphicsAsNeeded(MyGraphicObjects As List(Of QuadaFen.GraphicOject)) As List(Of QuadaFen.GraphicOject)

        Dim MyGraphicObject As QuadaFen.GraphicOject
        Dim MySortedGraphicObject As New List(Of List(Of QuadaFen.GraphicOject))
        Dim MyStitchedGraphicObject As New List(Of QuadaFen.GraphicOject)
        Dim h, i As Integer
        Dim HoopWidth, HoopHeight As Single

        'We're going to start sorting the patterns here so that the hoops 
        'are reprojected against each other and any moves are all aligned
        For h = 0 To MyGraphicObjects(0).MultiHoop.Count - 1 'Number Of Hoops to work with...
            'Start a new empty list for this hoop
            MySortedGraphicObject.Add(New List(Of QuadaFen.GraphicOject))

            'Run through the graphics for that hoop
            'And write to the SortedGraphicObject
            For i = 0 To MyGraphicObjects.Count - 1 'Number of Items to place in the hoop (objects)...
                'Sort out cycles that are not stitched as well
                If (MyGraphicObjects(i).MultiHoop.Item(h).IsStitched) Then
                    ' The flags below are changed on the object returned by CopyClass, not on the
                    ' entry in MyGraphicObjects.
                    MyGraphicObject = CopyClasses.CopyClass(MyGraphicObjects(i))

                    'Make sure that only the stitched hoop has been selected
                    For Each MyMultiHoop In MyGraphicObject.MultiHoop
                        MyMultiHoop.IsStitched = False
                    Next
                    MyGraphicObject.MultiHoop.Item(h).IsStitched = True

                    'Add a cycle to that hoops stitch simulator
                    MySortedGraphicObject.Last.Add(MyGraphicObject)

                End If 'IsStitched
            Next
        Next 'Number Of Hoops

        'Now determine how much to move to center the picture...
        For h = 0 To MySortedGraphicObject.Count - 1 'Reproject the path for that hoop
            HoopWidth = MyGraphicObjects.Item(0).MultiHoop(h).Width
            HoopHeight = MyGraphicObjects.Item(0).MultiHoop(h).Height
            If h <> 0 Then
                HoopWidth = MyGraphicObjects.Item(0).MultiHoop(h).XWidth
                HoopHeight = MyGraphicObjects.Item(0).MultiHoop(h).YHeight
            End If

            ' The return value is not needed because the group's points are changed in place.
            ' Translate type 0 centres each hoop independently of the others.
            CenterEmbroideryPattern(MySortedGraphicObject(h), 0, HoopWidth > HoopHeight)

            For i = 0 To MySortedGraphicObject(h).Count - 1 'Reproject the path for that hoop
                MyStitchedGraphicObject.Add(MySortedGraphicObject(h).Item(i))
            Next
        Next

        Return MyStitchedGraphicObject
    End Function

End Module
