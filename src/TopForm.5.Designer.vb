Namespace QuadaFen
Partial Class TopForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents AddLockToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetAddStichesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SwapInsideOutsideSatinLineMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RulerMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AlignPointToGridMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetEndOffsetToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenFilpatFilgrdFilesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenEdgePatternMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenFillGradientMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAsEdgpatFilgrdFilesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAsEdgePatternMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAsFillGradientMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenFillPatternMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenStitchPatternMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAsFillPatternMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAsStitchPatternMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ThreeDButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SnapToStitchMarkerMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MazeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripDropDownButton1 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents FreeHandByLengthMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FreeHandByTimeMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FreehandLengthText As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents FreehandStitchesByMinuteText As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ZigZagByStitchesPerMinuteFixedWidthMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckLettersMenuButton As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZigZagByStitchesPerMinuteVariableWidthMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OKContinueIconMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UnhideEveryoneToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TripleStitchesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SingleStitchesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents QuickMenuDownButton As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents FillUnderlayToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FillTopStichesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddEndPathMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveEndPathMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetLettersToAutoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MakeItALetterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ForceUpdateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
End Class
End Namespace
