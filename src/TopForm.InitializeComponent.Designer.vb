Partial Class TopForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TopForm))
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.FileMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenRecentMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenArchivedFileMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenCustomFilesMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenEdgePatternMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenFillGradientMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenFillPatternMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenStitchPatternMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.SaveMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveCustomFilesAsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAsEdgePatternMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAsFillGradientMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAsFillPatternMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAsStitchPatternMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetSaveOptionsFileMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator52 = New System.Windows.Forms.ToolStripSeparator()
        Me.ImportFileMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportFilePESMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportFileSVGMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.LetteringSetInPESFormatMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportFileMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.DSTMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.DSTPlusEDRTMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.DSTCenterAllHoopsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.PESMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportFilePECMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportFileUSBEXPMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MelcoEXPMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportFileJEFJanomeMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.EXPVikingPfaffMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SVGScalableVectorGraphicsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.PrintMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.UndoMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.RedoMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.CutMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteAtSameLocationMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteAtMouseClickMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.DuplicateMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.SelectAllMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.UnselectAllMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.CopyStichesMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteStichesToStichPatternMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteStitchesToMotifFillMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteStichesToNewPathAtSameLocationMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteStitchesToNewPathAtMouseClickMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteStitchesToStitchPatternFileMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteGraphicsToStitchPatternFileMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.RepeatObjectButton = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolBarMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusBarMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator38 = New System.Windows.Forms.ToolStripSeparator()
        Me.FirstToolbarMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SecondToolbarMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ThirdToolbarMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.FourthToolbarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UsersToolbarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator55 = New System.Windows.Forms.ToolStripSeparator()
        Me.Set720WindowSizeMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.Set1080WindowSizeMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.DefaultsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ColorsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MeasureMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ButtonSizeMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.NormalButtonSizeMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MediumButtonSizeMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.LargeButtonSizeMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.CalibrateScreenSizeMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator54 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLayoutMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RightClickLayoutMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator53 = New System.Windows.Forms.ToolStripSeparator()
        Me.UndosOffMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.TurnOffSelectHideMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator36 = New System.Windows.Forms.ToolStripSeparator()
        Me.InstallLetteringAndPatternFilesMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator33 = New System.Windows.Forms.ToolStripSeparator()
        Me.ResetToFactorySettingsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.WindowsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewWindowMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.CascadeMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.TileVerticalMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.TileHorizontalMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.CloseAllMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ArrangeIconsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator41 = New System.Windows.Forms.ToolStripSeparator()
        Me.HelpMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.VideoTutorialsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ManualMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.StepByStepTrainingMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator44 = New System.Windows.Forms.ToolStripSeparator()
        Me.EnterLicenseKeyMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator45 = New System.Windows.Forms.ToolStripSeparator()
        Me.EmbroideryWareWebsiteMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.FacebookPageMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.FacebookGroupMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.TwitterMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.StoreMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator46 = New System.Windows.Forms.ToolStripSeparator()
        Me.AboutMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MainToolStrip = New System.Windows.Forms.ToolStrip()
        Me.NewButton = New System.Windows.Forms.ToolStripButton()
        Me.OpenButton = New System.Windows.Forms.ToolStripButton()
        Me.SaveButton = New System.Windows.Forms.ToolStripButton()
        Me.PrintButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.UndoButton = New System.Windows.Forms.ToolStripButton()
        Me.RedoButton = New System.Windows.Forms.ToolStripButton()
        Me.DeleteButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ZoomOutButton = New System.Windows.Forms.ToolStripButton()
        Me.ZoomInButton = New System.Windows.Forms.ToolStripButton()
        Me.ZoomTextBox = New System.Windows.Forms.ToolStripTextBox()
        Me.OneHunderedZoomButton = New System.Windows.Forms.ToolStripButton()
        Me.SixHundredZoomButton = New System.Windows.Forms.ToolStripButton()
        Me.ZoomToFitButton = New System.Windows.Forms.ToolStripButton()
        Me.ZoomAllButton = New System.Windows.Forms.ToolStripButton()
        Me.ZoomToAreaButton = New System.Windows.Forms.ToolStripButton()
        Me.PanButton = New System.Windows.Forms.ToolStripButton()
        Me.PanToClickButton = New System.Windows.Forms.ToolStripButton()
        Me.PanToCenterButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.SelectButton = New System.Windows.Forms.ToolStripButton()
        Me.UnselectButton = New System.Windows.Forms.ToolStripButton()
        Me.SelectAllButton = New System.Windows.Forms.ToolStripButton()
        Me.UnSelectAllButton = New System.Windows.Forms.ToolStripButton()
        Me.WindowSelectButton = New System.Windows.Forms.ToolStripButton()
        Me.GroupButton = New System.Windows.Forms.ToolStripButton()
        Me.UnGroupButton = New System.Windows.Forms.ToolStripButton()
        Me.MoveButton = New System.Windows.Forms.ToolStripButton()
        Me.MoveByDimensionButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.LineButton = New System.Windows.Forms.ToolStripButton()
        Me.CurveButton = New System.Windows.Forms.ToolStripButton()
        Me.CurveThroughPointsButton = New System.Windows.Forms.ToolStripButton()
        Me.LineColumnButton = New System.Windows.Forms.ToolStripButton()
        Me.CurveColumnButton = New System.Windows.Forms.ToolStripButton()
        Me.CurvedColumnThroughPointsButton = New System.Windows.Forms.ToolStripButton()
        Me.ConstructionLineButton = New System.Windows.Forms.ToolStripButton()
        Me.CloseUncloseButton = New System.Windows.Forms.ToolStripButton()
        Me.TextButton = New System.Windows.Forms.ToolStripButton()
        Me.ImageButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.AddRemoveDropDownMenu = New System.Windows.Forms.ToolStripDropDownButton()
        Me.AddLineBeforeMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddCurveBeforeMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddLineAfterMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddCurveAfterMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteEndPointMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteLineCurveMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.AddHoleMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddUnionMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddIntersectionMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveGraphicMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.AddStartPathMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveStartPathMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddEndPathMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveEndPathMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.AddFillObjectShapeCurveMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddShapeCurveMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddEmbossMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddObjectMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowHideDropDownButton = New System.Windows.Forms.ToolStripDropDownButton()
        Me.StitchLinesMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.StitchPointsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.PathPointsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.CurveHandlesMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ControlPointTangentsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.FillPathHandlesMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConstructionLinesMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.GridLinesMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.RulerMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.StitchStartStopMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.JumpStichesMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.HandleIDsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.GraphicIDsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.StitchDistanceGuideMarkerMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.StitchDistanceIndicatorMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator28 = New System.Windows.Forms.ToolStripSeparator()
        Me.QuickEditBoxMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.QuickEditBoxAllSelectedMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.CurveOperationsDropDownMenu = New System.Windows.Forms.ToolStripDropDownButton()
        Me.MirrorCurveInXAboutAPointMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MirrorCurveInYAboutAPointMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MirrorCurveInXDynamicallyMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MirrorCurveInYDynamicallyMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MirrorCurveInXYDynamicallyMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MirrorCurveAboutTwoPointsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.JoinAfterMirrorMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.AlignCurvesXMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlignCurvesYMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlignCurvesXYMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlignCurveToGridXMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlignCurveToGridYMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlignCurveToGridXYMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpaceCurvesEquallyMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpaceCurveEquallyVerticalMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpaceCurveEquallyHorizontalMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpaceCurveEquallyBothMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.Rotate90Menu = New System.Windows.Forms.ToolStripMenuItem()
        Me.Rotate180Menu = New System.Windows.Forms.ToolStripMenuItem()
        Me.Rotate270Menu = New System.Windows.Forms.ToolStripMenuItem()
        Me.RotateAngleTextBox = New System.Windows.Forms.ToolStripTextBox()
        Me.RotateByAmountAboveMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.RotateUsingTwoPointsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.ScaleThisAmountAboutCenterMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ScaleThisAmountAboutOriginMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SkewXYByAmountBelowMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ScaleThisAmountXTextBox = New System.Windows.Forms.ToolStripTextBox()
        Me.ScaleThisAmountYTextBox = New System.Windows.Forms.ToolStripTextBox()
        Me.ScaleUsingTwoPointsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ScaleToImageFeatureButton = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator42 = New System.Windows.Forms.ToolStripSeparator()
        Me.JoinCurvesMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplitCurvesMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.TurnCurveIntoLineMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.TurnLineIntoCurveMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator47 = New System.Windows.Forms.ToolStripSeparator()
        Me.OffsetCurveMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClipGraphicInsideMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClipGraphicOutsideMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExtractCurveSegmentsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreateOutlineFromSatinMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.TransformMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnvelopeTransformationMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreateLinearPatternFromSelectedObjectMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreateCircularPatternFromSelectedObjectMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.MoveSelectedChildMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ScaleSelectedChildMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.RotateSelectedChildMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.PointsOperationsDropDownMenu = New System.Windows.Forms.ToolStripDropDownButton()
        Me.EditPointsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.PointEditorMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveSelectedPointsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.RotateSelectedPointsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReversePointOrderMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveStartStopToANewEndpointMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.AlignPointXMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlignPointYMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlignPointXYMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlignPointToGridInXMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlignPointToGridInYMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlignPointToGridInXYMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MirrorPointInXMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MirrorPointInYMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MakePointsHorizontalMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MakePointsVerticalMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpaceSelectedPointsEquallyMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpaceSelectedPointsVerticalMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpaceSelectPointsHorizontalMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpaceSelectedPointsBothMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpaceAllPointsEquallyMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpaceAllPointsVerticalMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpaceAllPointsHorizontalMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpaceAllPointsBothMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator()
        Me.AddAnchorMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveAnchorMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddAnchorToAllEndpointsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveAnchorsOnAllEndpointsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator29 = New System.Windows.Forms.ToolStripSeparator()
        Me.AddTangentMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveTangentMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddTangetToAllCurvesMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveTangetOnAllCurvesMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MakeTangentWithoutAddingTangentMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator39 = New System.Windows.Forms.ToolStripSeparator()
        Me.SplitCurvesAtNewEndPointMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddEndpointByChoosingAPointAlongTheCurveMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddEndPointBasedOnRatioBelowMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddEndPointsRatioTextBox = New System.Windows.Forms.ToolStripTextBox()
        Me.AddEquallySpacedEndpointsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddEndPointsNumberTextBox = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeletePointsInsideMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeletePointsOutsideMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SwapInsideOutsideSatinLinesMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SwapEndpointSameOppositeMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.HoopDropDownButton = New System.Windows.Forms.ToolStripDropDownButton()
        Me.SetHoopMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SnapToHoopMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SnapToStitchMarkerMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.FreeHandDropDownButton = New System.Windows.Forms.ToolStripDropDownButton()
        Me.FreeHandByLengthMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.FreehandLengthTextBox = New System.Windows.Forms.ToolStripTextBox()
        Me.FreeHandByTimeMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.FreehandStitchesByMinuteTextBox = New System.Windows.Forms.ToolStripTextBox()
        Me.ZigZagByStitchesPerMinuteFixedWidthMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZigZagByStitchesPerMinuteVariableWidthMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.FreeHandCurvesMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.FreehandCurvesDistanceTextBox = New System.Windows.Forms.ToolStripTextBox()
        Me.InkTheScreenMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.PredrawnGraphicDropDownButton = New System.Windows.Forms.ToolStripDropDownButton()
        Me.CreatingCircle = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreatingPolygon = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreatingStar = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreatingSpiral = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreatingHeart = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreatingQuatrefoil = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreatingTulip = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreatingTearDrop = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreatingPaisleyL = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreatingPaisleyR = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreatingOval = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreatingDaisy = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreatingCurveyShield = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreatingPointedShield = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreatingFrame = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreatingKiteUsingLines = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreatingKiteUsingCurves = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreatingClover = New System.Windows.Forms.ToolStripMenuItem()
        Me.CloudsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreatingCloud1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreatingCloud2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreatingCloud3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreatingCloud4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreatingCloud5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreatingCloud6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreatingCloud7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreatingCloud8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreatingCloud9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreatingHypotrochoid = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator34 = New System.Windows.Forms.ToolStripSeparator()
        Me.NumberPointsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PolygonStarSpiralNumberOfPoints = New System.Windows.Forms.ToolStripMenuItem()
        Me.NumberOfPointsTextbox = New System.Windows.Forms.ToolStripTextBox()
        Me.StarInnerPointScale = New System.Windows.Forms.ToolStripMenuItem()
        Me.InnerDiameterRatioTextBox = New System.Windows.Forms.ToolStripTextBox()
        Me.WidthScaleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WidthScaleTextBox = New System.Windows.Forms.ToolStripTextBox()
        Me.EndpointControlPointSelection = New System.Windows.Forms.ToolStripComboBox()
        Me.ObjectSecondaryPointScaleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ObjectSecondaryPointScaleTextbox = New System.Windows.Forms.ToolStripTextBox()
        Me.UserDefinedShapesMenu = New System.Windows.Forms.ToolStripDropDownButton()
        Me.AddObjectToSpecialShapesMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MangeSpecialShapesMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.UserDefinedShapesMenuSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.QuickDropDownButton = New System.Windows.Forms.ToolStripDropDownButton()
        Me.RunningStitchMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AutomaticSatinMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ManualSatinMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.LineSatinsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator56 = New System.Windows.Forms.ToolStripSeparator()
        Me.FillUnderlayMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.FillTopStichesMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddFillUnderlayMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.FillTopStitchesAndUnderlayMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChooseFillStitchPatternMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditFillOrderMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator57 = New System.Windows.Forms.ToolStripSeparator()
        Me.LetteringMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnvelopeLetteringMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.StitchPatternMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MotifFillMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.KeyboardKeyDropDownButton = New System.Windows.Forms.ToolStripDropDownButton()
        Me.CtrlMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.Key1Menu = New System.Windows.Forms.ToolStripMenuItem()
        Me.Key2Menu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator()
        Me.ThreeDButton = New System.Windows.Forms.ToolStripButton()
        Me.MovieButton = New System.Windows.Forms.ToolStripButton()
        Me.TraceImageButton = New System.Windows.Forms.ToolStripButton()
        Me.RenderImageButton = New System.Windows.Forms.ToolStripButton()
        Me.ColorPickerButton = New System.Windows.Forms.ToolStripButton()
        Me.QuickEditBoxButton = New System.Windows.Forms.ToolStripButton()
        Me.QuickEditBoxAllSelectedButton = New System.Windows.Forms.ToolStripButton()
        Me.ActivateHelpVideoButton = New System.Windows.Forms.ToolStripButton()
        Me.EngineeringModeDropDownButton = New System.Windows.Forms.ToolStripDropDownButton()
        Me.CheckLettersButton = New System.Windows.Forms.ToolStripMenuItem()
        Me.InspectLettersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CleanLettersOfMultipleChildObjectsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyLettersObjectsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ScaleLettersMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.CheckMissingStartPathsAllMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetLettersToAutoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MakeItALetterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportLetteringSetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator35 = New System.Windows.Forms.ToolStripSeparator()
        Me.UnhideEveryoneMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.TripleStitchesMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SingleStitchesMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.LockEveryItemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetCurveSmoothnessToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TurnOffStitchesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutOriginToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator51 = New System.Windows.Forms.ToolStripSeparator()
        Me.MazeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WpfFormToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DropDownButton2 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.SavedIcon = New System.Windows.Forms.ToolStripMenuItem()
        Me.NotSavedIcon = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowStitchesIcon = New System.Windows.Forms.ToolStripMenuItem()
        Me.HideStitchesIcon = New System.Windows.Forms.ToolStripMenuItem()
        Me.SnapOnIcon = New System.Windows.Forms.ToolStripMenuItem()
        Me.SnapOffIcon = New System.Windows.Forms.ToolStripMenuItem()
        Me.SnapToMarkerOnIcon = New System.Windows.Forms.ToolStripMenuItem()
        Me.SnapToMarkerOffIcon = New System.Windows.Forms.ToolStripMenuItem()
        Me.OKIcon = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContinueIcon = New System.Windows.Forms.ToolStripMenuItem()
        Me.OKContinueIcon = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeletePointIcon = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator58 = New System.Windows.Forms.ToolStripSeparator()
        Me.EndDrawingSingleMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.EndDrawingSingleCreateAnotherMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.EndDrawingDoubleCreateAnotherMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.EndDrawingSingleAndEditPointsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.EndDrawingAutoSatinMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.EndDrawingLineSatinsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.EndDrawingLetteringMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.EndDrawingEnvelopeLetteringMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.EndDrawingStitchPatternMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.EndDrawingMotifFillMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.EndDrawingFillUnderlayMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.EndDrawingFillTopStitchesMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.EndDrawingFillTopStitchesAndUnderlayMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.FirstToolStrip = New System.Windows.Forms.ToolStrip()
        Me.NudgeLeftButton = New System.Windows.Forms.ToolStripButton()
        Me.NudgeRightButton = New System.Windows.Forms.ToolStripButton()
        Me.NudgeUpButton = New System.Windows.Forms.ToolStripButton()
        Me.NudgeDownButton = New System.Windows.Forms.ToolStripButton()
        Me.PanLeftButton = New System.Windows.Forms.ToolStripButton()
        Me.PanRightButton = New System.Windows.Forms.ToolStripButton()
        Me.PanUpButton = New System.Windows.Forms.ToolStripButton()
        Me.PanDownButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeleteLastPointButton = New System.Windows.Forms.ToolStripButton()
        Me.OKButton = New System.Windows.Forms.ToolStripButton()
        Me.OKContinueButton = New System.Windows.Forms.ToolStripButton()
        Me.OKContinueDoubleStitchButton = New System.Windows.Forms.ToolStripButton()
        Me.OKThenEditPointsButton = New System.Windows.Forms.ToolStripButton()
        Me.SnapOnOffButton = New System.Windows.Forms.ToolStripButton()
        Me.SnapToMarkerQuickButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator40 = New System.Windows.Forms.ToolStripSeparator()
        Me.SelectThenEditButton = New System.Windows.Forms.ToolStripButton()
        Me.SelectThenMoveButton = New System.Windows.Forms.ToolStripButton()
        Me.SelectThenScaleButton = New System.Windows.Forms.ToolStripButton()
        Me.SelectThenRotateButton = New System.Windows.Forms.ToolStripButton()
        Me.EditPointsQuickButton = New System.Windows.Forms.ToolStripButton()
        Me.TableRightMouseButton = New System.Windows.Forms.ToolStripButton()
        Me.ReverserPointOrderButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.DuplicateButton = New System.Windows.Forms.ToolStripButton()
        Me.DuplicateAndMakeSatinButton = New System.Windows.Forms.ToolStripButton()
        Me.DuplicateAndMakeSingleButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.SplitCurvesButton = New System.Windows.Forms.ToolStripButton()
        Me.SplitCurvesAtPointButton = New System.Windows.Forms.ToolStripButton()
        Me.JoinCurvesButton = New System.Windows.Forms.ToolStripButton()
        Me.SwapInsideAndOutsideSatinButton = New System.Windows.Forms.ToolStripButton()
        Me.SwapEndpointSameOppositeButton = New System.Windows.Forms.ToolStripButton()
        Me.RotateUsingTwoPointsButton = New System.Windows.Forms.ToolStripButton()
        Me.ScaleUsingTwoPointsButton = New System.Windows.Forms.ToolStripButton()
        Me.AddLineBeforeButton = New System.Windows.Forms.ToolStripButton()
        Me.AddLineAfterButton = New System.Windows.Forms.ToolStripButton()
        Me.DeleteLineCurveButton = New System.Windows.Forms.ToolStripButton()
        Me.PickAPointOnCurveButton = New System.Windows.Forms.ToolStripButton()
        Me.AddAnchorButton = New System.Windows.Forms.ToolStripButton()
        Me.ActivateCornerButton = New System.Windows.Forms.ToolStripButton()
        Me.SecondToolStrip = New System.Windows.Forms.ToolStrip()
        Me.PlacementLineButton = New System.Windows.Forms.ToolStripButton()
        Me.CutLineButton = New System.Windows.Forms.ToolStripButton()
        Me.TackdownButton = New System.Windows.Forms.ToolStripButton()
        Me.TopStitchesButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator30 = New System.Windows.Forms.ToolStripSeparator()
        Me.DuplicateAndMakePlacementButton = New System.Windows.Forms.ToolStripButton()
        Me.DuplicateAndMakeCutlineButton = New System.Windows.Forms.ToolStripButton()
        Me.DuplicateAndMakeTackdownButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator31 = New System.Windows.Forms.ToolStripSeparator()
        Me.ShowOrHideStitchesButton = New System.Windows.Forms.ToolStripButton()
        Me.InverseSelectButton = New System.Windows.Forms.ToolStripButton()
        Me.OffsetCurveButton = New System.Windows.Forms.ToolStripButton()
        Me.AddHoleButton = New System.Windows.Forms.ToolStripButton()
        Me.AddUnionButton = New System.Windows.Forms.ToolStripButton()
        Me.IntersectionButton = New System.Windows.Forms.ToolStripButton()
        Me.RemoveGraphicButton = New System.Windows.Forms.ToolStripButton()
        Me.DeleteEndPointButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator32 = New System.Windows.Forms.ToolStripSeparator()
        Me.GridLinesButton = New System.Windows.Forms.ToolStripButton()
        Me.MoveToXOriginButton = New System.Windows.Forms.ToolStripButton()
        Me.MoveToXOriginRightButton = New System.Windows.Forms.ToolStripButton()
        Me.MoveToYOriginButton = New System.Windows.Forms.ToolStripButton()
        Me.MoveToCenterButton = New System.Windows.Forms.ToolStripButton()
        Me.MoveXToCenterButton = New System.Windows.Forms.ToolStripButton()
        Me.MoveYToCenterButton = New System.Windows.Forms.ToolStripButton()
        Me.TurnIntoAppliqueButton = New System.Windows.Forms.ToolStripButton()
        Me.AlignPointXYButton = New System.Windows.Forms.ToolStripButton()
        Me.AddEmbossButton = New System.Windows.Forms.ToolStripButton()
        Me.ClipGraphicInsideButton = New System.Windows.Forms.ToolStripButton()
        Me.ClipGraphicOutsideButton = New System.Windows.Forms.ToolStripButton()
        Me.ExtractCurveSegmentsButton = New System.Windows.Forms.ToolStripButton()
        Me.CreateOutlineFromSatinButton = New System.Windows.Forms.ToolStripButton()
        Me.CreateLinearPatternFromSelectedObjectButton = New System.Windows.Forms.ToolStripButton()
        Me.CreateCircularPatternFromSelectedObjectButton = New System.Windows.Forms.ToolStripButton()
        Me.ThirdToolStrip = New System.Windows.Forms.ToolStrip()
        Me.RunningStitchButton = New System.Windows.Forms.ToolStripButton()
        Me.AutomaticSatinButton = New System.Windows.Forms.ToolStripButton()
        Me.ManualSatinButton = New System.Windows.Forms.ToolStripButton()
        Me.LineSatinsButton = New System.Windows.Forms.ToolStripButton()
        Me.FillUnderlayButton = New System.Windows.Forms.ToolStripButton()
        Me.FillTopStichesButton = New System.Windows.Forms.ToolStripButton()
        Me.AddFillUnderlayButton = New System.Windows.Forms.ToolStripButton()
        Me.FillTopStitchesAndUnderlayButton = New System.Windows.Forms.ToolStripButton()
        Me.LetteringButton = New System.Windows.Forms.ToolStripButton()
        Me.StitchPatternButton = New System.Windows.Forms.ToolStripButton()
        Me.MotifFillButton = New System.Windows.Forms.ToolStripButton()
        Me.ChooseFillStitchPatternButton = New System.Windows.Forms.ToolStripButton()
        Me.EditFillOrderButton = New System.Windows.Forms.ToolStripButton()
        Me.AngleSolveButton = New System.Windows.Forms.ToolStripButton()
        Me.AddSatinShapeCurveButton = New System.Windows.Forms.ToolStripButton()
        Me.FillShapeCurveDropDownButton = New System.Windows.Forms.ToolStripDropDownButton()
        Me.FillShapeCurveAllLinesMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.FillShapeCurveCurvesLeftRightLineTopBottomMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.FillShapeCurveLinesLeftRightCurvesTopBottomMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.FillShapeCurveAllCurvesMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddFillShapeCurveMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator37 = New System.Windows.Forms.ToolStripSeparator()
        Me.CapDropDownButton = New System.Windows.Forms.ToolStripDropDownButton()
        Me.FourthToolStrip = New System.Windows.Forms.ToolStrip()
        Me.MakeObjectButton = New System.Windows.Forms.ToolStripButton()
        Me.ExplodeObjectButton = New System.Windows.Forms.ToolStripButton()
        Me.EditObjectButton = New System.Windows.Forms.ToolStripButton()
        Me.SaveObjectChangesButton = New System.Windows.Forms.ToolStripButton()
        Me.UpdateObjectsButton = New System.Windows.Forms.ToolStripButton()
        Me.SaveObjectToFileButton = New System.Windows.Forms.ToolStripButton()
        Me.InsertObjectFromFileButton = New System.Windows.Forms.ToolStripButton()
        Me.AddObjectButton = New System.Windows.Forms.ToolStripButton()
        Me.AddEquationButton = New System.Windows.Forms.ToolStripButton()
        Me.RemoveEquationButton = New System.Windows.Forms.ToolStripButton()
        Me.UpdateAllObjects = New System.Windows.Forms.ToolStripButton()
        Me.EquationEditorButton = New System.Windows.Forms.ToolStripButton()
        Me.InButton = New System.Windows.Forms.ToolStripButton()
        Me.OutButton = New System.Windows.Forms.ToolStripButton()
        Me.BothButton = New System.Windows.Forms.ToolStripButton()
        Me.NoneButton = New System.Windows.Forms.ToolStripButton()
        Me.EnvelopeLetteringButton = New System.Windows.Forms.ToolStripButton()
        Me.PuffCapButton = New System.Windows.Forms.ToolStripButton()
        Me.PuffCapCurvedButton = New System.Windows.Forms.ToolStripButton()
        Me.PuffCapTransitionButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.AddStitchesToLongLineNormalButton = New System.Windows.Forms.ToolStripButton()
        Me.AddStitchesToLongLineRandomButton = New System.Windows.Forms.ToolStripButton()
        Me.AddStitchesToLongLineNumberSplitsButton = New System.Windows.Forms.ToolStripButton()
        Me.AddStitchesToLongLineFillPatternButton = New System.Windows.Forms.ToolStripButton()
        Me.AddStitchesToLongLineFillPatternWithGuideCurveButton = New System.Windows.Forms.ToolStripButton()
        Me.AddStitchesToLongLineEmbossesButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator43 = New System.Windows.Forms.ToolStripSeparator()
        Me.SetToDefaultsButton = New System.Windows.Forms.ToolStripButton()
        Me.FifthToolStrip = New System.Windows.Forms.ToolStrip()
        Me.EditLetterButton = New System.Windows.Forms.ToolStripButton()
        Me.SaveLetterButton = New System.Windows.Forms.ToolStripButton()
        Me.EditLetterButtonCustomer = New System.Windows.Forms.ToolStripButton()
        Me.SaveLetterCustomerButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator48 = New System.Windows.Forms.ToolStripSeparator()
        Me.RunningStitchLetterButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator49 = New System.Windows.Forms.ToolStripSeparator()
        Me.FillUnderLetterButton = New System.Windows.Forms.ToolStripButton()
        Me.FillTopLetterButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator50 = New System.Windows.Forms.ToolStripSeparator()
        Me.EdgeUnderLetterButton = New System.Windows.Forms.ToolStripButton()
        Me.EdgeTopLetterButton = New System.Windows.Forms.ToolStripButton()
        Me.SingleUnderlayButton = New System.Windows.Forms.ToolStripButton()
        Me.SetLockButton = New System.Windows.Forms.ToolStripButton()
        Me.CreateLetterButton = New System.Windows.Forms.ToolStripButton()
        Me.SetSingleLengthButton = New System.Windows.Forms.ToolStripButton()
        Me.SatinFillButton = New System.Windows.Forms.ToolStripButton()
        Me.FixEValuesButton = New System.Windows.Forms.ToolStripButton()
        Me.UsersToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.AddItemToUserToolbar1Button = New System.Windows.Forms.ToolStripButton()
        Me.RemoveItemFromUserToolbar1Button = New System.Windows.Forms.ToolStripButton()
        Me.UserToolbar1Seperator = New System.Windows.Forms.ToolStripSeparator()
        Me.UsersToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.AddItemToUserToolbar2Button = New System.Windows.Forms.ToolStripButton()
        Me.RemoveItemFromUserToolbar2Button = New System.Windows.Forms.ToolStripButton()
        Me.UserToolbar2Seperator = New System.Windows.Forms.ToolStripSeparator()
        Me.UsersToolStrip3 = New System.Windows.Forms.ToolStrip()
        Me.AddItemToUserToolbar3Button = New System.Windows.Forms.ToolStripButton()
        Me.RemoveItemFromUserToolbar3Button = New System.Windows.Forms.ToolStripButton()
        Me.UserToolbar3Seperator = New System.Windows.Forms.ToolStripSeparator()
        Me.UsersToolStrip4 = New System.Windows.Forms.ToolStrip()
        Me.AddItemToUserToolbar4Button = New System.Windows.Forms.ToolStripButton()
        Me.RemoveItemFromUserToolbar4Button = New System.Windows.Forms.ToolStripButton()
        Me.UserToolbar4Seperator = New System.Windows.Forms.ToolStripSeparator()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.InstructionStatusBar = New System.Windows.Forms.ToolStripStatusLabel()
        Me.CurrentPointStatusBar = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StitchesSizeStatusBar = New System.Windows.Forms.ToolStripStatusLabel()
        Me.PathSizeStatusBar = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ColorsTableLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolZoomList = New System.Windows.Forms.ImageList(Me.components)
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog()
        Me.MenuStrip.SuspendLayout()
        Me.MainToolStrip.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        Me.FirstToolStrip.SuspendLayout()
        Me.SecondToolStrip.SuspendLayout()
        Me.ThirdToolStrip.SuspendLayout()
        Me.FourthToolStrip.SuspendLayout()
        Me.FifthToolStrip.SuspendLayout()
        Me.UsersToolStrip1.SuspendLayout()
        Me.UsersToolStrip2.SuspendLayout()
        Me.UsersToolStrip3.SuspendLayout()
        Me.UsersToolStrip4.SuspendLayout()
        Me.ColorsTableLayoutPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip
        '
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenu, Me.EditMenu, Me.ViewMenu, Me.OptionsMenu, Me.WindowsMenu, Me.HelpMenu})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(1264, 24)
        Me.MenuStrip.TabIndex = 12
        Me.MenuStrip.Text = "Menu Strip"
        '
        'FileMenu
        '
        Me.FileMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewMenu, Me.OpenMenu, Me.OpenRecentMenu, Me.OpenArchivedFileMenu, Me.OpenCustomFilesMenu, Me.ToolStripSeparator3, Me.SaveMenu, Me.SaveAsMenu, Me.SaveCustomFilesAsMenu, Me.SetSaveOptionsFileMenu, Me.ToolStripSeparator52, Me.ImportFileMenu, Me.ExportFileMenu, Me.ToolStripSeparator4, Me.PrintMenu, Me.ToolStripSeparator5, Me.ExitMenu})
        Me.FileMenu.Name = "FileMenu"
        Me.FileMenu.Size = New System.Drawing.Size(38, 20)
        Me.FileMenu.Text = "File"
        '
        'NewMenu
        '
        Me.NewMenu.Name = "NewMenu"
        Me.NewMenu.Size = New System.Drawing.Size(217, 22)
        Me.NewMenu.Text = "New"
        '
        'OpenMenu
        '
        Me.OpenMenu.Name = "OpenMenu"
        Me.OpenMenu.Size = New System.Drawing.Size(217, 22)
        Me.OpenMenu.Text = "Open"
        '
        'OpenRecentMenu
        '
        Me.OpenRecentMenu.Name = "OpenRecentMenu"
        Me.OpenRecentMenu.Size = New System.Drawing.Size(217, 22)
        Me.OpenRecentMenu.Text = "Open Recent"
        '
        'OpenArchivedFileMenu
        '
        Me.OpenArchivedFileMenu.Name = "OpenArchivedFileMenu"
        Me.OpenArchivedFileMenu.Size = New System.Drawing.Size(217, 22)
        Me.OpenArchivedFileMenu.Text = "Open Archived File"
        '
        'OpenCustomFilesMenu
        '
        Me.OpenCustomFilesMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenEdgePatternMenu, Me.OpenFillGradientMenu, Me.OpenFillPatternMenu, Me.OpenStitchPatternMenu})
        Me.OpenCustomFilesMenu.Name = "OpenCustomFilesMenu"
        Me.OpenCustomFilesMenu.Size = New System.Drawing.Size(217, 22)
        Me.OpenCustomFilesMenu.Text = "Open Custom Files"
        '
        'OpenEdgePatternMenu
        '
        Me.OpenEdgePatternMenu.Name = "OpenEdgePatternMenu"
        Me.OpenEdgePatternMenu.Size = New System.Drawing.Size(193, 22)
        Me.OpenEdgePatternMenu.Text = "Open Edge Pattern"
        '
        'OpenFillGradientMenu
        '
        Me.OpenFillGradientMenu.Name = "OpenFillGradientMenu"
        Me.OpenFillGradientMenu.Size = New System.Drawing.Size(193, 22)
        Me.OpenFillGradientMenu.Text = "Open Fill Gradient"
        '
        'OpenFillPatternMenu
        '
        Me.OpenFillPatternMenu.Name = "OpenFillPatternMenu"
        Me.OpenFillPatternMenu.Size = New System.Drawing.Size(193, 22)
        Me.OpenFillPatternMenu.Text = "Open Fill Pattern"
        '
        'OpenStitchPatternMenu
        '
        Me.OpenStitchPatternMenu.Name = "OpenStitchPatternMenu"
        Me.OpenStitchPatternMenu.Size = New System.Drawing.Size(193, 22)
        Me.OpenStitchPatternMenu.Text = "Open Stitch Pattern"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(214, 6)
        '
        'SaveMenu
        '
        Me.SaveMenu.Name = "SaveMenu"
        Me.SaveMenu.Size = New System.Drawing.Size(217, 22)
        Me.SaveMenu.Text = "Save"
        '
        'SaveAsMenu
        '
        Me.SaveAsMenu.Name = "SaveAsMenu"
        Me.SaveAsMenu.Size = New System.Drawing.Size(217, 22)
        Me.SaveAsMenu.Text = "Save As"
        '
        'SaveCustomFilesAsMenu
        '
        Me.SaveCustomFilesAsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveAsEdgePatternMenu, Me.SaveAsFillGradientMenu, Me.SaveAsFillPatternMenu, Me.SaveAsStitchPatternMenu})
        Me.SaveCustomFilesAsMenu.Name = "SaveCustomFilesAsMenu"
        Me.SaveCustomFilesAsMenu.Size = New System.Drawing.Size(217, 22)
        Me.SaveCustomFilesAsMenu.Text = "Save Custom Files As"
        '
        'SaveAsEdgePatternMenu
        '
        Me.SaveAsEdgePatternMenu.Name = "SaveAsEdgePatternMenu"
        Me.SaveAsEdgePatternMenu.Size = New System.Drawing.Size(214, 22)
        Me.SaveAsEdgePatternMenu.Text = "Save As Edge Pattern"
        '
        'SaveAsFillGradientMenu
        '
        Me.SaveAsFillGradientMenu.Name = "SaveAsFillGradientMenu"
        Me.SaveAsFillGradientMenu.Size = New System.Drawing.Size(214, 22)
        Me.SaveAsFillGradientMenu.Text = "Save As Fill Gradient"
        '
        'SaveAsFillPatternMenu
        '
        Me.SaveAsFillPatternMenu.Name = "SaveAsFillPatternMenu"
        Me.SaveAsFillPatternMenu.Size = New System.Drawing.Size(214, 22)
        Me.SaveAsFillPatternMenu.Text = "Save As Fill Pattern"
        '
        'SaveAsStitchPatternMenu
        '
        Me.SaveAsStitchPatternMenu.Name = "SaveAsStitchPatternMenu"
        Me.SaveAsStitchPatternMenu.Size = New System.Drawing.Size(214, 22)
        Me.SaveAsStitchPatternMenu.Text = "Save As Stitch Pattern"
        '
        'SetSaveOptionsFileMenu
        '
        Me.SetSaveOptionsFileMenu.Name = "SetSaveOptionsFileMenu"
        Me.SetSaveOptionsFileMenu.Size = New System.Drawing.Size(217, 22)
        Me.SetSaveOptionsFileMenu.Text = "Set Save Options File"
        '
        'ToolStripSeparator52
        '
        Me.ToolStripSeparator52.Name = "ToolStripSeparator52"
        Me.ToolStripSeparator52.Size = New System.Drawing.Size(214, 6)
        '
        'ImportFileMenu
        '
        Me.ImportFileMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImportFilePESMenu, Me.ImportFileSVGMenu, Me.LetteringSetInPESFormatMenu})
        Me.ImportFileMenu.Name = "ImportFileMenu"
        Me.ImportFileMenu.Size = New System.Drawing.Size(217, 22)
        Me.ImportFileMenu.Text = "Import File"
        '
        'ImportFilePESMenu
        '
        Me.ImportFilePESMenu.Name = "ImportFilePESMenu"
        Me.ImportFilePESMenu.Size = New System.Drawing.Size(249, 22)
        Me.ImportFilePESMenu.Text = "Import File PES"
        '
        'ImportFileSVGMenu
        '
        Me.ImportFileSVGMenu.Name = "ImportFileSVGMenu"
        Me.ImportFileSVGMenu.Size = New System.Drawing.Size(249, 22)
        Me.ImportFileSVGMenu.Text = "Import File SVG"
        '
        'LetteringSetInPESFormatMenu
        '
        Me.LetteringSetInPESFormatMenu.Name = "LetteringSetInPESFormatMenu"
        Me.LetteringSetInPESFormatMenu.Size = New System.Drawing.Size(249, 22)
        Me.LetteringSetInPESFormatMenu.Text = "Lettering Set In PES Format"
        '
        'ExportFileMenu
        '
        Me.ExportFileMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DSTMenu, Me.DSTPlusEDRTMenu, Me.DSTCenterAllHoopsMenu, Me.PESMenu, Me.ExportFilePECMenu, Me.ExportFileUSBEXPMenu, Me.MelcoEXPMenu, Me.ExportFileJEFJanomeMenu, Me.EXPVikingPfaffMenu, Me.SVGScalableVectorGraphicsMenu})
        Me.ExportFileMenu.Name = "ExportFileMenu"
        Me.ExportFileMenu.Size = New System.Drawing.Size(217, 22)
        Me.ExportFileMenu.Text = "Export File"
        '
        'DSTMenu
        '
        Me.DSTMenu.Name = "DSTMenu"
        Me.DSTMenu.Size = New System.Drawing.Size(256, 22)
        Me.DSTMenu.Text = "DST"
        '
        'DSTPlusEDRTMenu
        '
        Me.DSTPlusEDRTMenu.Name = "DSTPlusEDRTMenu"
        Me.DSTPlusEDRTMenu.Size = New System.Drawing.Size(256, 22)
        Me.DSTPlusEDRTMenu.Text = "DST Plus EDRT"
        '
        'DSTCenterAllHoopsMenu
        '
        Me.DSTCenterAllHoopsMenu.Name = "DSTCenterAllHoopsMenu"
        Me.DSTCenterAllHoopsMenu.Size = New System.Drawing.Size(256, 22)
        Me.DSTCenterAllHoopsMenu.Text = "DST Center All Hoops"
        '
        'PESMenu
        '
        Me.PESMenu.Name = "PESMenu"
        Me.PESMenu.Size = New System.Drawing.Size(256, 22)
        Me.PESMenu.Text = "PES"
        '
        'ExportFilePECMenu
        '
        Me.ExportFilePECMenu.Name = "ExportFilePECMenu"
        Me.ExportFilePECMenu.Size = New System.Drawing.Size(256, 22)
        Me.ExportFilePECMenu.Text = "Export File PEC"
        '
        'ExportFileUSBEXPMenu
        '
        Me.ExportFileUSBEXPMenu.Name = "ExportFileUSBEXPMenu"
        Me.ExportFileUSBEXPMenu.Size = New System.Drawing.Size(256, 22)
        Me.ExportFileUSBEXPMenu.Text = "Export File USBEXP"
        '
        'MelcoEXPMenu
        '
        Me.MelcoEXPMenu.Name = "MelcoEXPMenu"
        Me.MelcoEXPMenu.Size = New System.Drawing.Size(256, 22)
        Me.MelcoEXPMenu.Text = "Melco EXP"
        '
        'ExportFileJEFJanomeMenu
        '
        Me.ExportFileJEFJanomeMenu.Name = "ExportFileJEFJanomeMenu"
        Me.ExportFileJEFJanomeMenu.Size = New System.Drawing.Size(256, 22)
        Me.ExportFileJEFJanomeMenu.Text = "Export File JEF Janome"
        '
        'EXPVikingPfaffMenu
        '
        Me.EXPVikingPfaffMenu.Name = "EXPVikingPfaffMenu"
        Me.EXPVikingPfaffMenu.Size = New System.Drawing.Size(256, 22)
        Me.EXPVikingPfaffMenu.Text = "EXP Viking Pfaff"
        '
        'SVGScalableVectorGraphicsMenu
        '
        Me.SVGScalableVectorGraphicsMenu.Name = "SVGScalableVectorGraphicsMenu"
        Me.SVGScalableVectorGraphicsMenu.Size = New System.Drawing.Size(256, 22)
        Me.SVGScalableVectorGraphicsMenu.Text = "SVG Scalable Vector Graphics"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(214, 6)
        '
        'PrintMenu
        '
        Me.PrintMenu.Name = "PrintMenu"
        Me.PrintMenu.Size = New System.Drawing.Size(217, 22)
        Me.PrintMenu.Text = "Print"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(214, 6)
        '
        'ExitMenu
        '
        Me.ExitMenu.Name = "ExitMenu"
        Me.ExitMenu.Size = New System.Drawing.Size(217, 22)
        Me.ExitMenu.Text = "Exit"
        '
        'EditMenu
        '
        Me.EditMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UndoMenu, Me.RedoMenu, Me.ToolStripSeparator6, Me.CutMenu, Me.CopyMenu, Me.PasteAtSameLocationMenu, Me.PasteAtMouseClickMenu, Me.DuplicateMenu, Me.ToolStripSeparator7, Me.SelectAllMenu, Me.UnselectAllMenu, Me.ToolStripSeparator10, Me.CopyStichesMenu, Me.PasteStichesToStichPatternMenu, Me.PasteStitchesToMotifFillMenu, Me.PasteStichesToNewPathAtSameLocationMenu, Me.PasteStitchesToNewPathAtMouseClickMenu, Me.PasteStitchesToStitchPatternFileMenu, Me.PasteGraphicsToStitchPatternFileMenu, Me.ToolStripSeparator8, Me.RepeatObjectButton})
        Me.EditMenu.Name = "EditMenu"
        Me.EditMenu.Size = New System.Drawing.Size(38, 20)
        Me.EditMenu.Text = "Edit"
        '
        'UndoMenu
        '
        Me.UndoMenu.Name = "UndoMenu"
        Me.UndoMenu.Size = New System.Drawing.Size(354, 22)
        Me.UndoMenu.Text = "Undo"
        '
        'RedoMenu
        '
        Me.RedoMenu.Name = "RedoMenu"
        Me.RedoMenu.Size = New System.Drawing.Size(354, 22)
        Me.RedoMenu.Text = "Redo"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(351, 6)
        '
        'CutMenu
        '
        Me.CutMenu.Name = "CutMenu"
        Me.CutMenu.Size = New System.Drawing.Size(354, 22)
        Me.CutMenu.Text = "Cut"
        '
        'CopyMenu
        '
        Me.CopyMenu.Name = "CopyMenu"
        Me.CopyMenu.Size = New System.Drawing.Size(354, 22)
        Me.CopyMenu.Text = "Copy"
        '
        'PasteAtSameLocationMenu
        '
        Me.PasteAtSameLocationMenu.Name = "PasteAtSameLocationMenu"
        Me.PasteAtSameLocationMenu.Size = New System.Drawing.Size(354, 22)
        Me.PasteAtSameLocationMenu.Text = "Paste At Same Location"
        '
        'PasteAtMouseClickMenu
        '
        Me.PasteAtMouseClickMenu.Name = "PasteAtMouseClickMenu"
        Me.PasteAtMouseClickMenu.Size = New System.Drawing.Size(354, 22)
        Me.PasteAtMouseClickMenu.Text = "Paste At Mouse Click"
        '
        'DuplicateMenu
        '
        Me.DuplicateMenu.Name = "DuplicateMenu"
        Me.DuplicateMenu.Size = New System.Drawing.Size(354, 22)
        Me.DuplicateMenu.Text = "Duplicate"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(351, 6)
        '
        'SelectAllMenu
        '
        Me.SelectAllMenu.Name = "SelectAllMenu"
        Me.SelectAllMenu.Size = New System.Drawing.Size(354, 22)
        Me.SelectAllMenu.Text = "Select All"
        '
        'UnselectAllMenu
        '
        Me.UnselectAllMenu.Name = "UnselectAllMenu"
        Me.UnselectAllMenu.Size = New System.Drawing.Size(354, 22)
        Me.UnselectAllMenu.Text = "Unselect All"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(351, 6)
        '
        'CopyStichesMenu
        '
        Me.CopyStichesMenu.Name = "CopyStichesMenu"
        Me.CopyStichesMenu.Size = New System.Drawing.Size(354, 22)
        Me.CopyStichesMenu.Text = "Copy Stiches"
        '
        'PasteStichesToStichPatternMenu
        '
        Me.PasteStichesToStichPatternMenu.Name = "PasteStichesToStichPatternMenu"
        Me.PasteStichesToStichPatternMenu.Size = New System.Drawing.Size(354, 22)
        Me.PasteStichesToStichPatternMenu.Text = "Paste Stiches To Stich Pattern"
        '
        'PasteStitchesToMotifFillMenu
        '
        Me.PasteStitchesToMotifFillMenu.Name = "PasteStitchesToMotifFillMenu"
        Me.PasteStitchesToMotifFillMenu.Size = New System.Drawing.Size(354, 22)
        Me.PasteStitchesToMotifFillMenu.Text = "Paste Stitches To Motif Fill"
        '
        'PasteStichesToNewPathAtSameLocationMenu
        '
        Me.PasteStichesToNewPathAtSameLocationMenu.Name = "PasteStichesToNewPathAtSameLocationMenu"
        Me.PasteStichesToNewPathAtSameLocationMenu.Size = New System.Drawing.Size(354, 22)
        Me.PasteStichesToNewPathAtSameLocationMenu.Text = "Paste Stiches To New Path At Same Location"
        '
        'PasteStitchesToNewPathAtMouseClickMenu
        '
        Me.PasteStitchesToNewPathAtMouseClickMenu.Name = "PasteStitchesToNewPathAtMouseClickMenu"
        Me.PasteStitchesToNewPathAtMouseClickMenu.Size = New System.Drawing.Size(354, 22)
        Me.PasteStitchesToNewPathAtMouseClickMenu.Text = "Paste Stitches To New Path At Mouse Click"
        '
        'PasteStitchesToStitchPatternFileMenu
        '
        Me.PasteStitchesToStitchPatternFileMenu.Name = "PasteStitchesToStitchPatternFileMenu"
        Me.PasteStitchesToStitchPatternFileMenu.Size = New System.Drawing.Size(354, 22)
        Me.PasteStitchesToStitchPatternFileMenu.Text = "Paste Stitches To Stitch Pattern File"
        '
        'PasteGraphicsToStitchPatternFileMenu
        '
        Me.PasteGraphicsToStitchPatternFileMenu.Name = "PasteGraphicsToStitchPatternFileMenu"
        Me.PasteGraphicsToStitchPatternFileMenu.Size = New System.Drawing.Size(354, 22)
        Me.PasteGraphicsToStitchPatternFileMenu.Text = "Paste Graphics To Stitch Pattern File"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(351, 6)
        '
        'RepeatObjectButton
        '
        Me.RepeatObjectButton.Name = "RepeatObjectButton"
        Me.RepeatObjectButton.Size = New System.Drawing.Size(354, 22)
        Me.RepeatObjectButton.Text = "Repeat Object"
        '
        'ViewMenu
        '
        Me.ViewMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolBarMenu, Me.StatusBarMenu, Me.ToolStripSeparator38, Me.FirstToolbarMenu, Me.SecondToolbarMenu, Me.ThirdToolbarMenu, Me.FourthToolbarToolStripMenuItem, Me.UsersToolbarToolStripMenuItem, Me.ToolStripSeparator55, Me.Set720WindowSizeMenu, Me.Set1080WindowSizeMenu})
        Me.ViewMenu.Name = "ViewMenu"
        Me.ViewMenu.Size = New System.Drawing.Size(38, 20)
        Me.ViewMenu.Text = "View"
        '
        'ToolBarMenu
        '
        Me.ToolBarMenu.Checked = True
        Me.ToolBarMenu.CheckOnClick = True
        Me.ToolBarMenu.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolBarMenu.Name = "ToolBarMenu"
        Me.ToolBarMenu.Size = New System.Drawing.Size(200, 22)
        Me.ToolBarMenu.Text = "Tool Bar"
        '
        'StatusBarMenu
        '
        Me.StatusBarMenu.Checked = True
        Me.StatusBarMenu.CheckOnClick = True
        Me.StatusBarMenu.CheckState = System.Windows.Forms.CheckState.Checked
        Me.StatusBarMenu.Name = "StatusBarMenu"
        Me.StatusBarMenu.Size = New System.Drawing.Size(200, 22)
        Me.StatusBarMenu.Text = "Status Bar"
        '
        'ToolStripSeparator38
        '
        Me.ToolStripSeparator38.Name = "ToolStripSeparator38"
        Me.ToolStripSeparator38.Size = New System.Drawing.Size(197, 6)
        '
        'FirstToolbarMenu
        '
        Me.FirstToolbarMenu.Checked = True
        Me.FirstToolbarMenu.CheckOnClick = True
        Me.FirstToolbarMenu.CheckState = System.Windows.Forms.CheckState.Checked
        Me.FirstToolbarMenu.Name = "FirstToolbarMenu"
        Me.FirstToolbarMenu.Size = New System.Drawing.Size(200, 22)
        Me.FirstToolbarMenu.Text = "First Toolbar"
        '
        'SecondToolbarMenu
        '
        Me.SecondToolbarMenu.Checked = True
        Me.SecondToolbarMenu.CheckOnClick = True
        Me.SecondToolbarMenu.CheckState = System.Windows.Forms.CheckState.Checked
        Me.SecondToolbarMenu.Name = "SecondToolbarMenu"
        Me.SecondToolbarMenu.Size = New System.Drawing.Size(200, 22)
        Me.SecondToolbarMenu.Text = "Second Toolbar"
        '
        'ThirdToolbarMenu
        '
        Me.ThirdToolbarMenu.Checked = True
        Me.ThirdToolbarMenu.CheckOnClick = True
        Me.ThirdToolbarMenu.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ThirdToolbarMenu.Name = "ThirdToolbarMenu"
        Me.ThirdToolbarMenu.Size = New System.Drawing.Size(200, 22)
        Me.ThirdToolbarMenu.Text = "Third Toolbar"
        '
        'FourthToolbarToolStripMenuItem
        '
        Me.FourthToolbarToolStripMenuItem.Checked = True
        Me.FourthToolbarToolStripMenuItem.CheckOnClick = True
        Me.FourthToolbarToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.FourthToolbarToolStripMenuItem.Name = "FourthToolbarToolStripMenuItem"
        Me.FourthToolbarToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.FourthToolbarToolStripMenuItem.Text = "Fourth Toolbar"
        '
        'UsersToolbarToolStripMenuItem
        '
        Me.UsersToolbarToolStripMenuItem.Checked = True
        Me.UsersToolbarToolStripMenuItem.CheckOnClick = True
        Me.UsersToolbarToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.UsersToolbarToolStripMenuItem.Name = "UsersToolbarToolStripMenuItem"
        Me.UsersToolbarToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.UsersToolbarToolStripMenuItem.Text = "Users Toolbar"
        '
        'ToolStripSeparator55
        '
        Me.ToolStripSeparator55.Name = "ToolStripSeparator55"
        Me.ToolStripSeparator55.Size = New System.Drawing.Size(197, 6)
        '
        'Set720WindowSizeMenu
        '
        Me.Set720WindowSizeMenu.Name = "Set720WindowSizeMenu"
        Me.Set720WindowSizeMenu.Size = New System.Drawing.Size(200, 22)
        Me.Set720WindowSizeMenu.Text = "Set 720 Window Size"
        '
        'Set1080WindowSizeMenu
        '
        Me.Set1080WindowSizeMenu.Name = "Set1080WindowSizeMenu"
        Me.Set1080WindowSizeMenu.Size = New System.Drawing.Size(200, 22)
        Me.Set1080WindowSizeMenu.Text = "Set 1080 Window Size"
        '
        'OptionsMenu
        '
        Me.OptionsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DefaultsMenu, Me.ColorsMenu, Me.MeasureMenu, Me.ButtonSizeMenu, Me.CalibrateScreenSizeMenu, Me.ToolStripSeparator54, Me.ToolStripLayoutMenuItem, Me.RightClickLayoutMenuItem, Me.ToolStripSeparator53, Me.UndosOffMenu, Me.TurnOffSelectHideMenuItem, Me.ToolStripSeparator36, Me.InstallLetteringAndPatternFilesMenu, Me.ToolStripSeparator33, Me.ResetToFactorySettingsMenu})
        Me.OptionsMenu.Name = "OptionsMenu"
        Me.OptionsMenu.Size = New System.Drawing.Size(59, 20)
        Me.OptionsMenu.Text = "Options"
        '
        'DefaultsMenu
        '
        Me.DefaultsMenu.Name = "DefaultsMenu"
        Me.DefaultsMenu.Size = New System.Drawing.Size(315, 22)
        Me.DefaultsMenu.Text = "Defaults"
        '
        'ColorsMenu
        '
        Me.ColorsMenu.Name = "ColorsMenu"
        Me.ColorsMenu.Size = New System.Drawing.Size(315, 22)
        Me.ColorsMenu.Text = "Colors"
        '
        'MeasureMenu
        '
        Me.MeasureMenu.Name = "MeasureMenu"
        Me.MeasureMenu.Size = New System.Drawing.Size(315, 22)
        Me.MeasureMenu.Text = "Measure"
        '
        'ButtonSizeMenu
        '
        Me.ButtonSizeMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NormalButtonSizeMenu, Me.MediumButtonSizeMenu, Me.LargeButtonSizeMenu})
        Me.ButtonSizeMenu.Name = "ButtonSizeMenu"
        Me.ButtonSizeMenu.Size = New System.Drawing.Size(315, 22)
        Me.ButtonSizeMenu.Text = "Button Size"
        '
        'NormalButtonSizeMenu
        '
        Me.NormalButtonSizeMenu.Name = "NormalButtonSizeMenu"
        Me.NormalButtonSizeMenu.Size = New System.Drawing.Size(186, 22)
        Me.NormalButtonSizeMenu.Text = "Normal Button Size"
        '
        'MediumButtonSizeMenu
        '
        Me.MediumButtonSizeMenu.Name = "MediumButtonSizeMenu"
        Me.MediumButtonSizeMenu.Size = New System.Drawing.Size(186, 22)
        Me.MediumButtonSizeMenu.Text = "Medium Button Size"
        '
        'LargeButtonSizeMenu
        '
        Me.LargeButtonSizeMenu.Name = "LargeButtonSizeMenu"
        Me.LargeButtonSizeMenu.Size = New System.Drawing.Size(186, 22)
        Me.LargeButtonSizeMenu.Text = "Large Button Size"
        '
        'CalibrateScreenSizeMenu
        '
        Me.CalibrateScreenSizeMenu.Name = "CalibrateScreenSizeMenu"
        Me.CalibrateScreenSizeMenu.Size = New System.Drawing.Size(315, 22)
        Me.CalibrateScreenSizeMenu.Text = "Calibrate Screen Size"
        '
        'ToolStripSeparator54
        '
        Me.ToolStripSeparator54.Name = "ToolStripSeparator54"
        Me.ToolStripSeparator54.Size = New System.Drawing.Size(312, 6)
        '
        'ToolStripLayoutMenuItem
        '
        Me.ToolStripLayoutMenuItem.Name = "ToolStripLayoutMenuItem"
        Me.ToolStripLayoutMenuItem.Size = New System.Drawing.Size(315, 22)
        Me.ToolStripLayoutMenuItem.Text = "Tool Strip Layout"
        '
        'RightClickLayoutMenuItem
        '
        Me.RightClickLayoutMenuItem.Name = "RightClickLayoutMenuItem"
        Me.RightClickLayoutMenuItem.Size = New System.Drawing.Size(315, 22)
        Me.RightClickLayoutMenuItem.Text = "Right Click Layout"
        '
        'ToolStripSeparator53
        '
        Me.ToolStripSeparator53.Name = "ToolStripSeparator53"
        Me.ToolStripSeparator53.Size = New System.Drawing.Size(312, 6)
        '
        'UndosOffMenu
        '
        Me.UndosOffMenu.Name = "UndosOffMenu"
        Me.UndosOffMenu.Size = New System.Drawing.Size(315, 22)
        Me.UndosOffMenu.Text = "Undos Off"
        '
        'TurnOffSelectHideMenuItem
        '
        Me.TurnOffSelectHideMenuItem.Name = "TurnOffSelectHideMenuItem"
        Me.TurnOffSelectHideMenuItem.Size = New System.Drawing.Size(315, 22)
        Me.TurnOffSelectHideMenuItem.Text = "Turn Off Select Hide"
        '
        'ToolStripSeparator36
        '
        Me.ToolStripSeparator36.Name = "ToolStripSeparator36"
        Me.ToolStripSeparator36.Size = New System.Drawing.Size(312, 6)
        '
        'InstallLetteringAndPatternFilesMenu
        '
        Me.InstallLetteringAndPatternFilesMenu.Name = "InstallLetteringAndPatternFilesMenu"
        Me.InstallLetteringAndPatternFilesMenu.Size = New System.Drawing.Size(315, 22)
        Me.InstallLetteringAndPatternFilesMenu.Text = "Install Lettering And Pattern Files"
        '
        'ToolStripSeparator33
        '
        Me.ToolStripSeparator33.Name = "ToolStripSeparator33"
        Me.ToolStripSeparator33.Size = New System.Drawing.Size(312, 6)
        '
        'ResetToFactorySettingsMenu
        '
        Me.ResetToFactorySettingsMenu.Name = "ResetToFactorySettingsMenu"
        Me.ResetToFactorySettingsMenu.Size = New System.Drawing.Size(315, 22)
        Me.ResetToFactorySettingsMenu.Text = "Reset To Factory Settings"
        '
        'WindowsMenu
        '
        Me.WindowsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewWindowMenu, Me.CascadeMenu, Me.TileVerticalMenu, Me.TileHorizontalMenu, Me.CloseAllMenu, Me.ArrangeIconsMenu, Me.ToolStripSeparator41})
        Me.WindowsMenu.Name = "WindowsMenu"
        Me.WindowsMenu.Size = New System.Drawing.Size(59, 20)
        Me.WindowsMenu.Text = "Windows"
        '
        'NewWindowMenu
        '
        Me.NewWindowMenu.Name = "NewWindowMenu"
        Me.NewWindowMenu.Size = New System.Drawing.Size(165, 22)
        Me.NewWindowMenu.Text = "New Window"
        '
        'CascadeMenu
        '
        Me.CascadeMenu.Name = "CascadeMenu"
        Me.CascadeMenu.Size = New System.Drawing.Size(165, 22)
        Me.CascadeMenu.Text = "Cascade"
        '
        'TileVerticalMenu
        '
        Me.TileVerticalMenu.Name = "TileVerticalMenu"
        Me.TileVerticalMenu.Size = New System.Drawing.Size(165, 22)
        Me.TileVerticalMenu.Text = "Tile Vertical"
        '
        'TileHorizontalMenu
        '
        Me.TileHorizontalMenu.Name = "TileHorizontalMenu"
        Me.TileHorizontalMenu.Size = New System.Drawing.Size(165, 22)
        Me.TileHorizontalMenu.Text = "Tile Horizontal"
        '
        'CloseAllMenu
        '
        Me.CloseAllMenu.Name = "CloseAllMenu"
        Me.CloseAllMenu.Size = New System.Drawing.Size(165, 22)
        Me.CloseAllMenu.Text = "Close All"
        '
        'ArrangeIconsMenu
        '
        Me.ArrangeIconsMenu.Name = "ArrangeIconsMenu"
        Me.ArrangeIconsMenu.Size = New System.Drawing.Size(165, 22)
        Me.ArrangeIconsMenu.Text = "Arrange Icons"
        '
        'ToolStripSeparator41
        '
        Me.ToolStripSeparator41.Name = "ToolStripSeparator41"
        Me.ToolStripSeparator41.Size = New System.Drawing.Size(162, 6)
        '
        'HelpMenu
        '
        Me.HelpMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VideoTutorialsMenu, Me.ManualMenu, Me.StepByStepTrainingMenu, Me.ToolStripSeparator44, Me.EnterLicenseKeyMenu, Me.ToolStripSeparator45, Me.EmbroideryWareWebsiteMenu, Me.FacebookPageMenu, Me.FacebookGroupMenu, Me.TwitterMenu, Me.StoreMenu, Me.ToolStripSeparator46, Me.AboutMenu})
        Me.HelpMenu.Name = "HelpMenu"
        Me.HelpMenu.Size = New System.Drawing.Size(38, 20)
        Me.HelpMenu.Text = "Help"
        '
        'VideoTutorialsMenu
        '
        Me.VideoTutorialsMenu.Name = "VideoTutorialsMenu"
        Me.VideoTutorialsMenu.Size = New System.Drawing.Size(221, 22)
        Me.VideoTutorialsMenu.Text = "Video Tutorials"
        '
        'ManualMenu
        '
        Me.ManualMenu.Name = "ManualMenu"
        Me.ManualMenu.Size = New System.Drawing.Size(221, 22)
        Me.ManualMenu.Text = "Manual"
        '
        'StepByStepTrainingMenu
        '
        Me.StepByStepTrainingMenu.Name = "StepByStepTrainingMenu"
        Me.StepByStepTrainingMenu.Size = New System.Drawing.Size(221, 22)
        Me.StepByStepTrainingMenu.Text = "Step By Step Training"
        '
        'ToolStripSeparator44
        '
        Me.ToolStripSeparator44.Name = "ToolStripSeparator44"
        Me.ToolStripSeparator44.Size = New System.Drawing.Size(218, 6)
        '
        'EnterLicenseKeyMenu
        '
        Me.EnterLicenseKeyMenu.Name = "EnterLicenseKeyMenu"
        Me.EnterLicenseKeyMenu.Size = New System.Drawing.Size(221, 22)
        Me.EnterLicenseKeyMenu.Text = "Enter License Key"
        '
        'ToolStripSeparator45
        '
        Me.ToolStripSeparator45.Name = "ToolStripSeparator45"
        Me.ToolStripSeparator45.Size = New System.Drawing.Size(218, 6)
        '
        'EmbroideryWareWebsiteMenu
        '
        Me.EmbroideryWareWebsiteMenu.Name = "EmbroideryWareWebsiteMenu"
        Me.EmbroideryWareWebsiteMenu.Size = New System.Drawing.Size(221, 22)
        Me.EmbroideryWareWebsiteMenu.Text = "Embroidery Ware Website"
        '
        'FacebookPageMenu
        '
        Me.FacebookPageMenu.Name = "FacebookPageMenu"
        Me.FacebookPageMenu.Size = New System.Drawing.Size(221, 22)
        Me.FacebookPageMenu.Text = "Facebook Page"
        '
        'FacebookGroupMenu
        '
        Me.FacebookGroupMenu.Name = "FacebookGroupMenu"
        Me.FacebookGroupMenu.Size = New System.Drawing.Size(221, 22)
        Me.FacebookGroupMenu.Text = "Facebook Group"
        '
        'TwitterMenu
        '
        Me.TwitterMenu.Name = "TwitterMenu"
        Me.TwitterMenu.Size = New System.Drawing.Size(221, 22)
        Me.TwitterMenu.Text = "Twitter"
        '
        'StoreMenu
        '
        Me.StoreMenu.Name = "StoreMenu"
        Me.StoreMenu.Size = New System.Drawing.Size(221, 22)
        Me.StoreMenu.Text = "Store"
        '
        'ToolStripSeparator46
        '
        Me.ToolStripSeparator46.Name = "ToolStripSeparator46"
        Me.ToolStripSeparator46.Size = New System.Drawing.Size(218, 6)
        '
        'AboutMenu
        '
        Me.AboutMenu.Name = "AboutMenu"
        Me.AboutMenu.Size = New System.Drawing.Size(221, 22)
        Me.AboutMenu.Text = "About"
        '
        'MainToolStrip
        '
        Me.MainToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewButton, Me.OpenButton, Me.SaveButton, Me.PrintButton, Me.ToolStripSeparator1, Me.UndoButton, Me.RedoButton, Me.DeleteButton, Me.ToolStripSeparator2, Me.ZoomOutButton, Me.ZoomInButton, Me.ZoomTextBox, Me.OneHunderedZoomButton, Me.SixHundredZoomButton, Me.ZoomToFitButton, Me.ZoomAllButton, Me.ZoomToAreaButton, Me.PanButton, Me.PanToClickButton, Me.PanToCenterButton, Me.ToolStripSeparator9, Me.SelectButton, Me.UnselectButton, Me.SelectAllButton, Me.UnSelectAllButton, Me.WindowSelectButton, Me.GroupButton, Me.UnGroupButton, Me.MoveButton, Me.MoveByDimensionButton, Me.ToolStripSeparator19, Me.LineButton, Me.CurveButton, Me.CurveThroughPointsButton, Me.LineColumnButton, Me.CurveColumnButton, Me.CurvedColumnThroughPointsButton, Me.ConstructionLineButton, Me.CloseUncloseButton, Me.TextButton, Me.ImageButton, Me.ToolStripSeparator18, Me.AddRemoveDropDownMenu, Me.ShowHideDropDownButton, Me.CurveOperationsDropDownMenu, Me.PointsOperationsDropDownMenu, Me.HoopDropDownButton, Me.FreeHandDropDownButton, Me.PredrawnGraphicDropDownButton, Me.UserDefinedShapesMenu, Me.QuickDropDownButton, Me.KeyboardKeyDropDownButton, Me.ToolStripSeparator25, Me.ThreeDButton, Me.MovieButton, Me.TraceImageButton, Me.RenderImageButton, Me.ColorPickerButton, Me.QuickEditBoxButton, Me.QuickEditBoxAllSelectedButton, Me.ActivateHelpVideoButton, Me.EngineeringModeDropDownButton, Me.DropDownButton2})
        Me.MainToolStrip.Location = New System.Drawing.Point(0, 24)
        Me.MainToolStrip.Name = "MainToolStrip"
        Me.MainToolStrip.Size = New System.Drawing.Size(1264, 25)
        Me.MainToolStrip.TabIndex = 11
        Me.MainToolStrip.Text = "Main Tool Strip"
        '
        'NewButton
        '
        Me.NewButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.NewButton.Image = CType(resources.GetObject("NewButton.Image"), System.Drawing.Image)
        Me.NewButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.NewButton.Name = "NewButton"
        Me.NewButton.Size = New System.Drawing.Size(23, 22)
        Me.NewButton.Text = "New"
        '
        'OpenButton
        '
        Me.OpenButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OpenButton.Image = CType(resources.GetObject("OpenButton.Image"), System.Drawing.Image)
        Me.OpenButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OpenButton.Name = "OpenButton"
        Me.OpenButton.Size = New System.Drawing.Size(23, 22)
        Me.OpenButton.Text = "Open"
        '
        'SaveButton
        '
        Me.SaveButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SaveButton.Image = CType(resources.GetObject("SaveButton.Image"), System.Drawing.Image)
        Me.SaveButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SaveButton.Name = "SaveButton"
        Me.SaveButton.Size = New System.Drawing.Size(23, 22)
        Me.SaveButton.Text = "Save"
        '
        'PrintButton
        '
        Me.PrintButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PrintButton.Image = CType(resources.GetObject("PrintButton.Image"), System.Drawing.Image)
        Me.PrintButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PrintButton.Name = "PrintButton"
        Me.PrintButton.Size = New System.Drawing.Size(23, 22)
        Me.PrintButton.Text = "Print"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'UndoButton
        '
        Me.UndoButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.UndoButton.Image = CType(resources.GetObject("UndoButton.Image"), System.Drawing.Image)
        Me.UndoButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.UndoButton.Name = "UndoButton"
        Me.UndoButton.Size = New System.Drawing.Size(23, 22)
        Me.UndoButton.Text = "Undo"
        '
        'RedoButton
        '
        Me.RedoButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RedoButton.Image = CType(resources.GetObject("RedoButton.Image"), System.Drawing.Image)
        Me.RedoButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.RedoButton.Name = "RedoButton"
        Me.RedoButton.Size = New System.Drawing.Size(23, 22)
        Me.RedoButton.Text = "Redo"
        '
        'DeleteButton
        '
        Me.DeleteButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DeleteButton.Image = CType(resources.GetObject("DeleteButton.Image"), System.Drawing.Image)
        Me.DeleteButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DeleteButton.Name = "DeleteButton"
        Me.DeleteButton.Size = New System.Drawing.Size(23, 22)
        Me.DeleteButton.Text = "Delete"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'ZoomOutButton
        '
        Me.ZoomOutButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ZoomOutButton.Image = CType(resources.GetObject("ZoomOutButton.Image"), System.Drawing.Image)
        Me.ZoomOutButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ZoomOutButton.Name = "ZoomOutButton"
        Me.ZoomOutButton.Size = New System.Drawing.Size(23, 22)
        Me.ZoomOutButton.Text = "Zoom Out"
        '
        'ZoomInButton
        '
        Me.ZoomInButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ZoomInButton.Image = CType(resources.GetObject("ZoomInButton.Image"), System.Drawing.Image)
        Me.ZoomInButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ZoomInButton.Name = "ZoomInButton"
        Me.ZoomInButton.Size = New System.Drawing.Size(23, 22)
        Me.ZoomInButton.Text = "Zoom In"
        '
        'ZoomTextBox
        '
        Me.ZoomTextBox.Name = "ZoomTextBox"
        Me.ZoomTextBox.Size = New System.Drawing.Size(50, 25)
        ' Mono lays a tool strip text box out at the width of its text and never widens the box
        ' again, so the zoom box, empty at the first layout, stayed 1 px wide. Its least width keeps
        ' it 50 px.
        Me.ZoomTextBox.TextBox.MinimumSize = New System.Drawing.Size(50, 0)
        '
        'OneHunderedZoomButton
        '
        Me.OneHunderedZoomButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OneHunderedZoomButton.Image = CType(resources.GetObject("OneHunderedZoomButton.Image"), System.Drawing.Image)
        Me.OneHunderedZoomButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OneHunderedZoomButton.Name = "OneHunderedZoomButton"
        Me.OneHunderedZoomButton.Size = New System.Drawing.Size(23, 22)
        Me.OneHunderedZoomButton.Text = "One Hundered Zoom"
        '
        'SixHundredZoomButton
        '
        Me.SixHundredZoomButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SixHundredZoomButton.Image = CType(resources.GetObject("SixHundredZoomButton.Image"), System.Drawing.Image)
        Me.SixHundredZoomButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SixHundredZoomButton.Name = "SixHundredZoomButton"
        Me.SixHundredZoomButton.Size = New System.Drawing.Size(23, 22)
        Me.SixHundredZoomButton.Text = "Six Hundred Zoom"
        '
        'ZoomToFitButton
        '
        Me.ZoomToFitButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ZoomToFitButton.Image = CType(resources.GetObject("ZoomToFitButton.Image"), System.Drawing.Image)
        Me.ZoomToFitButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ZoomToFitButton.Name = "ZoomToFitButton"
        Me.ZoomToFitButton.Size = New System.Drawing.Size(23, 22)
        Me.ZoomToFitButton.Text = "Zoom To Fit"
        '
        'ZoomAllButton
        '
        Me.ZoomAllButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ZoomAllButton.Image = CType(resources.GetObject("ZoomAllButton.Image"), System.Drawing.Image)
        Me.ZoomAllButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ZoomAllButton.Name = "ZoomAllButton"
        Me.ZoomAllButton.Size = New System.Drawing.Size(23, 22)
        Me.ZoomAllButton.Text = "Zoom All"
        '
        'ZoomToAreaButton
        '
        Me.ZoomToAreaButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ZoomToAreaButton.Image = CType(resources.GetObject("ZoomToAreaButton.Image"), System.Drawing.Image)
        Me.ZoomToAreaButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ZoomToAreaButton.Name = "ZoomToAreaButton"
        Me.ZoomToAreaButton.Size = New System.Drawing.Size(23, 22)
        Me.ZoomToAreaButton.Text = "Zoom To Area"
        '
        'PanButton
        '
        Me.PanButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PanButton.Image = CType(resources.GetObject("PanButton.Image"), System.Drawing.Image)
        Me.PanButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PanButton.Name = "PanButton"
        Me.PanButton.Size = New System.Drawing.Size(23, 22)
        Me.PanButton.Text = "Pan"
        '
        'PanToClickButton
        '
        Me.PanToClickButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PanToClickButton.Image = CType(resources.GetObject("PanToClickButton.Image"), System.Drawing.Image)
        Me.PanToClickButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PanToClickButton.Name = "PanToClickButton"
        Me.PanToClickButton.Size = New System.Drawing.Size(23, 22)
        Me.PanToClickButton.Text = "Pan To Click"
        '
        'PanToCenterButton
        '
        Me.PanToCenterButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PanToCenterButton.Image = CType(resources.GetObject("PanToCenterButton.Image"), System.Drawing.Image)
        Me.PanToCenterButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PanToCenterButton.Name = "PanToCenterButton"
        Me.PanToCenterButton.Size = New System.Drawing.Size(23, 22)
        Me.PanToCenterButton.Text = "Pan To Center"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(6, 25)
        '
        'SelectButton
        '
        Me.SelectButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SelectButton.Image = CType(resources.GetObject("SelectButton.Image"), System.Drawing.Image)
        Me.SelectButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SelectButton.Name = "SelectButton"
        Me.SelectButton.Size = New System.Drawing.Size(23, 22)
        Me.SelectButton.Text = "Select"
        '
        'UnselectButton
        '
        Me.UnselectButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.UnselectButton.Image = CType(resources.GetObject("UnselectButton.Image"), System.Drawing.Image)
        Me.UnselectButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.UnselectButton.Name = "UnselectButton"
        Me.UnselectButton.Size = New System.Drawing.Size(23, 22)
        Me.UnselectButton.Text = "Unselect"
        '
        'SelectAllButton
        '
        Me.SelectAllButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SelectAllButton.Image = CType(resources.GetObject("SelectAllButton.Image"), System.Drawing.Image)
        Me.SelectAllButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SelectAllButton.Name = "SelectAllButton"
        Me.SelectAllButton.Size = New System.Drawing.Size(23, 22)
        Me.SelectAllButton.Text = "Select All"
        '
        'UnSelectAllButton
        '
        Me.UnSelectAllButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.UnSelectAllButton.Image = CType(resources.GetObject("UnSelectAllButton.Image"), System.Drawing.Image)
        Me.UnSelectAllButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.UnSelectAllButton.Name = "UnSelectAllButton"
        Me.UnSelectAllButton.Size = New System.Drawing.Size(23, 22)
        Me.UnSelectAllButton.Text = "Un Select All"
        '
        'WindowSelectButton
        '
        Me.WindowSelectButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.WindowSelectButton.Image = CType(resources.GetObject("WindowSelectButton.Image"), System.Drawing.Image)
        Me.WindowSelectButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.WindowSelectButton.Name = "WindowSelectButton"
        Me.WindowSelectButton.Size = New System.Drawing.Size(23, 22)
        Me.WindowSelectButton.Text = "Window Select"
        '
        'GroupButton
        '
        Me.GroupButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.GroupButton.Image = CType(resources.GetObject("GroupButton.Image"), System.Drawing.Image)
        Me.GroupButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.GroupButton.Name = "GroupButton"
        Me.GroupButton.Size = New System.Drawing.Size(23, 22)
        Me.GroupButton.Text = "Group"
        '
        'UnGroupButton
        '
        Me.UnGroupButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.UnGroupButton.Image = CType(resources.GetObject("UnGroupButton.Image"), System.Drawing.Image)
        Me.UnGroupButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.UnGroupButton.Name = "UnGroupButton"
        Me.UnGroupButton.Size = New System.Drawing.Size(23, 22)
        Me.UnGroupButton.Text = "Un Group"
        '
        'MoveButton
        '
        Me.MoveButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.MoveButton.Image = CType(resources.GetObject("MoveButton.Image"), System.Drawing.Image)
        Me.MoveButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.MoveButton.Name = "MoveButton"
        Me.MoveButton.Size = New System.Drawing.Size(23, 22)
        Me.MoveButton.Text = "Move"
        '
        'MoveByDimensionButton
        '
        Me.MoveByDimensionButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.MoveByDimensionButton.Image = CType(resources.GetObject("MoveByDimensionButton.Image"), System.Drawing.Image)
        Me.MoveByDimensionButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.MoveByDimensionButton.Name = "MoveByDimensionButton"
        Me.MoveByDimensionButton.Size = New System.Drawing.Size(23, 22)
        Me.MoveByDimensionButton.Text = "Move By Dimension"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(6, 25)
        '
        'LineButton
        '
        Me.LineButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.LineButton.Image = CType(resources.GetObject("LineButton.Image"), System.Drawing.Image)
        Me.LineButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.LineButton.Name = "LineButton"
        Me.LineButton.Size = New System.Drawing.Size(23, 22)
        Me.LineButton.Text = "Line"
        '
        'CurveButton
        '
        Me.CurveButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CurveButton.Image = CType(resources.GetObject("CurveButton.Image"), System.Drawing.Image)
        Me.CurveButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CurveButton.Name = "CurveButton"
        Me.CurveButton.Size = New System.Drawing.Size(23, 22)
        Me.CurveButton.Text = "Curve"
        '
        'CurveThroughPointsButton
        '
        Me.CurveThroughPointsButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CurveThroughPointsButton.Image = CType(resources.GetObject("CurveThroughPointsButton.Image"), System.Drawing.Image)
        Me.CurveThroughPointsButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CurveThroughPointsButton.Name = "CurveThroughPointsButton"
        Me.CurveThroughPointsButton.Size = New System.Drawing.Size(23, 22)
        Me.CurveThroughPointsButton.Text = "Curve Through Points"
        '
        'LineColumnButton
        '
        Me.LineColumnButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.LineColumnButton.Image = CType(resources.GetObject("LineColumnButton.Image"), System.Drawing.Image)
        Me.LineColumnButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.LineColumnButton.Name = "LineColumnButton"
        Me.LineColumnButton.Size = New System.Drawing.Size(23, 22)
        Me.LineColumnButton.Text = "Line Column"
        '
        'CurveColumnButton
        '
        Me.CurveColumnButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CurveColumnButton.Image = CType(resources.GetObject("CurveColumnButton.Image"), System.Drawing.Image)
        Me.CurveColumnButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CurveColumnButton.Name = "CurveColumnButton"
        Me.CurveColumnButton.Size = New System.Drawing.Size(23, 22)
        Me.CurveColumnButton.Text = "Curve Column"
        '
        'CurvedColumnThroughPointsButton
        '
        Me.CurvedColumnThroughPointsButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CurvedColumnThroughPointsButton.Image = CType(resources.GetObject("CurvedColumnThroughPointsButton.Image"), System.Drawing.Image)
        Me.CurvedColumnThroughPointsButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CurvedColumnThroughPointsButton.Name = "CurvedColumnThroughPointsButton"
        Me.CurvedColumnThroughPointsButton.Size = New System.Drawing.Size(23, 22)
        Me.CurvedColumnThroughPointsButton.Text = "Curved Column Through Points"
        '
        'ConstructionLineButton
        '
        Me.ConstructionLineButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ConstructionLineButton.Image = CType(resources.GetObject("ConstructionLineButton.Image"), System.Drawing.Image)
        Me.ConstructionLineButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ConstructionLineButton.Name = "ConstructionLineButton"
        Me.ConstructionLineButton.Size = New System.Drawing.Size(23, 22)
        Me.ConstructionLineButton.Text = "Construction Line"
        '
        'CloseUncloseButton
        '
        Me.CloseUncloseButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CloseUncloseButton.Image = CType(resources.GetObject("CloseUncloseButton.Image"), System.Drawing.Image)
        Me.CloseUncloseButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CloseUncloseButton.Name = "CloseUncloseButton"
        Me.CloseUncloseButton.Size = New System.Drawing.Size(23, 22)
        Me.CloseUncloseButton.Text = "Close Unclose"
        '
        'TextButton
        '
        Me.TextButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TextButton.Image = CType(resources.GetObject("TextButton.Image"), System.Drawing.Image)
        Me.TextButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TextButton.Name = "TextButton"
        Me.TextButton.Size = New System.Drawing.Size(23, 22)
        Me.TextButton.Text = "Text"
        '
        'ImageButton
        '
        Me.ImageButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ImageButton.Image = CType(resources.GetObject("ImageButton.Image"), System.Drawing.Image)
        Me.ImageButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ImageButton.Name = "ImageButton"
        Me.ImageButton.Size = New System.Drawing.Size(23, 22)
        Me.ImageButton.Text = "Image"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(6, 25)
        '
        'AddRemoveDropDownMenu
        '
        Me.AddRemoveDropDownMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AddRemoveDropDownMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddLineBeforeMenu, Me.AddCurveBeforeMenu, Me.AddLineAfterMenu, Me.AddCurveAfterMenu, Me.DeleteEndPointMenu, Me.DeleteLineCurveMenu, Me.ToolStripSeparator20, Me.AddHoleMenu, Me.AddUnionMenu, Me.AddIntersectionMenu, Me.RemoveGraphicMenu, Me.ToolStripSeparator16, Me.AddStartPathMenu, Me.RemoveStartPathMenu, Me.AddEndPathMenu, Me.RemoveEndPathMenu, Me.ToolStripSeparator17, Me.AddFillObjectShapeCurveMenu, Me.AddShapeCurveMenu, Me.AddEmbossMenu, Me.AddObjectMenu})
        Me.AddRemoveDropDownMenu.Image = CType(resources.GetObject("AddRemoveDropDownMenu.Image"), System.Drawing.Image)
        Me.AddRemoveDropDownMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AddRemoveDropDownMenu.Name = "AddRemoveDropDownMenu"
        Me.AddRemoveDropDownMenu.Size = New System.Drawing.Size(29, 22)
        Me.AddRemoveDropDownMenu.Text = "Add Remove"
        '
        'AddLineBeforeMenu
        '
        Me.AddLineBeforeMenu.Name = "AddLineBeforeMenu"
        Me.AddLineBeforeMenu.Size = New System.Drawing.Size(249, 22)
        Me.AddLineBeforeMenu.Text = "Add Line Before"
        '
        'AddCurveBeforeMenu
        '
        Me.AddCurveBeforeMenu.Name = "AddCurveBeforeMenu"
        Me.AddCurveBeforeMenu.Size = New System.Drawing.Size(249, 22)
        Me.AddCurveBeforeMenu.Text = "Add Curve Before"
        '
        'AddLineAfterMenu
        '
        Me.AddLineAfterMenu.Name = "AddLineAfterMenu"
        Me.AddLineAfterMenu.Size = New System.Drawing.Size(249, 22)
        Me.AddLineAfterMenu.Text = "Add Line After"
        '
        'AddCurveAfterMenu
        '
        Me.AddCurveAfterMenu.Name = "AddCurveAfterMenu"
        Me.AddCurveAfterMenu.Size = New System.Drawing.Size(249, 22)
        Me.AddCurveAfterMenu.Text = "Add Curve After"
        '
        'DeleteEndPointMenu
        '
        Me.DeleteEndPointMenu.Name = "DeleteEndPointMenu"
        Me.DeleteEndPointMenu.Size = New System.Drawing.Size(249, 22)
        Me.DeleteEndPointMenu.Text = "Delete End Point"
        '
        'DeleteLineCurveMenu
        '
        Me.DeleteLineCurveMenu.Name = "DeleteLineCurveMenu"
        Me.DeleteLineCurveMenu.Size = New System.Drawing.Size(249, 22)
        Me.DeleteLineCurveMenu.Text = "Delete Line Curve"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(246, 6)
        '
        'AddHoleMenu
        '
        Me.AddHoleMenu.Name = "AddHoleMenu"
        Me.AddHoleMenu.Size = New System.Drawing.Size(249, 22)
        Me.AddHoleMenu.Text = "Add Hole"
        '
        'AddUnionMenu
        '
        Me.AddUnionMenu.Name = "AddUnionMenu"
        Me.AddUnionMenu.Size = New System.Drawing.Size(249, 22)
        Me.AddUnionMenu.Text = "Add Union"
        '
        'AddIntersectionMenu
        '
        Me.AddIntersectionMenu.Name = "AddIntersectionMenu"
        Me.AddIntersectionMenu.Size = New System.Drawing.Size(249, 22)
        Me.AddIntersectionMenu.Text = "Add Intersection"
        '
        'RemoveGraphicMenu
        '
        Me.RemoveGraphicMenu.Name = "RemoveGraphicMenu"
        Me.RemoveGraphicMenu.Size = New System.Drawing.Size(249, 22)
        Me.RemoveGraphicMenu.Text = "Remove Graphic"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(246, 6)
        '
        'AddStartPathMenu
        '
        Me.AddStartPathMenu.Name = "AddStartPathMenu"
        Me.AddStartPathMenu.Size = New System.Drawing.Size(249, 22)
        Me.AddStartPathMenu.Text = "Add Start Path"
        '
        'RemoveStartPathMenu
        '
        Me.RemoveStartPathMenu.Name = "RemoveStartPathMenu"
        Me.RemoveStartPathMenu.Size = New System.Drawing.Size(249, 22)
        Me.RemoveStartPathMenu.Text = "Remove Start Path"
        '
        'AddEndPathMenu
        '
        Me.AddEndPathMenu.Name = "AddEndPathMenu"
        Me.AddEndPathMenu.Size = New System.Drawing.Size(249, 22)
        Me.AddEndPathMenu.Text = "Add End Path"
        '
        'RemoveEndPathMenu
        '
        Me.RemoveEndPathMenu.Name = "RemoveEndPathMenu"
        Me.RemoveEndPathMenu.Size = New System.Drawing.Size(249, 22)
        Me.RemoveEndPathMenu.Text = "Remove End Path"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(246, 6)
        '
        'AddFillObjectShapeCurveMenu
        '
        Me.AddFillObjectShapeCurveMenu.Name = "AddFillObjectShapeCurveMenu"
        Me.AddFillObjectShapeCurveMenu.Size = New System.Drawing.Size(249, 22)
        Me.AddFillObjectShapeCurveMenu.Text = "Add Fill Object Shape Curve"
        '
        'AddShapeCurveMenu
        '
        Me.AddShapeCurveMenu.Name = "AddShapeCurveMenu"
        Me.AddShapeCurveMenu.Size = New System.Drawing.Size(249, 22)
        Me.AddShapeCurveMenu.Text = "Add Shape Curve"
        '
        'AddEmbossMenu
        '
        Me.AddEmbossMenu.Name = "AddEmbossMenu"
        Me.AddEmbossMenu.Size = New System.Drawing.Size(249, 22)
        Me.AddEmbossMenu.Text = "Add Emboss"
        '
        'AddObjectMenu
        '
        Me.AddObjectMenu.Name = "AddObjectMenu"
        Me.AddObjectMenu.Size = New System.Drawing.Size(249, 22)
        Me.AddObjectMenu.Text = "Add Object"
        '
        'ShowHideDropDownButton
        '
        Me.ShowHideDropDownButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ShowHideDropDownButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StitchLinesMenu, Me.StitchPointsMenu, Me.PathPointsMenu, Me.CurveHandlesMenu, Me.ControlPointTangentsMenu, Me.FillPathHandlesMenuItem, Me.ConstructionLinesMenu, Me.GridLinesMenu, Me.RulerMenu, Me.StitchStartStopMenu, Me.JumpStichesMenu, Me.HandleIDsMenu, Me.GraphicIDsMenu, Me.StitchDistanceGuideMarkerMenu, Me.StitchDistanceIndicatorMenu, Me.ToolStripSeparator28, Me.QuickEditBoxMenu, Me.QuickEditBoxAllSelectedMenu})
        Me.ShowHideDropDownButton.Image = CType(resources.GetObject("ShowHideDropDownButton.Image"), System.Drawing.Image)
        Me.ShowHideDropDownButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ShowHideDropDownButton.Name = "ShowHideDropDownButton"
        Me.ShowHideDropDownButton.Size = New System.Drawing.Size(29, 22)
        Me.ShowHideDropDownButton.Text = "Show Hide"
        '
        'StitchLinesMenu
        '
        Me.StitchLinesMenu.Name = "StitchLinesMenu"
        Me.StitchLinesMenu.Size = New System.Drawing.Size(256, 22)
        Me.StitchLinesMenu.Text = "Stitch Lines"
        '
        'StitchPointsMenu
        '
        Me.StitchPointsMenu.Name = "StitchPointsMenu"
        Me.StitchPointsMenu.Size = New System.Drawing.Size(256, 22)
        Me.StitchPointsMenu.Text = "Stitch Points"
        '
        'PathPointsMenu
        '
        Me.PathPointsMenu.Name = "PathPointsMenu"
        Me.PathPointsMenu.Size = New System.Drawing.Size(256, 22)
        Me.PathPointsMenu.Text = "Path Points"
        '
        'CurveHandlesMenu
        '
        Me.CurveHandlesMenu.Name = "CurveHandlesMenu"
        Me.CurveHandlesMenu.Size = New System.Drawing.Size(256, 22)
        Me.CurveHandlesMenu.Text = "Curve Handles"
        '
        'ControlPointTangentsMenu
        '
        Me.ControlPointTangentsMenu.Name = "ControlPointTangentsMenu"
        Me.ControlPointTangentsMenu.Size = New System.Drawing.Size(256, 22)
        Me.ControlPointTangentsMenu.Text = "Control Point Tangents"
        '
        'FillPathHandlesMenuItem
        '
        Me.FillPathHandlesMenuItem.Name = "FillPathHandlesMenuItem"
        Me.FillPathHandlesMenuItem.Size = New System.Drawing.Size(256, 22)
        Me.FillPathHandlesMenuItem.Text = "Fill Path Handles"
        '
        'ConstructionLinesMenu
        '
        Me.ConstructionLinesMenu.Name = "ConstructionLinesMenu"
        Me.ConstructionLinesMenu.Size = New System.Drawing.Size(256, 22)
        Me.ConstructionLinesMenu.Text = "Construction Lines"
        '
        'GridLinesMenu
        '
        Me.GridLinesMenu.Name = "GridLinesMenu"
        Me.GridLinesMenu.Size = New System.Drawing.Size(256, 22)
        Me.GridLinesMenu.Text = "Grid Lines"
        '
        'RulerMenu
        '
        Me.RulerMenu.Name = "RulerMenu"
        Me.RulerMenu.Size = New System.Drawing.Size(256, 22)
        Me.RulerMenu.Text = "Ruler"
        '
        'StitchStartStopMenu
        '
        Me.StitchStartStopMenu.Name = "StitchStartStopMenu"
        Me.StitchStartStopMenu.Size = New System.Drawing.Size(256, 22)
        Me.StitchStartStopMenu.Text = "Stitch Start Stop"
        '
        'JumpStichesMenu
        '
        Me.JumpStichesMenu.Name = "JumpStichesMenu"
        Me.JumpStichesMenu.Size = New System.Drawing.Size(256, 22)
        Me.JumpStichesMenu.Text = "Jump Stiches"
        '
        'HandleIDsMenu
        '
        Me.HandleIDsMenu.Name = "HandleIDsMenu"
        Me.HandleIDsMenu.Size = New System.Drawing.Size(256, 22)
        Me.HandleIDsMenu.Text = "Handle I Ds"
        '
        'GraphicIDsMenu
        '
        Me.GraphicIDsMenu.Name = "GraphicIDsMenu"
        Me.GraphicIDsMenu.Size = New System.Drawing.Size(256, 22)
        Me.GraphicIDsMenu.Text = "Graphic I Ds"
        '
        'StitchDistanceGuideMarkerMenu
        '
        Me.StitchDistanceGuideMarkerMenu.Name = "StitchDistanceGuideMarkerMenu"
        Me.StitchDistanceGuideMarkerMenu.Size = New System.Drawing.Size(256, 22)
        Me.StitchDistanceGuideMarkerMenu.Text = "Stitch Distance Guide Marker"
        '
        'StitchDistanceIndicatorMenu
        '
        Me.StitchDistanceIndicatorMenu.Name = "StitchDistanceIndicatorMenu"
        Me.StitchDistanceIndicatorMenu.Size = New System.Drawing.Size(256, 22)
        Me.StitchDistanceIndicatorMenu.Text = "Stitch Distance Indicator"
        '
        'ToolStripSeparator28
        '
        Me.ToolStripSeparator28.Name = "ToolStripSeparator28"
        Me.ToolStripSeparator28.Size = New System.Drawing.Size(253, 6)
        '
        'QuickEditBoxMenu
        '
        Me.QuickEditBoxMenu.Name = "QuickEditBoxMenu"
        Me.QuickEditBoxMenu.Size = New System.Drawing.Size(256, 22)
        Me.QuickEditBoxMenu.Text = "Quick Edit Box"
        '
        'QuickEditBoxAllSelectedMenu
        '
        Me.QuickEditBoxAllSelectedMenu.Name = "QuickEditBoxAllSelectedMenu"
        Me.QuickEditBoxAllSelectedMenu.Size = New System.Drawing.Size(256, 22)
        Me.QuickEditBoxAllSelectedMenu.Text = "Quick Edit Box All Selected"
        '
        'CurveOperationsDropDownMenu
        '
        Me.CurveOperationsDropDownMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CurveOperationsDropDownMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MirrorCurveInXAboutAPointMenu, Me.MirrorCurveInYAboutAPointMenu, Me.MirrorCurveInXDynamicallyMenu, Me.MirrorCurveInYDynamicallyMenu, Me.MirrorCurveInXYDynamicallyMenu, Me.MirrorCurveAboutTwoPointsMenu, Me.JoinAfterMirrorMenu, Me.ToolStripSeparator13, Me.AlignCurvesXMenu, Me.AlignCurvesYMenu, Me.AlignCurvesXYMenu, Me.AlignCurveToGridXMenu, Me.AlignCurveToGridYMenu, Me.AlignCurveToGridXYMenu, Me.SpaceCurvesEquallyMenu, Me.ToolStripSeparator12, Me.Rotate90Menu, Me.Rotate180Menu, Me.Rotate270Menu, Me.RotateAngleTextBox, Me.RotateByAmountAboveMenu, Me.RotateUsingTwoPointsMenu, Me.ToolStripSeparator14, Me.ScaleThisAmountAboutCenterMenu, Me.ScaleThisAmountAboutOriginMenu, Me.SkewXYByAmountBelowMenu, Me.ScaleThisAmountXTextBox, Me.ScaleThisAmountYTextBox, Me.ScaleUsingTwoPointsMenu, Me.ScaleToImageFeatureButton, Me.ToolStripSeparator42, Me.JoinCurvesMenu, Me.SplitCurvesMenu, Me.TurnCurveIntoLineMenu, Me.TurnLineIntoCurveMenu, Me.ToolStripSeparator47, Me.OffsetCurveMenu, Me.ClipGraphicInsideMenu, Me.ClipGraphicOutsideMenu, Me.ExtractCurveSegmentsMenu, Me.CreateOutlineFromSatinMenu, Me.TransformMenu, Me.EnvelopeTransformationMenu, Me.CreateLinearPatternFromSelectedObjectMenu, Me.CreateCircularPatternFromSelectedObjectMenu, Me.ToolStripSeparator11, Me.MoveSelectedChildMenu, Me.ScaleSelectedChildMenu, Me.RotateSelectedChildMenu})
        Me.CurveOperationsDropDownMenu.Image = CType(resources.GetObject("CurveOperationsDropDownMenu.Image"), System.Drawing.Image)
        Me.CurveOperationsDropDownMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CurveOperationsDropDownMenu.Name = "CurveOperationsDropDownMenu"
        Me.CurveOperationsDropDownMenu.Size = New System.Drawing.Size(29, 22)
        Me.CurveOperationsDropDownMenu.Text = "Curve Operations"
        '
        'MirrorCurveInXAboutAPointMenu
        '
        Me.MirrorCurveInXAboutAPointMenu.Name = "MirrorCurveInXAboutAPointMenu"
        Me.MirrorCurveInXAboutAPointMenu.Size = New System.Drawing.Size(378, 22)
        Me.MirrorCurveInXAboutAPointMenu.Text = "Mirror Curve In X About A Point"
        '
        'MirrorCurveInYAboutAPointMenu
        '
        Me.MirrorCurveInYAboutAPointMenu.Name = "MirrorCurveInYAboutAPointMenu"
        Me.MirrorCurveInYAboutAPointMenu.Size = New System.Drawing.Size(378, 22)
        Me.MirrorCurveInYAboutAPointMenu.Text = "Mirror Curve In Y About A Point"
        '
        'MirrorCurveInXDynamicallyMenu
        '
        Me.MirrorCurveInXDynamicallyMenu.Name = "MirrorCurveInXDynamicallyMenu"
        Me.MirrorCurveInXDynamicallyMenu.Size = New System.Drawing.Size(378, 22)
        Me.MirrorCurveInXDynamicallyMenu.Text = "Mirror Curve In X Dynamically"
        '
        'MirrorCurveInYDynamicallyMenu
        '
        Me.MirrorCurveInYDynamicallyMenu.Name = "MirrorCurveInYDynamicallyMenu"
        Me.MirrorCurveInYDynamicallyMenu.Size = New System.Drawing.Size(378, 22)
        Me.MirrorCurveInYDynamicallyMenu.Text = "Mirror Curve In Y Dynamically"
        '
        'MirrorCurveInXYDynamicallyMenu
        '
        Me.MirrorCurveInXYDynamicallyMenu.Name = "MirrorCurveInXYDynamicallyMenu"
        Me.MirrorCurveInXYDynamicallyMenu.Size = New System.Drawing.Size(378, 22)
        Me.MirrorCurveInXYDynamicallyMenu.Text = "Mirror Curve In XY Dynamically"
        '
        'MirrorCurveAboutTwoPointsMenu
        '
        Me.MirrorCurveAboutTwoPointsMenu.Name = "MirrorCurveAboutTwoPointsMenu"
        Me.MirrorCurveAboutTwoPointsMenu.Size = New System.Drawing.Size(378, 22)
        Me.MirrorCurveAboutTwoPointsMenu.Text = "Mirror Curve About Two Points"
        '
        'JoinAfterMirrorMenu
        '
        Me.JoinAfterMirrorMenu.CheckOnClick = True
        Me.JoinAfterMirrorMenu.Name = "JoinAfterMirrorMenu"
        Me.JoinAfterMirrorMenu.Size = New System.Drawing.Size(378, 22)
        Me.JoinAfterMirrorMenu.Text = "Join After Mirror"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(375, 6)
        '
        'AlignCurvesXMenu
        '
        Me.AlignCurvesXMenu.Name = "AlignCurvesXMenu"
        Me.AlignCurvesXMenu.Size = New System.Drawing.Size(378, 22)
        Me.AlignCurvesXMenu.Text = "Align Curves X"
        '
        'AlignCurvesYMenu
        '
        Me.AlignCurvesYMenu.Name = "AlignCurvesYMenu"
        Me.AlignCurvesYMenu.Size = New System.Drawing.Size(378, 22)
        Me.AlignCurvesYMenu.Text = "Align Curves Y"
        '
        'AlignCurvesXYMenu
        '
        Me.AlignCurvesXYMenu.Name = "AlignCurvesXYMenu"
        Me.AlignCurvesXYMenu.Size = New System.Drawing.Size(378, 22)
        Me.AlignCurvesXYMenu.Text = "Align Curves XY"
        '
        'AlignCurveToGridXMenu
        '
        Me.AlignCurveToGridXMenu.Name = "AlignCurveToGridXMenu"
        Me.AlignCurveToGridXMenu.Size = New System.Drawing.Size(378, 22)
        Me.AlignCurveToGridXMenu.Text = "Align Curve To Grid X"
        '
        'AlignCurveToGridYMenu
        '
        Me.AlignCurveToGridYMenu.Name = "AlignCurveToGridYMenu"
        Me.AlignCurveToGridYMenu.Size = New System.Drawing.Size(378, 22)
        Me.AlignCurveToGridYMenu.Text = "Align Curve To Grid Y"
        '
        'AlignCurveToGridXYMenu
        '
        Me.AlignCurveToGridXYMenu.Name = "AlignCurveToGridXYMenu"
        Me.AlignCurveToGridXYMenu.Size = New System.Drawing.Size(378, 22)
        Me.AlignCurveToGridXYMenu.Text = "Align Curve To Grid XY"
        '
        'SpaceCurvesEquallyMenu
        '
        Me.SpaceCurvesEquallyMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SpaceCurveEquallyVerticalMenu, Me.SpaceCurveEquallyHorizontalMenu, Me.SpaceCurveEquallyBothMenu})
        Me.SpaceCurvesEquallyMenu.Name = "SpaceCurvesEquallyMenu"
        Me.SpaceCurvesEquallyMenu.Size = New System.Drawing.Size(378, 22)
        Me.SpaceCurvesEquallyMenu.Text = "Space Curves Equally"
        '
        'SpaceCurveEquallyVerticalMenu
        '
        Me.SpaceCurveEquallyVerticalMenu.Name = "SpaceCurveEquallyVerticalMenu"
        Me.SpaceCurveEquallyVerticalMenu.Size = New System.Drawing.Size(270, 22)
        Me.SpaceCurveEquallyVerticalMenu.Text = "Space Curve Equally Vertical"
        '
        'SpaceCurveEquallyHorizontalMenu
        '
        Me.SpaceCurveEquallyHorizontalMenu.Name = "SpaceCurveEquallyHorizontalMenu"
        Me.SpaceCurveEquallyHorizontalMenu.Size = New System.Drawing.Size(270, 22)
        Me.SpaceCurveEquallyHorizontalMenu.Text = "Space Curve Equally Horizontal"
        '
        'SpaceCurveEquallyBothMenu
        '
        Me.SpaceCurveEquallyBothMenu.Name = "SpaceCurveEquallyBothMenu"
        Me.SpaceCurveEquallyBothMenu.Size = New System.Drawing.Size(270, 22)
        Me.SpaceCurveEquallyBothMenu.Text = "Space Curve Equally Both"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(375, 6)
        '
        'Rotate90Menu
        '
        Me.Rotate90Menu.Name = "Rotate90Menu"
        Me.Rotate90Menu.Size = New System.Drawing.Size(378, 22)
        Me.Rotate90Menu.Text = "Rotate 90"
        '
        'Rotate180Menu
        '
        Me.Rotate180Menu.Name = "Rotate180Menu"
        Me.Rotate180Menu.Size = New System.Drawing.Size(378, 22)
        Me.Rotate180Menu.Text = "Rotate 180"
        '
        'Rotate270Menu
        '
        Me.Rotate270Menu.Name = "Rotate270Menu"
        Me.Rotate270Menu.Size = New System.Drawing.Size(378, 22)
        Me.Rotate270Menu.Text = "Rotate 270"
        '
        'RotateAngleTextBox
        '
        Me.RotateAngleTextBox.Name = "RotateAngleTextBox"
        Me.RotateAngleTextBox.Size = New System.Drawing.Size(100, 23)
        '
        'RotateByAmountAboveMenu
        '
        Me.RotateByAmountAboveMenu.Name = "RotateByAmountAboveMenu"
        Me.RotateByAmountAboveMenu.Size = New System.Drawing.Size(378, 22)
        Me.RotateByAmountAboveMenu.Text = "Rotate By Amount Above"
        '
        'RotateUsingTwoPointsMenu
        '
        Me.RotateUsingTwoPointsMenu.Name = "RotateUsingTwoPointsMenu"
        Me.RotateUsingTwoPointsMenu.Size = New System.Drawing.Size(378, 22)
        Me.RotateUsingTwoPointsMenu.Text = "Rotate Using Two Points"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(375, 6)
        '
        'ScaleThisAmountAboutCenterMenu
        '
        Me.ScaleThisAmountAboutCenterMenu.Name = "ScaleThisAmountAboutCenterMenu"
        Me.ScaleThisAmountAboutCenterMenu.Size = New System.Drawing.Size(378, 22)
        Me.ScaleThisAmountAboutCenterMenu.Text = "Scale This Amount About Center"
        '
        'ScaleThisAmountAboutOriginMenu
        '
        Me.ScaleThisAmountAboutOriginMenu.Name = "ScaleThisAmountAboutOriginMenu"
        Me.ScaleThisAmountAboutOriginMenu.Size = New System.Drawing.Size(378, 22)
        Me.ScaleThisAmountAboutOriginMenu.Text = "Scale This Amount About Origin"
        '
        'SkewXYByAmountBelowMenu
        '
        Me.SkewXYByAmountBelowMenu.Name = "SkewXYByAmountBelowMenu"
        Me.SkewXYByAmountBelowMenu.Size = New System.Drawing.Size(378, 22)
        Me.SkewXYByAmountBelowMenu.Text = "Skew XY By Amount Below"
        '
        'ScaleThisAmountXTextBox
        '
        Me.ScaleThisAmountXTextBox.Name = "ScaleThisAmountXTextBox"
        Me.ScaleThisAmountXTextBox.Size = New System.Drawing.Size(100, 23)
        '
        'ScaleThisAmountYTextBox
        '
        Me.ScaleThisAmountYTextBox.Name = "ScaleThisAmountYTextBox"
        Me.ScaleThisAmountYTextBox.Size = New System.Drawing.Size(100, 23)
        '
        'ScaleUsingTwoPointsMenu
        '
        Me.ScaleUsingTwoPointsMenu.Name = "ScaleUsingTwoPointsMenu"
        Me.ScaleUsingTwoPointsMenu.Size = New System.Drawing.Size(378, 22)
        Me.ScaleUsingTwoPointsMenu.Text = "Scale Using Two Points"
        '
        'ScaleToImageFeatureButton
        '
        Me.ScaleToImageFeatureButton.Name = "ScaleToImageFeatureButton"
        Me.ScaleToImageFeatureButton.Size = New System.Drawing.Size(378, 22)
        Me.ScaleToImageFeatureButton.Text = "Scale To Image Feature"
        '
        'ToolStripSeparator42
        '
        Me.ToolStripSeparator42.Name = "ToolStripSeparator42"
        Me.ToolStripSeparator42.Size = New System.Drawing.Size(375, 6)
        '
        'JoinCurvesMenu
        '
        Me.JoinCurvesMenu.Name = "JoinCurvesMenu"
        Me.JoinCurvesMenu.Size = New System.Drawing.Size(378, 22)
        Me.JoinCurvesMenu.Text = "Join Curves"
        '
        'SplitCurvesMenu
        '
        Me.SplitCurvesMenu.Name = "SplitCurvesMenu"
        Me.SplitCurvesMenu.Size = New System.Drawing.Size(378, 22)
        Me.SplitCurvesMenu.Text = "Split Curves"
        '
        'TurnCurveIntoLineMenu
        '
        Me.TurnCurveIntoLineMenu.Name = "TurnCurveIntoLineMenu"
        Me.TurnCurveIntoLineMenu.Size = New System.Drawing.Size(378, 22)
        Me.TurnCurveIntoLineMenu.Text = "Turn Curve Into Line"
        '
        'TurnLineIntoCurveMenu
        '
        Me.TurnLineIntoCurveMenu.Name = "TurnLineIntoCurveMenu"
        Me.TurnLineIntoCurveMenu.Size = New System.Drawing.Size(378, 22)
        Me.TurnLineIntoCurveMenu.Text = "Turn Line Into Curve"
        '
        'ToolStripSeparator47
        '
        Me.ToolStripSeparator47.Name = "ToolStripSeparator47"
        Me.ToolStripSeparator47.Size = New System.Drawing.Size(375, 6)
        '
        'OffsetCurveMenu
        '
        Me.OffsetCurveMenu.Name = "OffsetCurveMenu"
        Me.OffsetCurveMenu.Size = New System.Drawing.Size(378, 22)
        Me.OffsetCurveMenu.Text = "Offset Curve"
        '
        'ClipGraphicInsideMenu
        '
        Me.ClipGraphicInsideMenu.Name = "ClipGraphicInsideMenu"
        Me.ClipGraphicInsideMenu.Size = New System.Drawing.Size(378, 22)
        Me.ClipGraphicInsideMenu.Text = "Clip Graphic Inside"
        '
        'ClipGraphicOutsideMenu
        '
        Me.ClipGraphicOutsideMenu.Name = "ClipGraphicOutsideMenu"
        Me.ClipGraphicOutsideMenu.Size = New System.Drawing.Size(378, 22)
        Me.ClipGraphicOutsideMenu.Text = "Clip Graphic Outside"
        '
        'ExtractCurveSegmentsMenu
        '
        Me.ExtractCurveSegmentsMenu.Name = "ExtractCurveSegmentsMenu"
        Me.ExtractCurveSegmentsMenu.Size = New System.Drawing.Size(378, 22)
        Me.ExtractCurveSegmentsMenu.Text = "Extract Curve Segments"
        '
        'CreateOutlineFromSatinMenu
        '
        Me.CreateOutlineFromSatinMenu.Name = "CreateOutlineFromSatinMenu"
        Me.CreateOutlineFromSatinMenu.Size = New System.Drawing.Size(378, 22)
        Me.CreateOutlineFromSatinMenu.Text = "Create Outline From Satin"
        '
        'TransformMenu
        '
        Me.TransformMenu.Name = "TransformMenu"
        Me.TransformMenu.Size = New System.Drawing.Size(378, 22)
        Me.TransformMenu.Text = "Transform"
        '
        'EnvelopeTransformationMenu
        '
        Me.EnvelopeTransformationMenu.Name = "EnvelopeTransformationMenu"
        Me.EnvelopeTransformationMenu.Size = New System.Drawing.Size(378, 22)
        Me.EnvelopeTransformationMenu.Text = "Envelope Transformation"
        '
        'CreateLinearPatternFromSelectedObjectMenu
        '
        Me.CreateLinearPatternFromSelectedObjectMenu.Name = "CreateLinearPatternFromSelectedObjectMenu"
        Me.CreateLinearPatternFromSelectedObjectMenu.Size = New System.Drawing.Size(378, 22)
        Me.CreateLinearPatternFromSelectedObjectMenu.Text = "Create Linear Pattern From Selected Object"
        '
        'CreateCircularPatternFromSelectedObjectMenu
        '
        Me.CreateCircularPatternFromSelectedObjectMenu.Name = "CreateCircularPatternFromSelectedObjectMenu"
        Me.CreateCircularPatternFromSelectedObjectMenu.Size = New System.Drawing.Size(378, 22)
        Me.CreateCircularPatternFromSelectedObjectMenu.Text = "Create Circular Pattern From Selected Object"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(375, 6)
        '
        'MoveSelectedChildMenu
        '
        Me.MoveSelectedChildMenu.Name = "MoveSelectedChildMenu"
        Me.MoveSelectedChildMenu.Size = New System.Drawing.Size(378, 22)
        Me.MoveSelectedChildMenu.Text = "Move Selected Child"
        '
        'ScaleSelectedChildMenu
        '
        Me.ScaleSelectedChildMenu.Name = "ScaleSelectedChildMenu"
        Me.ScaleSelectedChildMenu.Size = New System.Drawing.Size(378, 22)
        Me.ScaleSelectedChildMenu.Text = "Scale Selected Child"
        '
        'RotateSelectedChildMenu
        '
        Me.RotateSelectedChildMenu.Name = "RotateSelectedChildMenu"
        Me.RotateSelectedChildMenu.Size = New System.Drawing.Size(378, 22)
        Me.RotateSelectedChildMenu.Text = "Rotate Selected Child"
        '
        'PointsOperationsDropDownMenu
        '
        Me.PointsOperationsDropDownMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PointsOperationsDropDownMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EditPointsMenu, Me.PointEditorMenu, Me.MoveSelectedPointsMenu, Me.RotateSelectedPointsMenu, Me.ReversePointOrderMenu, Me.MoveStartStopToANewEndpointMenu, Me.ToolStripSeparator26, Me.AlignPointXMenu, Me.AlignPointYMenu, Me.AlignPointXYMenu, Me.AlignPointToGridInXMenu, Me.AlignPointToGridInYMenu, Me.AlignPointToGridInXYMenu, Me.MirrorPointInXMenu, Me.MirrorPointInYMenu, Me.MakePointsHorizontalMenu, Me.MakePointsVerticalMenu, Me.SpaceSelectedPointsEquallyMenu, Me.SpaceAllPointsEquallyMenu, Me.ToolStripSeparator27, Me.AddAnchorMenu, Me.RemoveAnchorMenu, Me.AddAnchorToAllEndpointsMenu, Me.RemoveAnchorsOnAllEndpointsMenu, Me.ToolStripSeparator29, Me.AddTangentMenu, Me.RemoveTangentMenu, Me.AddTangetToAllCurvesMenu, Me.RemoveTangetOnAllCurvesMenu, Me.MakeTangentWithoutAddingTangentMenu, Me.ToolStripSeparator39, Me.SplitCurvesAtNewEndPointMenu, Me.AddEndpointByChoosingAPointAlongTheCurveMenu, Me.AddEndPointBasedOnRatioBelowMenu, Me.AddEndPointsRatioTextBox, Me.AddEquallySpacedEndpointsMenu, Me.AddEndPointsNumberTextBox, Me.ToolStripSeparator21, Me.DeletePointsInsideMenu, Me.DeletePointsOutsideMenu, Me.SwapInsideOutsideSatinLinesMenu, Me.SwapEndpointSameOppositeMenu})
        Me.PointsOperationsDropDownMenu.Image = CType(resources.GetObject("PointsOperationsDropDownMenu.Image"), System.Drawing.Image)
        Me.PointsOperationsDropDownMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PointsOperationsDropDownMenu.Name = "PointsOperationsDropDownMenu"
        Me.PointsOperationsDropDownMenu.Size = New System.Drawing.Size(29, 22)
        Me.PointsOperationsDropDownMenu.Text = "Points Operations"
        '
        'EditPointsMenu
        '
        Me.EditPointsMenu.Name = "EditPointsMenu"
        Me.EditPointsMenu.Size = New System.Drawing.Size(406, 22)
        Me.EditPointsMenu.Text = "Edit Points"
        '
        'PointEditorMenu
        '
        Me.PointEditorMenu.Name = "PointEditorMenu"
        Me.PointEditorMenu.Size = New System.Drawing.Size(406, 22)
        Me.PointEditorMenu.Text = "Point Editor"
        '
        'MoveSelectedPointsMenu
        '
        Me.MoveSelectedPointsMenu.Name = "MoveSelectedPointsMenu"
        Me.MoveSelectedPointsMenu.Size = New System.Drawing.Size(406, 22)
        Me.MoveSelectedPointsMenu.Text = "Move Selected Points"
        '
        'RotateSelectedPointsMenu
        '
        Me.RotateSelectedPointsMenu.Name = "RotateSelectedPointsMenu"
        Me.RotateSelectedPointsMenu.Size = New System.Drawing.Size(406, 22)
        Me.RotateSelectedPointsMenu.Text = "Rotate Selected Points"
        '
        'ReversePointOrderMenu
        '
        Me.ReversePointOrderMenu.Name = "ReversePointOrderMenu"
        Me.ReversePointOrderMenu.Size = New System.Drawing.Size(406, 22)
        Me.ReversePointOrderMenu.Text = "Reverse Point Order"
        '
        'MoveStartStopToANewEndpointMenu
        '
        Me.MoveStartStopToANewEndpointMenu.Name = "MoveStartStopToANewEndpointMenu"
        Me.MoveStartStopToANewEndpointMenu.Size = New System.Drawing.Size(406, 22)
        Me.MoveStartStopToANewEndpointMenu.Text = "Move Start Stop To A New Endpoint"
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(403, 6)
        '
        'AlignPointXMenu
        '
        Me.AlignPointXMenu.Name = "AlignPointXMenu"
        Me.AlignPointXMenu.Size = New System.Drawing.Size(406, 22)
        Me.AlignPointXMenu.Text = "Align Point X"
        '
        'AlignPointYMenu
        '
        Me.AlignPointYMenu.Name = "AlignPointYMenu"
        Me.AlignPointYMenu.Size = New System.Drawing.Size(406, 22)
        Me.AlignPointYMenu.Text = "Align Point Y"
        '
        'AlignPointXYMenu
        '
        Me.AlignPointXYMenu.Name = "AlignPointXYMenu"
        Me.AlignPointXYMenu.Size = New System.Drawing.Size(406, 22)
        Me.AlignPointXYMenu.Text = "Align Point XY"
        '
        'AlignPointToGridInXMenu
        '
        Me.AlignPointToGridInXMenu.Name = "AlignPointToGridInXMenu"
        Me.AlignPointToGridInXMenu.Size = New System.Drawing.Size(406, 22)
        Me.AlignPointToGridInXMenu.Text = "Align Point To Grid In X"
        '
        'AlignPointToGridInYMenu
        '
        Me.AlignPointToGridInYMenu.Name = "AlignPointToGridInYMenu"
        Me.AlignPointToGridInYMenu.Size = New System.Drawing.Size(406, 22)
        Me.AlignPointToGridInYMenu.Text = "Align Point To Grid In Y"
        '
        'AlignPointToGridInXYMenu
        '
        Me.AlignPointToGridInXYMenu.Name = "AlignPointToGridInXYMenu"
        Me.AlignPointToGridInXYMenu.Size = New System.Drawing.Size(406, 22)
        Me.AlignPointToGridInXYMenu.Text = "Align Point To Grid In XY"
        '
        'MirrorPointInXMenu
        '
        Me.MirrorPointInXMenu.Name = "MirrorPointInXMenu"
        Me.MirrorPointInXMenu.Size = New System.Drawing.Size(406, 22)
        Me.MirrorPointInXMenu.Text = "Mirror Point In X"
        '
        'MirrorPointInYMenu
        '
        Me.MirrorPointInYMenu.Name = "MirrorPointInYMenu"
        Me.MirrorPointInYMenu.Size = New System.Drawing.Size(406, 22)
        Me.MirrorPointInYMenu.Text = "Mirror Point In Y"
        '
        'MakePointsHorizontalMenu
        '
        Me.MakePointsHorizontalMenu.Name = "MakePointsHorizontalMenu"
        Me.MakePointsHorizontalMenu.Size = New System.Drawing.Size(406, 22)
        Me.MakePointsHorizontalMenu.Text = "Make Points Horizontal"
        '
        'MakePointsVerticalMenu
        '
        Me.MakePointsVerticalMenu.Name = "MakePointsVerticalMenu"
        Me.MakePointsVerticalMenu.Size = New System.Drawing.Size(406, 22)
        Me.MakePointsVerticalMenu.Text = "Make Points Vertical"
        '
        'SpaceSelectedPointsEquallyMenu
        '
        Me.SpaceSelectedPointsEquallyMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SpaceSelectedPointsVerticalMenu, Me.SpaceSelectPointsHorizontalMenu, Me.SpaceSelectedPointsBothMenu})
        Me.SpaceSelectedPointsEquallyMenu.Name = "SpaceSelectedPointsEquallyMenu"
        Me.SpaceSelectedPointsEquallyMenu.Size = New System.Drawing.Size(406, 22)
        Me.SpaceSelectedPointsEquallyMenu.Text = "Space Selected Points Equally"
        '
        'SpaceSelectedPointsVerticalMenu
        '
        Me.SpaceSelectedPointsVerticalMenu.Name = "SpaceSelectedPointsVerticalMenu"
        Me.SpaceSelectedPointsVerticalMenu.Size = New System.Drawing.Size(270, 22)
        Me.SpaceSelectedPointsVerticalMenu.Text = "Space Selected Points Vertical"
        '
        'SpaceSelectPointsHorizontalMenu
        '
        Me.SpaceSelectPointsHorizontalMenu.Name = "SpaceSelectPointsHorizontalMenu"
        Me.SpaceSelectPointsHorizontalMenu.Size = New System.Drawing.Size(270, 22)
        Me.SpaceSelectPointsHorizontalMenu.Text = "Space Select Points Horizontal"
        '
        'SpaceSelectedPointsBothMenu
        '
        Me.SpaceSelectedPointsBothMenu.Name = "SpaceSelectedPointsBothMenu"
        Me.SpaceSelectedPointsBothMenu.Size = New System.Drawing.Size(270, 22)
        Me.SpaceSelectedPointsBothMenu.Text = "Space Selected Points Both"
        '
        'SpaceAllPointsEquallyMenu
        '
        Me.SpaceAllPointsEquallyMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SpaceAllPointsVerticalMenu, Me.SpaceAllPointsHorizontalMenu, Me.SpaceAllPointsBothMenu})
        Me.SpaceAllPointsEquallyMenu.Name = "SpaceAllPointsEquallyMenu"
        Me.SpaceAllPointsEquallyMenu.Size = New System.Drawing.Size(406, 22)
        Me.SpaceAllPointsEquallyMenu.Text = "Space All Points Equally"
        '
        'SpaceAllPointsVerticalMenu
        '
        Me.SpaceAllPointsVerticalMenu.Name = "SpaceAllPointsVerticalMenu"
        Me.SpaceAllPointsVerticalMenu.Size = New System.Drawing.Size(249, 22)
        Me.SpaceAllPointsVerticalMenu.Text = "Space All Points Vertical"
        '
        'SpaceAllPointsHorizontalMenu
        '
        Me.SpaceAllPointsHorizontalMenu.Name = "SpaceAllPointsHorizontalMenu"
        Me.SpaceAllPointsHorizontalMenu.Size = New System.Drawing.Size(249, 22)
        Me.SpaceAllPointsHorizontalMenu.Text = "Space All Points Horizontal"
        '
        'SpaceAllPointsBothMenu
        '
        Me.SpaceAllPointsBothMenu.Name = "SpaceAllPointsBothMenu"
        Me.SpaceAllPointsBothMenu.Size = New System.Drawing.Size(249, 22)
        Me.SpaceAllPointsBothMenu.Text = "Space All Points Both"
        '
        'ToolStripSeparator27
        '
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        Me.ToolStripSeparator27.Size = New System.Drawing.Size(403, 6)
        '
        'AddAnchorMenu
        '
        Me.AddAnchorMenu.Name = "AddAnchorMenu"
        Me.AddAnchorMenu.Size = New System.Drawing.Size(406, 22)
        Me.AddAnchorMenu.Text = "Add Anchor"
        '
        'RemoveAnchorMenu
        '
        Me.RemoveAnchorMenu.Name = "RemoveAnchorMenu"
        Me.RemoveAnchorMenu.Size = New System.Drawing.Size(406, 22)
        Me.RemoveAnchorMenu.Text = "Remove Anchor"
        '
        'AddAnchorToAllEndpointsMenu
        '
        Me.AddAnchorToAllEndpointsMenu.Name = "AddAnchorToAllEndpointsMenu"
        Me.AddAnchorToAllEndpointsMenu.Size = New System.Drawing.Size(406, 22)
        Me.AddAnchorToAllEndpointsMenu.Text = "Add Anchor To All Endpoints"
        '
        'RemoveAnchorsOnAllEndpointsMenu
        '
        Me.RemoveAnchorsOnAllEndpointsMenu.Name = "RemoveAnchorsOnAllEndpointsMenu"
        Me.RemoveAnchorsOnAllEndpointsMenu.Size = New System.Drawing.Size(406, 22)
        Me.RemoveAnchorsOnAllEndpointsMenu.Text = "Remove Anchors On All Endpoints"
        '
        'ToolStripSeparator29
        '
        Me.ToolStripSeparator29.Name = "ToolStripSeparator29"
        Me.ToolStripSeparator29.Size = New System.Drawing.Size(403, 6)
        '
        'AddTangentMenu
        '
        Me.AddTangentMenu.Name = "AddTangentMenu"
        Me.AddTangentMenu.Size = New System.Drawing.Size(406, 22)
        Me.AddTangentMenu.Text = "Add Tangent"
        '
        'RemoveTangentMenu
        '
        Me.RemoveTangentMenu.Name = "RemoveTangentMenu"
        Me.RemoveTangentMenu.Size = New System.Drawing.Size(406, 22)
        Me.RemoveTangentMenu.Text = "Remove Tangent"
        '
        'AddTangetToAllCurvesMenu
        '
        Me.AddTangetToAllCurvesMenu.Name = "AddTangetToAllCurvesMenu"
        Me.AddTangetToAllCurvesMenu.Size = New System.Drawing.Size(406, 22)
        Me.AddTangetToAllCurvesMenu.Text = "Add Tanget To All Curves"
        '
        'RemoveTangetOnAllCurvesMenu
        '
        Me.RemoveTangetOnAllCurvesMenu.Name = "RemoveTangetOnAllCurvesMenu"
        Me.RemoveTangetOnAllCurvesMenu.Size = New System.Drawing.Size(406, 22)
        Me.RemoveTangetOnAllCurvesMenu.Text = "Remove Tanget On All Curves"
        '
        'MakeTangentWithoutAddingTangentMenu
        '
        Me.MakeTangentWithoutAddingTangentMenu.Name = "MakeTangentWithoutAddingTangentMenu"
        Me.MakeTangentWithoutAddingTangentMenu.Size = New System.Drawing.Size(406, 22)
        Me.MakeTangentWithoutAddingTangentMenu.Text = "Make Tangent Without Adding Tangent"
        '
        'ToolStripSeparator39
        '
        Me.ToolStripSeparator39.Name = "ToolStripSeparator39"
        Me.ToolStripSeparator39.Size = New System.Drawing.Size(403, 6)
        '
        'SplitCurvesAtNewEndPointMenu
        '
        Me.SplitCurvesAtNewEndPointMenu.Name = "SplitCurvesAtNewEndPointMenu"
        Me.SplitCurvesAtNewEndPointMenu.Size = New System.Drawing.Size(406, 22)
        Me.SplitCurvesAtNewEndPointMenu.Text = "Split Curves At New End Point"
        '
        'AddEndpointByChoosingAPointAlongTheCurveMenu
        '
        Me.AddEndpointByChoosingAPointAlongTheCurveMenu.Name = "AddEndpointByChoosingAPointAlongTheCurveMenu"
        Me.AddEndpointByChoosingAPointAlongTheCurveMenu.Size = New System.Drawing.Size(406, 22)
        Me.AddEndpointByChoosingAPointAlongTheCurveMenu.Text = "Add Endpoint By Choosing A Point Along The Curve"
        '
        'AddEndPointBasedOnRatioBelowMenu
        '
        Me.AddEndPointBasedOnRatioBelowMenu.Name = "AddEndPointBasedOnRatioBelowMenu"
        Me.AddEndPointBasedOnRatioBelowMenu.Size = New System.Drawing.Size(406, 22)
        Me.AddEndPointBasedOnRatioBelowMenu.Text = "Add End Point Based On Ratio Below"
        '
        'AddEndPointsRatioTextBox
        '
        Me.AddEndPointsRatioTextBox.Name = "AddEndPointsRatioTextBox"
        Me.AddEndPointsRatioTextBox.Size = New System.Drawing.Size(100, 23)
        '
        'AddEquallySpacedEndpointsMenu
        '
        Me.AddEquallySpacedEndpointsMenu.Name = "AddEquallySpacedEndpointsMenu"
        Me.AddEquallySpacedEndpointsMenu.Size = New System.Drawing.Size(406, 22)
        Me.AddEquallySpacedEndpointsMenu.Text = "Add Equally Spaced Endpoints"
        '
        'AddEndPointsNumberTextBox
        '
        Me.AddEndPointsNumberTextBox.Name = "AddEndPointsNumberTextBox"
        Me.AddEndPointsNumberTextBox.Size = New System.Drawing.Size(100, 23)
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(403, 6)
        '
        'DeletePointsInsideMenu
        '
        Me.DeletePointsInsideMenu.Name = "DeletePointsInsideMenu"
        Me.DeletePointsInsideMenu.Size = New System.Drawing.Size(406, 22)
        Me.DeletePointsInsideMenu.Text = "Delete Points Inside"
        '
        'DeletePointsOutsideMenu
        '
        Me.DeletePointsOutsideMenu.Name = "DeletePointsOutsideMenu"
        Me.DeletePointsOutsideMenu.Size = New System.Drawing.Size(406, 22)
        Me.DeletePointsOutsideMenu.Text = "Delete Points Outside"
        '
        'SwapInsideOutsideSatinLinesMenu
        '
        Me.SwapInsideOutsideSatinLinesMenu.Name = "SwapInsideOutsideSatinLinesMenu"
        Me.SwapInsideOutsideSatinLinesMenu.Size = New System.Drawing.Size(406, 22)
        Me.SwapInsideOutsideSatinLinesMenu.Text = "Swap Inside Outside Satin Lines"
        '
        'SwapEndpointSameOppositeMenu
        '
        Me.SwapEndpointSameOppositeMenu.Name = "SwapEndpointSameOppositeMenu"
        Me.SwapEndpointSameOppositeMenu.Size = New System.Drawing.Size(406, 22)
        Me.SwapEndpointSameOppositeMenu.Text = "Swap Endpoint Same Opposite"
        '
        'HoopDropDownButton
        '
        Me.HoopDropDownButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.HoopDropDownButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SetHoopMenu, Me.SnapToHoopMenu, Me.SnapToStitchMarkerMenu})
        Me.HoopDropDownButton.Image = CType(resources.GetObject("HoopDropDownButton.Image"), System.Drawing.Image)
        Me.HoopDropDownButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HoopDropDownButton.Name = "HoopDropDownButton"
        Me.HoopDropDownButton.Size = New System.Drawing.Size(29, 22)
        Me.HoopDropDownButton.Text = "Hoop"
        '
        'SetHoopMenu
        '
        Me.SetHoopMenu.Name = "SetHoopMenu"
        Me.SetHoopMenu.Size = New System.Drawing.Size(207, 22)
        Me.SetHoopMenu.Text = "Set Hoop"
        '
        'SnapToHoopMenu
        '
        Me.SnapToHoopMenu.Name = "SnapToHoopMenu"
        Me.SnapToHoopMenu.Size = New System.Drawing.Size(207, 22)
        Me.SnapToHoopMenu.Text = "Snap To Hoop"
        '
        'SnapToStitchMarkerMenu
        '
        Me.SnapToStitchMarkerMenu.Name = "SnapToStitchMarkerMenu"
        Me.SnapToStitchMarkerMenu.Size = New System.Drawing.Size(207, 22)
        Me.SnapToStitchMarkerMenu.Text = "Snap To Stitch Marker"
        '
        'FreeHandDropDownButton
        '
        Me.FreeHandDropDownButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.FreeHandDropDownButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FreeHandByLengthMenu, Me.FreehandLengthTextBox, Me.FreeHandByTimeMenu, Me.FreehandStitchesByMinuteTextBox, Me.ZigZagByStitchesPerMinuteFixedWidthMenu, Me.ZigZagByStitchesPerMinuteVariableWidthMenu, Me.FreeHandCurvesMenu, Me.FreehandCurvesDistanceTextBox, Me.InkTheScreenMenu})
        Me.FreeHandDropDownButton.Image = CType(resources.GetObject("FreeHandDropDownButton.Image"), System.Drawing.Image)
        Me.FreeHandDropDownButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.FreeHandDropDownButton.Name = "FreeHandDropDownButton"
        Me.FreeHandDropDownButton.Size = New System.Drawing.Size(29, 22)
        Me.FreeHandDropDownButton.Text = "Free Hand"
        '
        'FreeHandByLengthMenu
        '
        Me.FreeHandByLengthMenu.Name = "FreeHandByLengthMenu"
        Me.FreeHandByLengthMenu.Size = New System.Drawing.Size(375, 22)
        Me.FreeHandByLengthMenu.Text = "Free Hand By Length"
        '
        'FreehandLengthTextBox
        '
        Me.FreehandLengthTextBox.Name = "FreehandLengthTextBox"
        Me.FreehandLengthTextBox.Size = New System.Drawing.Size(100, 23)
        '
        'FreeHandByTimeMenu
        '
        Me.FreeHandByTimeMenu.Name = "FreeHandByTimeMenu"
        Me.FreeHandByTimeMenu.Size = New System.Drawing.Size(375, 22)
        Me.FreeHandByTimeMenu.Text = "Free Hand By Time"
        '
        'FreehandStitchesByMinuteTextBox
        '
        Me.FreehandStitchesByMinuteTextBox.Name = "FreehandStitchesByMinuteTextBox"
        Me.FreehandStitchesByMinuteTextBox.Size = New System.Drawing.Size(100, 23)
        '
        'ZigZagByStitchesPerMinuteFixedWidthMenu
        '
        Me.ZigZagByStitchesPerMinuteFixedWidthMenu.Name = "ZigZagByStitchesPerMinuteFixedWidthMenu"
        Me.ZigZagByStitchesPerMinuteFixedWidthMenu.Size = New System.Drawing.Size(375, 22)
        Me.ZigZagByStitchesPerMinuteFixedWidthMenu.Text = "Zig Zag By Stitches Per Minute Fixed Width"
        '
        'ZigZagByStitchesPerMinuteVariableWidthMenu
        '
        Me.ZigZagByStitchesPerMinuteVariableWidthMenu.Name = "ZigZagByStitchesPerMinuteVariableWidthMenu"
        Me.ZigZagByStitchesPerMinuteVariableWidthMenu.Size = New System.Drawing.Size(375, 22)
        Me.ZigZagByStitchesPerMinuteVariableWidthMenu.Text = "Zig Zag By Stitches Per Minute Variable Width"
        '
        'FreeHandCurvesMenu
        '
        Me.FreeHandCurvesMenu.Name = "FreeHandCurvesMenu"
        Me.FreeHandCurvesMenu.Size = New System.Drawing.Size(375, 22)
        Me.FreeHandCurvesMenu.Text = "Free Hand Curves"
        '
        'FreehandCurvesDistanceTextBox
        '
        Me.FreehandCurvesDistanceTextBox.Name = "FreehandCurvesDistanceTextBox"
        Me.FreehandCurvesDistanceTextBox.Size = New System.Drawing.Size(100, 23)
        '
        'InkTheScreenMenu
        '
        Me.InkTheScreenMenu.Name = "InkTheScreenMenu"
        Me.InkTheScreenMenu.Size = New System.Drawing.Size(375, 22)
        Me.InkTheScreenMenu.Text = "Ink The Screen"
        '
        'PredrawnGraphicDropDownButton
        '
        Me.PredrawnGraphicDropDownButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PredrawnGraphicDropDownButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CreatingCircle, Me.CreatingPolygon, Me.CreatingStar, Me.CreatingSpiral, Me.CreatingHeart, Me.CreatingQuatrefoil, Me.CreatingTulip, Me.CreatingTearDrop, Me.CreatingPaisleyL, Me.CreatingPaisleyR, Me.CreatingOval, Me.CreatingDaisy, Me.CreatingCurveyShield, Me.CreatingPointedShield, Me.CreatingFrame, Me.CreatingKiteUsingLines, Me.CreatingKiteUsingCurves, Me.CreatingClover, Me.CloudsMenu, Me.CreatingHypotrochoid, Me.ToolStripSeparator34, Me.NumberPointsToolStripMenuItem, Me.PolygonStarSpiralNumberOfPoints, Me.NumberOfPointsTextbox, Me.StarInnerPointScale, Me.InnerDiameterRatioTextBox, Me.WidthScaleToolStripMenuItem, Me.WidthScaleTextBox, Me.EndpointControlPointSelection, Me.ObjectSecondaryPointScaleToolStripMenuItem, Me.ObjectSecondaryPointScaleTextbox})
        Me.PredrawnGraphicDropDownButton.Image = CType(resources.GetObject("PredrawnGraphicDropDownButton.Image"), System.Drawing.Image)
        Me.PredrawnGraphicDropDownButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PredrawnGraphicDropDownButton.Name = "PredrawnGraphicDropDownButton"
        Me.PredrawnGraphicDropDownButton.Size = New System.Drawing.Size(29, 22)
        Me.PredrawnGraphicDropDownButton.Text = "Predrawn Graphic"
        '
        'CreatingCircle
        '
        Me.CreatingCircle.Name = "CreatingCircle"
        Me.CreatingCircle.Size = New System.Drawing.Size(322, 22)
        Me.CreatingCircle.Text = "Circle"
        '
        'CreatingPolygon
        '
        Me.CreatingPolygon.Name = "CreatingPolygon"
        Me.CreatingPolygon.Size = New System.Drawing.Size(322, 22)
        Me.CreatingPolygon.Text = "Polygon"
        '
        'CreatingStar
        '
        Me.CreatingStar.Name = "CreatingStar"
        Me.CreatingStar.Size = New System.Drawing.Size(322, 22)
        Me.CreatingStar.Text = "Star"
        '
        'CreatingSpiral
        '
        Me.CreatingSpiral.Name = "CreatingSpiral"
        Me.CreatingSpiral.Size = New System.Drawing.Size(322, 22)
        Me.CreatingSpiral.Text = "Spiral"
        '
        'CreatingHeart
        '
        Me.CreatingHeart.Name = "CreatingHeart"
        Me.CreatingHeart.Size = New System.Drawing.Size(322, 22)
        Me.CreatingHeart.Text = "Heart"
        '
        'CreatingQuatrefoil
        '
        Me.CreatingQuatrefoil.Name = "CreatingQuatrefoil"
        Me.CreatingQuatrefoil.Size = New System.Drawing.Size(322, 22)
        Me.CreatingQuatrefoil.Text = "Quatrefoil"
        '
        'CreatingTulip
        '
        Me.CreatingTulip.Name = "CreatingTulip"
        Me.CreatingTulip.Size = New System.Drawing.Size(322, 22)
        Me.CreatingTulip.Text = "Tulip"
        '
        'CreatingTearDrop
        '
        Me.CreatingTearDrop.Name = "CreatingTearDrop"
        Me.CreatingTearDrop.Size = New System.Drawing.Size(322, 22)
        Me.CreatingTearDrop.Text = "Tear Drop"
        '
        'CreatingPaisleyL
        '
        Me.CreatingPaisleyL.Name = "CreatingPaisleyL"
        Me.CreatingPaisleyL.Size = New System.Drawing.Size(322, 22)
        Me.CreatingPaisleyL.Text = "Paisley L"
        '
        'CreatingPaisleyR
        '
        Me.CreatingPaisleyR.Name = "CreatingPaisleyR"
        Me.CreatingPaisleyR.Size = New System.Drawing.Size(322, 22)
        Me.CreatingPaisleyR.Text = "Paisley R"
        '
        'CreatingOval
        '
        Me.CreatingOval.Name = "CreatingOval"
        Me.CreatingOval.Size = New System.Drawing.Size(322, 22)
        Me.CreatingOval.Text = "Oval"
        '
        'CreatingDaisy
        '
        Me.CreatingDaisy.Name = "CreatingDaisy"
        Me.CreatingDaisy.Size = New System.Drawing.Size(322, 22)
        Me.CreatingDaisy.Text = "Daisy"
        '
        'CreatingCurveyShield
        '
        Me.CreatingCurveyShield.Name = "CreatingCurveyShield"
        Me.CreatingCurveyShield.Size = New System.Drawing.Size(322, 22)
        Me.CreatingCurveyShield.Text = "Curvey Shield"
        '
        'CreatingPointedShield
        '
        Me.CreatingPointedShield.Name = "CreatingPointedShield"
        Me.CreatingPointedShield.Size = New System.Drawing.Size(322, 22)
        Me.CreatingPointedShield.Text = "Pointed Shield"
        '
        'CreatingFrame
        '
        Me.CreatingFrame.Name = "CreatingFrame"
        Me.CreatingFrame.Size = New System.Drawing.Size(322, 22)
        Me.CreatingFrame.Text = "Frame"
        '
        'CreatingKiteUsingLines
        '
        Me.CreatingKiteUsingLines.Name = "CreatingKiteUsingLines"
        Me.CreatingKiteUsingLines.Size = New System.Drawing.Size(322, 22)
        Me.CreatingKiteUsingLines.Text = "Kite Using Lines"
        '
        'CreatingKiteUsingCurves
        '
        Me.CreatingKiteUsingCurves.Name = "CreatingKiteUsingCurves"
        Me.CreatingKiteUsingCurves.Size = New System.Drawing.Size(322, 22)
        Me.CreatingKiteUsingCurves.Text = "Kite Using Curves"
        '
        'CreatingClover
        '
        Me.CreatingClover.Name = "CreatingClover"
        Me.CreatingClover.Size = New System.Drawing.Size(322, 22)
        Me.CreatingClover.Text = "Clover"
        '
        'CloudsMenu
        '
        Me.CloudsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CreatingCloud1, Me.CreatingCloud2, Me.CreatingCloud3, Me.CreatingCloud4, Me.CreatingCloud5, Me.CreatingCloud6, Me.CreatingCloud7, Me.CreatingCloud8, Me.CreatingCloud9})
        Me.CloudsMenu.Name = "CloudsMenu"
        Me.CloudsMenu.Size = New System.Drawing.Size(322, 22)
        Me.CloudsMenu.Text = "Clouds"
        '
        'CreatingCloud1
        '
        Me.CreatingCloud1.Name = "CreatingCloud1"
        Me.CreatingCloud1.Size = New System.Drawing.Size(152, 22)
        Me.CreatingCloud1.Text = "Cloud 1"
        '
        'CreatingCloud2
        '
        Me.CreatingCloud2.Name = "CreatingCloud2"
        Me.CreatingCloud2.Size = New System.Drawing.Size(152, 22)
        Me.CreatingCloud2.Text = "Cloud 2"
        '
        'CreatingCloud3
        '
        Me.CreatingCloud3.Name = "CreatingCloud3"
        Me.CreatingCloud3.Size = New System.Drawing.Size(152, 22)
        Me.CreatingCloud3.Text = "Cloud 3"
        '
        'CreatingCloud4
        '
        Me.CreatingCloud4.Name = "CreatingCloud4"
        Me.CreatingCloud4.Size = New System.Drawing.Size(152, 22)
        Me.CreatingCloud4.Text = "Cloud 4"
        '
        'CreatingCloud5
        '
        Me.CreatingCloud5.Name = "CreatingCloud5"
        Me.CreatingCloud5.Size = New System.Drawing.Size(152, 22)
        Me.CreatingCloud5.Text = "Cloud 5"
        '
        'CreatingCloud6
        '
        Me.CreatingCloud6.Name = "CreatingCloud6"
        Me.CreatingCloud6.Size = New System.Drawing.Size(152, 22)
        Me.CreatingCloud6.Text = "Cloud 6"
        '
        'CreatingCloud7
        '
        Me.CreatingCloud7.Name = "CreatingCloud7"
        Me.CreatingCloud7.Size = New System.Drawing.Size(152, 22)
        Me.CreatingCloud7.Text = "Cloud 7"
        '
        'CreatingCloud8
        '
        Me.CreatingCloud8.Name = "CreatingCloud8"
        Me.CreatingCloud8.Size = New System.Drawing.Size(152, 22)
        Me.CreatingCloud8.Text = "Cloud 8"
        '
        'CreatingCloud9
        '
        Me.CreatingCloud9.Name = "CreatingCloud9"
        Me.CreatingCloud9.Size = New System.Drawing.Size(152, 22)
        Me.CreatingCloud9.Text = "Cloud 9"
        '
        'CreatingHypotrochoid
        '
        Me.CreatingHypotrochoid.Name = "CreatingHypotrochoid"
        Me.CreatingHypotrochoid.Size = New System.Drawing.Size(322, 22)
        Me.CreatingHypotrochoid.Text = "Hypotrochoid"
        '
        'ToolStripSeparator34
        '
        Me.ToolStripSeparator34.Name = "ToolStripSeparator34"
        Me.ToolStripSeparator34.Size = New System.Drawing.Size(319, 6)
        '
        'NumberPointsToolStripMenuItem
        '
        Me.NumberPointsToolStripMenuItem.Name = "NumberPointsToolStripMenuItem"
        Me.NumberPointsToolStripMenuItem.Size = New System.Drawing.Size(322, 22)
        Me.NumberPointsToolStripMenuItem.Text = "Number Points"
        '
        'PolygonStarSpiralNumberOfPoints
        '
        Me.PolygonStarSpiralNumberOfPoints.Name = "PolygonStarSpiralNumberOfPoints"
        Me.PolygonStarSpiralNumberOfPoints.Size = New System.Drawing.Size(322, 22)
        Me.PolygonStarSpiralNumberOfPoints.Text = "Polygon Star Spiral Number Of Points"
        '
        'NumberOfPointsTextbox
        '
        Me.NumberOfPointsTextbox.Name = "NumberOfPointsTextbox"
        Me.NumberOfPointsTextbox.Size = New System.Drawing.Size(100, 23)
        '
        'StarInnerPointScale
        '
        Me.StarInnerPointScale.Name = "StarInnerPointScale"
        Me.StarInnerPointScale.Size = New System.Drawing.Size(322, 22)
        Me.StarInnerPointScale.Text = "Star Inner Point Scale"
        '
        'InnerDiameterRatioTextBox
        '
        Me.InnerDiameterRatioTextBox.Name = "InnerDiameterRatioTextBox"
        Me.InnerDiameterRatioTextBox.Size = New System.Drawing.Size(100, 23)
        '
        'WidthScaleToolStripMenuItem
        '
        Me.WidthScaleToolStripMenuItem.Name = "WidthScaleToolStripMenuItem"
        Me.WidthScaleToolStripMenuItem.Size = New System.Drawing.Size(322, 22)
        Me.WidthScaleToolStripMenuItem.Text = "Width Scale"
        '
        'WidthScaleTextBox
        '
        Me.WidthScaleTextBox.Name = "WidthScaleTextBox"
        Me.WidthScaleTextBox.Size = New System.Drawing.Size(100, 23)
        '
        'EndpointControlPointSelection
        '
        Me.EndpointControlPointSelection.Items.AddRange(New Object() {"EndPoint", "ControlPoint"})
        Me.EndpointControlPointSelection.Name = "EndpointControlPointSelection"
        Me.EndpointControlPointSelection.Size = New System.Drawing.Size(121, 23)
        Me.EndpointControlPointSelection.Text = "EndPoint"
        '
        'ObjectSecondaryPointScaleToolStripMenuItem
        '
        Me.ObjectSecondaryPointScaleToolStripMenuItem.Name = "ObjectSecondaryPointScaleToolStripMenuItem"
        Me.ObjectSecondaryPointScaleToolStripMenuItem.Size = New System.Drawing.Size(322, 22)
        Me.ObjectSecondaryPointScaleToolStripMenuItem.Text = "Object Secondary Point Scale"
        '
        'ObjectSecondaryPointScaleTextbox
        '
        Me.ObjectSecondaryPointScaleTextbox.Name = "ObjectSecondaryPointScaleTextbox"
        Me.ObjectSecondaryPointScaleTextbox.Size = New System.Drawing.Size(100, 23)
        '
        'UserDefinedShapesMenu
        '
        Me.UserDefinedShapesMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.UserDefinedShapesMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddObjectToSpecialShapesMenu, Me.MangeSpecialShapesMenu, Me.UserDefinedShapesMenuSeparator1})
        Me.UserDefinedShapesMenu.Image = CType(resources.GetObject("UserDefinedShapesMenu.Image"), System.Drawing.Image)
        Me.UserDefinedShapesMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.UserDefinedShapesMenu.Name = "UserDefinedShapesMenu"
        Me.UserDefinedShapesMenu.Size = New System.Drawing.Size(29, 22)
        Me.UserDefinedShapesMenu.Text = "User Defined Shapes"
        '
        'AddObjectToSpecialShapesMenu
        '
        Me.AddObjectToSpecialShapesMenu.Name = "AddObjectToSpecialShapesMenu"
        Me.AddObjectToSpecialShapesMenu.Size = New System.Drawing.Size(256, 22)
        Me.AddObjectToSpecialShapesMenu.Text = "Add Object To Special Shapes"
        '
        'MangeSpecialShapesMenu
        '
        Me.MangeSpecialShapesMenu.Name = "MangeSpecialShapesMenu"
        Me.MangeSpecialShapesMenu.Size = New System.Drawing.Size(256, 22)
        Me.MangeSpecialShapesMenu.Text = "Mange Special Shapes"
        '
        'UserDefinedShapesMenuSeparator1
        '
        Me.UserDefinedShapesMenuSeparator1.Name = "UserDefinedShapesMenuSeparator1"
        Me.UserDefinedShapesMenuSeparator1.Size = New System.Drawing.Size(253, 6)
        '
        'QuickDropDownButton
        '
        Me.QuickDropDownButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.QuickDropDownButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RunningStitchMenu, Me.AutomaticSatinMenu, Me.ManualSatinMenu, Me.LineSatinsMenu, Me.ToolStripSeparator56, Me.FillUnderlayMenu, Me.FillTopStichesMenu, Me.AddFillUnderlayMenu, Me.FillTopStitchesAndUnderlayMenu, Me.ChooseFillStitchPatternMenu, Me.EditFillOrderMenu, Me.ToolStripSeparator57, Me.LetteringMenu, Me.EnvelopeLetteringMenu, Me.StitchPatternMenu, Me.MotifFillMenu})
        Me.QuickDropDownButton.Image = CType(resources.GetObject("QuickDropDownButton.Image"), System.Drawing.Image)
        Me.QuickDropDownButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.QuickDropDownButton.Name = "QuickDropDownButton"
        Me.QuickDropDownButton.Size = New System.Drawing.Size(29, 22)
        Me.QuickDropDownButton.Text = "Quick"
        '
        'RunningStitchMenu
        '
        Me.RunningStitchMenu.Name = "RunningStitchMenu"
        Me.RunningStitchMenu.Size = New System.Drawing.Size(270, 22)
        Me.RunningStitchMenu.Text = "Running Stitch"
        '
        'AutomaticSatinMenu
        '
        Me.AutomaticSatinMenu.Name = "AutomaticSatinMenu"
        Me.AutomaticSatinMenu.Size = New System.Drawing.Size(270, 22)
        Me.AutomaticSatinMenu.Text = "Automatic Satin"
        '
        'ManualSatinMenu
        '
        Me.ManualSatinMenu.Name = "ManualSatinMenu"
        Me.ManualSatinMenu.Size = New System.Drawing.Size(270, 22)
        Me.ManualSatinMenu.Text = "Manual Satin"
        '
        'LineSatinsMenu
        '
        Me.LineSatinsMenu.Name = "LineSatinsMenu"
        Me.LineSatinsMenu.Size = New System.Drawing.Size(270, 22)
        Me.LineSatinsMenu.Text = "Line Satins"
        '
        'ToolStripSeparator56
        '
        Me.ToolStripSeparator56.Name = "ToolStripSeparator56"
        Me.ToolStripSeparator56.Size = New System.Drawing.Size(267, 6)
        '
        'FillUnderlayMenu
        '
        Me.FillUnderlayMenu.Name = "FillUnderlayMenu"
        Me.FillUnderlayMenu.Size = New System.Drawing.Size(270, 22)
        Me.FillUnderlayMenu.Text = "Fill Underlay"
        '
        'FillTopStichesMenu
        '
        Me.FillTopStichesMenu.Name = "FillTopStichesMenu"
        Me.FillTopStichesMenu.Size = New System.Drawing.Size(270, 22)
        Me.FillTopStichesMenu.Text = "Fill Top Stiches"
        '
        'AddFillUnderlayMenu
        '
        Me.AddFillUnderlayMenu.Name = "AddFillUnderlayMenu"
        Me.AddFillUnderlayMenu.Size = New System.Drawing.Size(270, 22)
        Me.AddFillUnderlayMenu.Text = "Add Fill Underlay"
        '
        'FillTopStitchesAndUnderlayMenu
        '
        Me.FillTopStitchesAndUnderlayMenu.Name = "FillTopStitchesAndUnderlayMenu"
        Me.FillTopStitchesAndUnderlayMenu.Size = New System.Drawing.Size(270, 22)
        Me.FillTopStitchesAndUnderlayMenu.Text = "Fill Top Stitches And Underlay"
        '
        'ChooseFillStitchPatternMenu
        '
        Me.ChooseFillStitchPatternMenu.Name = "ChooseFillStitchPatternMenu"
        Me.ChooseFillStitchPatternMenu.Size = New System.Drawing.Size(270, 22)
        Me.ChooseFillStitchPatternMenu.Text = "Choose Fill Stitch Pattern"
        '
        'EditFillOrderMenu
        '
        Me.EditFillOrderMenu.Name = "EditFillOrderMenu"
        Me.EditFillOrderMenu.Size = New System.Drawing.Size(270, 22)
        Me.EditFillOrderMenu.Text = "Edit Fill Order"
        '
        'ToolStripSeparator57
        '
        Me.ToolStripSeparator57.Name = "ToolStripSeparator57"
        Me.ToolStripSeparator57.Size = New System.Drawing.Size(267, 6)
        '
        'LetteringMenu
        '
        Me.LetteringMenu.Name = "LetteringMenu"
        Me.LetteringMenu.Size = New System.Drawing.Size(270, 22)
        Me.LetteringMenu.Text = "Lettering"
        '
        'EnvelopeLetteringMenu
        '
        Me.EnvelopeLetteringMenu.Name = "EnvelopeLetteringMenu"
        Me.EnvelopeLetteringMenu.Size = New System.Drawing.Size(270, 22)
        Me.EnvelopeLetteringMenu.Text = "Envelope Lettering"
        '
        'StitchPatternMenu
        '
        Me.StitchPatternMenu.Name = "StitchPatternMenu"
        Me.StitchPatternMenu.Size = New System.Drawing.Size(270, 22)
        Me.StitchPatternMenu.Text = "Stitch Pattern"
        '
        'MotifFillMenu
        '
        Me.MotifFillMenu.Name = "MotifFillMenu"
        Me.MotifFillMenu.Size = New System.Drawing.Size(270, 22)
        Me.MotifFillMenu.Text = "Motif Fill"
        '
        'KeyboardKeyDropDownButton
        '
        Me.KeyboardKeyDropDownButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.KeyboardKeyDropDownButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CtrlMenu, Me.Key1Menu, Me.Key2Menu})
        Me.KeyboardKeyDropDownButton.Image = CType(resources.GetObject("KeyboardKeyDropDownButton.Image"), System.Drawing.Image)
        Me.KeyboardKeyDropDownButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.KeyboardKeyDropDownButton.Name = "KeyboardKeyDropDownButton"
        Me.KeyboardKeyDropDownButton.Size = New System.Drawing.Size(29, 22)
        Me.KeyboardKeyDropDownButton.Text = "Keyboard Key"
        '
        'CtrlMenu
        '
        Me.CtrlMenu.Name = "CtrlMenu"
        Me.CtrlMenu.Size = New System.Drawing.Size(152, 22)
        Me.CtrlMenu.Text = "Ctrl"
        '
        'Key1Menu
        '
        Me.Key1Menu.Name = "Key1Menu"
        Me.Key1Menu.Size = New System.Drawing.Size(152, 22)
        Me.Key1Menu.Text = "Key 1"
        '
        'Key2Menu
        '
        Me.Key2Menu.Name = "Key2Menu"
        Me.Key2Menu.Size = New System.Drawing.Size(152, 22)
        Me.Key2Menu.Text = "Key 2"
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(6, 25)
        '
        'ThreeDButton
        '
        Me.ThreeDButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ThreeDButton.Image = CType(resources.GetObject("ThreeDButton.Image"), System.Drawing.Image)
        Me.ThreeDButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ThreeDButton.Name = "ThreeDButton"
        Me.ThreeDButton.Size = New System.Drawing.Size(23, 22)
        Me.ThreeDButton.Text = "Three D"
        '
        'MovieButton
        '
        Me.MovieButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.MovieButton.Image = CType(resources.GetObject("MovieButton.Image"), System.Drawing.Image)
        Me.MovieButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.MovieButton.Name = "MovieButton"
        Me.MovieButton.Size = New System.Drawing.Size(23, 22)
        Me.MovieButton.Text = "Movie"
        '
        'TraceImageButton
        '
        Me.TraceImageButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TraceImageButton.Image = CType(resources.GetObject("TraceImageButton.Image"), System.Drawing.Image)
        Me.TraceImageButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TraceImageButton.Name = "TraceImageButton"
        Me.TraceImageButton.Size = New System.Drawing.Size(23, 22)
        Me.TraceImageButton.Text = "Trace Image"
        '
        'RenderImageButton
        '
        Me.RenderImageButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RenderImageButton.Image = CType(resources.GetObject("RenderImageButton.Image"), System.Drawing.Image)
        Me.RenderImageButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.RenderImageButton.Name = "RenderImageButton"
        Me.RenderImageButton.Size = New System.Drawing.Size(23, 22)
        Me.RenderImageButton.Text = "Render Image"
        '
        'ColorPickerButton
        '
        Me.ColorPickerButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ColorPickerButton.Image = CType(resources.GetObject("ColorPickerButton.Image"), System.Drawing.Image)
        Me.ColorPickerButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ColorPickerButton.Name = "ColorPickerButton"
        Me.ColorPickerButton.Size = New System.Drawing.Size(23, 22)
        Me.ColorPickerButton.Text = "Color Picker"
        '
        'QuickEditBoxButton
        '
        Me.QuickEditBoxButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.QuickEditBoxButton.Image = CType(resources.GetObject("QuickEditBoxButton.Image"), System.Drawing.Image)
        Me.QuickEditBoxButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.QuickEditBoxButton.Name = "QuickEditBoxButton"
        Me.QuickEditBoxButton.Size = New System.Drawing.Size(23, 22)
        Me.QuickEditBoxButton.Text = "Quick Edit Box"
        '
        'QuickEditBoxAllSelectedButton
        '
        Me.QuickEditBoxAllSelectedButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.QuickEditBoxAllSelectedButton.Image = CType(resources.GetObject("QuickEditBoxAllSelectedButton.Image"), System.Drawing.Image)
        Me.QuickEditBoxAllSelectedButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.QuickEditBoxAllSelectedButton.Name = "QuickEditBoxAllSelectedButton"
        Me.QuickEditBoxAllSelectedButton.Size = New System.Drawing.Size(23, 22)
        Me.QuickEditBoxAllSelectedButton.Text = "Quick Edit Box All Selected"
        '
        'ActivateHelpVideoButton
        '
        Me.ActivateHelpVideoButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ActivateHelpVideoButton.Image = CType(resources.GetObject("ActivateHelpVideoButton.Image"), System.Drawing.Image)
        Me.ActivateHelpVideoButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ActivateHelpVideoButton.Name = "ActivateHelpVideoButton"
        Me.ActivateHelpVideoButton.Size = New System.Drawing.Size(23, 22)
        Me.ActivateHelpVideoButton.Text = "Activate Help Video"
        '
        'EngineeringModeDropDownButton
        '
        Me.EngineeringModeDropDownButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.EngineeringModeDropDownButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CheckLettersButton, Me.InspectLettersToolStripMenuItem, Me.CleanLettersOfMultipleChildObjectsToolStripMenuItem, Me.CopyLettersObjectsToolStripMenuItem, Me.ScaleLettersMenu, Me.CheckMissingStartPathsAllMenu, Me.SetLettersToAutoToolStripMenuItem, Me.MakeItALetterToolStripMenuItem, Me.ExportLetteringSetToolStripMenuItem, Me.ToolStripSeparator35, Me.UnhideEveryoneMenu, Me.TripleStitchesMenu, Me.SingleStitchesMenu, Me.LockEveryItemToolStripMenuItem, Me.SetCurveSmoothnessToolStripMenuItem, Me.TurnOffStitchesToolStripMenuItem, Me.AboutOriginToolStripMenuItem, Me.ToolStripSeparator51, Me.MazeToolStripMenuItem, Me.WpfFormToolStripMenuItem, Me.TestToolStripMenuItem})
        Me.EngineeringModeDropDownButton.Image = CType(resources.GetObject("EngineeringModeDropDownButton.Image"), System.Drawing.Image)
        Me.EngineeringModeDropDownButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.EngineeringModeDropDownButton.Name = "EngineeringModeDropDownButton"
        Me.EngineeringModeDropDownButton.Size = New System.Drawing.Size(29, 22)
        Me.EngineeringModeDropDownButton.Text = "Engineering Mode"
        '
        'CheckLettersButton
        '
        Me.CheckLettersButton.Name = "CheckLettersButton"
        Me.CheckLettersButton.Size = New System.Drawing.Size(333, 22)
        Me.CheckLettersButton.Text = "Check Letters"
        '
        'InspectLettersToolStripMenuItem
        '
        Me.InspectLettersToolStripMenuItem.Name = "InspectLettersToolStripMenuItem"
        Me.InspectLettersToolStripMenuItem.Size = New System.Drawing.Size(333, 22)
        Me.InspectLettersToolStripMenuItem.Text = "Inspect Letters"
        '
        'CleanLettersOfMultipleChildObjectsToolStripMenuItem
        '
        Me.CleanLettersOfMultipleChildObjectsToolStripMenuItem.Name = "CleanLettersOfMultipleChildObjectsToolStripMenuItem"
        Me.CleanLettersOfMultipleChildObjectsToolStripMenuItem.Size = New System.Drawing.Size(333, 22)
        Me.CleanLettersOfMultipleChildObjectsToolStripMenuItem.Text = "Clean Letters Of Multiple Child Objects"
        '
        'CopyLettersObjectsToolStripMenuItem
        '
        Me.CopyLettersObjectsToolStripMenuItem.Name = "CopyLettersObjectsToolStripMenuItem"
        Me.CopyLettersObjectsToolStripMenuItem.Size = New System.Drawing.Size(333, 22)
        Me.CopyLettersObjectsToolStripMenuItem.Text = "Copy Letters Objects"
        '
        'ScaleLettersMenu
        '
        Me.ScaleLettersMenu.Name = "ScaleLettersMenu"
        Me.ScaleLettersMenu.Size = New System.Drawing.Size(333, 22)
        Me.ScaleLettersMenu.Text = "Scale Letters"
        '
        'CheckMissingStartPathsAllMenu
        '
        Me.CheckMissingStartPathsAllMenu.Name = "CheckMissingStartPathsAllMenu"
        Me.CheckMissingStartPathsAllMenu.Size = New System.Drawing.Size(333, 22)
        Me.CheckMissingStartPathsAllMenu.Text = "Check Missing Start Paths All"
        '
        'SetLettersToAutoToolStripMenuItem
        '
        Me.SetLettersToAutoToolStripMenuItem.Name = "SetLettersToAutoToolStripMenuItem"
        Me.SetLettersToAutoToolStripMenuItem.Size = New System.Drawing.Size(333, 22)
        Me.SetLettersToAutoToolStripMenuItem.Text = "Set Letters To Auto"
        '
        'MakeItALetterToolStripMenuItem
        '
        Me.MakeItALetterToolStripMenuItem.Name = "MakeItALetterToolStripMenuItem"
        Me.MakeItALetterToolStripMenuItem.Size = New System.Drawing.Size(333, 22)
        Me.MakeItALetterToolStripMenuItem.Text = "Make It A Letter"
        '
        'ExportLetteringSetToolStripMenuItem
        '
        Me.ExportLetteringSetToolStripMenuItem.Name = "ExportLetteringSetToolStripMenuItem"
        Me.ExportLetteringSetToolStripMenuItem.Size = New System.Drawing.Size(333, 22)
        Me.ExportLetteringSetToolStripMenuItem.Text = "Export Lettering Set"
        '
        'ToolStripSeparator35
        '
        Me.ToolStripSeparator35.Name = "ToolStripSeparator35"
        Me.ToolStripSeparator35.Size = New System.Drawing.Size(330, 6)
        '
        'UnhideEveryoneMenu
        '
        Me.UnhideEveryoneMenu.Name = "UnhideEveryoneMenu"
        Me.UnhideEveryoneMenu.Size = New System.Drawing.Size(333, 22)
        Me.UnhideEveryoneMenu.Text = "Unhide Everyone"
        '
        'TripleStitchesMenu
        '
        Me.TripleStitchesMenu.Name = "TripleStitchesMenu"
        Me.TripleStitchesMenu.Size = New System.Drawing.Size(333, 22)
        Me.TripleStitchesMenu.Text = "Triple Stitches"
        '
        'SingleStitchesMenu
        '
        Me.SingleStitchesMenu.Name = "SingleStitchesMenu"
        Me.SingleStitchesMenu.Size = New System.Drawing.Size(333, 22)
        Me.SingleStitchesMenu.Text = "Single Stitches"
        '
        'LockEveryItemToolStripMenuItem
        '
        Me.LockEveryItemToolStripMenuItem.Name = "LockEveryItemToolStripMenuItem"
        Me.LockEveryItemToolStripMenuItem.Size = New System.Drawing.Size(333, 22)
        Me.LockEveryItemToolStripMenuItem.Text = "Lock Every Item"
        '
        'SetCurveSmoothnessToolStripMenuItem
        '
        Me.SetCurveSmoothnessToolStripMenuItem.Name = "SetCurveSmoothnessToolStripMenuItem"
        Me.SetCurveSmoothnessToolStripMenuItem.Size = New System.Drawing.Size(333, 22)
        Me.SetCurveSmoothnessToolStripMenuItem.Text = "Set Curve Smoothness"
        '
        'TurnOffStitchesToolStripMenuItem
        '
        Me.TurnOffStitchesToolStripMenuItem.Name = "TurnOffStitchesToolStripMenuItem"
        Me.TurnOffStitchesToolStripMenuItem.Size = New System.Drawing.Size(333, 22)
        Me.TurnOffStitchesToolStripMenuItem.Text = "Turn Off Stitches"
        '
        'AboutOriginToolStripMenuItem
        '
        Me.AboutOriginToolStripMenuItem.Name = "AboutOriginToolStripMenuItem"
        Me.AboutOriginToolStripMenuItem.Size = New System.Drawing.Size(333, 22)
        Me.AboutOriginToolStripMenuItem.Text = "About Origin"
        '
        'ToolStripSeparator51
        '
        Me.ToolStripSeparator51.Name = "ToolStripSeparator51"
        Me.ToolStripSeparator51.Size = New System.Drawing.Size(330, 6)
        '
        'MazeToolStripMenuItem
        '
        Me.MazeToolStripMenuItem.Name = "MazeToolStripMenuItem"
        Me.MazeToolStripMenuItem.Size = New System.Drawing.Size(333, 22)
        Me.MazeToolStripMenuItem.Text = "Maze"
        '
        'WpfFormToolStripMenuItem
        '
        Me.WpfFormToolStripMenuItem.Name = "WpfFormToolStripMenuItem"
        Me.WpfFormToolStripMenuItem.Size = New System.Drawing.Size(333, 22)
        Me.WpfFormToolStripMenuItem.Text = "Wpf Form"
        '
        'TestToolStripMenuItem
        '
        Me.TestToolStripMenuItem.Name = "TestToolStripMenuItem"
        Me.TestToolStripMenuItem.Size = New System.Drawing.Size(333, 22)
        Me.TestToolStripMenuItem.Text = "Test"
        '
        'DropDownButton2
        '
        Me.DropDownButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DropDownButton2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SavedIcon, Me.NotSavedIcon, Me.ShowStitchesIcon, Me.HideStitchesIcon, Me.SnapOnIcon, Me.SnapOffIcon, Me.SnapToMarkerOnIcon, Me.SnapToMarkerOffIcon, Me.OKIcon, Me.ContinueIcon, Me.OKContinueIcon, Me.DeletePointIcon, Me.ToolStripSeparator58, Me.EndDrawingSingleMenu, Me.EndDrawingSingleCreateAnotherMenu, Me.EndDrawingDoubleCreateAnotherMenu, Me.EndDrawingSingleAndEditPointsMenu, Me.EndDrawingAutoSatinMenu, Me.EndDrawingLineSatinsMenu, Me.EndDrawingLetteringMenu, Me.EndDrawingEnvelopeLetteringMenu, Me.EndDrawingStitchPatternMenu, Me.EndDrawingMotifFillMenu, Me.EndDrawingFillUnderlayMenu, Me.EndDrawingFillTopStitchesMenu, Me.EndDrawingFillTopStitchesAndUnderlayMenu})
        Me.DropDownButton2.Image = CType(resources.GetObject("DropDownButton2.Image"), System.Drawing.Image)
        Me.DropDownButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DropDownButton2.Name = "DropDownButton2"
        Me.DropDownButton2.Size = New System.Drawing.Size(29, 22)
        Me.DropDownButton2.Text = "Drop Down Button 2"
        Me.DropDownButton2.Visible = False
        '
        'SavedIcon
        '
        Me.SavedIcon.Image = CType(resources.GetObject("SavedIcon.Image"), System.Drawing.Image)
        Me.SavedIcon.Name = "SavedIcon"
        Me.SavedIcon.Size = New System.Drawing.Size(354, 22)
        Me.SavedIcon.Text = "Saved"
        '
        'NotSavedIcon
        '
        Me.NotSavedIcon.Image = CType(resources.GetObject("NotSavedIcon.Image"), System.Drawing.Image)
        Me.NotSavedIcon.Name = "NotSavedIcon"
        Me.NotSavedIcon.Size = New System.Drawing.Size(354, 22)
        Me.NotSavedIcon.Text = "Not Saved"
        '
        'ShowStitchesIcon
        '
        Me.ShowStitchesIcon.Image = CType(resources.GetObject("ShowStitchesIcon.Image"), System.Drawing.Image)
        Me.ShowStitchesIcon.Name = "ShowStitchesIcon"
        Me.ShowStitchesIcon.Size = New System.Drawing.Size(354, 22)
        Me.ShowStitchesIcon.Text = "Show Stitches"
        '
        'HideStitchesIcon
        '
        Me.HideStitchesIcon.Image = CType(resources.GetObject("HideStitchesIcon.Image"), System.Drawing.Image)
        Me.HideStitchesIcon.Name = "HideStitchesIcon"
        Me.HideStitchesIcon.Size = New System.Drawing.Size(354, 22)
        Me.HideStitchesIcon.Text = "Hide Stitches"
        '
        'SnapOnIcon
        '
        Me.SnapOnIcon.Image = CType(resources.GetObject("SnapOnIcon.Image"), System.Drawing.Image)
        Me.SnapOnIcon.Name = "SnapOnIcon"
        Me.SnapOnIcon.Size = New System.Drawing.Size(354, 22)
        Me.SnapOnIcon.Text = "Snap On"
        '
        'SnapOffIcon
        '
        Me.SnapOffIcon.Image = CType(resources.GetObject("SnapOffIcon.Image"), System.Drawing.Image)
        Me.SnapOffIcon.Name = "SnapOffIcon"
        Me.SnapOffIcon.Size = New System.Drawing.Size(354, 22)
        Me.SnapOffIcon.Text = "Snap Off"
        '
        'SnapToMarkerOnIcon
        '
        Me.SnapToMarkerOnIcon.Image = CType(resources.GetObject("SnapToMarkerOnIcon.Image"), System.Drawing.Image)
        Me.SnapToMarkerOnIcon.Name = "SnapToMarkerOnIcon"
        Me.SnapToMarkerOnIcon.Size = New System.Drawing.Size(354, 22)
        Me.SnapToMarkerOnIcon.Text = "Snap To Marker On"
        '
        'SnapToMarkerOffIcon
        '
        Me.SnapToMarkerOffIcon.Image = CType(resources.GetObject("SnapToMarkerOffIcon.Image"), System.Drawing.Image)
        Me.SnapToMarkerOffIcon.Name = "SnapToMarkerOffIcon"
        Me.SnapToMarkerOffIcon.Size = New System.Drawing.Size(354, 22)
        Me.SnapToMarkerOffIcon.Text = "Snap To Marker Off"
        '
        'OKIcon
        '
        Me.OKIcon.Image = CType(resources.GetObject("OKIcon.Image"), System.Drawing.Image)
        Me.OKIcon.Name = "OKIcon"
        Me.OKIcon.Size = New System.Drawing.Size(354, 22)
        Me.OKIcon.Text = "OK"
        '
        'ContinueIcon
        '
        Me.ContinueIcon.Image = CType(resources.GetObject("ContinueIcon.Image"), System.Drawing.Image)
        Me.ContinueIcon.Name = "ContinueIcon"
        Me.ContinueIcon.Size = New System.Drawing.Size(354, 22)
        Me.ContinueIcon.Text = "Continue"
        '
        'OKContinueIcon
        '
        Me.OKContinueIcon.Image = CType(resources.GetObject("OKContinueIcon.Image"), System.Drawing.Image)
        Me.OKContinueIcon.Name = "OKContinueIcon"
        Me.OKContinueIcon.Size = New System.Drawing.Size(354, 22)
        Me.OKContinueIcon.Text = "OK Continue"
        '
        'DeletePointIcon
        '
        Me.DeletePointIcon.Image = CType(resources.GetObject("DeletePointIcon.Image"), System.Drawing.Image)
        Me.DeletePointIcon.Name = "DeletePointIcon"
        Me.DeletePointIcon.Size = New System.Drawing.Size(354, 22)
        Me.DeletePointIcon.Text = "Delete Point"
        '
        'ToolStripSeparator58
        '
        Me.ToolStripSeparator58.Name = "ToolStripSeparator58"
        Me.ToolStripSeparator58.Size = New System.Drawing.Size(351, 6)
        '
        'EndDrawingSingleMenu
        '
        Me.EndDrawingSingleMenu.Name = "EndDrawingSingleMenu"
        Me.EndDrawingSingleMenu.Size = New System.Drawing.Size(354, 22)
        Me.EndDrawingSingleMenu.Text = "End Drawing Single"
        '
        'EndDrawingSingleCreateAnotherMenu
        '
        Me.EndDrawingSingleCreateAnotherMenu.Name = "EndDrawingSingleCreateAnotherMenu"
        Me.EndDrawingSingleCreateAnotherMenu.Size = New System.Drawing.Size(354, 22)
        Me.EndDrawingSingleCreateAnotherMenu.Text = "End Drawing Single Create Another"
        '
        'EndDrawingDoubleCreateAnotherMenu
        '
        Me.EndDrawingDoubleCreateAnotherMenu.Name = "EndDrawingDoubleCreateAnotherMenu"
        Me.EndDrawingDoubleCreateAnotherMenu.Size = New System.Drawing.Size(354, 22)
        Me.EndDrawingDoubleCreateAnotherMenu.Text = "End Drawing Double Create Another"
        '
        'EndDrawingSingleAndEditPointsMenu
        '
        Me.EndDrawingSingleAndEditPointsMenu.Name = "EndDrawingSingleAndEditPointsMenu"
        Me.EndDrawingSingleAndEditPointsMenu.Size = New System.Drawing.Size(354, 22)
        Me.EndDrawingSingleAndEditPointsMenu.Text = "End Drawing Single And Edit Points"
        '
        'EndDrawingAutoSatinMenu
        '
        Me.EndDrawingAutoSatinMenu.Name = "EndDrawingAutoSatinMenu"
        Me.EndDrawingAutoSatinMenu.Size = New System.Drawing.Size(354, 22)
        Me.EndDrawingAutoSatinMenu.Text = "End Drawing Auto Satin"
        '
        'EndDrawingLineSatinsMenu
        '
        Me.EndDrawingLineSatinsMenu.Name = "EndDrawingLineSatinsMenu"
        Me.EndDrawingLineSatinsMenu.Size = New System.Drawing.Size(354, 22)
        Me.EndDrawingLineSatinsMenu.Text = "End Drawing Line Satins"
        '
        'EndDrawingLetteringMenu
        '
        Me.EndDrawingLetteringMenu.Name = "EndDrawingLetteringMenu"
        Me.EndDrawingLetteringMenu.Size = New System.Drawing.Size(354, 22)
        Me.EndDrawingLetteringMenu.Text = "End Drawing Lettering"
        '
        'EndDrawingEnvelopeLetteringMenu
        '
        Me.EndDrawingEnvelopeLetteringMenu.Name = "EndDrawingEnvelopeLetteringMenu"
        Me.EndDrawingEnvelopeLetteringMenu.Size = New System.Drawing.Size(354, 22)
        Me.EndDrawingEnvelopeLetteringMenu.Text = "End Drawing Envelope Lettering"
        '
        'EndDrawingStitchPatternMenu
        '
        Me.EndDrawingStitchPatternMenu.Name = "EndDrawingStitchPatternMenu"
        Me.EndDrawingStitchPatternMenu.Size = New System.Drawing.Size(354, 22)
        Me.EndDrawingStitchPatternMenu.Text = "End Drawing Stitch Pattern"
        '
        'EndDrawingMotifFillMenu
        '
        Me.EndDrawingMotifFillMenu.Name = "EndDrawingMotifFillMenu"
        Me.EndDrawingMotifFillMenu.Size = New System.Drawing.Size(354, 22)
        Me.EndDrawingMotifFillMenu.Text = "End Drawing Motif Fill"
        '
        'EndDrawingFillUnderlayMenu
        '
        Me.EndDrawingFillUnderlayMenu.Name = "EndDrawingFillUnderlayMenu"
        Me.EndDrawingFillUnderlayMenu.Size = New System.Drawing.Size(354, 22)
        Me.EndDrawingFillUnderlayMenu.Text = "End Drawing Fill Underlay"
        '
        'EndDrawingFillTopStitchesMenu
        '
        Me.EndDrawingFillTopStitchesMenu.Name = "EndDrawingFillTopStitchesMenu"
        Me.EndDrawingFillTopStitchesMenu.Size = New System.Drawing.Size(354, 22)
        Me.EndDrawingFillTopStitchesMenu.Text = "End Drawing Fill Top Stitches"
        '
        'EndDrawingFillTopStitchesAndUnderlayMenu
        '
        Me.EndDrawingFillTopStitchesAndUnderlayMenu.Name = "EndDrawingFillTopStitchesAndUnderlayMenu"
        Me.EndDrawingFillTopStitchesAndUnderlayMenu.Size = New System.Drawing.Size(354, 22)
        Me.EndDrawingFillTopStitchesAndUnderlayMenu.Text = "End Drawing Fill Top Stitches And Underlay"
        '
        'FirstToolStrip
        '
        Me.FirstToolStrip.Dock = System.Windows.Forms.DockStyle.Right
        Me.FirstToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NudgeLeftButton, Me.NudgeRightButton, Me.NudgeUpButton, Me.NudgeDownButton, Me.PanLeftButton, Me.PanRightButton, Me.PanUpButton, Me.PanDownButton, Me.ToolStripSeparator22, Me.DeleteLastPointButton, Me.OKButton, Me.OKContinueButton, Me.OKContinueDoubleStitchButton, Me.OKThenEditPointsButton, Me.SnapOnOffButton, Me.SnapToMarkerQuickButton, Me.ToolStripSeparator40, Me.SelectThenEditButton, Me.SelectThenMoveButton, Me.SelectThenScaleButton, Me.SelectThenRotateButton, Me.EditPointsQuickButton, Me.TableRightMouseButton, Me.ReverserPointOrderButton, Me.ToolStripButton3, Me.ToolStripSeparator23, Me.DuplicateButton, Me.DuplicateAndMakeSatinButton, Me.DuplicateAndMakeSingleButton, Me.ToolStripSeparator24, Me.SplitCurvesButton, Me.SplitCurvesAtPointButton, Me.JoinCurvesButton, Me.SwapInsideAndOutsideSatinButton, Me.SwapEndpointSameOppositeButton, Me.RotateUsingTwoPointsButton, Me.ScaleUsingTwoPointsButton, Me.AddLineBeforeButton, Me.AddLineAfterButton, Me.DeleteLineCurveButton, Me.PickAPointOnCurveButton, Me.AddAnchorButton, Me.ActivateCornerButton})
        Me.FirstToolStrip.Location = New System.Drawing.Point(1048, 49)
        Me.FirstToolStrip.Name = "FirstToolStrip"
        Me.FirstToolStrip.Size = New System.Drawing.Size(24, 670)
        Me.FirstToolStrip.TabIndex = 0
        Me.FirstToolStrip.Text = "First Tool Strip"
        '
        'NudgeLeftButton
        '
        Me.NudgeLeftButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.NudgeLeftButton.Image = CType(resources.GetObject("NudgeLeftButton.Image"), System.Drawing.Image)
        Me.NudgeLeftButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.NudgeLeftButton.Name = "NudgeLeftButton"
        Me.NudgeLeftButton.Size = New System.Drawing.Size(23, 20)
        Me.NudgeLeftButton.Text = "Nudge Left"
        '
        'NudgeRightButton
        '
        Me.NudgeRightButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.NudgeRightButton.Image = CType(resources.GetObject("NudgeRightButton.Image"), System.Drawing.Image)
        Me.NudgeRightButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.NudgeRightButton.Name = "NudgeRightButton"
        Me.NudgeRightButton.Size = New System.Drawing.Size(23, 20)
        Me.NudgeRightButton.Text = "Nudge Right"
        '
        'NudgeUpButton
        '
        Me.NudgeUpButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.NudgeUpButton.Image = CType(resources.GetObject("NudgeUpButton.Image"), System.Drawing.Image)
        Me.NudgeUpButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.NudgeUpButton.Name = "NudgeUpButton"
        Me.NudgeUpButton.Size = New System.Drawing.Size(23, 20)
        Me.NudgeUpButton.Text = "Nudge Up"
        '
        'NudgeDownButton
        '
        Me.NudgeDownButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.NudgeDownButton.Image = CType(resources.GetObject("NudgeDownButton.Image"), System.Drawing.Image)
        Me.NudgeDownButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.NudgeDownButton.Name = "NudgeDownButton"
        Me.NudgeDownButton.Size = New System.Drawing.Size(23, 20)
        Me.NudgeDownButton.Text = "Nudge Down"
        '
        'PanLeftButton
        '
        Me.PanLeftButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PanLeftButton.Image = CType(resources.GetObject("PanLeftButton.Image"), System.Drawing.Image)
        Me.PanLeftButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PanLeftButton.Name = "PanLeftButton"
        Me.PanLeftButton.Size = New System.Drawing.Size(23, 20)
        Me.PanLeftButton.Text = "Pan Left"
        '
        'PanRightButton
        '
        Me.PanRightButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PanRightButton.Image = CType(resources.GetObject("PanRightButton.Image"), System.Drawing.Image)
        Me.PanRightButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PanRightButton.Name = "PanRightButton"
        Me.PanRightButton.Size = New System.Drawing.Size(23, 20)
        Me.PanRightButton.Text = "Pan Right"
        '
        'PanUpButton
        '
        Me.PanUpButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PanUpButton.Image = CType(resources.GetObject("PanUpButton.Image"), System.Drawing.Image)
        Me.PanUpButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PanUpButton.Name = "PanUpButton"
        Me.PanUpButton.Size = New System.Drawing.Size(23, 20)
        Me.PanUpButton.Text = "Pan Up"
        '
        'PanDownButton
        '
        Me.PanDownButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PanDownButton.Image = CType(resources.GetObject("PanDownButton.Image"), System.Drawing.Image)
        Me.PanDownButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PanDownButton.Name = "PanDownButton"
        Me.PanDownButton.Size = New System.Drawing.Size(23, 20)
        Me.PanDownButton.Text = "Pan Down"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(23, 6)
        '
        'DeleteLastPointButton
        '
        Me.DeleteLastPointButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DeleteLastPointButton.Image = CType(resources.GetObject("DeleteLastPointButton.Image"), System.Drawing.Image)
        Me.DeleteLastPointButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DeleteLastPointButton.Name = "DeleteLastPointButton"
        Me.DeleteLastPointButton.Size = New System.Drawing.Size(23, 20)
        Me.DeleteLastPointButton.Text = "Delete Last Point"
        '
        'OKButton
        '
        Me.OKButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OKButton.Image = CType(resources.GetObject("OKButton.Image"), System.Drawing.Image)
        Me.OKButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(23, 20)
        Me.OKButton.Text = "OK"
        '
        'OKContinueButton
        '
        Me.OKContinueButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OKContinueButton.Image = CType(resources.GetObject("OKContinueButton.Image"), System.Drawing.Image)
        Me.OKContinueButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OKContinueButton.Name = "OKContinueButton"
        Me.OKContinueButton.Size = New System.Drawing.Size(23, 20)
        Me.OKContinueButton.Text = "OK Continue"
        '
        'OKContinueDoubleStitchButton
        '
        Me.OKContinueDoubleStitchButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OKContinueDoubleStitchButton.Image = CType(resources.GetObject("OKContinueDoubleStitchButton.Image"), System.Drawing.Image)
        Me.OKContinueDoubleStitchButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OKContinueDoubleStitchButton.Name = "OKContinueDoubleStitchButton"
        Me.OKContinueDoubleStitchButton.Size = New System.Drawing.Size(23, 20)
        Me.OKContinueDoubleStitchButton.Text = "OK Continue Double Stitch"
        '
        'OKThenEditPointsButton
        '
        Me.OKThenEditPointsButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OKThenEditPointsButton.Image = CType(resources.GetObject("OKThenEditPointsButton.Image"), System.Drawing.Image)
        Me.OKThenEditPointsButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OKThenEditPointsButton.Name = "OKThenEditPointsButton"
        Me.OKThenEditPointsButton.Size = New System.Drawing.Size(23, 20)
        Me.OKThenEditPointsButton.Text = "OK Then Edit Points"
        '
        'SnapOnOffButton
        '
        Me.SnapOnOffButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SnapOnOffButton.Image = CType(resources.GetObject("SnapOnOffButton.Image"), System.Drawing.Image)
        Me.SnapOnOffButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SnapOnOffButton.Name = "SnapOnOffButton"
        Me.SnapOnOffButton.Size = New System.Drawing.Size(23, 20)
        Me.SnapOnOffButton.Text = "Snap On Off"
        '
        'SnapToMarkerQuickButton
        '
        Me.SnapToMarkerQuickButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SnapToMarkerQuickButton.Image = CType(resources.GetObject("SnapToMarkerQuickButton.Image"), System.Drawing.Image)
        Me.SnapToMarkerQuickButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SnapToMarkerQuickButton.Name = "SnapToMarkerQuickButton"
        Me.SnapToMarkerQuickButton.Size = New System.Drawing.Size(23, 20)
        Me.SnapToMarkerQuickButton.Text = "Snap To Marker Quick"
        '
        'ToolStripSeparator40
        '
        Me.ToolStripSeparator40.Name = "ToolStripSeparator40"
        Me.ToolStripSeparator40.Size = New System.Drawing.Size(23, 6)
        '
        'SelectThenEditButton
        '
        Me.SelectThenEditButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SelectThenEditButton.Image = CType(resources.GetObject("SelectThenEditButton.Image"), System.Drawing.Image)
        Me.SelectThenEditButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SelectThenEditButton.Name = "SelectThenEditButton"
        Me.SelectThenEditButton.Size = New System.Drawing.Size(23, 20)
        Me.SelectThenEditButton.Text = "Select Then Edit"
        '
        'SelectThenMoveButton
        '
        Me.SelectThenMoveButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SelectThenMoveButton.Image = CType(resources.GetObject("SelectThenMoveButton.Image"), System.Drawing.Image)
        Me.SelectThenMoveButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SelectThenMoveButton.Name = "SelectThenMoveButton"
        Me.SelectThenMoveButton.Size = New System.Drawing.Size(23, 20)
        Me.SelectThenMoveButton.Text = "Select Then Move"
        '
        'SelectThenScaleButton
        '
        Me.SelectThenScaleButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SelectThenScaleButton.Image = CType(resources.GetObject("SelectThenScaleButton.Image"), System.Drawing.Image)
        Me.SelectThenScaleButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SelectThenScaleButton.Name = "SelectThenScaleButton"
        Me.SelectThenScaleButton.Size = New System.Drawing.Size(23, 20)
        Me.SelectThenScaleButton.Text = "Select Then Scale"
        '
        'SelectThenRotateButton
        '
        Me.SelectThenRotateButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SelectThenRotateButton.Image = CType(resources.GetObject("SelectThenRotateButton.Image"), System.Drawing.Image)
        Me.SelectThenRotateButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SelectThenRotateButton.Name = "SelectThenRotateButton"
        Me.SelectThenRotateButton.Size = New System.Drawing.Size(23, 20)
        Me.SelectThenRotateButton.Text = "Select Then Rotate"
        '
        'EditPointsQuickButton
        '
        Me.EditPointsQuickButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.EditPointsQuickButton.Image = CType(resources.GetObject("EditPointsQuickButton.Image"), System.Drawing.Image)
        Me.EditPointsQuickButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.EditPointsQuickButton.Name = "EditPointsQuickButton"
        Me.EditPointsQuickButton.Size = New System.Drawing.Size(23, 20)
        Me.EditPointsQuickButton.Text = "Edit Points Quick"
        '
        'TableRightMouseButton
        '
        Me.TableRightMouseButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TableRightMouseButton.Image = CType(resources.GetObject("TableRightMouseButton.Image"), System.Drawing.Image)
        Me.TableRightMouseButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TableRightMouseButton.Name = "TableRightMouseButton"
        Me.TableRightMouseButton.Size = New System.Drawing.Size(23, 20)
        Me.TableRightMouseButton.Text = "Table Right Mouse"
        '
        'ReverserPointOrderButton
        '
        Me.ReverserPointOrderButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ReverserPointOrderButton.Image = CType(resources.GetObject("ReverserPointOrderButton.Image"), System.Drawing.Image)
        Me.ReverserPointOrderButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ReverserPointOrderButton.Name = "ReverserPointOrderButton"
        Me.ReverserPointOrderButton.Size = New System.Drawing.Size(23, 20)
        Me.ReverserPointOrderButton.Text = "Reverser Point Order"
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(23, 20)
        Me.ToolStripButton3.Text = "Tool Strip Button 3"
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(23, 6)
        '
        'DuplicateButton
        '
        Me.DuplicateButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DuplicateButton.Image = CType(resources.GetObject("DuplicateButton.Image"), System.Drawing.Image)
        Me.DuplicateButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DuplicateButton.Name = "DuplicateButton"
        Me.DuplicateButton.Size = New System.Drawing.Size(23, 20)
        Me.DuplicateButton.Text = "Duplicate"
        '
        'DuplicateAndMakeSatinButton
        '
        Me.DuplicateAndMakeSatinButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DuplicateAndMakeSatinButton.Image = CType(resources.GetObject("DuplicateAndMakeSatinButton.Image"), System.Drawing.Image)
        Me.DuplicateAndMakeSatinButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DuplicateAndMakeSatinButton.Name = "DuplicateAndMakeSatinButton"
        Me.DuplicateAndMakeSatinButton.Size = New System.Drawing.Size(23, 20)
        Me.DuplicateAndMakeSatinButton.Text = "Duplicate And Make Satin"
        '
        'DuplicateAndMakeSingleButton
        '
        Me.DuplicateAndMakeSingleButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DuplicateAndMakeSingleButton.Image = CType(resources.GetObject("DuplicateAndMakeSingleButton.Image"), System.Drawing.Image)
        Me.DuplicateAndMakeSingleButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DuplicateAndMakeSingleButton.Name = "DuplicateAndMakeSingleButton"
        Me.DuplicateAndMakeSingleButton.Size = New System.Drawing.Size(23, 20)
        Me.DuplicateAndMakeSingleButton.Text = "Duplicate And Make Single"
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(23, 6)
        '
        'SplitCurvesButton
        '
        Me.SplitCurvesButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SplitCurvesButton.Image = CType(resources.GetObject("SplitCurvesButton.Image"), System.Drawing.Image)
        Me.SplitCurvesButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SplitCurvesButton.Name = "SplitCurvesButton"
        Me.SplitCurvesButton.Size = New System.Drawing.Size(23, 20)
        Me.SplitCurvesButton.Text = "Split Curves"
        '
        'SplitCurvesAtPointButton
        '
        Me.SplitCurvesAtPointButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SplitCurvesAtPointButton.Image = CType(resources.GetObject("SplitCurvesAtPointButton.Image"), System.Drawing.Image)
        Me.SplitCurvesAtPointButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SplitCurvesAtPointButton.Name = "SplitCurvesAtPointButton"
        Me.SplitCurvesAtPointButton.Size = New System.Drawing.Size(23, 20)
        Me.SplitCurvesAtPointButton.Text = "Split Curves At Point"
        '
        'JoinCurvesButton
        '
        Me.JoinCurvesButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.JoinCurvesButton.Image = CType(resources.GetObject("JoinCurvesButton.Image"), System.Drawing.Image)
        Me.JoinCurvesButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.JoinCurvesButton.Name = "JoinCurvesButton"
        Me.JoinCurvesButton.Size = New System.Drawing.Size(23, 20)
        Me.JoinCurvesButton.Text = "Join Curves"
        '
        'SwapInsideAndOutsideSatinButton
        '
        Me.SwapInsideAndOutsideSatinButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SwapInsideAndOutsideSatinButton.Image = CType(resources.GetObject("SwapInsideAndOutsideSatinButton.Image"), System.Drawing.Image)
        Me.SwapInsideAndOutsideSatinButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SwapInsideAndOutsideSatinButton.Name = "SwapInsideAndOutsideSatinButton"
        Me.SwapInsideAndOutsideSatinButton.Size = New System.Drawing.Size(23, 20)
        Me.SwapInsideAndOutsideSatinButton.Text = "Swap Inside And Outside Satin"
        '
        'SwapEndpointSameOppositeButton
        '
        Me.SwapEndpointSameOppositeButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SwapEndpointSameOppositeButton.Image = CType(resources.GetObject("SwapEndpointSameOppositeButton.Image"), System.Drawing.Image)
        Me.SwapEndpointSameOppositeButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SwapEndpointSameOppositeButton.Name = "SwapEndpointSameOppositeButton"
        Me.SwapEndpointSameOppositeButton.Size = New System.Drawing.Size(23, 20)
        Me.SwapEndpointSameOppositeButton.Text = "Swap Endpoint Same Opposite"
        '
        'RotateUsingTwoPointsButton
        '
        Me.RotateUsingTwoPointsButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RotateUsingTwoPointsButton.Image = CType(resources.GetObject("RotateUsingTwoPointsButton.Image"), System.Drawing.Image)
        Me.RotateUsingTwoPointsButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.RotateUsingTwoPointsButton.Name = "RotateUsingTwoPointsButton"
        Me.RotateUsingTwoPointsButton.Size = New System.Drawing.Size(23, 20)
        Me.RotateUsingTwoPointsButton.Text = "Rotate Using Two Points"
        '
        'ScaleUsingTwoPointsButton
        '
        Me.ScaleUsingTwoPointsButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ScaleUsingTwoPointsButton.Image = CType(resources.GetObject("ScaleUsingTwoPointsButton.Image"), System.Drawing.Image)
        Me.ScaleUsingTwoPointsButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ScaleUsingTwoPointsButton.Name = "ScaleUsingTwoPointsButton"
        Me.ScaleUsingTwoPointsButton.Size = New System.Drawing.Size(23, 20)
        Me.ScaleUsingTwoPointsButton.Text = "Scale Using Two Points"
        '
        'AddLineBeforeButton
        '
        Me.AddLineBeforeButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AddLineBeforeButton.Image = CType(resources.GetObject("AddLineBeforeButton.Image"), System.Drawing.Image)
        Me.AddLineBeforeButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AddLineBeforeButton.Name = "AddLineBeforeButton"
        Me.AddLineBeforeButton.Size = New System.Drawing.Size(23, 20)
        Me.AddLineBeforeButton.Text = "Add Line Before"
        '
        'AddLineAfterButton
        '
        Me.AddLineAfterButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AddLineAfterButton.Image = CType(resources.GetObject("AddLineAfterButton.Image"), System.Drawing.Image)
        Me.AddLineAfterButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AddLineAfterButton.Name = "AddLineAfterButton"
        Me.AddLineAfterButton.Size = New System.Drawing.Size(23, 20)
        Me.AddLineAfterButton.Text = "Add Line After"
        '
        'DeleteLineCurveButton
        '
        Me.DeleteLineCurveButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DeleteLineCurveButton.Image = CType(resources.GetObject("DeleteLineCurveButton.Image"), System.Drawing.Image)
        Me.DeleteLineCurveButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DeleteLineCurveButton.Name = "DeleteLineCurveButton"
        Me.DeleteLineCurveButton.Size = New System.Drawing.Size(23, 20)
        Me.DeleteLineCurveButton.Text = "Delete Line Curve"
        '
        'PickAPointOnCurveButton
        '
        Me.PickAPointOnCurveButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PickAPointOnCurveButton.Image = CType(resources.GetObject("PickAPointOnCurveButton.Image"), System.Drawing.Image)
        Me.PickAPointOnCurveButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PickAPointOnCurveButton.Name = "PickAPointOnCurveButton"
        Me.PickAPointOnCurveButton.Size = New System.Drawing.Size(23, 20)
        Me.PickAPointOnCurveButton.Text = "Pick A Point On Curve"
        '
        'AddAnchorButton
        '
        Me.AddAnchorButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AddAnchorButton.Image = CType(resources.GetObject("AddAnchorButton.Image"), System.Drawing.Image)
        Me.AddAnchorButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AddAnchorButton.Name = "AddAnchorButton"
        Me.AddAnchorButton.Size = New System.Drawing.Size(23, 20)
        Me.AddAnchorButton.Text = "Add Anchor"
        '
        'ActivateCornerButton
        '
        Me.ActivateCornerButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ActivateCornerButton.Image = CType(resources.GetObject("ActivateCornerButton.Image"), System.Drawing.Image)
        Me.ActivateCornerButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ActivateCornerButton.Name = "ActivateCornerButton"
        Me.ActivateCornerButton.Size = New System.Drawing.Size(23, 20)
        Me.ActivateCornerButton.Text = "Activate Corner"
        '
        'SecondToolStrip
        '
        Me.SecondToolStrip.Dock = System.Windows.Forms.DockStyle.Right
        Me.SecondToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PlacementLineButton, Me.CutLineButton, Me.TackdownButton, Me.TopStitchesButton, Me.ToolStripSeparator30, Me.DuplicateAndMakePlacementButton, Me.DuplicateAndMakeCutlineButton, Me.DuplicateAndMakeTackdownButton, Me.ToolStripSeparator31, Me.ShowOrHideStitchesButton, Me.InverseSelectButton, Me.OffsetCurveButton, Me.AddHoleButton, Me.AddUnionButton, Me.IntersectionButton, Me.RemoveGraphicButton, Me.DeleteEndPointButton, Me.ToolStripSeparator32, Me.GridLinesButton, Me.MoveToXOriginButton, Me.MoveToXOriginRightButton, Me.MoveToYOriginButton, Me.MoveToCenterButton, Me.MoveXToCenterButton, Me.MoveYToCenterButton, Me.TurnIntoAppliqueButton, Me.AlignPointXYButton, Me.AddEmbossButton, Me.ClipGraphicInsideButton, Me.ClipGraphicOutsideButton, Me.ExtractCurveSegmentsButton, Me.CreateOutlineFromSatinButton, Me.CreateLinearPatternFromSelectedObjectButton, Me.CreateCircularPatternFromSelectedObjectButton})
        Me.SecondToolStrip.Location = New System.Drawing.Point(1072, 49)
        Me.SecondToolStrip.Name = "SecondToolStrip"
        Me.SecondToolStrip.Size = New System.Drawing.Size(24, 670)
        Me.SecondToolStrip.TabIndex = 1
        Me.SecondToolStrip.Text = "Second Tool Strip"
        '
        'PlacementLineButton
        '
        Me.PlacementLineButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PlacementLineButton.Image = CType(resources.GetObject("PlacementLineButton.Image"), System.Drawing.Image)
        Me.PlacementLineButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PlacementLineButton.Name = "PlacementLineButton"
        Me.PlacementLineButton.Size = New System.Drawing.Size(23, 20)
        Me.PlacementLineButton.Text = "Placement Line"
        '
        'CutLineButton
        '
        Me.CutLineButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CutLineButton.Image = CType(resources.GetObject("CutLineButton.Image"), System.Drawing.Image)
        Me.CutLineButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CutLineButton.Name = "CutLineButton"
        Me.CutLineButton.Size = New System.Drawing.Size(23, 20)
        Me.CutLineButton.Text = "Cut Line"
        '
        'TackdownButton
        '
        Me.TackdownButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TackdownButton.Image = CType(resources.GetObject("TackdownButton.Image"), System.Drawing.Image)
        Me.TackdownButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TackdownButton.Name = "TackdownButton"
        Me.TackdownButton.Size = New System.Drawing.Size(23, 20)
        Me.TackdownButton.Text = "Tackdown"
        '
        'TopStitchesButton
        '
        Me.TopStitchesButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TopStitchesButton.Image = CType(resources.GetObject("TopStitchesButton.Image"), System.Drawing.Image)
        Me.TopStitchesButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TopStitchesButton.Name = "TopStitchesButton"
        Me.TopStitchesButton.Size = New System.Drawing.Size(23, 20)
        Me.TopStitchesButton.Text = "Top Stitches"
        '
        'ToolStripSeparator30
        '
        Me.ToolStripSeparator30.Name = "ToolStripSeparator30"
        Me.ToolStripSeparator30.Size = New System.Drawing.Size(23, 6)
        '
        'DuplicateAndMakePlacementButton
        '
        Me.DuplicateAndMakePlacementButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DuplicateAndMakePlacementButton.Image = CType(resources.GetObject("DuplicateAndMakePlacementButton.Image"), System.Drawing.Image)
        Me.DuplicateAndMakePlacementButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DuplicateAndMakePlacementButton.Name = "DuplicateAndMakePlacementButton"
        Me.DuplicateAndMakePlacementButton.Size = New System.Drawing.Size(23, 20)
        Me.DuplicateAndMakePlacementButton.Text = "Duplicate And Make Placement"
        '
        'DuplicateAndMakeCutlineButton
        '
        Me.DuplicateAndMakeCutlineButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DuplicateAndMakeCutlineButton.Image = CType(resources.GetObject("DuplicateAndMakeCutlineButton.Image"), System.Drawing.Image)
        Me.DuplicateAndMakeCutlineButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DuplicateAndMakeCutlineButton.Name = "DuplicateAndMakeCutlineButton"
        Me.DuplicateAndMakeCutlineButton.Size = New System.Drawing.Size(23, 20)
        Me.DuplicateAndMakeCutlineButton.Text = "Duplicate And Make Cutline"
        '
        'DuplicateAndMakeTackdownButton
        '
        Me.DuplicateAndMakeTackdownButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DuplicateAndMakeTackdownButton.Image = CType(resources.GetObject("DuplicateAndMakeTackdownButton.Image"), System.Drawing.Image)
        Me.DuplicateAndMakeTackdownButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DuplicateAndMakeTackdownButton.Name = "DuplicateAndMakeTackdownButton"
        Me.DuplicateAndMakeTackdownButton.Size = New System.Drawing.Size(23, 20)
        Me.DuplicateAndMakeTackdownButton.Text = "Duplicate And Make Tackdown"
        '
        'ToolStripSeparator31
        '
        Me.ToolStripSeparator31.Name = "ToolStripSeparator31"
        Me.ToolStripSeparator31.Size = New System.Drawing.Size(23, 6)
        '
        'ShowOrHideStitchesButton
        '
        Me.ShowOrHideStitchesButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ShowOrHideStitchesButton.Image = CType(resources.GetObject("ShowOrHideStitchesButton.Image"), System.Drawing.Image)
        Me.ShowOrHideStitchesButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ShowOrHideStitchesButton.Name = "ShowOrHideStitchesButton"
        Me.ShowOrHideStitchesButton.Size = New System.Drawing.Size(23, 20)
        Me.ShowOrHideStitchesButton.Text = "Show Or Hide Stitches"
        '
        'InverseSelectButton
        '
        Me.InverseSelectButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.InverseSelectButton.Image = CType(resources.GetObject("InverseSelectButton.Image"), System.Drawing.Image)
        Me.InverseSelectButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.InverseSelectButton.Name = "InverseSelectButton"
        Me.InverseSelectButton.Size = New System.Drawing.Size(23, 20)
        Me.InverseSelectButton.Text = "Inverse Select"
        '
        'OffsetCurveButton
        '
        Me.OffsetCurveButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OffsetCurveButton.Image = CType(resources.GetObject("OffsetCurveButton.Image"), System.Drawing.Image)
        Me.OffsetCurveButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OffsetCurveButton.Name = "OffsetCurveButton"
        Me.OffsetCurveButton.Size = New System.Drawing.Size(23, 20)
        Me.OffsetCurveButton.Text = "Offset Curve"
        '
        'AddHoleButton
        '
        Me.AddHoleButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AddHoleButton.Image = CType(resources.GetObject("AddHoleButton.Image"), System.Drawing.Image)
        Me.AddHoleButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AddHoleButton.Name = "AddHoleButton"
        Me.AddHoleButton.Size = New System.Drawing.Size(23, 20)
        Me.AddHoleButton.Text = "Add Hole"
        '
        'AddUnionButton
        '
        Me.AddUnionButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AddUnionButton.Image = CType(resources.GetObject("AddUnionButton.Image"), System.Drawing.Image)
        Me.AddUnionButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AddUnionButton.Name = "AddUnionButton"
        Me.AddUnionButton.Size = New System.Drawing.Size(23, 20)
        Me.AddUnionButton.Text = "Add Union"
        '
        'IntersectionButton
        '
        Me.IntersectionButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.IntersectionButton.Image = CType(resources.GetObject("IntersectionButton.Image"), System.Drawing.Image)
        Me.IntersectionButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.IntersectionButton.Name = "IntersectionButton"
        Me.IntersectionButton.Size = New System.Drawing.Size(23, 20)
        Me.IntersectionButton.Text = "Intersection"
        '
        'RemoveGraphicButton
        '
        Me.RemoveGraphicButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RemoveGraphicButton.Image = CType(resources.GetObject("RemoveGraphicButton.Image"), System.Drawing.Image)
        Me.RemoveGraphicButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.RemoveGraphicButton.Name = "RemoveGraphicButton"
        Me.RemoveGraphicButton.Size = New System.Drawing.Size(23, 20)
        Me.RemoveGraphicButton.Text = "Remove Graphic"
        '
        'DeleteEndPointButton
        '
        Me.DeleteEndPointButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DeleteEndPointButton.Image = CType(resources.GetObject("DeleteEndPointButton.Image"), System.Drawing.Image)
        Me.DeleteEndPointButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DeleteEndPointButton.Name = "DeleteEndPointButton"
        Me.DeleteEndPointButton.Size = New System.Drawing.Size(23, 20)
        Me.DeleteEndPointButton.Text = "Delete End Point"
        '
        'ToolStripSeparator32
        '
        Me.ToolStripSeparator32.Name = "ToolStripSeparator32"
        Me.ToolStripSeparator32.Size = New System.Drawing.Size(23, 6)
        '
        'GridLinesButton
        '
        Me.GridLinesButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.GridLinesButton.Image = CType(resources.GetObject("GridLinesButton.Image"), System.Drawing.Image)
        Me.GridLinesButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.GridLinesButton.Name = "GridLinesButton"
        Me.GridLinesButton.Size = New System.Drawing.Size(23, 20)
        Me.GridLinesButton.Text = "Grid Lines"
        '
        'MoveToXOriginButton
        '
        Me.MoveToXOriginButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.MoveToXOriginButton.Image = CType(resources.GetObject("MoveToXOriginButton.Image"), System.Drawing.Image)
        Me.MoveToXOriginButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.MoveToXOriginButton.Name = "MoveToXOriginButton"
        Me.MoveToXOriginButton.Size = New System.Drawing.Size(23, 20)
        Me.MoveToXOriginButton.Text = "Move To X Origin"
        '
        'MoveToXOriginRightButton
        '
        Me.MoveToXOriginRightButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.MoveToXOriginRightButton.Image = CType(resources.GetObject("MoveToXOriginRightButton.Image"), System.Drawing.Image)
        Me.MoveToXOriginRightButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.MoveToXOriginRightButton.Name = "MoveToXOriginRightButton"
        Me.MoveToXOriginRightButton.Size = New System.Drawing.Size(23, 20)
        Me.MoveToXOriginRightButton.Text = "Move To X Origin Right"
        '
        'MoveToYOriginButton
        '
        Me.MoveToYOriginButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.MoveToYOriginButton.Image = CType(resources.GetObject("MoveToYOriginButton.Image"), System.Drawing.Image)
        Me.MoveToYOriginButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.MoveToYOriginButton.Name = "MoveToYOriginButton"
        Me.MoveToYOriginButton.Size = New System.Drawing.Size(23, 20)
        Me.MoveToYOriginButton.Text = "Move To Y Origin"
        '
        'MoveToCenterButton
        '
        Me.MoveToCenterButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.MoveToCenterButton.Image = CType(resources.GetObject("MoveToCenterButton.Image"), System.Drawing.Image)
        Me.MoveToCenterButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.MoveToCenterButton.Name = "MoveToCenterButton"
        Me.MoveToCenterButton.Size = New System.Drawing.Size(23, 20)
        Me.MoveToCenterButton.Text = "Move To Center"
        '
        'MoveXToCenterButton
        '
        Me.MoveXToCenterButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.MoveXToCenterButton.Image = CType(resources.GetObject("MoveXToCenterButton.Image"), System.Drawing.Image)
        Me.MoveXToCenterButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.MoveXToCenterButton.Name = "MoveXToCenterButton"
        Me.MoveXToCenterButton.Size = New System.Drawing.Size(23, 20)
        Me.MoveXToCenterButton.Text = "Move X To Center"
        '
        'MoveYToCenterButton
        '
        Me.MoveYToCenterButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.MoveYToCenterButton.Image = CType(resources.GetObject("MoveYToCenterButton.Image"), System.Drawing.Image)
        Me.MoveYToCenterButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.MoveYToCenterButton.Name = "MoveYToCenterButton"
        Me.MoveYToCenterButton.Size = New System.Drawing.Size(23, 20)
        Me.MoveYToCenterButton.Text = "Move Y To Center"
        '
        'TurnIntoAppliqueButton
        '
        Me.TurnIntoAppliqueButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TurnIntoAppliqueButton.Image = CType(resources.GetObject("TurnIntoAppliqueButton.Image"), System.Drawing.Image)
        Me.TurnIntoAppliqueButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TurnIntoAppliqueButton.Name = "TurnIntoAppliqueButton"
        Me.TurnIntoAppliqueButton.Size = New System.Drawing.Size(23, 20)
        Me.TurnIntoAppliqueButton.Text = "Turn Into Applique"
        '
        'AlignPointXYButton
        '
        Me.AlignPointXYButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AlignPointXYButton.Image = CType(resources.GetObject("AlignPointXYButton.Image"), System.Drawing.Image)
        Me.AlignPointXYButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AlignPointXYButton.Name = "AlignPointXYButton"
        Me.AlignPointXYButton.Size = New System.Drawing.Size(23, 20)
        Me.AlignPointXYButton.Text = "Align Point XY"
        '
        'AddEmbossButton
        '
        Me.AddEmbossButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AddEmbossButton.Image = CType(resources.GetObject("AddEmbossButton.Image"), System.Drawing.Image)
        Me.AddEmbossButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AddEmbossButton.Name = "AddEmbossButton"
        Me.AddEmbossButton.Size = New System.Drawing.Size(23, 20)
        Me.AddEmbossButton.Text = "Add Emboss"
        '
        'ClipGraphicInsideButton
        '
        Me.ClipGraphicInsideButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ClipGraphicInsideButton.Image = CType(resources.GetObject("ClipGraphicInsideButton.Image"), System.Drawing.Image)
        Me.ClipGraphicInsideButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ClipGraphicInsideButton.Name = "ClipGraphicInsideButton"
        Me.ClipGraphicInsideButton.Size = New System.Drawing.Size(23, 20)
        Me.ClipGraphicInsideButton.Text = "Clip Graphic Inside"
        '
        'ClipGraphicOutsideButton
        '
        Me.ClipGraphicOutsideButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ClipGraphicOutsideButton.Image = CType(resources.GetObject("ClipGraphicOutsideButton.Image"), System.Drawing.Image)
        Me.ClipGraphicOutsideButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ClipGraphicOutsideButton.Name = "ClipGraphicOutsideButton"
        Me.ClipGraphicOutsideButton.Size = New System.Drawing.Size(23, 20)
        Me.ClipGraphicOutsideButton.Text = "Clip Graphic Outside"
        '
        'ExtractCurveSegmentsButton
        '
        Me.ExtractCurveSegmentsButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ExtractCurveSegmentsButton.Image = CType(resources.GetObject("ExtractCurveSegmentsButton.Image"), System.Drawing.Image)
        Me.ExtractCurveSegmentsButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ExtractCurveSegmentsButton.Name = "ExtractCurveSegmentsButton"
        Me.ExtractCurveSegmentsButton.Size = New System.Drawing.Size(23, 20)
        Me.ExtractCurveSegmentsButton.Text = "Extract Curve Segments"
        '
        'CreateOutlineFromSatinButton
        '
        Me.CreateOutlineFromSatinButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CreateOutlineFromSatinButton.Image = CType(resources.GetObject("CreateOutlineFromSatinButton.Image"), System.Drawing.Image)
        Me.CreateOutlineFromSatinButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CreateOutlineFromSatinButton.Name = "CreateOutlineFromSatinButton"
        Me.CreateOutlineFromSatinButton.Size = New System.Drawing.Size(23, 20)
        Me.CreateOutlineFromSatinButton.Text = "Create Outline From Satin"
        '
        'CreateLinearPatternFromSelectedObjectButton
        '
        Me.CreateLinearPatternFromSelectedObjectButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CreateLinearPatternFromSelectedObjectButton.Image = CType(resources.GetObject("CreateLinearPatternFromSelectedObjectButton.Image"), System.Drawing.Image)
        Me.CreateLinearPatternFromSelectedObjectButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CreateLinearPatternFromSelectedObjectButton.Name = "CreateLinearPatternFromSelectedObjectButton"
        Me.CreateLinearPatternFromSelectedObjectButton.Size = New System.Drawing.Size(23, 20)
        Me.CreateLinearPatternFromSelectedObjectButton.Text = "Create Linear Pattern From Selected Object"
        '
        'CreateCircularPatternFromSelectedObjectButton
        '
        Me.CreateCircularPatternFromSelectedObjectButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CreateCircularPatternFromSelectedObjectButton.Image = CType(resources.GetObject("CreateCircularPatternFromSelectedObjectButton.Image"), System.Drawing.Image)
        Me.CreateCircularPatternFromSelectedObjectButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CreateCircularPatternFromSelectedObjectButton.Name = "CreateCircularPatternFromSelectedObjectButton"
        Me.CreateCircularPatternFromSelectedObjectButton.Size = New System.Drawing.Size(23, 20)
        Me.CreateCircularPatternFromSelectedObjectButton.Text = "Create Circular Pattern From Selected Object"
        '
        'ThirdToolStrip
        '
        Me.ThirdToolStrip.Dock = System.Windows.Forms.DockStyle.Right
        Me.ThirdToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RunningStitchButton, Me.AutomaticSatinButton, Me.ManualSatinButton, Me.LineSatinsButton, Me.FillUnderlayButton, Me.FillTopStichesButton, Me.AddFillUnderlayButton, Me.FillTopStitchesAndUnderlayButton, Me.LetteringButton, Me.StitchPatternButton, Me.MotifFillButton, Me.ChooseFillStitchPatternButton, Me.EditFillOrderButton, Me.AngleSolveButton, Me.AddSatinShapeCurveButton, Me.FillShapeCurveDropDownButton, Me.ToolStripSeparator37, Me.CapDropDownButton})
        Me.ThirdToolStrip.Location = New System.Drawing.Point(1096, 49)
        Me.ThirdToolStrip.Name = "ThirdToolStrip"
        Me.ThirdToolStrip.Size = New System.Drawing.Size(24, 670)
        Me.ThirdToolStrip.TabIndex = 2
        Me.ThirdToolStrip.Text = "Third Tool Strip"
        '
        'RunningStitchButton
        '
        Me.RunningStitchButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RunningStitchButton.Image = CType(resources.GetObject("RunningStitchButton.Image"), System.Drawing.Image)
        Me.RunningStitchButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.RunningStitchButton.Name = "RunningStitchButton"
        Me.RunningStitchButton.Size = New System.Drawing.Size(23, 20)
        Me.RunningStitchButton.Text = "Running Stitch"
        '
        'AutomaticSatinButton
        '
        Me.AutomaticSatinButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AutomaticSatinButton.Image = CType(resources.GetObject("AutomaticSatinButton.Image"), System.Drawing.Image)
        Me.AutomaticSatinButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AutomaticSatinButton.Name = "AutomaticSatinButton"
        Me.AutomaticSatinButton.Size = New System.Drawing.Size(23, 20)
        Me.AutomaticSatinButton.Text = "Automatic Satin"
        '
        'ManualSatinButton
        '
        Me.ManualSatinButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ManualSatinButton.Image = CType(resources.GetObject("ManualSatinButton.Image"), System.Drawing.Image)
        Me.ManualSatinButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ManualSatinButton.Name = "ManualSatinButton"
        Me.ManualSatinButton.Size = New System.Drawing.Size(23, 20)
        Me.ManualSatinButton.Text = "Manual Satin"
        '
        'LineSatinsButton
        '
        Me.LineSatinsButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.LineSatinsButton.Image = CType(resources.GetObject("LineSatinsButton.Image"), System.Drawing.Image)
        Me.LineSatinsButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.LineSatinsButton.Name = "LineSatinsButton"
        Me.LineSatinsButton.Size = New System.Drawing.Size(23, 20)
        Me.LineSatinsButton.Text = "Line Satins"
        '
        'FillUnderlayButton
        '
        Me.FillUnderlayButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.FillUnderlayButton.Image = CType(resources.GetObject("FillUnderlayButton.Image"), System.Drawing.Image)
        Me.FillUnderlayButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.FillUnderlayButton.Name = "FillUnderlayButton"
        Me.FillUnderlayButton.Size = New System.Drawing.Size(23, 20)
        Me.FillUnderlayButton.Text = "Fill Underlay"
        '
        'FillTopStichesButton
        '
        Me.FillTopStichesButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.FillTopStichesButton.Image = CType(resources.GetObject("FillTopStichesButton.Image"), System.Drawing.Image)
        Me.FillTopStichesButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.FillTopStichesButton.Name = "FillTopStichesButton"
        Me.FillTopStichesButton.Size = New System.Drawing.Size(23, 20)
        Me.FillTopStichesButton.Text = "Fill Top Stiches"
        '
        'AddFillUnderlayButton
        '
        Me.AddFillUnderlayButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AddFillUnderlayButton.Image = CType(resources.GetObject("AddFillUnderlayButton.Image"), System.Drawing.Image)
        Me.AddFillUnderlayButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AddFillUnderlayButton.Name = "AddFillUnderlayButton"
        Me.AddFillUnderlayButton.Size = New System.Drawing.Size(23, 20)
        Me.AddFillUnderlayButton.Text = "Add Fill Underlay"
        '
        'FillTopStitchesAndUnderlayButton
        '
        Me.FillTopStitchesAndUnderlayButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.FillTopStitchesAndUnderlayButton.Image = CType(resources.GetObject("FillTopStitchesAndUnderlayButton.Image"), System.Drawing.Image)
        Me.FillTopStitchesAndUnderlayButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.FillTopStitchesAndUnderlayButton.Name = "FillTopStitchesAndUnderlayButton"
        Me.FillTopStitchesAndUnderlayButton.Size = New System.Drawing.Size(23, 20)
        Me.FillTopStitchesAndUnderlayButton.Text = "Fill Top Stitches And Underlay"
        '
        'LetteringButton
        '
        Me.LetteringButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.LetteringButton.Image = CType(resources.GetObject("LetteringButton.Image"), System.Drawing.Image)
        Me.LetteringButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.LetteringButton.Name = "LetteringButton"
        Me.LetteringButton.Size = New System.Drawing.Size(23, 20)
        Me.LetteringButton.Text = "Lettering"
        '
        'StitchPatternButton
        '
        Me.StitchPatternButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.StitchPatternButton.Image = CType(resources.GetObject("StitchPatternButton.Image"), System.Drawing.Image)
        Me.StitchPatternButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.StitchPatternButton.Name = "StitchPatternButton"
        Me.StitchPatternButton.Size = New System.Drawing.Size(23, 20)
        Me.StitchPatternButton.Text = "Stitch Pattern"
        '
        'MotifFillButton
        '
        Me.MotifFillButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.MotifFillButton.Image = CType(resources.GetObject("MotifFillButton.Image"), System.Drawing.Image)
        Me.MotifFillButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.MotifFillButton.Name = "MotifFillButton"
        Me.MotifFillButton.Size = New System.Drawing.Size(23, 20)
        Me.MotifFillButton.Text = "Motif Fill"
        '
        'ChooseFillStitchPatternButton
        '
        Me.ChooseFillStitchPatternButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ChooseFillStitchPatternButton.Image = CType(resources.GetObject("ChooseFillStitchPatternButton.Image"), System.Drawing.Image)
        Me.ChooseFillStitchPatternButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ChooseFillStitchPatternButton.Name = "ChooseFillStitchPatternButton"
        Me.ChooseFillStitchPatternButton.Size = New System.Drawing.Size(23, 20)
        Me.ChooseFillStitchPatternButton.Text = "Choose Fill Stitch Pattern"
        '
        'EditFillOrderButton
        '
        Me.EditFillOrderButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.EditFillOrderButton.Image = CType(resources.GetObject("EditFillOrderButton.Image"), System.Drawing.Image)
        Me.EditFillOrderButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.EditFillOrderButton.Name = "EditFillOrderButton"
        Me.EditFillOrderButton.Size = New System.Drawing.Size(23, 20)
        Me.EditFillOrderButton.Text = "Edit Fill Order"
        '
        'AngleSolveButton
        '
        Me.AngleSolveButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AngleSolveButton.Image = CType(resources.GetObject("AngleSolveButton.Image"), System.Drawing.Image)
        Me.AngleSolveButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AngleSolveButton.Name = "AngleSolveButton"
        Me.AngleSolveButton.Size = New System.Drawing.Size(23, 20)
        Me.AngleSolveButton.Text = "Angle Solve"
        '
        'AddSatinShapeCurveButton
        '
        Me.AddSatinShapeCurveButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AddSatinShapeCurveButton.Image = CType(resources.GetObject("AddSatinShapeCurveButton.Image"), System.Drawing.Image)
        Me.AddSatinShapeCurveButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AddSatinShapeCurveButton.Name = "AddSatinShapeCurveButton"
        Me.AddSatinShapeCurveButton.Size = New System.Drawing.Size(23, 20)
        Me.AddSatinShapeCurveButton.Text = "Add Satin Shape Curve"
        '
        'FillShapeCurveDropDownButton
        '
        Me.FillShapeCurveDropDownButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.FillShapeCurveDropDownButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FillShapeCurveAllLinesMenu, Me.FillShapeCurveCurvesLeftRightLineTopBottomMenu, Me.FillShapeCurveLinesLeftRightCurvesTopBottomMenu, Me.FillShapeCurveAllCurvesMenu, Me.AddFillShapeCurveMenu})
        Me.FillShapeCurveDropDownButton.Image = CType(resources.GetObject("FillShapeCurveDropDownButton.Image"), System.Drawing.Image)
        Me.FillShapeCurveDropDownButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.FillShapeCurveDropDownButton.Name = "FillShapeCurveDropDownButton"
        Me.FillShapeCurveDropDownButton.Size = New System.Drawing.Size(23, 20)
        Me.FillShapeCurveDropDownButton.Text = "Fill Shape Curve"
        '
        'FillShapeCurveAllLinesMenu
        '
        Me.FillShapeCurveAllLinesMenu.Name = "FillShapeCurveAllLinesMenu"
        Me.FillShapeCurveAllLinesMenu.Size = New System.Drawing.Size(417, 22)
        Me.FillShapeCurveAllLinesMenu.Text = "Fill Shape Curve All Lines"
        '
        'FillShapeCurveCurvesLeftRightLineTopBottomMenu
        '
        Me.FillShapeCurveCurvesLeftRightLineTopBottomMenu.Name = "FillShapeCurveCurvesLeftRightLineTopBottomMenu"
        Me.FillShapeCurveCurvesLeftRightLineTopBottomMenu.Size = New System.Drawing.Size(417, 22)
        Me.FillShapeCurveCurvesLeftRightLineTopBottomMenu.Text = "Fill Shape Curve Curves Left Right Line Top Bottom"
        '
        'FillShapeCurveLinesLeftRightCurvesTopBottomMenu
        '
        Me.FillShapeCurveLinesLeftRightCurvesTopBottomMenu.Name = "FillShapeCurveLinesLeftRightCurvesTopBottomMenu"
        Me.FillShapeCurveLinesLeftRightCurvesTopBottomMenu.Size = New System.Drawing.Size(417, 22)
        Me.FillShapeCurveLinesLeftRightCurvesTopBottomMenu.Text = "Fill Shape Curve Lines Left Right Curves Top Bottom"
        '
        'FillShapeCurveAllCurvesMenu
        '
        Me.FillShapeCurveAllCurvesMenu.Name = "FillShapeCurveAllCurvesMenu"
        Me.FillShapeCurveAllCurvesMenu.Size = New System.Drawing.Size(417, 22)
        Me.FillShapeCurveAllCurvesMenu.Text = "Fill Shape Curve All Curves"
        '
        'AddFillShapeCurveMenu
        '
        Me.AddFillShapeCurveMenu.Name = "AddFillShapeCurveMenu"
        Me.AddFillShapeCurveMenu.Size = New System.Drawing.Size(417, 22)
        Me.AddFillShapeCurveMenu.Text = "Add Fill Shape Curve"
        '
        'ToolStripSeparator37
        '
        Me.ToolStripSeparator37.Name = "ToolStripSeparator37"
        Me.ToolStripSeparator37.Size = New System.Drawing.Size(23, 6)
        '
        'CapDropDownButton
        '
        Me.CapDropDownButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CapDropDownButton.Image = CType(resources.GetObject("CapDropDownButton.Image"), System.Drawing.Image)
        Me.CapDropDownButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CapDropDownButton.Name = "CapDropDownButton"
        Me.CapDropDownButton.Size = New System.Drawing.Size(23, 20)
        Me.CapDropDownButton.Text = "Cap"
        '
        'FourthToolStrip
        '
        Me.FourthToolStrip.Dock = System.Windows.Forms.DockStyle.Right
        Me.FourthToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MakeObjectButton, Me.ExplodeObjectButton, Me.EditObjectButton, Me.SaveObjectChangesButton, Me.UpdateObjectsButton, Me.SaveObjectToFileButton, Me.InsertObjectFromFileButton, Me.AddObjectButton, Me.AddEquationButton, Me.RemoveEquationButton, Me.UpdateAllObjects, Me.EquationEditorButton, Me.InButton, Me.OutButton, Me.BothButton, Me.NoneButton, Me.EnvelopeLetteringButton, Me.PuffCapButton, Me.PuffCapCurvedButton, Me.PuffCapTransitionButton, Me.ToolStripSeparator15, Me.AddStitchesToLongLineNormalButton, Me.AddStitchesToLongLineRandomButton, Me.AddStitchesToLongLineNumberSplitsButton, Me.AddStitchesToLongLineFillPatternButton, Me.AddStitchesToLongLineFillPatternWithGuideCurveButton, Me.AddStitchesToLongLineEmbossesButton, Me.ToolStripSeparator43, Me.SetToDefaultsButton})
        Me.FourthToolStrip.Location = New System.Drawing.Point(1120, 49)
        Me.FourthToolStrip.Name = "FourthToolStrip"
        Me.FourthToolStrip.Size = New System.Drawing.Size(24, 670)
        Me.FourthToolStrip.TabIndex = 3
        Me.FourthToolStrip.Text = "Fourth Tool Strip"
        '
        'MakeObjectButton
        '
        Me.MakeObjectButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.MakeObjectButton.Image = CType(resources.GetObject("MakeObjectButton.Image"), System.Drawing.Image)
        Me.MakeObjectButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.MakeObjectButton.Name = "MakeObjectButton"
        Me.MakeObjectButton.Size = New System.Drawing.Size(23, 20)
        Me.MakeObjectButton.Text = "Make Object"
        '
        'ExplodeObjectButton
        '
        Me.ExplodeObjectButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ExplodeObjectButton.Image = CType(resources.GetObject("ExplodeObjectButton.Image"), System.Drawing.Image)
        Me.ExplodeObjectButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ExplodeObjectButton.Name = "ExplodeObjectButton"
        Me.ExplodeObjectButton.Size = New System.Drawing.Size(23, 20)
        Me.ExplodeObjectButton.Text = "Explode Object"
        '
        'EditObjectButton
        '
        Me.EditObjectButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.EditObjectButton.Image = CType(resources.GetObject("EditObjectButton.Image"), System.Drawing.Image)
        Me.EditObjectButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.EditObjectButton.Name = "EditObjectButton"
        Me.EditObjectButton.Size = New System.Drawing.Size(23, 20)
        Me.EditObjectButton.Text = "Edit Object"
        '
        'SaveObjectChangesButton
        '
        Me.SaveObjectChangesButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SaveObjectChangesButton.Image = CType(resources.GetObject("SaveObjectChangesButton.Image"), System.Drawing.Image)
        Me.SaveObjectChangesButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SaveObjectChangesButton.Name = "SaveObjectChangesButton"
        Me.SaveObjectChangesButton.Size = New System.Drawing.Size(23, 20)
        Me.SaveObjectChangesButton.Text = "Save Object Changes"
        '
        'UpdateObjectsButton
        '
        Me.UpdateObjectsButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.UpdateObjectsButton.Image = CType(resources.GetObject("UpdateObjectsButton.Image"), System.Drawing.Image)
        Me.UpdateObjectsButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.UpdateObjectsButton.Name = "UpdateObjectsButton"
        Me.UpdateObjectsButton.Size = New System.Drawing.Size(23, 20)
        Me.UpdateObjectsButton.Text = "Update Objects"
        '
        'SaveObjectToFileButton
        '
        Me.SaveObjectToFileButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SaveObjectToFileButton.Image = CType(resources.GetObject("SaveObjectToFileButton.Image"), System.Drawing.Image)
        Me.SaveObjectToFileButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SaveObjectToFileButton.Name = "SaveObjectToFileButton"
        Me.SaveObjectToFileButton.Size = New System.Drawing.Size(23, 20)
        Me.SaveObjectToFileButton.Text = "Save Object To File"
        '
        'InsertObjectFromFileButton
        '
        Me.InsertObjectFromFileButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.InsertObjectFromFileButton.Image = CType(resources.GetObject("InsertObjectFromFileButton.Image"), System.Drawing.Image)
        Me.InsertObjectFromFileButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.InsertObjectFromFileButton.Name = "InsertObjectFromFileButton"
        Me.InsertObjectFromFileButton.Size = New System.Drawing.Size(23, 20)
        Me.InsertObjectFromFileButton.Text = "Insert Object From File"
        '
        'AddObjectButton
        '
        Me.AddObjectButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AddObjectButton.Image = CType(resources.GetObject("AddObjectButton.Image"), System.Drawing.Image)
        Me.AddObjectButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AddObjectButton.Name = "AddObjectButton"
        Me.AddObjectButton.Size = New System.Drawing.Size(23, 20)
        Me.AddObjectButton.Text = "Add Object"
        '
        'AddEquationButton
        '
        Me.AddEquationButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AddEquationButton.Image = CType(resources.GetObject("AddEquationButton.Image"), System.Drawing.Image)
        Me.AddEquationButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AddEquationButton.Name = "AddEquationButton"
        Me.AddEquationButton.Size = New System.Drawing.Size(23, 20)
        Me.AddEquationButton.Text = "Add Equation"
        '
        'RemoveEquationButton
        '
        Me.RemoveEquationButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RemoveEquationButton.Image = CType(resources.GetObject("RemoveEquationButton.Image"), System.Drawing.Image)
        Me.RemoveEquationButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.RemoveEquationButton.Name = "RemoveEquationButton"
        Me.RemoveEquationButton.Size = New System.Drawing.Size(23, 20)
        Me.RemoveEquationButton.Text = "Remove Equation"
        '
        'UpdateAllObjects
        '
        Me.UpdateAllObjects.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.UpdateAllObjects.Image = CType(resources.GetObject("UpdateAllObjects.Image"), System.Drawing.Image)
        Me.UpdateAllObjects.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.UpdateAllObjects.Name = "UpdateAllObjects"
        Me.UpdateAllObjects.Size = New System.Drawing.Size(23, 20)
        Me.UpdateAllObjects.Text = "Update All Objects"
        '
        'EquationEditorButton
        '
        Me.EquationEditorButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.EquationEditorButton.Image = CType(resources.GetObject("EquationEditorButton.Image"), System.Drawing.Image)
        Me.EquationEditorButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.EquationEditorButton.Name = "EquationEditorButton"
        Me.EquationEditorButton.Size = New System.Drawing.Size(23, 20)
        Me.EquationEditorButton.Text = "Equation Editor"
        '
        'InButton
        '
        Me.InButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.InButton.Image = CType(resources.GetObject("InButton.Image"), System.Drawing.Image)
        Me.InButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.InButton.Name = "InButton"
        Me.InButton.Size = New System.Drawing.Size(23, 20)
        Me.InButton.Text = "In"
        '
        'OutButton
        '
        Me.OutButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OutButton.Image = CType(resources.GetObject("OutButton.Image"), System.Drawing.Image)
        Me.OutButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OutButton.Name = "OutButton"
        Me.OutButton.Size = New System.Drawing.Size(23, 20)
        Me.OutButton.Text = "Out"
        '
        'BothButton
        '
        Me.BothButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BothButton.Image = CType(resources.GetObject("BothButton.Image"), System.Drawing.Image)
        Me.BothButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BothButton.Name = "BothButton"
        Me.BothButton.Size = New System.Drawing.Size(23, 20)
        Me.BothButton.Text = "Both"
        '
        'NoneButton
        '
        Me.NoneButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.NoneButton.Image = CType(resources.GetObject("NoneButton.Image"), System.Drawing.Image)
        Me.NoneButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.NoneButton.Name = "NoneButton"
        Me.NoneButton.Size = New System.Drawing.Size(23, 20)
        Me.NoneButton.Text = "None"
        '
        'EnvelopeLetteringButton
        '
        Me.EnvelopeLetteringButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.EnvelopeLetteringButton.Image = CType(resources.GetObject("EnvelopeLetteringButton.Image"), System.Drawing.Image)
        Me.EnvelopeLetteringButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.EnvelopeLetteringButton.Name = "EnvelopeLetteringButton"
        Me.EnvelopeLetteringButton.Size = New System.Drawing.Size(23, 20)
        Me.EnvelopeLetteringButton.Text = "Envelope Lettering"
        '
        'PuffCapButton
        '
        Me.PuffCapButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PuffCapButton.Image = CType(resources.GetObject("PuffCapButton.Image"), System.Drawing.Image)
        Me.PuffCapButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PuffCapButton.Name = "PuffCapButton"
        Me.PuffCapButton.Size = New System.Drawing.Size(23, 20)
        Me.PuffCapButton.Text = "Puff Cap"
        '
        'PuffCapCurvedButton
        '
        Me.PuffCapCurvedButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PuffCapCurvedButton.Image = CType(resources.GetObject("PuffCapCurvedButton.Image"), System.Drawing.Image)
        Me.PuffCapCurvedButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PuffCapCurvedButton.Name = "PuffCapCurvedButton"
        Me.PuffCapCurvedButton.Size = New System.Drawing.Size(23, 20)
        Me.PuffCapCurvedButton.Text = "Puff Cap Curved"
        '
        'PuffCapTransitionButton
        '
        Me.PuffCapTransitionButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PuffCapTransitionButton.Image = CType(resources.GetObject("PuffCapTransitionButton.Image"), System.Drawing.Image)
        Me.PuffCapTransitionButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PuffCapTransitionButton.Name = "PuffCapTransitionButton"
        Me.PuffCapTransitionButton.Size = New System.Drawing.Size(23, 20)
        Me.PuffCapTransitionButton.Text = "Puff Cap Transition"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(23, 6)
        '
        'AddStitchesToLongLineNormalButton
        '
        Me.AddStitchesToLongLineNormalButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AddStitchesToLongLineNormalButton.Image = CType(resources.GetObject("AddStitchesToLongLineNormalButton.Image"), System.Drawing.Image)
        Me.AddStitchesToLongLineNormalButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AddStitchesToLongLineNormalButton.Name = "AddStitchesToLongLineNormalButton"
        Me.AddStitchesToLongLineNormalButton.Size = New System.Drawing.Size(23, 20)
        Me.AddStitchesToLongLineNormalButton.Text = "Add Stitches To Long Line Normal"
        '
        'AddStitchesToLongLineRandomButton
        '
        Me.AddStitchesToLongLineRandomButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AddStitchesToLongLineRandomButton.Image = CType(resources.GetObject("AddStitchesToLongLineRandomButton.Image"), System.Drawing.Image)
        Me.AddStitchesToLongLineRandomButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AddStitchesToLongLineRandomButton.Name = "AddStitchesToLongLineRandomButton"
        Me.AddStitchesToLongLineRandomButton.Size = New System.Drawing.Size(23, 20)
        Me.AddStitchesToLongLineRandomButton.Text = "Add Stitches To Long Line Random"
        '
        'AddStitchesToLongLineNumberSplitsButton
        '
        Me.AddStitchesToLongLineNumberSplitsButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AddStitchesToLongLineNumberSplitsButton.Image = CType(resources.GetObject("AddStitchesToLongLineNumberSplitsButton.Image"), System.Drawing.Image)
        Me.AddStitchesToLongLineNumberSplitsButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AddStitchesToLongLineNumberSplitsButton.Name = "AddStitchesToLongLineNumberSplitsButton"
        Me.AddStitchesToLongLineNumberSplitsButton.Size = New System.Drawing.Size(23, 20)
        Me.AddStitchesToLongLineNumberSplitsButton.Text = "Add Stitches To Long Line Number Splits"
        '
        'AddStitchesToLongLineFillPatternButton
        '
        Me.AddStitchesToLongLineFillPatternButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AddStitchesToLongLineFillPatternButton.Image = CType(resources.GetObject("AddStitchesToLongLineFillPatternButton.Image"), System.Drawing.Image)
        Me.AddStitchesToLongLineFillPatternButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AddStitchesToLongLineFillPatternButton.Name = "AddStitchesToLongLineFillPatternButton"
        Me.AddStitchesToLongLineFillPatternButton.Size = New System.Drawing.Size(23, 20)
        Me.AddStitchesToLongLineFillPatternButton.Text = "Add Stitches To Long Line Fill Pattern"
        '
        'AddStitchesToLongLineFillPatternWithGuideCurveButton
        '
        Me.AddStitchesToLongLineFillPatternWithGuideCurveButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AddStitchesToLongLineFillPatternWithGuideCurveButton.Image = CType(resources.GetObject("AddStitchesToLongLineFillPatternWithGuideCurveButton.Image"), System.Drawing.Image)
        Me.AddStitchesToLongLineFillPatternWithGuideCurveButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AddStitchesToLongLineFillPatternWithGuideCurveButton.Name = "AddStitchesToLongLineFillPatternWithGuideCurveButton"
        Me.AddStitchesToLongLineFillPatternWithGuideCurveButton.Size = New System.Drawing.Size(23, 20)
        Me.AddStitchesToLongLineFillPatternWithGuideCurveButton.Text = "Add Stitches To Long Line Fill Pattern With Guide Curve"
        '
        'AddStitchesToLongLineEmbossesButton
        '
        Me.AddStitchesToLongLineEmbossesButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AddStitchesToLongLineEmbossesButton.Image = CType(resources.GetObject("AddStitchesToLongLineEmbossesButton.Image"), System.Drawing.Image)
        Me.AddStitchesToLongLineEmbossesButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AddStitchesToLongLineEmbossesButton.Name = "AddStitchesToLongLineEmbossesButton"
        Me.AddStitchesToLongLineEmbossesButton.Size = New System.Drawing.Size(23, 20)
        Me.AddStitchesToLongLineEmbossesButton.Text = "Add Stitches To Long Line Embosses"
        '
        'ToolStripSeparator43
        '
        Me.ToolStripSeparator43.Name = "ToolStripSeparator43"
        Me.ToolStripSeparator43.Size = New System.Drawing.Size(23, 6)
        '
        'SetToDefaultsButton
        '
        Me.SetToDefaultsButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SetToDefaultsButton.Image = CType(resources.GetObject("SetToDefaultsButton.Image"), System.Drawing.Image)
        Me.SetToDefaultsButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SetToDefaultsButton.Name = "SetToDefaultsButton"
        Me.SetToDefaultsButton.Size = New System.Drawing.Size(23, 20)
        Me.SetToDefaultsButton.Text = "Set To Defaults"
        '
        'FifthToolStrip
        '
        Me.FifthToolStrip.Dock = System.Windows.Forms.DockStyle.Right
        Me.FifthToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EditLetterButton, Me.SaveLetterButton, Me.EditLetterButtonCustomer, Me.SaveLetterCustomerButton, Me.ToolStripSeparator48, Me.RunningStitchLetterButton, Me.ToolStripSeparator49, Me.FillUnderLetterButton, Me.FillTopLetterButton, Me.ToolStripSeparator50, Me.EdgeUnderLetterButton, Me.EdgeTopLetterButton, Me.SingleUnderlayButton, Me.SetLockButton, Me.CreateLetterButton, Me.SetSingleLengthButton, Me.SatinFillButton, Me.FixEValuesButton})
        Me.FifthToolStrip.Location = New System.Drawing.Point(1144, 49)
        Me.FifthToolStrip.Name = "FifthToolStrip"
        Me.FifthToolStrip.Size = New System.Drawing.Size(24, 670)
        Me.FifthToolStrip.TabIndex = 4
        Me.FifthToolStrip.Text = "Fifth Tool Strip"
        '
        'EditLetterButton
        '
        Me.EditLetterButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.EditLetterButton.Image = CType(resources.GetObject("EditLetterButton.Image"), System.Drawing.Image)
        Me.EditLetterButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.EditLetterButton.Name = "EditLetterButton"
        Me.EditLetterButton.Size = New System.Drawing.Size(23, 20)
        Me.EditLetterButton.Text = "Edit Letter"
        '
        'SaveLetterButton
        '
        Me.SaveLetterButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SaveLetterButton.Image = CType(resources.GetObject("SaveLetterButton.Image"), System.Drawing.Image)
        Me.SaveLetterButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SaveLetterButton.Name = "SaveLetterButton"
        Me.SaveLetterButton.Size = New System.Drawing.Size(23, 20)
        Me.SaveLetterButton.Text = "Save Letter"
        '
        'EditLetterButtonCustomer
        '
        Me.EditLetterButtonCustomer.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.EditLetterButtonCustomer.Image = CType(resources.GetObject("EditLetterButtonCustomer.Image"), System.Drawing.Image)
        Me.EditLetterButtonCustomer.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.EditLetterButtonCustomer.Name = "EditLetterButtonCustomer"
        Me.EditLetterButtonCustomer.Size = New System.Drawing.Size(23, 20)
        Me.EditLetterButtonCustomer.Text = "Edit Letter Button Customer"
        '
        'SaveLetterCustomerButton
        '
        Me.SaveLetterCustomerButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SaveLetterCustomerButton.Image = CType(resources.GetObject("SaveLetterCustomerButton.Image"), System.Drawing.Image)
        Me.SaveLetterCustomerButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SaveLetterCustomerButton.Name = "SaveLetterCustomerButton"
        Me.SaveLetterCustomerButton.Size = New System.Drawing.Size(23, 20)
        Me.SaveLetterCustomerButton.Text = "Save Letter Customer"
        '
        'ToolStripSeparator48
        '
        Me.ToolStripSeparator48.Name = "ToolStripSeparator48"
        Me.ToolStripSeparator48.Size = New System.Drawing.Size(23, 6)
        '
        'RunningStitchLetterButton
        '
        Me.RunningStitchLetterButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RunningStitchLetterButton.Image = CType(resources.GetObject("RunningStitchLetterButton.Image"), System.Drawing.Image)
        Me.RunningStitchLetterButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.RunningStitchLetterButton.Name = "RunningStitchLetterButton"
        Me.RunningStitchLetterButton.Size = New System.Drawing.Size(23, 20)
        Me.RunningStitchLetterButton.Text = "Running Stitch Letter"
        '
        'ToolStripSeparator49
        '
        Me.ToolStripSeparator49.Name = "ToolStripSeparator49"
        Me.ToolStripSeparator49.Size = New System.Drawing.Size(23, 6)
        '
        'FillUnderLetterButton
        '
        Me.FillUnderLetterButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.FillUnderLetterButton.Image = CType(resources.GetObject("FillUnderLetterButton.Image"), System.Drawing.Image)
        Me.FillUnderLetterButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.FillUnderLetterButton.Name = "FillUnderLetterButton"
        Me.FillUnderLetterButton.Size = New System.Drawing.Size(23, 20)
        Me.FillUnderLetterButton.Text = "Fill Under Letter"
        '
        'FillTopLetterButton
        '
        Me.FillTopLetterButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.FillTopLetterButton.Image = CType(resources.GetObject("FillTopLetterButton.Image"), System.Drawing.Image)
        Me.FillTopLetterButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.FillTopLetterButton.Name = "FillTopLetterButton"
        Me.FillTopLetterButton.Size = New System.Drawing.Size(23, 20)
        Me.FillTopLetterButton.Text = "Fill Top Letter"
        '
        'ToolStripSeparator50
        '
        Me.ToolStripSeparator50.Name = "ToolStripSeparator50"
        Me.ToolStripSeparator50.Size = New System.Drawing.Size(23, 6)
        '
        'EdgeUnderLetterButton
        '
        Me.EdgeUnderLetterButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.EdgeUnderLetterButton.Image = CType(resources.GetObject("EdgeUnderLetterButton.Image"), System.Drawing.Image)
        Me.EdgeUnderLetterButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.EdgeUnderLetterButton.Name = "EdgeUnderLetterButton"
        Me.EdgeUnderLetterButton.Size = New System.Drawing.Size(23, 20)
        Me.EdgeUnderLetterButton.Text = "Edge Under Letter"
        '
        'EdgeTopLetterButton
        '
        Me.EdgeTopLetterButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.EdgeTopLetterButton.Image = CType(resources.GetObject("EdgeTopLetterButton.Image"), System.Drawing.Image)
        Me.EdgeTopLetterButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.EdgeTopLetterButton.Name = "EdgeTopLetterButton"
        Me.EdgeTopLetterButton.Size = New System.Drawing.Size(23, 20)
        Me.EdgeTopLetterButton.Text = "Edge Top Letter"
        '
        'SingleUnderlayButton
        '
        Me.SingleUnderlayButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SingleUnderlayButton.Image = CType(resources.GetObject("SingleUnderlayButton.Image"), System.Drawing.Image)
        Me.SingleUnderlayButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SingleUnderlayButton.Name = "SingleUnderlayButton"
        Me.SingleUnderlayButton.Size = New System.Drawing.Size(23, 20)
        Me.SingleUnderlayButton.Text = "Single Underlay"
        '
        'SetLockButton
        '
        Me.SetLockButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SetLockButton.Image = CType(resources.GetObject("SetLockButton.Image"), System.Drawing.Image)
        Me.SetLockButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SetLockButton.Name = "SetLockButton"
        Me.SetLockButton.Size = New System.Drawing.Size(23, 20)
        Me.SetLockButton.Text = "Set Lock"
        '
        'CreateLetterButton
        '
        Me.CreateLetterButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CreateLetterButton.Image = CType(resources.GetObject("CreateLetterButton.Image"), System.Drawing.Image)
        Me.CreateLetterButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CreateLetterButton.Name = "CreateLetterButton"
        Me.CreateLetterButton.Size = New System.Drawing.Size(23, 20)
        Me.CreateLetterButton.Text = "Create Letter"
        '
        'SetSingleLengthButton
        '
        Me.SetSingleLengthButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SetSingleLengthButton.Image = CType(resources.GetObject("SetSingleLengthButton.Image"), System.Drawing.Image)
        Me.SetSingleLengthButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SetSingleLengthButton.Name = "SetSingleLengthButton"
        Me.SetSingleLengthButton.Size = New System.Drawing.Size(23, 20)
        Me.SetSingleLengthButton.Text = "Set Single Length"
        '
        'SatinFillButton
        '
        Me.SatinFillButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SatinFillButton.Image = CType(resources.GetObject("SatinFillButton.Image"), System.Drawing.Image)
        Me.SatinFillButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SatinFillButton.Name = "SatinFillButton"
        Me.SatinFillButton.Size = New System.Drawing.Size(23, 20)
        Me.SatinFillButton.Text = "Satin Fill"
        '
        'FixEValuesButton
        '
        Me.FixEValuesButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.FixEValuesButton.Image = CType(resources.GetObject("FixEValuesButton.Image"), System.Drawing.Image)
        Me.FixEValuesButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.FixEValuesButton.Name = "FixEValuesButton"
        Me.FixEValuesButton.Size = New System.Drawing.Size(23, 20)
        Me.FixEValuesButton.Text = "Fix E Values"
        '
        'UsersToolStrip1
        '
        Me.UsersToolStrip1.Dock = System.Windows.Forms.DockStyle.Right
        Me.UsersToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddItemToUserToolbar1Button, Me.RemoveItemFromUserToolbar1Button, Me.UserToolbar1Seperator})
        Me.UsersToolStrip1.Location = New System.Drawing.Point(1168, 49)
        Me.UsersToolStrip1.Name = "UsersToolStrip1"
        Me.UsersToolStrip1.Size = New System.Drawing.Size(24, 670)
        Me.UsersToolStrip1.TabIndex = 5
        Me.UsersToolStrip1.Text = "Users Tool Strip 1"
        '
        'AddItemToUserToolbar1Button
        '
        Me.AddItemToUserToolbar1Button.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AddItemToUserToolbar1Button.Image = CType(resources.GetObject("AddItemToUserToolbar1Button.Image"), System.Drawing.Image)
        Me.AddItemToUserToolbar1Button.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AddItemToUserToolbar1Button.Name = "AddItemToUserToolbar1Button"
        Me.AddItemToUserToolbar1Button.Size = New System.Drawing.Size(23, 20)
        Me.AddItemToUserToolbar1Button.Text = "Add Item To User Toolbar 1"
        '
        'RemoveItemFromUserToolbar1Button
        '
        Me.RemoveItemFromUserToolbar1Button.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RemoveItemFromUserToolbar1Button.Image = CType(resources.GetObject("RemoveItemFromUserToolbar1Button.Image"), System.Drawing.Image)
        Me.RemoveItemFromUserToolbar1Button.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.RemoveItemFromUserToolbar1Button.Name = "RemoveItemFromUserToolbar1Button"
        Me.RemoveItemFromUserToolbar1Button.Size = New System.Drawing.Size(23, 20)
        Me.RemoveItemFromUserToolbar1Button.Text = "Remove Item From User Toolbar 1"
        '
        'UserToolbar1Seperator
        '
        Me.UserToolbar1Seperator.Name = "UserToolbar1Seperator"
        Me.UserToolbar1Seperator.Size = New System.Drawing.Size(23, 6)
        '
        'UsersToolStrip2
        '
        Me.UsersToolStrip2.Dock = System.Windows.Forms.DockStyle.Right
        Me.UsersToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddItemToUserToolbar2Button, Me.RemoveItemFromUserToolbar2Button, Me.UserToolbar2Seperator})
        Me.UsersToolStrip2.Location = New System.Drawing.Point(1192, 49)
        Me.UsersToolStrip2.Name = "UsersToolStrip2"
        Me.UsersToolStrip2.Size = New System.Drawing.Size(24, 670)
        Me.UsersToolStrip2.TabIndex = 6
        Me.UsersToolStrip2.Text = "Users Tool Strip 2"
        Me.UsersToolStrip2.Visible = False
        '
        'AddItemToUserToolbar2Button
        '
        Me.AddItemToUserToolbar2Button.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AddItemToUserToolbar2Button.Image = CType(resources.GetObject("AddItemToUserToolbar2Button.Image"), System.Drawing.Image)
        Me.AddItemToUserToolbar2Button.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AddItemToUserToolbar2Button.Name = "AddItemToUserToolbar2Button"
        Me.AddItemToUserToolbar2Button.Size = New System.Drawing.Size(23, 20)
        Me.AddItemToUserToolbar2Button.Text = "Add Item To User Toolbar 2"
        '
        'RemoveItemFromUserToolbar2Button
        '
        Me.RemoveItemFromUserToolbar2Button.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RemoveItemFromUserToolbar2Button.Image = CType(resources.GetObject("RemoveItemFromUserToolbar2Button.Image"), System.Drawing.Image)
        Me.RemoveItemFromUserToolbar2Button.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.RemoveItemFromUserToolbar2Button.Name = "RemoveItemFromUserToolbar2Button"
        Me.RemoveItemFromUserToolbar2Button.Size = New System.Drawing.Size(23, 20)
        Me.RemoveItemFromUserToolbar2Button.Text = "Remove Item From User Toolbar 2"
        '
        'UserToolbar2Seperator
        '
        Me.UserToolbar2Seperator.Name = "UserToolbar2Seperator"
        Me.UserToolbar2Seperator.Size = New System.Drawing.Size(23, 6)
        '
        'UsersToolStrip3
        '
        Me.UsersToolStrip3.Dock = System.Windows.Forms.DockStyle.Right
        Me.UsersToolStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddItemToUserToolbar3Button, Me.RemoveItemFromUserToolbar3Button, Me.UserToolbar3Seperator})
        Me.UsersToolStrip3.Location = New System.Drawing.Point(1216, 49)
        Me.UsersToolStrip3.Name = "UsersToolStrip3"
        Me.UsersToolStrip3.Size = New System.Drawing.Size(24, 670)
        Me.UsersToolStrip3.TabIndex = 7
        Me.UsersToolStrip3.Text = "Users Tool Strip 3"
        Me.UsersToolStrip3.Visible = False
        '
        'AddItemToUserToolbar3Button
        '
        Me.AddItemToUserToolbar3Button.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AddItemToUserToolbar3Button.Image = CType(resources.GetObject("AddItemToUserToolbar3Button.Image"), System.Drawing.Image)
        Me.AddItemToUserToolbar3Button.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AddItemToUserToolbar3Button.Name = "AddItemToUserToolbar3Button"
        Me.AddItemToUserToolbar3Button.Size = New System.Drawing.Size(23, 20)
        Me.AddItemToUserToolbar3Button.Text = "Add Item To User Toolbar 3"
        '
        'RemoveItemFromUserToolbar3Button
        '
        Me.RemoveItemFromUserToolbar3Button.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RemoveItemFromUserToolbar3Button.Image = CType(resources.GetObject("RemoveItemFromUserToolbar3Button.Image"), System.Drawing.Image)
        Me.RemoveItemFromUserToolbar3Button.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.RemoveItemFromUserToolbar3Button.Name = "RemoveItemFromUserToolbar3Button"
        Me.RemoveItemFromUserToolbar3Button.Size = New System.Drawing.Size(23, 20)
        Me.RemoveItemFromUserToolbar3Button.Text = "Remove Item From User Toolbar 3"
        '
        'UserToolbar3Seperator
        '
        Me.UserToolbar3Seperator.Name = "UserToolbar3Seperator"
        Me.UserToolbar3Seperator.Size = New System.Drawing.Size(23, 6)
        '
        'UsersToolStrip4
        '
        Me.UsersToolStrip4.Dock = System.Windows.Forms.DockStyle.Right
        Me.UsersToolStrip4.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddItemToUserToolbar4Button, Me.RemoveItemFromUserToolbar4Button, Me.UserToolbar4Seperator})
        Me.UsersToolStrip4.Location = New System.Drawing.Point(1240, 49)
        Me.UsersToolStrip4.Name = "UsersToolStrip4"
        Me.UsersToolStrip4.Size = New System.Drawing.Size(24, 670)
        Me.UsersToolStrip4.TabIndex = 8
        Me.UsersToolStrip4.Text = "Users Tool Strip 4"
        Me.UsersToolStrip4.Visible = False
        '
        'AddItemToUserToolbar4Button
        '
        Me.AddItemToUserToolbar4Button.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AddItemToUserToolbar4Button.Image = CType(resources.GetObject("AddItemToUserToolbar4Button.Image"), System.Drawing.Image)
        Me.AddItemToUserToolbar4Button.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AddItemToUserToolbar4Button.Name = "AddItemToUserToolbar4Button"
        Me.AddItemToUserToolbar4Button.Size = New System.Drawing.Size(23, 20)
        Me.AddItemToUserToolbar4Button.Text = "Add Item To User Toolbar 4"
        '
        'RemoveItemFromUserToolbar4Button
        '
        Me.RemoveItemFromUserToolbar4Button.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RemoveItemFromUserToolbar4Button.Image = CType(resources.GetObject("RemoveItemFromUserToolbar4Button.Image"), System.Drawing.Image)
        Me.RemoveItemFromUserToolbar4Button.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.RemoveItemFromUserToolbar4Button.Name = "RemoveItemFromUserToolbar4Button"
        Me.RemoveItemFromUserToolbar4Button.Size = New System.Drawing.Size(23, 20)
        Me.RemoveItemFromUserToolbar4Button.Text = "Remove Item From User Toolbar 4"
        '
        'UserToolbar4Seperator
        '
        Me.UserToolbar4Seperator.Name = "UserToolbar4Seperator"
        Me.UserToolbar4Seperator.Size = New System.Drawing.Size(23, 6)
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InstructionStatusBar, Me.CurrentPointStatusBar, Me.StitchesSizeStatusBar, Me.PathSizeStatusBar})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 739)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(1264, 22)
        Me.StatusStrip.TabIndex = 10
        Me.StatusStrip.Text = "Status Strip"
        '
        'InstructionStatusBar
        '
        Me.InstructionStatusBar.Name = "InstructionStatusBar"
        Me.InstructionStatusBar.Size = New System.Drawing.Size(1026, 17)
        Me.InstructionStatusBar.Spring = True
        Me.InstructionStatusBar.Text = "Instruction"
        Me.InstructionStatusBar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CurrentPointStatusBar
        '
        Me.CurrentPointStatusBar.Name = "CurrentPointStatusBar"
        Me.CurrentPointStatusBar.Size = New System.Drawing.Size(82, 17)
        Me.CurrentPointStatusBar.Text = "Current Point"
        '
        'StitchesSizeStatusBar
        '
        Me.StitchesSizeStatusBar.Name = "StitchesSizeStatusBar"
        Me.StitchesSizeStatusBar.Size = New System.Drawing.Size(82, 17)
        Me.StitchesSizeStatusBar.Text = "Stitches Size"
        '
        'PathSizeStatusBar
        '
        Me.PathSizeStatusBar.Name = "PathSizeStatusBar"
        Me.PathSizeStatusBar.Size = New System.Drawing.Size(58, 17)
        Me.PathSizeStatusBar.Text = "Path Size"
        '
        'ColorsTableLayoutPanel
        '
        Me.ColorsTableLayoutPanel.AutoSize = True
        Me.ColorsTableLayoutPanel.ColumnCount = 1
        Me.ColorsTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.ColorsTableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ColorsTableLayoutPanel.Location = New System.Drawing.Point(0, 719)
        Me.ColorsTableLayoutPanel.Name = "ColorsTableLayoutPanel"
        Me.ColorsTableLayoutPanel.RowCount = 1
        Me.ColorsTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.ColorsTableLayoutPanel.Size = New System.Drawing.Size(1264, 20)
        Me.ColorsTableLayoutPanel.TabIndex = 9
        '
        'ToolTip
        '
        '
        'ToolZoomList
        '
        Me.ToolZoomList.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ToolZoomList.ImageSize = New System.Drawing.Size(32, 32)
        Me.ToolZoomList.TransparentColor = System.Drawing.Color.Transparent
        Me.ToolZoomList.Images.Add("NewButton", CType(resources.GetObject("ToolZoomList.NewButton"), System.Drawing.Image))
        Me.ToolZoomList.Images.Add("PlacementLineButton", CType(resources.GetObject("ToolZoomList.PlacementLineButton"), System.Drawing.Image))
        Me.ToolZoomList.Images.Add("NudgeLeftButton", CType(resources.GetObject("ToolZoomList.NudgeLeftButton"), System.Drawing.Image))
        Me.ToolZoomList.Images.Add("MoveDownInStitchOrderButton", CType(resources.GetObject("ToolZoomList.MoveDownInStitchOrderButton"), System.Drawing.Image))
        Me.ToolZoomList.Images.Add("RunningStitchButton", CType(resources.GetObject("ToolZoomList.RunningStitchButton"), System.Drawing.Image))
        Me.ToolZoomList.Images.Add("MakeObjectButton", CType(resources.GetObject("ToolZoomList.MakeObjectButton"), System.Drawing.Image))
        '
        'PageSetupDialog1
        '
        '
        'TopForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1264, 761)
        Me.Controls.Add(Me.FirstToolStrip)
        Me.Controls.Add(Me.SecondToolStrip)
        Me.Controls.Add(Me.ThirdToolStrip)
        Me.Controls.Add(Me.FourthToolStrip)
        Me.Controls.Add(Me.FifthToolStrip)
        Me.Controls.Add(Me.UsersToolStrip1)
        Me.Controls.Add(Me.UsersToolStrip2)
        Me.Controls.Add(Me.UsersToolStrip3)
        Me.Controls.Add(Me.UsersToolStrip4)
        Me.Controls.Add(Me.ColorsTableLayoutPanel)
        Me.Controls.Add(Me.StatusStrip)
        Me.Controls.Add(Me.MainToolStrip)
        Me.Controls.Add(Me.MenuStrip)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip
        Me.Name = "TopForm"
        Me.Text = "EmbroideryWare"
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.MainToolStrip.ResumeLayout(False)
        Me.MainToolStrip.PerformLayout()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.FirstToolStrip.ResumeLayout(False)
        Me.FirstToolStrip.PerformLayout()
        Me.SecondToolStrip.ResumeLayout(False)
        Me.SecondToolStrip.PerformLayout()
        Me.ThirdToolStrip.ResumeLayout(False)
        Me.ThirdToolStrip.PerformLayout()
        Me.FourthToolStrip.ResumeLayout(False)
        Me.FourthToolStrip.PerformLayout()
        Me.FifthToolStrip.ResumeLayout(False)
        Me.FifthToolStrip.PerformLayout()
        Me.UsersToolStrip1.ResumeLayout(False)
        Me.UsersToolStrip1.PerformLayout()
        Me.UsersToolStrip2.ResumeLayout(False)
        Me.UsersToolStrip2.PerformLayout()
        Me.UsersToolStrip3.ResumeLayout(False)
        Me.UsersToolStrip3.PerformLayout()
        Me.UsersToolStrip4.ResumeLayout(False)
        Me.UsersToolStrip4.PerformLayout()
        Me.ColorsTableLayoutPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
