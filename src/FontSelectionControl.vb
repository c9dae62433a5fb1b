Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.IO

Namespace QuadaFen
''' <summary>
''' Thumbnails of lettering files are cached in two parallel lists in StartUp.AppSettings, with
''' LetteringImageName holding full paths and LetteringImage holding images at the same positions;
''' UpdateDialog checks and fills them, GetImage reads them, SaveImage appends to them, and the grid
''' click reads a name by row.
''' </summary>
Public Class FontSelectionControl
    ''' <summary>
    ''' Set True only after UpdateDialog completes a full pass; while it is False, the next call
    ''' rebuilds the grid even when the cache matches the folder.
    ''' </summary>
    Public LoadedDialog As Boolean
    ''' <summary>
    ''' Holds the full path of the lettering file last clicked in the grid.
    ''' </summary>
    Public FileNameTextBox As String

    ''' <summary>
    ''' Scans the Lettering folder under the common application data location for .ewlet files,
    ''' keeps the cache in step with them, renders any missing thumbnails and lists them in the
    ''' grid.
    ''' </summary>
    Public Sub UpdateDialog()

        Try

            Dim MyDirectory = My.Computer.FileSystem.GetDirectoryInfo(CommonApplicationDataFolderLocation & "\Lettering\")
            Dim MyGraphicOject As New GraphicOject
            Dim MyIndex As Integer = 0
            Dim GoodImageFound As Integer = 0
            Dim LastName As Integer = 0
            Dim MadeImage As Boolean = False
            Dim RebuildAll As Boolean = False
            Dim MyFiles = MyDirectory.GetFiles
            ' Each .ewlet file must match the cached name at the same position, in folder order; a
            ' mismatch, or an index past the end of the list (which throws and is caught), clears
            ' both lists. For example, three files with two cached names fail on the third lookup,
            ' and every thumbnail is rendered again.
            For MyIndex1 = 0 To MyFiles.Count - 1
                If MyFiles(MyIndex1).Extension = ".ewlet" Then
                    'Check file name
                    Try
                        If MyFiles(MyIndex1).FullName <> StartUp.AppSettings.LetteringImageName.Item(LastName) Then
                            RebuildAll = True
                            StartUp.AppSettings.LetteringImage.Clear()
                            StartUp.AppSettings.LetteringImageName.Clear()
                        End If
                    Catch ex As Exception
                        RebuildAll = True
                        StartUp.AppSettings.LetteringImage.Clear()
                        StartUp.AppSettings.LetteringImageName.Clear()
                    End Try
                    ' Ends as the count of .ewlet files and serves as the total in the progress
                    ' label.
                    LastName = LastName + 1
                End If
            Next

            ' Work is done only when the file count differs from the cache size or the dialog has
            ' not yet been filled; after a clear, a count of 0 against 3 files forces a rebuild.
            If LastName <> StartUp.AppSettings.LetteringImageName.Count Or Not LoadedDialog Then

                ' Also covers a cache longer than the file list, such as a file removed from the
                ' end, which the comparison loop cannot catch because it checks only positions
                ' that exist in the folder.
                If LastName <> StartUp.AppSettings.LetteringImageName.Count Or RebuildAll Then
                    'Rebuild file name list incase things have changed
                    StartUp.AppSettings.LetteringImage.Clear()
                    StartUp.AppSettings.LetteringImageName.Clear()
                End If

                For MyIndex2 = 0 To MyFiles.Count - 1
                    If MyFiles(MyIndex2).Extension = ".ewlet" Then

                        Dim MyImage As Bitmap

                        ' On a cache hit this also sets GoodImageFound to the cache position,
                        ' which later picks the grid row; on a miss MyImage comes back Nothing.
                        GetImage(MyFiles(MyIndex2).FullName, MyImage, GoodImageFound)

                        Label1.Text = "Rebuilding " & CStr(MyIndex + 1) & " of " & CStr(LastName) & " please wait."
                        MadeImage = True
                        ' Lets the label repaint during a long rebuild.
                        Application.DoEvents()
                        ' On a cache miss, a temporary lettering object showing "AaBbCc" is built
                        ' from this file, rendered and appended to the cache; any failure clears
                        ' MadeImage, so no grid row is added for the file.
                        If IsNothing(MyImage) Then

                            Try

                                MyGraphicOject = New GraphicOject
                                MyGraphicOject.InitializeNonSerialiableComponents()
                                MyGraphicOject.SetToDefaults()
                                MyGraphicOject.AddStitchesToLines = False
                                MyGraphicOject.LetteringText = "AaBbCc"
                                MyGraphicOject.LetteringFilename = MyFiles(MyIndex2).FullName

                                ' AddLetterFile fills the lettering, then ChildGraphic is replaced
                                ' by the file's own deserialized graphics, each copied through
                                ' CopyClasses.CopyClass; StoredTypesBinder resolves the stored
                                ' types.
                                StartUp.MyNewCurrentDocument.AddLetterFile(MyGraphicOject, MyGraphicOject.LetteringText)

                                MyGraphicOject.ChildGraphic.Clear()
                                Dim NewGraphics As New List(Of GraphicOject)

                                Using FileStream As New System.IO.FileStream(MyGraphicOject.LetteringFilename, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                                    Dim BinFormatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter With {.Binder = New StoredTypesBinder}
                                    NewGraphics = BinFormatter.Deserialize(FileStream)
                                    For Each MyObject In NewGraphics
                                        MyGraphicOject.ChildGraphic.Add(CopyClasses.CopyClass(MyObject))
                                    Next
                                End Using
                                ' The points (0,0) and (200,0) form the baseline the text is laid
                                ' along; PointTypes and NodeSnaps each get one entry per point, so
                                ' the three lists stay the same length.
                                MyGraphicOject.PathPoints.Add(New PointF(0, 0))
                                MyGraphicOject.PointTypes.Add("EndPoint")
                                MyGraphicOject.NodeSnaps.Add(New NodeSnapsClass)
                                MyGraphicOject.PathPoints.Add(New PointF(200, 0))
                                MyGraphicOject.PointTypes.Add("EndPoint")
                                MyGraphicOject.NodeSnaps.Add(New NodeSnapsClass)
                                MyGraphicOject.TypeOfStichLine = "Lettering"
                                MyGraphicOject.Color = Misc.getColorFromIndex(12)
                                MyGraphicOject.PathNeedsUpdate = True
                                MyGraphicOject.StichesNeedUpdate = True
                                MyGraphicOject.FitToLine = False
                                MyGraphicOject.CanScaleLetters = False
                                MyGraphicOject.LetteringScale = 1.0
                                MyGraphicOject.IsApplique = False
                                MyGraphicOject.OnlyScaleLettersUp = False
                                ' The path is laid out by DrawPathAlreadyCreated before
                                ' DrawPhotoRealisticPath renders into MyImage, which starts as a
                                ' 1x1 bitmap.
                                MyImage = New Bitmap(1, 1)
                                CanvasControl1.DrawPathAlreadyCreated(MyGraphicOject, Nothing, Nothing, False, Nothing)

                                CanvasControl1.DrawPhotoRealisticPath(MyGraphicOject, MyImage, False)

                                SaveImage(MyFiles(MyIndex2).FullName, CType(CopyClasses.CopyBySerialization(MyImage), Bitmap))
                            Catch ex As Exception

                                MadeImage = False

                            End Try

                        End If

                        ' MadeImage is set True before the miss branch, so it stays True for cache
                        ' hits and is False only when rendering failed.
                        If MadeImage Then

                            ' Reads the image back from the cache, so the grid shows the cached
                            ' copy and GoodImageFound holds its cache position.
                            GetImage(MyFiles(MyIndex2).FullName, MyImage, GoodImageFound)

                            ' The grid grows by one row per shown file, while the row written is
                            ' chosen by cache position, which keeps row numbers aligned with
                            ' LetteringImageName for the click handler.
                            CustomFileThumbnailGrid.RowCount = MyIndex + 1
                            Dim SplitName() As String = Split(MyFiles(MyIndex2).FullName, "\")
                            CustomFileThumbnailGrid.Item(0, GoodImageFound).Value = SplitName.Last
                            CustomFileThumbnailGrid.Item(1, GoodImageFound).Value = CopyClasses.CopyBySerialization(MyImage)

                            MyIndex = MyIndex + 1
                        End If

                    End If
                Next
                Label1.Text = ""
                LoadedDialog = True
            End If
        Catch ex As Exception
            ' After an error the grid is left as it is; if the error came before the end of the
            ' pass, LoadedDialog stays False, so the next call tries again.
            Label1.Text = ""
        End Try

    End Sub


    ''' <summary>
    ''' Searches the name list linearly; on a match it returns a serialized copy of the cached image
    ''' and sets FoundAt to its index, and on no match MyImage is Nothing and FoundAt is unchanged.
    ''' </summary>
    Private Sub GetImage(ByVal FileName As String, ByRef MyImage As Bitmap, ByRef FoundAt As Integer)
        MyImage = Nothing
        For GetNo = 0 To StartUp.AppSettings.LetteringImage.Count - 1
            If FileName = StartUp.AppSettings.LetteringImageName.Item(GetNo) Then
                MyImage = CType(CopyClasses.CopyBySerialization(StartUp.AppSettings.LetteringImage.Item(GetNo)), Bitmap)
                FoundAt = GetNo
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Appends to both lists together so their positions stay aligned.
    ''' </summary>
    Private Sub SaveImage(ByVal FileName As String, ByVal MyImage As Bitmap)
        StartUp.AppSettings.LetteringImage.Add((CType(CopyClasses.CopyBySerialization(MyImage), Image)))
        StartUp.AppSettings.LetteringImageName.Add(FileName)
    End Sub

    Private Sub CustomFileThumbnailGrid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles CustomFileThumbnailGrid.CellContentClick
        ' Header clicks have RowIndex -1 and are ignored; other rows index the cached name list
        ' directly.
        If e.RowIndex < 0 Then Exit Sub
        FileNameTextBox = StartUp.AppSettings.LetteringImageName.Item(e.RowIndex)
        Me.Invalidate()
    End Sub

End Class
End Namespace
