Namespace QuadaFen
Partial Class TopForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TopForm))
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.FileMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenFilpatFilgrdFilesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenEdgePatternMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenFillGradientMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenFillPatternMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenStitchPatternMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportFilePESMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportFileSVGMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.InstallStitchPatternsLetteringFillPatternsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAsEdgpatFilgrdFilesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAsEdgePatternMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAsFillGradientMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAsFillPatternMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAsStitchPatternMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportDSTFileMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DSTMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.DSTPlusEDRTajimaMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.PESMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportFilePECMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportFileUSBEXPMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MelcoEXPMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportFileJEFJanomeMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.EXPVikingPfaffMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.PrintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintPreviewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintSetupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.UndoMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.RedoMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.CutMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.DuplicateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteAtSameLocationMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteAtMouseClickMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.CopyStichesMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteStitchesToStitchPatternFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteStichesToStichObjectMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteStichesToNewPathAtSameLocationButton = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteStitchesToNewPathAtMouseClickMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.SelectAllMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.UnselectAllMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GraphicMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ColorsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolBarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusBarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabletToolbarMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.WindowsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewWindowMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.CascadeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TileVerticalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TileHorizontalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CloseAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ArrangeIconsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContentsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.QuadaFenWebsiteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.QuadaFenFacebookPageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.QuadaFenFacebookGroupMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.QuadaFenTwitterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.QuadaFenStoreToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.NewButton = New System.Windows.Forms.ToolStripButton()
        Me.OpenMenuItem = New System.Windows.Forms.ToolStripButton()
        Me.SaveToolMenuItem = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.PrintMenuItem = New System.Windows.Forms.ToolStripButton()
        Me.PrintPreviewMenu = New System.Windows.Forms.ToolStripButton()
        Me.UndoMenuItem = New System.Windows.Forms.ToolStripButton()
        Me.RedoMenuItem = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ZoomOutMenu = New System.Windows.Forms.ToolStripButton()
        Me.ZoomTextBox = New System.Windows.Forms.ToolStripTextBox()
        Me.ZoomInMenu = New System.Windows.Forms.ToolStripButton()
        Me.OneHunderedZoomButton = New System.Windows.Forms.ToolStripButton()
        Me.SixHundredZoomButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ThreeDButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.UnSelectAllMenuItem = New System.Windows.Forms.ToolStripButton()
        Me.SelectAllMenuItem = New System.Windows.Forms.ToolStripButton()
        Me.UnselectMenu = New System.Windows.Forms.ToolStripButton()
        Me.SelectMenu = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.LineMenu = New System.Windows.Forms.ToolStripButton()
        Me.CurveMenu = New System.Windows.Forms.ToolStripButton()
        Me.CircleMenu = New System.Windows.Forms.ToolStripButton()
        Me.LineColumnMenu = New System.Windows.Forms.ToolStripButton()
        Me.CurveColumnMenu = New System.Windows.Forms.ToolStripButton()
        Me.TextMenu = New System.Windows.Forms.ToolStripButton()
        Me.ImageMenu = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.FreeHandByLengthMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.FreehandLengthText = New System.Windows.Forms.ToolStripTextBox()
        Me.FreeHandByTimeMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.FreehandStitchesByMinuteText = New System.Windows.Forms.ToolStripTextBox()
        Me.ZigZagByStitchesPerMinuteFixedWidthMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZigZagByStitchesPerMinuteVariableWidthMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.QuickMenuDownButton = New System.Windows.Forms.ToolStripDropDownButton()
        Me.RunningStitchMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AutomaticSatinMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ManualSatinMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.FillUnderlayToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FillTopStichesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LetteringMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.StitchPatternMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.CloseUncloseMenu = New System.Windows.Forms.ToolStripButton()
        Me.PointMenu = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ModifyPointsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlignPointXMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlignPointYMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlignPointXYMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlignPointToGridMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MirrorPointInXMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MirrorPointInYMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReversePointOrderMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MakePointsHorizontalMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MakePointsVerticalMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpaceSelectedPointsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpaceSelectedPointsVerticalMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpaceSelectPointsHorizontalMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpaceSelectedPointsBothMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpaceAllPointsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpaceAllPointsVerticalMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpaceAllPointsHorizontalMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpaceAllPointsBothMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveSelectedPixelsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MakeTangentMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveTangentMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.CurveOperationsMenu = New System.Windows.Forms.ToolStripDropDownButton()
        Me.AlignCurvesXMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlignCurvesYMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlignCurvesXYMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlignCurveToGridMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpaceCurvesEquallyMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpaceCurveEquallyVerticalMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpaceCurveEquallyHorizontalMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpaceCurveEquallyBothMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator()
        Me.MirrorCurveInXMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MirrorCurveInYMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MirrorCurveAboutTwoPointsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.Rotate90Menu = New System.Windows.Forms.ToolStripMenuItem()
        Me.Rotate180Menu = New System.Windows.Forms.ToolStripMenuItem()
        Me.Rotate270Menu = New System.Windows.Forms.ToolStripMenuItem()
        Me.RotateAtThisAngleMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.RotateAngleTextBox = New System.Windows.Forms.ToolStripTextBox()
        Me.RotateClickHereWhenDoneButton = New System.Windows.Forms.ToolStripMenuItem()
        Me.FreeRotateMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.ScaleThisAmountMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ScaleThisAmountTextBox = New System.Windows.Forms.ToolStripTextBox()
        Me.AboutCenterClickHereWhenDoneMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutOriginClickHereWhenReadyMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ScaleUsingTwoPointsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator()
        Me.SwapInsideOutsideSatinLineMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddDelLinesCurvesMenu = New System.Windows.Forms.ToolStripDropDownButton()
        Me.AddLineBeforeMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddLineAfterMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddCurveBeforeMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddCurveAfterMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeleteLineOrCurveBeforeMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddEnpointToCurveMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplitCurvePercentageText = New System.Windows.Forms.ToolStripTextBox()
        Me.PickAPercentagePointOnCurveMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PickAPointOnCurveMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.TurnLineBeforeIntoCurveToolStripMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.TurnCurveBeforeIntoLineToolStripMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.JoinCurvesMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplitCurvesMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.OffsetCurveMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.CreateLinearPatternFromSelectedObject = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreateCircularPatternFromSelectedObjectMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.AddHoleToolStripMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveHoleToolStripMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddGraphicMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveGraphicMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddEmbossToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveEmbossToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.AddUnderlayOrStartPathMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveUnderlayMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddEndPathMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveEndPathMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.MoveGraphicMenu = New System.Windows.Forms.ToolStripButton()
        Me.MoveByDimensionMenu = New System.Windows.Forms.ToolStripButton()
        Me.PanMenu = New System.Windows.Forms.ToolStripButton()
        Me.PanToCenterMenu = New System.Windows.Forms.ToolStripButton()
        Me.ShowHideMenu = New System.Windows.Forms.ToolStripSplitButton()
        Me.ConstructionLinesMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.PathPointsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.StichLinesMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.StichPointsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.StitchStartStopMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.JumpStichesMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator28 = New System.Windows.Forms.ToolStripSeparator()
        Me.QuickEditBoxMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.CurveHandlesMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ControlPointTangentsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.HandleIDsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.GraphicIDsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator29 = New System.Windows.Forms.ToolStripSeparator()
        Me.GridLinesMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.RulerMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.StitchDistanceGuideMarkerMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.GroupMenu = New System.Windows.Forms.ToolStripButton()
        Me.UnGroupMenu = New System.Windows.Forms.ToolStripButton()
        Me.HoopMainMenu = New System.Windows.Forms.ToolStripDropDownButton()
        Me.SetHoopMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SnapToHoopMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SnapToStitchMarkerMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.CalibrateScreenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeleteButtonMenu = New System.Windows.Forms.ToolStripButton()
        Me.EngineeringModeMenu = New System.Windows.Forms.ToolStripDropDownButton()
        Me.AddFontToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditSelectedLetterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveEditsToSelectedLetterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyLettersObjectsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CleanLettersOfMultipleChildObjectsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddLockToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetEndOffsetToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetAddStichesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UnhideEveryoneToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SingleStitchesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TripleStitchesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetLettersToAutoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MakeItALetterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ForceUpdateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ScaleLettersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CheckMissingStartPathsAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CheckLettersMenuButton = New System.Windows.Forms.ToolStripMenuItem()
        Me.InspectLettersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SnapOnIconMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.OKIconMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContinueIconMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SnapOffIconMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.OKContinueIconMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeletePointIconMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MazeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowStitchesMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.HideStitchesMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SnapToMarkerOnMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SnapToMarkerOffMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.InstructionStatusBar = New System.Windows.Forms.ToolStripStatusLabel()
        Me.NumberOfStiches = New System.Windows.Forms.ToolStripStatusLabel()
        Me.XPosStatusBar = New System.Windows.Forms.ToolStripStatusLabel()
        Me.YPosStatusBar = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TabletToolStrip = New System.Windows.Forms.ToolStrip()
        Me.PanLeftButton = New System.Windows.Forms.ToolStripButton()
        Me.PanRightButton = New System.Windows.Forms.ToolStripButton()
        Me.PanUpButton = New System.Windows.Forms.ToolStripButton()
        Me.PanDownButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeleteLastPointButton = New System.Windows.Forms.ToolStripButton()
        Me.OKContinueButton = New System.Windows.Forms.ToolStripButton()
        Me.OKButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.SelectThenEditMenu = New System.Windows.Forms.ToolStripButton()
        Me.SelectThenMoveMenu = New System.Windows.Forms.ToolStripButton()
        Me.SelectThenScaleMenu = New System.Windows.Forms.ToolStripButton()
        Me.SelectThenRotateMenu = New System.Windows.Forms.ToolStripButton()
        Me.DuplicateTabletMenu = New System.Windows.Forms.ToolStripButton()
        Me.DuplicateAndMakeSatinMenu = New System.Windows.Forms.ToolStripButton()
        Me.DuplicateAndMakeSingleMenu = New System.Windows.Forms.ToolStripButton()
        Me.JoinCurvesTabletButton = New System.Windows.Forms.ToolStripButton()
        Me.SplitCurvesTabletButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.PickAPointOnCurveTabletMenu = New System.Windows.Forms.ToolStripButton()
        Me.EditPointsQuickMenu = New System.Windows.Forms.ToolStripButton()
        Me.ScaleUsingTwoPointsTabletButton = New System.Windows.Forms.ToolStripButton()
        Me.RotateUsingTwoPointsTabletButton = New System.Windows.Forms.ToolStripButton()
        Me.ReverserPointOrderTabletMenu = New System.Windows.Forms.ToolStripButton()
        Me.SwapInsideAndOutsideSatinMenu = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.QuickEditBoxTabletMenu = New System.Windows.Forms.ToolStripButton()
        Me.SnapOnOffMenu = New System.Windows.Forms.ToolStripButton()
        Me.SnapToMarkerQuickMenu = New System.Windows.Forms.ToolStripButton()
        Me.ShowOrHideStitchesMenu = New System.Windows.Forms.ToolStripButton()
        Me.TableRightMouseButton = New System.Windows.Forms.ToolStripButton()
        Me.KeyboardKeyMenu = New System.Windows.Forms.ToolStripDropDownButton()
        Me.CtrlTabletMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.Key1TabletMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.Key2TabletMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.Key3TabletMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.Key4TabletMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip.SuspendLayout()
        Me.ToolStrip.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        Me.TabletToolStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip
        '
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenu, Me.EditMenu, Me.OptionsToolStripMenuItem, Me.ViewMenu, Me.WindowsMenu, Me.HelpMenu})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.MdiWindowListItem = Me.WindowsMenu
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(1220, 24)
        Me.MenuStrip.TabIndex = 5
        Me.MenuStrip.Text = "MenuStrip"
        '
        'FileMenu
        '
        Me.FileMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewMenu, Me.OpenToolStripMenuItem, Me.OpenFilpatFilgrdFilesToolStripMenuItem, Me.ImportFileToolStripMenuItem, Me.InstallStitchPatternsLetteringFillPatternsToolStripMenuItem, Me.ToolStripSeparator3, Me.SaveToolStripMenuItem, Me.SaveAsToolStripMenuItem, Me.SaveAsEdgpatFilgrdFilesToolStripMenuItem, Me.ExportDSTFileMenuItem, Me.ToolStripSeparator4, Me.PrintToolStripMenuItem, Me.PrintPreviewToolStripMenuItem, Me.PrintSetupToolStripMenuItem, Me.ToolStripSeparator5, Me.ExitToolStripMenuItem})
        Me.FileMenu.ImageTransparentColor = System.Drawing.SystemColors.ActiveBorder
        Me.FileMenu.Name = "FileMenu"
        Me.FileMenu.Size = New System.Drawing.Size(37, 20)
        Me.FileMenu.Text = "&File"
        '
        'NewMenu
        '
        Me.NewMenu.Image = CType(resources.GetObject("NewMenu.Image"), System.Drawing.Image)
        Me.NewMenu.ImageTransparentColor = System.Drawing.Color.Black
        Me.NewMenu.Name = "NewMenu"
        Me.NewMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.NewMenu.Size = New System.Drawing.Size(245, 22)
        Me.NewMenu.Text = "&New"
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Image = CType(resources.GetObject("OpenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OpenToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.OpenToolStripMenuItem.Text = "&Open"
        '
        'OpenFilpatFilgrdFilesToolStripMenuItem
        '
        Me.OpenFilpatFilgrdFilesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenEdgePatternMenu, Me.OpenFillGradientMenu, Me.OpenFillPatternMenu, Me.OpenStitchPatternMenu})
        Me.OpenFilpatFilgrdFilesToolStripMenuItem.Name = "OpenFilpatFilgrdFilesToolStripMenuItem"
        Me.OpenFilpatFilgrdFilesToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.OpenFilpatFilgrdFilesToolStripMenuItem.Text = "Open Custom files"
        '
        'OpenEdgePatternMenu
        '
        Me.OpenEdgePatternMenu.Name = "OpenEdgePatternMenu"
        Me.OpenEdgePatternMenu.Size = New System.Drawing.Size(145, 22)
        Me.OpenEdgePatternMenu.Text = "Edge Pattern"
        '
        'OpenFillGradientMenu
        '
        Me.OpenFillGradientMenu.Name = "OpenFillGradientMenu"
        Me.OpenFillGradientMenu.Size = New System.Drawing.Size(145, 22)
        Me.OpenFillGradientMenu.Text = "Fill Gradient"
        '
        'OpenFillPatternMenu
        '
        Me.OpenFillPatternMenu.Name = "OpenFillPatternMenu"
        Me.OpenFillPatternMenu.Size = New System.Drawing.Size(145, 22)
        Me.OpenFillPatternMenu.Text = "Fill Pattern"
        '
        'OpenStitchPatternMenu
        '
        Me.OpenStitchPatternMenu.Name = "OpenStitchPatternMenu"
        Me.OpenStitchPatternMenu.Size = New System.Drawing.Size(145, 22)
        Me.OpenStitchPatternMenu.Text = "Stitch Pattern"
        '
        'ImportFileToolStripMenuItem
        '
        Me.ImportFileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImportFilePESMenu, Me.ImportFileSVGMenu})
        Me.ImportFileToolStripMenuItem.Name = "ImportFileToolStripMenuItem"
        Me.ImportFileToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.ImportFileToolStripMenuItem.Text = "Import file"
        '
        'ImportFilePESMenu
        '
        Me.ImportFilePESMenu.Name = "ImportFilePESMenu"
        Me.ImportFilePESMenu.Size = New System.Drawing.Size(95, 22)
        Me.ImportFilePESMenu.Text = "PES"
        '
        'ImportFileSVGMenu
        '
        Me.ImportFileSVGMenu.Name = "ImportFileSVGMenu"
        Me.ImportFileSVGMenu.Size = New System.Drawing.Size(95, 22)
        Me.ImportFileSVGMenu.Text = "SVG"
        '
        'InstallStitchPatternsLetteringFillPatternsToolStripMenuItem
        '
        Me.InstallStitchPatternsLetteringFillPatternsToolStripMenuItem.Name = "InstallStitchPatternsLetteringFillPatternsToolStripMenuItem"
        Me.InstallStitchPatternsLetteringFillPatternsToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.InstallStitchPatternsLetteringFillPatternsToolStripMenuItem.Text = "Install Lettering and Pattern Files"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(242, 6)
        '
        'SaveToolStripMenuItem
        '
        Me.SaveToolStripMenuItem.Image = CType(resources.GetObject("SaveToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SaveToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.SaveToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.SaveToolStripMenuItem.Text = "&Save"
        '
        'SaveAsToolStripMenuItem
        '
        Me.SaveAsToolStripMenuItem.Name = "SaveAsToolStripMenuItem"
        Me.SaveAsToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.SaveAsToolStripMenuItem.Text = "Save &As"
        '
        'SaveAsEdgpatFilgrdFilesToolStripMenuItem
        '
        Me.SaveAsEdgpatFilgrdFilesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveAsEdgePatternMenu, Me.SaveAsFillGradientMenu, Me.SaveAsFillPatternMenu, Me.SaveAsStitchPatternMenu})
        Me.SaveAsEdgpatFilgrdFilesToolStripMenuItem.Name = "SaveAsEdgpatFilgrdFilesToolStripMenuItem"
        Me.SaveAsEdgpatFilgrdFilesToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.SaveAsEdgpatFilgrdFilesToolStripMenuItem.Text = "Save Custom files As"
        '
        'SaveAsEdgePatternMenu
        '
        Me.SaveAsEdgePatternMenu.Name = "SaveAsEdgePatternMenu"
        Me.SaveAsEdgePatternMenu.Size = New System.Drawing.Size(145, 22)
        Me.SaveAsEdgePatternMenu.Text = "Edge Pattern"
        '
        'SaveAsFillGradientMenu
        '
        Me.SaveAsFillGradientMenu.Name = "SaveAsFillGradientMenu"
        Me.SaveAsFillGradientMenu.Size = New System.Drawing.Size(145, 22)
        Me.SaveAsFillGradientMenu.Text = "Fill Gradient"
        '
        'SaveAsFillPatternMenu
        '
        Me.SaveAsFillPatternMenu.Name = "SaveAsFillPatternMenu"
        Me.SaveAsFillPatternMenu.Size = New System.Drawing.Size(145, 22)
        Me.SaveAsFillPatternMenu.Text = "Fill Pattern"
        '
        'SaveAsStitchPatternMenu
        '
        Me.SaveAsStitchPatternMenu.Name = "SaveAsStitchPatternMenu"
        Me.SaveAsStitchPatternMenu.Size = New System.Drawing.Size(145, 22)
        Me.SaveAsStitchPatternMenu.Text = "Stitch Pattern"
        '
        'ExportDSTFileMenuItem
        '
        Me.ExportDSTFileMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DSTMenu, Me.DSTPlusEDRTajimaMenu, Me.PESMenu, Me.ExportFilePECMenu, Me.ExportFileUSBEXPMenu, Me.MelcoEXPMenu, Me.ExportFileJEFJanomeMenu, Me.EXPVikingPfaffMenu})
        Me.ExportDSTFileMenuItem.Name = "ExportDSTFileMenuItem"
        Me.ExportDSTFileMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.ExportDSTFileMenuItem.Text = "Export file"
        '
        'DSTMenu
        '
        Me.DSTMenu.Name = "DSTMenu"
        Me.DSTMenu.Size = New System.Drawing.Size(199, 22)
        Me.DSTMenu.Text = "DST (Tajima)"
        '
        'DSTPlusEDRTajimaMenu
        '
        Me.DSTPlusEDRTajimaMenu.Name = "DSTPlusEDRTajimaMenu"
        Me.DSTPlusEDRTajimaMenu.Size = New System.Drawing.Size(199, 22)
        Me.DSTPlusEDRTajimaMenu.Text = "DST + EDR (Tajima)"
        '
        'PESMenu
        '
        Me.PESMenu.Name = "PESMenu"
        Me.PESMenu.Size = New System.Drawing.Size(199, 22)
        Me.PESMenu.Text = "PES (Brother, Babylock)"
        '
        'ExportFilePECMenu
        '
        Me.ExportFilePECMenu.Name = "ExportFilePECMenu"
        Me.ExportFilePECMenu.Size = New System.Drawing.Size(199, 22)
        Me.ExportFilePECMenu.Text = "PEC (Brother, Babylock)"
        '
        'ExportFileUSBEXPMenu
        '
        Me.ExportFileUSBEXPMenu.Name = "ExportFileUSBEXPMenu"
        Me.ExportFileUSBEXPMenu.Size = New System.Drawing.Size(199, 22)
        Me.ExportFileUSBEXPMenu.Text = "EXP+ (Bernina)"
        '
        'MelcoEXPMenu
        '
        Me.MelcoEXPMenu.Name = "MelcoEXPMenu"
        Me.MelcoEXPMenu.Size = New System.Drawing.Size(199, 22)
        Me.MelcoEXPMenu.Text = "EXP (Melco)"
        '
        'ExportFileJEFJanomeMenu
        '
        Me.ExportFileJEFJanomeMenu.Name = "ExportFileJEFJanomeMenu"
        Me.ExportFileJEFJanomeMenu.Size = New System.Drawing.Size(199, 22)
        Me.ExportFileJEFJanomeMenu.Text = "JEF (Janome)"
        Me.ExportFileJEFJanomeMenu.Visible = False
        '
        'EXPVikingPfaffMenu
        '
        Me.EXPVikingPfaffMenu.Name = "EXPVikingPfaffMenu"
        Me.EXPVikingPfaffMenu.Size = New System.Drawing.Size(199, 22)
        Me.EXPVikingPfaffMenu.Text = "VP3 (Viking, Pfaff)"
        Me.EXPVikingPfaffMenu.Visible = False
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(242, 6)
        '
        'PrintToolStripMenuItem
        '
        Me.PrintToolStripMenuItem.Image = CType(resources.GetObject("PrintToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PrintToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.PrintToolStripMenuItem.Name = "PrintToolStripMenuItem"
        Me.PrintToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.PrintToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.PrintToolStripMenuItem.Text = "&Print"
        '
        'PrintPreviewToolStripMenuItem
        '
        Me.PrintPreviewToolStripMenuItem.Image = CType(resources.GetObject("PrintPreviewToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PrintPreviewToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.PrintPreviewToolStripMenuItem.Name = "PrintPreviewToolStripMenuItem"
        Me.PrintPreviewToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.PrintPreviewToolStripMenuItem.Text = "Print Pre&view"
        '
        'PrintSetupToolStripMenuItem
        '
        Me.PrintSetupToolStripMenuItem.Name = "PrintSetupToolStripMenuItem"
        Me.PrintSetupToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.PrintSetupToolStripMenuItem.Text = "Print Setup"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(242, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.ExitToolStripMenuItem.Text = "E&xit"
        '
        'EditMenu
        '
        Me.EditMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UndoMenu, Me.RedoMenu, Me.ToolStripSeparator6, Me.CutMenu, Me.CopyMenu, Me.DuplicateToolStripMenuItem, Me.PasteAtSameLocationMenuItem, Me.PasteAtMouseClickMenuItem, Me.ToolStripSeparator7, Me.CopyStichesMenu, Me.PasteStitchesToStitchPatternFileToolStripMenuItem, Me.PasteStichesToStichObjectMenu, Me.PasteStichesToNewPathAtSameLocationButton, Me.PasteStitchesToNewPathAtMouseClickMenu, Me.ToolStripSeparator10, Me.SelectAllMenu, Me.UnselectAllMenu})
        Me.EditMenu.Name = "EditMenu"
        Me.EditMenu.Size = New System.Drawing.Size(39, 20)
        Me.EditMenu.Text = "&Edit"
        '
        'UndoMenu
        '
        Me.UndoMenu.Image = CType(resources.GetObject("UndoMenu.Image"), System.Drawing.Image)
        Me.UndoMenu.ImageTransparentColor = System.Drawing.Color.Black
        Me.UndoMenu.Name = "UndoMenu"
        Me.UndoMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.UndoMenu.Size = New System.Drawing.Size(308, 22)
        Me.UndoMenu.Text = "&Undo"
        '
        'RedoMenu
        '
        Me.RedoMenu.Image = CType(resources.GetObject("RedoMenu.Image"), System.Drawing.Image)
        Me.RedoMenu.ImageTransparentColor = System.Drawing.Color.Black
        Me.RedoMenu.Name = "RedoMenu"
        Me.RedoMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y), System.Windows.Forms.Keys)
        Me.RedoMenu.Size = New System.Drawing.Size(308, 22)
        Me.RedoMenu.Text = "&Redo"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(305, 6)
        '
        'CutMenu
        '
        Me.CutMenu.Image = CType(resources.GetObject("CutMenu.Image"), System.Drawing.Image)
        Me.CutMenu.ImageTransparentColor = System.Drawing.Color.Black
        Me.CutMenu.Name = "CutMenu"
        Me.CutMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.CutMenu.Size = New System.Drawing.Size(308, 22)
        Me.CutMenu.Text = "Cu&t"
        '
        'CopyMenu
        '
        Me.CopyMenu.Image = CType(resources.GetObject("CopyMenu.Image"), System.Drawing.Image)
        Me.CopyMenu.ImageTransparentColor = System.Drawing.Color.Black
        Me.CopyMenu.Name = "CopyMenu"
        Me.CopyMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.CopyMenu.Size = New System.Drawing.Size(308, 22)
        Me.CopyMenu.Text = "&Copy"
        '
        'DuplicateToolStripMenuItem
        '
        Me.DuplicateToolStripMenuItem.Image = CType(resources.GetObject("DuplicateToolStripMenuItem.Image"), System.Drawing.Image)
        Me.DuplicateToolStripMenuItem.Name = "DuplicateToolStripMenuItem"
        Me.DuplicateToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.DuplicateToolStripMenuItem.Size = New System.Drawing.Size(308, 22)
        Me.DuplicateToolStripMenuItem.Text = "Duplicate"
        '
        'PasteAtSameLocationMenuItem
        '
        Me.PasteAtSameLocationMenuItem.Image = CType(resources.GetObject("PasteAtSameLocationMenuItem.Image"), System.Drawing.Image)
        Me.PasteAtSameLocationMenuItem.Name = "PasteAtSameLocationMenuItem"
        Me.PasteAtSameLocationMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.PasteAtSameLocationMenuItem.Size = New System.Drawing.Size(308, 22)
        Me.PasteAtSameLocationMenuItem.Text = "Paste at Same Location"
        '
        'PasteAtMouseClickMenuItem
        '
        Me.PasteAtMouseClickMenuItem.Image = CType(resources.GetObject("PasteAtMouseClickMenuItem.Image"), System.Drawing.Image)
        Me.PasteAtMouseClickMenuItem.Name = "PasteAtMouseClickMenuItem"
        Me.PasteAtMouseClickMenuItem.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.PasteAtMouseClickMenuItem.Size = New System.Drawing.Size(308, 22)
        Me.PasteAtMouseClickMenuItem.Text = "Paste at Mouse Click"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(305, 6)
        '
        'CopyStichesMenu
        '
        Me.CopyStichesMenu.Image = CType(resources.GetObject("CopyStichesMenu.Image"), System.Drawing.Image)
        Me.CopyStichesMenu.Name = "CopyStichesMenu"
        Me.CopyStichesMenu.Size = New System.Drawing.Size(308, 22)
        Me.CopyStichesMenu.Text = "Copy Stitches"
        '
        'PasteStitchesToStitchPatternFileToolStripMenuItem
        '
        Me.PasteStitchesToStitchPatternFileToolStripMenuItem.Image = CType(resources.GetObject("PasteStitchesToStitchPatternFileToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PasteStitchesToStitchPatternFileToolStripMenuItem.Name = "PasteStitchesToStitchPatternFileToolStripMenuItem"
        Me.PasteStitchesToStitchPatternFileToolStripMenuItem.Size = New System.Drawing.Size(308, 22)
        Me.PasteStitchesToStitchPatternFileToolStripMenuItem.Text = "Paste Stitches to Stitch Pattern File"
        '
        'PasteStichesToStichObjectMenu
        '
        Me.PasteStichesToStichObjectMenu.Image = CType(resources.GetObject("PasteStichesToStichObjectMenu.Image"), System.Drawing.Image)
        Me.PasteStichesToStichObjectMenu.Name = "PasteStichesToStichObjectMenu"
        Me.PasteStichesToStichObjectMenu.Size = New System.Drawing.Size(308, 22)
        Me.PasteStichesToStichObjectMenu.Text = "Paste Stitches to Stitch Pattern"
        '
        'PasteStichesToNewPathAtSameLocationButton
        '
        Me.PasteStichesToNewPathAtSameLocationButton.Image = CType(resources.GetObject("PasteStichesToNewPathAtSameLocationButton.Image"), System.Drawing.Image)
        Me.PasteStichesToNewPathAtSameLocationButton.Name = "PasteStichesToNewPathAtSameLocationButton"
        Me.PasteStichesToNewPathAtSameLocationButton.Size = New System.Drawing.Size(308, 22)
        Me.PasteStichesToNewPathAtSameLocationButton.Text = "Paste Stitches to New Path at Same Location"
        '
        'PasteStitchesToNewPathAtMouseClickMenu
        '
        Me.PasteStitchesToNewPathAtMouseClickMenu.Image = CType(resources.GetObject("PasteStitchesToNewPathAtMouseClickMenu.Image"), System.Drawing.Image)
        Me.PasteStitchesToNewPathAtMouseClickMenu.Name = "PasteStitchesToNewPathAtMouseClickMenu"
        Me.PasteStitchesToNewPathAtMouseClickMenu.Size = New System.Drawing.Size(308, 22)
        Me.PasteStitchesToNewPathAtMouseClickMenu.Text = "Paste Stitches to New Path at Mouse Click"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(305, 6)
        '
        'SelectAllMenu
        '
        Me.SelectAllMenu.Image = CType(resources.GetObject("SelectAllMenu.Image"), System.Drawing.Image)
        Me.SelectAllMenu.Name = "SelectAllMenu"
        Me.SelectAllMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.SelectAllMenu.Size = New System.Drawing.Size(308, 22)
        Me.SelectAllMenu.Text = "Select &All"
        '
        'UnselectAllMenu
        '
        Me.UnselectAllMenu.Image = CType(resources.GetObject("UnselectAllMenu.Image"), System.Drawing.Image)
        Me.UnselectAllMenu.Name = "UnselectAllMenu"
        Me.UnselectAllMenu.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.UnselectAllMenu.Size = New System.Drawing.Size(308, 22)
        Me.UnselectAllMenu.Text = "Unselect All"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GraphicMenu, Me.ColorsMenu})
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
        Me.OptionsToolStripMenuItem.Text = "Options"
        '
        'GraphicMenu
        '
        Me.GraphicMenu.Name = "GraphicMenu"
        Me.GraphicMenu.Size = New System.Drawing.Size(117, 22)
        Me.GraphicMenu.Text = "Defaults"
        '
        'ColorsMenu
        '
        Me.ColorsMenu.Image = CType(resources.GetObject("ColorsMenu.Image"), System.Drawing.Image)
        Me.ColorsMenu.Name = "ColorsMenu"
        Me.ColorsMenu.Size = New System.Drawing.Size(117, 22)
        Me.ColorsMenu.Text = "Colors"
        '
        'ViewMenu
        '
        Me.ViewMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolBarToolStripMenuItem, Me.StatusBarToolStripMenuItem, Me.TabletToolbarMenu})
        Me.ViewMenu.Name = "ViewMenu"
        Me.ViewMenu.Size = New System.Drawing.Size(44, 20)
        Me.ViewMenu.Text = "&View"
        '
        'ToolBarToolStripMenuItem
        '
        Me.ToolBarToolStripMenuItem.Checked = True
        Me.ToolBarToolStripMenuItem.CheckOnClick = True
        Me.ToolBarToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolBarToolStripMenuItem.Name = "ToolBarToolStripMenuItem"
        Me.ToolBarToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.ToolBarToolStripMenuItem.Text = "&Toolbar"
        '
        'StatusBarToolStripMenuItem
        '
        Me.StatusBarToolStripMenuItem.Checked = True
        Me.StatusBarToolStripMenuItem.CheckOnClick = True
        Me.StatusBarToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.StatusBarToolStripMenuItem.Name = "StatusBarToolStripMenuItem"
        Me.StatusBarToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.StatusBarToolStripMenuItem.Text = "&Status Bar"
        '
        'TabletToolbarMenu
        '
        Me.TabletToolbarMenu.Checked = True
        Me.TabletToolbarMenu.CheckOnClick = True
        Me.TabletToolbarMenu.CheckState = System.Windows.Forms.CheckState.Checked
        Me.TabletToolbarMenu.Name = "TabletToolbarMenu"
        Me.TabletToolbarMenu.Size = New System.Drawing.Size(151, 22)
        Me.TabletToolbarMenu.Text = "Tablet Toolbar"
        '
        'WindowsMenu
        '
        Me.WindowsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewWindowMenu, Me.CascadeToolStripMenuItem, Me.TileVerticalToolStripMenuItem, Me.TileHorizontalToolStripMenuItem, Me.CloseAllToolStripMenuItem, Me.ArrangeIconsToolStripMenuItem})
        Me.WindowsMenu.Name = "WindowsMenu"
        Me.WindowsMenu.Size = New System.Drawing.Size(68, 20)
        Me.WindowsMenu.Text = "&Windows"
        '
        'NewWindowMenu
        '
        Me.NewWindowMenu.Name = "NewWindowMenu"
        Me.NewWindowMenu.Size = New System.Drawing.Size(151, 22)
        Me.NewWindowMenu.Text = "&New Window"
        '
        'CascadeToolStripMenuItem
        '
        Me.CascadeToolStripMenuItem.Name = "CascadeToolStripMenuItem"
        Me.CascadeToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.CascadeToolStripMenuItem.Text = "&Cascade"
        '
        'TileVerticalToolStripMenuItem
        '
        Me.TileVerticalToolStripMenuItem.Name = "TileVerticalToolStripMenuItem"
        Me.TileVerticalToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.TileVerticalToolStripMenuItem.Text = "Tile &Vertical"
        '
        'TileHorizontalToolStripMenuItem
        '
        Me.TileHorizontalToolStripMenuItem.Name = "TileHorizontalToolStripMenuItem"
        Me.TileHorizontalToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.TileHorizontalToolStripMenuItem.Text = "Tile &Horizontal"
        '
        'CloseAllToolStripMenuItem
        '
        Me.CloseAllToolStripMenuItem.Name = "CloseAllToolStripMenuItem"
        Me.CloseAllToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.CloseAllToolStripMenuItem.Text = "C&lose All"
        '
        'ArrangeIconsToolStripMenuItem
        '
        Me.ArrangeIconsToolStripMenuItem.Name = "ArrangeIconsToolStripMenuItem"
        Me.ArrangeIconsToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.ArrangeIconsToolStripMenuItem.Text = "&Arrange Icons"
        '
        'HelpMenu
        '
        Me.HelpMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutToolStripMenuItem, Me.ContentsToolStripMenuItem, Me.QuadaFenWebsiteToolStripMenuItem, Me.QuadaFenFacebookPageToolStripMenuItem, Me.QuadaFenFacebookGroupMenu, Me.QuadaFenTwitterToolStripMenuItem, Me.QuadaFenStoreToolStripMenuItem})
        Me.HelpMenu.Name = "HelpMenu"
        Me.HelpMenu.Size = New System.Drawing.Size(44, 20)
        Me.HelpMenu.Text = "&Help"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(252, 22)
        Me.AboutToolStripMenuItem.Text = "&About ..."
        '
        'ContentsToolStripMenuItem
        '
        Me.ContentsToolStripMenuItem.Name = "ContentsToolStripMenuItem"
        Me.ContentsToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F1), System.Windows.Forms.Keys)
        Me.ContentsToolStripMenuItem.Size = New System.Drawing.Size(252, 22)
        Me.ContentsToolStripMenuItem.Text = "Help Videos on YouTube"
        '
        'QuadaFenWebsiteToolStripMenuItem
        '
        Me.QuadaFenWebsiteToolStripMenuItem.Name = "QuadaFenWebsiteToolStripMenuItem"
        Me.QuadaFenWebsiteToolStripMenuItem.Size = New System.Drawing.Size(252, 22)
        Me.QuadaFenWebsiteToolStripMenuItem.Text = "QuadaFen Website"
        '
        'QuadaFenFacebookPageToolStripMenuItem
        '
        Me.QuadaFenFacebookPageToolStripMenuItem.Name = "QuadaFenFacebookPageToolStripMenuItem"
        Me.QuadaFenFacebookPageToolStripMenuItem.Size = New System.Drawing.Size(252, 22)
        Me.QuadaFenFacebookPageToolStripMenuItem.Text = "QuadaFen Facebook Page"
        '
        'QuadaFenFacebookGroupMenu
        '
        Me.QuadaFenFacebookGroupMenu.Name = "QuadaFenFacebookGroupMenu"
        Me.QuadaFenFacebookGroupMenu.Size = New System.Drawing.Size(252, 22)
        Me.QuadaFenFacebookGroupMenu.Text = "QuadaFen Facebook Group"
        '
        'QuadaFenTwitterToolStripMenuItem
        '
        Me.QuadaFenTwitterToolStripMenuItem.Name = "QuadaFenTwitterToolStripMenuItem"
        Me.QuadaFenTwitterToolStripMenuItem.Size = New System.Drawing.Size(252, 22)
        Me.QuadaFenTwitterToolStripMenuItem.Text = "QuadaFen Twitter"
        '
        'QuadaFenStoreToolStripMenuItem
        '
        Me.QuadaFenStoreToolStripMenuItem.Name = "QuadaFenStoreToolStripMenuItem"
        Me.QuadaFenStoreToolStripMenuItem.Size = New System.Drawing.Size(252, 22)
        Me.QuadaFenStoreToolStripMenuItem.Text = "QuadaFen Store"
        '
        'ToolStrip
        '
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewButton, Me.OpenMenuItem, Me.SaveToolMenuItem, Me.ToolStripSeparator1, Me.PrintMenuItem, Me.PrintPreviewMenu, Me.UndoMenuItem, Me.RedoMenuItem, Me.ToolStripSeparator2, Me.ZoomOutMenu, Me.ZoomTextBox, Me.ZoomInMenu, Me.OneHunderedZoomButton, Me.SixHundredZoomButton, Me.ToolStripSeparator9, Me.ToolStripButton1, Me.ThreeDButton, Me.ToolStripSeparator8, Me.UnSelectAllMenuItem, Me.SelectAllMenuItem, Me.UnselectMenu, Me.SelectMenu, Me.ToolStripSeparator13, Me.LineMenu, Me.CurveMenu, Me.CircleMenu, Me.LineColumnMenu, Me.CurveColumnMenu, Me.TextMenu, Me.ImageMenu, Me.ToolStripDropDownButton1, Me.QuickMenuDownButton, Me.ToolStripSeparator12, Me.CloseUncloseMenu, Me.PointMenu, Me.CurveOperationsMenu, Me.AddDelLinesCurvesMenu, Me.ToolStripSeparator14, Me.MoveGraphicMenu, Me.MoveByDimensionMenu, Me.PanMenu, Me.PanToCenterMenu, Me.ShowHideMenu, Me.ToolStripSeparator11, Me.GroupMenu, Me.UnGroupMenu, Me.HoopMainMenu, Me.ToolStripSeparator19, Me.DeleteButtonMenu, Me.EngineeringModeMenu})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(1220, 25)
        Me.ToolStrip.TabIndex = 6
        Me.ToolStrip.Text = "ToolStrip"
        '
        'NewButton
        '
        Me.NewButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.NewButton.Image = CType(resources.GetObject("NewButton.Image"), System.Drawing.Image)
        Me.NewButton.ImageTransparentColor = System.Drawing.Color.Black
        Me.NewButton.Name = "NewButton"
        Me.NewButton.Size = New System.Drawing.Size(23, 22)
        Me.NewButton.Text = "New"
        '
        'OpenMenuItem
        '
        Me.OpenMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OpenMenuItem.Image = CType(resources.GetObject("OpenMenuItem.Image"), System.Drawing.Image)
        Me.OpenMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.OpenMenuItem.Name = "OpenMenuItem"
        Me.OpenMenuItem.Size = New System.Drawing.Size(23, 22)
        Me.OpenMenuItem.Text = "Open"
        '
        'SaveToolMenuItem
        '
        Me.SaveToolMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SaveToolMenuItem.Image = CType(resources.GetObject("SaveToolMenuItem.Image"), System.Drawing.Image)
        Me.SaveToolMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.SaveToolMenuItem.Name = "SaveToolMenuItem"
        Me.SaveToolMenuItem.Size = New System.Drawing.Size(23, 22)
        Me.SaveToolMenuItem.Text = "Save"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'PrintMenuItem
        '
        Me.PrintMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PrintMenuItem.Image = CType(resources.GetObject("PrintMenuItem.Image"), System.Drawing.Image)
        Me.PrintMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.PrintMenuItem.Name = "PrintMenuItem"
        Me.PrintMenuItem.Size = New System.Drawing.Size(23, 22)
        Me.PrintMenuItem.Text = "Print"
        '
        'PrintPreviewMenu
        '
        Me.PrintPreviewMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PrintPreviewMenu.Image = CType(resources.GetObject("PrintPreviewMenu.Image"), System.Drawing.Image)
        Me.PrintPreviewMenu.ImageTransparentColor = System.Drawing.Color.Black
        Me.PrintPreviewMenu.Name = "PrintPreviewMenu"
        Me.PrintPreviewMenu.Size = New System.Drawing.Size(23, 22)
        Me.PrintPreviewMenu.Text = "Print Preview"
        '
        'UndoMenuItem
        '
        Me.UndoMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.UndoMenuItem.Image = CType(resources.GetObject("UndoMenuItem.Image"), System.Drawing.Image)
        Me.UndoMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.UndoMenuItem.Name = "UndoMenuItem"
        Me.UndoMenuItem.Size = New System.Drawing.Size(23, 22)
        Me.UndoMenuItem.ToolTipText = "Undo"
        '
        'RedoMenuItem
        '
        Me.RedoMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RedoMenuItem.Image = CType(resources.GetObject("RedoMenuItem.Image"), System.Drawing.Image)
        Me.RedoMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.RedoMenuItem.Name = "RedoMenuItem"
        Me.RedoMenuItem.Size = New System.Drawing.Size(23, 22)
        Me.RedoMenuItem.ToolTipText = "Redo"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'ZoomOutMenu
        '
        Me.ZoomOutMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ZoomOutMenu.Image = CType(resources.GetObject("ZoomOutMenu.Image"), System.Drawing.Image)
        Me.ZoomOutMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ZoomOutMenu.Name = "ZoomOutMenu"
        Me.ZoomOutMenu.Size = New System.Drawing.Size(23, 22)
        Me.ZoomOutMenu.Text = "ZoomOutButton"
        Me.ZoomOutMenu.ToolTipText = "Zoom Out, Use Mouse Wheel or - "
        '
        'ZoomTextBox
        '
        Me.ZoomTextBox.AcceptsReturn = True
        Me.ZoomTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ZoomTextBox.Name = "ZoomTextBox"
        Me.ZoomTextBox.Size = New System.Drawing.Size(50, 25)
        Me.ZoomTextBox.Text = "100"
        Me.ZoomTextBox.ToolTipText = "Enter Zoom Value or Use Mouse Wheel"
        '
        'ZoomInMenu
        '
        Me.ZoomInMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ZoomInMenu.Image = CType(resources.GetObject("ZoomInMenu.Image"), System.Drawing.Image)
        Me.ZoomInMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ZoomInMenu.Name = "ZoomInMenu"
        Me.ZoomInMenu.Size = New System.Drawing.Size(23, 22)
        Me.ZoomInMenu.Text = "ZoomInButton"
        Me.ZoomInMenu.ToolTipText = "Zoom In, Use Mouse Wheel or + "
        '
        'OneHunderedZoomButton
        '
        Me.OneHunderedZoomButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OneHunderedZoomButton.Image = CType(resources.GetObject("OneHunderedZoomButton.Image"), System.Drawing.Image)
        Me.OneHunderedZoomButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OneHunderedZoomButton.Name = "OneHunderedZoomButton"
        Me.OneHunderedZoomButton.Size = New System.Drawing.Size(23, 22)
        Me.OneHunderedZoomButton.Text = "ToolStripButton2"
        Me.OneHunderedZoomButton.ToolTipText = "Set Zoom to 100"
        '
        'SixHundredZoomButton
        '
        Me.SixHundredZoomButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SixHundredZoomButton.Image = CType(resources.GetObject("SixHundredZoomButton.Image"), System.Drawing.Image)
        Me.SixHundredZoomButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SixHundredZoomButton.Name = "SixHundredZoomButton"
        Me.SixHundredZoomButton.Size = New System.Drawing.Size(23, 22)
        Me.SixHundredZoomButton.Text = "ToolStripButton4"
        Me.SixHundredZoomButton.ToolTipText = "Set zoom to 600"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton1.Text = "Stitch Simulator"
        '
        'ThreeDButton
        '
        Me.ThreeDButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ThreeDButton.Image = CType(resources.GetObject("ThreeDButton.Image"), System.Drawing.Image)
        Me.ThreeDButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ThreeDButton.Name = "ThreeDButton"
        Me.ThreeDButton.Size = New System.Drawing.Size(23, 22)
        Me.ThreeDButton.Text = "3D Rendering Mode"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 25)
        '
        'UnSelectAllMenuItem
        '
        Me.UnSelectAllMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.UnSelectAllMenuItem.Image = CType(resources.GetObject("UnSelectAllMenuItem.Image"), System.Drawing.Image)
        Me.UnSelectAllMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.UnSelectAllMenuItem.Name = "UnSelectAllMenuItem"
        Me.UnSelectAllMenuItem.Size = New System.Drawing.Size(23, 22)
        Me.UnSelectAllMenuItem.ToolTipText = "Unselect All     Ctrl+Shift+A"
        '
        'SelectAllMenuItem
        '
        Me.SelectAllMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SelectAllMenuItem.Image = CType(resources.GetObject("SelectAllMenuItem.Image"), System.Drawing.Image)
        Me.SelectAllMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SelectAllMenuItem.Name = "SelectAllMenuItem"
        Me.SelectAllMenuItem.Size = New System.Drawing.Size(23, 22)
        Me.SelectAllMenuItem.ToolTipText = "Select All       Ctrl+A"
        '
        'UnselectMenu
        '
        Me.UnselectMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.UnselectMenu.Image = CType(resources.GetObject("UnselectMenu.Image"), System.Drawing.Image)
        Me.UnselectMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.UnselectMenu.Name = "UnselectMenu"
        Me.UnselectMenu.Size = New System.Drawing.Size(23, 22)
        Me.UnselectMenu.ToolTipText = "Unselect        Shift A"
        '
        'SelectMenu
        '
        Me.SelectMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SelectMenu.Image = CType(resources.GetObject("SelectMenu.Image"), System.Drawing.Image)
        Me.SelectMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SelectMenu.Name = "SelectMenu"
        Me.SelectMenu.Size = New System.Drawing.Size(23, 22)
        Me.SelectMenu.ToolTipText = "Select         A"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(6, 25)
        '
        'LineMenu
        '
        Me.LineMenu.BackColor = System.Drawing.SystemColors.Control
        Me.LineMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.LineMenu.Image = CType(resources.GetObject("LineMenu.Image"), System.Drawing.Image)
        Me.LineMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.LineMenu.Name = "LineMenu"
        Me.LineMenu.Size = New System.Drawing.Size(23, 22)
        Me.LineMenu.ToolTipText = "Line     L or use spacebar to toggle to Curve"
        '
        'CurveMenu
        '
        Me.CurveMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CurveMenu.Image = CType(resources.GetObject("CurveMenu.Image"), System.Drawing.Image)
        Me.CurveMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CurveMenu.Name = "CurveMenu"
        Me.CurveMenu.Size = New System.Drawing.Size(23, 22)
        Me.CurveMenu.ToolTipText = "Curve     C or use spacebar to toggle to Line"
        '
        'CircleMenu
        '
        Me.CircleMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CircleMenu.Image = CType(resources.GetObject("CircleMenu.Image"), System.Drawing.Image)
        Me.CircleMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CircleMenu.Name = "CircleMenu"
        Me.CircleMenu.Size = New System.Drawing.Size(23, 22)
        Me.CircleMenu.Text = "Circle"
        '
        'LineColumnMenu
        '
        Me.LineColumnMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.LineColumnMenu.Image = CType(resources.GetObject("LineColumnMenu.Image"), System.Drawing.Image)
        Me.LineColumnMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.LineColumnMenu.Name = "LineColumnMenu"
        Me.LineColumnMenu.Size = New System.Drawing.Size(23, 22)
        Me.LineColumnMenu.Text = "LineColumn"
        Me.LineColumnMenu.ToolTipText = "Line Column    Shift+L or use spacebar to toggle to Curved Column"
        '
        'CurveColumnMenu
        '
        Me.CurveColumnMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CurveColumnMenu.Image = CType(resources.GetObject("CurveColumnMenu.Image"), System.Drawing.Image)
        Me.CurveColumnMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CurveColumnMenu.Name = "CurveColumnMenu"
        Me.CurveColumnMenu.Size = New System.Drawing.Size(23, 22)
        Me.CurveColumnMenu.Text = "Curved Column"
        Me.CurveColumnMenu.ToolTipText = "Curved Column    Shift+C or use spacebar toggle to Line Column"
        '
        'TextMenu
        '
        Me.TextMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TextMenu.Image = CType(resources.GetObject("TextMenu.Image"), System.Drawing.Image)
        Me.TextMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TextMenu.Name = "TextMenu"
        Me.TextMenu.Size = New System.Drawing.Size(23, 22)
        Me.TextMenu.ToolTipText = "Insert Text"
        '
        'ImageMenu
        '
        Me.ImageMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ImageMenu.Image = CType(resources.GetObject("ImageMenu.Image"), System.Drawing.Image)
        Me.ImageMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ImageMenu.Name = "ImageMenu"
        Me.ImageMenu.Size = New System.Drawing.Size(23, 22)
        Me.ImageMenu.Text = "ToolStripButton1"
        Me.ImageMenu.ToolTipText = "Insert Image"
        '
        'ToolStripDropDownButton1
        '
        Me.ToolStripDropDownButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FreeHandByLengthMenu, Me.FreehandLengthText, Me.FreeHandByTimeMenu, Me.FreehandStitchesByMinuteText, Me.ZigZagByStitchesPerMinuteFixedWidthMenu, Me.ZigZagByStitchesPerMinuteVariableWidthMenu})
        Me.ToolStripDropDownButton1.Image = CType(resources.GetObject("ToolStripDropDownButton1.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton1"
        Me.ToolStripDropDownButton1.Size = New System.Drawing.Size(29, 22)
        Me.ToolStripDropDownButton1.Text = "Freemotion Embroidery"
        '
        'FreeHandByLengthMenu
        '
        Me.FreeHandByLengthMenu.Name = "FreeHandByLengthMenu"
        Me.FreeHandByLengthMenu.Size = New System.Drawing.Size(309, 22)
        Me.FreeHandByLengthMenu.Text = "By Length                            ;"
        Me.FreeHandByLengthMenu.ToolTipText = "Stitches are placed at designated stitch length"
        '
        'FreehandLengthText
        '
        Me.FreehandLengthText.AutoToolTip = True
        Me.FreehandLengthText.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FreehandLengthText.Name = "FreehandLengthText"
        Me.FreehandLengthText.Size = New System.Drawing.Size(100, 23)
        Me.FreehandLengthText.Tag = ""
        Me.FreehandLengthText.Text = "2"
        Me.FreehandLengthText.ToolTipText = "Length"
        '
        'FreeHandByTimeMenu
        '
        Me.FreeHandByTimeMenu.Name = "FreeHandByTimeMenu"
        Me.FreeHandByTimeMenu.Size = New System.Drawing.Size(309, 22)
        Me.FreeHandByTimeMenu.Text = "By Stitches per minute"
        Me.FreeHandByTimeMenu.ToolTipText = "Stitches are placed at designated stitches per minute."
        '
        'FreehandStitchesByMinuteText
        '
        Me.FreehandStitchesByMinuteText.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FreehandStitchesByMinuteText.Name = "FreehandStitchesByMinuteText"
        Me.FreehandStitchesByMinuteText.Size = New System.Drawing.Size(100, 23)
        Me.FreehandStitchesByMinuteText.Text = "300"
        '
        'ZigZagByStitchesPerMinuteFixedWidthMenu
        '
        Me.ZigZagByStitchesPerMinuteFixedWidthMenu.Name = "ZigZagByStitchesPerMinuteFixedWidthMenu"
        Me.ZigZagByStitchesPerMinuteFixedWidthMenu.Size = New System.Drawing.Size(309, 22)
        Me.ZigZagByStitchesPerMinuteFixedWidthMenu.Text = "ZigZag By Stitches per minute fixed width"
        Me.ZigZagByStitchesPerMinuteFixedWidthMenu.ToolTipText = "Zigzag stitches are place at designated length at designate stitches per minute."
        '
        'ZigZagByStitchesPerMinuteVariableWidthMenu
        '
        Me.ZigZagByStitchesPerMinuteVariableWidthMenu.Name = "ZigZagByStitchesPerMinuteVariableWidthMenu"
        Me.ZigZagByStitchesPerMinuteVariableWidthMenu.Size = New System.Drawing.Size(309, 22)
        Me.ZigZagByStitchesPerMinuteVariableWidthMenu.Text = "ZigZag By Stitches per minute variable width"
        '
        'QuickMenuDownButton
        '
        Me.QuickMenuDownButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.QuickMenuDownButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RunningStitchMenu, Me.AutomaticSatinMenu, Me.ManualSatinMenu, Me.FillUnderlayToolStripMenuItem, Me.FillTopStichesToolStripMenuItem, Me.LetteringMenu, Me.StitchPatternMenu})
        Me.QuickMenuDownButton.Image = CType(resources.GetObject("QuickMenuDownButton.Image"), System.Drawing.Image)
        Me.QuickMenuDownButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.QuickMenuDownButton.Name = "QuickMenuDownButton"
        Me.QuickMenuDownButton.Size = New System.Drawing.Size(29, 22)
        Me.QuickMenuDownButton.Text = "Quick Menu"
        '
        'RunningStitchMenu
        '
        Me.RunningStitchMenu.Name = "RunningStitchMenu"
        Me.RunningStitchMenu.Size = New System.Drawing.Size(159, 22)
        Me.RunningStitchMenu.Text = "Running Stitch"
        '
        'AutomaticSatinMenu
        '
        Me.AutomaticSatinMenu.Name = "AutomaticSatinMenu"
        Me.AutomaticSatinMenu.Size = New System.Drawing.Size(159, 22)
        Me.AutomaticSatinMenu.Text = "Automatic Satin"
        '
        'ManualSatinMenu
        '
        Me.ManualSatinMenu.Name = "ManualSatinMenu"
        Me.ManualSatinMenu.Size = New System.Drawing.Size(159, 22)
        Me.ManualSatinMenu.Text = "Manual Satin"
        '
        'FillUnderlayToolStripMenuItem
        '
        Me.FillUnderlayToolStripMenuItem.Name = "FillUnderlayToolStripMenuItem"
        Me.FillUnderlayToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.FillUnderlayToolStripMenuItem.Text = "Fill Underlay"
        '
        'FillTopStichesToolStripMenuItem
        '
        Me.FillTopStichesToolStripMenuItem.Name = "FillTopStichesToolStripMenuItem"
        Me.FillTopStichesToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.FillTopStichesToolStripMenuItem.Text = "Fill TopStitches"
        '
        'LetteringMenu
        '
        Me.LetteringMenu.Name = "LetteringMenu"
        Me.LetteringMenu.Size = New System.Drawing.Size(159, 22)
        Me.LetteringMenu.Text = "Lettering"
        '
        'StitchPatternMenu
        '
        Me.StitchPatternMenu.Name = "StitchPatternMenu"
        Me.StitchPatternMenu.Size = New System.Drawing.Size(159, 22)
        Me.StitchPatternMenu.Text = "Stitch Pattern"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(6, 25)
        '
        'CloseUncloseMenu
        '
        Me.CloseUncloseMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CloseUncloseMenu.Image = CType(resources.GetObject("CloseUncloseMenu.Image"), System.Drawing.Image)
        Me.CloseUncloseMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CloseUncloseMenu.Name = "CloseUncloseMenu"
        Me.CloseUncloseMenu.Size = New System.Drawing.Size(23, 22)
        Me.CloseUncloseMenu.ToolTipText = "Close Unclose"
        '
        'PointMenu
        '
        Me.PointMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PointMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ModifyPointsMenu, Me.AlignPointXMenu, Me.AlignPointYMenu, Me.AlignPointXYMenu, Me.AlignPointToGridMenu, Me.MirrorPointInXMenu, Me.MirrorPointInYMenu, Me.ReversePointOrderMenu, Me.MakePointsHorizontalMenu, Me.MakePointsVerticalMenu, Me.SpaceSelectedPointsMenu, Me.SpaceAllPointsMenu, Me.MoveSelectedPixelsMenu, Me.MakeTangentMenu, Me.RemoveTangentMenu})
        Me.PointMenu.Image = CType(resources.GetObject("PointMenu.Image"), System.Drawing.Image)
        Me.PointMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PointMenu.Name = "PointMenu"
        Me.PointMenu.Size = New System.Drawing.Size(29, 22)
        Me.PointMenu.Text = "Point functions"
        '
        'ModifyPointsMenu
        '
        Me.ModifyPointsMenu.Image = CType(resources.GetObject("ModifyPointsMenu.Image"), System.Drawing.Image)
        Me.ModifyPointsMenu.Name = "ModifyPointsMenu"
        Me.ModifyPointsMenu.Size = New System.Drawing.Size(261, 22)
        Me.ModifyPointsMenu.Text = "Edit Points                             E"
        Me.ModifyPointsMenu.ToolTipText = "Click to edit points"
        '
        'AlignPointXMenu
        '
        Me.AlignPointXMenu.Image = CType(resources.GetObject("AlignPointXMenu.Image"), System.Drawing.Image)
        Me.AlignPointXMenu.Name = "AlignPointXMenu"
        Me.AlignPointXMenu.Size = New System.Drawing.Size(261, 22)
        Me.AlignPointXMenu.Text = "Align Point X                         X"
        '
        'AlignPointYMenu
        '
        Me.AlignPointYMenu.Image = CType(resources.GetObject("AlignPointYMenu.Image"), System.Drawing.Image)
        Me.AlignPointYMenu.Name = "AlignPointYMenu"
        Me.AlignPointYMenu.Size = New System.Drawing.Size(261, 22)
        Me.AlignPointYMenu.Text = "Align Point Y                         Y"
        '
        'AlignPointXYMenu
        '
        Me.AlignPointXYMenu.Image = CType(resources.GetObject("AlignPointXYMenu.Image"), System.Drawing.Image)
        Me.AlignPointXYMenu.Name = "AlignPointXYMenu"
        Me.AlignPointXYMenu.Size = New System.Drawing.Size(261, 22)
        Me.AlignPointXYMenu.Text = "Align Point XY                       U"
        '
        'AlignPointToGridMenu
        '
        Me.AlignPointToGridMenu.Image = CType(resources.GetObject("AlignPointToGridMenu.Image"), System.Drawing.Image)
        Me.AlignPointToGridMenu.Name = "AlignPointToGridMenu"
        Me.AlignPointToGridMenu.Size = New System.Drawing.Size(261, 22)
        Me.AlignPointToGridMenu.Text = "Align Point to Grid"
        '
        'MirrorPointInXMenu
        '
        Me.MirrorPointInXMenu.Image = CType(resources.GetObject("MirrorPointInXMenu.Image"), System.Drawing.Image)
        Me.MirrorPointInXMenu.Name = "MirrorPointInXMenu"
        Me.MirrorPointInXMenu.Size = New System.Drawing.Size(261, 22)
        Me.MirrorPointInXMenu.Text = "Mirror point in X                   W"
        '
        'MirrorPointInYMenu
        '
        Me.MirrorPointInYMenu.Image = CType(resources.GetObject("MirrorPointInYMenu.Image"), System.Drawing.Image)
        Me.MirrorPointInYMenu.Name = "MirrorPointInYMenu"
        Me.MirrorPointInYMenu.Size = New System.Drawing.Size(261, 22)
        Me.MirrorPointInYMenu.Text = "Mirror point in Y                   Shift+W"
        '
        'ReversePointOrderMenu
        '
        Me.ReversePointOrderMenu.Image = CType(resources.GetObject("ReversePointOrderMenu.Image"), System.Drawing.Image)
        Me.ReversePointOrderMenu.Name = "ReversePointOrderMenu"
        Me.ReversePointOrderMenu.Size = New System.Drawing.Size(261, 22)
        Me.ReversePointOrderMenu.Text = "Reverse Point Order             O"
        '
        'MakePointsHorizontalMenu
        '
        Me.MakePointsHorizontalMenu.Image = CType(resources.GetObject("MakePointsHorizontalMenu.Image"), System.Drawing.Image)
        Me.MakePointsHorizontalMenu.Name = "MakePointsHorizontalMenu"
        Me.MakePointsHorizontalMenu.ShortcutKeyDisplayString = ""
        Me.MakePointsHorizontalMenu.Size = New System.Drawing.Size(261, 22)
        Me.MakePointsHorizontalMenu.Text = "Make Points Horizontal       H"
        '
        'MakePointsVerticalMenu
        '
        Me.MakePointsVerticalMenu.Image = CType(resources.GetObject("MakePointsVerticalMenu.Image"), System.Drawing.Image)
        Me.MakePointsVerticalMenu.Name = "MakePointsVerticalMenu"
        Me.MakePointsVerticalMenu.Size = New System.Drawing.Size(261, 22)
        Me.MakePointsVerticalMenu.Text = "Make Points Vertical             V"
        '
        'SpaceSelectedPointsMenu
        '
        Me.SpaceSelectedPointsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SpaceSelectedPointsVerticalMenu, Me.SpaceSelectPointsHorizontalMenu, Me.SpaceSelectedPointsBothMenu})
        Me.SpaceSelectedPointsMenu.Image = CType(resources.GetObject("SpaceSelectedPointsMenu.Image"), System.Drawing.Image)
        Me.SpaceSelectedPointsMenu.Name = "SpaceSelectedPointsMenu"
        Me.SpaceSelectedPointsMenu.Size = New System.Drawing.Size(261, 22)
        Me.SpaceSelectedPointsMenu.Text = "Space Selected Points Equally"
        '
        'SpaceSelectedPointsVerticalMenu
        '
        Me.SpaceSelectedPointsVerticalMenu.Image = CType(resources.GetObject("SpaceSelectedPointsVerticalMenu.Image"), System.Drawing.Image)
        Me.SpaceSelectedPointsVerticalMenu.Name = "SpaceSelectedPointsVerticalMenu"
        Me.SpaceSelectedPointsVerticalMenu.Size = New System.Drawing.Size(129, 22)
        Me.SpaceSelectedPointsVerticalMenu.Text = "Vertical"
        '
        'SpaceSelectPointsHorizontalMenu
        '
        Me.SpaceSelectPointsHorizontalMenu.Image = CType(resources.GetObject("SpaceSelectPointsHorizontalMenu.Image"), System.Drawing.Image)
        Me.SpaceSelectPointsHorizontalMenu.Name = "SpaceSelectPointsHorizontalMenu"
        Me.SpaceSelectPointsHorizontalMenu.Size = New System.Drawing.Size(129, 22)
        Me.SpaceSelectPointsHorizontalMenu.Text = "Horizontal"
        '
        'SpaceSelectedPointsBothMenu
        '
        Me.SpaceSelectedPointsBothMenu.Image = CType(resources.GetObject("SpaceSelectedPointsBothMenu.Image"), System.Drawing.Image)
        Me.SpaceSelectedPointsBothMenu.Name = "SpaceSelectedPointsBothMenu"
        Me.SpaceSelectedPointsBothMenu.Size = New System.Drawing.Size(129, 22)
        Me.SpaceSelectedPointsBothMenu.Text = "Both"
        '
        'SpaceAllPointsMenu
        '
        Me.SpaceAllPointsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SpaceAllPointsVerticalMenu, Me.SpaceAllPointsHorizontalMenu, Me.SpaceAllPointsBothMenu})
        Me.SpaceAllPointsMenu.Image = CType(resources.GetObject("SpaceAllPointsMenu.Image"), System.Drawing.Image)
        Me.SpaceAllPointsMenu.Name = "SpaceAllPointsMenu"
        Me.SpaceAllPointsMenu.Size = New System.Drawing.Size(261, 22)
        Me.SpaceAllPointsMenu.Text = "Space All points Equally"
        '
        'SpaceAllPointsVerticalMenu
        '
        Me.SpaceAllPointsVerticalMenu.Image = CType(resources.GetObject("SpaceAllPointsVerticalMenu.Image"), System.Drawing.Image)
        Me.SpaceAllPointsVerticalMenu.Name = "SpaceAllPointsVerticalMenu"
        Me.SpaceAllPointsVerticalMenu.Size = New System.Drawing.Size(129, 22)
        Me.SpaceAllPointsVerticalMenu.Text = "Vertical"
        '
        'SpaceAllPointsHorizontalMenu
        '
        Me.SpaceAllPointsHorizontalMenu.Image = CType(resources.GetObject("SpaceAllPointsHorizontalMenu.Image"), System.Drawing.Image)
        Me.SpaceAllPointsHorizontalMenu.Name = "SpaceAllPointsHorizontalMenu"
        Me.SpaceAllPointsHorizontalMenu.Size = New System.Drawing.Size(129, 22)
        Me.SpaceAllPointsHorizontalMenu.Text = "Horizontal"
        '
        'SpaceAllPointsBothMenu
        '
        Me.SpaceAllPointsBothMenu.Image = CType(resources.GetObject("SpaceAllPointsBothMenu.Image"), System.Drawing.Image)
        Me.SpaceAllPointsBothMenu.Name = "SpaceAllPointsBothMenu"
        Me.SpaceAllPointsBothMenu.Size = New System.Drawing.Size(129, 22)
        Me.SpaceAllPointsBothMenu.Text = "Both"
        '
        'MoveSelectedPixelsMenu
        '
        Me.MoveSelectedPixelsMenu.Image = CType(resources.GetObject("MoveSelectedPixelsMenu.Image"), System.Drawing.Image)
        Me.MoveSelectedPixelsMenu.Name = "MoveSelectedPixelsMenu"
        Me.MoveSelectedPixelsMenu.Size = New System.Drawing.Size(261, 22)
        Me.MoveSelectedPixelsMenu.Text = "Move Selected Points"
        '
        'MakeTangentMenu
        '
        Me.MakeTangentMenu.Image = CType(resources.GetObject("MakeTangentMenu.Image"), System.Drawing.Image)
        Me.MakeTangentMenu.Name = "MakeTangentMenu"
        Me.MakeTangentMenu.Size = New System.Drawing.Size(261, 22)
        Me.MakeTangentMenu.Text = "Make Tangent"
        '
        'RemoveTangentMenu
        '
        Me.RemoveTangentMenu.Image = CType(resources.GetObject("RemoveTangentMenu.Image"), System.Drawing.Image)
        Me.RemoveTangentMenu.Name = "RemoveTangentMenu"
        Me.RemoveTangentMenu.Size = New System.Drawing.Size(261, 22)
        Me.RemoveTangentMenu.Text = "Remove Tangent"
        '
        'CurveOperationsMenu
        '
        Me.CurveOperationsMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CurveOperationsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AlignCurvesXMenu, Me.AlignCurvesYMenu, Me.AlignCurvesXYMenu, Me.AlignCurveToGridMenu, Me.SpaceCurvesEquallyMenu, Me.ToolStripSeparator25, Me.MirrorCurveInXMenu, Me.MirrorCurveInYMenu, Me.MirrorCurveAboutTwoPointsMenu, Me.ToolStripSeparator26, Me.Rotate90Menu, Me.Rotate180Menu, Me.Rotate270Menu, Me.RotateAtThisAngleMenu, Me.FreeRotateMenu, Me.ToolStripSeparator18, Me.ScaleThisAmountMenu, Me.ScaleUsingTwoPointsMenu, Me.ToolStripSeparator27, Me.SwapInsideOutsideSatinLineMenu})
        Me.CurveOperationsMenu.Image = CType(resources.GetObject("CurveOperationsMenu.Image"), System.Drawing.Image)
        Me.CurveOperationsMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CurveOperationsMenu.Name = "CurveOperationsMenu"
        Me.CurveOperationsMenu.Size = New System.Drawing.Size(29, 22)
        Me.CurveOperationsMenu.Text = "Curve Functions"
        Me.CurveOperationsMenu.ToolTipText = "Curve Functions"
        '
        'AlignCurvesXMenu
        '
        Me.AlignCurvesXMenu.Image = CType(resources.GetObject("AlignCurvesXMenu.Image"), System.Drawing.Image)
        Me.AlignCurvesXMenu.Name = "AlignCurvesXMenu"
        Me.AlignCurvesXMenu.Size = New System.Drawing.Size(268, 22)
        Me.AlignCurvesXMenu.Text = "Align Curves X                   Shift+X"
        '
        'AlignCurvesYMenu
        '
        Me.AlignCurvesYMenu.Image = CType(resources.GetObject("AlignCurvesYMenu.Image"), System.Drawing.Image)
        Me.AlignCurvesYMenu.Name = "AlignCurvesYMenu"
        Me.AlignCurvesYMenu.Size = New System.Drawing.Size(268, 22)
        Me.AlignCurvesYMenu.Text = "Align Curves Y                   Shift+Y"
        '
        'AlignCurvesXYMenu
        '
        Me.AlignCurvesXYMenu.Image = CType(resources.GetObject("AlignCurvesXYMenu.Image"), System.Drawing.Image)
        Me.AlignCurvesXYMenu.Name = "AlignCurvesXYMenu"
        Me.AlignCurvesXYMenu.Size = New System.Drawing.Size(268, 22)
        Me.AlignCurvesXYMenu.Text = "Align Curves XY                 Shift+U"
        '
        'AlignCurveToGridMenu
        '
        Me.AlignCurveToGridMenu.Image = CType(resources.GetObject("AlignCurveToGridMenu.Image"), System.Drawing.Image)
        Me.AlignCurveToGridMenu.Name = "AlignCurveToGridMenu"
        Me.AlignCurveToGridMenu.Size = New System.Drawing.Size(268, 22)
        Me.AlignCurveToGridMenu.Text = "Align Curves to Grid"
        '
        'SpaceCurvesEquallyMenu
        '
        Me.SpaceCurvesEquallyMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SpaceCurveEquallyVerticalMenu, Me.SpaceCurveEquallyHorizontalMenu, Me.SpaceCurveEquallyBothMenu})
        Me.SpaceCurvesEquallyMenu.Image = CType(resources.GetObject("SpaceCurvesEquallyMenu.Image"), System.Drawing.Image)
        Me.SpaceCurvesEquallyMenu.Name = "SpaceCurvesEquallyMenu"
        Me.SpaceCurvesEquallyMenu.Size = New System.Drawing.Size(268, 22)
        Me.SpaceCurvesEquallyMenu.Text = "Space Curves Equally"
        '
        'SpaceCurveEquallyVerticalMenu
        '
        Me.SpaceCurveEquallyVerticalMenu.Image = CType(resources.GetObject("SpaceCurveEquallyVerticalMenu.Image"), System.Drawing.Image)
        Me.SpaceCurveEquallyVerticalMenu.Name = "SpaceCurveEquallyVerticalMenu"
        Me.SpaceCurveEquallyVerticalMenu.Size = New System.Drawing.Size(129, 22)
        Me.SpaceCurveEquallyVerticalMenu.Text = "Vertical"
        '
        'SpaceCurveEquallyHorizontalMenu
        '
        Me.SpaceCurveEquallyHorizontalMenu.Image = CType(resources.GetObject("SpaceCurveEquallyHorizontalMenu.Image"), System.Drawing.Image)
        Me.SpaceCurveEquallyHorizontalMenu.Name = "SpaceCurveEquallyHorizontalMenu"
        Me.SpaceCurveEquallyHorizontalMenu.Size = New System.Drawing.Size(129, 22)
        Me.SpaceCurveEquallyHorizontalMenu.Text = "Horizontal"
        '
        'SpaceCurveEquallyBothMenu
        '
        Me.SpaceCurveEquallyBothMenu.Image = CType(resources.GetObject("SpaceCurveEquallyBothMenu.Image"), System.Drawing.Image)
        Me.SpaceCurveEquallyBothMenu.Name = "SpaceCurveEquallyBothMenu"
        Me.SpaceCurveEquallyBothMenu.Size = New System.Drawing.Size(129, 22)
        Me.SpaceCurveEquallyBothMenu.Text = "Both"
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(265, 6)
        '
        'MirrorCurveInXMenu
        '
        Me.MirrorCurveInXMenu.Image = CType(resources.GetObject("MirrorCurveInXMenu.Image"), System.Drawing.Image)
        Me.MirrorCurveInXMenu.Name = "MirrorCurveInXMenu"
        Me.MirrorCurveInXMenu.Size = New System.Drawing.Size(268, 22)
        Me.MirrorCurveInXMenu.Text = "Mirror curve in X"
        '
        'MirrorCurveInYMenu
        '
        Me.MirrorCurveInYMenu.Image = CType(resources.GetObject("MirrorCurveInYMenu.Image"), System.Drawing.Image)
        Me.MirrorCurveInYMenu.Name = "MirrorCurveInYMenu"
        Me.MirrorCurveInYMenu.Size = New System.Drawing.Size(268, 22)
        Me.MirrorCurveInYMenu.Text = "Mirror curve in Y"
        '
        'MirrorCurveAboutTwoPointsMenu
        '
        Me.MirrorCurveAboutTwoPointsMenu.Image = CType(resources.GetObject("MirrorCurveAboutTwoPointsMenu.Image"), System.Drawing.Image)
        Me.MirrorCurveAboutTwoPointsMenu.Name = "MirrorCurveAboutTwoPointsMenu"
        Me.MirrorCurveAboutTwoPointsMenu.Size = New System.Drawing.Size(268, 22)
        Me.MirrorCurveAboutTwoPointsMenu.Text = "Mirror curve about two points"
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(265, 6)
        '
        'Rotate90Menu
        '
        Me.Rotate90Menu.Image = CType(resources.GetObject("Rotate90Menu.Image"), System.Drawing.Image)
        Me.Rotate90Menu.Name = "Rotate90Menu"
        Me.Rotate90Menu.Size = New System.Drawing.Size(268, 22)
        Me.Rotate90Menu.Text = "Rotate 90"
        '
        'Rotate180Menu
        '
        Me.Rotate180Menu.Image = CType(resources.GetObject("Rotate180Menu.Image"), System.Drawing.Image)
        Me.Rotate180Menu.Name = "Rotate180Menu"
        Me.Rotate180Menu.Size = New System.Drawing.Size(268, 22)
        Me.Rotate180Menu.Text = "Rotate 180"
        '
        'Rotate270Menu
        '
        Me.Rotate270Menu.Image = CType(resources.GetObject("Rotate270Menu.Image"), System.Drawing.Image)
        Me.Rotate270Menu.Name = "Rotate270Menu"
        Me.Rotate270Menu.Size = New System.Drawing.Size(268, 22)
        Me.Rotate270Menu.Text = "Rotate 270"
        '
        'RotateAtThisAngleMenu
        '
        Me.RotateAtThisAngleMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RotateAngleTextBox, Me.RotateClickHereWhenDoneButton})
        Me.RotateAtThisAngleMenu.Image = CType(resources.GetObject("RotateAtThisAngleMenu.Image"), System.Drawing.Image)
        Me.RotateAtThisAngleMenu.Name = "RotateAtThisAngleMenu"
        Me.RotateAtThisAngleMenu.Size = New System.Drawing.Size(268, 22)
        Me.RotateAtThisAngleMenu.Text = "Rotate at this angle"
        '
        'RotateAngleTextBox
        '
        Me.RotateAngleTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RotateAngleTextBox.Name = "RotateAngleTextBox"
        Me.RotateAngleTextBox.Size = New System.Drawing.Size(100, 23)
        '
        'RotateClickHereWhenDoneButton
        '
        Me.RotateClickHereWhenDoneButton.Name = "RotateClickHereWhenDoneButton"
        Me.RotateClickHereWhenDoneButton.Size = New System.Drawing.Size(197, 22)
        Me.RotateClickHereWhenDoneButton.Text = "Click Here When Ready"
        '
        'FreeRotateMenu
        '
        Me.FreeRotateMenu.Image = CType(resources.GetObject("FreeRotateMenu.Image"), System.Drawing.Image)
        Me.FreeRotateMenu.Name = "FreeRotateMenu"
        Me.FreeRotateMenu.ShowShortcutKeys = False
        Me.FreeRotateMenu.Size = New System.Drawing.Size(268, 22)
        Me.FreeRotateMenu.Text = "Rotate using two points       R"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(265, 6)
        '
        'ScaleThisAmountMenu
        '
        Me.ScaleThisAmountMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ScaleThisAmountTextBox, Me.AboutCenterClickHereWhenDoneMenu, Me.AboutOriginClickHereWhenReadyMenu})
        Me.ScaleThisAmountMenu.Image = CType(resources.GetObject("ScaleThisAmountMenu.Image"), System.Drawing.Image)
        Me.ScaleThisAmountMenu.Name = "ScaleThisAmountMenu"
        Me.ScaleThisAmountMenu.Size = New System.Drawing.Size(268, 22)
        Me.ScaleThisAmountMenu.Text = "Scale This Amount"
        '
        'ScaleThisAmountTextBox
        '
        Me.ScaleThisAmountTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ScaleThisAmountTextBox.Name = "ScaleThisAmountTextBox"
        Me.ScaleThisAmountTextBox.Size = New System.Drawing.Size(100, 23)
        '
        'AboutCenterClickHereWhenDoneMenu
        '
        Me.AboutCenterClickHereWhenDoneMenu.Name = "AboutCenterClickHereWhenDoneMenu"
        Me.AboutCenterClickHereWhenDoneMenu.Size = New System.Drawing.Size(274, 22)
        Me.AboutCenterClickHereWhenDoneMenu.Text = "About Center, Click Here When Ready"
        '
        'AboutOriginClickHereWhenReadyMenu
        '
        Me.AboutOriginClickHereWhenReadyMenu.Name = "AboutOriginClickHereWhenReadyMenu"
        Me.AboutOriginClickHereWhenReadyMenu.Size = New System.Drawing.Size(274, 22)
        Me.AboutOriginClickHereWhenReadyMenu.Text = "About Origin, Click Here When Ready"
        '
        'ScaleUsingTwoPointsMenu
        '
        Me.ScaleUsingTwoPointsMenu.Image = CType(resources.GetObject("ScaleUsingTwoPointsMenu.Image"), System.Drawing.Image)
        Me.ScaleUsingTwoPointsMenu.Name = "ScaleUsingTwoPointsMenu"
        Me.ScaleUsingTwoPointsMenu.Size = New System.Drawing.Size(268, 22)
        Me.ScaleUsingTwoPointsMenu.Text = "Scale Using Two Points                      S"
        '
        'ToolStripSeparator27
        '
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        Me.ToolStripSeparator27.Size = New System.Drawing.Size(265, 6)
        '
        'SwapInsideOutsideSatinLineMenu
        '
        Me.SwapInsideOutsideSatinLineMenu.Image = CType(resources.GetObject("SwapInsideOutsideSatinLineMenu.Image"), System.Drawing.Image)
        Me.SwapInsideOutsideSatinLineMenu.Name = "SwapInsideOutsideSatinLineMenu"
        Me.SwapInsideOutsideSatinLineMenu.Size = New System.Drawing.Size(268, 22)
        Me.SwapInsideOutsideSatinLineMenu.Text = "Swap Inside Outside Satin Lines"
        '
        'AddDelLinesCurvesMenu
        '
        Me.AddDelLinesCurvesMenu.BackColor = System.Drawing.SystemColors.Control
        Me.AddDelLinesCurvesMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AddDelLinesCurvesMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddLineBeforeMenu, Me.AddLineAfterMenu, Me.AddCurveBeforeMenu, Me.AddCurveAfterMenu, Me.ToolStripSeparator21, Me.DeleteLineOrCurveBeforeMenu, Me.AddEnpointToCurveMenu, Me.TurnLineBeforeIntoCurveToolStripMenu, Me.TurnCurveBeforeIntoLineToolStripMenu, Me.ToolStripSeparator15, Me.JoinCurvesMenu, Me.SplitCurvesMenu, Me.OffsetCurveMenu, Me.ToolStripSeparator20, Me.CreateLinearPatternFromSelectedObject, Me.CreateCircularPatternFromSelectedObjectMenu, Me.ToolStripSeparator16, Me.AddHoleToolStripMenu, Me.RemoveHoleToolStripMenu, Me.AddGraphicMenu, Me.RemoveGraphicMenu, Me.AddEmbossToolStripMenuItem, Me.RemoveEmbossToolStripMenuItem, Me.ToolStripSeparator17, Me.AddUnderlayOrStartPathMenu, Me.RemoveUnderlayMenu, Me.AddEndPathMenu, Me.RemoveEndPathMenu})
        Me.AddDelLinesCurvesMenu.Image = CType(resources.GetObject("AddDelLinesCurvesMenu.Image"), System.Drawing.Image)
        Me.AddDelLinesCurvesMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AddDelLinesCurvesMenu.Name = "AddDelLinesCurvesMenu"
        Me.AddDelLinesCurvesMenu.Size = New System.Drawing.Size(29, 22)
        Me.AddDelLinesCurvesMenu.Text = "Curve Modifications"
        Me.AddDelLinesCurvesMenu.ToolTipText = "Curve Modifications"
        '
        'AddLineBeforeMenu
        '
        Me.AddLineBeforeMenu.Image = CType(resources.GetObject("AddLineBeforeMenu.Image"), System.Drawing.Image)
        Me.AddLineBeforeMenu.Name = "AddLineBeforeMenu"
        Me.AddLineBeforeMenu.Size = New System.Drawing.Size(309, 22)
        Me.AddLineBeforeMenu.Text = "Add Line Before                                    Insert+L"
        '
        'AddLineAfterMenu
        '
        Me.AddLineAfterMenu.Image = CType(resources.GetObject("AddLineAfterMenu.Image"), System.Drawing.Image)
        Me.AddLineAfterMenu.Name = "AddLineAfterMenu"
        Me.AddLineAfterMenu.Size = New System.Drawing.Size(309, 22)
        Me.AddLineAfterMenu.Text = "Add Line After                                      End+L"
        '
        'AddCurveBeforeMenu
        '
        Me.AddCurveBeforeMenu.Image = CType(resources.GetObject("AddCurveBeforeMenu.Image"), System.Drawing.Image)
        Me.AddCurveBeforeMenu.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.AddCurveBeforeMenu.Name = "AddCurveBeforeMenu"
        Me.AddCurveBeforeMenu.Size = New System.Drawing.Size(309, 22)
        Me.AddCurveBeforeMenu.Text = "Add Curve Before                                Insert+C"
        '
        'AddCurveAfterMenu
        '
        Me.AddCurveAfterMenu.Image = CType(resources.GetObject("AddCurveAfterMenu.Image"), System.Drawing.Image)
        Me.AddCurveAfterMenu.Name = "AddCurveAfterMenu"
        Me.AddCurveAfterMenu.Size = New System.Drawing.Size(309, 22)
        Me.AddCurveAfterMenu.Text = "Add Curve After                                   End+C"
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(306, 6)
        '
        'DeleteLineOrCurveBeforeMenu
        '
        Me.DeleteLineOrCurveBeforeMenu.Image = CType(resources.GetObject("DeleteLineOrCurveBeforeMenu.Image"), System.Drawing.Image)
        Me.DeleteLineOrCurveBeforeMenu.Name = "DeleteLineOrCurveBeforeMenu"
        Me.DeleteLineOrCurveBeforeMenu.Size = New System.Drawing.Size(309, 22)
        Me.DeleteLineOrCurveBeforeMenu.Text = "Delete Line or Curve Before                D"
        '
        'AddEnpointToCurveMenu
        '
        Me.AddEnpointToCurveMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SplitCurvePercentageText, Me.PickAPercentagePointOnCurveMenuItem, Me.PickAPointOnCurveMenu})
        Me.AddEnpointToCurveMenu.Image = CType(resources.GetObject("AddEnpointToCurveMenu.Image"), System.Drawing.Image)
        Me.AddEnpointToCurveMenu.Name = "AddEnpointToCurveMenu"
        Me.AddEnpointToCurveMenu.ShowShortcutKeys = False
        Me.AddEnpointToCurveMenu.Size = New System.Drawing.Size(309, 22)
        Me.AddEnpointToCurveMenu.Text = "Add End Points To Curve"
        '
        'SplitCurvePercentageText
        '
        Me.SplitCurvePercentageText.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitCurvePercentageText.Name = "SplitCurvePercentageText"
        Me.SplitCurvePercentageText.Size = New System.Drawing.Size(100, 23)
        '
        'PickAPercentagePointOnCurveMenuItem
        '
        Me.PickAPercentagePointOnCurveMenuItem.Name = "PickAPercentagePointOnCurveMenuItem"
        Me.PickAPercentagePointOnCurveMenuItem.Size = New System.Drawing.Size(247, 22)
        Me.PickAPercentagePointOnCurveMenuItem.Text = "Pick a percentage point on curve"
        '
        'PickAPointOnCurveMenu
        '
        Me.PickAPointOnCurveMenu.Name = "PickAPointOnCurveMenu"
        Me.PickAPointOnCurveMenu.Size = New System.Drawing.Size(247, 22)
        Me.PickAPointOnCurveMenu.Text = "Pick a point on curve"
        '
        'TurnLineBeforeIntoCurveToolStripMenu
        '
        Me.TurnLineBeforeIntoCurveToolStripMenu.Image = CType(resources.GetObject("TurnLineBeforeIntoCurveToolStripMenu.Image"), System.Drawing.Image)
        Me.TurnLineBeforeIntoCurveToolStripMenu.Name = "TurnLineBeforeIntoCurveToolStripMenu"
        Me.TurnLineBeforeIntoCurveToolStripMenu.Size = New System.Drawing.Size(309, 22)
        Me.TurnLineBeforeIntoCurveToolStripMenu.Text = "Turn Line Into Curve"
        Me.TurnLineBeforeIntoCurveToolStripMenu.Visible = False
        '
        'TurnCurveBeforeIntoLineToolStripMenu
        '
        Me.TurnCurveBeforeIntoLineToolStripMenu.Image = CType(resources.GetObject("TurnCurveBeforeIntoLineToolStripMenu.Image"), System.Drawing.Image)
        Me.TurnCurveBeforeIntoLineToolStripMenu.Name = "TurnCurveBeforeIntoLineToolStripMenu"
        Me.TurnCurveBeforeIntoLineToolStripMenu.Size = New System.Drawing.Size(309, 22)
        Me.TurnCurveBeforeIntoLineToolStripMenu.Text = "Turn Curve Into Line"
        Me.TurnCurveBeforeIntoLineToolStripMenu.Visible = False
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(306, 6)
        '
        'JoinCurvesMenu
        '
        Me.JoinCurvesMenu.Image = CType(resources.GetObject("JoinCurvesMenu.Image"), System.Drawing.Image)
        Me.JoinCurvesMenu.Name = "JoinCurvesMenu"
        Me.JoinCurvesMenu.Size = New System.Drawing.Size(309, 22)
        Me.JoinCurvesMenu.Text = "Join Curves                                           J"
        '
        'SplitCurvesMenu
        '
        Me.SplitCurvesMenu.Image = CType(resources.GetObject("SplitCurvesMenu.Image"), System.Drawing.Image)
        Me.SplitCurvesMenu.Name = "SplitCurvesMenu"
        Me.SplitCurvesMenu.Size = New System.Drawing.Size(309, 22)
        Me.SplitCurvesMenu.Text = "Split Curves                                          Shift+J"
        '
        'OffsetCurveMenu
        '
        Me.OffsetCurveMenu.Image = CType(resources.GetObject("OffsetCurveMenu.Image"), System.Drawing.Image)
        Me.OffsetCurveMenu.Name = "OffsetCurveMenu"
        Me.OffsetCurveMenu.Size = New System.Drawing.Size(309, 22)
        Me.OffsetCurveMenu.Text = "Offset Curve"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(306, 6)
        '
        'CreateLinearPatternFromSelectedObject
        '
        Me.CreateLinearPatternFromSelectedObject.Image = CType(resources.GetObject("CreateLinearPatternFromSelectedObject.Image"), System.Drawing.Image)
        Me.CreateLinearPatternFromSelectedObject.Name = "CreateLinearPatternFromSelectedObject"
        Me.CreateLinearPatternFromSelectedObject.Size = New System.Drawing.Size(309, 22)
        Me.CreateLinearPatternFromSelectedObject.Text = "Create Linear Pattern From Selected Object"
        '
        'CreateCircularPatternFromSelectedObjectMenu
        '
        Me.CreateCircularPatternFromSelectedObjectMenu.Image = CType(resources.GetObject("CreateCircularPatternFromSelectedObjectMenu.Image"), System.Drawing.Image)
        Me.CreateCircularPatternFromSelectedObjectMenu.Name = "CreateCircularPatternFromSelectedObjectMenu"
        Me.CreateCircularPatternFromSelectedObjectMenu.Size = New System.Drawing.Size(309, 22)
        Me.CreateCircularPatternFromSelectedObjectMenu.Text = "Create Circular Pattern From Select Object"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(306, 6)
        '
        'AddHoleToolStripMenu
        '
        Me.AddHoleToolStripMenu.Image = CType(resources.GetObject("AddHoleToolStripMenu.Image"), System.Drawing.Image)
        Me.AddHoleToolStripMenu.Name = "AddHoleToolStripMenu"
        Me.AddHoleToolStripMenu.Size = New System.Drawing.Size(309, 22)
        Me.AddHoleToolStripMenu.Text = "Add Hole"
        '
        'RemoveHoleToolStripMenu
        '
        Me.RemoveHoleToolStripMenu.Image = CType(resources.GetObject("RemoveHoleToolStripMenu.Image"), System.Drawing.Image)
        Me.RemoveHoleToolStripMenu.Name = "RemoveHoleToolStripMenu"
        Me.RemoveHoleToolStripMenu.Size = New System.Drawing.Size(309, 22)
        Me.RemoveHoleToolStripMenu.Text = "Remove Hole"
        '
        'AddGraphicMenu
        '
        Me.AddGraphicMenu.Image = CType(resources.GetObject("AddGraphicMenu.Image"), System.Drawing.Image)
        Me.AddGraphicMenu.Name = "AddGraphicMenu"
        Me.AddGraphicMenu.ShowShortcutKeys = False
        Me.AddGraphicMenu.Size = New System.Drawing.Size(309, 22)
        Me.AddGraphicMenu.Text = "Add Graphic"
        '
        'RemoveGraphicMenu
        '
        Me.RemoveGraphicMenu.Image = CType(resources.GetObject("RemoveGraphicMenu.Image"), System.Drawing.Image)
        Me.RemoveGraphicMenu.Name = "RemoveGraphicMenu"
        Me.RemoveGraphicMenu.Size = New System.Drawing.Size(309, 22)
        Me.RemoveGraphicMenu.Text = "Remove Graphic"
        '
        'AddEmbossToolStripMenuItem
        '
        Me.AddEmbossToolStripMenuItem.Name = "AddEmbossToolStripMenuItem"
        Me.AddEmbossToolStripMenuItem.Size = New System.Drawing.Size(309, 22)
        Me.AddEmbossToolStripMenuItem.Text = "Add Emboss"
        Me.AddEmbossToolStripMenuItem.Visible = False
        '
        'RemoveEmbossToolStripMenuItem
        '
        Me.RemoveEmbossToolStripMenuItem.Name = "RemoveEmbossToolStripMenuItem"
        Me.RemoveEmbossToolStripMenuItem.Size = New System.Drawing.Size(309, 22)
        Me.RemoveEmbossToolStripMenuItem.Text = "Remove Emboss"
        Me.RemoveEmbossToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(306, 6)
        '
        'AddUnderlayOrStartPathMenu
        '
        Me.AddUnderlayOrStartPathMenu.Image = CType(resources.GetObject("AddUnderlayOrStartPathMenu.Image"), System.Drawing.Image)
        Me.AddUnderlayOrStartPathMenu.Name = "AddUnderlayOrStartPathMenu"
        Me.AddUnderlayOrStartPathMenu.Size = New System.Drawing.Size(309, 22)
        Me.AddUnderlayOrStartPathMenu.Text = "Add Underlay Or Start Path"
        '
        'RemoveUnderlayMenu
        '
        Me.RemoveUnderlayMenu.Image = CType(resources.GetObject("RemoveUnderlayMenu.Image"), System.Drawing.Image)
        Me.RemoveUnderlayMenu.Name = "RemoveUnderlayMenu"
        Me.RemoveUnderlayMenu.Size = New System.Drawing.Size(309, 22)
        Me.RemoveUnderlayMenu.Text = "Remove Underlay Or Start Path"
        '
        'AddEndPathMenu
        '
        Me.AddEndPathMenu.Image = CType(resources.GetObject("AddEndPathMenu.Image"), System.Drawing.Image)
        Me.AddEndPathMenu.Name = "AddEndPathMenu"
        Me.AddEndPathMenu.Size = New System.Drawing.Size(309, 22)
        Me.AddEndPathMenu.Text = "Add End Path"
        '
        'RemoveEndPathMenu
        '
        Me.RemoveEndPathMenu.Image = CType(resources.GetObject("RemoveEndPathMenu.Image"), System.Drawing.Image)
        Me.RemoveEndPathMenu.Name = "RemoveEndPathMenu"
        Me.RemoveEndPathMenu.Size = New System.Drawing.Size(309, 22)
        Me.RemoveEndPathMenu.Text = "Remove End Path"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(6, 25)
        '
        'MoveGraphicMenu
        '
        Me.MoveGraphicMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.MoveGraphicMenu.Image = CType(resources.GetObject("MoveGraphicMenu.Image"), System.Drawing.Image)
        Me.MoveGraphicMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.MoveGraphicMenu.Name = "MoveGraphicMenu"
        Me.MoveGraphicMenu.Size = New System.Drawing.Size(23, 22)
        Me.MoveGraphicMenu.ToolTipText = "Move     M"
        '
        'MoveByDimensionMenu
        '
        Me.MoveByDimensionMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.MoveByDimensionMenu.Image = CType(resources.GetObject("MoveByDimensionMenu.Image"), System.Drawing.Image)
        Me.MoveByDimensionMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.MoveByDimensionMenu.Name = "MoveByDimensionMenu"
        Me.MoveByDimensionMenu.Size = New System.Drawing.Size(23, 22)
        Me.MoveByDimensionMenu.Text = "Move By Dimension"
        '
        'PanMenu
        '
        Me.PanMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PanMenu.Image = CType(resources.GetObject("PanMenu.Image"), System.Drawing.Image)
        Me.PanMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PanMenu.Name = "PanMenu"
        Me.PanMenu.Size = New System.Drawing.Size(23, 22)
        Me.PanMenu.ToolTipText = "Pan Canvas    P or use Right Mouse Drag"
        '
        'PanToCenterMenu
        '
        Me.PanToCenterMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PanToCenterMenu.Image = CType(resources.GetObject("PanToCenterMenu.Image"), System.Drawing.Image)
        Me.PanToCenterMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PanToCenterMenu.Name = "PanToCenterMenu"
        Me.PanToCenterMenu.Size = New System.Drawing.Size(23, 22)
        Me.PanToCenterMenu.Text = "PanToCenterButton"
        Me.PanToCenterMenu.ToolTipText = "Pan To Center"
        '
        'ShowHideMenu
        '
        Me.ShowHideMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ShowHideMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConstructionLinesMenu, Me.PathPointsMenu, Me.StichLinesMenu, Me.StichPointsMenu, Me.StitchStartStopMenu, Me.JumpStichesMenu, Me.ToolStripSeparator28, Me.QuickEditBoxMenu, Me.CurveHandlesMenu, Me.ControlPointTangentsMenu, Me.HandleIDsMenu, Me.GraphicIDsMenu, Me.ToolStripSeparator29, Me.GridLinesMenu, Me.RulerMenu, Me.StitchDistanceGuideMarkerMenu})
        Me.ShowHideMenu.Image = CType(resources.GetObject("ShowHideMenu.Image"), System.Drawing.Image)
        Me.ShowHideMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ShowHideMenu.Name = "ShowHideMenu"
        Me.ShowHideMenu.Size = New System.Drawing.Size(32, 22)
        Me.ShowHideMenu.ToolTipText = "Show Hide "
        '
        'ConstructionLinesMenu
        '
        Me.ConstructionLinesMenu.Checked = True
        Me.ConstructionLinesMenu.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ConstructionLinesMenu.Name = "ConstructionLinesMenu"
        Me.ConstructionLinesMenu.Size = New System.Drawing.Size(226, 22)
        Me.ConstructionLinesMenu.Text = "Construction Lines"
        '
        'PathPointsMenu
        '
        Me.PathPointsMenu.Checked = True
        Me.PathPointsMenu.CheckState = System.Windows.Forms.CheckState.Checked
        Me.PathPointsMenu.Name = "PathPointsMenu"
        Me.PathPointsMenu.Size = New System.Drawing.Size(226, 22)
        Me.PathPointsMenu.Text = "Path Points"
        '
        'StichLinesMenu
        '
        Me.StichLinesMenu.Checked = True
        Me.StichLinesMenu.CheckState = System.Windows.Forms.CheckState.Checked
        Me.StichLinesMenu.Name = "StichLinesMenu"
        Me.StichLinesMenu.Size = New System.Drawing.Size(226, 22)
        Me.StichLinesMenu.Text = "Stitch Lines"
        Me.StichLinesMenu.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        '
        'StichPointsMenu
        '
        Me.StichPointsMenu.Checked = True
        Me.StichPointsMenu.CheckState = System.Windows.Forms.CheckState.Checked
        Me.StichPointsMenu.Name = "StichPointsMenu"
        Me.StichPointsMenu.Size = New System.Drawing.Size(226, 22)
        Me.StichPointsMenu.Text = "Stich Points"
        '
        'StitchStartStopMenu
        '
        Me.StitchStartStopMenu.Checked = True
        Me.StitchStartStopMenu.CheckState = System.Windows.Forms.CheckState.Checked
        Me.StitchStartStopMenu.Name = "StitchStartStopMenu"
        Me.StitchStartStopMenu.Size = New System.Drawing.Size(226, 22)
        Me.StitchStartStopMenu.Text = "Stitch Start Stop"
        Me.StitchStartStopMenu.ToolTipText = "Stich Start Stop"
        '
        'JumpStichesMenu
        '
        Me.JumpStichesMenu.Name = "JumpStichesMenu"
        Me.JumpStichesMenu.Size = New System.Drawing.Size(226, 22)
        Me.JumpStichesMenu.Text = "Jump Stiches"
        '
        'ToolStripSeparator28
        '
        Me.ToolStripSeparator28.Name = "ToolStripSeparator28"
        Me.ToolStripSeparator28.Size = New System.Drawing.Size(223, 6)
        '
        'QuickEditBoxMenu
        '
        Me.QuickEditBoxMenu.Name = "QuickEditBoxMenu"
        Me.QuickEditBoxMenu.Size = New System.Drawing.Size(226, 22)
        Me.QuickEditBoxMenu.Text = "Quick Edit Box"
        '
        'CurveHandlesMenu
        '
        Me.CurveHandlesMenu.Checked = True
        Me.CurveHandlesMenu.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CurveHandlesMenu.Name = "CurveHandlesMenu"
        Me.CurveHandlesMenu.Size = New System.Drawing.Size(226, 22)
        Me.CurveHandlesMenu.Text = "Curve Handles"
        Me.CurveHandlesMenu.ToolTipText = "Show all handles"
        '
        'ControlPointTangentsMenu
        '
        Me.ControlPointTangentsMenu.Name = "ControlPointTangentsMenu"
        Me.ControlPointTangentsMenu.Size = New System.Drawing.Size(226, 22)
        Me.ControlPointTangentsMenu.Text = "Control Point Tangents"
        '
        'HandleIDsMenu
        '
        Me.HandleIDsMenu.Checked = True
        Me.HandleIDsMenu.CheckState = System.Windows.Forms.CheckState.Checked
        Me.HandleIDsMenu.Name = "HandleIDsMenu"
        Me.HandleIDsMenu.Size = New System.Drawing.Size(226, 22)
        Me.HandleIDsMenu.Text = "Handle IDs"
        '
        'GraphicIDsMenu
        '
        Me.GraphicIDsMenu.Name = "GraphicIDsMenu"
        Me.GraphicIDsMenu.Size = New System.Drawing.Size(226, 22)
        Me.GraphicIDsMenu.Text = "Graphic IDs"
        '
        'ToolStripSeparator29
        '
        Me.ToolStripSeparator29.Name = "ToolStripSeparator29"
        Me.ToolStripSeparator29.Size = New System.Drawing.Size(223, 6)
        '
        'GridLinesMenu
        '
        Me.GridLinesMenu.Checked = True
        Me.GridLinesMenu.CheckState = System.Windows.Forms.CheckState.Checked
        Me.GridLinesMenu.Name = "GridLinesMenu"
        Me.GridLinesMenu.Size = New System.Drawing.Size(226, 22)
        Me.GridLinesMenu.Text = "Grid Lines"
        '
        'RulerMenu
        '
        Me.RulerMenu.Name = "RulerMenu"
        Me.RulerMenu.Size = New System.Drawing.Size(226, 22)
        Me.RulerMenu.Text = "Ruler"
        '
        'StitchDistanceGuideMarkerMenu
        '
        Me.StitchDistanceGuideMarkerMenu.Name = "StitchDistanceGuideMarkerMenu"
        Me.StitchDistanceGuideMarkerMenu.Size = New System.Drawing.Size(226, 22)
        Me.StitchDistanceGuideMarkerMenu.Text = "Stitch Distance Guide Marker"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(6, 25)
        '
        'GroupMenu
        '
        Me.GroupMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.GroupMenu.Image = CType(resources.GetObject("GroupMenu.Image"), System.Drawing.Image)
        Me.GroupMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.GroupMenu.Name = "GroupMenu"
        Me.GroupMenu.Size = New System.Drawing.Size(23, 22)
        Me.GroupMenu.ToolTipText = "Group"
        '
        'UnGroupMenu
        '
        Me.UnGroupMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.UnGroupMenu.Image = CType(resources.GetObject("UnGroupMenu.Image"), System.Drawing.Image)
        Me.UnGroupMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.UnGroupMenu.Name = "UnGroupMenu"
        Me.UnGroupMenu.Size = New System.Drawing.Size(23, 22)
        Me.UnGroupMenu.Text = "UnGroup"
        '
        'HoopMainMenu
        '
        Me.HoopMainMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.HoopMainMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SetHoopMenu, Me.SnapToHoopMenu, Me.SnapToStitchMarkerMenu, Me.CalibrateScreenToolStripMenuItem})
        Me.HoopMainMenu.Image = CType(resources.GetObject("HoopMainMenu.Image"), System.Drawing.Image)
        Me.HoopMainMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HoopMainMenu.Name = "HoopMainMenu"
        Me.HoopMainMenu.Size = New System.Drawing.Size(29, 22)
        Me.HoopMainMenu.Text = "Hoop settings"
        '
        'SetHoopMenu
        '
        Me.SetHoopMenu.Name = "SetHoopMenu"
        Me.SetHoopMenu.Size = New System.Drawing.Size(192, 22)
        Me.SetHoopMenu.Text = "Set Hoop"
        '
        'SnapToHoopMenu
        '
        Me.SnapToHoopMenu.Name = "SnapToHoopMenu"
        Me.SnapToHoopMenu.Size = New System.Drawing.Size(192, 22)
        Me.SnapToHoopMenu.Text = "Snap to Grid     Shift+S"
        '
        'SnapToStitchMarkerMenu
        '
        Me.SnapToStitchMarkerMenu.Name = "SnapToStitchMarkerMenu"
        Me.SnapToStitchMarkerMenu.Size = New System.Drawing.Size(192, 22)
        Me.SnapToStitchMarkerMenu.Text = "Snap to Stitch Marker"
        '
        'CalibrateScreenToolStripMenuItem
        '
        Me.CalibrateScreenToolStripMenuItem.Name = "CalibrateScreenToolStripMenuItem"
        Me.CalibrateScreenToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.CalibrateScreenToolStripMenuItem.Text = "Calibrate Screen Size"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(6, 25)
        '
        'DeleteButtonMenu
        '
        Me.DeleteButtonMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DeleteButtonMenu.Image = CType(resources.GetObject("DeleteButtonMenu.Image"), System.Drawing.Image)
        Me.DeleteButtonMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DeleteButtonMenu.Name = "DeleteButtonMenu"
        Me.DeleteButtonMenu.Size = New System.Drawing.Size(23, 22)
        Me.DeleteButtonMenu.Text = "Delete"
        Me.DeleteButtonMenu.ToolTipText = "Delete"
        '
        'EngineeringModeMenu
        '
        Me.EngineeringModeMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.EngineeringModeMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddFontToolStripMenuItem, Me.EditSelectedLetterToolStripMenuItem, Me.SaveEditsToSelectedLetterToolStripMenuItem, Me.CopyLettersObjectsToolStripMenuItem, Me.CleanLettersOfMultipleChildObjectsToolStripMenuItem, Me.AddLockToolStripMenuItem, Me.SetEndOffsetToolStripMenuItem1, Me.SetAddStichesToolStripMenuItem, Me.UnhideEveryoneToolStripMenuItem1, Me.SingleStitchesToolStripMenuItem, Me.TripleStitchesToolStripMenuItem, Me.SetLettersToAutoToolStripMenuItem, Me.MakeItALetterToolStripMenuItem, Me.ForceUpdateToolStripMenuItem, Me.ScaleLettersToolStripMenuItem, Me.CheckMissingStartPathsAllToolStripMenuItem, Me.CheckLettersMenuButton, Me.InspectLettersToolStripMenuItem, Me.SnapOnIconMenu, Me.OKIconMenu, Me.ContinueIconMenu, Me.SnapOffIconMenu, Me.OKContinueIconMenu, Me.DeletePointIconMenuItem, Me.MazeToolStripMenuItem, Me.ShowStitchesMenu, Me.HideStitchesMenu, Me.SnapToMarkerOnMenu, Me.SnapToMarkerOffMenu})
        Me.EngineeringModeMenu.Image = CType(resources.GetObject("EngineeringModeMenu.Image"), System.Drawing.Image)
        Me.EngineeringModeMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.EngineeringModeMenu.Name = "EngineeringModeMenu"
        Me.EngineeringModeMenu.Size = New System.Drawing.Size(29, 22)
        Me.EngineeringModeMenu.Text = "ToolStripDropDownButton1"
        Me.EngineeringModeMenu.ToolTipText = "Engineering Menu"
        Me.EngineeringModeMenu.Visible = False
        '
        'AddFontToolStripMenuItem
        '
        Me.AddFontToolStripMenuItem.Name = "AddFontToolStripMenuItem"
        Me.AddFontToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.AddFontToolStripMenuItem.Text = "Add Font"
        '
        'EditSelectedLetterToolStripMenuItem
        '
        Me.EditSelectedLetterToolStripMenuItem.Name = "EditSelectedLetterToolStripMenuItem"
        Me.EditSelectedLetterToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.EditSelectedLetterToolStripMenuItem.Text = "Edit Selected Letter"
        '
        'SaveEditsToSelectedLetterToolStripMenuItem
        '
        Me.SaveEditsToSelectedLetterToolStripMenuItem.Name = "SaveEditsToSelectedLetterToolStripMenuItem"
        Me.SaveEditsToSelectedLetterToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.SaveEditsToSelectedLetterToolStripMenuItem.Text = "Save Edits To Selected Letter"
        '
        'CopyLettersObjectsToolStripMenuItem
        '
        Me.CopyLettersObjectsToolStripMenuItem.Name = "CopyLettersObjectsToolStripMenuItem"
        Me.CopyLettersObjectsToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.CopyLettersObjectsToolStripMenuItem.Text = "Copy Letters Objects"
        '
        'CleanLettersOfMultipleChildObjectsToolStripMenuItem
        '
        Me.CleanLettersOfMultipleChildObjectsToolStripMenuItem.Name = "CleanLettersOfMultipleChildObjectsToolStripMenuItem"
        Me.CleanLettersOfMultipleChildObjectsToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.CleanLettersOfMultipleChildObjectsToolStripMenuItem.Text = "Clean Letters of Multiple Child Objects"
        '
        'AddLockToolStripMenuItem
        '
        Me.AddLockToolStripMenuItem.Name = "AddLockToolStripMenuItem"
        Me.AddLockToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.AddLockToolStripMenuItem.Text = "End Lock Last Child"
        '
        'SetEndOffsetToolStripMenuItem1
        '
        Me.SetEndOffsetToolStripMenuItem1.Name = "SetEndOffsetToolStripMenuItem1"
        Me.SetEndOffsetToolStripMenuItem1.Size = New System.Drawing.Size(277, 22)
        Me.SetEndOffsetToolStripMenuItem1.Text = "Set End Offset"
        '
        'SetAddStichesToolStripMenuItem
        '
        Me.SetAddStichesToolStripMenuItem.Name = "SetAddStichesToolStripMenuItem"
        Me.SetAddStichesToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.SetAddStichesToolStripMenuItem.Text = "Set Stitch Length and Add Stiches"
        '
        'UnhideEveryoneToolStripMenuItem1
        '
        Me.UnhideEveryoneToolStripMenuItem1.Name = "UnhideEveryoneToolStripMenuItem1"
        Me.UnhideEveryoneToolStripMenuItem1.Size = New System.Drawing.Size(277, 22)
        Me.UnhideEveryoneToolStripMenuItem1.Text = "Unhide everyone"
        '
        'SingleStitchesToolStripMenuItem
        '
        Me.SingleStitchesToolStripMenuItem.Name = "SingleStitchesToolStripMenuItem"
        Me.SingleStitchesToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.SingleStitchesToolStripMenuItem.Text = "Single Stitches"
        '
        'TripleStitchesToolStripMenuItem
        '
        Me.TripleStitchesToolStripMenuItem.Name = "TripleStitchesToolStripMenuItem"
        Me.TripleStitchesToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.TripleStitchesToolStripMenuItem.Text = "Triple Stitches"
        '
        'SetLettersToAutoToolStripMenuItem
        '
        Me.SetLettersToAutoToolStripMenuItem.Name = "SetLettersToAutoToolStripMenuItem"
        Me.SetLettersToAutoToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.SetLettersToAutoToolStripMenuItem.Text = "Set Letters to auto"
        '
        'MakeItALetterToolStripMenuItem
        '
        Me.MakeItALetterToolStripMenuItem.Name = "MakeItALetterToolStripMenuItem"
        Me.MakeItALetterToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.MakeItALetterToolStripMenuItem.Text = "Make It a letter"
        '
        'ForceUpdateToolStripMenuItem
        '
        Me.ForceUpdateToolStripMenuItem.Name = "ForceUpdateToolStripMenuItem"
        Me.ForceUpdateToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.ForceUpdateToolStripMenuItem.Text = "Force Update"
        '
        'ScaleLettersToolStripMenuItem
        '
        Me.ScaleLettersToolStripMenuItem.Name = "ScaleLettersToolStripMenuItem"
        Me.ScaleLettersToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.ScaleLettersToolStripMenuItem.Text = "Scale Letters"
        '
        'CheckMissingStartPathsAllToolStripMenuItem
        '
        Me.CheckMissingStartPathsAllToolStripMenuItem.Name = "CheckMissingStartPathsAllToolStripMenuItem"
        Me.CheckMissingStartPathsAllToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.CheckMissingStartPathsAllToolStripMenuItem.Text = "Check Missing Start Paths All"
        '
        'CheckLettersMenuButton
        '
        Me.CheckLettersMenuButton.Name = "CheckLettersMenuButton"
        Me.CheckLettersMenuButton.Size = New System.Drawing.Size(277, 22)
        Me.CheckLettersMenuButton.Text = "Check Missing Start Paths Single"
        '
        'InspectLettersToolStripMenuItem
        '
        Me.InspectLettersToolStripMenuItem.Name = "InspectLettersToolStripMenuItem"
        Me.InspectLettersToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.InspectLettersToolStripMenuItem.Text = "Inspect Letters"
        '
        'SnapOnIconMenu
        '
        Me.SnapOnIconMenu.Image = CType(resources.GetObject("SnapOnIconMenu.Image"), System.Drawing.Image)
        Me.SnapOnIconMenu.Name = "SnapOnIconMenu"
        Me.SnapOnIconMenu.Size = New System.Drawing.Size(277, 22)
        Me.SnapOnIconMenu.Text = "Snap On Icon"
        Me.SnapOnIconMenu.Visible = False
        '
        'OKIconMenu
        '
        Me.OKIconMenu.Image = CType(resources.GetObject("OKIconMenu.Image"), System.Drawing.Image)
        Me.OKIconMenu.Name = "OKIconMenu"
        Me.OKIconMenu.Size = New System.Drawing.Size(277, 22)
        Me.OKIconMenu.Text = "OK Icon"
        Me.OKIconMenu.Visible = False
        '
        'ContinueIconMenu
        '
        Me.ContinueIconMenu.Image = CType(resources.GetObject("ContinueIconMenu.Image"), System.Drawing.Image)
        Me.ContinueIconMenu.Name = "ContinueIconMenu"
        Me.ContinueIconMenu.Size = New System.Drawing.Size(277, 22)
        Me.ContinueIconMenu.Text = "Continue Icon"
        Me.ContinueIconMenu.Visible = False
        '
        'SnapOffIconMenu
        '
        Me.SnapOffIconMenu.Image = CType(resources.GetObject("SnapOffIconMenu.Image"), System.Drawing.Image)
        Me.SnapOffIconMenu.Name = "SnapOffIconMenu"
        Me.SnapOffIconMenu.Size = New System.Drawing.Size(277, 22)
        Me.SnapOffIconMenu.Text = "Snap Off Icon"
        Me.SnapOffIconMenu.Visible = False
        '
        'OKContinueIconMenu
        '
        Me.OKContinueIconMenu.Image = CType(resources.GetObject("OKContinueIconMenu.Image"), System.Drawing.Image)
        Me.OKContinueIconMenu.Name = "OKContinueIconMenu"
        Me.OKContinueIconMenu.Size = New System.Drawing.Size(277, 22)
        Me.OKContinueIconMenu.Text = "OKContinueIcon"
        Me.OKContinueIconMenu.Visible = False
        '
        'DeletePointIconMenuItem
        '
        Me.DeletePointIconMenuItem.Image = CType(resources.GetObject("DeletePointIconMenuItem.Image"), System.Drawing.Image)
        Me.DeletePointIconMenuItem.Name = "DeletePointIconMenuItem"
        Me.DeletePointIconMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.DeletePointIconMenuItem.Text = "Delete Point Icon"
        Me.DeletePointIconMenuItem.Visible = False
        '
        'MazeToolStripMenuItem
        '
        Me.MazeToolStripMenuItem.Name = "MazeToolStripMenuItem"
        Me.MazeToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.MazeToolStripMenuItem.Text = "Maze"
        Me.MazeToolStripMenuItem.Visible = False
        '
        'ShowStitchesMenu
        '
        Me.ShowStitchesMenu.Image = CType(resources.GetObject("ShowStitchesMenu.Image"), System.Drawing.Image)
        Me.ShowStitchesMenu.Name = "ShowStitchesMenu"
        Me.ShowStitchesMenu.Size = New System.Drawing.Size(277, 22)
        Me.ShowStitchesMenu.Text = "show stitches"
        Me.ShowStitchesMenu.Visible = False
        '
        'HideStitchesMenu
        '
        Me.HideStitchesMenu.Image = CType(resources.GetObject("HideStitchesMenu.Image"), System.Drawing.Image)
        Me.HideStitchesMenu.Name = "HideStitchesMenu"
        Me.HideStitchesMenu.Size = New System.Drawing.Size(277, 22)
        Me.HideStitchesMenu.Text = "hide stitches"
        Me.HideStitchesMenu.Visible = False
        '
        'SnapToMarkerOnMenu
        '
        Me.SnapToMarkerOnMenu.Image = CType(resources.GetObject("SnapToMarkerOnMenu.Image"), System.Drawing.Image)
        Me.SnapToMarkerOnMenu.Name = "SnapToMarkerOnMenu"
        Me.SnapToMarkerOnMenu.Size = New System.Drawing.Size(277, 22)
        Me.SnapToMarkerOnMenu.Text = "SnapToMarkerOn"
        Me.SnapToMarkerOnMenu.Visible = False
        '
        'SnapToMarkerOffMenu
        '
        Me.SnapToMarkerOffMenu.Image = CType(resources.GetObject("SnapToMarkerOffMenu.Image"), System.Drawing.Image)
        Me.SnapToMarkerOffMenu.Name = "SnapToMarkerOffMenu"
        Me.SnapToMarkerOffMenu.Size = New System.Drawing.Size(277, 22)
        Me.SnapToMarkerOffMenu.Text = "SnapToMarkerOff"
        Me.SnapToMarkerOffMenu.Visible = False
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InstructionStatusBar, Me.NumberOfStiches, Me.XPosStatusBar, Me.YPosStatusBar})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 718)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(1220, 24)
        Me.StatusStrip.TabIndex = 7
        Me.StatusStrip.Text = "StatusStrip"
        '
        'InstructionStatusBar
        '
        Me.InstructionStatusBar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.InstructionStatusBar.Name = "InstructionStatusBar"
        Me.InstructionStatusBar.Size = New System.Drawing.Size(1011, 19)
        Me.InstructionStatusBar.Spring = True
        Me.InstructionStatusBar.Text = "Status"
        Me.InstructionStatusBar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NumberOfStiches
        '
        Me.NumberOfStiches.AutoSize = False
        Me.NumberOfStiches.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.NumberOfStiches.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.NumberOfStiches.Name = "NumberOfStiches"
        Me.NumberOfStiches.Size = New System.Drawing.Size(60, 19)
        '
        'XPosStatusBar
        '
        Me.XPosStatusBar.AutoSize = False
        Me.XPosStatusBar.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.XPosStatusBar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.XPosStatusBar.Name = "XPosStatusBar"
        Me.XPosStatusBar.Size = New System.Drawing.Size(65, 19)
        '
        'YPosStatusBar
        '
        Me.YPosStatusBar.AutoSize = False
        Me.YPosStatusBar.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.YPosStatusBar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.YPosStatusBar.Name = "YPosStatusBar"
        Me.YPosStatusBar.Size = New System.Drawing.Size(69, 19)
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 1220.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 560.0!))
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 698)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1220, 20)
        Me.TableLayoutPanel1.TabIndex = 11
        '
        'TabletToolStrip
        '
        Me.TabletToolStrip.Dock = System.Windows.Forms.DockStyle.Right
        Me.TabletToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PanLeftButton, Me.PanRightButton, Me.PanUpButton, Me.PanDownButton, Me.ToolStripSeparator22, Me.DeleteLastPointButton, Me.OKContinueButton, Me.OKButton, Me.ToolStripSeparator23, Me.SelectThenEditMenu, Me.SelectThenMoveMenu, Me.SelectThenScaleMenu, Me.SelectThenRotateMenu, Me.DuplicateTabletMenu, Me.DuplicateAndMakeSatinMenu, Me.DuplicateAndMakeSingleMenu, Me.JoinCurvesTabletButton, Me.SplitCurvesTabletButton, Me.ToolStripButton3, Me.PickAPointOnCurveTabletMenu, Me.EditPointsQuickMenu, Me.ScaleUsingTwoPointsTabletButton, Me.RotateUsingTwoPointsTabletButton, Me.ReverserPointOrderTabletMenu, Me.SwapInsideAndOutsideSatinMenu, Me.ToolStripSeparator24, Me.QuickEditBoxTabletMenu, Me.SnapOnOffMenu, Me.SnapToMarkerQuickMenu, Me.ShowOrHideStitchesMenu, Me.TableRightMouseButton, Me.KeyboardKeyMenu})
        Me.TabletToolStrip.Location = New System.Drawing.Point(1190, 49)
        Me.TabletToolStrip.Name = "TabletToolStrip"
        Me.TabletToolStrip.Size = New System.Drawing.Size(30, 649)
        Me.TabletToolStrip.TabIndex = 13
        Me.TabletToolStrip.Text = "TabletToolStrip"
        '
        'PanLeftButton
        '
        Me.PanLeftButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PanLeftButton.Image = CType(resources.GetObject("PanLeftButton.Image"), System.Drawing.Image)
        Me.PanLeftButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PanLeftButton.Name = "PanLeftButton"
        Me.PanLeftButton.Size = New System.Drawing.Size(27, 20)
        Me.PanLeftButton.ToolTipText = "Nudge Left"
        '
        'PanRightButton
        '
        Me.PanRightButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PanRightButton.Image = CType(resources.GetObject("PanRightButton.Image"), System.Drawing.Image)
        Me.PanRightButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PanRightButton.Name = "PanRightButton"
        Me.PanRightButton.Size = New System.Drawing.Size(27, 20)
        Me.PanRightButton.ToolTipText = "Nudge Right"
        '
        'PanUpButton
        '
        Me.PanUpButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PanUpButton.Image = CType(resources.GetObject("PanUpButton.Image"), System.Drawing.Image)
        Me.PanUpButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PanUpButton.Name = "PanUpButton"
        Me.PanUpButton.Size = New System.Drawing.Size(27, 20)
        Me.PanUpButton.ToolTipText = "Nudge Up"
        '
        'PanDownButton
        '
        Me.PanDownButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PanDownButton.Image = CType(resources.GetObject("PanDownButton.Image"), System.Drawing.Image)
        Me.PanDownButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PanDownButton.Name = "PanDownButton"
        Me.PanDownButton.Size = New System.Drawing.Size(27, 20)
        Me.PanDownButton.ToolTipText = "Nudge Down"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(27, 6)
        '
        'DeleteLastPointButton
        '
        Me.DeleteLastPointButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DeleteLastPointButton.Image = CType(resources.GetObject("DeleteLastPointButton.Image"), System.Drawing.Image)
        Me.DeleteLastPointButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DeleteLastPointButton.Name = "DeleteLastPointButton"
        Me.DeleteLastPointButton.Size = New System.Drawing.Size(27, 20)
        Me.DeleteLastPointButton.Text = "Delete Last Point"
        '
        'OKContinueButton
        '
        Me.OKContinueButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OKContinueButton.Image = CType(resources.GetObject("OKContinueButton.Image"), System.Drawing.Image)
        Me.OKContinueButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OKContinueButton.Name = "OKContinueButton"
        Me.OKContinueButton.Size = New System.Drawing.Size(27, 20)
        Me.OKContinueButton.Text = "End Drawing and Create another"
        '
        'OKButton
        '
        Me.OKButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OKButton.Image = CType(resources.GetObject("OKButton.Image"), System.Drawing.Image)
        Me.OKButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(27, 20)
        Me.OKButton.Text = "End Drawing"
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(27, 6)
        '
        'SelectThenEditMenu
        '
        Me.SelectThenEditMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SelectThenEditMenu.Image = CType(resources.GetObject("SelectThenEditMenu.Image"), System.Drawing.Image)
        Me.SelectThenEditMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SelectThenEditMenu.Name = "SelectThenEditMenu"
        Me.SelectThenEditMenu.Size = New System.Drawing.Size(27, 20)
        Me.SelectThenEditMenu.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.SelectThenEditMenu.ToolTipText = "Select then edit points"
        '
        'SelectThenMoveMenu
        '
        Me.SelectThenMoveMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SelectThenMoveMenu.Image = CType(resources.GetObject("SelectThenMoveMenu.Image"), System.Drawing.Image)
        Me.SelectThenMoveMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SelectThenMoveMenu.Name = "SelectThenMoveMenu"
        Me.SelectThenMoveMenu.Size = New System.Drawing.Size(27, 20)
        Me.SelectThenMoveMenu.ToolTipText = "Select then Move"
        '
        'SelectThenScaleMenu
        '
        Me.SelectThenScaleMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SelectThenScaleMenu.Image = CType(resources.GetObject("SelectThenScaleMenu.Image"), System.Drawing.Image)
        Me.SelectThenScaleMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SelectThenScaleMenu.Name = "SelectThenScaleMenu"
        Me.SelectThenScaleMenu.Size = New System.Drawing.Size(27, 20)
        Me.SelectThenScaleMenu.ToolTipText = "Select then scale"
        '
        'SelectThenRotateMenu
        '
        Me.SelectThenRotateMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SelectThenRotateMenu.Image = CType(resources.GetObject("SelectThenRotateMenu.Image"), System.Drawing.Image)
        Me.SelectThenRotateMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SelectThenRotateMenu.Name = "SelectThenRotateMenu"
        Me.SelectThenRotateMenu.Size = New System.Drawing.Size(27, 20)
        Me.SelectThenRotateMenu.ToolTipText = "Select then Rotate"
        '
        'DuplicateTabletMenu
        '
        Me.DuplicateTabletMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DuplicateTabletMenu.Image = CType(resources.GetObject("DuplicateTabletMenu.Image"), System.Drawing.Image)
        Me.DuplicateTabletMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DuplicateTabletMenu.Name = "DuplicateTabletMenu"
        Me.DuplicateTabletMenu.Size = New System.Drawing.Size(27, 20)
        Me.DuplicateTabletMenu.ToolTipText = "Duplicate"
        '
        'DuplicateAndMakeSatinMenu
        '
        Me.DuplicateAndMakeSatinMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DuplicateAndMakeSatinMenu.Image = CType(resources.GetObject("DuplicateAndMakeSatinMenu.Image"), System.Drawing.Image)
        Me.DuplicateAndMakeSatinMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DuplicateAndMakeSatinMenu.Name = "DuplicateAndMakeSatinMenu"
        Me.DuplicateAndMakeSatinMenu.Size = New System.Drawing.Size(27, 20)
        Me.DuplicateAndMakeSatinMenu.ToolTipText = "Duplicate and make course satin"
        '
        'DuplicateAndMakeSingleMenu
        '
        Me.DuplicateAndMakeSingleMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DuplicateAndMakeSingleMenu.Image = CType(resources.GetObject("DuplicateAndMakeSingleMenu.Image"), System.Drawing.Image)
        Me.DuplicateAndMakeSingleMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DuplicateAndMakeSingleMenu.Name = "DuplicateAndMakeSingleMenu"
        Me.DuplicateAndMakeSingleMenu.Size = New System.Drawing.Size(27, 20)
        Me.DuplicateAndMakeSingleMenu.ToolTipText = "Duplicate and make single"
        '
        'JoinCurvesTabletButton
        '
        Me.JoinCurvesTabletButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.JoinCurvesTabletButton.Image = CType(resources.GetObject("JoinCurvesTabletButton.Image"), System.Drawing.Image)
        Me.JoinCurvesTabletButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.JoinCurvesTabletButton.Name = "JoinCurvesTabletButton"
        Me.JoinCurvesTabletButton.Size = New System.Drawing.Size(27, 20)
        Me.JoinCurvesTabletButton.ToolTipText = "Join Curves"
        '
        'SplitCurvesTabletButton
        '
        Me.SplitCurvesTabletButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SplitCurvesTabletButton.Image = CType(resources.GetObject("SplitCurvesTabletButton.Image"), System.Drawing.Image)
        Me.SplitCurvesTabletButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SplitCurvesTabletButton.Name = "SplitCurvesTabletButton"
        Me.SplitCurvesTabletButton.Size = New System.Drawing.Size(27, 20)
        Me.SplitCurvesTabletButton.ToolTipText = "Split Curves"
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(27, 4)
        Me.ToolStripButton3.Text = "ToolStripButton3"
        '
        'PickAPointOnCurveTabletMenu
        '
        Me.PickAPointOnCurveTabletMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PickAPointOnCurveTabletMenu.Image = CType(resources.GetObject("PickAPointOnCurveTabletMenu.Image"), System.Drawing.Image)
        Me.PickAPointOnCurveTabletMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PickAPointOnCurveTabletMenu.Name = "PickAPointOnCurveTabletMenu"
        Me.PickAPointOnCurveTabletMenu.Size = New System.Drawing.Size(27, 20)
        Me.PickAPointOnCurveTabletMenu.Text = "Pick a point on curve"
        '
        'EditPointsQuickMenu
        '
        Me.EditPointsQuickMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.EditPointsQuickMenu.Image = CType(resources.GetObject("EditPointsQuickMenu.Image"), System.Drawing.Image)
        Me.EditPointsQuickMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.EditPointsQuickMenu.Name = "EditPointsQuickMenu"
        Me.EditPointsQuickMenu.Size = New System.Drawing.Size(27, 20)
        Me.EditPointsQuickMenu.ToolTipText = "Edit Points"
        '
        'ScaleUsingTwoPointsTabletButton
        '
        Me.ScaleUsingTwoPointsTabletButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ScaleUsingTwoPointsTabletButton.Image = CType(resources.GetObject("ScaleUsingTwoPointsTabletButton.Image"), System.Drawing.Image)
        Me.ScaleUsingTwoPointsTabletButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ScaleUsingTwoPointsTabletButton.Name = "ScaleUsingTwoPointsTabletButton"
        Me.ScaleUsingTwoPointsTabletButton.Size = New System.Drawing.Size(27, 20)
        Me.ScaleUsingTwoPointsTabletButton.ToolTipText = "Scale Using Two Points"
        '
        'RotateUsingTwoPointsTabletButton
        '
        Me.RotateUsingTwoPointsTabletButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RotateUsingTwoPointsTabletButton.Image = CType(resources.GetObject("RotateUsingTwoPointsTabletButton.Image"), System.Drawing.Image)
        Me.RotateUsingTwoPointsTabletButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.RotateUsingTwoPointsTabletButton.Name = "RotateUsingTwoPointsTabletButton"
        Me.RotateUsingTwoPointsTabletButton.Size = New System.Drawing.Size(27, 20)
        Me.RotateUsingTwoPointsTabletButton.ToolTipText = "Rotate using two points"
        '
        'ReverserPointOrderTabletMenu
        '
        Me.ReverserPointOrderTabletMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ReverserPointOrderTabletMenu.Image = CType(resources.GetObject("ReverserPointOrderTabletMenu.Image"), System.Drawing.Image)
        Me.ReverserPointOrderTabletMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ReverserPointOrderTabletMenu.Name = "ReverserPointOrderTabletMenu"
        Me.ReverserPointOrderTabletMenu.Size = New System.Drawing.Size(27, 20)
        Me.ReverserPointOrderTabletMenu.ToolTipText = "Reverse point order"
        '
        'SwapInsideAndOutsideSatinMenu
        '
        Me.SwapInsideAndOutsideSatinMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SwapInsideAndOutsideSatinMenu.Image = CType(resources.GetObject("SwapInsideAndOutsideSatinMenu.Image"), System.Drawing.Image)
        Me.SwapInsideAndOutsideSatinMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SwapInsideAndOutsideSatinMenu.Name = "SwapInsideAndOutsideSatinMenu"
        Me.SwapInsideAndOutsideSatinMenu.Size = New System.Drawing.Size(27, 20)
        Me.SwapInsideAndOutsideSatinMenu.ToolTipText = "Swap Inside Outside Satin Lines"
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(27, 6)
        '
        'QuickEditBoxTabletMenu
        '
        Me.QuickEditBoxTabletMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.QuickEditBoxTabletMenu.Image = CType(resources.GetObject("QuickEditBoxTabletMenu.Image"), System.Drawing.Image)
        Me.QuickEditBoxTabletMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.QuickEditBoxTabletMenu.Name = "QuickEditBoxTabletMenu"
        Me.QuickEditBoxTabletMenu.Size = New System.Drawing.Size(27, 20)
        Me.QuickEditBoxTabletMenu.Text = "ToolStripButton2"
        '
        'SnapOnOffMenu
        '
        Me.SnapOnOffMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SnapOnOffMenu.Image = CType(resources.GetObject("SnapOnOffMenu.Image"), System.Drawing.Image)
        Me.SnapOnOffMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SnapOnOffMenu.Name = "SnapOnOffMenu"
        Me.SnapOnOffMenu.Size = New System.Drawing.Size(27, 20)
        Me.SnapOnOffMenu.ToolTipText = "Snap to grid"
        '
        'SnapToMarkerQuickMenu
        '
        Me.SnapToMarkerQuickMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SnapToMarkerQuickMenu.Image = CType(resources.GetObject("SnapToMarkerQuickMenu.Image"), System.Drawing.Image)
        Me.SnapToMarkerQuickMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SnapToMarkerQuickMenu.Name = "SnapToMarkerQuickMenu"
        Me.SnapToMarkerQuickMenu.Size = New System.Drawing.Size(27, 20)
        Me.SnapToMarkerQuickMenu.ToolTipText = "Snap to stitch marker"
        '
        'ShowOrHideStitchesMenu
        '
        Me.ShowOrHideStitchesMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ShowOrHideStitchesMenu.Image = CType(resources.GetObject("ShowOrHideStitchesMenu.Image"), System.Drawing.Image)
        Me.ShowOrHideStitchesMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ShowOrHideStitchesMenu.Name = "ShowOrHideStitchesMenu"
        Me.ShowOrHideStitchesMenu.Size = New System.Drawing.Size(27, 20)
        Me.ShowOrHideStitchesMenu.ToolTipText = "Show Hide Stitches"
        '
        'TableRightMouseButton
        '
        Me.TableRightMouseButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TableRightMouseButton.Image = CType(resources.GetObject("TableRightMouseButton.Image"), System.Drawing.Image)
        Me.TableRightMouseButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TableRightMouseButton.Name = "TableRightMouseButton"
        Me.TableRightMouseButton.Size = New System.Drawing.Size(23, 20)
        Me.TableRightMouseButton.ToolTipText = "Press right mouse button"
        '
        'KeyboardKeyMenu
        '
        Me.KeyboardKeyMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.KeyboardKeyMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CtrlTabletMenu, Me.Key1TabletMenu, Me.Key2TabletMenu, Me.Key3TabletMenu, Me.Key4TabletMenu})
        Me.KeyboardKeyMenu.Image = CType(resources.GetObject("KeyboardKeyMenu.Image"), System.Drawing.Image)
        Me.KeyboardKeyMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.KeyboardKeyMenu.Name = "KeyboardKeyMenu"
        Me.KeyboardKeyMenu.Size = New System.Drawing.Size(29, 20)
        Me.KeyboardKeyMenu.Text = "Keyboard key"
        '
        'CtrlTabletMenu
        '
        Me.CtrlTabletMenu.Name = "CtrlTabletMenu"
        Me.CtrlTabletMenu.Size = New System.Drawing.Size(93, 22)
        Me.CtrlTabletMenu.Text = "Ctrl"
        '
        'Key1TabletMenu
        '
        Me.Key1TabletMenu.Name = "Key1TabletMenu"
        Me.Key1TabletMenu.Size = New System.Drawing.Size(93, 22)
        Me.Key1TabletMenu.Text = "1"
        '
        'Key2TabletMenu
        '
        Me.Key2TabletMenu.Name = "Key2TabletMenu"
        Me.Key2TabletMenu.Size = New System.Drawing.Size(93, 22)
        Me.Key2TabletMenu.Text = "2"
        '
        'Key3TabletMenu
        '
        Me.Key3TabletMenu.Name = "Key3TabletMenu"
        Me.Key3TabletMenu.Size = New System.Drawing.Size(93, 22)
        Me.Key3TabletMenu.Text = "3"
        '
        'Key4TabletMenu
        '
        Me.Key4TabletMenu.Name = "Key4TabletMenu"
        Me.Key4TabletMenu.Size = New System.Drawing.Size(93, 22)
        Me.Key4TabletMenu.Text = "4"
        '
        'TopForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1220, 742)
        Me.Controls.Add(Me.TabletToolStrip)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.MenuStrip)
        Me.Controls.Add(Me.StatusStrip)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip
        Me.Name = "TopForm"
        Me.Text = "QuadaFen"
        Me.ToolTip.SetToolTip(Me, "Choose a color")
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.TabletToolStrip.ResumeLayout(False)
        Me.TabletToolStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
