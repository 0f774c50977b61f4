Partial Class TopForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents TackdownButton As ToolStripButton
    Friend WithEvents TopStitchesButton As ToolStripButton
    Friend WithEvents ToolStripSeparator30 As ToolStripSeparator
    Friend WithEvents DuplicateAndMakePlacementButton As ToolStripButton
    Friend WithEvents DuplicateAndMakeCutlineButton As ToolStripButton
    Friend WithEvents DuplicateAndMakeTackdownButton As ToolStripButton
    Friend WithEvents ToolStripSeparator31 As ToolStripSeparator
    Friend WithEvents SecondToolbarMenu As ToolStripMenuItem
    Friend WithEvents ShowOrHideStitchesButton As ToolStripButton
    Friend WithEvents InverseSelectButton As ToolStripButton
    Friend WithEvents OffsetCurveButton As ToolStripButton
    Friend WithEvents AddHoleButton As ToolStripButton
    Friend WithEvents AddUnionButton As ToolStripButton
    Friend WithEvents DeleteEndPointButton As ToolStripButton
    Friend WithEvents ToolStripSeparator32 As ToolStripSeparator
    Friend WithEvents GridLinesButton As ToolStripButton
    Friend WithEvents MoveToXOriginButton As ToolStripButton
    Friend WithEvents MoveToYOriginButton As ToolStripButton
    Friend WithEvents MoveToCenterButton As ToolStripButton
    Friend WithEvents TurnIntoAppliqueButton As ToolStripButton
    Friend WithEvents AlignPointXYButton As ToolStripButton
    Friend WithEvents AddEmbossButton As ToolStripButton
    Friend WithEvents LockEveryItemToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator33 As ToolStripSeparator
    Friend WithEvents ResetToFactorySettingsMenu As ToolStripMenuItem
    Friend WithEvents MotifFillMenu As ToolStripMenuItem
    Friend WithEvents PredrawnGraphicDropDownButton As ToolStripDropDownButton
    Friend WithEvents CreatingCircle As ToolStripMenuItem
    Friend WithEvents CreatingPolygon As ToolStripMenuItem
    Friend WithEvents CreatingStar As ToolStripMenuItem
    Friend WithEvents NumberPointsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PolygonStarSpiralNumberOfPoints As ToolStripMenuItem
    Friend WithEvents NumberOfPointsTextbox As ToolStripTextBox
    Friend WithEvents StarInnerPointScale As ToolStripMenuItem
    Friend WithEvents InnerDiameterRatioTextBox As ToolStripTextBox
    Friend WithEvents CreatingSpiral As ToolStripMenuItem
    Friend WithEvents CreatingHeart As ToolStripMenuItem
    Friend WithEvents ScaleThisAmountXTextBox As ToolStripTextBox
    Friend WithEvents ScaleThisAmountAboutCenterMenu As ToolStripMenuItem
    Friend WithEvents ScaleThisAmountAboutOriginMenu As ToolStripMenuItem
    Friend WithEvents RotateAngleTextBox As ToolStripTextBox
End Class
