Partial Class TopForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents QuickEditBoxAllSelectedMenu As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator39 As ToolStripSeparator
    Friend WithEvents ClipGraphicInsideButton As ToolStripButton
    Friend WithEvents ClipGraphicOutsideButton As ToolStripButton
    Friend WithEvents PickAPointOnCurveButton As ToolStripButton
    Friend WithEvents QuickEditBoxAllSelectedButton As ToolStripButton
    Friend WithEvents QuickEditBoxButton As ToolStripButton
    Friend WithEvents SnapOnOffButton As ToolStripButton
    Friend WithEvents SnapToMarkerQuickButton As ToolStripButton
    Friend WithEvents ToolStripSeparator40 As ToolStripSeparator
    Friend WithEvents DeleteLineCurveButton As ToolStripButton
    Friend WithEvents CreateCircularPatternFromSelectedObjectButton As ToolStripButton
    Friend WithEvents CreateLinearPatternFromSelectedObjectButton As ToolStripButton
    Friend WithEvents RenderImageButton As ToolStripButton
    Friend WithEvents AddLineBeforeButton As ToolStripButton
    Friend WithEvents AddLineAfterButton As ToolStripButton
    Friend WithEvents WindowsMenu As ToolStripMenuItem
    Friend WithEvents NewWindowMenu As ToolStripMenuItem
    Friend WithEvents CascadeMenu As ToolStripMenuItem
    Friend WithEvents TileVerticalMenu As ToolStripMenuItem
    Friend WithEvents TileHorizontalMenu As ToolStripMenuItem
    Friend WithEvents CloseAllMenu As ToolStripMenuItem
    Friend WithEvents ArrangeIconsMenu As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator41 As ToolStripSeparator
    Friend WithEvents StitchDistanceIndicatorMenu As ToolStripMenuItem
    Friend WithEvents SVGScalableVectorGraphicsMenu As ToolStripMenuItem
    Friend WithEvents ChooseFillStitchPatternMenu As ToolStripMenuItem
    Friend WithEvents ChooseFillStitchPatternButton As ToolStripButton
    Friend WithEvents EditFillOrderButton As ToolStripButton
    Friend WithEvents EditFillOrderMenu As ToolStripMenuItem
    Friend WithEvents AddFillObjectShapeCurveMenu As ToolStripMenuItem
    Friend WithEvents PathSizeStatusBar As ToolStripStatusLabel
    Friend WithEvents ExtractCurveSegmentsButton As ToolStripButton
    Friend WithEvents FillShapeCurveDropDownButton As ToolStripDropDownButton
    Friend WithEvents FillShapeCurveAllLinesMenu As ToolStripMenuItem
    Friend WithEvents FillShapeCurveCurvesLeftRightLineTopBottomMenu As ToolStripMenuItem
    Friend WithEvents FillShapeCurveLinesLeftRightCurvesTopBottomMenu As ToolStripMenuItem
    Friend WithEvents FillShapeCurveAllCurvesMenu As ToolStripMenuItem
    Friend WithEvents AddFillShapeCurveMenu As ToolStripMenuItem
    Friend WithEvents TestToolStripMenuItem As ToolStripMenuItem
End Class
