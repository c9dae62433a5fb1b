Namespace QuadaFen
Partial Class TopForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents PanMenu As ToolStripButton
    Friend WithEvents UnselectAllMenu As ToolStripMenuItem
    Friend WithEvents MakePointsHorizontalMenu As ToolStripMenuItem
    Friend WithEvents MakePointsVerticalMenu As ToolStripMenuItem
    Friend WithEvents SpaceSelectedPointsMenu As ToolStripMenuItem
    Friend WithEvents SpaceAllPointsMenu As ToolStripMenuItem
    Friend WithEvents SpaceSelectedPointsVerticalMenu As ToolStripMenuItem
    Friend WithEvents SpaceSelectPointsHorizontalMenu As ToolStripMenuItem
    Friend WithEvents SpaceSelectedPointsBothMenu As ToolStripMenuItem
    Friend WithEvents SpaceAllPointsVerticalMenu As ToolStripMenuItem
    Friend WithEvents SpaceAllPointsHorizontalMenu As ToolStripMenuItem
    Friend WithEvents SpaceAllPointsBothMenu As ToolStripMenuItem
    Friend WithEvents UnSelectAllMenuItem As ToolStripButton
    Friend WithEvents SelectAllMenuItem As ToolStripButton
    Friend WithEvents ToolStripSeparator13 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator12 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator14 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator11 As ToolStripSeparator
    Friend WithEvents AlignPointXYMenu As ToolStripMenuItem
    Friend WithEvents GroupMenu As ToolStripButton
    Friend WithEvents UnGroupMenu As ToolStripButton
    Friend WithEvents HoopMainMenu As ToolStripDropDownButton
    Friend WithEvents SetHoopMenu As ToolStripMenuItem
    Friend WithEvents SnapToHoopMenu As ToolStripMenuItem
    Friend WithEvents AlignCurveToGridMenu As ToolStripMenuItem
    Friend WithEvents StichPointsMenu As ToolStripMenuItem
    Friend WithEvents PasteAtSameLocationMenuItem As ToolStripMenuItem
    Friend WithEvents PasteAtMouseClickMenuItem As ToolStripMenuItem
    Friend WithEvents AddHoleToolStripMenu As ToolStripMenuItem
    Friend WithEvents RemoveHoleToolStripMenu As ToolStripMenuItem
    Friend WithEvents AddEnpointToCurveMenu As ToolStripMenuItem
    Friend WithEvents TurnLineBeforeIntoCurveToolStripMenu As ToolStripMenuItem
    Friend WithEvents TurnCurveBeforeIntoLineToolStripMenu As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator15 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator16 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator17 As ToolStripSeparator
    Friend WithEvents SpaceCurvesEquallyMenu As ToolStripMenuItem
    Friend WithEvents SpaceCurveEquallyVerticalMenu As ToolStripMenuItem
    Friend WithEvents SpaceCurveEquallyHorizontalMenu As ToolStripMenuItem
    Friend WithEvents SpaceCurveEquallyBothMenu As ToolStripMenuItem
    Friend WithEvents CreateLinearPatternFromSelectedObject As ToolStripMenuItem
    Friend WithEvents CreateCircularPatternFromSelectedObjectMenu As ToolStripMenuItem
    Friend WithEvents PanToCenterMenu As ToolStripButton
    Friend WithEvents AddUnderlayOrStartPathMenu As ToolStripMenuItem
End Class
End Namespace
