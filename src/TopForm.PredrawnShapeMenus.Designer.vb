Partial Class TopForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents RotateByAmountAboveMenu As ToolStripMenuItem
    Friend WithEvents CreatingQuatrefoil As ToolStripMenuItem
    Friend WithEvents CreatingTulip As ToolStripMenuItem
    Friend WithEvents CreatingTearDrop As ToolStripMenuItem
    Friend WithEvents WidthScaleToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents WidthScaleTextBox As ToolStripTextBox
    Friend WithEvents CreatingPaisleyL As ToolStripMenuItem
    Friend WithEvents CreatingPaisleyR As ToolStripMenuItem
    Friend WithEvents CreatingOval As ToolStripMenuItem
    Friend WithEvents CreatingDaisy As ToolStripMenuItem
    Friend WithEvents EndpointControlPointSelection As ToolStripComboBox
    Friend WithEvents ToolStripSeparator34 As ToolStripSeparator
    Friend WithEvents ObjectSecondaryPointScaleToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ObjectSecondaryPointScaleTextbox As ToolStripTextBox
    Friend WithEvents CreatingCurveyShield As ToolStripMenuItem
    Friend WithEvents CreatingPointedShield As ToolStripMenuItem
    Friend WithEvents CreatingFrame As ToolStripMenuItem
    Friend WithEvents CreatingKiteUsingLines As ToolStripMenuItem
    Friend WithEvents CreatingKiteUsingCurves As ToolStripMenuItem
    Friend WithEvents AddEndPointsRatioTextBox As ToolStripTextBox
    Friend WithEvents AddEndPointBasedOnRatioBelowMenu As ToolStripMenuItem
    Friend WithEvents AddEndpointByChoosingAPointAlongTheCurveMenu As ToolStripMenuItem
    Friend WithEvents CreatingHypotrochoid As ToolStripMenuItem
    Friend WithEvents AddAnchorMenu As ToolStripMenuItem
    Friend WithEvents RemoveAnchorMenu As ToolStripMenuItem
    Friend WithEvents TurnOffStitchesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SetCurveSmoothnessToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator35 As ToolStripSeparator
    Friend WithEvents CurveThroughPointsButton As ToolStripButton
    Friend WithEvents CurvedColumnThroughPointsButton As ToolStripButton
    Friend WithEvents AddTangetToAllCurvesMenu As ToolStripMenuItem
    Friend WithEvents MoveStartStopToANewEndpointMenu As ToolStripMenuItem
    Friend WithEvents CreatingClover As ToolStripMenuItem
    Friend WithEvents AddObjectMenu As ToolStripMenuItem
    Friend WithEvents AddObjectButton As ToolStripButton
    Friend WithEvents OpenArchivedFileMenu As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator36 As ToolStripSeparator
    Friend WithEvents PointEditorMenu As ToolStripMenuItem
    Friend WithEvents ButtonSizeMenu As ToolStripMenuItem
    Friend WithEvents NormalButtonSizeMenu As ToolStripMenuItem
    Friend WithEvents MediumButtonSizeMenu As ToolStripMenuItem
End Class
