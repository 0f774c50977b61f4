Partial Class TopForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents MoveButton As ToolStripButton
    Friend WithEvents ExportFileMenu As ToolStripMenuItem
    Friend WithEvents ShowHideDropDownButton As ToolStripDropDownButton
    Friend WithEvents StitchLinesMenu As ToolStripMenuItem
    Friend WithEvents PathPointsMenu As ToolStripMenuItem
    Friend WithEvents CurveHandlesMenu As ToolStripMenuItem
    Friend WithEvents CurveOperationsDropDownMenu As ToolStripDropDownButton
    Friend WithEvents MirrorCurveInXAboutAPointMenu As ToolStripMenuItem
    Friend WithEvents MirrorCurveInYAboutAPointMenu As ToolStripMenuItem
    Friend WithEvents PointsOperationsDropDownMenu As ToolStripDropDownButton
    Friend WithEvents EditPointsMenu As ToolStripMenuItem
    Friend WithEvents AlignPointXMenu As ToolStripMenuItem
    Friend WithEvents AlignPointYMenu As ToolStripMenuItem
    Friend WithEvents ReversePointOrderMenu As ToolStripMenuItem
    Friend WithEvents ConstructionLinesMenu As ToolStripMenuItem
    Friend WithEvents AlignCurvesXMenu As ToolStripMenuItem
    Friend WithEvents AlignCurvesYMenu As ToolStripMenuItem
    Friend WithEvents Rotate90Menu As ToolStripMenuItem
    Friend WithEvents Rotate180Menu As ToolStripMenuItem
    Friend WithEvents Rotate270Menu As ToolStripMenuItem
    Friend WithEvents MirrorPointInXMenu As ToolStripMenuItem
    Friend WithEvents MirrorPointInYMenu As ToolStripMenuItem
    Friend WithEvents AlignCurvesXYMenu As ToolStripMenuItem
    Friend WithEvents GridLinesMenu As ToolStripMenuItem
    Friend WithEvents PasteStichesToStichPatternMenu As ToolStripMenuItem
    Friend WithEvents CopyStichesMenu As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As ToolStripSeparator
    Friend WithEvents TextButton As ToolStripButton
    Friend WithEvents ImageButton As ToolStripButton
    Friend WithEvents PanButton As ToolStripButton
    Friend WithEvents UnselectAllMenu As ToolStripMenuItem
    Friend WithEvents MakePointsHorizontalMenu As ToolStripMenuItem
    Friend WithEvents MakePointsVerticalMenu As ToolStripMenuItem
    Friend WithEvents SpaceSelectedPointsEquallyMenu As ToolStripMenuItem
    Friend WithEvents SpaceAllPointsEquallyMenu As ToolStripMenuItem
    Friend WithEvents SpaceSelectedPointsVerticalMenu As ToolStripMenuItem
    Friend WithEvents SpaceSelectPointsHorizontalMenu As ToolStripMenuItem
    Friend WithEvents SpaceSelectedPointsBothMenu As ToolStripMenuItem
    Friend WithEvents SpaceAllPointsVerticalMenu As ToolStripMenuItem
    Friend WithEvents SpaceAllPointsHorizontalMenu As ToolStripMenuItem
    Friend WithEvents SpaceAllPointsBothMenu As ToolStripMenuItem
    Friend WithEvents UnSelectAllButton As ToolStripButton
    Friend WithEvents SelectAllButton As ToolStripButton
End Class
