Partial Class TopForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents FillTopStichesMenu As ToolStripMenuItem
    Friend WithEvents AddEndPathMenu As ToolStripMenuItem
    Friend WithEvents RemoveEndPathMenu As ToolStripMenuItem
    Friend WithEvents SetLettersToAutoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MakeItALetterToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ColorsTableLayoutPanel As TableLayoutPanel
    Friend WithEvents ScaleLettersMenu As ToolStripMenuItem
    Friend WithEvents FirstToolStrip As ToolStrip
    Friend WithEvents NudgeLeftButton As ToolStripButton
    Friend WithEvents NudgeRightButton As ToolStripButton
    Friend WithEvents NudgeUpButton As ToolStripButton
    Friend WithEvents NudgeDownButton As ToolStripButton
    Friend WithEvents DeleteLastPointButton As ToolStripButton
    Friend WithEvents OKContinueButton As ToolStripButton
    Friend WithEvents OKButton As ToolStripButton
    Friend WithEvents SelectThenEditButton As ToolStripButton
    Friend WithEvents AddTangentMenu As ToolStripMenuItem
    Friend WithEvents RemoveTangentMenu As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator22 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator23 As ToolStripSeparator
    Friend WithEvents EditPointsQuickButton As ToolStripButton
    Friend WithEvents TableRightMouseButton As ToolStripButton
    Friend WithEvents AddEmbossMenu As ToolStripMenuItem
    Friend WithEvents InspectLettersToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CheckMissingStartPathsAllMenu As ToolStripMenuItem
    Friend WithEvents ReverserPointOrderButton As ToolStripButton
    Friend WithEvents ToolStripButton3 As ToolStripButton
    Friend WithEvents DuplicateAndMakeSatinButton As ToolStripButton
    Friend WithEvents DuplicateAndMakeSingleButton As ToolStripButton
    Friend WithEvents ToolStripSeparator24 As ToolStripSeparator
    Friend WithEvents SplitCurvesButton As ToolStripButton
    Friend WithEvents JoinCurvesButton As ToolStripButton
    Friend WithEvents DuplicateButton As ToolStripButton
    Friend WithEvents DuplicateMenu As ToolStripMenuItem
    Friend WithEvents SwapInsideAndOutsideSatinButton As ToolStripButton
    Friend WithEvents RotateUsingTwoPointsButton As ToolStripButton
    Friend WithEvents ScaleUsingTwoPointsButton As ToolStripButton
    Friend WithEvents SelectThenScaleButton As ToolStripButton
    Friend WithEvents SelectThenRotateButton As ToolStripButton
    Friend WithEvents SelectThenMoveButton As ToolStripButton
    Friend WithEvents CopyLettersObjectsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MoveSelectedPointsMenu As ToolStripMenuItem
End Class
