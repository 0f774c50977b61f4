Imports System.Drawing.Text
Imports System.Security.Permissions
Imports System.Windows.Forms.DataVisualization.Charting
Imports Microsoft.VisualBasic

Partial Class TopForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents OKContinueIcon As ToolStripMenuItem
    Friend WithEvents DeletePointIcon As ToolStripMenuItem
    Friend WithEvents SavedIcon As ToolStripMenuItem
    Friend WithEvents NotSavedIcon As ToolStripMenuItem
    Friend WithEvents ShowStitchesIcon As ToolStripMenuItem
    Friend WithEvents SnapToMarkerOnIcon As ToolStripMenuItem
    Friend WithEvents SnapToMarkerOffIcon As ToolStripMenuItem
    Friend WithEvents SkewXYByAmountBelowMenu As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator42 As ToolStripSeparator
    Friend WithEvents PuffCapButton As ToolStripButton
    Friend WithEvents PuffCapCurvedButton As ToolStripButton
    Friend WithEvents PuffCapTransitionButton As ToolStripButton
    Friend WithEvents AddShapeCurveMenu As ToolStripMenuItem
    Friend WithEvents AddIntersectionMenu As ToolStripMenuItem
    Friend WithEvents IntersectionButton As ToolStripButton
    Friend WithEvents AddSatinShapeCurveButton As ToolStripButton
    Friend WithEvents RemoveGraphicButton As ToolStripButton
    Friend WithEvents ToolStripSeparator15 As ToolStripSeparator
    Friend WithEvents AddStitchesToLongLineNormalButton As ToolStripButton
    Friend WithEvents AddStitchesToLongLineRandomButton As ToolStripButton
    Friend WithEvents AddStitchesToLongLineNumberSplitsButton As ToolStripButton
    Friend WithEvents AddStitchesToLongLineFillPatternButton As ToolStripButton
    Friend WithEvents AddStitchesToLongLineFillPatternWithGuideCurveButton As ToolStripButton
    Friend WithEvents AddStitchesToLongLineEmbossesButton As ToolStripButton
    Friend WithEvents ToolStripSeparator43 As ToolStripSeparator
    Friend WithEvents SetToDefaultsButton As ToolStripButton
    Friend WithEvents InkTheScreenMenu As ToolStripMenuItem
    Friend WithEvents FifthToolStrip As ToolStrip
    Friend WithEvents EditLetterButton As ToolStripButton
    Friend WithEvents SaveLetterButton As ToolStripButton
    Friend WithEvents ToolStripSeparator48 As ToolStripSeparator
    Friend WithEvents RunningStitchLetterButton As ToolStripButton
    Friend WithEvents ToolStripSeparator49 As ToolStripSeparator
    Friend WithEvents FillUnderLetterButton As ToolStripButton
    Friend WithEvents FillTopLetterButton As ToolStripButton
    Friend WithEvents ToolStripSeparator50 As ToolStripSeparator
    Friend WithEvents EdgeUnderLetterButton As ToolStripButton
    Friend WithEvents EdgeTopLetterButton As ToolStripButton
    Friend WithEvents StepByStepTrainingMenu As ToolStripMenuItem
    Friend WithEvents AddAnchorButton As ToolStripButton
    Friend WithEvents PanLeftButton As ToolStripButton
    Friend WithEvents PanRightButton As ToolStripButton
    Friend WithEvents PanUpButton As ToolStripButton
    Friend WithEvents PanDownButton As ToolStripButton
    Friend WithEvents ToolStripSeparator51 As ToolStripSeparator
    Friend WithEvents RotateSelectedPointsMenu As ToolStripMenuItem
End Class
