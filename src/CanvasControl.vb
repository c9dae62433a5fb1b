' Holds the canvas control's list of graphic objects and the state used to hit-test and edit them,
' and fills the shared property grid on the current document from that list. SelectItems hit-tests
' the current mouse point against each object's outline, selects the object it hits together with
' its group, then calls UpdatePropertyGrid. UpdatePropertyGrid rebuilds the grid from scratch for
' the first selected graphic, and per-category flags decide which items get drop-down choices,
' values and click handlers. The Edit* functions are attached to grid items as click handlers.
' Each opens a modal dialog and returns a String built from its result, and two of them also raise
' an editing-mode flag first.
Namespace QuadaFen
Partial Public Class CanvasControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Drawing-order list. SelectItems scans it front to back. UpdatePropertyGrid shows the first
    ''' selected entry and stores that entry's index in CurrentEditingGraphic.
    ''' </summary>
    Public MyGraphicObjects As List(Of GraphicOject)

    'Current drawing properites
    Public CurrentZoomValue As Single
    ''' <summary>
    ''' Pen whose width decides how close CurrentMousePoint must be to an object's outline for
    ''' SelectItems to count a hit.
    ''' </summary>
    Public PathSelectionPen As Pen
    Public CurrentMousePoint As PointF
    ''' <summary>
    ''' EditSectionOrder and EditJumpStitches raise these mode flags before their dialogs open;
    ''' nothing in this file lowers them.
    ''' </summary>
    Public EditingSectionOrders As Boolean
    Public EditingJumpStitches As Boolean
    ''' <summary>
    ''' Index into MyGraphicObjects of the graphic whose grid was last built. UpdatePropertyGrid
    ''' writes it when the jump stitch, lettering spacing or fill order items become clickable.
    ''' </summary>
    Public CurrentEditingGraphic As Integer

    ''' <summary>
    ''' Clears the property grid and refills it for the first selected graphic only, grouping items
    ''' by category. Most categories are added whatever the graphic's type. A flag recomputed per
    ''' category from TypeOfStichLine or ShowImage decides whether that category is expanded and
    ''' whether choices, values and click handlers are attached. With no selected graphic the grid
    ''' is left empty and still refreshed.
    ''' </summary>
    Public Sub UpdatePropertyGrid()

        ' Any exception ends the filling, is reported to the user and skips the Refresh at the end,
        ' so the grid keeps whatever items were added before it.
        Try
            StartUp.MyNewCurrentDocument.PropertyGrid1.ShowCustomProperties = True

            'Clear current properties
            StartUp.MyNewCurrentDocument.PropertyGrid1.Item.Clear()


            ' The thread names are copied into a 65-slot array once per call. The same array then
            ' feeds the Brother Color choices and looks up the graphic's current color by its
            ' number.
            Dim TempStringArray(64) As String
            For Temp1 As Integer = 1 To 64
                TempStringArray(Temp1) = BrotherThreadColors(Temp1).Description
            Next

            'Update the line buttons 
            UpdateObjectButtons()

            'Find the first selected object and use it 
            For Temp1 As Integer = 0 To MyGraphicObjects.Count - 1
                ' Temp1 is kept as the loop index because it is stored in CurrentEditingGraphic
                ' further down.
                Dim FoundGraphic As GraphicOject = MyGraphicObjects(Temp1)
                If FoundGraphic.Selected = True Then
                    Dim NumberOfStitches As Integer
                    ' Cutwork graphics count the points of their child graphics instead of their
                    ' own; for example, two children with 120 and 80 points give 200. Every other
                    ' type uses its own StichLinePoints count.
                    If FoundGraphic.TypeOfStichLine = "Cutwork" Then
                        For Each CurrentObject2 In FoundGraphic.ChildGraphic
                            NumberOfStitches += CurrentObject2.StichLinePoints.Count
                        Next
                    Else
                        NumberOfStitches = FoundGraphic.StichLinePoints.Count
                    End If

                    With StartUp.MyNewCurrentDocument.PropertyGrid1

                        'Make Color Expanded
                        Dim ColorExpanded As Boolean
                        ' The first flag is the inverse of ShowImage. For an image graphic, the
                        ' color, misc, object and stitch items are collapsed and get no choices or
                        ' handlers, while the Image section at the end is expanded instead.
                        If FoundGraphic.ShowImage = True Then
                            ColorExpanded = False
                        Else
                            ColorExpanded = True
                        End If

                        .Item.Add("Brother Color", "", False, "Color", "Brother embroidery colors", ColorExpanded)
                        If ColorExpanded = True Then
                            .Item(.Item.Count - 1).Choices = New SettingsList.CustomChoices(TempStringArray, False)
                            ' TempStringArray has slots 0 to 64 and only 1 to 64 are filled, so
                            ' ColorNumber must lie in 1..64. A value of 0 gives Nothing, and
                            ' anything outside 0..64 throws, which the outer Catch reports,
                            ' leaving the grid half filled and not refreshed.
                            .Item(.Item.Count - 1).Value = TempStringArray(FoundGraphic.ColorNumber)
                        End If

                        .Item.Add("System Color", FoundGraphic.Color, True, "Color", "Matching System Color", ColorExpanded)


                        ' ID and Hide pass True as the last argument, so they stay expanded even
                        ' for image graphics.
                        .Item.Add("ID", FoundGraphic.ID, False, "Misc", "", True)
                        .Item.Add("ConstructionLine", FoundGraphic.ConstructionLine, False, "Misc", "This is postionally locked object and can be used for layout. It is not stitched. To modify switch back to single stitches.", ColorExpanded)
                        .Item.Add("Hide", FoundGraphic.Hide, False, "Misc", "If true the object is hidden from the canvas.", True)

                        'Flag for editing Jump Stitches
                        .Item.Add("EditJumpStitches", "Auto", False, "Misc", "Click to this to manually add anchor points for jump stitches.", ColorExpanded)
                        If ColorExpanded Then
                            ' Remembers which list entry the jump stitch editor was wired for; the
                            ' lettering and fill sections store the same index again.
                            CurrentEditingGraphic = Temp1
                            .Item(.Item.Count - 1).OnClick = New SettingsList.UICustomEventEditor.OnClick(AddressOf EditJumpStitches)
                            .Item(.Item.Count - 1).Value = FoundGraphic.EditJumpStitches
                        End If

                        ' Graphics of type Object get the grouping and linked-file items instead
                        ' of the lock stitch items, and they skip the whole Stitches block below.
                        If FoundGraphic.TypeOfStichLine <> "Object" Then
                            .Item.Add("LockAtStart", FoundGraphic.LockAtStart, False, "Misc", "Set if a locking stitch will be placed at the start of this object.", ColorExpanded)
                            .Item.Add("LockAtEnd", FoundGraphic.LockAtEnd, False, "Misc", "Set if a locking stitch will be placed at the end of this object.", ColorExpanded)
                        Else
                            .Item.Add("GroupColors", FoundGraphic.GroupColors, False, "Object", "If true the same colors will be grouped together.  This applies to this graphic as well as previous and following graphics that are set to GroupedColors", ColorExpanded)
                            .Item.Add("LinkObjectToFileName", FoundGraphic.LinkObjectToFileName, False, "Object", "If true the object is linked to a file.", ColorExpanded)
                            .Item.Add("LinkObjectFileName", "", False, "Object", "The file of the object", ColorExpanded)
                            If ColorExpanded Then
                                .Item(.Item.Count - 1).UseFileNameEditor = True
                                .Item(.Item.Count - 1).FileNameDialogType = SettingsList.UIFilenameEditor.FileDialogType.OpenFile
                                .Item(.Item.Count - 1).FileNameFilter = "Stich files (*.stich)|*.stich"
                                .Item(.Item.Count - 1).Value = FoundGraphic.LinkObjectFileName

                                ' Resolving the stored file path as a directory makes Parent the
                                ' folder that holds the file, so the open dialog starts there. For
                                ' example, a path ending in \designs\rose.stich starts in
                                ' \designs. Any failure is ignored and leaves InitialDirectory
                                ' unset.
                                Try
                                    If FoundGraphic.LinkObjectFileName <> "" Then
                                        Dim MySubFileInfo As System.IO.DirectoryInfo = My.Computer.FileSystem.GetDirectoryInfo(FoundGraphic.LinkObjectFileName)
                                        .Item(.Item.Count - 1).InitialDirectory = MySubFileInfo.Parent.FullName
                                    End If
                                Catch ex As Exception

                                End Try

                            End If

                        End If

                        If FoundGraphic.TypeOfStichLine <> "Object" Then
                            .Item.Add("Length", FoundGraphic.StichLength, False, "Stitches", "Length of Stitch in tenths of a millimeter", ColorExpanded)
                            .Item.Add("Type", "", False, "Stitches", "The type of a stitch: single, triple, satin, fill, lettering, ...", ColorExpanded)
                            If ColorExpanded = True Then
                                .Item(.Item.Count - 1).Choices = New SettingsList.CustomChoices(MyTypeOfStichLines, False)
                                .Item(.Item.Count - 1).Value = FoundGraphic.TypeOfStichLine
                            End If

                            .Item.Add("AppliqueStep", "", False, "Stitches", "The applique step, if not an applique step set to TopStitches", ColorExpanded)
                            If ColorExpanded = True Then
                                .Item(.Item.Count - 1).Choices = New SettingsList.CustomChoices(MyTypeOfAppliqueStep, False)
                                .Item(.Item.Count - 1).Value = FoundGraphic.AppliqueStep
                            End If

                            ' This is the count computed above, so for Cutwork it is the total
                            ' over the child graphics.
                            .Item.Add("NumberOfStitches", NumberOfStitches, True, "Stitches", "Number of Stitches in this object", ColorExpanded)
                            .Item.Add("Closed", FoundGraphic.Closed, False, "Stitches", "Closes the figure.", ColorExpanded)
                            .Item.Add("AddStitchesToLines", FoundGraphic.AddStitchesToLines, False, "Stitches", "Set if stitches will be added to lines longer than the stitch length.", ColorExpanded)

                            'If AddStitchesToLines is false then collapse the add stitch type setting
                            .Item.Add("AddStitchesType", "", Not FoundGraphic.AddStitchesToLines, "Stitches", "How the stitches are added to lines longer than the stitch length.", FoundGraphic.AddStitchesToLines)
                            ' The AddStitchesType item takes both flags from AddStitchesToLines:
                            ' the third argument is True and the last is False when stitches are
                            ' not added, and the reverse when they are. Its choices are still
                            ' attached whenever the first flag is set.
                            If ColorExpanded = True Then
                                .Item(.Item.Count - 1).Choices = New SettingsList.CustomChoices(MyTypeOfAddStitches, False)
                                .Item(.Item.Count - 1).Value = FoundGraphic.AddStitchesToLinesType
                            End If

                            ' The split items depend only on the stored add type, not on
                            ' AddStitchesToLines, so they appear even while adding stitches is
                            ' switched off.
                            If FoundGraphic.AddStitchesToLinesType = "NumberOfSplits" Then
                                .Item.Add("NumberOfSplits", FoundGraphic.NumberOfSplits, False, "Stitches", "This is the number splits the long line will be split into.  For example a value of 1 is no split.", ColorExpanded)
                                .Item.Add("NumberOfSplitsOffset", FoundGraphic.NumberOfSplitsOffset, False, "Stitches", "This is the offset from the normal split stitch point in one hundreds of percent segment length.  For example .2 is 20 percent.", ColorExpanded)
                            End If


                        End If


                        'Stitch Pattern Setting 
                        If FoundGraphic.TypeOfStichLine = "StitchPattern" Then
                            ' From here each category recomputes the flag from TypeOfStichLine.
                            ' The items of all these categories are still added, but only the
                            ' category matching the graphic's type is expanded and wired up.
                            ColorExpanded = True
                        Else
                            ColorExpanded = False
                        End If

                        .Item.Add("Auto", FoundGraphic.PatternAuto, False, "StitchPattern", "The Scale of the pattern applied automatically", ColorExpanded)
                        ' The X scale, pattern count and offset pass PatternAuto as the third
                        ' argument, tying them to the Auto item above. The Y scale always passes
                        ' False.
                        .Item.Add("PatternScaleX", FoundGraphic.PatternScale, FoundGraphic.PatternAuto, "StitchPattern", "The Scale of the pattern applied in the X", ColorExpanded)
                        .Item.Add("PatternScaleY", FoundGraphic.PatternScaleY, False, "StitchPattern", "The Scale of the pattern applied in the Y", ColorExpanded)
                        .Item.Add("PatternNumber", FoundGraphic.PatternCount, FoundGraphic.PatternAuto, "StitchPattern", "The number of patterns applied", ColorExpanded)
                        .Item.Add("PatternOffset", FoundGraphic.PatternOffset, FoundGraphic.PatternAuto, "StitchPattern", "The offset from starting position of patterns applied", ColorExpanded)
                        .Item.Add("PatternFilename", "", False, "StitchPattern", "The file of the stitch pattern", ColorExpanded)
                        If ColorExpanded Then
                            .Item(.Item.Count - 1).OnClick = New SettingsList.UICustomEventEditor.OnClick(AddressOf EditStitchPattern)
                            .Item(.Item.Count - 1).Value = FoundGraphic.StitchPatternFilename
                        End If

                        'Cutwork Settings
                        If FoundGraphic.TypeOfStichLine = "Cutwork" Then
                            ColorExpanded = True
                        Else
                            ColorExpanded = False
                        End If

                        ' NumberOfCutters is added with its value. For cutwork graphics it then
                        ' gets the cutter choices, and the same value is set again so it matches
                        ' an entry in the choice list.
                        .Item.Add("NumberOfCutters", FoundGraphic.NumberOfCutters, False, "Cutwork", "2 Needles Red and Yellow, 4 Needles Red, Yellow, Green, Blue", ColorExpanded)
                        If ColorExpanded Then
                            .Item(.Item.Count - 1).Choices = New SettingsList.CustomChoices(MyTypeOfCutterTypes, False)
                            .Item(.Item.Count - 1).Value = FoundGraphic.NumberOfCutters
                        End If

                        .Item.Add("GroupColors", FoundGraphic.GroupColors, False, "Cutwork", "If true the same colors will be grouped together.  This applies to this graphic as well as previous and following graphics that are set to GroupedColors", ColorExpanded)
                        .Item.Add("CutLineLength", FoundGraphic.CutLineLength, False, "Cutwork", "The length of the cutline between securing tabs in tenth of a millimeter.", ColorExpanded)
                        .Item.Add("TabSize", FoundGraphic.TabSize, False, "Cutwork", "The size of the securing tabs in tenths of a millimeter.  If set to zero no securing tabs will be used.", ColorExpanded)
                        .Item.Add("CutterSpacing", FoundGraphic.CutterSpacing, False, "Cutwork", "The spacing of the cuts by the cutwork needle in tenths of a millimeter.", ColorExpanded)

                        'EmbroideryFont Settings
                        If FoundGraphic.TypeOfStichLine = "EmbroideryFont" Then
                            ColorExpanded = True
                        Else
                            ColorExpanded = False
                        End If

                        ' A null LetterID is replaced on the graphic itself with an empty string
                        ' before it is shown, so the grid never receives Nothing for it.
                        ' LetteringText gets the same treatment below.
                        If IsNothing(FoundGraphic.LetterID) Then
                            FoundGraphic.LetterID = ""
                        End If
                        .Item.Add("LetterID", FoundGraphic.LetterID, False, "EmbroideryFont", "The keyboard letter that matches this letter", ColorExpanded)
                        .Item.Add("TextStartOffset", FoundGraphic.TextStartOffset, False, "EmbroideryFont", "The offset before the letter", ColorExpanded)
                        .Item.Add("TextEndOffset", FoundGraphic.TextEndOffset, False, "EmbroideryFont", "The offset after the letter", ColorExpanded)
                        .Item.Add("CanScaleLetters", FoundGraphic.CanScaleLetters, False, "EmbroideryFont", "Set to scale letters", ColorExpanded)
                        .Item.Add("AppliqueLetter", FoundGraphic.IsApplique, False, "EmbroideryFont", "These letters are designed to be appliqued.", ColorExpanded)
                        .Item.Add("OnlyScaleLettersUp", FoundGraphic.OnlyScaleLettersUp, False, "EmbroideryFont", "These letters are designed to be scale up only.", ColorExpanded)


                        If FoundGraphic.TypeOfStichLine = "Lettering" Then
                            ColorExpanded = True
                        Else
                            ColorExpanded = False
                        End If

                        If IsNothing(FoundGraphic.LetteringText) Then
                            FoundGraphic.LetteringText = ""
                        End If

                        ' CanScaleLetters, OnlyScaleLettersUp and AppliqueLetter reappear here
                        ' under Lettering with True as the third argument. They are separate from
                        ' the EmbroideryFont copies, which pass False.
                        .Item.Add("CanScaleLetters", FoundGraphic.CanScaleLetters, True, "Lettering", "These letters are designed to be scaled.", ColorExpanded)
                        .Item.Add("OnlyScaleLettersUp", FoundGraphic.OnlyScaleLettersUp, True, "Lettering", "These letters can only be scaled greater than 1.", ColorExpanded)

                        .Item.Add("FitToLine", FoundGraphic.FitToLine, Not FoundGraphic.CanScaleLetters, "Lettering", "The text is scaled to fit the length of the line", ColorExpanded)

                        ' ScaleCollapse ends True when letters cannot scale or the text is fitted
                        ' to the line, and it feeds the third argument of LetteringScale. For
                        ' example, CanScaleLetters True with FitToLine False leaves it False.
                        Dim ScaleCollapse As Boolean
                        If FoundGraphic.CanScaleLetters = False Then
                            ScaleCollapse = True
                        End If
                        If FoundGraphic.FitToLine = True Then
                            ScaleCollapse = True
                        End If
                        .Item.Add("LetteringScale", FoundGraphic.LetteringScale, ScaleCollapse, "Lettering", "The scale the embroidery lettering.", ColorExpanded)

                        .Item.Add("LetteringText", FoundGraphic.LetteringText, False, "Lettering", "The text of the lettering.", ColorExpanded)

                        ' LetteringSpacing passes False as the third argument only while
                        ' TextSpacingAuto is "Auto", and True for any other value such as
                        ' "Manual".
                        If FoundGraphic.TextSpacingAuto = "Auto" Then
                            .Item.Add("LetteringSpacing", FoundGraphic.TextSpacingValue, False, "Lettering", "The letter spacing when auto is selected.", ColorExpanded)
                        Else
                            .Item.Add("LetteringSpacing", FoundGraphic.TextSpacingValue, True, "Lettering", "The letter spacing when auto is selected.", ColorExpanded)

                        End If
                        .Item.Add("SpacingAuto", "Auto", False, "Lettering", "Click this to manually edit the text spacing.", ColorExpanded)
                        If ColorExpanded Then
                            ' Points CurrentEditingGraphic at this graphic so it is set when the
                            ' spacing editor is wired up.
                            CurrentEditingGraphic = Temp1
                            .Item(.Item.Count - 1).OnClick = New SettingsList.UICustomEventEditor.OnClick(AddressOf EditTextSpacing)
                            .Item(.Item.Count - 1).Value = FoundGraphic.TextSpacingAuto
                        End If

                        .Item.Add("LetteringFilename", "", False, "Lettering", "The file of the embroidery lettering", ColorExpanded)
                        If ColorExpanded Then
                            .Item(.Item.Count - 1).OnClick = New SettingsList.UICustomEventEditor.OnClick(AddressOf EditLetteringFileName)
                            .Item(.Item.Count - 1).Value = FoundGraphic.LetteringFilename
                        End If

                        .Item.Add("ShapeLettersType", "", False, "Lettering", "Different letter shaping types.", ColorExpanded)
                        If ColorExpanded Then
                            .Item(.Item.Count - 1).Choices = New SettingsList.CustomChoices(ShapeLettersTypes, False)
                            .Item(.Item.Count - 1).Value = FoundGraphic.ShapeLettersType
                        End If

                        .Item.Add("AppliqueLetter", FoundGraphic.IsApplique, True, "Lettering", "These letters are designed to be appliqued.", ColorExpanded)

                        ' ScaleCollapse is reused here. It now follows IsApplique and is passed as
                        ' the last argument, so the four applique steps and the satin width are
                        ' expanded only for applique lettering, whatever the Lettering flag is.
                        If FoundGraphic.IsApplique = True Then
                            ScaleCollapse = True
                        Else
                            ScaleCollapse = False
                        End If

                        .Item.Add("1 Placement", FoundGraphic.UsePlacementLine, False, "Lettering", "If set to true the placement line will be stitched.", ScaleCollapse)
                        .Item.Add("2 CuttingLine", FoundGraphic.UseCuttingLine, False, "Lettering", "If set to true the cutting line will be stitched.", ScaleCollapse)
                        .Item.Add("3 Tackdown", FoundGraphic.UseTackdown, False, "Lettering", "If set to true the tackdown line will be sticthed.", ScaleCollapse)
                        .Item.Add("4 TopStitch", FoundGraphic.UseTopStitch, False, "Lettering", "If set to true the Top Stitch will be sticthed.", ScaleCollapse)

                        .Item.Add("AppliqueSatinWidth", FoundGraphic.AppliqueSatinWidth, False, "Lettering", "The width of the satin in the applique letter.", ScaleCollapse)


                        'Satin Settings
                        If FoundGraphic.TypeOfStichLine = "Satin" Then
                            ColorExpanded = True
                        Else
                            ColorExpanded = False
                        End If

                        .Item.Add("CurveCloseness", FoundGraphic.CurveCloseness, False, "Satin", "Increasing makes curve fit lines coarser", ColorExpanded)
                        .Item.Add("SatinWidthInside", FoundGraphic.SatinWidthInside, False, "Satin", "Width of Inside Satin Border in tenths of a millimeters", ColorExpanded)
                        .Item.Add("SatinWidthOutside", FoundGraphic.SatinWidthOutside, False, "Satin", "Width of Outside Satin Border in tenths of a millimeters", ColorExpanded)
                        .Item.Add("SatinSpacing", FoundGraphic.SatinSpacing, False, "Satin", "Spacing Between Stitches in tenths of a millimeter", ColorExpanded)
                        .Item.Add("EvenSpacing", FoundGraphic.EvenSpacing, False, "Satin", "Stitch spacing outside and inside is even, if set false outside spacing follows inside spacing for each line segment.", ColorExpanded)
                        .Item.Add("SatinEditType", "", False, "Satin", "Line, offsets line segments, curve, offsets original curve.", ColorExpanded)
                        If ColorExpanded = True Then
                            .Item(.Item.Count - 1).Choices = New SettingsList.CustomChoices(MyTypeOfSatinEditTypes, False)
                            .Item(.Item.Count - 1).Value = FoundGraphic.SatinEditType
                        End If

                        .Item.Add("EdgeOffsetType", "", False, "Satin", "Different satin edge treatments.", ColorExpanded)
                        If ColorExpanded = True Then
                            .Item(.Item.Count - 1).Choices = New SettingsList.CustomChoices(MyTypeOFeatherEdgeTypes, False)
                            .Item(.Item.Count - 1).Value = FoundGraphic.FeatherEdgeType
                        End If

                        .Item.Add("EdgeOffsetOutside", FoundGraphic.FeatherOutside, False, "Satin", "Percentage of feature 1 = 100%", ColorExpanded)
                        .Item.Add("EdgeOffsetInside", FoundGraphic.FeatherInside, False, "Satin", "Percentage of feature 1 = 100%", ColorExpanded)

                        .Item.Add("Manual", FoundGraphic.SatinManual, False, "Satin", "If set to true you can manually edit the satin width points.", ColorExpanded)

                        ' The edge pattern file item is added only for the two pattern edge types.
                        ' Unlike the other file items, its dialog settings are filled in whatever
                        ' the Satin flag is.
                        If FoundGraphic.FeatherEdgeType = "PatternOffset" Or FoundGraphic.FeatherEdgeType = "PatternScale" Then
                            .Item.Add("EdgePatternFilename", "", False, "Satin", "The file of the edge pattern.", ColorExpanded)


                            .Item(.Item.Count - 1).InitialDirectory = CommonApplicationDataFolderLocation & "\FillPatterns"
                            .Item(.Item.Count - 1).UseFileNameEditor = True
                            .Item(.Item.Count - 1).FileNameDialogType = SettingsList.UIFilenameEditor.FileDialogType.OpenFile
                            .Item(.Item.Count - 1).FileNameFilter = "Edge Pattern  files (*.edgpat)|*.edgpat"
                            .Item(.Item.Count - 1).Value = FoundGraphic.EdgePatternFilename

                            ' The start folder becomes the pattern file's own folder. It falls
                            ' back to FillPatterns under the common data folder when resolving the
                            ' stored name or its parent fails.
                            Try
                                Dim MySubFileInfo As System.IO.DirectoryInfo = My.Computer.FileSystem.GetDirectoryInfo(FoundGraphic.EdgePatternFilename)
                                .Item(.Item.Count - 1).InitialDirectory = MySubFileInfo.Parent.FullName
                            Catch ex As Exception
                                .Item(.Item.Count - 1).InitialDirectory = CommonApplicationDataFolderLocation & "\FillPatterns"
                            End Try
                        End If

                        ' These fill items appear under Satin when stitches are added to lines as
                        ' a fill pattern. They repeat the names of the Fill items below in a
                        ' different category and follow the Satin flag.
                        If FoundGraphic.AddStitchesToLinesType = "FillPattern" Then
                            .Item.Add("FillPatternIncX", FoundGraphic.PatternIncX, False, "Satin", "The scale Of the pattern larger numbers make it smaller In x", ColorExpanded)
                            .Item.Add("FillPatternIncY", FoundGraphic.PatternIncY, False, "Satin", "The scale Of the pattern larger numbers make it smaller In y", ColorExpanded)
                            .Item.Add("FillOffsetX", FoundGraphic.FillOffsetX, False, "Satin", "The scale Of the pattern larger numbers make it smaller In x", ColorExpanded)
                            .Item.Add("FillOffsetY", FoundGraphic.FillOffsetY, False, "Satin", "The scale Of the pattern larger numbers make it smaller In y", ColorExpanded)

                            .Item.Add("FillFilename", "", False, "Satin", "The file Of the repeating pattern", ColorExpanded)
                            If ColorExpanded Then
                                .Item(.Item.Count - 1).OnClick = New SettingsList.UICustomEventEditor.OnClick(AddressOf EditFillFileName)
                                .Item(.Item.Count - 1).Value = FoundGraphic.Filename
                            End If
                        End If


                        'Fill Settings
                        If FoundGraphic.TypeOfStichLine = "Fill" Then
                            ColorExpanded = True
                        Else
                            ColorExpanded = False
                        End If


                        .Item.Add("Angle", FoundGraphic.Angle, False, "Fill", "The angle Of the fill pattern", ColorExpanded)
                        .Item.Add("Spacing", FoundGraphic.Spacing, False, "Fill", "The spacing between the lines Of the fill pattern", ColorExpanded)
                        .Item.Add("SpacingMax", FoundGraphic.SpacingMax, False, "Fill", "The max spacing between the lines Of the fill pattern If Using a gradient fill.", ColorExpanded)

                        .Item.Add("FillFilename", "", False, "Fill", "The file Of the repeating pattern", ColorExpanded)
                        If ColorExpanded Then
                            .Item(.Item.Count - 1).OnClick = New SettingsList.UICustomEventEditor.OnClick(AddressOf EditFillFileName)
                            .Item(.Item.Count - 1).Value = FoundGraphic.Filename
                        End If

                        ' The gradient dialog starts in FillPatterns. When a gradient name is
                        ' stored, the file's folder replaces it, and any failure while resolving
                        ' that folder puts the default back.
                        .Item.Add("GradientFilename", "", False, "Fill", "The file Of the gradient curve", ColorExpanded)
                        If ColorExpanded Then
                            .Item(.Item.Count - 1).InitialDirectory = CommonApplicationDataFolderLocation & "\FillPatterns"
                            .Item(.Item.Count - 1).UseFileNameEditor = True
                            .Item(.Item.Count - 1).FileNameDialogType = SettingsList.UIFilenameEditor.FileDialogType.OpenFile
                            .Item(.Item.Count - 1).FileNameFilter = "Fill gradient files (*.filgrd)|*.filgrd"
                            .Item(.Item.Count - 1).Value = FoundGraphic.GradientFilename
                            Try
                                If FoundGraphic.GradientFilename <> "" Then
                                    Dim MySubFileInfo As System.IO.DirectoryInfo = My.Computer.FileSystem.GetDirectoryInfo(FoundGraphic.GradientFilename)
                                    .Item(.Item.Count - 1).InitialDirectory = MySubFileInfo.Parent.FullName
                                End If
                            Catch ex As Exception
                                .Item(.Item.Count - 1).InitialDirectory = CommonApplicationDataFolderLocation & "\FillPatterns"
                            End Try
                        End If

                        .Item.Add("FillPatternIncX", FoundGraphic.PatternIncX, False, "Fill", "The scale Of the pattern larger numbers make it smaller In x", ColorExpanded)
                        .Item.Add("FillPatternIncY", FoundGraphic.PatternIncY, False, "Fill", "The scale Of the pattern larger numbers make it smaller In y", ColorExpanded)
                        .Item.Add("FillOffsetX", FoundGraphic.FillOffsetX, False, "Fill", "The scale Of the pattern larger numbers make it smaller In x", ColorExpanded)
                        .Item.Add("FillOffsetY", FoundGraphic.FillOffsetY, False, "Fill", "The scale Of the pattern larger numbers make it smaller In y", ColorExpanded)
                        .Item.Add("SoftFillEdge", FoundGraphic.SoftFillEdge, False, "Fill", "If True one one point Is at the End Of every two stitch rows.", ColorExpanded)

                        'EditFillOrder
                        .Item.Add("EditFillOrder", "Auto", False, "Fill", "Click To this To manually edit the fill order.", ColorExpanded)
                        If ColorExpanded Then
                            ' Stores the index again so CurrentEditingGraphic names this graphic
                            ' when the fill order editor opens.
                            CurrentEditingGraphic = Temp1
                            .Item(.Item.Count - 1).OnClick = New SettingsList.UICustomEventEditor.OnClick(AddressOf EditSectionOrder)
                            .Item(.Item.Count - 1).Value = FoundGraphic.EditFillOrder
                        End If

                        'FillPattern Settings
                        If FoundGraphic.TypeOfStichLine = "FillPattern" Then
                            ColorExpanded = True
                        Else
                            ColorExpanded = False
                        End If


                        .Item.Add("Width", FoundGraphic.ProgWidth, False, "FillPattern", "The width Of repeating pattern", ColorExpanded)
                        .Item.Add("Height", FoundGraphic.ProgHeight, False, "FillPattern", "The height Of repeating pattern", ColorExpanded)
                        .Item.Add("Offset", FoundGraphic.ProgOffset, False, "FillPattern", "The height Of the offset For every other fill line.", ColorExpanded)
                        .Item.Add("Random", FoundGraphic.ProgRandom, False, "FillPattern", "The offset will be random For every fill line within the offset value.", ColorExpanded)

                        ' EditPoints shows the graphic's FillState. When clicked, it opens the
                        ' pattern points dialog through EditFillPatternPoints.
                        .Item.Add("EditPoints", "Auto", False, "FillPattern", "Click To this To manually edit the fill points.", ColorExpanded)
                        If ColorExpanded Then
                            .Item(.Item.Count - 1).OnClick = New SettingsList.UICustomEventEditor.OnClick(AddressOf EditFillPatternPoints)
                            .Item(.Item.Count - 1).Value = FoundGraphic.FillState
                        End If


                        'Image Settings
                        If FoundGraphic.ShowImage = True Then
                            ' Only the Image section follows ShowImage directly, which is the
                            ' opposite of the flag used for the first sections.
                            ColorExpanded = True
                        Else
                            ColorExpanded = False
                        End If

                        .Item.Add("Opacity", FoundGraphic.Opacity, False, "Image", "The opacity Of the image", ColorExpanded)


                    End With

                    ' Only the first selected graphic is shown, even when SelectItems has selected
                    ' a whole group.
                    Exit For
                End If
            Next

            StartUp.MyNewCurrentDocument.PropertyGrid1.Refresh()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Property Grid", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Click handler for EditPoints. Yes from the dialog gives "Auto"; No, Cancel or closing the
    ''' dialog gives "Manual", and that string is what the handler hands back for the item.
    ''' </summary>
    Public Function EditFillPatternPoints(sender As System.Object, e As System.EventArgs) As String
        Dim TempString As String
        Select Case EditPatternPointsDialog.ShowDialog()
            Case DialogResult.Yes
                TempString = "Auto"
            Case DialogResult.No
                TempString = "Manual"
            Case Else
                TempString = "Manual"
        End Select
        Return TempString
    End Function
    'StitchPatternSelectionForm
    Public Function EditStitchPattern(sender As System.Object, e As System.EventArgs) As String
        ' Returns the dialog's ShowDialog result converted to String, with no mapping to "Auto" or
        ' "Manual".
        Return StitchPatternSelectionForm.ShowDialog()
    End Function

    Public Function EditFillFileName(sender As System.Object, e As System.EventArgs) As String
        ' Works like EditStitchPattern and is the handler for both the Satin and the Fill
        ' FillFilename items.
        Return VisualFileSelectionForm.ShowDialog()
    End Function

    Public Function EditLetteringFileName(sender As System.Object, e As System.EventArgs) As String
        ' Handler for the LetteringFilename item; it returns the dialog result converted to
        ' String, like EditStitchPattern.
        Return VisualLetteringSelectionForm.ShowDialog()
    End Function

    ''' <summary>
    ''' Sets EditingSectionOrders before opening the modal SectionSorting dialog, so the mode is
    ''' already on while the dialog runs. Yes maps to "Auto" and every other result to "Manual".
    ''' </summary>
    Public Function EditSectionOrder(sender As System.Object, e As System.EventArgs) As String
        EditingSectionOrders = True
        Select Case SectionSorting.ShowDialog
            Case DialogResult.Yes
                Return "Auto"
            Case DialogResult.No
                Return "Manual"
            Case Else
                Return "Manual"

        End Select
    End Function

    ''' <summary>
    ''' Uses the same result mapping as EditSectionOrder but raises no mode flag.
    ''' </summary>
    Public Function EditTextSpacing(sender As System.Object, e As System.EventArgs) As String
        Select Case LetteringSpacingForm.ShowDialog
            Case DialogResult.Yes
                Return "Auto"
            Case DialogResult.No
                Return "Manual"
            Case Else
                Return "Manual"

        End Select
    End Function

    ''' <summary>
    ''' Raises EditingJumpStitches before the modal jump editor opens. Yes maps to "Auto"; any other
    ''' result, including a closed dialog, maps to "Manual".
    ''' </summary>
    Public Function EditJumpStitches(sender As System.Object, e As System.EventArgs) As String
        EditingJumpStitches = True
        Select Case EditJumpsForm.ShowDialog
            Case DialogResult.Yes
                Return "Auto"
            Case DialogResult.No
                Return "Manual"
            Case Else
                Return "Manual"

        End Select
    End Function

    ''' <summary>
    ''' Selects at most one hit object plus every object sharing its group, then rebuilds the
    ''' property grid. Earlier selections are never cleared here, so repeated calls add to the
    ''' selection. Returns True only when something was hit.
    ''' </summary>
    Public Function SelectItems() As Boolean
        Dim AnythingSelected As Boolean = False
        Dim MyGroupGuid As Guid
        ' The zoom check is joined with Or, so an object is tested when it has fewer than 5000
        ' path points or the zoom is below 2. For example, 6000 points at zoom 3 is skipped, while
        ' 6000 points at zoom 1.5 is tested.
        For Each CurrentObject As GraphicOject In MyGraphicObjects
            'Don't select the structural part if detailed 
            If CurrentObject.PathPoints.Count < 5000 Or CurrentZoomValue < 2 Then
                'Get the seleciton pen
                If CurrentObject.MainPath.IsOutlineVisible(CurrentMousePoint, PathSelectionPen) = True Then
                    ' Reaching here means the point lies on the outline as widened by
                    ' PathSelectionPen. A click inside a closed shape but away from its edge does
                    ' not select it.
                    AnythingSelected = True
                    CurrentObject.Selected = True
                    ' PathNeedsUpdate is set along with every selection made here, both for the
                    ' hit object and for each group member.
                    CurrentObject.PathNeedsUpdate = True

                    'Select group
                    If CurrentObject.GroupGUID <> System.Guid.Empty Then
                        ' Guid.Empty marks an ungrouped object. Otherwise every object with the
                        ' same GroupGUID is selected, even ones skipped by the zoom filter or not
                        ' under the mouse.
                        MyGroupGuid = CurrentObject.GroupGUID
                        For Each GroupObject As GraphicOject In MyGraphicObjects
                            If GroupObject.GroupGUID = MyGroupGuid Then
                                GroupObject.Selected = True
                                GroupObject.PathNeedsUpdate = True
                            End If
                        Next
                    End If

                    ' Stops at the first hit, so where outlines overlap, the object earlier in
                    ' MyGraphicObjects wins.
                    Exit For
                End If
            End If
        Next
        ' The grid is rebuilt on every call, whether or not anything was hit.
        UpdatePropertyGrid()
        Return AnythingSelected
    End Function

End Class
End Namespace
