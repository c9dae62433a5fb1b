Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

Namespace QuadaFen
''' <summary>
''' A document window that links a canvas control's list of graphic objects to a property grid, a
''' thumbnail grid and a set of toolbar buttons. Property grid edits are applied to every selected
''' graphic. Stitch type and lettering changes go through helper methods that rebuild child
''' graphics, and each edit ends with an undo snapshot. Stitch order is changed by giving selected
''' objects fractional IDs and then sorting the canvas list. Thumbnail grid clicks toggle selection,
''' visibility or hoop flags, or drive multi-step modes whose step state lives on the canvas
''' control. Most handlers act through the shared MyNewCurrentDocument and MyTopForm, and focusing
''' this window makes it MyNewCurrentDocument.
''' </summary>
Public Class MyDocument
    ''' <summary>
    ''' Backing value for DocumentStatus. Only the exact text "Saved" stops the save prompt when the
    ''' window closes.
    ''' </summary>
    Private _DocumentStatus As String = ""
    ''' <summary>
    ''' While True, closing the window skips the unsaved-changes prompt whatever DocumentStatus
    ''' holds.
    ''' </summary>
    Public EditingLetter As Boolean
    'these three keep track of whether a object is being edited or whether a linked object is being edited.
    Public EditingObject As Boolean = False
    Public EditingLinkedObject As Boolean = False
    ''' <summary>
    ''' Snapshot of every canvas object's ID, taken when ordering mode starts and written back when
    ''' it ends. It is indexed by thumbnail row, and the ReDim upper bound of Count gives one spare
    ''' slot beyond the last row.
    ''' </summary>
    Public GraphicObjectOrderingList As System.Single()
    ''' <summary>
    ''' Zero means no anchor has been picked yet. The first click stores its row plus one, so
    ''' choosing row 0 gives 1 and still reads as picked.
    ''' </summary>
    Public GraphicOrderFirstObject As Integer = 0
    ''' <summary>
    ''' Grows by 0.001 for each row clicked after the anchor. With anchor 5, the next clicks get
    ''' 5.001, 5.002 and so on, which are distinct and rise in click order.
    ''' </summary>
    Public GraphicOrderObjectIndex As Single = 0

    ''' <summary>
    ''' Designer form constructor; the controls and the event handlers wired with Handles only exist
    ''' after InitializeComponent has run.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

#Region "DocumentStatus"
    ''' <summary>
    ''' Free-form status text. This file only writes and compares "Saved": it is set on a freshly
    ''' created object-editing document and checked when the window closes.
    ''' </summary>
    Public Property DocumentStatus() As String
        Get
            Return _DocumentStatus
        End Get
        Set(value As String)
            _DocumentStatus = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Makes this window the shared current document before redrawing. Handlers here and elsewhere
    ''' that go through MyNewCurrentDocument then act on whichever window last took focus.
    ''' </summary>
    Private Sub Document_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.GotFocus
        MyNewCurrentDocument = Me
        MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
    End Sub

    ''' <summary>
    ''' Wheel input over the window is passed to the top form as the raw delta, commonly 120 per
    ''' notch, so that form decides what scrolling or zooming means.
    ''' </summary>
    Private Sub MyDocument_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseWheel
        MyTopForm.UpdateMouseWheel(e.Delta)
    End Sub

    ''' <summary>
    ''' The property grid would otherwise consume the wheel, so its delta is forwarded the same way
    ''' as the window's.
    ''' </summary>
    Private Sub PropertyGrid1_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PropertyGrid1.MouseWheel
        MyTopForm.UpdateMouseWheel(e.Delta)
    End Sub

    'this handles changes to the parameters in the propety grid.
    Private Sub PropertyGrid1_PropertyValueChanged(ByVal s As Object, ByVal e As PropertyValueChangedEventArgs) Handles PropertyGrid1.PropertyValueChanged

        ' The new value goes to every selected graphic, not only the one the grid shows. The
        ' descriptor names matched below are the grid's display names, such as "1 Placement", so
        ' renaming a grid property breaks its case here.
        Try
            ' Only the "ID" case uses this. It grows by 0.001 per selected graphic, so several
            ' graphics given the same new ID still end up with distinct values.
            Dim DupID As Single = 0
            For Each MyGraphic As GraphicOject In MyCanvasControl.MyGraphicObjects
                If MyGraphic.Selected Then
                    ' e.ChangedItem.Value is typed Object. The assignments below depend on
                    ' late-bound conversion to each property's type, and a value that cannot
                    ' convert throws into the Catch at the end.
                    Dim MyString As String = e.ChangedItem.PropertyDescriptor.Name
                    Select Case MyString
                        Case "Brother Color"

                            Dim ItemLoaded As Integer
                            ' Linear search of the thread color table by description. There is no
                            ' early exit, so a repeated description resolves to its last index,
                            ' and no match leaves ItemLoaded at 0, the first entry.
                            For K = 0 To BrotherThreadColors.Count - 1
                                If e.ChangedItem.Value = BrotherThreadColors(K).Description Then
                                    ItemLoaded = K
                                End If
                            Next
                            ' Color changes go through the canvas control instead of a direct
                            ' assignment, so whatever ChangeAllColors updates stays consistent.
                            MyNewCurrentDocument.MyCanvasControl.ChangeAllColors(MyGraphic, ItemLoaded)
                            ' Writes the graphic's resulting Color back into grid item 1, so the
                            ' grid shows the color that was actually applied.
                            PropertyGrid1.Item(1).Value = MyGraphic.Color

                        Case "Length"
                            MyGraphic.StichLength = e.ChangedItem.Value

                        Case "AddStitchesType"
                            MyGraphic.AddStitchesToLinesType = e.ChangedItem.Value

                        Case "Type"
                            ' Stitch type is not assigned directly, because UpdateStitchType may
                            ' refuse the change or rebuild the child graphics first.
                            UpdateStitchType(MyGraphic, e.ChangedItem.Value)

                        Case "LockAtStart"
                            MyGraphic.LockAtStart = e.ChangedItem.Value

                        Case "LockAtEnd"
                            MyGraphic.LockAtEnd = e.ChangedItem.Value


                        Case "ConstructionLine"
                            MyGraphic.ConstructionLine = e.ChangedItem.Value

                        Case "AddStitchesToLines"
                            MyGraphic.AddStitchesToLines = e.ChangedItem.Value

                        Case "Closed"
                            MyGraphic.Closed = e.ChangedItem.Value

                        Case "Auto"
                            MyGraphic.PatternAuto = e.ChangedItem.Value

                        Case "PatternScaleX"
                            MyGraphic.PatternScale = e.ChangedItem.Value
                            ' Zero or negative scales are replaced by 1, so an entry of 0 or -2
                            ' becomes 1.
                            If MyGraphic.PatternScale <= 0 Then MyGraphic.PatternScale = 1

                        Case "PatternScaleY"
                            MyGraphic.PatternScaleY = e.ChangedItem.Value
                            ' Same clamp for the vertical scale as for PatternScaleX.
                            If MyGraphic.PatternScaleY <= 0 Then MyGraphic.PatternScaleY = 1

                        Case "PatternNumber"
                            MyGraphic.PatternCount = e.ChangedItem.Value

                        Case "PatternOffset"
                            MyGraphic.PatternOffset = e.ChangedItem.Value


                        Case "CurveCloseness"
                            MyGraphic.CurveCloseness = e.ChangedItem.Value

                        Case "SatinWidthInside"
                            MyGraphic.SatinWidthInside = e.ChangedItem.Value

                        Case "SatinWidthOutside"
                            MyGraphic.SatinWidthOutside = e.ChangedItem.Value

                        Case "SatinSpacing"

                            MyGraphic.SatinSpacing = e.ChangedItem.Value


                        Case "EvenSpacing"
                            MyGraphic.EvenSpacing = e.ChangedItem.Value


                        Case "Taper"
                            MyGraphic.Taper = e.ChangedItem.Value


                        Case "EdgeOffsetInside"
                            MyGraphic.FeatherInside = e.ChangedItem.Value
                        Case "EdgeOffsetOutside"
                            MyGraphic.FeatherOutside = e.ChangedItem.Value
                        Case "EdgeOffsetType"
                            MyGraphic.FeatherEdgeType = e.ChangedItem.Value
                        Case "EdgePatternFilename"
                            MyGraphic.EdgePatternFilename = e.ChangedItem.Value


                        Case "Angle"

                            MyGraphic.Angle = e.ChangedItem.Value

                        Case "Spacing"
                            MyGraphic.Spacing = e.ChangedItem.Value

                        Case "SpacingMax"
                            MyGraphic.SpacingMax = e.ChangedItem.Value

                        Case "FillFilename"
                            ' The grid's own value is ignored. The path comes from the canvas
                            ' control's FileNameFromDialog.
                            MyGraphic.Filename = MyCanvasControl.FileNameFromDialog
                        Case "GradientFilename"
                            MyGraphic.GradientFilename = e.ChangedItem.Value

                        Case "PatternFilename"
                            ' The file path also comes from the canvas dialog, and the file is
                            ' read at once. A file that cannot be opened or read lands in the
                            ' Catch below, which shows the message.
                            MyGraphic.StitchPatternFilename = MyCanvasControl.FileNameFromDialog
                            Using fs As New FileStream(MyGraphic.StitchPatternFilename, FileMode.Open, FileAccess.Read)
                                ' Deserialization goes through StoredTypesBinder, and the returned
                                ' Object is late-bound into StichObjectPoints.
                                Dim bf As New BinaryFormatter With {.Binder = New StoredTypesBinder}
                                MyGraphic.StichObjectPoints = bf.Deserialize(fs)
                            End Using


                        Case "FillPatternIncX"
                            MyGraphic.PatternIncX = e.ChangedItem.Value

                        Case "FillPatternIncY"

                            MyGraphic.PatternIncY = e.ChangedItem.Value

                        Case "FillOffsetX"
                            MyGraphic.FillOffsetX = e.ChangedItem.Value

                        Case "FillOffsetY"

                            MyGraphic.FillOffsetY = e.ChangedItem.Value

                        Case "Width"
                            MyGraphic.ProgWidth = e.ChangedItem.Value
                            ' Size changes take effect at once through UpdateFillObjectPoints. The
                            ' other fill fields wait for whatever next reads them.
                            MyNewCurrentDocument.MyCanvasControl.UpdateFillObjectPoints()

                        Case "Height"
                            MyGraphic.ProgHeight = e.ChangedItem.Value
                            MyNewCurrentDocument.MyCanvasControl.UpdateFillObjectPoints()

                        Case "Offset"
                            MyGraphic.ProgOffset = e.ChangedItem.Value

                        Case "Random"
                            MyGraphic.ProgRandom = e.ChangedItem.Value

                        Case "EditPoints"

                            MyGraphic.FillState = e.ChangedItem.Value

                        Case "Opacity"
                            MyGraphic.Opacity = e.ChangedItem.Value

                        Case "Hide"
                            MyGraphic.Hide = e.ChangedItem.Value

                        Case "Manual"
                            MyGraphic.SatinManual = e.ChangedItem.Value

                        Case "SatinEditType"
                            MyGraphic.SatinEditType = e.ChangedItem.Value

                        Case "SatinEdgeType"
                            MyGraphic.Taper = e.ChangedItem.Value

                        Case "EditFillOrder"
                            MyGraphic.EditFillOrder = e.ChangedItem.Value

                        Case "SoftFillEdge"
                            MyGraphic.SoftFillEdge = e.ChangedItem.Value


                        Case "EditJumpStitches"
                            MyGraphic.EditJumpStitches = e.ChangedItem.Value


                        Case "NumberOfCutters"
                            MyGraphic.NumberOfCutters = e.ChangedItem.Value


                        Case "CutLineLength"
                            MyGraphic.CutLineLength = e.ChangedItem.Value

                        Case "TabSize"
                            MyGraphic.TabSize = e.ChangedItem.Value

                        Case "CutterSpacing"
                            MyGraphic.CutterSpacing = e.ChangedItem.Value


                        Case "ID"
                            ' Each selected graphic gets the next thousandth, in list order, so
                            ' the first gets 0.001 and the second 0.002.
                            DupID = DupID + 0.001

                            ' Moving to a lower ID puts the graphic just below the requested
                            ' value, and moving higher puts it just above. With new value 3 and
                            ' current IDs 5 and 7, the results are 2.901 and 2.902. With new value
                            ' 6 and current ID 2, the result is 6.101.
                            If e.ChangedItem.Value < MyGraphic.ID Then
                                MyGraphic.ID = e.ChangedItem.Value - 0.1 + DupID
                            Else
                                MyGraphic.ID = e.ChangedItem.Value + 0.1 + DupID
                            End If

                        Case "LetterID"
                            MyGraphic.LetterID = e.ChangedItem.Value
                        Case "LetteringFilename"
                            ' The lettering file path comes from the canvas dialog. Its contents
                            ' replace the children, and the grid is refreshed because
                            ' UpdateLetteringFilename also rewrites several lettering flags.
                            MyGraphic.LetteringFilename = MyCanvasControl.FileNameFromDialog
                            UpdateLetteringFilename(MyGraphic)
                            MyCanvasControl.UpdatePropertyGrid()
                        Case "LetteringText"
                            ' New text rebuilds every per-letter list, keeping values for letters
                            ' that match the previous text.
                            AddLetterFile(MyGraphic, e.ChangedItem.Value)

                        Case "LetteringScale"
                            MyGraphic.LetteringScale = e.ChangedItem.Value

                        Case "FitToLine"
                            MyGraphic.FitToLine = e.ChangedItem.Value

                        Case "SpacingAuto"
                            MyGraphic.TextSpacingAuto = e.ChangedItem.Value
                        Case "TextStartOffset"
                            MyGraphic.TextStartOffset = e.ChangedItem.Value
                        Case "TextEndOffset"
                            MyGraphic.TextEndOffset = e.ChangedItem.Value

                        Case "LetteringSpacing"
                            ' The value is stored first because UpdateSpacing copies it into each
                            ' letter's spacing when the mode is "Auto".
                            MyGraphic.TextSpacingValue = e.ChangedItem.Value
                            UpdateSpacing(MyGraphic)
                        Case "CanScaleLetters"
                            MyGraphic.CanScaleLetters = e.ChangedItem.Value
                        Case "ShapeLettersType"
                            MyGraphic.ShapeLettersType = e.ChangedItem.Value

                        Case "AppliqueLetter"
                            MyGraphic.IsApplique = e.ChangedItem.Value

                        Case "1 Placement"

                            MyGraphic.UsePlacementLine = e.ChangedItem.Value
                        Case "2 CuttingLine"
                            MyGraphic.UseCuttingLine = e.ChangedItem.Value
                        Case "3 Tackdown"
                            MyGraphic.UseTackdown = e.ChangedItem.Value
                        Case "4 TopStitch"
                            MyGraphic.UseTopStitch = e.ChangedItem.Value
                        Case "AppliqueStep"
                            MyGraphic.AppliqueStep = e.ChangedItem.Value
                        Case "AppliqueSatinWidth"
                            MyGraphic.AppliqueSatinWidth = e.ChangedItem.Value

                        Case "OnlyScaleLettersUp"
                            MyGraphic.OnlyScaleLettersUp = e.ChangedItem.Value

                        Case "LinkObjectFileName"

                            MyGraphic.LinkObjectFileName = e.ChangedItem.Value

                        Case "LinkObjectToFileName"
                            MyGraphic.LinkObjectToFileName = e.ChangedItem.Value


                        Case "GroupColors"
                            MyGraphic.GroupColors = e.ChangedItem.Value

                        Case "NumberOfSplits"
                            MyGraphic.NumberOfSplits = e.ChangedItem.Value
                        Case "NumberOfSplitsOffset"
                            MyGraphic.NumberOfSplitsOffset = e.ChangedItem.Value

                        Case "MonogramText"
                            MyGraphic.MonogramText = e.ChangedItem.Value

                    End Select
                End If
            Next MyGraphic
            ' The list is re-sorted only once, after all selected graphics have their new IDs, so
            ' the fractional IDs from DupID settle together. The grid is then refreshed because
            ' rows have moved.
            If e.ChangedItem.PropertyDescriptor.Name = "ID" Then
                MyCanvasControl.MyGraphicObjects.Sort()
                MyCanvasControl.UpdatePropertyGrid()
            End If

            ' Every successful edit takes an undo snapshot, whatever property changed.
            MyCanvasControl.UpdateUndoBuffer()
        Catch ex As Exception
            ' Changes made to earlier graphics before the failure stay applied, and the snapshot
            ' below records them.
            MsgBox(ex.Message)
            MyCanvasControl.UpdateUndoBuffer()
        End Try

    End Sub
    ''' <summary>
    ''' Changes a graphic's stitch type and adjusts its children to suit. The checks compare against
    ''' the old TypeOfStichLine, so the new type is stored only at the end. Satin to Fill runs both
    ''' the Satin-leaving block and the Fill-entering block. Changing Fill to Fill runs none of
    ''' them.
    ''' </summary>
    Public Sub UpdateStitchType(ByVal Graphic As GraphicOject, ByVal NewType As String)
        ' A fill needs at least three path points. With two or fewer the type stays as it was and
        ' nothing else changes.
        If Graphic.PathPoints.Count <= 2 And NewType = "Fill" Then
            MsgBox("Cannot create a fill with a two point graphic.")
            Exit Sub
        End If
        ' Leaving Satin keeps at most the first underlay child and the first end-path child. Every
        ' other child is dropped.
        If Graphic.TypeOfStichLine = "Satin" And NewType <> "Satin" Then
            Dim UnderlayObject As GraphicOject = Nothing
            For Each MyObject As GraphicOject In Graphic.ChildGraphic

                If MyObject.IsUnderlay Then
                    ' Only the geometry and the stitch type are copied into a new object. All
                    ' other properties of the kept underlay start from a fresh GraphicOject.
                    UnderlayObject = New GraphicOject
                    UnderlayObject.InitializeNonSerialiableComponents()
                    UnderlayObject.PathPoints = CopyClass(MyObject.PathPoints)
                    UnderlayObject.PointTypes = CopyClass(MyObject.PointTypes)
                    UnderlayObject.NodeSnaps = CopyClass(MyObject.NodeSnaps)
                    UnderlayObject.TypeOfStichLine = MyObject.TypeOfStichLine
                    UnderlayObject.IsUnderlay = True

                    Exit For
                End If
            Next MyObject
            Dim EndPathObject As GraphicOject = Nothing
            For Each MyObject As GraphicOject In Graphic.ChildGraphic
                If MyObject.IsEndPath Then
                    ' Built the same way as the underlay: copied geometry and type, every other
                    ' property fresh.
                    EndPathObject = New GraphicOject
                    EndPathObject.InitializeNonSerialiableComponents()
                    EndPathObject.PathPoints = CopyClass(MyObject.PathPoints)
                    EndPathObject.PointTypes = CopyClass(MyObject.PointTypes)
                    EndPathObject.NodeSnaps = CopyClass(MyObject.NodeSnaps)
                    EndPathObject.TypeOfStichLine = MyObject.TypeOfStichLine
                    EndPathObject.IsEndPath = True

                    Exit For
                End If
            Next MyObject
            ' The kept underlay is added before the kept end path, whatever their order was
            ' before.
            Graphic.ChildGraphic.Clear()
            If Not IsNothing(UnderlayObject) Then
                Graphic.ChildGraphic.Add(UnderlayObject)
            End If
            If Not IsNothing(EndPathObject) Then
                Graphic.ChildGraphic.Add(EndPathObject)
            End If
            Graphic.SatinManual = False
        End If

        ' Leaving Fill drops the children marked IsSectionStartPath and keeps copies of all the
        ' others.
        If Graphic.TypeOfStichLine = "Fill" And NewType <> "Fill" Then
            Dim SectionPaths As New List(Of GraphicOject)
            For Each MyObject As GraphicOject In Graphic.ChildGraphic
                If Not MyObject.IsSectionStartPath Then
                    SectionPaths.Add(CopyClass(MyObject))
                End If
            Next
            Graphic.ChildGraphic.Clear()
            ' ChildGraphic is replaced by a copy of the filtered list, not by the list itself.
            Graphic.ChildGraphic = CopyClass(SectionPaths)
            Graphic.AddStitchesToLines = False
        End If

        ' Entering Fill turns on AddStitchesToLines and points the fill at the default pattern
        ' file under the common application data folder. Any fill file chosen earlier is replaced.
        If Graphic.TypeOfStichLine <> "Fill" And NewType = "Fill" Then
            Graphic.AddStitchesToLines = True

            Graphic.Filename = CommonApplicationDataFolderLocation & "\FillPatterns\" & "DefaultFillPattern.filpat"
        End If

        ' Stored last, because every check above needs the previous type.
        Graphic.TypeOfStichLine = NewType

    End Sub

    ''' <summary>
    ''' Only when TextSpacingAuto holds exactly "Auto" is every letter's spacing overwritten with
    ''' the single TextSpacingValue. In any other mode the per-letter spacings are left as they are.
    ''' </summary>
    Public Sub UpdateSpacing(ByVal Graphic As GraphicOject)


        If Graphic.TextSpacingAuto = "Auto" Then
            For I = 0 To Graphic.TextSpacing.Count - 1

                Graphic.TextSpacing(I) = Graphic.TextSpacingValue
            Next I
        End If
    End Sub

    Public Sub UpdateLetteringFilename(ByVal Graphic As GraphicOject)
        ' Reads the lettering file as a list of graphic objects through StoredTypesBinder. A
        ' missing or unreadable file throws to the caller, which in the grid handler shows the
        ' message.
        Dim bf As New BinaryFormatter With {.Binder = New StoredTypesBinder}
        Dim MyGraphicObjects As New List(Of GraphicOject)

        Using fs As New FileStream(Graphic.LetteringFilename, FileMode.Open, FileAccess.Read)
            MyGraphicObjects = bf.Deserialize(fs)
        End Using
        For Each MyObject As GraphicOject In MyGraphicObjects
            ' The first loaded entry whose LetterID is a single space supplies the lettering
            ' flags. If there is no such entry, FitToLine, CanScaleLetters, LetteringScale,
            ' IsApplique and OnlyScaleLettersUp keep their old values.
            If MyObject.LetterID = " " Then
                ' FitToLine and CanScaleLetters both follow the entry's CanScaleLetters.
                ' LetteringScale goes back to 1 either way.
                If MyObject.CanScaleLetters Then
                    Graphic.FitToLine = True
                    Graphic.CanScaleLetters = True
                    Graphic.LetteringScale = 1
                Else
                    Graphic.FitToLine = False
                    Graphic.CanScaleLetters = False
                    Graphic.LetteringScale = 1
                End If
                If MyObject.IsApplique Then
                    Graphic.IsApplique = True
                Else
                    Graphic.IsApplique = False
                End If

                If MyObject.OnlyScaleLettersUp Then
                    Graphic.OnlyScaleLettersUp = True
                Else
                    Graphic.OnlyScaleLettersUp = False
                End If

                Exit For
            End If
        Next

        Dim NewChildren As New List(Of GraphicOject)
        ' Every loaded entry, the space entry included, is copied and replaces all of the
        ' graphic's existing children.
        For Each MyObject As GraphicOject In MyGraphicObjects
            NewChildren.Add(CopyClass(MyObject))
        Next
        Graphic.ChildGraphic.Clear()
        Graphic.ChildGraphic.AddRange(NewChildren)
    End Sub

    ''' <summary>
    ''' Sets new lettering text and rebuilds six per-letter lists, one entry per character, carrying
    ''' values over from the old text. Each new character is matched against old positions in order,
    ''' each search starting just after the previous match. With old text "ABA" and spacings 10, 20,
    ''' 30, new text "AA" gets 10 then 30. A character with no match, such as "C", gets
    ''' TextSpacingValue for spacing and 0 for the other values.
    ''' </summary>
    Public Sub AddLetterFile(ByVal graphic As GraphicOject, ByVal MyLetteringText As String)

        ' The old text is saved before it is overwritten, because the matching below compares new
        ' characters against it.
        Dim MyOriginalLetteringText As String = graphic.LetteringText
        Dim SpacingList As New List(Of Integer)
        Dim YOffsetList As New List(Of Integer)
        Dim RotationList As New List(Of Integer)
        Dim SkewXList As New List(Of Single)
        Dim SkewYList As New List(Of Single)

        ' The old values are copied before the live lists are cleared just below.
        SpacingList = CopyClass(graphic.TextSpacing)
        YOffsetList = CopyClass(graphic.TextYOffset)
        RotationList = CopyClass(graphic.TextRotation)
        SkewXList = CopyClass(graphic.TextSkewX)
        SkewYList = CopyClass(graphic.TextSkewY)

        graphic.LetteringText = MyLetteringText
        graphic.TextSpacing.Clear()
        graphic.LetterIsNotStitched.Clear()

        graphic.TextYOffset.Clear()
        graphic.TextRotation.Clear()
        graphic.TextSkewX.Clear()
        graphic.TextSkewY.Clear()
        'simply adds spacing for each letter. 
        For I = 0 To graphic.LetteringText.Length - 1
            ' MySpacing has an initializer, so it starts from TextSpacingValue again for every
            ' letter.
            Dim MySpacing As Integer = graphic.TextSpacingValue
            ' A Dim without an initializer inside a loop keeps its value from one iteration to the
            ' next in VB. This pointer therefore carries the search start from letter to letter.
            Dim NewlistCount As Integer
            For K = NewlistCount To SpacingList.Count - 1
                ' Mid is 1-based, hence K + 1, and one character is compared. Every search is
                ' bounded by the old spacing count, including those for the other lists.
                If Strings.Mid(MyOriginalLetteringText, K + 1, 1) = Strings.Mid(graphic.LetteringText, I + 1, 1) Then
                    MySpacing = SpacingList.Item(K)
                    NewlistCount = K + 1
                    ' Setting K to the end value makes Next leave the loop, so only the first
                    ' match from the pointer onward is used.
                    K = SpacingList.Count - 1
                End If

            Next K
            graphic.TextSpacing.Add(MySpacing)


            'simply adds Y offset for each letter. 
            Dim MyYOffset As Integer = 0
            ' Separate pointer, kept across letters like NewlistCount. Because of it, Y offsets
            ' can match different old positions than spacing did.
            Dim NewlistYOffsetCount As Integer
            For K = NewlistYOffsetCount To SpacingList.Count - 1
                If Strings.Mid(MyOriginalLetteringText, K + 1, 1) = Strings.Mid(graphic.LetteringText, I + 1, 1) Then
                    ' The old Y offset list may be shorter than the spacing list. A missing entry
                    ' leaves 0, but the pointer still advances past that position.
                    Try
                        MyYOffset = YOffsetList.Item(K)
                    Catch ex As Exception

                    End Try
                    NewlistYOffsetCount = K + 1
                    K = SpacingList.Count - 1
                End If

            Next K
            graphic.TextYOffset.Add(MyYOffset)

            'simply Rotation for each letter. 
            Dim MyRotation As Integer = 0
            ' Rotation has its own persistent pointer and follows the same rules as the Y offset.
            Dim NewlistRotationCount As Integer
            For K = NewlistRotationCount To SpacingList.Count - 1
                If Strings.Mid(MyOriginalLetteringText, K + 1, 1) = Strings.Mid(graphic.LetteringText, I + 1, 1) Then
                    Try
                        MyRotation = RotationList.Item(K)
                    Catch ex As Exception

                    End Try
                    NewlistRotationCount = K + 1
                    K = SpacingList.Count - 1
                End If

            Next K

            graphic.TextRotation.Add(MyRotation)

            ' Skews are Single. The CDbl result is narrowed back to Single when it is assigned.
            Dim MySkewX As Single = 0
            Dim NewlistSkewXCount As Integer
            For K = NewlistSkewXCount To SpacingList.Count - 1
                If Strings.Mid(MyOriginalLetteringText, K + 1, 1) = Strings.Mid(graphic.LetteringText, I + 1, 1) Then
                    Try
                        MySkewX = CDbl(SkewXList.Item(K))
                    Catch ex As Exception

                    End Try
                    NewlistSkewXCount = K + 1
                    K = SpacingList.Count - 1
                End If

            Next K

            graphic.TextSkewX.Add(MySkewX)

            Dim MySkewY As Single = 0
            Dim NewlistSkewYCount As Integer
            For K = NewlistSkewYCount To SpacingList.Count - 1
                If Strings.Mid(MyOriginalLetteringText, K + 1, 1) = Strings.Mid(graphic.LetteringText, I + 1, 1) Then
                    Try
                        MySkewY = CDbl(SkewYList.Item(K))
                    Catch ex As Exception

                    End Try
                    NewlistSkewYCount = K + 1
                    K = SpacingList.Count - 1
                End If

            Next K

            graphic.TextSkewY.Add(MySkewY)

            ' Every letter starts out stitchable. The old per-letter not-stitched flags are not
            ' carried over.
            graphic.LetterIsNotStitched.Add(False)
        Next I


    End Sub

    Private Sub MoveDownInStitchOrderButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MoveDownInStitchOrderButton.Click

        MoveDownInStitchOrder()

    End Sub
    ''' <summary>
    ''' Gives every selected object an ID of the last selected index plus 2.1, plus a growing
    ''' thousandth. With rows 1 and 3 selected, the IDs become 5.101 and 5.102, and then the list is
    ''' sorted. With nothing selected, MyCount stays 0 and nothing is sorted or recorded.
    ''' </summary>
    Public Sub MoveDownInStitchOrder()
        Dim MyCount As Single = 0
        MyTopForm.Unset3DView()
        Dim InsertAtIndex As Integer
        ' There is no Exit For, so InsertAtIndex ends as the index of the last selected object.
        For I = 0 To MyCanvasControl.MyGraphicObjects.Count - 1
            If MyCanvasControl.MyGraphicObjects(I).Selected Then
                InsertAtIndex = I
            End If
        Next I
        For I = 0 To MyCanvasControl.MyGraphicObjects.Count - 1
            If MyCanvasControl.MyGraphicObjects(I).Selected Then
                ' The thousandth steps keep the moved objects distinct and in their current
                ' relative order.
                MyCount = MyCount + 0.001
                MyCanvasControl.MyGraphicObjects(I).ID = InsertAtIndex + 2.1 + MyCount
            End If
        Next I

        ' Sorting, the undo snapshot, the grid refresh and the scroll happen only if something was
        ' selected.
        If MyCount > 0 Then
            MyCanvasControl.MyGraphicObjects.Sort()
            MyCanvasControl.UpdateUndoBuffer()
            MyCanvasControl.UpdatePropertyGrid()

            MyCanvasControl.ScrollToGraphicCell()
        End If
    End Sub
    Private Sub MoveUpInStitchOrderButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MoveUpInStitchOrderButton.Click
        MoveUpInStitchOrder()
    End Sub
    ''' <summary>
    ''' Mirror of MoveDownInStitchOrder, anchored on the first selected index minus 0.1. With rows 2
    ''' and 5 selected, the IDs become 1.901 and 1.902.
    ''' </summary>
    Public Sub MoveUpInStitchOrder()
        MyTopForm.Unset3DView()
        Dim MyCount As Single = 0
        Dim InsertAtIndex As Integer
        For I = 0 To MyCanvasControl.MyGraphicObjects.Count - 1
            If MyCanvasControl.MyGraphicObjects(I).Selected Then
                InsertAtIndex = I
                ' Exit For keeps the first selected index, unlike the down move.
                Exit For
            End If
        Next I
        For I = 0 To MyCanvasControl.MyGraphicObjects.Count - 1
            If MyCanvasControl.MyGraphicObjects(I).Selected Then


                MyCount = MyCount + 0.001
                MyCanvasControl.MyGraphicObjects(I).ID = InsertAtIndex - 0.1 + MyCount

            End If
        Next I

        If MyCount > 0 Then
            MyCanvasControl.MyGraphicObjects.Sort()
            MyCanvasControl.UpdateUndoBuffer()
            MyCanvasControl.UpdatePropertyGrid()

            MyCanvasControl.ScrollToGraphicCell()
        End If
    End Sub
    ''' <summary>
    ''' Runs after the window has already closed, so answering No or failing cannot stop the close.
    ''' Any exception is swallowed.
    ''' </summary>
    Private Sub MyDocument_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Asks only when the status is not "Saved" and no letter is being edited.
            If DocumentStatus <> "Saved" And EditingLetter = False Then

                Select Case MessageBox.Show("Do you want To save the changes To this stich file?", "", MessageBoxButtons.YesNo)
                    Case System.Windows.Forms.DialogResult.Yes
                        ' A caption with a backslash is treated as a full path and saved there.
                        ' Otherwise the save-as path is taken with option 0.
                        If InStr(Me.Text, "\") > 0 Then
                            MyTopForm.Save(Me.Text)
                        Else
                            MyTopForm.SaveAsOptions(0)
                        End If

                    Case System.Windows.Forms.DialogResult.No

                End Select
            End If
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Column 0 toggles selection, column 1 toggles hiding, column 3 drives the current canvas
    ''' mode, and other columns toggle multi-hoop stitched flags. Row -1 is the header, which
    ''' applies the toggle to every object. Any exception, such as indexing into an empty list, is
    ''' swallowed. After each handled click the property grid is refreshed.
    ''' </summary>
    Private Sub GraphicObjectThumbnailGrid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles GraphicObjectThumbnailGrid.CellContentClick
        Try
            MyTopForm.Unset3DView()
            Select Case e.ColumnIndex
                Case 0

                    ' A header click uses the first object's state for all objects. If it is
                    ' selected, all are deselected, and otherwise all are selected.
                    If e.RowIndex = -1 Then
                        Dim MySelect As Boolean = False

                        'define if items should be selected or deselected
                        If MyCanvasControl.MyGraphicObjects(0).Selected Then
                            MySelect = False
                        Else
                            MySelect = True
                        End If

                        'select or deselect all graphic objects
                        For Each MyGraphic As GraphicOject In MyCanvasControl.MyGraphicObjects
                            MyGraphic.Selected = MySelect
                            ' Selection changes set PathNeedsUpdate so each object is redrawn with
                            ' its new selection state.
                            MyGraphic.PathNeedsUpdate = True

                            'change selection status of any grouped graphic object
                            If MyGraphic.GroupGUID <> Nothing Then


                                For Each MyGraphic2 As GraphicOject In MyCanvasControl.MyGraphicObjects
                                    If MyGraphic2.GroupGUID = MyGraphic.GroupGUID Then
                                        MyGraphic2.Selected = MySelect
                                        MyGraphic2.PathNeedsUpdate = True
                                    End If
                                Next
                            End If
                        Next

                        MyCanvasControl.DrawJustObjects(True)
                    Else
                        ' A single row toggles its own flag and then tells the canvas through
                        ' SelectItems or UnSelectItems, which receive the row index.
                        If MyCanvasControl.MyGraphicObjects(e.RowIndex).Selected Then
                            MyCanvasControl.MyGraphicObjects(e.RowIndex).Selected = False
                            MyCanvasControl.UnSelectItems(e.RowIndex)
                        Else
                            MyCanvasControl.MyGraphicObjects(e.RowIndex).Selected = True
                            MyCanvasControl.SelectItems(e.RowIndex)
                        End If
                        MyCanvasControl.DrawJustObjects(True)
                    End If
                Case 1

                    If e.RowIndex = -1 Then
                        ' Hiding toggles all rows based on the first object's Hide flag, the same
                        ' way as selection.
                        If MyCanvasControl.MyGraphicObjects(0).Hide Then
                            For Each MyGraphic As GraphicOject In MyCanvasControl.MyGraphicObjects
                                MyGraphic.Hide = False


                            Next
                        Else
                            For Each MyGraphic As GraphicOject In MyCanvasControl.MyGraphicObjects
                                MyGraphic.Hide = True

                            Next
                        End If
                        MyCanvasControl.DrawJustObjects(True)
                    Else
                        ' A single row toggles Hide and tells the canvas through HideItems or
                        ' UnHideItems with the row index.
                        If MyCanvasControl.MyGraphicObjects(e.RowIndex).Hide Then
                            MyCanvasControl.MyGraphicObjects(e.RowIndex).Hide = False
                            MyCanvasControl.UnHideItems(e.RowIndex)
                        Else
                            MyCanvasControl.MyGraphicObjects(e.RowIndex).Hide = True
                            MyCanvasControl.HideItems(e.RowIndex)
                        End If
                        MyCanvasControl.DrawJustObjects(True)
                    End If
                Case 3
                    ' Recorded even for a header click, where the row index is -1.
                    MyNewCurrentDocument.MyCanvasControl.LastItemClicked = e.RowIndex

                    If e.RowIndex <> -1 Then
                        Select Case MyCanvasControl.CurrentMode

                            Case "OrderGraphicObjects"
                                ' The first click picks the anchor and moves the status bar to the
                                ' next instruction. Later clicks only write the ordering array,
                                ' and the IDs change when ordering mode is switched off.
                                If GraphicOrderFirstObject = 0 Then
                                    GraphicOrderFirstObject = e.RowIndex + 1
                                    MyTopForm.InstructionStatusBar.Text = My.Resources.SortObjects2
                                Else
                                    GraphicOrderObjectIndex += 0.001
                                    ' The array slot is indexed by row, which matches the canvas
                                    ' list index because the array was filled in list order.
                                    GraphicObjectOrderingList(e.RowIndex) = GraphicOrderFirstObject + GraphicOrderObjectIndex
                                End If
                            Case "ReversePointOrder"
                                MyCanvasControl.ReversePointOrder(e.RowIndex)
                            Case "ReverseInsideOutside"
                                MyCanvasControl.ReverseInsideOutsideOrder(e.RowIndex)
                            Case "JoinCurves"
                                ' MultiStepIndex 0 means the first curve is being picked and 1
                                ' means the second. The second click joins the two stored rows.
                                Select Case MyCanvasControl.MultiStepIndex
                                    Case 0
                                        MyTopForm.InstructionStatusBar.Text = My.Resources.JoinCurvesStep2
                                        MyCanvasControl.MultiStepParentCurve1 = e.RowIndex
                                        MyCanvasControl.MultiStepIndex = 1

                                    Case 1
                                        MyTopForm.InstructionStatusBar.Text = My.Resources.JoinCurvesStep1
                                        MyCanvasControl.MultiStepParentCurve2 = e.RowIndex
                                        MyCanvasControl.JoinTheseTwoCurves(MyCanvasControl.MultiStepParentCurve1, MyCanvasControl.MultiStepParentCurve2)

                                    Case Else

                                End Select
                            Case "AddUnderlay"
                                ' Underlay is two clicks. The first picks the parent, and the
                                ' second picks the graphic whose geometry becomes the parent's
                                ' underlay. Each click is refused if the clicked graphic already
                                ' has an underlay child or is a construction line.
                                Dim MyGraphic As GraphicOject = MyCanvasControl.MyGraphicObjects(e.RowIndex)
                                Select Case MyCanvasControl.MultiStepIndex
                                    Case 0
                                        For Each MyUnderlay As GraphicOject In MyGraphic.ChildGraphic
                                            If MyUnderlay.IsUnderlay = True Then
                                                MsgBox("This graphic already has an underlay.")
                                                Exit Sub
                                            End If

                                        Next MyUnderlay
                                        If MyGraphic.ConstructionLine = True Then
                                            Exit Sub
                                        End If

                                        MyTopForm.InstructionStatusBar.Text = My.Resources.AddUnderlayStep2
                                        MyCanvasControl.MultiStepHandle1 = MyGraphic.OverThisHandle
                                        MyCanvasControl.MultiStepParentCurve1 = e.RowIndex
                                        ' Moves to step 2 and remembers the parent's row, its
                                        ' current handle and its group GUID on the canvas control.
                                        MyCanvasControl.MultiStepIndex = 1
                                        MyCanvasControl.MultiStepGroupGUID = MyGraphic.GroupGUID


                                    Case 1

                                        For Each MyUnderlay As GraphicOject In MyGraphic.ChildGraphic
                                            If MyUnderlay.IsUnderlay = True Then
                                                MsgBox("This graphic already has an underlay.")
                                                Exit Sub
                                            End If

                                        Next MyUnderlay
                                        If MyGraphic.ConstructionLine = True Then
                                            Exit Sub
                                        End If

                                        MyTopForm.InstructionStatusBar.Text = My.Resources.AddUnderlayStep1
                                        MyCanvasControl.MultiStepHandle2 = MyGraphic.OverThisHandle
                                        MyCanvasControl.MultiStepParentCurve2 = e.RowIndex
                                        ' Goes back to step 0 so the next click starts a new
                                        ' underlay.
                                        MyCanvasControl.MultiStepIndex = 0
                                        MyCanvasControl.MultiStepGroupGUID = MyGraphic.GroupGUID

                                        Dim newgrap As New GraphicOject
                                        Dim ParentGraphic As GraphicOject


                                        newgrap.InitializeNonSerialiableComponents()
                                        newgrap.SetToDefaults()
                                        ' The parent reference is taken before RemoveAt below.
                                        ' Removing a lower row would shift the stored parent
                                        ' index, but the reference stays valid.
                                        ParentGraphic = MyCanvasControl.MyGraphicObjects(MyCanvasControl.MultiStepParentCurve1)

                                        ParentGraphic.ChildGraphic.Add(newgrap)
                                        ParentGraphic.ChildGraphic.Last.InitializeNonSerialiableComponents()
                                        ParentGraphic.ChildGraphic.Last.SetToDefaults()
                                        ' The new underlay child takes the second graphic's
                                        ' geometry, stitch type and stitch length, but the
                                        ' parent's color number.
                                        ParentGraphic.ChildGraphic.Last.PathPoints = CopyClass(MyGraphic.PathPoints)
                                        ParentGraphic.ChildGraphic.Last.PointTypes = CopyClass(MyGraphic.PointTypes)
                                        ParentGraphic.ChildGraphic.Last.NodeSnaps = CopyClass(MyGraphic.NodeSnaps)
                                        ParentGraphic.ChildGraphic.Last.ColorNumber = ParentGraphic.ColorNumber
                                        ParentGraphic.ChildGraphic.Last.TypeOfStichLine = MyGraphic.TypeOfStichLine
                                        ParentGraphic.ChildGraphic.Last.StichLength = MyGraphic.StichLength
                                        ParentGraphic.ChildGraphic.Last.IsAdded = False
                                        ParentGraphic.ChildGraphic.Last.IsHole = False
                                        ParentGraphic.ChildGraphic.Last.IsSectionStartPath = False
                                        ParentGraphic.ChildGraphic.Last.IsUnderlay = True
                                        ParentGraphic.ChildGraphic.Last.IsEndPath = False
                                        ParentGraphic.ChildGraphic.Last.IsEmboss = False

                                        ' The clicked graphic leaves the top-level list because it
                                        ' now exists only as the parent's underlay child.
                                        MyCanvasControl.MyGraphicObjects.RemoveAt(e.RowIndex)

                                        ' Both flags are set so the parent's path and stitches are
                                        ' rebuilt with the new child.
                                        ParentGraphic.PathNeedsUpdate = True
                                        ParentGraphic.StichesNeedUpdate = True
                                        MyCanvasControl.UpdateUndoBuffer()
                                        MyCanvasControl.DrawJustObjects(True)
                                    Case Else

                                End Select
                            Case "AddEndPath"

                                ' Same two-click flow as the underlay, refused when the clicked
                                ' graphic already has an end-path child or is a construction line.
                                Dim MyGraphic As GraphicOject = MyCanvasControl.MyGraphicObjects(e.RowIndex)
                                Select Case MyCanvasControl.MultiStepIndex
                                    Case 0
                                        For Each MyEndPath As GraphicOject In MyGraphic.ChildGraphic
                                            If MyEndPath.IsEndPath = True Then
                                                MsgBox("This graphic already has an end path.")
                                                Exit Sub
                                            End If

                                        Next MyEndPath
                                        If MyGraphic.ConstructionLine = True Then
                                            Exit Sub
                                        End If

                                        MyTopForm.InstructionStatusBar.Text = My.Resources.AddEndPathStep2
                                        MyCanvasControl.MultiStepHandle1 = MyGraphic.OverThisHandle
                                        MyCanvasControl.MultiStepParentCurve1 = e.RowIndex
                                        MyCanvasControl.MultiStepIndex = 1
                                        MyCanvasControl.MultiStepGroupGUID = MyGraphic.GroupGUID

                                    Case 1
                                        For Each MyEndPath As GraphicOject In MyGraphic.ChildGraphic
                                            If MyEndPath.IsEndPath = True Then
                                                MsgBox("This graphic already has an end path.")
                                                Exit Sub
                                            End If

                                        Next MyEndPath
                                        If MyGraphic.ConstructionLine = True Then
                                            Exit Sub
                                        End If
                                        MyTopForm.InstructionStatusBar.Text = My.Resources.AddEndPathStep1
                                        MyCanvasControl.MultiStepHandle2 = MyGraphic.OverThisHandle
                                        MyCanvasControl.MultiStepParentCurve2 = e.RowIndex
                                        MyCanvasControl.MultiStepIndex = 0
                                        MyCanvasControl.MultiStepGroupGUID = MyGraphic.GroupGUID

                                        Dim newgrap As New GraphicOject
                                        newgrap.InitializeNonSerialiableComponents()
                                        newgrap.SetToDefaults()
                                        Dim ParentGraphic As GraphicOject = MyCanvasControl.MyGraphicObjects(MyCanvasControl.MultiStepParentCurve1)

                                        ParentGraphic.ChildGraphic.Add(newgrap)
                                        ParentGraphic.ChildGraphic.Last.InitializeNonSerialiableComponents()
                                        ParentGraphic.ChildGraphic.Last.SetToDefaults()
                                        ParentGraphic.ChildGraphic.Last.PathPoints = CopyClass(MyGraphic.PathPoints)
                                        ParentGraphic.ChildGraphic.Last.PointTypes = CopyClass(MyGraphic.PointTypes)
                                        ParentGraphic.ChildGraphic.Last.NodeSnaps = CopyClass(MyGraphic.NodeSnaps)
                                        ParentGraphic.ChildGraphic.Last.ColorNumber = ParentGraphic.ColorNumber
                                        ParentGraphic.ChildGraphic.Last.TypeOfStichLine = MyGraphic.TypeOfStichLine
                                        ParentGraphic.ChildGraphic.Last.StichLength = MyGraphic.StichLength
                                        ParentGraphic.ChildGraphic.Last.IsAdded = False
                                        ParentGraphic.ChildGraphic.Last.IsHole = False
                                        ParentGraphic.ChildGraphic.Last.IsSectionStartPath = False
                                        ParentGraphic.ChildGraphic.Last.IsUnderlay = False
                                        ParentGraphic.ChildGraphic.Last.IsEndPath = True
                                        ' Unlike the underlay, the end-path child is also marked
                                        ' IsEmboss.
                                        ParentGraphic.ChildGraphic.Last.IsEmboss = True

                                        ' As with the underlay, the clicked graphic exists
                                        ' afterwards only as the parent's child.
                                        MyCanvasControl.MyGraphicObjects.RemoveAt(e.RowIndex)

                                        ParentGraphic.PathNeedsUpdate = True
                                        ParentGraphic.StichesNeedUpdate = True
                                        MyCanvasControl.UpdateUndoBuffer()
                                        MyCanvasControl.DrawJustObjects(True)

                                End Select

                            Case Else
                        End Select

                    End If
                Case Else
                    If e.RowIndex = -1 Then
                        ' Columns from 4 upward map to MultiHoop entry ColumnIndex - 4, so column
                        ' 5 is hoop 1. The header toggles that hoop for every object based on the
                        ' first object's flag.
                        If MyCanvasControl.MyGraphicObjects(0).MultiHoop(e.ColumnIndex - 4).IsStitched Then
                            For Each MyGraphic As GraphicOject In MyCanvasControl.MyGraphicObjects
                                MyGraphic.MultiHoop(e.ColumnIndex - 4).IsStitched = False
                            Next
                        Else
                            For Each MyGraphic As GraphicOject In MyCanvasControl.MyGraphicObjects
                                MyGraphic.MultiHoop(e.ColumnIndex - 4).IsStitched = True
                            Next
                        End If
                        MyCanvasControl.DrawJustObjects(True)
                    Else
                        If MyCanvasControl.MyGraphicObjects(e.RowIndex).MultiHoop(e.ColumnIndex - 4).IsStitched Then
                            MyCanvasControl.MyGraphicObjects(e.RowIndex).MultiHoop(e.ColumnIndex - 4).IsStitched = False
                        Else
                            MyCanvasControl.MyGraphicObjects(e.RowIndex).MultiHoop(e.ColumnIndex - 4).IsStitched = True
                        End If
                        MyCanvasControl.DrawJustObjects(True)
                    End If

            End Select

            MyCanvasControl.UpdatePropertyGrid()

        Catch ex As Exception

        End Try
    End Sub

    Private Sub SplitContainer1_SplitterMoved(ByVal sender As Object, ByVal e As SplitterEventArgs) Handles SplitContainer1.SplitterMoved

        ' Splitter moves that happen while a document is being created are not saved, so layout
        ' applied during setup does not overwrite the stored setting.
        If MyTopForm.CreatingDocument = False Then
            AppSettings.Defaults.Splitter1Distace = SplitContainer1.SplitterDistance
        End If


    End Sub

    Private Sub SplitContainer2_SplitterMoved(ByVal sender As Object, ByVal e As SplitterEventArgs) Handles SplitContainer2.SplitterMoved
        ' Same guard as the first splitter.
        If MyTopForm.CreatingDocument = False Then
            AppSettings.Defaults.Splitter2Distace = SplitContainer2.SplitterDistance
        End If

    End Sub

    Private Sub PropertyGrid1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PropertyGrid1.Click
        ' Any interaction with the property grid leaves the 3D view first.
        MyTopForm.Unset3DView()

    End Sub

    Private Sub PropertyGrid1_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles PropertyGrid1.Enter
        MyTopForm.Unset3DView()

    End Sub

    Private Sub MakeObjectButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MakeObjectButton.Click
        MyTopForm.MakeObject()


    End Sub

    Private Sub TExplodeObjectButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ExplodeObjectButton.Click
        MyTopForm.ExplodeObject()

    End Sub

    Private Sub EditObjectButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles EditObjectButton.Click
        EditObjectNow()


    End Sub
    ''' <summary>
    ''' Opens the first selected graphic of type "Object" for editing. A linked object opens its
    ''' file, selects that file's first graphic and calls this method again. An unlinked object is
    ''' copied into a new document that shows the object's inner graphics at the original zoom and
    ''' scroll. If no such graphic is selected, nothing happens.
    ''' </summary>
    Public Sub EditObjectNow()

        Dim foundone As Boolean
        Dim ObjectToEdit As Integer
        'keep track of the current level of zoom
        Dim MyCurrentZoom As Single = MyNewCurrentDocument.MyCanvasControl.CurrentZoomValue
        Dim MyCanvasStartX As Single = MyNewCurrentDocument.MyCanvasControl.CanvasStartX
        Dim MyCanvasStartY As Single = MyNewCurrentDocument.MyCanvasControl.CanvasStartY
        'check if file. if it is open it
        Dim MyLinkedToFile As Boolean = False
        Dim MyLinkedObjectFilename As String = ""


        For Each MyGraphic As GraphicOject In MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects
            If MyGraphic.Selected And MyGraphic.TypeOfStichLine = "Object" Then
                ObjectToEdit = MyGraphic.ID
                foundone = True
                MyLinkedToFile = MyGraphic.LinkObjectToFileName
                MyLinkedObjectFilename = MyGraphic.LinkObjectFileName
            End If
            ' Stops at the first match, so only one object is opened even when several are
            ' selected.
            If foundone Then Exit For
        Next MyGraphic

        If foundone Then
            If MyLinkedToFile Then
                MyTopForm.OpenFile(MyLinkedObjectFilename)

                MyNewCurrentDocument.EditingLinkedObject = True

                ' In the newly opened file, the first graphic is selected so the recursive call
                ' picks it up, provided it is of type "Object".
                MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(0).Selected = True
                ' Lets the opened window process its pending messages before the recursive call
                ' reads MyNewCurrentDocument.
                Application.DoEvents()
                EditObjectNow()
                Exit Sub
            End If

            ' The edited object's ID is stored on the current canvas before copying and creating
            ' the new document.
            MyNewCurrentDocument.MyCanvasControl.ObjectBeingModified = ObjectToEdit
            MyTopForm.CopyGraphics()
            MyTopForm.CreateNewDocument()
            MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
            ' The new editing document starts as "Saved" so closing it unchanged does not prompt.
            MyNewCurrentDocument.DocumentStatus = "Saved"
            MyNewCurrentDocument.EditingObject = True

            MyNewCurrentDocument.MyCanvasControl.CurrentZoomValue = MyCurrentZoom
            MyNewCurrentDocument.MyCanvasControl.CanvasStartX = MyCanvasStartX
            MyNewCurrentDocument.MyCanvasControl.CanvasStartY = MyCanvasStartY
            Try
                If MyTopForm.MyCutCopyPasteGraphic.Count > 0 Then
                    Dim MypasteGraphic As GraphicOject
                    MypasteGraphic = CType(MyTopForm.MyCutCopyPasteGraphic(0), GraphicOject)
                    Try
                        ' Takes the children of the first child of the first clipboard graphic.
                        ' Each copy, and its children two levels down, has
                        ' InitializeNonSerialiableComponents run again.
                        For Each MyGraphic As GraphicOject In MypasteGraphic.ChildGraphic(0).ChildGraphic
                            MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Add(CopyClass(MyGraphic))
                            MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.InitializeNonSerialiableComponents()

                            For Each MyGraphic2 As GraphicOject In MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.ChildGraphic
                                MyGraphic2.InitializeNonSerialiableComponents()

                                For Each MyGraphic3 As GraphicOject In MyGraphic2.ChildGraphic
                                    MyGraphic3.InitializeNonSerialiableComponents()

                                Next MyGraphic3

                            Next MyGraphic2
                        Next MyGraphic
                        ' Any failure while copying children is swallowed, and the document is
                        ' left with whatever was added before it.
                        MyTopForm.ForceUpdate()
                    Catch ex As Exception

                    End Try
                End If
            Catch ex As Exception

            End Try
        End If



    End Sub

    Private Sub SaveObjectChangesButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SaveObjectChangesButton.Click
        MyTopForm.SaveObjectChanges()

    End Sub

    Private Sub UpdateObjects_Click(ByVal sender As Object, ByVal e As EventArgs) Handles UpdateObjects.Click
        MyNewCurrentDocument.MyCanvasControl.UpdateObjectsNow()

    End Sub

    Private Sub InsertObjectFromFileButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles InsertObjectFromFileButton.Click

        Dim fd As OpenFileDialog = New OpenFileDialog()

        fd.Title = "Open stich files"

        fd.Filter = "Stich files (*.stich)|*.stich"

        fd.InitialDirectory = AppSettings.Defaults.CurrentDirectory

        Try
            If fd.ShowDialog() = DialogResult.OK Then
                If fd.FileName <> "" Then
                    ' The document caption holds its file path, so choosing the same file would
                    ' make the object link to its own file.
                    If fd.FileName = MyNewCurrentDocument.Text Then
                        MsgBox("An Object cannot link to itself.")
                        Exit Sub
                    End If

                    MyNewCurrentDocument.MyCanvasControl.CreateNewGraphObject()
                    Dim bf As New BinaryFormatter With {.Binder = New StoredTypesBinder}
                    Dim InputList As List(Of GraphicOject)
                    Using fs As New FileStream(fd.FileName, FileMode.Open, FileAccess.Read)
                        ' The file must hold a List(Of GraphicOject), the same shape that
                        ' SaveObjectToFileButton writes. Only its first entry is used.
                        InputList = CType(bf.Deserialize(fs), List(Of GraphicOject))
                    End Using


                    If InputList(0).TypeOfStichLine = "Object" Then


                        ' MyCurrentGraphObject is added to get a slot, then that slot is replaced
                        ' by a copy of the loaded object.
                        MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Add(MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject)
                        MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Count - 1) = CopyClass(InputList(0))
                        MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Count - 1).InitializeNonSerialiableComponents()
                        'turn on the link object here
                        MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Count - 1).LinkObjectFileName = fd.FileName
                        ' The inserted object is linked to the chosen file, so editing it opens
                        ' that file.
                        MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Count - 1).LinkObjectToFileName = True
                        ' Both flags are set so the inserted object's path and stitches are
                        ' rebuilt.
                        MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Count - 1).PathNeedsUpdate = True
                        MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Count - 1).StichesNeedUpdate = True
                        MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()


                    Else
                        MsgBox("This file does not have an object in it.")

                    End If

                End If
            End If
        Catch ex As Exception

        End Try

    End Sub


    Private Sub SaveObjectToFileButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SaveObjectToFileButton.Click

        Dim fd As SaveFileDialog = New SaveFileDialog()

        fd.Title = "Open stich files"

        fd.Filter = "Stich files (*.stich)|*.stich"

        fd.InitialDirectory = AppSettings.Defaults.CurrentDirectory

        ' If any selected graphic is not an "Object", the save is refused before the dialog opens.
        For Each MyGraphic As GraphicOject In MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects
            If MyGraphic.Selected = True Then
                If MyGraphic.TypeOfStichLine <> "Object" Then
                    MsgBox("This is not an object it cannot be saved as one.")
                    Exit Sub
                End If
            End If

        Next MyGraphic


        Try
            If fd.ShowDialog() = DialogResult.OK Then
                If fd.FileName <> "" Then
                    For Each MyGraphic As GraphicOject In MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects
                        If MyGraphic.Selected = True Then
                            If MyGraphic.TypeOfStichLine = "Object" Then

                                Dim ListOfObjects As New List(Of GraphicOject)
                                Dim bf As New BinaryFormatter
                                ' Written as a one-element list so InsertObjectFromFileButton can
                                ' read it back from index 0.
                                ListOfObjects.Add(CopyClass(MyGraphic))


                                Using fs As New FileStream(fd.FileName, FileMode.Create, FileAccess.Write)
                                    bf.Serialize(fs, ListOfObjects)
                                End Using

                                ' After saving, the graphic is linked to the file it was written
                                ' to, and the objects are refreshed.
                                MyGraphic.LinkObjectFileName = fd.FileName
                                MyGraphic.LinkObjectToFileName = True

                                MyCanvasControl.UpdatePropertyGrid()
                                MyNewCurrentDocument.MyCanvasControl.UpdateObjectsNow()

                            End If
                        End If
                    Next MyGraphic

                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Toggles ordering mode. Turning it on snapshots the IDs and clears the anchor. Turning it off
    ''' writes the collected IDs back and sorts, but only if an anchor was chosen. Otherwise the
    ''' order stays unchanged.
    ''' </summary>
    Private Sub OrderGraphicObjectsButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OrderGraphicObjectsButton.Click
        MyTopForm.DeselectToolBoxes()

        If MyNewCurrentDocument.MyCanvasControl.CurrentMode <> "OrderGraphicObjects" Then
            ' The snapshot has to be fresh each time the mode starts, because objects may have
            ' been added, removed or reordered since the last time.
            ReDim GraphicObjectOrderingList(MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Count)
            For I = 0 To MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Count - 1

                GraphicObjectOrderingList(I) = MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(I).ID

            Next I
            OrderGraphicObjectsButton.Checked = True
            GraphicOrderFirstObject = 0
            GraphicOrderObjectIndex = 0
            MyNewCurrentDocument.MyCanvasControl.CurrentMode = "OrderGraphicObjects"
            MyTopForm.InstructionStatusBar.Text = My.Resources.SortObjects1
        Else
            If GraphicOrderFirstObject <> 0 Then
                For I = 0 To MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Count - 1

                    ' Unclicked objects get their original IDs back, and clicked ones get the
                    ' anchor-based values.
                    MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(I).ID = GraphicObjectOrderingList(I)

                Next I
                MyCanvasControl.MyGraphicObjects.Sort()
                MyCanvasControl.UpdateUndoBuffer()
                MyCanvasControl.UpdatePropertyGrid()

                MyCanvasControl.ScrollToGraphicCell()
            End If

            MyTopForm.SelectingItems()
            MyTopForm.Unset3DView()

        End If

    End Sub

    Private Sub MyDocument_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Try
            ' Every repaint redraws the canvas objects. Drawing errors are swallowed so painting
            ' never raises.
            MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)

        Catch ex As Exception

        End Try
    End Sub
End Class

End Namespace
