Namespace QuadaFen
Partial Class TopForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents MoveSelectedPixelsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ScaleThisAmountMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ScaleThisAmountTextBox As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents AboutCenterClickHereWhenDoneMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutOriginClickHereWhenReadyMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ScaleUsingTwoPointsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator25 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator26 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator27 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents QuickEditBoxMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator28 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents GraphicIDsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator29 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PickAPointOnCurveTabletMenu As System.Windows.Forms.ToolStripButton
    Friend WithEvents CircleMenu As System.Windows.Forms.ToolStripButton
    Friend WithEvents DSTMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PESMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportFilePESMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportFileSVGMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportFilePECMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportFileUSBEXPMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MelcoEXPMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportFileJEFJanomeMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents QuadaFenFacebookGroupMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EXPVikingPfaffMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents QuickEditBoxTabletMenu As System.Windows.Forms.ToolStripButton
    Friend WithEvents KeyboardKeyMenu As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents CtrlTabletMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Key1TabletMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Key2TabletMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Key3TabletMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Key4TabletMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ManualSatinMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UndoMenuItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents RedoMenuItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents OneHunderedZoomButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SixHundredZoomButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DSTPlusEDRTajimaMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CalibrateScreenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LetteringMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AutomaticSatinMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RunningStitchMenu As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
