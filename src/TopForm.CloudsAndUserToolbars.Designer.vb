Partial Class TopForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents AngleSolveButton As ToolStripButton
    Friend WithEvents AlignPointToGridInXMenu As ToolStripMenuItem
    Friend WithEvents AlignPointToGridInYMenu As ToolStripMenuItem
    Friend WithEvents AlignCurveToGridXMenu As ToolStripMenuItem
    Friend WithEvents AlignCurveToGridYMenu As ToolStripMenuItem
    Friend WithEvents SaveLetterCustomerButton As ToolStripButton
    Friend WithEvents EditLetterButtonCustomer As ToolStripButton
    Friend WithEvents SetSaveOptionsFileMenu As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator52 As ToolStripSeparator
    Friend WithEvents AddFillUnderlayButton As ToolStripButton
    Friend WithEvents FillTopStitchesAndUnderlayButton As ToolStripButton
    Friend WithEvents AddFillUnderlayMenu As ToolStripMenuItem
    Friend WithEvents FillTopStitchesAndUnderlayMenu As ToolStripMenuItem
    Friend WithEvents ColorPickerButton As ToolStripButton
    Friend WithEvents LetteringSetInPESFormatMenu As ToolStripMenuItem
    Friend WithEvents ScaleToImageFeatureButton As ToolStripMenuItem
    Friend WithEvents OpenRecentMenu As ToolStripMenuItem
    Friend WithEvents DeletePointsInsideMenu As ToolStripMenuItem
    Friend WithEvents DeletePointsOutsideMenu As ToolStripMenuItem
    Friend WithEvents CloudsMenu As ToolStripMenuItem
    Friend WithEvents CreatingCloud1 As ToolStripMenuItem
    Friend WithEvents CreatingCloud2 As ToolStripMenuItem
    Friend WithEvents CreatingCloud3 As ToolStripMenuItem
    Friend WithEvents CreatingCloud4 As ToolStripMenuItem
    Friend WithEvents CreatingCloud5 As ToolStripMenuItem
    Friend WithEvents CreatingCloud6 As ToolStripMenuItem
    Friend WithEvents CreatingCloud7 As ToolStripMenuItem
    Friend WithEvents CreatingCloud8 As ToolStripMenuItem
    Friend WithEvents CreatingCloud9 As ToolStripMenuItem
    Friend WithEvents UserDefinedShapesMenu As ToolStripDropDownButton
    Friend WithEvents AddObjectToSpecialShapesMenu As ToolStripMenuItem
    Friend WithEvents UserDefinedShapesMenuSeparator1 As ToolStripSeparator
    Friend WithEvents MangeSpecialShapesMenu As ToolStripMenuItem
    Friend WithEvents ActivateHelpVideoButton As ToolStripButton
    Friend WithEvents UsersToolStrip1 As ToolStrip
    Friend WithEvents FourthToolbarToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents UsersToolbarToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AddItemToUserToolbar1Button As ToolStripButton
    Friend WithEvents RemoveItemFromUserToolbar1Button As ToolStripButton
    Friend WithEvents UserToolbar1Seperator As ToolStripSeparator
    Friend WithEvents FillPathHandlesMenuItem As ToolStripMenuItem
    Friend WithEvents UsersToolStrip2 As ToolStrip
End Class
