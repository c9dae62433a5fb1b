' Draws one graphic object of the embroidery canvas onto an off-screen surface and, when the
' caller passes a bitmap, replaces it with a thumbnail of the graphic's stitches. It rebuilds the
' cached outline, child and handle paths only when PathNeedsUpdate is set, and the stitches only
' when StichesNeedUpdate is set, clearing each flag once its work is done. Stitch, jump, start/end
' and section paths are rebuilt from StichLinePoints on every call while the stitch menu is
' checked. Geometry is built in design units and mapped to screen by one matrix (canvas offset
' plus zoom), so handle and text sizes are divided by the zoom to stay a fixed pixel size.
' Composite graphics are drawn by recursing into their children in order, each child receiving its
' previous sibling.
Imports QuadaFen.StartUp
Imports System.IO
Imports System.Xml.Serialization
Imports System.Math
Imports QuadaFen.CopyClasses
Imports QuadaFen.Misc

Namespace QuadaFen
Partial Public Class CanvasControl
    Inherits UserControl

#Region "Draw The Path"
    ''' <summary>
    ''' Graphic is drawn onto OffScreenGraphics, which may be Nothing; every draw call checks this
    ''' first, so a Nothing surface still lets cached paths, stitches and the thumbnail be rebuilt.
    ''' ThumbNailBitMap is ByRef: passing Nothing skips thumbnail work, while passing any bitmap
    ''' asks for one and gets back a newly created bitmap in its place. PreviousGraphic is passed on
    ''' to stitch creation.
    ''' </summary>
    Public Sub DrawPathAlreadyCreated(ByRef Graphic As GraphicOject, ByVal PreviousGraphic As GraphicOject, ByRef OffScreenGraphics As Drawing.Graphics, ByVal DrawControlPoints As Boolean, ByRef ThumbNailBitMap As Bitmap)
        ' Hidden graphics skip everything, including rebuilding their paths and stitches, so their
        ' update flags stay set until they are shown again.
        If Graphic.Hide = False Then
            ' Composite graphics have nothing of their own to draw: only their children are drawn,
            ' and the method returns before any of the single-graphic logic below.
            If Graphic.TypeOfStichLine = "EmbroideryFont" Or Graphic.TypeOfStichLine = "ObjectsChildren" Then
                Dim ChildGraphicLoc As GraphicOject
                ' Children are drawn in list order without control points. Each child after the
                ' first gets its previous sibling as PreviousGraphic, and the first gets Nothing,
                ' so sibling order decides how stitches chain.
                For i = 0 To Graphic.ChildGraphic.Count - 1
                    ChildGraphicLoc = Graphic.ChildGraphic.Item(i)
                    If i > 0 Then
                        DrawPathAlreadyCreated(ChildGraphicLoc, Graphic.ChildGraphic(i - 1), OffScreenGraphics, False, ThumbNailBitMap)
                    Else
                        DrawPathAlreadyCreated(ChildGraphicLoc, Nothing, OffScreenGraphics, False, ThumbNailBitMap)
                    End If
                Next
                ' The ByRef bitmap is also passed to each child call above, so a child may already
                ' have replaced it; the thumbnail built here from all children's stitch points
                ' replaces whatever those calls left.
                If Not IsNothing(ThumbNailBitMap) Then
                    Dim tempPath As New Drawing2D.GraphicsPath
                    Dim tempMatrix As New Drawing2D.Matrix
                    ' All children's stitch polylines go into one path; a child with fewer than
                    ' two stitch points adds no lines.
                    For Each ChildGraphicLoc In Graphic.ChildGraphic
                        For j = 0 To ChildGraphicLoc.StichLinePoints.Count - 2
                            tempPath.AddLine(ChildGraphicLoc.StichLinePoints.Item(j), ChildGraphicLoc.StichLinePoints.Item(j + 1))
                        Next j
                    Next
                    ' The bounds are squared on the larger side so the thumbnail keeps the
                    ' design's proportions inside a square image.
                    Dim tempBounds = tempPath.GetBounds
                    Dim tempWidth = tempBounds.Width
                    Dim tempHeight = tempBounds.Height
                    If tempWidth > tempHeight Then
                        tempHeight = tempWidth
                    Else
                        tempWidth = tempHeight
                    End If
                    ' The bitmap is 1.2 times the squared size, leaving a 10% margin on each side.
                    ' For bounds 100 wide and 40 high, both become 100, the bitmap is 120 by 120,
                    ' and the translation below moves the top-left of the stitches to (10, 10).
                    ThumbNailBitMap = New Bitmap(CInt(1.2 * tempWidth), CInt(1.2 * tempHeight))
                    Dim thumbnailGraphics = Drawing.Graphics.FromImage(ThumbNailBitMap)
                    thumbnailGraphics.SmoothingMode = Drawing2D.SmoothingMode.None
                    thumbnailGraphics.Clear(Me.BackColor)
                    ' Shifting by minus the bounds' origin plus 10% of the size moves the stitches
                    ' from design coordinates into the centred area of the bitmap.
                    tempMatrix.Translate(CSng(-tempBounds.Left + 0.1 * tempWidth), CSng(-tempBounds.Top + 0.1 * tempHeight))
                    tempPath.Transform(tempMatrix)
                    ' The whole composite is drawn in the parent's colour with a 3-pixel pen, so
                    ' thumbnail lines stay visible after the image is shrunk.
                    StichLinePen = New Drawing.Pen(Graphic.Color, 3)
                    thumbnailGraphics.DrawPath(StichLinePen, tempPath)
                    thumbnailGraphics.Dispose()
                End If
                Return
            End If

            ' Handle and text sizes are in design units divided by the zoom, because the paths are
            ' scaled by the zoom later. At zoom 4, PointHandleH is 0.5 units and ends up 2 pixels
            ' on screen; the start and end markers likewise end up 14 and 18 pixels.
            Dim PointHandleH As Single = 2.0F / CurrentZoomValue
            Dim PointHandleStartH As Single = 14.0F / CurrentZoomValue
            Dim PointHandleEndH As Single = 18.0F / CurrentZoomValue
            ' Section labels and ID numbers borrow the font family and style of the zoom text box
            ' on the top form.
            Dim TextFontFamily = TopForm.ZoomTextBox.Font.FontFamily
            Dim TextFontStyle = TopForm.ZoomTextBox.Font.Style
            Dim TextFontHeight As Single
            ' TextFontHeight stays 0 when there is no current document, so any text added below
            ' then has zero height.
            If Not IsNothing(MyNewCurrentDocument) Then
                TextFontHeight = 18.0F / CurrentZoomValue
            End If

            ' Any exception from here to the end is caught and ignored, which ends drawing of this
            ' graphic for this call without stopping the caller's loop over graphics.
            Try
                ' A graphic with no path points draws nothing, and its update flags are left
                ' unchanged.
                If Graphic.PathPoints.Count > 0 Then
                    ' Translate followed by Scale uses the default prepend order, so points are
                    ' scaled first and then offset: screen = CanvasStart + point * zoom. For point
                    ' (10, 5) at zoom 2 with the canvas start at (100, 50), the result is (120,
                    ' 60), the same formula the image drawing below uses by hand.
                    Dim MyMatrixScreen As New Drawing2D.Matrix
                    Dim MyBoundingBoxHandlePath As New List(Of PointF)
                    MyMatrixScreen.Translate(CanvasStartX, CanvasStartY)
                    MyMatrixScreen.Scale(CurrentZoomValue, CurrentZoomValue)

                    ' Timing text is rebuilt for each graphic; every entry appended below is the
                    ' total ticks since StartTimerPath, not the time of that stage alone.
                    TimesRedrawingGraphics = ""

                    Dim StartTimerPath As Integer = GetTickCount()

                    ' Cached MainPath, child and handle paths are stored already in screen
                    ' coordinates, so any change to the zoom or canvas offset needs
                    ' PathNeedsUpdate set again, or the old screen positions are drawn.
                    If Graphic.PathNeedsUpdate = True Then


                        ' Take care of underlay stiches for satin columns
                        If Graphic.SatinManual = False And Graphic.TypeOfStichLine = "Satin" Then
                            ' For automatic satin columns, the first underlay child and the first
                            ' end-path child are saved as copies before the child list is rebuilt,
                            ' so their points, node types, snaps and stitch length survive the
                            ' Clear below.
                            Dim UnderlayAndEndGraphicSatin As New List(Of GraphicOject)
                            ' Exit For keeps only the first child marked as underlay; any further
                            ' underlay children are dropped when the list is cleared.
                            For Each ChildGraphicLoc In Graphic.ChildGraphic
                                If ChildGraphicLoc.IsUnderlay = True Then
                                    UnderlayAndEndGraphicSatin.Add(New GraphicOject())
                                    UnderlayAndEndGraphicSatin.Last.InitializeNonSerialiableComponents()
                                    UnderlayAndEndGraphicSatin.Last.PathPoints = CopyClasses.CopyClass(ChildGraphicLoc.PathPoints)
                                    UnderlayAndEndGraphicSatin.Last.PointTypes = CopyClasses.CopyClass(ChildGraphicLoc.PointTypes)
                                    UnderlayAndEndGraphicSatin.Last.NodeSnaps = CopyClasses.CopyClass(ChildGraphicLoc.NodeSnaps)
                                    UnderlayAndEndGraphicSatin.Last.TypeOfStichLine = ChildGraphicLoc.TypeOfStichLine
                                    UnderlayAndEndGraphicSatin.Last.StichLength = ChildGraphicLoc.StichLength
                                    UnderlayAndEndGraphicSatin.Last.IsUnderlay = True
                                    Exit For
                                End If
                            Next
                            ' Same as above for the end path: only the first child flagged
                            ' IsEndPath is kept.
                            For Each ChildGraphicLoc In Graphic.ChildGraphic
                                If ChildGraphicLoc.IsEndPath = True Then
                                    UnderlayAndEndGraphicSatin.Add(New GraphicOject())
                                    UnderlayAndEndGraphicSatin.Last.InitializeNonSerialiableComponents()
                                    UnderlayAndEndGraphicSatin.Last.PathPoints = CopyClasses.CopyClass(ChildGraphicLoc.PathPoints)
                                    UnderlayAndEndGraphicSatin.Last.PointTypes = CopyClasses.CopyClass(ChildGraphicLoc.PointTypes)
                                    UnderlayAndEndGraphicSatin.Last.NodeSnaps = CopyClasses.CopyClass(ChildGraphicLoc.NodeSnaps)
                                    UnderlayAndEndGraphicSatin.Last.TypeOfStichLine = ChildGraphicLoc.TypeOfStichLine
                                    UnderlayAndEndGraphicSatin.Last.StichLength = ChildGraphicLoc.StichLength
                                    UnderlayAndEndGraphicSatin.Last.IsEndPath = True
                                    Exit For
                                End If
                            Next

                            ' From here on the children are laid out as two copies of the satin's
                            ' own path, followed by the saved underlay and then the saved end path
                            ' when they exist.
                            Graphic.ChildGraphic.Clear()

                            ' Each copy gets its own deep copy of the points, node types and
                            ' snaps, so later changes to a child do not alter the parent's path or
                            ' the other copy.
                            Graphic.ChildGraphic.Add(New GraphicOject())
                            Graphic.ChildGraphic.Last.InitializeNonSerialiableComponents()
                            Graphic.ChildGraphic.Last.PathPoints = CopyClasses.CopyClass(Graphic.PathPoints)
                            Graphic.ChildGraphic.Last.PointTypes = CopyClasses.CopyClass(Graphic.PointTypes)
                            Graphic.ChildGraphic.Last.NodeSnaps = CopyClasses.CopyClass(Graphic.NodeSnaps)

                            Graphic.ChildGraphic.Add(New GraphicOject)
                            Graphic.ChildGraphic.Last.InitializeNonSerialiableComponents()
                            Graphic.ChildGraphic.Last.PathPoints = CopyClasses.CopyClass(Graphic.PathPoints)
                            Graphic.ChildGraphic.Last.PointTypes = CopyClasses.CopyClass(Graphic.PointTypes)
                            Graphic.ChildGraphic.Last.NodeSnaps = CopyClasses.CopyClass(Graphic.NodeSnaps)

                            ' The saved underlay and end path go after the two copies, so the two
                            ' copies are always at positions 0 and 1.
                            For Each ChildGraphicLoc In UnderlayAndEndGraphicSatin
                                Graphic.ChildGraphic.Add(ChildGraphicLoc)
                            Next

                            ' OffsetGraphic receives the graphic only after the child list has its
                            ' final layout.
                            OffsetGraphic(Graphic)

                        End If

                        ' CreatePaths runs for every graphic whose path needs updating, satin or
                        ' not; its MainPath is still in design units here, so it is mapped to
                        ' screen exactly once just after.
                        CreatePaths(Graphic)

                        Graphic.MainPath.Transform(MyMatrixScreen)
                        ' Lettering and Object graphics leave their children untouched here, so
                        ' only their MainPath is rebuilt and mapped.
                        If Graphic.TypeOfStichLine = "Lettering" Or Graphic.TypeOfStichLine = "Object" Then
                            'Do nothing
                        Else
                            ' Every child takes the parent's stitch type, overwriting the type
                            ' copied into the saved underlay and end path above, and has its
                            ' non-serialised parts reinitialised before its paths are built.
                            For Each ChildGraphicLoc In Graphic.ChildGraphic

                                'Don't need to do for the underlay or lettering for objects
                                ChildGraphicLoc.TypeOfStichLine = Graphic.TypeOfStichLine
                                ChildGraphicLoc.InitializeNonSerialiableComponents()
                                CreatePaths(ChildGraphicLoc)
                            Next
                            ' Children are mapped to screen in a second pass, after all of them
                            ' have been built.
                            For Each ChildGraphicLoc In Graphic.ChildGraphic
                                ChildGraphicLoc.MainPath.Transform(MyMatrixScreen)
                            Next
                        End If
                        ' This entry is the elapsed ticks since StartTimerPath at the end of the
                        ' path rebuild.
                        TimesRedrawingGraphics += "Main Path " & GetTickCount() - StartTimerPath & ":"

                        ' Handle paths are built only when the caller asks for control points, so
                        ' children drawn recursively never get handles built here.
                        If DrawControlPoints = True Then
                            CreateHandles(Me, Graphic)

                            ' HandlePath needs one entry per path point, since each index up to
                            ' PathPoints.Count - 1 is mapped to screen.
                            For i = 0 To Graphic.PathPoints.Count - 1
                                Graphic.HandlePath(i).Transform(MyMatrixScreen)
                            Next

                            ' The bounding-box handles are built after the point handles and
                            ' mapped to screen in the same way.
                            CreateBoundingBoxHandlePath(Me, Graphic)

                            For i = 0 To Graphic.BoundingBoxHandlePath.Count - 1
                                Graphic.BoundingBoxHandlePath.Item(i).Transform(MyMatrixScreen)
                            Next

                            ' As with the outline above, children of Lettering and Object graphics
                            ' get no handles.
                            If Graphic.TypeOfStichLine = "Lettering" Or Graphic.TypeOfStichLine = "Object" Then
                                'Do nothing
                            Else
                                For Each ChildGraphicLoc In Graphic.ChildGraphic
                                    CreateHandles(Me, ChildGraphicLoc)

                                    For i = 0 To ChildGraphicLoc.PathPoints.Count - 1
                                        ChildGraphicLoc.HandlePath(i).Transform(MyMatrixScreen)
                                    Next
                                Next
                            End If
                            TimesRedrawingGraphics += "Cntrl Pt Path " & GetTickCount() - StartTimerPath & ":"
                        End If
                        ' The flag is cleared only after all rebuilding succeeded; an exception
                        ' above leaves it set, so the next redraw tries again.
                        Graphic.PathNeedsUpdate = False

                    End If


                    'Find the stiches from the stiches points
                    If Graphic.StichesNeedUpdate = True And Graphic.ShowImage = False Then
                        ' Stitches are recalculated only when flagged, and never for image
                        ' graphics; PreviousGraphic is passed along to this calculation.
                        CreateTheStitches(Graphic, PreviousGraphic)
                        Graphic.StichesNeedUpdate = False
                        TimesRedrawingGraphics += "Stitches " & GetTickCount() - StartTimerPath & ":"
                    End If

                    'Turn off all Stitches until the Stich Check Box is made visable
                    If MyTopForm.StichLinesMenu.Checked = True And Graphic.ShowImage = False Then
                        ' Construction lines never show stitches: all stitch, start, end, jump and
                        ' section paths are emptied.
                        If Graphic.ConstructionLine = True Then
                            Graphic.StichPath.Reset()
                            Graphic.StichStartPath.Reset()
                            Graphic.StichEndPath.Reset()
                            Graphic.JumpPath.Reset()
                            Graphic.SectionPath.Clear()
                        Else

                            ' With no stitch points the paths keep what they held before;
                            ' everything below indexes the first and last stitch point, so it
                            ' needs at least one.
                            If Graphic.StichLinePoints.Count > 0 Then
                                Graphic.StichPath.Reset()
                                Graphic.StichStartPath.Reset()
                                Graphic.StichEndPath.Reset()
                                Graphic.JumpPath.Reset()
                                Graphic.SectionPath.Clear()

                                ' One empty section path is made for each entry in SectionOrdering
                                ' and indexed by SectionID, so every SectionID in use must lie
                                ' between 0 and SectionOrdering.Count - 1.
                                For i = 0 To Graphic.SectionOrdering.Count - 1
                                    Graphic.SectionPath.Add(New Drawing2D.GraphicsPath)
                                Next

                                ' Fill patterns are shown as a small square at each stitch point
                                ' instead of connecting lines, and no jump lines are built for
                                ' them.
                                If Graphic.TypeOfStichLine = "FillPattern" Then
                                    For a = 0 To Graphic.StichLinePoints.Count - 1
                                        Graphic.StichPath.AddRectangle(New RectangleF(Graphic.StichLinePoints(a).X - PointHandleH / 2,
                                                                                      Graphic.StichLinePoints(a).Y - PointHandleH / 2,
                                                                                      PointHandleH, PointHandleH))
                                    Next
                                ElseIf Graphic.StitchLineInfo.Count > 0 And EditingSectionOrders = True And Graphic.Selected = True Then

                                    ' Segment a joins point a to point a + 1 and is placed in the
                                    ' section of point a; a SectionID of -1 keeps the segment out
                                    ' of every section path.
                                    For a = 0 To Graphic.StichLinePoints.Count - 2 ' need to reaslize that it is one less stiches then points
                                        If Not Graphic.StitchLineInfo.Item(a).SectionID = -1 Then
                                            Graphic.SectionPath(Graphic.StitchLineInfo(a).SectionID).AddLine(Graphic.StichLinePoints.Item(a), Graphic.StichLinePoints.Item(a + 1))
                                            If MyTopForm.StichPointsMenu.Checked = True Then
                                                Graphic.SectionPath(Graphic.StitchLineInfo(a).SectionID).AddRectangle(New RectangleF(Graphic.StichLinePoints(a).X - PointHandleH / 2, Graphic.StichLinePoints(a).Y - PointHandleH / 2, PointHandleH, PointHandleH))
                                            End If
                                        End If
                                    Next

                                    ' This loop reads StitchLineInfo at every point index, so it
                                    ' needs at least as many info entries as stitch points.
                                    For a = 0 To Graphic.StichLinePoints.Count - 1
                                        If Not Graphic.StitchLineInfo.Item(a).SectionID = -1 Then
                                            ' Labels are placed at the point itself: "Section n"
                                            ' at a point marked as the section's middle, "S" at
                                            ' its start and "E" at its end; one point can carry
                                            ' more than one label.
                                            If Graphic.StitchLineInfo(a).IsMiddle Then
                                                Graphic.SectionPath(Graphic.StitchLineInfo(a).SectionID).AddString("Section " & Graphic.StitchLineInfo(a).SectionID,
                                                                                                                   TextFontFamily, TextFontStyle,
                                                                                                                   TextFontHeight,
                                                                                                                   New PointF(Graphic.StichLinePoints(a).X,
                                                                                                                              Graphic.StichLinePoints(a).Y),
                                                                                                                   StringFormat.GenericDefault)
                                            End If
                                            If Graphic.StitchLineInfo(a).IsStart Then
                                                Graphic.SectionPath(Graphic.StitchLineInfo(a).SectionID).AddString("S",
                                                                                                                   TextFontFamily, TextFontStyle,
                                                                                                                   TextFontHeight,
                                                                                                                   New PointF(Graphic.StichLinePoints(a).X,
                                                                                                                              Graphic.StichLinePoints(a).Y),
                                                                                                                   StringFormat.GenericDefault)
                                            End If
                                            If Graphic.StitchLineInfo(a).IsEnd Then
                                                Graphic.SectionPath(Graphic.StitchLineInfo(a).SectionID).AddString("E",
                                                                                                                   TextFontFamily, TextFontStyle,
                                                                                                                   TextFontHeight,
                                                                                                                   New PointF(Graphic.StichLinePoints(a).X,
                                                                                                                              Graphic.StichLinePoints(a).Y),
                                                                                                                   StringFormat.GenericDefault)
                                            End If

                                        End If

                                    Next

                                Else
                                    'Draw the Jump Stiches
                                    Dim JumpAnchorPointsLoc As New List(Of PointF)
                                    ' The anchors are copied so that adding stitches to long
                                    ' jumps, and the points inserted below, do not change the
                                    ' graphic's stored anchors.
                                    JumpAnchorPointsLoc = CopyClasses.CopyClass(Graphic.JumpAnchorPoints)

                                    ' With AddStitchesToJumpLines set, the copied anchors get
                                    ' extra points along long jumps at the graphic's stitch
                                    ' length, but only when there are anchors to work on.
                                    If Graphic.AddStitchesToJumpLines = True Then
                                        If JumpAnchorPointsLoc.Count > 0 Then
                                            AddStichesToLongLines(JumpAnchorPointsLoc, Graphic.StichLength)
                                        End If
                                    End If


                                    Dim FoundPreviousGraphicPath As Boolean = False
                                    Dim OtherGraphicLoc As GraphicOject
                                    ' The search starts at list index ID - 2 and walks back to 0
                                    ' for the nearest earlier graphic that is not an image,
                                    ' Cutwork or EmbroideryFont; for ID 5 it checks indices 3, 2,
                                    ' 1, 0 in turn.
                                    If (Graphic.ID - 2 < MyGraphicObjects.Count - 1 And Graphic.ID - 2 > -1) Then
                                        For i = Graphic.ID - 2 To 0 Step -1
                                            OtherGraphicLoc = MyGraphicObjects.Item(i)
                                            If OtherGraphicLoc.ShowImage = False And OtherGraphicLoc.TypeOfStichLine <> "Cutwork" And OtherGraphicLoc.TypeOfStichLine <> "EmbroideryFont" Then
                                                Try
                                                    ' The jump starts at that graphic's last stitch; if
                                                    ' it has no stitches, the index -1 throws, the error
                                                    ' is swallowed and the search goes on to the next
                                                    ' earlier graphic.
                                                    JumpAnchorPointsLoc.Insert(0, OtherGraphicLoc.StichLinePoints.Item(OtherGraphicLoc.StichLinePoints.Count - 1))
                                                    FoundPreviousGraphicPath = True
                                                    Exit For
                                                Catch ex As Exception
                                                    'just in case something goes wrong
                                                End Try
                                            End If
                                        Next
                                    End If
                                    ' When no earlier graphic gives a point, the jump starts from
                                    ' the design origin (0, 0).
                                    If FoundPreviousGraphicPath = False Then
                                        JumpAnchorPointsLoc.Insert(0, New PointF(0, 0))
                                    End If
                                    ' The jump always ends at this graphic's first stitch point,
                                    ' so the path runs previous end, then the anchors, then this
                                    ' start.
                                    JumpAnchorPointsLoc.Add(Graphic.StichLinePoints.Item(0))

                                    ' One line is added per consecutive pair of anchors, with an
                                    ' optional square at each anchor except the final one.
                                    For k = 0 To JumpAnchorPointsLoc.Count - 2
                                        Graphic.JumpPath.AddLine(JumpAnchorPointsLoc.Item(k), JumpAnchorPointsLoc.Item(k + 1))
                                        If MyTopForm.StichPointsMenu.Checked = True Then
                                            Graphic.JumpPath.AddRectangle(New RectangleF(JumpAnchorPointsLoc(k).X - PointHandleH / 2, JumpAnchorPointsLoc(k).Y - PointHandleH / 2, PointHandleH, PointHandleH))
                                        End If

                                    Next
                                End If



                                'Draw the special first stich
                                Dim b = 0
                                ' The body of this Do loop runs once, so only point 0 gets the
                                ' large start marker, with the graphic ID next to it when IDs are
                                ' shown.
                                Do
                                    Graphic.StichStartPath.AddRectangle(New RectangleF(Graphic.StichLinePoints(b).X - PointHandleStartH / 2, Graphic.StichLinePoints(b).Y - PointHandleStartH / 2, PointHandleStartH, PointHandleStartH))
                                    If MyTopForm.GraphicIDsMenu.Checked = True Then
                                        Graphic.StichStartPath.AddString(Graphic.ID, TextFontFamily, TextFontStyle, TextFontHeight, New PointF(Graphic.StichLinePoints(b).X, Graphic.StichLinePoints(b).Y), StringFormat.GenericDefault)
                                    End If
                                    b = b + 1
                                Loop Until b > 0
                                'Draw the special end stich
                                For c = Graphic.StichLinePoints.Count - 1 To Graphic.StichLinePoints.Count - 1
                                    ' The range holds a single index, so only the last stitch
                                    ' point gets the end marker; for a one-point graphic the start
                                    ' and end markers share that point.
                                    Graphic.StichEndPath.AddRectangle(New RectangleF(Graphic.StichLinePoints(c).X - PointHandleEndH / 2, Graphic.StichLinePoints(c).Y - PointHandleEndH / 2, PointHandleEndH, PointHandleEndH))
                                    If MyTopForm.GraphicIDsMenu.Checked = True Then
                                        Graphic.StichEndPath.AddString(Graphic.ID, TextFontFamily, TextFontStyle, TextFontHeight, New PointF(Graphic.StichLinePoints(c).X, Graphic.StichLinePoints(c).Y), StringFormat.GenericDefault)
                                    End If
                                Next

                                ' These paths were built in design units above, so they are mapped
                                ' to screen here before being drawn.
                                Graphic.StichStartPath.Transform(MyMatrixScreen)
                                Graphic.StichEndPath.Transform(MyMatrixScreen)
                                Graphic.JumpPath.Transform(MyMatrixScreen)

                                ' Section paths are mapped here too, since they may be drawn
                                ' further down when section orders are edited.
                                For Each MySectionPath In Graphic.SectionPath
                                    MySectionPath.Transform(MyMatrixScreen)
                                Next

                                ' Jump lines are drawn dash-dot-dot with the shared jump pen, and
                                ' only while the jump-stitch menu is checked.
                                If MyTopForm.JumpStichesMenu.Checked = True Then
                                    JumpPen.DashStyle = Drawing2D.DashStyle.DashDotDot
                                    If Not IsNothing(OffScreenGraphics) Then
                                        OffScreenGraphics.DrawPath(JumpPen, Graphic.JumpPath)
                                    End If

                                End If

                                ' While jump stitches are edited, every graphic whose ID is at
                                ' most CurrentEditingGraphic draws StichPath with the editing pen
                                ' instead of its thread colours.
                                If (EditingJumpStitches = True) And (Graphic.ID <= CurrentEditingGraphic) Then
                                    If Not IsNothing(OffScreenGraphics) Then
                                        OffScreenGraphics.DrawPath(EdittingJumpPen, Graphic.StichPath)
                                    End If

                                Else
                                    ' Normal stitches are drawn in runs of equal colour number;
                                    ' while section orders are edited, the section paths below
                                    ' take their place.
                                    If EditingSectionOrders = False Then
                                        Dim RGB = 0
                                        Try
                                            ' The first stitch's colour number starts the first
                                            ' run; with no stitch info the colour number stays 0.
                                            RGB = Graphic.StitchLineInfo.Item(0).ColorNumber
                                        Catch ex As Exception
                                            'Just in case the first Stutch does not exist
                                        End Try
                                        ' The shared stitch pen is disposed before being replaced
                                        ' so the previous pen is released.
                                        If Not IsNothing(StichLinePen) Then StichLinePen.Dispose()
                                        StichLinePen = New Drawing.Pen(getColorFromIndex(RGB), 1)
                                        'My stitches
                                        For a = 0 To Graphic.StichLinePoints.Count - 1
                                            ' Once stitch info exists it is read at every point
                                            ' index, so it needs at least one entry per stitch
                                            ' point.
                                            If Graphic.StitchLineInfo.Count > 0 Then
                                                ' On a colour change, the run gathered so far is
                                                ' mapped, drawn and cleared before the new pen is
                                                ' made. The segment from point a to a + 1 is added
                                                ' after this check, so it takes the colour of point
                                                ' a: with colours 1, 1, 2, segments 0-1 and 1-2 are
                                                ' drawn in colour 1 when a reaches 2.
                                                If Graphic.StitchLineInfo.Item(a).ColorNumber <> RGB Then
                                                    'Display and reset the graphic
                                                    Graphic.StichPath.Transform(MyMatrixScreen)
                                                    If Not IsNothing(OffScreenGraphics) Then
                                                        OffScreenGraphics.DrawPath(StichLinePen, Graphic.StichPath)
                                                    End If
                                                    Graphic.StichPath.Reset()
                                                    RGB = Graphic.StitchLineInfo.Item(a).ColorNumber
                                                    StichLinePen.Dispose()
                                                    StichLinePen = New Drawing.Pen(getColorFromIndex(RGB), 1)
                                                End If
                                            End If

                                            ' Fill patterns add no connecting lines here, only the
                                            ' optional point squares below.
                                            If a < Graphic.StichLinePoints.Count - 1 And Graphic.TypeOfStichLine <> "FillPattern" Then ' There is one less GraphicLine then points
                                                Graphic.StichPath.AddLine(Graphic.StichLinePoints.Item(a), Graphic.StichLinePoints.Item(a + 1))
                                            End If

                                            ' Point squares are part of StichPath, so they are
                                            ' drawn in the thread colour of the run they fall in.
                                            If MyTopForm.StichPointsMenu.Checked = True Then
                                                Graphic.StichPath.AddRectangle(New RectangleF(Graphic.StichLinePoints(a).X - PointHandleH / 2, Graphic.StichLinePoints(a).Y - PointHandleH / 2, PointHandleH, PointHandleH))
                                            End If

                                        Next
                                        ' The last run is mapped and drawn here, since the loop
                                        ' only draws a run when the next one begins.
                                        Graphic.StichPath.Transform(MyMatrixScreen)
                                        'end my stitches
                                        If Not IsNothing(OffScreenGraphics) Then
                                            OffScreenGraphics.DrawPath(StichLinePen, Graphic.StichPath)
                                        End If

                                    End If
                                End If
                                ' With start/stop markers shown, the start marker is drawn green
                                ' and the end marker red.
                                If MyTopForm.StitchStartStopMenu.Checked = True Then
                                    StichLinePen = New Drawing.Pen(Color.Green, 2)
                                    If Not IsNothing(OffScreenGraphics) Then
                                        OffScreenGraphics.DrawPath(StichLinePen, Graphic.StichStartPath)
                                    End If

                                    StichLinePen = New Drawing.Pen(Color.Red, 2)
                                    If Not IsNothing(OffScreenGraphics) Then
                                        OffScreenGraphics.DrawPath(StichLinePen, Graphic.StichEndPath)
                                    End If

                                End If

                                ' While section orders are edited, sections already placed in the
                                ' order are drawn cyan, the section being placed red, and all
                                ' others in a colour that cycles by section index.
                                If EditingSectionOrders = True Then
                                    Dim ColorID As Integer
                                    ' Entries default to 0, meaning a section that is neither
                                    ' placed nor being placed.
                                    Dim LinesToBeDrawn(Graphic.SectionPath.Count - 1) As Integer

                                    ' SectionOrdering entries before CurrentSectionSelectedItem
                                    ' mark their SectionID as placed; with
                                    ' CurrentSectionSelectedItem 2, the sections named by entries
                                    ' 0 and 1 turn cyan and the one named by entry 2 turns red.
                                    For k = 0 To Graphic.CurrentSectionSelectedItem - 1
                                        LinesToBeDrawn(Graphic.SectionOrdering.Item(k).SectionID) = 1
                                    Next
                                    ' The current entry is marked last, so it wins if the same
                                    ' SectionID also appears in an earlier entry.
                                    LinesToBeDrawn(Graphic.SectionOrdering.Item(Graphic.CurrentSectionSelectedItem).SectionID) = 2

                                    ' Section paths are taken by index, which is the same as
                                    ' SectionID because they were created and filled that way
                                    ' above.
                                    For k = 0 To Graphic.SectionPath.Count - 1
                                        Dim tempGraphicPath = Graphic.SectionPath(k)
                                        ' ColorID starts at 0 and cycles through seven colours, so
                                        ' section 7 gets the same dark blue as section 0.
                                        Select Case ColorID
                                            Case 0
                                                StichLinePen = New Drawing.Pen(Color.DarkBlue, 1)
                                            Case 1
                                                StichLinePen = New Drawing.Pen(Color.DarkGreen, 1)
                                            Case 2
                                                StichLinePen = New Drawing.Pen(Color.Black, 1)
                                            Case 3
                                                StichLinePen = New Drawing.Pen(Color.Purple, 1)
                                            Case 4
                                                StichLinePen = New Drawing.Pen(Color.DarkOrange, 1)
                                            Case 5
                                                StichLinePen = New Drawing.Pen(Color.DarkSlateGray, 1)
                                            Case 6
                                                StichLinePen = New Drawing.Pen(Color.DarkCyan, 1)
                                        End Select
                                        'Selected the section
                                        If LinesToBeDrawn(k) = 1 Then
                                            ' The cyan and red overrides are applied after the
                                            ' cycle colour, so they take priority over it.
                                            StichLinePen = New Drawing.Pen(Color.Cyan, 1)
                                        End If
                                        If LinesToBeDrawn(k) = 2 Then
                                            StichLinePen = New Drawing.Pen(Color.Red, 1)
                                        End If


                                        ' Whether a section is drawn is read from SectionOrdering
                                        ' at the same index k as the section path.
                                        If Graphic.SectionOrdering.Item(k).ShowSection = True Then
                                            If Not IsNothing(OffScreenGraphics) Then
                                                OffScreenGraphics.DrawPath(StichLinePen, tempGraphicPath)
                                            End If
                                        End If
                                        ' The colour cycle advances for every section, including
                                        ' hidden ones, so a section's colour does not depend on
                                        ' which others are shown.
                                        ColorID = ColorID + 1
                                        If ColorID > 6 Then
                                            ColorID = 0
                                        End If
                                    Next
                                End If

                            End If
                            TimesRedrawingGraphics += "Show stitches" & GetTickCount() - StartTimerPath & ":"
                        End If

                        ' Errors while building a thumbnail are swallowed here so they do not stop
                        ' the handle, image and outline drawing that follows.
                        Try
                            ' An Object's thumbnail is built from the stitches of the children of
                            ' its first child, each in that grandchild's own colour.
                            If Graphic.TypeOfStichLine = "Object" Then
                                'This is very good for Embroidery Drwings, because they are very complex. However when they are exporting the EMB file so they only save the stiches themselves. They give the user no options to alter the thumbnail so for Objects I will create the thumbnail from the the stitch points.
                                If Not IsNothing(ThumbNailBitMap) Then
                                    ' One path is kept per grandchild so each can be drawn with
                                    ' its own pen; the paths and grandchildren stay in the same
                                    ' order.
                                    Dim tempStitchPath = New List(Of Drawing2D.GraphicsPath)
                                    Dim thumbnailGraphics As Drawing.Graphics
                                    Dim tempMatrix As New Drawing2D.Matrix
                                    Dim tempBounds As RectangleF
                                    Dim FirstTimeThrough As Boolean = True
                                    ' This reads ChildGraphic(0), so an Object needs at least one
                                    ' child; if it has none, the resulting exception is caught
                                    ' above and no thumbnail is made.
                                    For Each ChildGraphicLoc In Graphic.ChildGraphic(0).ChildGraphic
                                        tempStitchPath.Add(New Drawing2D.GraphicsPath)
                                        For j = 0 To ChildGraphicLoc.StichLinePoints.Count - 2
                                            tempStitchPath.Last.AddLine(ChildGraphicLoc.StichLinePoints.Item(j), ChildGraphicLoc.StichLinePoints.Item(j + 1))
                                        Next j
                                        ' The overall bounds come from GetMaxRectangle; the
                                        ' FirstTimeThrough flag is True only for the first
                                        ' grandchild and False for every later one.
                                        GetMaxRectangle(tempBounds, ChildGraphicLoc, FirstTimeThrough)
                                        FirstTimeThrough = False
                                    Next
                                    Dim tempWidth = tempBounds.Width
                                    Dim tempHeight = tempBounds.Height
                                    If tempWidth > tempHeight Then
                                        tempHeight = tempWidth
                                    Else
                                        tempWidth = tempHeight
                                    End If
                                    ' The same squaring, 1.2 sizing and 10% offset as the
                                    ' composite thumbnail above are used here.
                                    ThumbNailBitMap = New Bitmap(CInt(1.2 * tempWidth), CInt(1.2 * tempHeight))
                                    thumbnailGraphics = Drawing.Graphics.FromImage(ThumbNailBitMap)
                                    thumbnailGraphics.SmoothingMode = Drawing2D.SmoothingMode.None
                                    thumbnailGraphics.Clear(Me.BackColor)
                                    tempMatrix.Translate(CSng(-tempBounds.Left + 0.1 * tempWidth), CSng(-tempBounds.Top + 0.1 * tempHeight))
                                    ' ChildGraphicID counts along with the paths so each path is
                                    ' drawn in the colour of the grandchild it was built from.
                                    Dim ChildGraphicID As Integer = 0
                                    For Each tempPath In tempStitchPath
                                        tempPath.Transform(tempMatrix)
                                        ' Each grandchild's stitches are drawn with a 3-pixel pen
                                        ' in that grandchild's own colour.
                                        StichLinePen = New Drawing.Pen(Graphic.ChildGraphic.Item(0).ChildGraphic.Item(ChildGraphicID).Color, 3)
                                        thumbnailGraphics.DrawPath(StichLinePen, tempPath)
                                        ChildGraphicID += 1
                                    Next
                                    thumbnailGraphics.Dispose()
                                End If
                            Else
                                ' Other graphics get a single-colour thumbnail from their own
                                ' stitch points, built in design units.
                                Dim tempPath As New Drawing2D.GraphicsPath
                                Dim tempMatrix As New Drawing2D.Matrix
                                ' Fill patterns are shown as 2-unit squares at each stitch point,
                                ' so a pattern with no connecting lines still has area to draw.
                                Dim mindot = 2.0F
                                Select Case Graphic.TypeOfStichLine
                                    Case "FillPattern"
                                        For a = 0 To Graphic.StichLinePoints.Count - 1
                                            tempPath.AddRectangle(New RectangleF(Graphic.StichLinePoints(a).X - mindot / 2,
                                                                                 Graphic.StichLinePoints(a).Y - mindot / 2,
                                                                                 mindot, mindot))
                                        Next
                                    Case Else
                                        For a = 0 To Graphic.StichLinePoints.Count - 2
                                            tempPath.AddLine(Graphic.StichLinePoints.Item(a), Graphic.StichLinePoints.Item(a + 1))
                                        Next

                                End Select
                                ' A thumbnail is made only when the graphic has stitch points and
                                ' the caller passed a bitmap; otherwise the caller's bitmap is
                                ' left as it was.
                                If Graphic.StichLinePoints.Count > 0 Then
                                    If Not IsNothing(ThumbNailBitMap) Then
                                        Dim tempBounds = tempPath.GetBounds
                                        Dim tempWidth = tempBounds.Width
                                        Dim tempHeight = tempBounds.Height
                                        If tempWidth > tempHeight Then
                                            tempHeight = tempWidth
                                        Else
                                            tempWidth = tempHeight
                                        End If
                                        ' Sizing and placement follow the same rule as above: for
                                        ' stitches spanning 50 by 80, the square is 80, the bitmap
                                        ' 96 by 96, and the top-left moves to (8, 8).
                                        ThumbNailBitMap = New Bitmap(CInt(1.2 * tempWidth), CInt(1.2 * tempHeight))
                                        Dim thumbnailGraphics = Drawing.Graphics.FromImage(ThumbNailBitMap)
                                        thumbnailGraphics.SmoothingMode = Drawing2D.SmoothingMode.None
                                        thumbnailGraphics.Clear(Me.BackColor)
                                        tempMatrix.Translate(CSng(-tempBounds.Left + 0.1 * tempWidth), CSng(-tempBounds.Top + 0.1 * tempHeight))
                                        tempPath.Transform(tempMatrix)
                                        StichLinePen = New Drawing.Pen(Graphic.Color, 3)
                                        thumbnailGraphics.DrawPath(StichLinePen, tempPath)
                                        thumbnailGraphics.Dispose()
                                    End If
                                End If
                            End If
                        Catch ex As Exception

                        End Try
                    End If

                    ' Handle highlighting is left out while section orders are edited, so it does
                    ' not cover the section colours. Without "all curve handles" only selected graphics show theirs.
                    If DrawControlPoints = True And (Graphic.Selected Or MyTopForm.CurveHandlesMenu.Checked) Then
                        If EditingSectionOrders = False Then
                            If Not IsNothing(OffScreenGraphics) Then
                                HighlightWhichHandleOver(Me, Graphic, OffScreenGraphics)
                            End If

                            ' Lettering and Object children get no handle highlighting, matching
                            ' the children's handles that were never built for those types.
                            If Graphic.TypeOfStichLine = "Lettering" Or Graphic.TypeOfStichLine = "Object" Then
                                'Do nothing
                            Else
                                For Each ChildGraphicLoc In Graphic.ChildGraphic
                                    If Not IsNothing(OffScreenGraphics) Then
                                        HighlightWhichHandleOver(Me, ChildGraphicLoc, OffScreenGraphics)
                                    End If
                                Next
                            End If
                        End If
                        TimesRedrawingGraphics += "Drw Control Pts" & GetTickCount() - StartTimerPath & ":"
                    End If
                    ' Image graphics use their first two path points for placement: point 0 is the
                    ' top-left corner, and the horizontal gap to point 1 sets the scale.
                    If Graphic.ShowImage = True Then
                        ' ImageScale is design units per image pixel, so at least two path points
                        ' and a non-zero image width are needed. With points at x 0 and x 200 and
                        ' an image 400 pixels wide, the scale is 0.5.
                        Graphic.ImageScale = (Graphic.PathPoints(1).X - Graphic.PathPoints(0).X) / Graphic.Image.Width
                        ' The box is the image size times zoom, then times ImageScale in the draw
                        ' call; for the example above at zoom 2 it is 800 times 0.5, which is 400
                        ' screen pixels, equal to the 200 design units at zoom 2.
                        Dim MyBoxWidth As Integer = CInt(CurrentZoomValue * Graphic.Image.Width)
                        Dim MyBoxHeight As Integer = CInt(CurrentZoomValue * Graphic.Image.Height)

                        Dim MyImageAttributes As New Imaging.ImageAttributes
                        If Not IsNothing(OffScreenGraphics) Then
                            ' Screen placement repeats the screen matrix by hand: CanvasStart plus
                            ' point 0 times the zoom, with the opacity set on the graphic applied.
                            OffScreenGraphics.DrawImage(SetImageOpacity(Graphic.Image, Graphic.Opacity), CanvasStartX + Graphic.PathPoints(0).X * CurrentZoomValue, CanvasStartY + Graphic.PathPoints(0).Y * CurrentZoomValue, MyBoxWidth * Graphic.ImageScale, MyBoxHeight * Graphic.ImageScale)
                        End If
                        If Not IsNothing(ThumbNailBitMap) Then
                            ' An image graphic's thumbnail is the size of the control and holds
                            ' the image at its current screen position and zoom, drawn without the
                            ' opacity setting.
                            ThumbNailBitMap = New Bitmap(Width, Height)
                            Dim thumbnailGraphics = Drawing.Graphics.FromImage(ThumbNailBitMap)
                            thumbnailGraphics.SmoothingMode = Drawing2D.SmoothingMode.None
                            thumbnailGraphics.Clear(Me.BackColor)
                            thumbnailGraphics.DrawImage(Graphic.Image, CanvasStartX + Graphic.PathPoints(0).X * CurrentZoomValue, CanvasStartY + Graphic.PathPoints(0).Y * CurrentZoomValue, MyBoxWidth * Graphic.ImageScale, MyBoxHeight * Graphic.ImageScale)
                            thumbnailGraphics.Dispose()
                        End If
                        TimesRedrawingGraphics += "Drw Image" & GetTickCount() - StartTimerPath & ":"
                    Else
                        ' The outline pen is made only for graphics that are not images;
                        ' construction lines get a dashed outline, all others a solid one.
                        MyPathPen = New Drawing.Pen(Graphic.Color, 1)
                        If Graphic.ConstructionLine = True Then
                            MyPathPen.DashStyle = Drawing2D.DashStyle.Dash
                        Else
                            MyPathPen.DashStyle = Drawing2D.DashStyle.Solid
                        End If
                    End If

                    ' Construction-line outlines appear only while their menu is checked; selected
                    ' ones use the highlight pen and others the dashed pen.
                    If Graphic.ConstructionLine = True Then
                        If MyTopForm.ConstructionLinesMenu.Checked = True Then
                            If Graphic.Selected = True Then
                                If Not IsNothing(OffScreenGraphics) Then
                                    OffScreenGraphics.DrawPath(IsOverGraphicPen, Graphic.MainPath)
                                End If
                            Else
                                If Not IsNothing(OffScreenGraphics) Then
                                    OffScreenGraphics.DrawPath(MyPathPen, Graphic.MainPath)
                                End If
                            End If
                        End If
                    Else

                        ' Normal outlines are drawn only while path points are shown and section
                        ' orders are not being edited, so the section colours are not covered.
                        If MyTopForm.PathPointsMenu.Checked = True And EditingSectionOrders = False Then
                            If Graphic.Selected = True Then
                                If Not IsNothing(OffScreenGraphics) Then
                                    OffScreenGraphics.DrawPath(IsOverGraphicPen, Graphic.MainPath)
                                End If
                                ' While Ctrl is held, guide lines run from the X snap point to the
                                ' mouse and from the mouse to the Y snap point; StartFigure keeps
                                ' the two guides from joining into one line.
                                If IsControlKeyPressed = True Then
                                    ' The same guide drawing appears again in the unselected
                                    ' branch below, where it uses the graphic's own pen.
                                    Dim snaPath As New Drawing2D.GraphicsPath
                                    If FoundX = True Then
                                        snaPath.StartFigure()
                                        snaPath.AddLine(SnapToPointX, CurrentMousePoint)
                                    End If
                                    If FoundY = True Then
                                        snaPath.StartFigure()
                                        snaPath.AddLine(CurrentMousePoint, SnapToPointY)
                                    End If
                                    If (FoundX = True Or FoundY = True) Then
                                        If Not IsNothing(OffScreenGraphics) Then
                                            OffScreenGraphics.DrawPath(MyPathPen, snaPath)
                                        End If
                                    End If
                                End If
                                ' Selected graphics draw every child outline with the highlight
                                ' pen; children whose MainPath was never built are skipped.
                                For Each ChildGraphicLoc In Graphic.ChildGraphic
                                    If Not IsNothing(OffScreenGraphics) And Not IsNothing(ChildGraphicLoc.MainPath) Then
                                        OffScreenGraphics.DrawPath(IsOverGraphicPen, ChildGraphicLoc.MainPath)
                                    End If
                                Next
                            Else
                                ' Unselected image graphics draw no outline, guides or child
                                ' outlines.
                                If Graphic.ShowImage = False Then
                                    If Not IsNothing(OffScreenGraphics) Then
                                        OffScreenGraphics.DrawPath(MyPathPen, Graphic.MainPath)
                                    End If

                                    ' Snap guides show for unselected graphics too, drawn with the
                                    ' graphic's own outline pen.
                                    If IsControlKeyPressed = True Then
                                        Dim snaPath As New Drawing2D.GraphicsPath
                                        If FoundX = True Then
                                            snaPath.StartFigure()
                                            snaPath.AddLine(SnapToPointX, CurrentMousePoint)
                                        End If
                                        If FoundY = True Then
                                            snaPath.StartFigure()
                                            snaPath.AddLine(CurrentMousePoint, SnapToPointY)
                                        End If
                                        If (FoundX = True Or FoundY = True) Then
                                            If Not IsNothing(OffScreenGraphics) Then
                                                OffScreenGraphics.DrawPath(MyPathPen, snaPath)
                                            End If
                                        End If
                                    End If
                                    For Each ChildGraphicLoc In Graphic.ChildGraphic
                                        If Not IsNothing(OffScreenGraphics) And Not IsNothing(ChildGraphicLoc.MainPath) Then
                                            OffScreenGraphics.DrawPath(MyPathPen, ChildGraphicLoc.MainPath)
                                        End If
                                    Next
                                End If
                            End If
                        End If
                        ' This last entry holds the total ticks since StartTimerPath at the end of
                        ' drawing this graphic.
                        TimesRedrawingGraphics += "Drw Path" & GetTickCount() - StartTimerPath & ":"
                    End If

                End If
            Catch ex As Exception


            End Try

        End If
    End Sub

#End Region

End Class

End Namespace
