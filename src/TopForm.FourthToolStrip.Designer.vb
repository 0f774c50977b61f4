Partial Class TopForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents MakeTangentWithoutAddingTangentMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnterLicenseKeyMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator44 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator45 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator46 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ZoomAllButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents MirrorCurveInXDynamicallyMenu As ToolStripMenuItem
    Friend WithEvents MirrorCurveInYDynamicallyMenu As ToolStripMenuItem
    Friend WithEvents MirrorCurveInXYDynamicallyMenu As ToolStripMenuItem
    Friend WithEvents FourthToolStrip As ToolStrip
    Friend WithEvents MakeObjectButton As ToolStripButton
    Friend WithEvents ExplodeObjectButton As ToolStripButton
    Friend WithEvents EditObjectButton As ToolStripButton
    Friend WithEvents SaveObjectChangesButton As ToolStripButton
    Friend WithEvents UpdateObjectsButton As ToolStripButton
    Friend WithEvents SaveObjectToFileButton As ToolStripButton
    Friend WithEvents InsertObjectFromFileButton As ToolStripButton
    Friend WithEvents EnvelopeLetteringButton As ToolStripButton
    Friend WithEvents EnvelopeLetteringMenu As ToolStripMenuItem
    Friend WithEvents UnhideEveryoneMenu As ToolStripMenuItem
    Friend WithEvents DSTCenterAllHoopsMenu As ToolStripMenuItem
    Friend WithEvents JoinCurvesMenu As ToolStripMenuItem
    Friend WithEvents OffsetCurveMenu As ToolStripMenuItem
    Friend WithEvents SplitCurvesMenu As ToolStripMenuItem
    Friend WithEvents SplitCurvesAtNewEndPointMenu As ToolStripMenuItem
    Friend WithEvents TurnCurveIntoLineMenu As ToolStripMenuItem
    Friend WithEvents TurnLineIntoCurveMenu As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator47 As ToolStripSeparator
    Friend WithEvents ExtractCurveSegmentsMenu As ToolStripMenuItem
    Friend WithEvents CreateOutlineFromSatinMenu As ToolStripMenuItem
    Friend WithEvents EnvelopeTransformationMenu As ToolStripMenuItem
    Friend WithEvents TransformMenu As ToolStripMenuItem
    Friend WithEvents ClipGraphicOutsideMenu As ToolStripMenuItem
    Friend WithEvents ClipGraphicInsideMenu As ToolStripMenuItem
    Friend WithEvents AddEquallySpacedEndpointsMenu As ToolStripMenuItem
    Friend WithEvents AddEndPointsNumberTextBox As ToolStripTextBox
    Friend WithEvents ScaleThisAmountYTextBox As ToolStripTextBox
    Friend WithEvents DropDownButton2 As ToolStripDropDownButton


    Friend WithEvents HideStitchesIcon As ToolStripMenuItem

    Friend WithEvents SnapOnIcon As ToolStripMenuItem

    Friend WithEvents OKIcon As ToolStripMenuItem

    Friend WithEvents ContinueIcon As ToolStripMenuItem

    Friend WithEvents SnapOffIcon As ToolStripMenuItem
End Class
