Namespace QuadaFen
Partial Class TopForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents ScaleLettersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabletToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents DeletePointIconMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PanLeftButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents PanRightButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents PanUpButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents PanDownButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DeleteLastPointButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents OKContinueButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents OKButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SelectThenEditMenu As System.Windows.Forms.ToolStripButton
    Friend WithEvents MakeTangentMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveTangentMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator22 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator23 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ShowOrHideStitchesMenu As System.Windows.Forms.ToolStripButton
    Friend WithEvents ShowStitchesMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HideStitchesMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditPointsQuickMenu As System.Windows.Forms.ToolStripButton
    Friend WithEvents SnapOnOffMenu As System.Windows.Forms.ToolStripButton
    Friend WithEvents SnapToMarkerOnMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SnapToMarkerOffMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SnapToMarkerQuickMenu As System.Windows.Forms.ToolStripButton
    Friend WithEvents TableRightMouseButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents AddEmbossToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveEmbossToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InspectLettersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckMissingStartPathsAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReverserPointOrderTabletMenu As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents DuplicateAndMakeSatinMenu As System.Windows.Forms.ToolStripButton
    Friend WithEvents DuplicateAndMakeSingleMenu As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator24 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SplitCurvesTabletButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents JoinCurvesTabletButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DuplicateTabletMenu As System.Windows.Forms.ToolStripButton
    Friend WithEvents DuplicateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SwapInsideAndOutsideSatinMenu As System.Windows.Forms.ToolStripButton
    Friend WithEvents RotateUsingTwoPointsTabletButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ScaleUsingTwoPointsTabletButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SelectThenScaleMenu As System.Windows.Forms.ToolStripButton
    Friend WithEvents SelectThenRotateMenu As System.Windows.Forms.ToolStripButton
    Friend WithEvents SelectThenMoveMenu As System.Windows.Forms.ToolStripButton
    Friend WithEvents CopyLettersObjectsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
