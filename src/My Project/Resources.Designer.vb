'------------------------------------------------------------------------------
' String resources read as My.Resources.X or My.Resources.Resources.X. The texts live in
' Resources.resx, embedded as RalnoFen.Resources.resources.
'------------------------------------------------------------------------------

Namespace My.Resources

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("RalnoFen.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property AddAnchor() As String
            Get
                Return ResourceManager.GetString("AddAnchor")
            End Get
        End Property

        Friend ReadOnly Property AddAnchorAllCurves() As String
            Get
                Return ResourceManager.GetString("AddAnchorAllCurves")
            End Get
        End Property

        Friend ReadOnly Property AddCurveAfterStep1() As String
            Get
                Return ResourceManager.GetString("AddCurveAfterStep1")
            End Get
        End Property

        Friend ReadOnly Property AddCurveAfterStep2() As String
            Get
                Return ResourceManager.GetString("AddCurveAfterStep2")
            End Get
        End Property

        Friend ReadOnly Property AddEmbossStep1() As String
            Get
                Return ResourceManager.GetString("AddEmbossStep1")
            End Get
        End Property

        Friend ReadOnly Property AddEmbossStep2() As String
            Get
                Return ResourceManager.GetString("AddEmbossStep2")
            End Get
        End Property

        Friend ReadOnly Property AddEndPathStep1() As String
            Get
                Return ResourceManager.GetString("AddEndPathStep1")
            End Get
        End Property

        Friend ReadOnly Property AddEndPathStep2() As String
            Get
                Return ResourceManager.GetString("AddEndPathStep2")
            End Get
        End Property

        Friend ReadOnly Property AddFillShapeCurve1() As String
            Get
                Return ResourceManager.GetString("AddFillShapeCurve1")
            End Get
        End Property

        Friend ReadOnly Property AddFillShapeCurve2() As String
            Get
                Return ResourceManager.GetString("AddFillShapeCurve2")
            End Get
        End Property

        Friend ReadOnly Property AddGraphicStep1() As String
            Get
                Return ResourceManager.GetString("AddGraphicStep1")
            End Get
        End Property

        Friend ReadOnly Property AddGraphicStep2() As String
            Get
                Return ResourceManager.GetString("AddGraphicStep2")
            End Get
        End Property

        Friend ReadOnly Property AddHoleStep1() As String
            Get
                Return ResourceManager.GetString("AddHoleStep1")
            End Get
        End Property

        Friend ReadOnly Property AddHoleStep2() As String
            Get
                Return ResourceManager.GetString("AddHoleStep2")
            End Get
        End Property

        Friend ReadOnly Property AddingJumpAnchorPoints() As String
            Get
                Return ResourceManager.GetString("AddingJumpAnchorPoints")
            End Get
        End Property

        Friend ReadOnly Property AddIntersection1() As String
            Get
                Return ResourceManager.GetString("AddIntersection1")
            End Get
        End Property

        Friend ReadOnly Property AddIntersection2() As String
            Get
                Return ResourceManager.GetString("AddIntersection2")
            End Get
        End Property

        Friend ReadOnly Property AddLineAfterStep1() As String
            Get
                Return ResourceManager.GetString("AddLineAfterStep1")
            End Get
        End Property

        Friend ReadOnly Property AddLineAfterStep2() As String
            Get
                Return ResourceManager.GetString("AddLineAfterStep2")
            End Get
        End Property

        Friend ReadOnly Property AddObjectStep1() As String
            Get
                Return ResourceManager.GetString("AddObjectStep1")
            End Get
        End Property

        Friend ReadOnly Property AddObjectStep2() As String
            Get
                Return ResourceManager.GetString("AddObjectStep2")
            End Get
        End Property

        Friend ReadOnly Property AddSatinShapeCurve1() As String
            Get
                Return ResourceManager.GetString("AddSatinShapeCurve1")
            End Get
        End Property

        Friend ReadOnly Property AddSatinShapeCurve2() As String
            Get
                Return ResourceManager.GetString("AddSatinShapeCurve2")
            End Get
        End Property

        Friend ReadOnly Property AddTangetToAllCurves() As String
            Get
                Return ResourceManager.GetString("AddTangetToAllCurves")
            End Get
        End Property

        Friend ReadOnly Property AddUnderlayStep1() As String
            Get
                Return ResourceManager.GetString("AddUnderlayStep1")
            End Get
        End Property

        Friend ReadOnly Property AddUnderlayStep2() As String
            Get
                Return ResourceManager.GetString("AddUnderlayStep2")
            End Get
        End Property

        Friend ReadOnly Property AlignCurveInXStep1() As String
            Get
                Return ResourceManager.GetString("AlignCurveInXStep1")
            End Get
        End Property

        Friend ReadOnly Property AlignCurveInXStep2() As String
            Get
                Return ResourceManager.GetString("AlignCurveInXStep2")
            End Get
        End Property

        Friend ReadOnly Property AlignCurveInXYStep1() As String
            Get
                Return ResourceManager.GetString("AlignCurveInXYStep1")
            End Get
        End Property

        Friend ReadOnly Property AlignCurveInXYStep2() As String
            Get
                Return ResourceManager.GetString("AlignCurveInXYStep2")
            End Get
        End Property

        Friend ReadOnly Property AlignCurveInYStep1() As String
            Get
                Return ResourceManager.GetString("AlignCurveInYStep1")
            End Get
        End Property

        Friend ReadOnly Property AlignCurveInYStep2() As String
            Get
                Return ResourceManager.GetString("AlignCurveInYStep2")
            End Get
        End Property

        Friend ReadOnly Property AlignCurvesToGridStep1() As String
            Get
                Return ResourceManager.GetString("AlignCurvesToGridStep1")
            End Get
        End Property

        Friend ReadOnly Property AlignCurvesToGridStep2() As String
            Get
                Return ResourceManager.GetString("AlignCurvesToGridStep2")
            End Get
        End Property

        Friend ReadOnly Property AlignPointHorizontallyStep1() As String
            Get
                Return ResourceManager.GetString("AlignPointHorizontallyStep1")
            End Get
        End Property

        Friend ReadOnly Property AlignPointHorizontallyStep2() As String
            Get
                Return ResourceManager.GetString("AlignPointHorizontallyStep2")
            End Get
        End Property

        Friend ReadOnly Property AlignPointInXStep1() As String
            Get
                Return ResourceManager.GetString("AlignPointInXStep1")
            End Get
        End Property

        Friend ReadOnly Property AlignPointInXStep2() As String
            Get
                Return ResourceManager.GetString("AlignPointInXStep2")
            End Get
        End Property

        Friend ReadOnly Property AlignPointInXYStep1() As String
            Get
                Return ResourceManager.GetString("AlignPointInXYStep1")
            End Get
        End Property

        Friend ReadOnly Property AlignPointInXYStep2() As String
            Get
                Return ResourceManager.GetString("AlignPointInXYStep2")
            End Get
        End Property

        Friend ReadOnly Property AlignPointInYStep1() As String
            Get
                Return ResourceManager.GetString("AlignPointInYStep1")
            End Get
        End Property

        Friend ReadOnly Property AlignPointInYStep2() As String
            Get
                Return ResourceManager.GetString("AlignPointInYStep2")
            End Get
        End Property

        Friend ReadOnly Property AlignPointToGridStep1() As String
            Get
                Return ResourceManager.GetString("AlignPointToGridStep1")
            End Get
        End Property

        Friend ReadOnly Property AlignPointToGridStep2() As String
            Get
                Return ResourceManager.GetString("AlignPointToGridStep2")
            End Get
        End Property

        Friend ReadOnly Property AlignPointVerticallyStep1() As String
            Get
                Return ResourceManager.GetString("AlignPointVerticallyStep1")
            End Get
        End Property

        Friend ReadOnly Property AlignPointVerticallyStep2() As String
            Get
                Return ResourceManager.GetString("AlignPointVerticallyStep2")
            End Get
        End Property

        Friend ReadOnly Property BlankString() As String
            Get
                Return ResourceManager.GetString("BlankString")
            End Get
        End Property

        Friend ReadOnly Property ChildRotateStep1() As String
            Get
                Return ResourceManager.GetString("ChildRotateStep1")
            End Get
        End Property

        Friend ReadOnly Property ChildRotateStep2() As String
            Get
                Return ResourceManager.GetString("ChildRotateStep2")
            End Get
        End Property

        Friend ReadOnly Property ChildRotateStep3() As String
            Get
                Return ResourceManager.GetString("ChildRotateStep3")
            End Get
        End Property

        Friend ReadOnly Property ChildRotateStep4() As String
            Get
                Return ResourceManager.GetString("ChildRotateStep4")
            End Get
        End Property

        Friend ReadOnly Property ChildScaleStep1() As String
            Get
                Return ResourceManager.GetString("ChildScaleStep1")
            End Get
        End Property

        Friend ReadOnly Property ChildScaleStep2() As String
            Get
                Return ResourceManager.GetString("ChildScaleStep2")
            End Get
        End Property

        Friend ReadOnly Property ChildScaleStep3() As String
            Get
                Return ResourceManager.GetString("ChildScaleStep3")
            End Get
        End Property

        Friend ReadOnly Property ChildScaleStep4() As String
            Get
                Return ResourceManager.GetString("ChildScaleStep4")
            End Get
        End Property

        Friend ReadOnly Property CircularPatternMode() As String
            Get
                Return ResourceManager.GetString("CircularPatternMode")
            End Get
        End Property

        Friend ReadOnly Property CircularPatternPickPointMulti() As String
            Get
                Return ResourceManager.GetString("CircularPatternPickPointMulti")
            End Get
        End Property

        Friend ReadOnly Property ClipGraphicStep1() As String
            Get
                Return ResourceManager.GetString("ClipGraphicStep1")
            End Get
        End Property

        Friend ReadOnly Property ClipGraphicStep2() As String
            Get
                Return ResourceManager.GetString("ClipGraphicStep2")
            End Get
        End Property

        Friend ReadOnly Property CurveCreateStep1() As String
            Get
                Return ResourceManager.GetString("CurveCreateStep1")
            End Get
        End Property

        Friend ReadOnly Property CurveCreateStep2() As String
            Get
                Return ResourceManager.GetString("CurveCreateStep2")
            End Get
        End Property

        Friend ReadOnly Property DeleteLineCurve() As String
            Get
                Return ResourceManager.GetString("DeleteLineCurve")
            End Get
        End Property

        Friend ReadOnly Property DeletePointsInsideStep1() As String
            Get
                Return ResourceManager.GetString("DeletePointsInsideStep1")
            End Get
        End Property

        Friend ReadOnly Property DeletePointsInsideStep2() As String
            Get
                Return ResourceManager.GetString("DeletePointsInsideStep2")
            End Get
        End Property

        Friend ReadOnly Property DeletePointsOutsideStep1() As String
            Get
                Return ResourceManager.GetString("DeletePointsOutsideStep1")
            End Get
        End Property

        Friend ReadOnly Property DeletePointsOutsideStep2() As String
            Get
                Return ResourceManager.GetString("DeletePointsOutsideStep2")
            End Get
        End Property

        Friend ReadOnly Property EditFillFileName() As String
            Get
                Return ResourceManager.GetString("EditFillFileName")
            End Get
        End Property

        Friend ReadOnly Property EditFillSections() As String
            Get
                Return ResourceManager.GetString("EditFillSections")
            End Get
        End Property

        Friend ReadOnly Property EditingEdgePattern() As String
            Get
                Return ResourceManager.GetString("EditingEdgePattern")
            End Get
        End Property

        Friend ReadOnly Property EditingEmboss() As String
            Get
                Return ResourceManager.GetString("EditingEmboss")
            End Get
        End Property

        Friend ReadOnly Property EditingJumpStitches() As String
            Get
                Return ResourceManager.GetString("EditingJumpStitches")
            End Get
        End Property

        Friend ReadOnly Property EditingLetterSpacing() As String
            Get
                Return ResourceManager.GetString("EditingLetterSpacing")
            End Get
        End Property

        Friend ReadOnly Property EditingMotifFill() As String
            Get
                Return ResourceManager.GetString("EditingMotifFill")
            End Get
        End Property

        Friend ReadOnly Property EditingStitchPattern() As String
            Get
                Return ResourceManager.GetString("EditingStitchPattern")
            End Get
        End Property

        Friend ReadOnly Property EditLetteringFilename() As String
            Get
                Return ResourceManager.GetString("EditLetteringFilename")
            End Get
        End Property

        Friend ReadOnly Property EmailOrKeyNotEnteredCorrectly() As String
            Get
                Return ResourceManager.GetString("EmailOrKeyNotEnteredCorrectly")
            End Get
        End Property

        Friend ReadOnly Property EndCapStep1() As String
            Get
                Return ResourceManager.GetString("EndCapStep1")
            End Get
        End Property

        Friend ReadOnly Property EnteringKeyInstructions() As String
            Get
                Return ResourceManager.GetString("EnteringKeyInstructions")
            End Get
        End Property

        Friend ReadOnly Property EquationEditorEditing() As String
            Get
                Return ResourceManager.GetString("EquationEditorEditing")
            End Get
        End Property

        Friend ReadOnly Property EquationEditorSelectBasePoint() As String
            Get
                Return ResourceManager.GetString("EquationEditorSelectBasePoint")
            End Get
        End Property

        Friend ReadOnly Property EquationEditorSelectDirectionLineEndPoint() As String
            Get
                Return ResourceManager.GetString("EquationEditorSelectDirectionLineEndPoint")
            End Get
        End Property

        Friend ReadOnly Property EquationEditorSelectIn() As String
            Get
                Return ResourceManager.GetString("EquationEditorSelectIn")
            End Get
        End Property

        Friend ReadOnly Property EquationEditorSelectOptions() As String
            Get
                Return ResourceManager.GetString("EquationEditorSelectOptions")
            End Get
        End Property

        Friend ReadOnly Property EquationEditorSelectOut() As String
            Get
                Return ResourceManager.GetString("EquationEditorSelectOut")
            End Get
        End Property

        Friend ReadOnly Property EquationEditorSelectRef() As String
            Get
                Return ResourceManager.GetString("EquationEditorSelectRef")
            End Get
        End Property

        Friend ReadOnly Property EquationEditorSelectXDir() As String
            Get
                Return ResourceManager.GetString("EquationEditorSelectXDir")
            End Get
        End Property

        Friend ReadOnly Property EquationEditorSelectXRef() As String
            Get
                Return ResourceManager.GetString("EquationEditorSelectXRef")
            End Get
        End Property

        Friend ReadOnly Property EquationEditorSelectYDir() As String
            Get
                Return ResourceManager.GetString("EquationEditorSelectYDir")
            End Get
        End Property

        Friend ReadOnly Property EquationEditorSelectYRef() As String
            Get
                Return ResourceManager.GetString("EquationEditorSelectYRef")
            End Get
        End Property

        Friend ReadOnly Property FreehandByLength() As String
            Get
                Return ResourceManager.GetString("FreehandByLength")
            End Get
        End Property

        Friend ReadOnly Property FreehandByTime() As String
            Get
                Return ResourceManager.GetString("FreehandByTime")
            End Get
        End Property

        Friend ReadOnly Property FreehandZigZag1() As String
            Get
                Return ResourceManager.GetString("FreehandZigZag1")
            End Get
        End Property

        Friend ReadOnly Property FreeRotateStep1() As String
            Get
                Return ResourceManager.GetString("FreeRotateStep1")
            End Get
        End Property

        Friend ReadOnly Property FreeRotateStep2() As String
            Get
                Return ResourceManager.GetString("FreeRotateStep2")
            End Get
        End Property

        Friend ReadOnly Property FreeRotateStep3() As String
            Get
                Return ResourceManager.GetString("FreeRotateStep3")
            End Get
        End Property

        Friend ReadOnly Property InsertCurveBeforeStep1() As String
            Get
                Return ResourceManager.GetString("InsertCurveBeforeStep1")
            End Get
        End Property

        Friend ReadOnly Property InsertCurveBeforeStep2() As String
            Get
                Return ResourceManager.GetString("InsertCurveBeforeStep2")
            End Get
        End Property

        Friend ReadOnly Property InsertLineBeforeStep1() As String
            Get
                Return ResourceManager.GetString("InsertLineBeforeStep1")
            End Get
        End Property

        Friend ReadOnly Property InsertLineBeforeStep2() As String
            Get
                Return ResourceManager.GetString("InsertLineBeforeStep2")
            End Get
        End Property

        Friend ReadOnly Property InsideCurveColumnControlPoint() As String
            Get
                Return ResourceManager.GetString("InsideCurveColumnControlPoint")
            End Get
        End Property

        Friend ReadOnly Property InsideCurveColumnEndPoint() As String
            Get
                Return ResourceManager.GetString("InsideCurveColumnEndPoint")
            End Get
        End Property

        Friend ReadOnly Property InsideLineColumnEndPoint() As String
            Get
                Return ResourceManager.GetString("InsideLineColumnEndPoint")
            End Get
        End Property

        Friend ReadOnly Property JoinCurvesStep1() As String
            Get
                Return ResourceManager.GetString("JoinCurvesStep1")
            End Get
        End Property

        Friend ReadOnly Property JoinCurvesStep2() As String
            Get
                Return ResourceManager.GetString("JoinCurvesStep2")
            End Get
        End Property

        Friend ReadOnly Property LetteringLicenseNotice() As String
            Get
                Return ResourceManager.GetString("LetteringLicenseNotice")
            End Get
        End Property

        Friend ReadOnly Property LinearPatternMode() As String
            Get
                Return ResourceManager.GetString("LinearPatternMode")
            End Get
        End Property

        Friend ReadOnly Property LinearPatternPickPointMulti() As String
            Get
                Return ResourceManager.GetString("LinearPatternPickPointMulti")
            End Get
        End Property

        Friend ReadOnly Property LineCreateStep1() As String
            Get
                Return ResourceManager.GetString("LineCreateStep1")
            End Get
        End Property

        Friend ReadOnly Property MakeTangent() As String
            Get
                Return ResourceManager.GetString("MakeTangent")
            End Get
        End Property

        Friend ReadOnly Property MeasureStep1() As String
            Get
                Return ResourceManager.GetString("MeasureStep1")
            End Get
        End Property

        Friend ReadOnly Property MirrorCurveAboutTwoPointsStep1() As String
            Get
                Return ResourceManager.GetString("MirrorCurveAboutTwoPointsStep1")
            End Get
        End Property

        Friend ReadOnly Property MirrorCurveAboutTwoPointsStep2() As String
            Get
                Return ResourceManager.GetString("MirrorCurveAboutTwoPointsStep2")
            End Get
        End Property

        Friend ReadOnly Property MirrorCurveInXStep1() As String
            Get
                Return ResourceManager.GetString("MirrorCurveInXStep1")
            End Get
        End Property

        Friend ReadOnly Property MirrorCurveInYStep1() As String
            Get
                Return ResourceManager.GetString("MirrorCurveInYStep1")
            End Get
        End Property

        Friend ReadOnly Property MirrorDynamically() As String
            Get
                Return ResourceManager.GetString("MirrorDynamically")
            End Get
        End Property

        Friend ReadOnly Property MirrorPointInXStep1() As String
            Get
                Return ResourceManager.GetString("MirrorPointInXStep1")
            End Get
        End Property

        Friend ReadOnly Property MirrorPointInXStep2() As String
            Get
                Return ResourceManager.GetString("MirrorPointInXStep2")
            End Get
        End Property

        Friend ReadOnly Property MirrorPointInXStep3() As String
            Get
                Return ResourceManager.GetString("MirrorPointInXStep3")
            End Get
        End Property

        Friend ReadOnly Property MirrorPointInYStep1() As String
            Get
                Return ResourceManager.GetString("MirrorPointInYStep1")
            End Get
        End Property

        Friend ReadOnly Property MirrorPointInYStep2() As String
            Get
                Return ResourceManager.GetString("MirrorPointInYStep2")
            End Get
        End Property

        Friend ReadOnly Property MirrorPointInYStep3() As String
            Get
                Return ResourceManager.GetString("MirrorPointInYStep3")
            End Get
        End Property

        Friend ReadOnly Property ModifyStep1() As String
            Get
                Return ResourceManager.GetString("ModifyStep1")
            End Get
        End Property

        Friend ReadOnly Property ModifyStep2() As String
            Get
                Return ResourceManager.GetString("ModifyStep2")
            End Get
        End Property

        Friend ReadOnly Property MoveByDimensionDialog() As String
            Get
                Return ResourceManager.GetString("MoveByDimensionDialog")
            End Get
        End Property

        Friend ReadOnly Property MoveSelectedChildStep1() As String
            Get
                Return ResourceManager.GetString("MoveSelectedChildStep1")
            End Get
        End Property

        Friend ReadOnly Property MoveSelectedChildStep2() As String
            Get
                Return ResourceManager.GetString("MoveSelectedChildStep2")
            End Get
        End Property

        Friend ReadOnly Property MoveSelectedPointsStep1() As String
            Get
                Return ResourceManager.GetString("MoveSelectedPointsStep1")
            End Get
        End Property

        Friend ReadOnly Property MoveSelectedPointsStep2() As String
            Get
                Return ResourceManager.GetString("MoveSelectedPointsStep2")
            End Get
        End Property

        Friend ReadOnly Property MoveStartStopToANewEndpoint() As String
            Get
                Return ResourceManager.GetString("MoveStartStopToANewEndpoint")
            End Get
        End Property

        Friend ReadOnly Property MoveStep1() As String
            Get
                Return ResourceManager.GetString("MoveStep1")
            End Get
        End Property

        Friend ReadOnly Property MovieSimulatorDialog() As String
            Get
                Return ResourceManager.GetString("MovieSimulatorDialog")
            End Get
        End Property

        Friend ReadOnly Property OffsetGraphicMode() As String
            Get
                Return ResourceManager.GetString("OffsetGraphicMode")
            End Get
        End Property

        Friend ReadOnly Property OrderByClicking1() As String
            Get
                Return ResourceManager.GetString("OrderByClicking1")
            End Get
        End Property

        Friend ReadOnly Property OrderByClicking2() As String
            Get
                Return ResourceManager.GetString("OrderByClicking2")
            End Get
        End Property

        Friend ReadOnly Property OutsideCurveColumnControlPoint() As String
            Get
                Return ResourceManager.GetString("OutsideCurveColumnControlPoint")
            End Get
        End Property

        Friend ReadOnly Property OutsideCurveColumnEndPoint() As String
            Get
                Return ResourceManager.GetString("OutsideCurveColumnEndPoint")
            End Get
        End Property

        Friend ReadOnly Property OutsideLineColumnEndPoint() As String
            Get
                Return ResourceManager.GetString("OutsideLineColumnEndPoint")
            End Get
        End Property

        Friend ReadOnly Property PanStep1() As String
            Get
                Return ResourceManager.GetString("PanStep1")
            End Get
        End Property

        Friend ReadOnly Property PanToClickStep1() As String
            Get
                Return ResourceManager.GetString("PanToClickStep1")
            End Get
        End Property

        Friend ReadOnly Property PasteAtClick() As String
            Get
                Return ResourceManager.GetString("PasteAtClick")
            End Get
        End Property

        Friend ReadOnly Property PasteStitchesAtClick() As String
            Get
                Return ResourceManager.GetString("PasteStitchesAtClick")
            End Get
        End Property

        Friend ReadOnly Property PickAColor() As String
            Get
                Return ResourceManager.GetString("PickAColor")
            End Get
        End Property

        Friend ReadOnly Property PuffStep1() As String
            Get
                Return ResourceManager.GetString("PuffStep1")
            End Get
        End Property

        Friend ReadOnly Property PurchasedLicensed() As String
            Get
                Return ResourceManager.GetString("PurchasedLicensed")
            End Get
        End Property

        Friend ReadOnly Property PurchasedUnlicensed() As String
            Get
                Return ResourceManager.GetString("PurchasedUnlicensed")
            End Get
        End Property

        Friend ReadOnly Property RemoveAnchor() As String
            Get
                Return ResourceManager.GetString("RemoveAnchor")
            End Get
        End Property

        Friend ReadOnly Property RemoveAnchorAllCurves() As String
            Get
                Return ResourceManager.GetString("RemoveAnchorAllCurves")
            End Get
        End Property

        Friend ReadOnly Property RemoveEndPath() As String
            Get
                Return ResourceManager.GetString("RemoveEndPath")
            End Get
        End Property

        Friend ReadOnly Property RemoveGraphicStep1() As String
            Get
                Return ResourceManager.GetString("RemoveGraphicStep1")
            End Get
        End Property

        Friend ReadOnly Property RemoveGraphicStep2() As String
            Get
                Return ResourceManager.GetString("RemoveGraphicStep2")
            End Get
        End Property

        Friend ReadOnly Property RemoveLineStep1() As String
            Get
                Return ResourceManager.GetString("RemoveLineStep1")
            End Get
        End Property

        Friend ReadOnly Property RemoveTangentAllCurves() As String
            Get
                Return ResourceManager.GetString("RemoveTangentAllCurves")
            End Get
        End Property

        Friend ReadOnly Property RemoveUnderlayStep1() As String
            Get
                Return ResourceManager.GetString("RemoveUnderlayStep1")
            End Get
        End Property

        Friend ReadOnly Property ReversePointOrder() As String
            Get
                Return ResourceManager.GetString("ReversePointOrder")
            End Get
        End Property

        Friend ReadOnly Property Rotate() As String
            Get
                Return ResourceManager.GetString("Rotate")
            End Get
        End Property

        Friend ReadOnly Property RotateSelectedPoints1() As String
            Get
                Return ResourceManager.GetString("RotateSelectedPoints1")
            End Get
        End Property

        Friend ReadOnly Property RotateSelectedPoints2() As String
            Get
                Return ResourceManager.GetString("RotateSelectedPoints2")
            End Get
        End Property

        Friend ReadOnly Property RotateSelectedPoints3() As String
            Get
                Return ResourceManager.GetString("RotateSelectedPoints3")
            End Get
        End Property

        Friend ReadOnly Property RotateSelectedPoints4() As String
            Get
                Return ResourceManager.GetString("RotateSelectedPoints4")
            End Get
        End Property

        Friend ReadOnly Property Scale() As String
            Get
                Return ResourceManager.GetString("Scale")
            End Get
        End Property

        Friend ReadOnly Property ScaleToImageFeature1() As String
            Get
                Return ResourceManager.GetString("ScaleToImageFeature1")
            End Get
        End Property

        Friend ReadOnly Property ScaleTwoPointStep1() As String
            Get
                Return ResourceManager.GetString("ScaleTwoPointStep1")
            End Get
        End Property

        Friend ReadOnly Property ScaleTwoPointStep2() As String
            Get
                Return ResourceManager.GetString("ScaleTwoPointStep2")
            End Get
        End Property

        Friend ReadOnly Property ScaleTwoPointStep3() As String
            Get
                Return ResourceManager.GetString("ScaleTwoPointStep3")
            End Get
        End Property

        Friend ReadOnly Property SectionStartingPath() As String
            Get
                Return ResourceManager.GetString("SectionStartingPath")
            End Get
        End Property

        Friend ReadOnly Property SelectOffsetPoint1() As String
            Get
                Return ResourceManager.GetString("SelectOffsetPoint1")
            End Get
        End Property

        Friend ReadOnly Property SelectStep1() As String
            Get
                Return ResourceManager.GetString("SelectStep1")
            End Get
        End Property

        Friend ReadOnly Property ShapeCreateStep1() As String
            Get
                Return ResourceManager.GetString("ShapeCreateStep1")
            End Get
        End Property

        Friend ReadOnly Property SortObjects1() As String
            Get
                Return ResourceManager.GetString("SortObjects1")
            End Get
        End Property

        Friend ReadOnly Property SortObjects2() As String
            Get
                Return ResourceManager.GetString("SortObjects2")
            End Get
        End Property

        Friend ReadOnly Property SpaceCurvesEquallyBoth() As String
            Get
                Return ResourceManager.GetString("SpaceCurvesEquallyBoth")
            End Get
        End Property

        Friend ReadOnly Property SpaceCurvesEquallyHorizontal() As String
            Get
                Return ResourceManager.GetString("SpaceCurvesEquallyHorizontal")
            End Get
        End Property

        Friend ReadOnly Property SpaceCurvesEquallyVerical() As String
            Get
                Return ResourceManager.GetString("SpaceCurvesEquallyVerical")
            End Get
        End Property

        Friend ReadOnly Property SpacePointsEquallyBothStep1() As String
            Get
                Return ResourceManager.GetString("SpacePointsEquallyBothStep1")
            End Get
        End Property

        Friend ReadOnly Property SpacePointsEquallyHorizontallyStep1() As String
            Get
                Return ResourceManager.GetString("SpacePointsEquallyHorizontallyStep1")
            End Get
        End Property

        Friend ReadOnly Property SpacePointsEquallyVerticallyStep1() As String
            Get
                Return ResourceManager.GetString("SpacePointsEquallyVerticallyStep1")
            End Get
        End Property

        Friend ReadOnly Property SplitCurvesAtNewPoint() As String
            Get
                Return ResourceManager.GetString("SplitCurvesAtNewPoint")
            End Get
        End Property

        Friend ReadOnly Property SplitCurvesPercentage() As String
            Get
                Return ResourceManager.GetString("SplitCurvesPercentage")
            End Get
        End Property

        Friend ReadOnly Property TextStep1() As String
            Get
                Return ResourceManager.GetString("TextStep1")
            End Get
        End Property

        Friend ReadOnly Property TransformGraphicMode() As String
            Get
                Return ResourceManager.GetString("TransformGraphicMode")
            End Get
        End Property

        Friend ReadOnly Property TrialExpired() As String
            Get
                Return ResourceManager.GetString("TrialExpired")
            End Get
        End Property

        Friend ReadOnly Property TrialLicensed() As String
            Get
                Return ResourceManager.GetString("TrialLicensed")
            End Get
        End Property

        Friend ReadOnly Property TrialUnlicensed() As String
            Get
                Return ResourceManager.GetString("TrialUnlicensed")
            End Get
        End Property

        Friend ReadOnly Property TurnCurveIntoLine1() As String
            Get
                Return ResourceManager.GetString("TurnCurveIntoLine1")
            End Get
        End Property

        Friend ReadOnly Property TurnCurveIntoLine2() As String
            Get
                Return ResourceManager.GetString("TurnCurveIntoLine2")
            End Get
        End Property

        Friend ReadOnly Property TurnLineIntoCurve1() As String
            Get
                Return ResourceManager.GetString("TurnLineIntoCurve1")
            End Get
        End Property

        Friend ReadOnly Property TurnLineIntoCurve2() As String
            Get
                Return ResourceManager.GetString("TurnLineIntoCurve2")
            End Get
        End Property

        Friend ReadOnly Property TurnSatinIntoAOutline() As String
            Get
                Return ResourceManager.GetString("TurnSatinIntoAOutline")
            End Get
        End Property

        Friend ReadOnly Property UnselectStep1() As String
            Get
                Return ResourceManager.GetString("UnselectStep1")
            End Get
        End Property

        Friend ReadOnly Property Updating() As String
            Get
                Return ResourceManager.GetString("Updating")
            End Get
        End Property

        Friend ReadOnly Property UpgradePastDate() As String
            Get
                Return ResourceManager.GetString("UpgradePastDate")
            End Get
        End Property

        Friend ReadOnly Property UsingPurchasedKeyOnTrialProcuct() As String
            Get
                Return ResourceManager.GetString("UsingPurchasedKeyOnTrialProcuct")
            End Get
        End Property

        Friend ReadOnly Property UsingTrialKeyOnReleasedProduct() As String
            Get
                Return ResourceManager.GetString("UsingTrialKeyOnReleasedProduct")
            End Get
        End Property

        Friend ReadOnly Property UsingTrialKeyOnUpgradeProduct() As String
            Get
                Return ResourceManager.GetString("UsingTrialKeyOnUpgradeProduct")
            End Get
        End Property

        Friend ReadOnly Property WindowSelectArea1() As String
            Get
                Return ResourceManager.GetString("WindowSelectArea1")
            End Get
        End Property

        Friend ReadOnly Property ZoomToArea1() As String
            Get
                Return ResourceManager.GetString("ZoomToArea1")
            End Get
        End Property
    End Module
End Namespace
