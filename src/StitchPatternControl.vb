Imports System.IO

Namespace QuadaFen
Public Class StitchPatternControl
    ''' <summary>
    ''' Stays False until UpdateDialog runs to its end, so the first call always rebuilds the
    ''' thumbnail grid even when the cached images already match the files on disk.
    ''' </summary>
    Public LoadedDialog As Boolean
    ''' <summary>
    ''' Holds the full path of the last pattern clicked in the grid, taken from the cached name list
    ''' rather than from any text box.
    ''' </summary>
    Public FileNameTextBox As String

    ''' <summary>
    ''' Syncs the thumbnail grid with the .stipat files in the shared StitchPatterns folder,
    ''' rendering and caching a thumbnail for each file that has none in AppSettings.
    ''' </summary>
    Sub UpdateDialog()
        Try
            Dim MyFiles As FileInfo()

            Dim MyDirectoryInfo As DirectoryInfo
            MyDirectoryInfo = My.Computer.FileSystem.GetDirectoryInfo(CommonApplicationDataFolderLocation & "\StitchPatterns\")
            Dim MyImage As Bitmap
            Dim FileGraphic As New GraphicOject
            Dim ImageCount As Integer = 0
            Dim ItemCount As Integer = 0
            Dim FoundAt As Integer = 0
            Dim NeedToUpdate As Boolean = False
            Dim NeedToUpdateFromFiles As Boolean = False

            ' The first pass only checks whether the cache still lines up with the folder: the Nth
            ' .stipat file must carry the same full path as cached name N.
            MyFiles = MyDirectoryInfo.GetFiles()
            For FileCount = 0 To MyFiles.Count - 1
                If MyFiles(FileCount).Extension = ".stipat" Then
                    Try
                        ' If the file has no cached name at this index, the lookup throws and the
                        ' Catch below also clears both lists. For example, a third file with only
                        ' two cached names clears the cache.
                        If MyFiles(FileCount).FullName <> AppSettings.StitchPatternImageName(ItemCount) Then
                            AppSettings.StitchPatternImage.Clear()
                            AppSettings.StitchPatternImageName.Clear()
                            NeedToUpdateFromFiles = True
                        End If
                    Catch ex As Exception
                        AppSettings.StitchPatternImage.Clear()
                        AppSettings.StitchPatternImageName.Clear()
                        NeedToUpdateFromFiles = True
                    End Try
                    ItemCount += 1
                End If
            Next


            ' A rebuild happens when the file count differs from the cache, when any name was out
            ' of order, or when the dialog has not yet loaded.
            If ItemCount <> AppSettings.StitchPatternImageName.Count Or NeedToUpdateFromFiles = True Or LoadedDialog = False Then
                For FileCount = 0 To MyFiles.Count - 1
                    If MyFiles(FileCount).Extension = ".stipat" Then
                        ' GetImage resets MyImage to Nothing and fills it only on a cache hit, so
                        ' Nothing below means this file still needs a thumbnail.
                        GetImage(MyFiles(FileCount).FullName, MyImage, FoundAt)
                        Label1.Text = "Rebuilding " & CStr(ImageCount + 1) & " of " & CStr(ItemCount) & " please wait."
                        ' Yields to the message loop so the progress label repaints during a long
                        ' rebuild.
                        GC.Collect()
                        Application.DoEvents()

                        NeedToUpdate = True

                        If IsNothing(MyImage) Then
                            FileGraphic = New GraphicOject
                            FileGraphic.InitializeNonSerialiableComponents()
                            FileGraphic.SetToDefaults()
                            FileGraphic.AddStitchesToLines = False
                            FileGraphic.LetteringText = MyFiles(FileCount).Name
                            FileGraphic.StitchPatternFilename = MyFiles(FileCount).FullName

                            Dim FS As System.IO.FileStream
                            FS = New System.IO.FileStream(FileGraphic.StitchPatternFilename, IO.FileMode.Open, IO.FileAccess.Read)
                            Try
                                Dim MyBinaryFormatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter With {.Binder = New StoredTypesBinder}
                                ' Each pattern file holds one serialized List(Of PointF) of stitch
                                ' points.
                                FileGraphic.StichObjectPoints = CType(MyBinaryFormatter.Deserialize(FS), List(Of PointF))
                            Finally
                                ' Closed in Finally so the file is released even if deserializing
                                ' fails.
                                FS.Close()
                            End Try

                            'make sure it was saved with the First point at point to at position 0,0 rotated right.
                            If FileGraphic.StichObjectPoints.Count = 0 Then
                                ' An empty pattern gets no thumbnail and no grid row.
                                NeedToUpdate = False
                            ElseIf FileGraphic.StichObjectPoints.Item(0).X < FileGraphic.StichObjectPoints.Item(FileGraphic.StichObjectPoints.Count - 1).X Then
                                'get the size of the StitchPatternGraphic
                                Dim MyPath As New Drawing2D.GraphicsPath

                                ' Builds line segments between consecutive points only to measure
                                ' the pattern; a single point adds no segments.
                                For X1 = 0 To FileGraphic.StichObjectPoints.Count - 2
                                    MyPath.AddLine((FileGraphic.StichObjectPoints(X1)), (FileGraphic.StichObjectPoints(X1 + 1)))
                                Next

                                Dim MyBounds As Drawing.RectangleF = MyPath.GetBounds()

                                ' The preview path is a diagonal from (0,0) whose side is the
                                ' larger of the bounds, never less than 200. For bounds of 300 by
                                ' 150 the end point is (300,-300); for 50 by 80 it is (200,-200).
                                If MyBounds.Width > 200.0! Or MyBounds.Height > 200.0! Then
                                    FileGraphic.PathPoints.Add(New PointF(0, 0))
                                    FileGraphic.PointTypes.Add("EndPoint")
                                    FileGraphic.NodeSnaps.Add(New NodeSnapsClass)
                                    If MyBounds.Width > MyBounds.Height Then
                                        FileGraphic.PathPoints.Add(New PointF(MyBounds.Width, -MyBounds.Width))
                                        FileGraphic.PointTypes.Add("EndPoint")
                                        FileGraphic.NodeSnaps.Add(New NodeSnapsClass)
                                    Else
                                        FileGraphic.PathPoints.Add(New PointF(MyBounds.Height, -MyBounds.Height))
                                        FileGraphic.PointTypes.Add("EndPoint")
                                        FileGraphic.NodeSnaps.Add(New NodeSnapsClass)
                                    End If
                                Else
                                    FileGraphic.PathPoints.Add(New PointF(0, 0))
                                    FileGraphic.PointTypes.Add("EndPoint")
                                    FileGraphic.NodeSnaps.Add(New NodeSnapsClass)
                                    FileGraphic.PathPoints.Add(New PointF(200, -200))
                                    FileGraphic.PointTypes.Add("EndPoint")
                                    FileGraphic.NodeSnaps.Add(New NodeSnapsClass)
                                End If

                                FileGraphic.TypeOfStichLine = "StitchPattern"
                                FileGraphic.Color = getColorFromIndex(12)

                                FileGraphic.PathNeedsUpdate = True
                                FileGraphic.StichesNeedUpdate = True
                                MyImage = New Bitmap(1, 1)
                                ' Builds the path geometry on the canvas first, then renders it
                                ' into MyImage for the thumbnail.
                                CanvasControl1.DrawPathAlreadyCreated(FileGraphic, Nothing, Nothing, False, Nothing)
                                CanvasControl1.DrawPhotoRealisticPath(FileGraphic, MyImage, True)

                                ' Adds the image to the cache, so the GetImage call below finds it
                                ' and yields its index in FoundAt.
                                SaveImage(MyFiles(FileCount).FullName, CopyBySerialization(MyImage))
                            Else
                                ' A non-empty pattern whose first X is not less than its last X is
                                ' deleted from disk and skipped.
                                File.Delete(MyFiles(FileCount).FullName)
                                NeedToUpdate = False
                            End If
                        End If

                        If NeedToUpdate = True Then
                            GetImage(MyFiles(FileCount).FullName, MyImage, FoundAt)
                            ' Grows the grid by one row for each image shown; the row written is
                            ' FoundAt, the image's index in the cache.
                            CustomFileThumbnailGrid.RowCount = ImageCount + 1
                            Dim MyStrings() As String
                            ' Keeps only the file name by taking the text after the last
                            ' backslash.
                            MyStrings = Split(MyFiles(FileCount).FullName, "\")
                            CustomFileThumbnailGrid.Item(0, FoundAt).Value = MyStrings.Last
                            CustomFileThumbnailGrid.Item(1, FoundAt).Value = (CopyBySerialization(MyImage))
                            ImageCount += 1
                        End If
                    End If
                Next
            End If

            Label1.Text = ""

            ' Later calls now rebuild only when the first pass finds the cache out of step.
            LoadedDialog = True
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Searches the cache linearly by full path and returns a copy of the first match. FoundAt is
    ''' left unchanged when no name matches.
    ''' </summary>
    Private Sub GetImage(ByVal FileName As String, ByRef MyImage As Bitmap, ByRef FoundAt As Integer)
        MyImage = Nothing

        For X1 = 0 To AppSettings.StitchPatternImage.Count - 1
            If FileName = AppSettings.StitchPatternImageName(X1) Then
                MyImage = CopyBySerialization(AppSettings.StitchPatternImage(X1))
                FoundAt = X1
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Appends to both parallel lists together, so an image and its name share the same index.
    ''' </summary>
    Private Sub SaveImage(ByVal FileName As String, ByVal MyImage As Bitmap)
        AppSettings.StitchPatternImage.Add(CopyBySerialization(MyImage))
        AppSettings.StitchPatternImageName.Add(FileName)
    End Sub

    ''' <summary>
    ''' Applies a pattern file to every selected graphic on the current document's canvas, then
    ''' refreshes the 3D view.
    ''' </summary>
    Sub UpdateDesign(ByVal Filename As String)

        Try
            Dim Count As Integer
            Dim MyGraphic As GraphicOject
            Dim SelectedCount As Integer = -1
            For Count = 0 To StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Count - 1
                MyGraphic = StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Item(Count)
                If MyGraphic.Selected = True Then
                    SelectedCount = Count
                    MyGraphic.StitchPatternFilename = Filename
                    ' Switches the graphic's stitch type before its points are loaded from the
                    ' file.
                    StartUp.MyNewCurrentDocument.UpdateStitchType(MyGraphic, "StitchPattern")
                    Dim FS As System.IO.FileStream
                    FS = New System.IO.FileStream(MyGraphic.StitchPatternFilename, IO.FileMode.Open, IO.FileAccess.Read)
                    Try
                        Dim MyBinaryFormatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter With {.Binder = New StoredTypesBinder}
                        MyGraphic.StichObjectPoints = CType(MyBinaryFormatter.Deserialize(FS), List(Of PointF))
                    Finally
                        FS.Close()
                    End Try
                    ' An empty pattern leaves the whole method, so the 3D view is not refreshed
                    ' and no selection is restored.
                    If MyGraphic.StichObjectPoints.Count = 0 Then Exit Sub

                    MyGraphic.PathNeedsUpdate = True
                    MyGraphic.StichesNeedUpdate = True
                    StartUp.MyNewCurrentDocument.MyCanvasControl.DrawPathAlreadyCreated(MyGraphic, Nothing, Nothing, False, Nothing)
                End If
            Next
            StartUp.MyTopForm.SetAndDraw3DView()

            ' Polls every 500 ms and blocks until the 3D movie thread is no longer running.
            While StartUp.MyTopForm.Play3DViewMovieThread.ThreadState = System.Threading.ThreadState.Running
                System.Threading.Thread.Sleep(500)
            End While

            ' SelectedCount holds the index of the last selected graphic seen in the loop, and
            ' only that one is marked selected again.
            If SelectedCount >= 0 Then
                MyGraphic = StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Item(SelectedCount)
                MyGraphic.Selected = True
            End If
        Catch ex As Exception
        End Try

    End Sub

    Private Sub CustomFileThumbnailGrid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles CustomFileThumbnailGrid.CellContentClick
        ' Header cells report a row index of -1.
        If e.RowIndex < 0 Then Exit Sub
        ' Grid rows were filled at cache indices, so the row index reads the matching full path
        ' from the cached name list.
        FileNameTextBox = AppSettings.StitchPatternImageName(e.RowIndex)
        UpdateDesign(FileNameTextBox)
        ' Repaints the control after the design has been updated.
        Me.Invalidate()
    End Sub

End Class
End Namespace
