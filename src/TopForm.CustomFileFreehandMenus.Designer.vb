Partial Class TopForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents LineColumnButton As ToolStripButton
    Friend WithEvents CurveColumnButton As ToolStripButton
    Friend WithEvents InstallLetteringAndPatternFilesMenu As ToolStripMenuItem
    Friend WithEvents AboutOriginToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator20 As ToolStripSeparator
    Friend WithEvents AddLineAfterMenu As ToolStripMenuItem
    Friend WithEvents AddCurveAfterMenu As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator21 As ToolStripSeparator
    Friend WithEvents RotateUsingTwoPointsMenu As ToolStripMenuItem
    Friend WithEvents FacebookPageMenu As ToolStripMenuItem
    Friend WithEvents TwitterMenu As ToolStripMenuItem
    Friend WithEvents StoreMenu As ToolStripMenuItem
    Friend WithEvents CleanLettersOfMultipleChildObjectsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SwapInsideOutsideSatinLinesMenu As ToolStripMenuItem
    Friend WithEvents RulerMenu As ToolStripMenuItem
    Friend WithEvents AlignPointToGridInXYMenu As ToolStripMenuItem
    Friend WithEvents OpenCustomFilesMenu As ToolStripMenuItem
    Friend WithEvents OpenEdgePatternMenu As ToolStripMenuItem
    Friend WithEvents OpenFillGradientMenu As ToolStripMenuItem
    Friend WithEvents SaveCustomFilesAsMenu As ToolStripMenuItem
    Friend WithEvents SaveAsEdgePatternMenu As ToolStripMenuItem
    Friend WithEvents SaveAsFillGradientMenu As ToolStripMenuItem
    Friend WithEvents OpenFillPatternMenu As ToolStripMenuItem
    Friend WithEvents OpenStitchPatternMenu As ToolStripMenuItem
    Friend WithEvents SaveAsFillPatternMenu As ToolStripMenuItem
    Friend WithEvents SaveAsStitchPatternMenu As ToolStripMenuItem
    Friend WithEvents ThreeDButton As ToolStripButton
    Friend WithEvents SnapToStitchMarkerMenu As ToolStripMenuItem
    Friend WithEvents MazeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents FreeHandDropDownButton As ToolStripDropDownButton
    Friend WithEvents FreeHandByLengthMenu As ToolStripMenuItem
    Friend WithEvents FreeHandByTimeMenu As ToolStripMenuItem
    Friend WithEvents FreehandLengthTextBox As ToolStripTextBox
    Friend WithEvents FreehandStitchesByMinuteTextBox As ToolStripTextBox
    Friend WithEvents ZigZagByStitchesPerMinuteFixedWidthMenu As ToolStripMenuItem
    Friend WithEvents CheckLettersButton As ToolStripMenuItem
    Friend WithEvents ZigZagByStitchesPerMinuteVariableWidthMenu As ToolStripMenuItem
    Friend WithEvents TripleStitchesMenu As ToolStripMenuItem
    Friend WithEvents SingleStitchesMenu As ToolStripMenuItem
    Friend WithEvents QuickDropDownButton As ToolStripDropDownButton
    Friend WithEvents FillUnderlayMenu As ToolStripMenuItem
End Class
