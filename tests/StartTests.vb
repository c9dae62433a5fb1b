''' <summary>
''' Drives the program through start-up, licensing, tool modes, Objects, object files and the
''' settings dialogs, checking what each step leaves on TopForm and the canvas. Most tests start
''' with Started() and NewCanvas(), then call TopForm methods directly or click menu items. Dialogs
''' are answered by WhenOpen handlers, which are registered before the action that opens the dialog.
''' Several tests change shared settings such as the grid, calibration or default object, and put
''' the old value back before asserting, so a failed assert does not carry the change into later
''' tests.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub ProgramStartsWithWelcomeThenMainWindowAndKeepsASettingForTheNextStart()
        ' Under Mono the end of the program's message loop closes every open form: no save prompts.
        Dim Earlier = DefaultTopForm(True), Grid(2) As Boolean
        ' The list is built with ToList before anything is closed, so that closing Earlier does
        ' not change the sequence while it is being walked.
        For Each D In Application.OpenForms.OfType(Of MyDocument).Concat(If(Earlier?.MdiChildren, {}).OfType(Of MyDocument)).ToList
            D.DocumentStatus = "Saved"
        Next
        If Earlier IsNot Nothing Then Earlier.Close()
        For Run = 1 To 2
            Dim Welcomed = False, Palette = 0, Hoop As Single = 0
            ' Clearing MyTopForm lets the welcome handler prove that the welcome screen opens
            ' before the main window is set.
            MyTopForm = Nothing
            WhenOpen(Of WelcomeScreen)(Sub(W)
                                           Welcomed = MyTopForm Is Nothing
                                           W.ContinueButton.PerformClick()
                                       End Sub)
            ' Run 1 toggles Grid Lines; run 2 reads it back, then puts it back as it was.
            WhenOpen(Of TopForm)(Sub(F)
                                     ' The palette is counted as the number of controls in
                                     ' TableLayoutPanel1, which the test expects to be 64.
                                     Palette = F.TableLayoutPanel1.Controls.Count
                                     Assert.Same(DefaultTopForm(True), MyTopForm)
                                     ' A new GraphicOject's first hoop width shows that the hoop
                                     ' settings were applied to new objects during start-up.
                                     Hoop = New GraphicOject().MultiHoop(0).Width
                                     Grid(Run) = F.GridLinesMenu.Checked
                                     F.GridLinesMenu.Checked = Not F.GridLinesMenu.Checked
                                     F.Close()
                                 End Sub, Function(X) X Is MyTopForm)
            Dim Entry = GetType(TopForm).Assembly.EntryPoint
            ' The entry point may take no parameters or a string array, so it gets either nothing
            ' or an empty array. The call returns once the handler above closes the top form.
            Entry.Invoke(Nothing, If(Entry.GetParameters.Length = 0, Nothing, {New String() {}}))
            Assert.True(Welcomed)
            Assert.Equal(64, Palette)
            Assert.True(Hoop > 0)
        Next
        ' The two runs differ only if run 1's toggle was kept and read back when run 2 started.
        Assert.NotEqual(Grid(1), Grid(2))
    End Sub

    <Fact>
    Public Sub NoKeyOrAMadeUpKeyLeavesTheExportsBlocked()
        Dim F = Started()
        WriteRegistryKey("", "")
        Using W As New WelcomeScreen
            MyWelcomeScreen = W
            W.Show()
            ' With no key stored, the fresh welcome screen reports LicenseMode 3.
            Assert.Equal(3, LicenseMode)
            ' The handler enters a made-up email and key, then presses Activate, when Enter Key
            ' opens the licence form.
            WhenOpen(Of LicenseKeyForm)(Sub(K)
                                            K.YourEmailTextBox.Text = "someone@example.com"
                                            K.YourLicenseKeyTextBox.Text = "R20991231someone@example.com"
                                            K.ActivateButton.PerformClick()
                                        End Sub)
            W.EnterKeyButton.PerformClick()
            ' The rejected key moves LicenseMode to 5 and puts the refusal text on the welcome
            ' screen.
            Assert.Equal(5, LicenseMode)
            Assert.StartsWith("Your email address or key is not entered correctly", W.LicenseLabel.Text)
        End Using
        Using W As New WelcomeScreen
            W.Show()
            ' A second welcome screen still reports 5, so the rejection outlasts the first screen.
            Assert.Equal(5, LicenseMode)
        End Using
        Dim Refusal As String = Nothing
        ' The next modal form is closed at once and its type name is kept, so the export click
        ' below does not block.
        WhenOpen(Of Form)(Sub(Box)
                              Refusal = Box.GetType.Name
                              Box.Close()
                          End Sub, Function(X) X.Modal)
        F.DSTPlusEDRTajimaMenu.PerformClick()
        ' The export shows a message box in place of writing a file.
        Assert.Contains("MessageBox", Refusal)
        ' This repeats the opening call, so later tests see the same stored values this test ran
        ' with.
        WriteRegistryKey("", "")
    End Sub

    <Fact>
    Public Sub ModeEntriesUncheckTheLastToolAndSetTheirModeKeepingTheSelection()
        Dim F = Started(), C = NewCanvas(), G = Line(C, True, 0, 0, 100, 0)
        ' Each entry pairs a mode method with the mode name it should set and the menu items or
        ' tablet buttons it should check.
        Dim Entries As (Action, String, ToolStripItem())() = {(AddressOf F.SelectingItems, "Selecting", {F.SelectMenu}), (AddressOf F.UnSelectingItems, "UnSelecting", {F.UnselectMenu}),
                       (AddressOf F.ModifyPoints, "ModifyPoints", {F.ModifyPointsMenu, F.EditPointsQuickMenu}), (AddressOf F.MoveGraphic, "MoveGraphic", {F.MoveGraphicMenu}),
                       (AddressOf F.ScaleUsingTwoPoints, "ScaleUsingTwoPoints", {F.ScaleUsingTwoPointsMenu, F.ScaleUsingTwoPointsTabletButton}),
                       (AddressOf F.FreeRotate, "FreeRotate", {F.FreeRotateMenu, F.RotateUsingTwoPointsTabletButton}), (AddressOf F.DeleteLine, "DeleteLine", {F.DeleteLineOrCurveBeforeMenu}),
                       (AddressOf F.AddLineBefore, "AddLineBefore", {F.AddLineBeforeMenu}), (AddressOf F.AddCurveBefore, "AddCurveBefore", {F.AddCurveBeforeMenu})}
        For Each E In Entries
            ' Turning on AlignPointY before each entry lets the check below show that every mode
            ' entry unchecks the last tool.
            F.AlignPointY()
            E.Item1()
            Assert.Equal(E.Item2, C.CurrentMode)
            ' Checked is read late-bound because the items are different ToolStripItem types; the
            ' mode name is the failure message.
            Assert.All(E.Item3, Sub(Item) Assert.True(CType(Item, Object).Checked, E.Item2))
            Assert.False(F.AlignPointYMenu.Checked)
        Next
        ' The line stays selected through all nine mode changes.
        Assert.True(G.Selected)
    End Sub

    <Fact>
    Public Sub DeselectToolBoxesWorksWithoutADocumentAndKeepsTheDisplayToggles()
        Dim F = Started()
        ' With no current document, DeselectToolBoxes must still uncheck the drawing tools while
        ' leaving display toggles such as Grid Lines as they were.
        MyNewCurrentDocument = Nothing
        F.LineMenu.Checked = True
        Dim Grid = F.GridLinesMenu.Checked
        F.DeselectToolBoxes()
        Assert.False(F.LineMenu.Checked)
        Assert.Equal(Grid, F.GridLinesMenu.Checked)
    End Sub

    <Fact>
    Public Sub EndingADrawingAddsItOnlyWithTwoPointsAndCanStartTheNextWithTheSameTool()
        Dim F = Started(), C = NewCanvas()
        F.DoneDrawingAddGraphicToList()
        F.CurveButtonMode()
        C.AddPointsToCurrentGraphic(New PointF(0, 0))
        C.AddPointsToCurrentGraphic(New PointF(50, 50))
        Dim Drawn = C.MyCurrentGraphObject
        ' With two points, the curve is added to the list and a new graphic is started with the
        ' same tool, so the mode stays Creating and Curve stays checked.
        F.DoneAddgraphicToListAndStartANewGraphic()
        Assert.Same(Drawn, C.MyGraphicObjects.Single)
        Assert.NotSame(Drawn, C.MyCurrentGraphObject)
        Assert.True(F.CurveMenu.Checked)
        Assert.Equal("Creating", C.CurrentMode)
        ' A single point is too few, so ending the drawing adds nothing, keeps one object on the
        ' canvas and goes back to Selecting.
        C.AddPointsToCurrentGraphic(New PointF(9, 9))
        F.DoneDrawingAddGraphicToList()
        Assert.Single(C.MyGraphicObjects)
        Assert.Equal("Selecting", C.CurrentMode)
    End Sub

    <Fact>
    Public Sub ColumnToolsStartOneColumnWithInsideAndOutsideChildren()
        Dim F = Started(), C = NewCanvas()
        F.LineColumnButtonMode()
        Dim Column = C.MyCurrentGraphObject
        Assert.Equal("CreatingColumn", C.CurrentMode)
        Assert.True(F.LineColumnMenu.Checked)
        ' The column starts with two children, one for the inside and one for the outside.
        Assert.Equal(2, Column.ChildGraphic.Count)
        Assert.Equal(My.Resources.InsideCurveColumnEndPoint, F.InstructionStatusBar.Text)
        F.CurveColumnButtonMode()
        ' Switching to the curve column keeps the same column object; only the checked menu item
        ' changes.
        Assert.Same(Column, C.MyCurrentGraphObject)
        Assert.True(F.CurveColumnMenu.Checked And Not F.LineColumnMenu.Checked)
    End Sub

    <Fact>
    Public Sub TabletButtonsFollowTheirMenus()
        Dim F = Started()
        ' Both states are tried, so the tablet images must follow the menu when it is turned on
        ' and when it is turned off.
        For Each Shown In {True, False}
            F.StichLinesMenu.Checked = Shown
            F.UpdateShowHideStitchesMenu()
            Assert.Same(If(Shown, F.ShowStitchesMenu, F.HideStitchesMenu).Image, F.ShowOrHideStitchesMenu.Image)
            F.StitchDistanceGuideMarkerMenu.Checked = Shown
            F.UpdateStitchMarkerQuickMenu()
            Assert.Same(If(Shown, F.SnapToMarkerOnMenu, F.SnapToMarkerOffMenu).Image, F.SnapToMarkerQuickMenu.Image)
        Next
        Dim QuickEdit = F.QuickEditBoxMenu.Checked
        ' Clicking the tablet entry toggles both it and the menu item together.
        F.QuickEditBoxTabletMenu.PerformClick()
        Assert.Equal(Not QuickEdit, F.QuickEditBoxMenu.Checked)
        Assert.Equal(Not QuickEdit, F.QuickEditBoxTabletMenu.Checked)
    End Sub

    <Fact>
    Public Sub PaletteClickLeavesOnlyTheClickedSwatchMarked()
        Dim F = Started()
        NewCanvas()
        Dim Swatches = F.TableLayoutPanel1.Controls.OfType(Of ThreadColorControl).ToList
        ' One swatch is marked by hand so the reset has a border to clear.
        Swatches(3).PictureBox1.BorderStyle = BorderStyle.Fixed3D
        F.ResetControls()
        Assert.All(Swatches, Sub(S) Assert.Equal(BorderStyle.None, S.PictureBox1.BorderStyle))
        ' The swatch at list position 3 holds colour index 4, so positions and colour indexes
        ' differ by one.
        Assert.Equal(getColorFromIndex(4), Swatches(3).BackColor)
    End Sub

    <Fact>
    Public Sub ThreeDViewDrawsShadedStitchesOnABackgroundThread()
        ' The grid and stitch-point toggles are saved here and restored at the end.
        Dim F = Started(), C = NewCanvas(), G = Line(C, True, 0, 0, 300, 0), Shown = (F.GridLinesMenu.Checked, F.StichPointsMenu.Checked)
        G.Selected = False
        ' With the grid and stitch points hidden, the sampled pixel shows only the stitch line.
        F.GridLinesMenu.Checked = False
        F.StichPointsMenu.Checked = False
        ' Updating the undo buffer, then pumping messages, gets the line stitched and drawn before
        ' the screen is sampled.
        C.UpdateUndoBuffer()
        Application.DoEvents()
        ' A needle point (every 30 units) is drawn dark in 3D, in the thread colour otherwise.
        Dim Needle = C.PointToScreen(New Point(CInt(C.CanvasStartX + 150 * C.CurrentZoomValue), CInt(C.CanvasStartY)))
        Dim Shot As New Bitmap(1, 1)
        Graphics.FromImage(Shot).CopyFromScreen(Needle, Point.Empty, Shot.Size)
        Assert.True(Shot.GetPixel(0, 0).B > 60)
        F.SetAndDraw3DView()
        Assert.True(F.Play3DViewMovieThread.IsBackground)
        ' The 3D view draws on a background thread, so the test waits for it to finish before
        ' sampling the screen again.
        F.Play3DViewMovieThread.Join()
        Application.DoEvents()
        Assert.True(F.ThreeDButton.Checked)
        Graphics.FromImage(Shot).CopyFromScreen(Needle, Point.Empty, Shot.Size)
        ' The same pixel must go from a blue value above 60 to one below 60 once the 3D view has
        ' drawn it dark.
        Assert.True(Shot.GetPixel(0, 0).B < 60)
        F.Unset3DView()
        Assert.False(F.ThreeDButton.Checked)
        F.GridLinesMenu.Checked = Shown.Item1
        F.StichPointsMenu.Checked = Shown.Item2
    End Sub

    <Fact>
    Public Sub MakeObjectWrapsTheSelectionAndExplodeObjectPutsItBackWhereTheObjectNowIs()
        Dim F = Started(), C = NewCanvas()
        Line(C, True, 10, 20, 60, 20)
        Line(C, True, 10, 80, 60, 40)
        F.MakeObject()
        Dim O = C.MyGraphicObjects.Single
        Assert.Equal("Object", O.TypeOfStichLine)
        ' The Object's path is the bounding box of both lines (x 10..60, y 20..80), going around
        ' from the top-left corner.
        Assert.Equal({New PointF(10, 20), New PointF(60, 20), New PointF(60, 80), New PointF(10, 80)}, O.PathPoints)
        ' The two wrapped lines sit as children of the Object's first child.
        Assert.Equal(2, O.ChildGraphic(0).ChildGraphic.Count)
        ' The Object is moved by (+5, -5), so exploding it must shift the lines the same way: (10,
        ' 20) becomes (15, 15) and (60, 40) becomes (65, 35).
        O.PathPoints = O.PathPoints.Select(Function(P) New PointF(P.X + 5, P.Y - 5)).ToList
        O.Selected = True
        F.ExplodeObject()
        Assert.Equal({New PointF(15, 15), New PointF(65, 15)}, C.MyGraphicObjects(0).PathPoints)
        Assert.Equal({New PointF(15, 75), New PointF(65, 35)}, C.MyGraphicObjects(1).PathPoints)
    End Sub

    ' Save Object To File writes each selected Object to the picked file and links it, with no error; Insert Object
    ' From File adds the file's Object, linked and stitched.
    <Fact>
    Public Sub SaveObjectToFileLinksEachSelectedObjectAndInsertObjectFromFileStitchesIt()
        Dim F = Started(), C = NewCanvas(), FileName = Path.Combine(Path.GetTempPath, "SavedObject.stich")
        File.Delete(FileName)
        ' Pick answers the next file dialog: it walks every nested control, types the file name
        ' into the visible editable combo box, then clicks the visible button whose text contains
        ' the given word.
        Dim Pick = Sub(Button As String) WhenOpen(Of Form)(Sub(D)
                                                               ' All starts as Nothing so that the lambda on the
                                                               ' next line can call itself.
                                                               Dim All As Func(Of Control, IEnumerable(Of Control)) = Nothing
                                                               All = Function(P) P.Controls.Cast(Of Control).SelectMany(Function(X) {X}.Concat(All(X)))
                                                               All(D).OfType(Of ComboBox).First(Function(X) X.DropDownStyle = ComboBoxStyle.DropDown AndAlso X.Visible).Text = FileName
                                                               All(D).OfType(Of Button).First(Function(X) X.Visible AndAlso X.Text.Contains(Button)).PerformClick()
                                                           End Sub, Function(X) X.GetType.Name = "DialogForm")
        Line(C, True, 10, 20, 60, 20)
        F.MakeObject()
        ' The first Object is deselected so the second MakeObject wraps only the new line; both
        ' are then selected for the save.
        C.MyGraphicObjects(0).Selected = False
        Line(C, True, 10, 80, 60, 40)
        F.MakeObject()
        C.MyGraphicObjects(0).Selected = True
        Pick("Save")
        ' Every message box is counted and closed while the save runs; the handler is stopped
        ' afterwards so later boxes are not counted.
        Dim Errors = 0, Closer = WhenOpen(Of Form)(Sub(Box)
                                                        Errors += 1
                                                        Box.Close()
                                                    End Sub, Function(X) X.GetType.Name = "MessageBoxForm")
        MyNewCurrentDocument.SaveObjectToFileButton.PerformClick()
        Closer.Stop()
        Assert.Equal(0, Errors)
        ' Each of the two Objects must now be linked to the saved file.
        Assert.Equal({True, True}, C.MyGraphicObjects.Select(Function(O) O.LinkObjectToFileName AndAlso O.LinkObjectFileName = FileName))
        ' The new canvas becomes the current document, so the insert lands there.
        Dim Inserted = NewCanvas()
        Pick("Open")
        MyNewCurrentDocument.InsertObjectFromFileButton.PerformClick()
        File.Delete(FileName)
        Assert.Equal(FileName, Inserted.MyGraphicObjects.Single.LinkObjectFileName)
        Assert.NotEmpty(Inserted.MyGraphicObjects.Single.StichLinePoints)
    End Sub

    <Fact>
    Public Sub SavingObjectChangesWritesTheEditBackAndClosesTheEditDocument()
        Dim F = Started(), C = NewCanvas(), Original = MyNewCurrentDocument
        Line(C, True, 0, 0, 50, 0)
        Line(C, True, 0, 10, 50, 10)
        F.MakeObject()
        ' Editing opens a separate document that becomes the current one.
        Original.EditObjectNow()
        Dim Edit = MyNewCurrentDocument
        Assert.True(Edit.EditingObject)
        ' One of the two lines is removed in the edit document, so after saving, the Object's
        ' inner child list must hold one line.
        Edit.MyCanvasControl.MyGraphicObjects.RemoveAt(1)
        F.SaveObjectChanges()
        Assert.True(Edit.IsDisposed)
        Assert.Same(Original, MyNewCurrentDocument)
        Assert.Single(C.MyGraphicObjects(0).ChildGraphic(0).ChildGraphic)
    End Sub

    <Fact>
    Public Sub ForceUpdateFlagsEveryGraphicAndChildForRebuilding()
        Dim F = Started(), C = NewCanvas(), G = Line(C, True, 0, 0, 50, 0)
        ' Stitches are built first; changing a path point directly afterwards does not mark the
        ' line as changed.
        C.UpdateUndoBuffer()
        G.PathPoints(1) = New PointF(100, 0)
        F.ForceUpdate()
        ' The rebuilt stitches must reach the moved end at x 100, within 1.
        Assert.Equal(100, G.StichLinePoints.Max(Function(P) P.X), 1)
    End Sub

    <Fact>
    Public Sub NewTextAndFontLettersMoveToTheOrigin()
        Dim F = Started(), C = NewCanvas()
        Line(C, True, 30, -20, 70, -80)
        Dim R As RectangleF
        ' The line spans x 30..70 and y -80..-20, so moving it to the origin shifts it by (-30,
        ' +20), making the left edge 0 and the bottom 0.
        F.MoveObjectsToOrigin(True, True, 0, 0)
        C.GetMaxRectangle(R)
        Assert.Equal(0, R.Left, 3)
        Assert.Equal(0, R.Bottom, 3)
        C.MyGraphicObjects(0).PathPoints = {New PointF(30, -20), New PointF(70, -80)}.ToList
        ' Here only x moves: 30 and 70 become 0 and 40, while y keeps -20 and -80.
        F.AddFontLetterNow("A", True, False)
        Dim Letter = C.MyGraphicObjects.Single
        Assert.Equal(("EmbroideryFont", "A"), (Letter.TypeOfStichLine, Letter.LetterID))
        Assert.Equal({New PointF(0, -20), New PointF(40, -80)}, Letter.ChildGraphic.Single.PathPoints)
    End Sub

    <Fact>
    Public Sub HoopSettingsSetTheGridAndTheHoopOfNewObjects()
        Dim F = Started(), Width = AppSettings.Grid.Width
        WhenOpen(Of HoopSettings)(Sub(H)
                                      H.Boxes(0).Value = 200
                                      H.OKButton.PerformClick()
                                  End Sub)
        F.SetHoopMenu.PerformClick()
        ' The grid width is polled for up to five seconds while messages are pumped, until the
        ' hoop dialog's value takes effect.
        Dim Until = Now.AddSeconds(5)
        While AppSettings.Grid.Width <> 200 And Now < Until
            Application.DoEvents()
        End While
        Dim Hoop = New GraphicOject().MultiHoop(0).Width
        ' The grid width is restored and applied again to new graphics before the assert, so a
        ' failure leaves no changed hoop.
        AppSettings.Grid.Width = Width
        StartUp.SetHoopSettingsForNewGraphics()
        Assert.Equal(200, Hoop)
    End Sub

    <Fact>
    Public Sub CalibrationSetsTheValueTheHundredPercentZoomRestsOn()
        Dim F = Started(), C = NewCanvas(), Old = AppSettings.CalibrationValue
        WhenOpen(Of CalibrateScreenForm)(Sub(D)
                                             D.LengthBox.Value = 150
                                             D.OKButton.PerformClick()
                                         End Sub)
        F.CalibrateScreenToolStripMenuItem.PerformClick()
        Dim Value = AppSettings.CalibrationValue
        AppSettings.CalibrationValue = Old
        ' A length of 150 is expected to give a calibration value of 500, and 100 % zoom then
        ' becomes 100 / 500 = 0.2.
        Assert.Equal(500, Value, 3)
        Assert.Equal(100 / 500, C.CurrentZoomValue, 5)
    End Sub

    <Fact>
    Public Sub JumpDialogAnswersAutoOrManualAndStartsAnchorPoints()
        Started()
        Dim C = NewCanvas()
        WhenOpen(Of EditJumpsForm)(Sub(D) D.AutoButton.PerformClick())
        ' The button pressed in the jump dialog decides whether EditJumpStitches returns Auto or
        ' Manual.
        Assert.Equal("Auto", C.EditJumpStitches(Nothing, Nothing))
        WhenOpen(Of EditJumpsForm)(Sub(D) D.AddAnchorPointsButton.PerformClick())
        Assert.Equal("Manual", C.EditJumpStitches(Nothing, Nothing))
        ' Adding anchor points also switches to the anchor mode and starts a current graphic.
        Assert.Equal("AddingJumpAnchorPoints", C.CurrentMode)
        Assert.NotNull(C.MyCurrentGraphObject)
    End Sub

    <Fact>
    Public Sub DefaultsTakeTheSelectedObjectForNewObjects()
        Dim F = Started(), C = NewCanvas(), G = Line(C, True, 0, 0, 10, 0)
        ' The spacing of 7 marks the selected line, so it can be found on the next new object.
        G.Spacing = 7
        WhenOpen(Of DefaultsForm)(Sub(D)
                                      D.UseSelectedButton.PerformClick()
                                      D.CloseButton.PerformClick()
                                  End Sub)
        Dim Before = DefaultFileGraphicObject
        F.GraphicMenu.PerformClick()
        C.CreateNewGraphObject()
        ' The previous defaults are put back before the assert.
        DefaultFileGraphicObject = Before
        Assert.Equal(7, C.MyCurrentGraphObject.Spacing)
    End Sub

    <Fact>
    Public Sub AboutBoxNamesTheProgramAndVersion()
        Dim Text As String = Nothing
        WhenOpen(Of AboutBox)(Sub(A)
                                  ' The text of every label on the box is joined so that name and
                                  ' version can be searched in one string.
                                  Text = String.Join(" ", A.Controls.OfType(Of Label).Select(Function(L) L.Text))
                                  A.Close()
                              End Sub)
        Started().AboutToolStripMenuItem.PerformClick()
        Assert.Contains("QuadaFen", Text)
        Assert.Contains(GetType(TopForm).Assembly.GetName.Version.ToString, Text)
    End Sub

    <Serializable>
    Public Class Stranger
        ''' <summary>
        ''' Made is shared, so it counts every Stranger built anywhere in the process.
        ''' </summary>
        Public Shared Made As Integer
        ''' <summary>
        ''' OnDeserialized runs after deserialization has built an instance, so each Stranger that
        ''' gets built adds one to Made.
        ''' </summary>
        <Runtime.Serialization.OnDeserialized>
        Private Sub Arrived(Context As Runtime.Serialization.StreamingContext)
            Made += 1
        End Sub
    End Class

    ' A file holding a type that the program's files never hold (here a harmless one that counts itself) fails to
    ' load without the type being made: opened as a design, read as settings, linked to an Object, listed as lettering.
    <Fact>
    Public Sub LoadersMakeNoTypeThatTheProgramsFilesDoNotHold()
        Dim F = Started()
        ' The file goes in the Lettering folder with a lettering extension, so the lettering list
        ' at the end reads it too.
        Dim FileName = CommonApplicationDataFolderLocation & "\Lettering\Stranger.ewlet"
        Directory.CreateDirectory(Path.GetDirectoryName(FileName))
        Using S As New FileStream(FileName, FileMode.Create)
            Call New Runtime.Serialization.Formatters.Binary.BinaryFormatter().Serialize(S, New List(Of Stranger) From {New Stranger})
        End Using
        ' The counter is reset after the file is written, so only the loads below can raise it.
        Stranger.Made = 0
        ' Any exception from a load is swallowed; the test checks only the counter.
        Try : F.OpenFile(FileName) : Catch : End Try
        ' This closes the next modal box, should one of the loads below show one.
        WhenOpen(Of Form)(Sub(Box) Box.Close(), Function(X) X.Modal)
        GetDefaultsData(FileName, True)
        Dim Linked = Line(NewCanvas(), True, 0, 0, 100, 0)
        ' The line is turned into an Object linked to the file, so building its stitches reads
        ' that file.
        Linked.TypeOfStichLine = "Object" : Linked.LinkObjectToFileName = True : Linked.LinkObjectFileName = FileName
        Try : MyNewCurrentDocument.MyCanvasControl.CreateTheStitches(Linked, Nothing) : Catch : End Try
        Using Letters As New FontSelectionControl
            Letters.UpdateDialog()
        End Using
        File.Delete(FileName)
        ' A count of zero means none of the four loads built a Stranger.
        Assert.Equal(0, Stranger.Made)
    End Sub
End Class
