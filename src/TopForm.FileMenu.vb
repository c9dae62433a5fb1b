Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

Namespace QuadaFen
Partial Public Class TopForm
    Inherits Form

    Private Sub ShowNewForm(ByVal sender As Object, ByVal e As EventArgs) Handles NewWindowMenu.Click, NewButton.Click, NewMenu.Click
        CreateNewDocument()
        ' A new blank document gets an undo baseline and is marked "Saved". It then starts in the
        ' same state as a freshly opened file.
        MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
        MyNewCurrentDocument.DocumentStatus = "Saved"
    End Sub
    ''' <summary>Create new document</summary>
    Public Sub CreateNewDocument()
        ' The flag is raised for the whole time the child form is being created, shown and given
        ' its splitter positions, and it is lowered just before the first draw.
        CreatingDocument = True
        'Activate a New child form
        Dim ChildForm As New MyDocument
        'Make it a child of this MDI form before showing it.
        ChildForm.MdiParent = Me
        ' The counter is only ever incremented here, so the first document is titled "Document 1".
        ' Numbers are not reused after a window closes. A title with no backslash is what later
        ' makes SaveCurrentDocument fall back to the Save As dialog.
        m_ChildFormNumber += 1
        ChildForm.Text = "Document " & m_ChildFormNumber
        ChildForm.Show()
        MyNewCurrentDocument = ChildForm
        MyNewCurrentDocument.WindowState = FormWindowState.Maximized
        ' The splitter positions come from the saved defaults and are applied after the form is
        ' shown and maximized. Every new or opened document therefore starts with the same layout.
        MyNewCurrentDocument.SplitContainer1.SplitterDistance = AppSettings.Defaults.Splitter1Distace
        MyNewCurrentDocument.SplitContainer2.SplitterDistance = AppSettings.Defaults.Splitter2Distace
        CreatingDocument = False
        ' The canvas is drawn once here, so an empty new document is visible before any file
        ' content is loaded into it.
        MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
    End Sub
    Private Sub OpenFile(ByVal sender As Object, ByVal e As EventArgs) Handles OpenMenuItem.Click, OpenToolStripMenuItem.Click
        ' Option 0 is the general dialog, which lists every document and pattern type.
        OpenOptions(0)
    End Sub
    ''' <summary>Open a file with certain options</summary>
    Public Sub OpenOptions(ByVal Options As Integer)
        Dim OpenFileDialog As New OpenFileDialog
        ' Options 0 to 4 each choose a title, filter and start folder. Any other value shows the
        ' dialog with none of these set.
        Select Case Options
            Case 0
                OpenFileDialog.Title = "Open stich files"
                ' Only engineering mode adds the lettering (*.ewlet) filter. Otherwise the list is
                ' the same as in normal mode.
                If EngineeringMode = True Then
                    OpenFileDialog.Filter = "Stich files (*.stich)|*.stich|Edge Pattern  files (*.edgpat)|*.edgpat|Fill gradient files (*.filgrd)|*.filgrd|Fill Pattern files (*.filpat)|*.filpat|Stitch Pattern files (*.stipat)|*.stipat|Lettering files (*.ewlet)|*.ewlet"
                Else
                    OpenFileDialog.Filter = "Stich files (*.stich)|*.stich|Edge Pattern  files (*.edgpat)|*.edgpat|Fill gradient files (*.filgrd)|*.filgrd|Fill Pattern files (*.filpat)|*.filpat|Stitch Pattern files (*.stipat)|*.stipat"
                End If
                OpenFileDialog.InitialDirectory = AppSettings.Defaults.CurrentDirectory
            Case 1
                OpenFileDialog.Title = "Open edge pattern files"
                OpenFileDialog.Filter = "Edge Pattern  files (*.edgpat)|*.edgpat"
                ' Edge patterns share the FillPatterns folder under the common application data
                ' location with fill gradients and fill patterns. Only stitch patterns use their
                ' own folder.
                OpenFileDialog.InitialDirectory = CommonApplicationDataFolderLocation & "\FillPatterns"
            Case 2
                OpenFileDialog.Title = "Open fill gradient files"
                OpenFileDialog.Filter = "Fill gradient files (*.filgrd)|*.filgrd"
                OpenFileDialog.InitialDirectory = CommonApplicationDataFolderLocation & "\FillPatterns"
            Case 3
                OpenFileDialog.Title = "Open fill pattern files"
                OpenFileDialog.Filter = "Fill Pattern files (*.filpat)|*.filpat"
                OpenFileDialog.InitialDirectory = CommonApplicationDataFolderLocation & "\FillPatterns"
            Case 4
                OpenFileDialog.Title = "Open stitch pattern files"
                OpenFileDialog.Filter = "Stitch Pattern files (*.stipat)|*.stipat"
                OpenFileDialog.InitialDirectory = CommonApplicationDataFolderLocation & "\StitchPatterns"
        End Select
        ' Any exception from the dialog or from loading the file is shown in a message box. A
        ' failure that happens after CreateNewDocument has run leaves that new child window open.
        Try
            If OpenFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                OpenFile(OpenFileDialog.FileName)
            End If
        Catch ex As Exception
            MessageBox.Show("Exception:" & ex.ToString, "Load error:")
        End Try
    End Sub
    ''' <summary>Open a file at the filename</summary>
    Public Sub OpenFile(ByVal FileName As String)
        ' An empty file name does nothing at all. No window is created and the current directory
        ' is left unchanged.
        If FileName <> "" Then
            ' A file path is read as directory info, so Parent is the folder that holds the file.
            ' For example, D:\Work\rose.stich stores D:\Work as the next dialog start folder.
            Dim DirectInfo As DirectoryInfo = My.Computer.FileSystem.GetDirectoryInfo(FileName)
            AppSettings.Defaults.CurrentDirectory = DirectInfo.Parent.FullName
            CreateNewDocument()
            'Open file
            If InStr(FileName, ".stipat") Then
                Using FileStreamer As New FileStream(FileName, FileMode.Open, FileAccess.Read)
                    Dim MyBinaryFormatter As New BinaryFormatter With {.Binder = New StoredTypesBinder}
                    ' A stitch pattern file holds only a list of path points. A fresh graphic
                    ' object is therefore created, added as the last object and given those
                    ' points.
                    MyNewCurrentDocument.MyCanvasControl.CreateNewGraphObject()
                    MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Add(MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject)
                    MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.PathPoints = MyBinaryFormatter.Deserialize(FileStreamer)
                    ' Each loaded point gets one "EndPoint" type and one default node snap, so the
                    ' three per-point lists stay the same length. For example, 4 points give 4
                    ' types and 4 snaps.
                    For i As Integer = 0 To MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.PathPoints.Count - 1
                        MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.PointTypes.Add("EndPoint")
                        MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.NodeSnaps.Add(New NodeSnapsClass)
                    Next
                    MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.TypeOfStichLine = "AsDrawnSingle"
                End Using
            Else
                Using FileStreamer As New FileStream(FileName, FileMode.Open, FileAccess.Read)
                    Dim MyBinaryFormatter As New BinaryFormatter With {.Binder = New StoredTypesBinder}
                    ' Every other file type replaces the document's whole object list with the
                    ' deserialized list.
                    MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects = MyBinaryFormatter.Deserialize(FileStreamer)
                End Using
                'initialize not serializable lists
                For Each Graphic In MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects
                    ' Non-serialized members are rebuilt on three levels: top objects, their
                    ' children and the children's children. Deeper levels are not visited.
                    Graphic.InitializeNonSerialiableComponents()
                    ' A missing child list is replaced with an empty one, so the loops below and
                    ' the update loop after the If can iterate it.
                    If IsNothing(Graphic.ChildGraphic) Then
                        Graphic.ChildGraphic = New List(Of GraphicOject)
                    End If
                    For Each ChildGraphic In Graphic.ChildGraphic
                        ChildGraphic.InitializeNonSerialiableComponents()
                        For Each SubChildGraphic In ChildGraphic.ChildGraphic
                            SubChildGraphic.InitializeNonSerialiableComponents()
                        Next
                    Next
                    If Graphic.TypeOfStichLine = "Fill" Then

                        'for old file types initiaize hole property
                        For Each ChildGraphic In Graphic.ChildGraphic
                            ' In fill objects, a child with none of the section-start, underlay,
                            ' end-path, hole or added flags is marked as a hole.
                            If ChildGraphic.IsSectionStartPath = False And ChildGraphic.IsUnderlay = False And ChildGraphic.IsEndPath = False And ChildGraphic.IsHole = False And ChildGraphic.IsAdded = False Then
                                ChildGraphic.IsHole = True
                            End If
                        Next
                    End If
                    ' Defaults for newer members are added on the same three levels as the
                    ' initialization above.
                    AddMissingFileObjectsForNewFileTypes(Graphic)
                    For Each ChildGraphic In Graphic.ChildGraphic
                        AddMissingFileObjectsForNewFileTypes(ChildGraphic)
                        For Each SubChildGraphic In ChildGraphic.ChildGraphic
                            AddMissingFileObjectsForNewFileTypes(SubChildGraphic)
                        Next
                    Next
                Next
            End If
            ' The title becomes the full path. Its backslash is what lets SaveCurrentDocument save
            ' straight back to this file.
            MyNewCurrentDocument.Text = FileName
            ' Both load branches end here. Path and stitch recalculation is forced for the top
            ' objects and their direct children, but not for sub-children.
            For GraphicCounter = 0 To MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Count - 1
                'always update path when loading
                MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(GraphicCounter).PathNeedsUpdate = True
                MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(GraphicCounter).StichesNeedUpdate = True
                For Each ChildGraphic In MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(GraphicCounter).ChildGraphic
                    ChildGraphic.PathNeedsUpdate = True
                    ChildGraphic.StichesNeedUpdate = True
                Next
            Next
            ' The undo baseline is taken after all fixes, so undo cannot return to the raw
            ' deserialized state.
            MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
            MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
            MyNewCurrentDocument.DocumentStatus = "Saved"
            SelectingItems()
        End If
    End Sub
    ''' <summary>
    ''' Each missing (Nothing) member is given a default, and per-point and per-letter lists are
    ''' padded to the right length. Lists that are too long are never trimmed, because the padding
    ''' loops do not run when the start index is past the end.
    ''' </summary>
    Public Sub AddMissingFileObjectsForNewFileTypes(ByRef Graphic As GraphicOject)
        ' A missing section ordering also resets the fill order mode to "Auto".
        If IsNothing(Graphic.SectionOrdering) Then
            Graphic.SectionOrdering = New List(Of SectionOrderingClass)
            Graphic.EditFillOrder = "Auto"
        End If
        If IsNothing(Graphic.EditJumpStitches) Then
            Graphic.EditJumpStitches = "Auto"
        End If

        If IsNothing(Graphic.JumpAnchorPoints) Then
            Graphic.JumpAnchorPoints = New List(Of PointF)
        End If
        If IsNothing(Graphic.LetteringText) Then
            Graphic.LetteringText = ""
        End If
        If IsNothing(Graphic.LetterIsNotStitched) Then
            Graphic.LetterIsNotStitched = New List(Of Boolean)
        End If

        ' A missing multi-hoop list gets exactly one default entry, not an empty list.
        If IsNothing(Graphic.MultiHoop) Then
            Graphic.MultiHoop = New List(Of MultiHoopClass)
            Dim MultiHoop As New MultiHoopClass
            Graphic.MultiHoop.Add(MultiHoop)
        End If
        If IsNothing(Graphic.NodeSnaps) Then
            Dim NodeSnap As New NodeSnapsClass
            Graphic.NodeSnaps = New List(Of NodeSnapsClass)
        End If

        ' Node snaps are padded to one per path point. For example, 5 points and 3 snaps add 2
        ' default snaps.
        If Graphic.PathPoints.Count <> Graphic.NodeSnaps.Count Then
            For i = Graphic.NodeSnaps.Count To Graphic.PathPoints.Count - 1
                Graphic.NodeSnaps.Add(New NodeSnapsClass)
            Next
        End If

        If IsNothing(Graphic.TextSpacing) Then
            Graphic.TextSpacing = New List(Of Integer)
        End If
        ' LetteringText was already made non-null above, so Count is its character count. For
        ' "ABC" with an empty spacing list, three entries equal to TextSpacingValue are added.
        If Graphic.TextSpacing.Count <> Graphic.LetteringText.Count Then
            For i = Graphic.TextSpacing.Count To Graphic.LetteringText.Count - 1
                Graphic.TextSpacing.Add(Graphic.TextSpacingValue)
            Next
        End If
        If IsNothing(Graphic.TextYOffset) Then
            Graphic.TextYOffset = New List(Of Integer)
        End If
        ' Y offsets, rotations and both skews are padded the same way, one per character, with 0
        ' as the default.
        If Graphic.TextYOffset.Count <> Graphic.LetteringText.Count Then
            For i = Graphic.TextYOffset.Count To Graphic.LetteringText.Count - 1
                Graphic.TextYOffset.Add(0)
            Next
        End If
        If IsNothing(Graphic.TextRotation) Then
            Graphic.TextRotation = New List(Of Integer)
        End If
        If Graphic.TextRotation.Count <> Graphic.LetteringText.Count Then
            For i = Graphic.TextRotation.Count To Graphic.LetteringText.Count - 1
                Graphic.TextRotation.Add(0)
            Next
        End If
        If IsNothing(Graphic.TextSkewX) Then
            Graphic.TextSkewX = New List(Of Single)
        End If
        If Graphic.TextSkewX.Count <> Graphic.LetteringText.Count Then
            For i = Graphic.TextSkewX.Count To Graphic.LetteringText.Count - 1
                Graphic.TextSkewX.Add(0)
            Next
        End If
        If IsNothing(Graphic.TextSkewY) Then
            Graphic.TextSkewY = New List(Of Single)
        End If
        If Graphic.TextSkewY.Count <> Graphic.LetteringText.Count Then
            For i = Graphic.TextSkewY.Count To Graphic.LetteringText.Count - 1
                Graphic.TextSkewY.Add(0)
            Next
        End If
    End Sub
    ''' <summary>Open a file at the filename with some specifics</summary>
    Public Function Open(ByVal FileName As String, ByRef FillPattern As Boolean(,)) As Boolean
        ' Both Open overloads return False for an empty name or on any exception, and show no
        ' message.
        Open = False
        ' This is read as (FileName = "") = False, so the load only runs for a non-empty name.
        If FileName = "" = False Then
            Try
                'Open file
                Dim MyGraphicObjects As List(Of GraphicOject) = Nothing
                Using FileStreamer As New FileStream(FileName, FileMode.Open, FileAccess.Read)
                    Dim MyBinaryFormatter As New BinaryFormatter With {.Binder = New StoredTypesBinder}
                    MyGraphicObjects = MyBinaryFormatter.Deserialize(FileStreamer)
                End Using
                Dim SineCurve As GraphicOject = MyGraphicObjects(0)
                ' The grid size comes from the first object only, and the caller's array is
                ' replaced through ByRef. For example, ProgWidth 10 and ProgHeight 5 give indices
                ' 0 to 9 by 0 to 4.
                ReDim FillPattern(SineCurve.ProgWidth - 1, SineCurve.ProgHeight - 1)
                For GraphicCounter = 0 To MyGraphicObjects.Count - 1
                    SineCurve = MyGraphicObjects(GraphicCounter)
                    SineCurve.InitializeNonSerialiableComponents()
                    For PointCounter = 0 To SineCurve.StichObjectPoints.Count - 1
                        ' Each stitch point of every object marks its X,Y cell True. A point
                        ' outside the grid throws, and the Catch turns that into a False result.
                        FillPattern(SineCurve.StichObjectPoints(PointCounter).X, SineCurve.StichObjectPoints(PointCounter).Y) = True
                    Next
                Next
                Open = True
            Catch ex As Exception
                Open = False
            End Try
        End If
    End Function
    ''' <summary>Open a fill gradient file at the filename</summary>
    Public Function Open(ByVal FileName As String, ByRef FillGradient As GraphicOject) As Boolean
        Open = False
        If FileName = "" = False Then
            Try
                'Open file
                Dim MyGraphicObjects As List(Of GraphicOject) = Nothing
                Using FileStreamer As New FileStream(FileName, FileMode.Open, FileAccess.Read)
                    Dim MyBinaryFormatter As New BinaryFormatter With {.Binder = New StoredTypesBinder}
                    MyGraphicObjects = MyBinaryFormatter.Deserialize(FileStreamer)
                End Using
                ' Only the first object in the file becomes the gradient, copied through
                ' CopyClass. Any other objects in the file are ignored.
                FillGradient = CopyClass(MyGraphicObjects(0))
                FillGradient.InitializeNonSerialiableComponents()
                Open = True
            Catch ex As Exception
                Open = False
            End Try
        End If
    End Function
    ''' <summary>Save to the already existing filename, but if filename does not exists open saving dialog</summary>
    Private Sub SaveToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SaveToolStripMenuItem.Click, SaveToolMenuItem.Click
        SaveCurrentDocument()
    End Sub
    ''' <summary>Save to the already existing filename, but if filename does not exists open saving dialog</summary>
    Public Sub SaveCurrentDocument()
        Try
            ' A backslash in the title means it was set from a full path by OpenFile or Save. New
            ' documents ("Document N") go to the Save As dialog instead. Exceptions here are
            ' caught and discarded, while Save reports its own errors.
            If InStr(MyNewCurrentDocument.Text, "\") > 0 Then
                MyTopForm.Save(MyNewCurrentDocument.Text)
            Else
                MyTopForm.SaveAsOptions(0)
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>Open saving dialog</summary>
    Private Sub SaveAsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SaveAsToolStripMenuItem.Click
        SaveAsOptions(0)
    End Sub
    ''' <summary>Open saving dialog depending on the options</summary>
    Public Sub SaveAsOptions(ByVal Options As Integer)
        Dim SaveFileDialog As New SaveFileDialog
        Select Case Options
            Case 0
                SaveFileDialog.Title = "Save stich files"
                If EngineeringMode = True Then
                    SaveFileDialog.Filter = "Stich files (*.stich)|*.stich|Edge Pattern  files (*.edgpat)|*.edgpat|Fill gradient files (*.filgrd)|*.filgrd|Fill Pattern files (*.filpat)|*.filpat|Stitch Pattern files (*.stipat)|*.stipat|Lettering files (*.ewlet)|*.ewlet"
                Else
                    SaveFileDialog.Filter = "Stich files (*.stich)|*.stich|Edge Pattern  files (*.edgpat)|*.edgpat|Fill gradient files (*.filgrd)|*.filgrd|Fill Pattern files (*.filpat)|*.filpat|Stitch Pattern files (*.stipat)|*.stipat"
                End If
                SaveFileDialog.InitialDirectory = AppSettings.Defaults.CurrentDirectory
                ' The suggested name is the title without extension, so an unsaved document
                ' suggests "Document N".
                SaveFileDialog.FileName = Path.GetFileNameWithoutExtension(MyNewCurrentDocument.Text)
            Case 1
                SaveFileDialog.Title = "Save edge pattern files"
                SaveFileDialog.Filter = "Edge Pattern  files (*.edgpat)|*.edgpat"
                SaveFileDialog.InitialDirectory = CommonApplicationDataFolderLocation & "\FillPatterns"
                SaveFileDialog.FileName = Path.GetFileNameWithoutExtension(MyNewCurrentDocument.Text)
            Case 2
                SaveFileDialog.Title = "Save fill gradient files"
                SaveFileDialog.Filter = "Fill gradient files (*.filgrd)|*.filgrd"
                SaveFileDialog.InitialDirectory = CommonApplicationDataFolderLocation & "\FillPatterns"
                SaveFileDialog.FileName = Path.GetFileNameWithoutExtension(MyNewCurrentDocument.Text)
            Case 3
                SaveFileDialog.Title = "Save fill pattern files"
                SaveFileDialog.Filter = "Fill Pattern files (*.filpat)|*.filpat"
                SaveFileDialog.InitialDirectory = CommonApplicationDataFolderLocation & "\FillPatterns"
                SaveFileDialog.FileName = Path.GetFileNameWithoutExtension(MyNewCurrentDocument.Text)
            Case 4
                SaveFileDialog.Title = "Save stitch pattern files"
                SaveFileDialog.Filter = "Stitch Pattern files (*.stipat)|*.stipat"
                SaveFileDialog.InitialDirectory = CommonApplicationDataFolderLocation & "\StitchPatterns"
                SaveFileDialog.FileName = Path.GetFileNameWithoutExtension(MyNewCurrentDocument.Text)
        End Select
        Try
            If SaveFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' Only Save As updates the stored current directory. A direct save through
                ' SaveCurrentDocument leaves it unchanged.
                If SaveFileDialog.FileName <> "" Then
                    Dim DirectInfo As DirectoryInfo = My.Computer.FileSystem.GetDirectoryInfo(SaveFileDialog.FileName)
                    AppSettings.Defaults.CurrentDirectory = DirectInfo.Parent.FullName
                    Save(SaveFileDialog.FileName)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("Exception:" & ex.ToString, "Save error:")
        End Try
    End Sub
    ''' <summary>Save document at the filename</summary>
    Public Function Save(ByVal FileName As String) As Boolean
        Save = False
        Try
            ' The same substring test as in OpenFile. For stitch patterns, only the first object's
            ' path points are written, so any other objects are not stored. An empty object list
            ' throws and ends in the error message.
            If InStr(FileName, ".stipat") Then
                Dim MyBinaryFormatter As New BinaryFormatter
                Using FileStreamer As New FileStream(FileName, FileMode.Create, FileAccess.Write)
                    MyBinaryFormatter.Serialize(FileStreamer, MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(0).PathPoints)
                End Using
                MyNewCurrentDocument.Text = FileName
                MyNewCurrentDocument.DocumentStatus = "Saved"
                Save = True
            Else
                Dim MyBinaryFormatter As New BinaryFormatter
                Using FileStreamer As New FileStream(FileName, FileMode.Create, FileAccess.Write)
                    MyBinaryFormatter.Serialize(FileStreamer, MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects)
                End Using
                ' Both branches retitle the window with the saved path and mark it "Saved". The
                ' next plain save then goes straight to this file.
                MyNewCurrentDocument.Text = FileName
                MyNewCurrentDocument.DocumentStatus = "Saved"
                Save = True
            End If
        Catch ex As Exception
            MessageBox.Show("Exception:" & ex.ToString, "Save error:")
        End Try
    End Function
    ''' <summary>Exit program</summary>
    Private Sub ExitToolsStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub
    ''' <summary>Cut graphics</summary>
    Private Sub CutToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CutMenu.Click
        Try
            ' The selection is refreshed first, then the cut list is cleared, so a cut replaces
            ' whatever an earlier cut or copy held.
            SelectingItems()
            MyCutCopyPasteGraphic.Clear()
            ' Walking backwards lets RemoveAt leave unvisited indices unchanged. For example, with
            ' items 1 and 2 selected out of 3, item 2 is removed first, then item 1. As a result,
            ' the cut list holds the objects in reverse document order.
            For GraphicCounter = MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Count - 1 To 0 Step -1
                If MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(GraphicCounter).Selected = True Then
                    MyCutCopyPasteGraphic.Add(MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(GraphicCounter))
                    MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.RemoveAt(GraphicCounter)
                    PasteOffset = 0
                End If
            Next
            ' The undo buffer is updated once, after all removals, so the whole cut is a single
            ' undo step. Exceptions are silently ignored.
            MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>Copy graphics</summary>
    Private Sub CopyToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CopyMenu.Click
        ' Copying is handled by CopyGraphics.
        CopyGraphics()
    End Sub
End Class
End Namespace
