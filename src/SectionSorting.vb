' Edits the fill order of one graphic's sections in a five-column grid. The columns are show,
' section ID, direction, start-path action and start/stop direction. The graphic, taken from the
' canvas's current editing graphic on load and again after undo or redo, is the shared state:
' UpdateDialog rebuilds the grid from it, and UpdateGraphicObject copies the grid back into it.
' Row moves stay in the grid until that copy runs. SectionOrdering is read two ways: each position
' gives the order through SectionID, while a section's flags live in the entry whose index equals
' that SectionID.
Namespace QuadaFen
Public Class SectionSorting
    Public AddingStartLines As Boolean = False
    ''' <summary>
    ''' Counts column-1 clicks while combining; it returns to 0 after the second click and whenever
    ''' combining is switched on.
    ''' </summary>
    Public NumberClicksForCombiningSection As Integer = 0
    ''' <summary>
    ''' Holds "", "Combining" or "NextSection". The combine and order buttons both write it, so only
    ''' one mode is active at a time, and CellClick reads it for column 1.
    ''' </summary>
    Public CurrentMode As String = ""
    Public CurrentColumnIndex As Integer
    ''' <summary>
    ''' Row last clicked in the grid. MoveSectionsUpDown moves this row and then follows it, and
    ''' UpdateEverything stores it as the graphic's selected item.
    ''' </summary>
    Public CurrentRowIndex As Integer
    Public Graphic As GraphicOject

    ''' <summary>
    ''' Section IDs read from column 1 on the first and second click of a combine.
    ''' </summary>
    Public CombineObject1 As Integer
    Public CombineObject2 As Integer

    Private Sub EditPatternPointsDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Works on the graphic the canvas is editing; every later change in this dialog goes
        ' through this reference.
        Graphic = MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(MyNewCurrentDocument.MyCanvasControl.CurrentEditingGraphic)
        ' Flags the path and stitches for recalculation so the canvas redraws from the current
        ' ordering.
        Graphic.PathNeedsUpdate = True
        Graphic.StichesNeedUpdate = True
        AngleTextBox.Text = Graphic.Angle
        PreviousGraphicStartPathCheckBox.Checked = Graphic.UsePreviousGraphicsLastPointForStartPath
        If Graphic.CurrentSectionSelectedItem > Graphic.SectionOrdering.Count Then Graphic.CurrentSectionSelectedItem = 1

        ' UpdateCanvas fills the grid without clearing it, and then UpdateDialog(True) rebuilds it
        ' from an empty grid.
        UpdateCanvas()
        MyNewCurrentDocument.MyCanvasControl.UpdatePropertyGrid()
        UpdateDialog(True)

        ' Restores the position saved by the Closed handler, so the dialog reopens where it was
        ' last closed.
        Me.Left = MyTopForm.SortingDialogLeft
        Me.Top = MyTopForm.SortingDialogTop

    End Sub

    ''' <summary>
    ''' Rebuilds the grid from Graphic and enables controls for the mode. Manual enables the
    ''' ordering tools and Auto enables the angle tools, while Update stays enabled in both. Clear
    ''' empties the rows first, so a column-3 cell for a section with no start graphic stays blank
    ''' instead of keeping an older value.
    ''' </summary>
    Public Sub UpdateDialog(ByVal Clear As Boolean)
        MyTopForm.InstructionStatusBar.Text = My.Resources.EditFillSections

        If Clear Then
            SectionsDataGridView.Rows.Clear()
        End If
        If Graphic.EditFillOrder = "Manual" Then
            ManualRadioButton.Checked = True
            CombineSectionsButton.Enabled = True
            DownButton.Enabled = True
            UpButton.Enabled = True
            SectionsDataGridView.Enabled = True
            UpdateButton.Enabled = True
            SelectAllButton.Enabled = True
            UnselectAllButton.Enabled = True
            NextButton.Enabled = True
            AngleLabel.Enabled = False
            AngleTextBox.Enabled = False
            AngleSolveButton.Enabled = False
            PreviousGraphicStartPathCheckBox.Enabled = False

        Else
            AutoRadioButton.Checked = True
            CombineSectionsButton.Enabled = False
            DownButton.Enabled = False
            UpButton.Enabled = False
            SectionsDataGridView.Enabled = False
            UpdateButton.Enabled = True
            SelectAllButton.Enabled = False
            UnselectAllButton.Enabled = False
            NextButton.Enabled = False
            AngleLabel.Enabled = True
            AngleTextBox.Enabled = True
            AngleSolveButton.Enabled = True
            PreviousGraphicStartPathCheckBox.Enabled = True
        End If

        ' Row i shows SectionOrdering(i).SectionID, but its flags come from the entry indexed by
        ' that ID. For example, with IDs 2,0,1, row 0 shows 2 along with SectionOrdering(2)'s
        ' ShowSection, IsBackwards and IsStartStopReversed.
        SectionsDataGridView.RowCount = Graphic.SectionOrdering.Count

        For RowIndex As Integer = 0 To SectionsDataGridView.RowCount - 1
            SectionsDataGridView(0, RowIndex).Value = Graphic.SectionOrdering(Graphic.SectionOrdering(RowIndex).SectionID).ShowSection
            SectionsDataGridView(1, RowIndex).Value = Graphic.SectionOrdering(RowIndex).SectionID

            If Graphic.SectionOrdering(Graphic.SectionOrdering(RowIndex).SectionID).IsBackwards = True Then
                SectionsDataGridView(2, RowIndex).Value = "Reverse"
            Else
                SectionsDataGridView(2, RowIndex).Value = "Forward"
            End If

            ' The section's start-path graphic is looked up with the ID plus one. Column 3 offers
            ' Delete when that graphic has points and is marked as a start path, and Add
            ' otherwise. If no graphic is found, the cell is not written.
            Dim GraphicObj As GraphicOject = MyNewCurrentDocument.MyCanvasControl.ReturnGraphicForSectionID(Graphic, Graphic.SectionOrdering(RowIndex).SectionID + 1)

            If Not IsNothing(GraphicObj) Then

                If GraphicObj.PathPoints.Count > 0 And GraphicObj.IsSectionStartPath Then
                    SectionsDataGridView(3, RowIndex).Value = "Delete"
                Else
                    SectionsDataGridView(3, RowIndex).Value = "Add"
                End If
            End If

            If Graphic.SectionOrdering(Graphic.SectionOrdering(RowIndex).SectionID).IsStartStopReversed = True Then
                SectionsDataGridView(4, RowIndex).Value = "Reverse"
            Else
                SectionsDataGridView(4, RowIndex).Value = "Forward"
            End If

        Next

        ' The saved scroll row is forced to 0 when it falls outside the rows, and scrolling is
        ' skipped on an empty grid, where it would have no row to show.
        If Graphic.CurrentTopOfGridItem >= SectionsDataGridView.RowCount Then Graphic.CurrentTopOfGridItem = 0
        If Graphic.CurrentTopOfGridItem < 0 Then Graphic.CurrentTopOfGridItem = 0
        If SectionsDataGridView.RowCount > 0 Then SectionsDataGridView.FirstDisplayedScrollingRowIndex = Graphic.CurrentTopOfGridItem

        CyanIndicatedCells()

    End Sub

    ''' <summary>
    ''' Colours column 1 to show progress through the order. Rows before the selected item are light
    ''' cyan, the selected row is pink and the rest are white. For example, selected item 2 of 5
    ''' gives rows 0 and 1 cyan, row 2 pink, and rows 3 and 4 white. Nothing changes when the
    ''' selection is out of range.
    ''' </summary>
    Public Sub CyanIndicatedCells()
        If Graphic.CurrentSectionSelectedItem >= 0 And Graphic.CurrentSectionSelectedItem < Graphic.SectionOrdering.Count Then

            For RowIndex As Integer = 0 To SectionsDataGridView.RowCount - 1
                SectionsDataGridView(1, RowIndex).Style.BackColor = Color.White
            Next RowIndex

            For RowIndex As Integer = 0 To Graphic.CurrentSectionSelectedItem - 1
                SectionsDataGridView(1, RowIndex).Style.BackColor = Color.LightCyan
            Next RowIndex

            SectionsDataGridView(1, Graphic.CurrentSectionSelectedItem).Style.BackColor = Color.LightPink

        End If
    End Sub

    ''' <summary>
    ''' Copies the grid into Graphic. Column 1 becomes each position's SectionID, and the columns 2
    ''' and 4 texts set the flags on the entry indexed by that ID. Column 0 is not read, because
    ''' show toggles already write Graphic directly. It ends with an undo buffer push.
    ''' </summary>
    Public Sub UpdateGraphicObject()
        For RowIndex As Integer = 0 To SectionsDataGridView.RowCount - 1
            Graphic.SectionOrdering(RowIndex).SectionID = SectionsDataGridView(1, RowIndex).Value

            If SectionsDataGridView(2, RowIndex).Value = "Reverse" Then
                Graphic.SectionOrdering(SectionsDataGridView(1, RowIndex).Value).IsBackwards = True
            Else
                Graphic.SectionOrdering(SectionsDataGridView(1, RowIndex).Value).IsBackwards = False
            End If

            If SectionsDataGridView(4, RowIndex).Value = "Reverse" Then
                Graphic.SectionOrdering(SectionsDataGridView(1, RowIndex).Value).IsStartStopReversed = True
            Else
                Graphic.SectionOrdering(SectionsDataGridView(1, RowIndex).Value).IsStartStopReversed = False
            End If

            Graphic.PathNeedsUpdate = True
            Graphic.StichesNeedUpdate = True

        Next RowIndex

        MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
    End Sub

    ''' <summary>
    ''' Refreshes the canvas through the zoom update, then refills the grid without clearing it.
    ''' </summary>
    Public Sub UpdateCanvas()
        MyTopForm.UpdateZoom()
        UpdateDialog(False)

    End Sub

    Private Sub ZoomInButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomInButton.Click
        MyTopForm.ZoomIn()

    End Sub

    Private Sub ZoomOutButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomOutButton.Click
        MyTopForm.ZoomOut()

    End Sub

    Private Sub PanUpButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PanUpButton.Click
        MyNewCurrentDocument.MyCanvasControl.CanvasStartX += 0
        ' Each pan button shifts the canvas origin by 100 on one axis and redraws.
        MyNewCurrentDocument.MyCanvasControl.CanvasStartY += -100
        UpdateCanvas()
    End Sub

    Private Sub PanDownButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PanDownButton.Click
        MyNewCurrentDocument.MyCanvasControl.CanvasStartX += 0
        MyNewCurrentDocument.MyCanvasControl.CanvasStartY += 100
        UpdateCanvas()
    End Sub

    Private Sub PanRightButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PanRightButton.Click
        MyNewCurrentDocument.MyCanvasControl.CanvasStartX += 100
        MyNewCurrentDocument.MyCanvasControl.CanvasStartY += 0
        UpdateCanvas()
    End Sub

    Private Sub PanLeftButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PanLeftButton.Click
        MyNewCurrentDocument.MyCanvasControl.CanvasStartX += -100
        MyNewCurrentDocument.MyCanvasControl.CanvasStartY += 0
        UpdateCanvas()

    End Sub

    ''' <summary>
    ''' Handles grid clicks by column: the row header selects a row, column 0 toggles visibility,
    ''' column 1 combines or places sections by mode, columns 2 and 4 toggle directions, and column
    ''' 3 adds or deletes a start path.
    ''' </summary>
    Private Sub SectionsDataGridView_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles SectionsDataGridView.CellClick

        ' Clicks on the column header row have a negative RowIndex and are ignored.
        If e.RowIndex < 0 Then Exit Sub

        CurrentRowIndex = e.RowIndex
        CurrentColumnIndex = e.ColumnIndex

        ' Saves the scroll position so UpdateDialog, called in several cases below, returns to the
        ' same view.
        Graphic.CurrentTopOfGridItem = SectionsDataGridView.FirstDisplayedScrollingRowIndex

        Select Case e.ColumnIndex
            ' A row-header click (ColumnIndex -1) makes that row the selected item, which moves
            ' the pink marker.
            Case -1
                Graphic.CurrentSectionSelectedItem = e.RowIndex
                UpdateCanvas()
                UpdateDialog(False)

            Case 0
                ' Toggles ShowSection on the entry indexed by the row's section ID, matching where
                ' UpdateDialog reads it.
                If Graphic.SectionOrdering(SectionsDataGridView(1, e.RowIndex).Value).ShowSection Then
                    Graphic.SectionOrdering(SectionsDataGridView(1, e.RowIndex).Value).ShowSection = False
                Else
                    Graphic.SectionOrdering(SectionsDataGridView(1, e.RowIndex).Value).ShowSection = True
                End If
                UpdateCanvas()
                UpdateDialog(False)

            Case 1

                ' Clears the old highlight before marking the clicked cell.
                CyanIndicatedCells()

                SectionsDataGridView(1, e.RowIndex).Style.BackColor = SystemColors.MenuHighlight

                If CurrentMode = "Combining" Then
                    NumberClicksForCombiningSection += 1

                    Select Case NumberClicksForCombiningSection

                        Case 1
                            CombineObject1 = SectionsDataGridView(1, e.RowIndex).Value

                        Case 2

                            CombineObject2 = SectionsDataGridView(1, e.RowIndex).Value

                            ' Each pair is stored as "low:high" and appended with a colon. For
                            ' example, with "1:4" stored, clicking IDs 5 then 2 gives "1:4:2:5".
                            If CombineObject1 < CombineObject2 Then
                                If Graphic.CombineSections <> "" Then
                                    Graphic.CombineSections = Graphic.CombineSections + ":" & CombineObject1 & ":" & CombineObject2
                                Else
                                    Graphic.CombineSections = CombineObject1 & ":" & CombineObject2
                                End If
                            Else
                                If Graphic.CombineSections <> "" Then
                                    Graphic.CombineSections = Graphic.CombineSections + ":" & CombineObject2 & ":" & CombineObject1
                                Else
                                    Graphic.CombineSections = CombineObject2 & ":" & CombineObject1
                                End If
                            End If

                            SectionsDataGridView.ClearSelection()
                            NumberClicksForCombiningSection = 0
                            ' Writes the grid into Graphic before the rebuild, so grid-only row
                            ' moves are kept.
                            UpdateGraphicObject()
                            MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
                            UpdateDialog(False)
                    End Select

                End If

                If CurrentMode = "NextSection" Then
                    Dim RowsToMove As Integer

                    ' Moves the clicked row next to the pink row and shifts the marker by one. For
                    ' example, with selected item 3 and a click on row 7, RowsToMove is -4,
                    ' adjusted to -3. Row 7 moves to row 4, the selected item becomes 4, and row 3
                    ' turns cyan.
                    RowsToMove = Graphic.CurrentSectionSelectedItem - e.RowIndex

                    If RowsToMove > 0 Then
                        RowsToMove -= 1
                    Else
                        RowsToMove += 1
                    End If

                    MoveSectionsUpDown(RowsToMove)

                    If RowsToMove > 0 Then
                        Graphic.CurrentSectionSelectedItem -= 1
                    Else
                        Graphic.CurrentSectionSelectedItem += 1
                    End If

                    CyanIndicatedCells()

                End If

            Case 2
                ' Toggles the direction text and the entry's IsBackwards together, so the grid and
                ' Graphic stay in step without a full write-back.
                If SectionsDataGridView(2, e.RowIndex).Value = "Reverse" Then
                    SectionsDataGridView(2, e.RowIndex).Value = "Forward"
                    Graphic.SectionOrdering(SectionsDataGridView(1, e.RowIndex).Value).IsBackwards = False
                Else
                    SectionsDataGridView(2, e.RowIndex).Value = "Reverse"
                    Graphic.SectionOrdering(SectionsDataGridView(1, e.RowIndex).Value).IsBackwards = True
                End If
                MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()

            Case 3
                If SectionsDataGridView(3, e.RowIndex).Value = "Delete" Then
                    ' Delete empties the start-path graphic's points, point types and node snaps,
                    ' and the cell then offers Add.
                    Dim GraphicObj As GraphicOject = MyNewCurrentDocument.MyCanvasControl.ReturnGraphicForSectionID(Graphic, SectionsDataGridView(1, e.RowIndex).Value + 1)

                    If Not IsNothing(GraphicObj) Then
                        GraphicObj.PathPoints.Clear()
                        GraphicObj.PointTypes.Clear()
                        GraphicObj.NodeSnaps.Clear()
                        SectionsDataGridView(3, e.RowIndex).Value = "Add"
                    End If

                Else 'Add a section start path
                    ' Add hands control to the canvas to draw the start path for this section and
                    ' closes the dialog with No. The Closed handler keeps section-order editing on
                    ' while the canvas mode is AddingSectionStartPath.
                    MyNewCurrentDocument.MyCanvasControl.InitateStartPathDrawing(SectionsDataGridView(1, e.RowIndex).Value + 1)
                    MyTopForm.InstructionStatusBar.Text = My.Resources.SectionStartingPath
                    Me.DialogResult = Windows.Forms.DialogResult.No
                    Me.Close()
                End If
                MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()

            Case 4
                If SectionsDataGridView(4, e.RowIndex).Value = "Reverse" Then
                    SectionsDataGridView(4, e.RowIndex).Value = "Forward"
                    Graphic.SectionOrdering(SectionsDataGridView(1, e.RowIndex).Value).IsStartStopReversed = False
                Else
                    SectionsDataGridView(4, e.RowIndex).Value = "Reverse"
                    Graphic.SectionOrdering(SectionsDataGridView(1, e.RowIndex).Value).IsStartStopReversed = True
                End If
                MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
        End Select

    End Sub

    ''' <summary>
    ''' Sets the result from the mode: Yes for Auto, No for Manual. Unless a start path is being
    ''' drawn, it leaves section-order editing and returns the main form to selecting. It saves the
    ''' position for the next load.
    ''' </summary>
    Private Sub SectionSorting_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed

        If AutoRadioButton.Checked Then
            Me.DialogResult = Windows.Forms.DialogResult.Yes

        End If

        If ManualRadioButton.Checked Then
            Me.DialogResult = Windows.Forms.DialogResult.No
        End If

        If MyNewCurrentDocument.MyCanvasControl.CurrentMode <> "AddingSectionStartPath" Then
            MyNewCurrentDocument.MyCanvasControl.EditingSectionOrders = False
            MyTopForm.SelectingItems()
        End If

        MyTopForm.SortingDialogLeft = Me.Left
        MyTopForm.SortingDialogTop = Me.Top

        Me.Close()

    End Sub

    ''' <summary>
    ''' Bound to Click, so it also runs when Auto is already checked. It sets Auto, pushes undo and
    ''' rebuilds the grid.
    ''' </summary>
    Private Sub AutoRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoRadioButton.Click
        Graphic.EditFillOrder = "Auto"
        MyNewCurrentDocument.MyCanvasControl.UpdatePropertyGrid()
        MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
        UpdateDialog(True)
    End Sub

    ''' <summary>
    ''' Switches to Manual and asks whether to keep the current ordering. Like the Auto handler, it
    ''' runs on every click.
    ''' </summary>
    Private Sub ManualRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManualRadioButton.Click
        Dim Answer As MsgBoxResult
        Graphic.EditFillOrder = "Manual"

        Answer = MsgBox("You are switching to manual mode, do you want to keep what auto mode has already done?", MsgBoxStyle.YesNo)

        ' Yes leaves the order, flags and start paths as they are.
        If Answer = MsgBoxResult.Yes Then

        ElseIf Answer = MsgBoxResult.No Then
            ' No clears every section's direction flags and start-path graphic and renumbers the
            ' order. Copies are built in a separate array first and then copied back.
            Dim SortLists(Graphic.SectionOrdering.Count - 1) As SectionOrderingClass

            For ABC = 0 To Graphic.SectionOrdering.Count - 1
                Graphic.SectionOrdering(ABC).IsBackwards = False
                Dim Graphic3 As GraphicOject = MyNewCurrentDocument.MyCanvasControl.ReturnGraphicForSectionID(Graphic, ABC + 1)
                If Not IsNothing(Graphic3) Then
                    Graphic3.PathPoints.Clear()
                    Graphic3.PointTypes.Clear()
                    Graphic3.NodeSnaps.Clear()
                End If
                Graphic.SectionOrdering(ABC).IsStartStopReversed = False
                ' Each entry keeps its place and flags and its SectionID is set to its position, so
                ' after the copy back position i holds section i. For example, an order of 2,0,1 becomes 0,1,2.
                SortLists(ABC) = CopyClasses.CopyClass(Graphic.SectionOrdering(ABC))
                SortLists(ABC).SectionID = ABC
            Next

            For ABC = 0 To Graphic.SectionOrdering.Count - 1
                Graphic.SectionOrdering(ABC) = CopyClasses.CopyClass(SortLists(ABC))
            Next ABC
        End If
        MyNewCurrentDocument.MyCanvasControl.UpdatePropertyGrid()
        MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
        UpdateDialog(True)
    End Sub

    ''' <summary>
    ''' Toggles combining mode by the button text, resetting the click count each time combining
    ''' starts.
    ''' </summary>
    Private Sub CombineSectionsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CombineSectionsButton.Click

        MyTopForm.InstructionStatusBar.Text = My.Resources.CombineSections

        If CombineSectionsButton.Text = "Combine Sections" Then
            CurrentMode = "Combining"
            CombineSectionsButton.Text = "Stop Combining"
            NumberClicksForCombiningSection = 0
        Else
            CombineSectionsButton.Text = "Combine Sections"
            CurrentMode = ""
        End If

    End Sub

    Private Sub UpButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpButton.Click
        ' Moves the current row up one place in the grid only.
        MoveSectionsUpDown(-1)

    End Sub

    Private Sub DownButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownButton.Click
        MoveSectionsUpDown(1)

    End Sub

    ''' <summary>
    ''' Moves the row at CurrentRowIndex by Increment in the grid only. Graphic is not changed until
    ''' UpdateGraphicObject writes the grid back. Columns 0 to 4 are shifted, taken as a snapshot
    ''' first so every column moves together.
    ''' </summary>
    Public Sub MoveSectionsUpDown(ByVal Increment As Integer)
        Dim ShowSectionList As New List(Of Boolean)
        Dim SectionIDList As New List(Of String)
        Dim IsBackwardsList As New List(Of String)
        Dim StartPathDeleteList As New List(Of String)
        Dim StartEndList As New List(Of String)

        Dim ShowSectionItem As String
        Dim SectionIDItem As String
        Dim IsBackwardsItem As String
        Dim StartPathDeleteItem As String
        Dim StartEndItem As String

        ' A negative row index, for example from a header click, is treated as row 0.
        If CurrentRowIndex < 1 Then CurrentRowIndex = 0

        Try

            For Index = 0 To SectionsDataGridView.RowCount - 1
                ShowSectionList.Add(SectionsDataGridView(0, Index).Value)
                SectionIDList.Add(SectionsDataGridView(1, Index).Value)
                IsBackwardsList.Add(SectionsDataGridView(2, Index).Value)
                StartPathDeleteList.Add(SectionsDataGridView(3, Index).Value)
                StartEndList.Add(SectionsDataGridView(4, Index).Value)

            Next Index

            ShowSectionItem = ShowSectionList.Item(CurrentRowIndex)
            SectionIDItem = SectionIDList.Item(CurrentRowIndex)
            IsBackwardsItem = IsBackwardsList.Item(CurrentRowIndex)
            StartPathDeleteItem = StartPathDeleteList.Item(CurrentRowIndex)
            StartEndItem = StartEndList.Item(CurrentRowIndex)

            ' RemoveAt followed by Insert moves the item. Moving the first row up or the last row
            ' down gives an out-of-range index here, and the Catch ends the method before the grid
            ' is written, leaving the grid and CurrentRowIndex unchanged.
            ShowSectionList.RemoveAt(CurrentRowIndex)
            ShowSectionList.Insert(CurrentRowIndex + Increment, ShowSectionItem)

            SectionIDList.RemoveAt(CurrentRowIndex)
            SectionIDList.Insert(CurrentRowIndex + Increment, SectionIDItem)

            IsBackwardsList.RemoveAt(CurrentRowIndex)
            IsBackwardsList.Insert(CurrentRowIndex + Increment, IsBackwardsItem)

            StartPathDeleteList.RemoveAt(CurrentRowIndex)
            StartPathDeleteList.Insert(CurrentRowIndex + Increment, StartPathDeleteItem)

            StartEndList.RemoveAt(CurrentRowIndex)
            StartEndList.Insert(CurrentRowIndex + Increment, StartEndItem)

            For Index = 0 To SectionsDataGridView.RowCount - 1
                SectionsDataGridView(0, Index).Value = ShowSectionList(Index)
                SectionsDataGridView(1, Index).Value = SectionIDList(Index)
                SectionsDataGridView(1, Index).Style.BackColor = Color.White
                SectionsDataGridView(2, Index).Value = IsBackwardsList(Index)
                SectionsDataGridView(3, Index).Value = StartPathDeleteList(Index)
                SectionsDataGridView(4, Index).Value = StartEndList(Index)
            Next Index

            SectionsDataGridView.ClearSelection()

            ' Follows the moved row so repeated Up or Down clicks keep moving the same section.
            CurrentRowIndex += Increment

            CyanIndicatedCells()

            SectionsDataGridView(1, CurrentRowIndex).Style.BackColor = SystemColors.MenuHighlight

        Catch ex As Exception

        End Try

    End Sub

    Private Sub UndoButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UndoButton.Click
        MyNewCurrentDocument.MyCanvasControl.UndoOperation()
        ' The graphic is read again from the canvas after the undo, so the dialog shows the state
        ' the undo left at CurrentEditingGraphic.
        Graphic = MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(MyNewCurrentDocument.MyCanvasControl.CurrentEditingGraphic)
        Graphic.Selected = True
        UpdateDialog(True)
        UpdateCanvas()
    End Sub

    Private Sub RedoButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RedoButton.Click
        MyNewCurrentDocument.MyCanvasControl.RedoOperation()
        Graphic = MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(MyNewCurrentDocument.MyCanvasControl.CurrentEditingGraphic)
        Graphic.Selected = True
        UpdateDialog(True)
        UpdateCanvas()
    End Sub

    Private Sub UpdateButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateButton.Click
        UpdateEverything()
    End Sub

    ''' <summary>
    ''' Applies the dialog to Graphic: the selection, angle and start-point option, then the grid.
    ''' In Auto mode, the selection is reset to row 0.
    ''' </summary>
    Sub UpdateEverything()
        If AutoRadioButton.Checked Then
            CurrentRowIndex = 0
        End If

        Graphic.CurrentSectionSelectedItem = CurrentRowIndex
        ' The text box text is assigned straight to Angle.
        Graphic.Angle = AngleTextBox.Text
        Graphic.UsePreviousGraphicsLastPointForStartPath = PreviousGraphicStartPathCheckBox.Checked
        MyNewCurrentDocument.MyCanvasControl.UpdatePropertyGrid()
        ' The grid must be written back before UpdateDialog(True) clears and refills it from
        ' Graphic; otherwise grid-only row moves would be lost.
        UpdateGraphicObject()
        UpdateDialog(True)
        MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
    End Sub

    Private Sub SelectAllButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectAllButton.Click
        ' Sets ShowSection on every entry. Because flags are indexed by section ID, this shows
        ' every section whatever the order.
        For RowIndex As Integer = 0 To Graphic.SectionOrdering.Count - 1
            Graphic.SectionOrdering(RowIndex).ShowSection = True
        Next RowIndex
        UpdateCanvas()
        UpdateDialog(False)
    End Sub

    Private Sub NextButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextButton.Click
        ' Toggles "NextSection" mode by the button text. It overwrites CurrentMode, which the
        ' combine button also uses.
        If NextButton.Text = "Order Sections" Then
            CurrentMode = "NextSection"
            NextButton.Text = "Stop Ordering"
        Else
            NextButton.Text = "Order Sections"
            CurrentMode = ""
        End If
    End Sub

    ''' <summary>
    ''' Steps the angle up by 1, applying it each time, until the canvas reports a solution for
    ''' Graphic. For example, starting at 45 it tries 46, 47 and so on. Val reads non-numeric text
    ''' as 0.
    ''' </summary>
    Private Sub AngleSolveButton_Click(sender As Object, e As EventArgs) Handles AngleSolveButton.Click
        Dim IterationCount As Integer = 0

        While Not MyNewCurrentDocument.MyCanvasControl.IsASolutionFound(Graphic)
            AngleTextBox.Text = Val(AngleTextBox.Text) + 1
            UpdateEverything()
            IterationCount += 1
            ' The prompt appears once the count passes 20. Yes resets the count and keeps
            ' searching; No stops, keeping the last angle tried.
            If IterationCount > 20 Then
                Select Case MsgBox("No solution was found in twenty tries. Do you want to continue searching?", MsgBoxStyle.YesNo)
                    Case MsgBoxResult.Yes
                        IterationCount = 0
                    Case MsgBoxResult.No
                        Exit While
                    Case Else
                End Select
            End If

        End While

    End Sub

    Private Sub UnselectAllButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnselectAllButton.Click
        For RowIndex As Integer = 0 To Graphic.SectionOrdering.Count - 1
            Graphic.SectionOrdering(RowIndex).ShowSection = False
        Next RowIndex
        UpdateCanvas()

        UpdateDialog(False)
    End Sub

    ''' <summary>
    ''' Redraws the canvas objects whenever the dialog moves or is resized; any error from the
    ''' redraw is ignored.
    ''' </summary>
    Private Sub Me_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        Try
            MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
        Catch ex As Exception

        End Try

    End Sub

    Private Sub Me_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
        Catch ex As Exception

        End Try

    End Sub

End Class
End Namespace
