Partial Class TopForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Friend WithEvents LargeButtonSizeMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolZoomList As System.Windows.Forms.ImageList
    Friend WithEvents TraceImageButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents MoveXToCenterButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents MoveYToCenterButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ActivateCornerButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ExportLetteringSetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ThirdToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents RunningStitchButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents AutomaticSatinButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ManualSatinButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents FillUnderlayButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents FillTopStichesButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents LetteringButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents StitchPatternButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents MotifFillButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator37 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CapDropDownButton As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ThirdToolbarMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator38 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FreeHandCurvesMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FreehandCurvesDistanceTextBox As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents TurnOffSelectHideMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UndosOffMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents LineSatinsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LineSatinsButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents JoinAfterMirrorMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZoomToFitButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents MoveSelectedChildMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ScaleSelectedChildMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RotateSelectedChildMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CreateOutlineFromSatinButton As ToolStripButton
    Friend WithEvents PanToClickButton As ToolStripButton
    Friend WithEvents ZoomToAreaButton As ToolStripButton
    Friend WithEvents PasteStitchesToMotifFillMenu As ToolStripMenuItem
    Friend WithEvents RemoveTangetOnAllCurvesMenu As ToolStripMenuItem
    Friend WithEvents AddAnchorToAllEndpointsMenu As ToolStripMenuItem
    Friend WithEvents RemoveAnchorsOnAllEndpointsMenu As ToolStripMenuItem
    Friend WithEvents WindowSelectButton As ToolStripButton
    Friend WithEvents DeleteLineCurveMenu As ToolStripMenuItem
    Friend WithEvents ManualMenu As ToolStripMenuItem
    Friend WithEvents MoveToXOriginRightButton As ToolStripButton

#End Region

End Class
