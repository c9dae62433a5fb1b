' Lets the user choose a fill pattern file, either by browsing or by clicking a thumbnail in a
' grid, and applies the choice to the first selected object of the current document. When the form
' is shown, UpdateDialog compares the .filpat files in the FillPatterns folder with the names
' cached in AppSettings. It rebuilds the cached thumbnails and the grid when they differ or when
' this instance has not yet loaded. AppSettings.FillPatternImage and FillPatternImageName act as
' parallel lists: SaveImage appends to both and GetImage searches them by name. On close, the
' window position and the chosen file name are handed back to MyTopForm and the document canvas.
Imports System.IO

Namespace QuadaFen
Public Class VisualFileSelectionForm
    ''' <summary>
    ''' Becomes True after a full rebuild pass. A new instance starts False, so its first
    ''' UpdateDialog call always rebuilds, even when the cache already matches the folder.
    ''' </summary>
    Dim LoadedDialog As Boolean = False

    Private Sub VisualFileSelectionForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The position is restored from MyTopForm here and saved back there by the Closed handler.
        Left = MyTopForm.EditPatternPointsDialogLeft
        Top = MyTopForm.EditPatternPointsDialogTop
    End Sub

    Private Sub BrowseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrowseButton.Click
        Using MyDialog As New OpenFileDialog
            MyDialog.Title = "Open fill pattern files"

            MyDialog.Filter = "Fill Pattern files (*.filpat)|*.filpat"
            ' This is the same folder that UpdateDialog scans for thumbnails.
            MyDialog.InitialDirectory = CommonApplicationDataFolderLocation & "\FillPatterns"
            If MyDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                FileNameTextBox.Text = MyDialog.FileName
                ' Applying the file at once lets the 3D view show the pattern before the form
                ' closes.
                UpdateDesign(FileNameTextBox.Text)
            End If
        End Using
    End Sub

    Private Sub UpdateDialog()
        Try
            ' A missing folder or other failure here is caught by the outer Catch, which clears
            ' the progress label and shows the message.
            Dim MyDirectory As IO.DirectoryInfo = My.Computer.FileSystem.GetDirectoryInfo(CommonApplicationDataFolderLocation & "\FillPatterns" & "\")
            Dim MyFiles() As IO.FileInfo
            Dim MyImage As Bitmap
            Dim MyGraphicObject As New GraphicOject
            Dim CurrentRowNumber As Integer = 0
            Dim FoundAt As Integer = 0
            Dim CurrentFileNameIndex As Integer = 0
            Dim DoneAimation As Boolean = False
            Dim DirectoryChanged As Boolean = False
            MyFiles = MyDirectory.GetFiles
            ' The first pass compares each .filpat file, in directory order, with the cached name
            ' at the same position. Indexing past the end of the cache throws, and the Catch
            ' treats that as a mismatch. For example, with three files and two cached names that
            ' match the first two, the third lookup throws, so both lists are cleared.
            For Each MyFileInfo In MyFiles
                If MyFileInfo.Extension = ".filpat" Then
                    Try
                        If MyFileInfo.FullName <> AppSettings.FillPatternImageName(CurrentFileNameIndex) Then
                            AppSettings.FillPatternImage.Clear()
                            AppSettings.FillPatternImageName.Clear()
                            DirectoryChanged = True
                        End If
                    Catch ex As Exception
                        AppSettings.FillPatternImage.Clear()
                        AppSettings.FillPatternImageName.Clear()
                        DirectoryChanged = True
                    End Try
                    CurrentFileNameIndex += 1
                End If
            Next
            ' The count check also catches cached names beyond the last file. For example, two
            ' matching files against three cached names triggers a rebuild without any exception.
            If CurrentFileNameIndex <> AppSettings.FillPatternImageName.Count Or DirectoryChanged Or LoadedDialog = False Then
                For Each MyFileInfo In MyFiles
                    If MyFileInfo.Extension = ".filpat" Then
                        ' GetImage sets MyImage to Nothing when the name is not cached and then
                        ' leaves FoundAt at its previous value.
                        GetImage(MyFileInfo.FullName, MyImage, FoundAt)
                        ' CurrentFileNameIndex now holds the total number of .filpat files from
                        ' the first pass. DoEvents lets the label repaint during this long loop.
                        Label1.Text = "Rebuilding " & CStr(CurrentRowNumber + 1) & " of " & CStr(CurrentFileNameIndex) & " please wait."
                        GC.Collect()
                        Application.DoEvents()
                        DoneAimation = True
                        ' With no cached thumbnail, one is rendered from a 200 by 200 square of
                        ' four end points using a fill stitch with this file as its pattern. The
                        ' result is appended to the cache through SaveImage.
                        If IsNothing(MyImage) Then
                            Try
                                MyGraphicObject = New GraphicOject
                                MyGraphicObject.InitializeNonSerialiableComponents()
                                MyGraphicObject.SetToDefaults()
                                MyGraphicObject.AddStitchesToLines = True
                                MyGraphicObject.LetteringText = MyFileInfo.Name
                                MyGraphicObject.Filename = MyFileInfo.FullName
                                MyGraphicObject.PathPoints.Add(New PointF(0, 0))
                                MyGraphicObject.PointTypes.Add("EndPoint")
                                MyGraphicObject.NodeSnaps.Add(New NodeSnapsClass())
                                MyGraphicObject.PathPoints.Add(New PointF(0, 200))
                                MyGraphicObject.PointTypes.Add("EndPoint")
                                MyGraphicObject.NodeSnaps.Add(New NodeSnapsClass())
                                MyGraphicObject.PathPoints.Add(New PointF(200, 200))
                                MyGraphicObject.PointTypes.Add("EndPoint")
                                MyGraphicObject.NodeSnaps.Add(New NodeSnapsClass())
                                MyGraphicObject.PathPoints.Add(New PointF(200, 0))
                                MyGraphicObject.PointTypes.Add("EndPoint")
                                MyGraphicObject.NodeSnaps.Add(New NodeSnapsClass())
                                MyGraphicObject.TypeOfStichLine = "Fill"
                                MyGraphicObject.Color = getColorFromIndex(12)
                                MyGraphicObject.PathNeedsUpdate = True
                                MyGraphicObject.StichesNeedUpdate = True
                                MyImage = New Bitmap(1, 1)
                                CanvasControl1.DrawPathAlreadyCreated(MyGraphicObject, Nothing, Nothing, Nothing, Nothing)
                                CanvasControl1.DrawPhotoRealisticPath(MyGraphicObject, MyImage, True)
                                SaveImage(MyFileInfo.FullName, CopyClasses.CopyBySerialization(MyImage))
                            Catch ex As Exception
                                'Error doing update 
                                DoneAimation = False
                            End Try
                        End If
                        ' If rendering failed, no row is added and CurrentRowNumber does not
                        ' advance, so the grid can end up with fewer rows than there are files.
                        If DoneAimation Then
                            GetImage(MyFileInfo.FullName, MyImage, FoundAt)
                            CustomFileThumbnailGrid.RowCount = CurrentRowNumber + 1
                            Dim items = Split(MyFileInfo.FullName, "\")
                            ' Cells are addressed by FoundAt, the cache position, so grid row n
                            ' lines up with AppSettings.FillPatternImageName(n). CellContentClick
                            ' relies on this.
                            CustomFileThumbnailGrid.Item(0, FoundAt).Value = items.Last
                            CustomFileThumbnailGrid.Item(1, FoundAt).Value = CopyClasses.CopyBySerialization(MyImage)
                            CurrentRowNumber += 1
                        End If
                    End If
                Next
                Label1.Text = ""
                ' Later calls skip the rebuild for as long as the cache still matches the folder.
                LoadedDialog = True
            End If
        Catch ex As Exception
            Label1.Text = ""
            MsgBox(ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' The search is linear and the first matching name wins. If the cache is empty, the loop does
    ''' not run, MyImage stays Nothing and FoundAt is unchanged.
    ''' </summary>
    Private Sub GetImage(ByVal FileName As String, ByRef MyImage As Bitmap, ByRef FoundAt As Integer)
        MyImage = Nothing
        For n = 0 To AppSettings.FillPatternImage.Count - 1
            If FileName = AppSettings.FillPatternImageName(n) Then
                MyImage = CopyClasses.CopyBySerialization(AppSettings.FillPatternImage(n))
                FoundAt = n
                Exit For
            End If
        Next
    End Sub

    Private Sub SaveImage(ByVal FileName As String, ByVal MyImage As Bitmap)
        AppSettings.FillPatternImage.Add(CopyClasses.CopyBySerialization(MyImage))
        AppSettings.FillPatternImageName.Add(FileName)
    End Sub

    Private Sub CustomFileThumbnailGrid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles CustomFileThumbnailGrid.CellContentClick
        ' Clicks on the header row arrive with a RowIndex of -1.
        If e.RowIndex < 0 Then
            Exit Sub
        End If
        ' The grid row index is used directly as the cache index.
        FileNameTextBox.Text = AppSettings.FillPatternImageName(e.RowIndex)
        UpdateDesign(FileNameTextBox.Text)
    End Sub

    ''' <summary>
    ''' Sets the file name on the first selected object only, marks its stitches for rebuilding,
    ''' redraws it and refreshes the 3D view. It then polls every 500 ms until the movie thread
    ''' stops running, which blocks this form's thread while it waits. If no object is selected, n
    ''' equals the count when the loop ends, and any resulting exception is swallowed by the empty
    ''' Catch.
    ''' </summary>
    Private Sub UpdateDesign(ByVal Filename As String)
        Try
            Dim MyGraphicObject As GraphicOject
            Dim n As Integer
            For n = 0 To MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Count - 1
                MyGraphicObject = MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(n)
                If MyGraphicObject.Selected Then
                    MyGraphicObject.Filename = Filename
                    MyGraphicObject.StichesNeedUpdate = True
                    MyNewCurrentDocument.MyCanvasControl.DrawPathAlreadyCreated(MyGraphicObject, Nothing, Nothing, Nothing, Nothing)
                    MyTopForm.SetAndDraw3DView()
                    Exit For
                End If
            Next
            While MyTopForm.Play3DViewMovieThread.ThreadState = Threading.ThreadState.Running
                System.Threading.Thread.Sleep(500)
            End While
            MyGraphicObject = MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(n)
            MyGraphicObject.Selected = True
        Catch ex As Exception

        End Try
    End Sub

    Private Sub RebuildListButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RebuildListButton.Click
        Dim MyResult As Microsoft.VisualBasic.MsgBoxResult
        ' Any answer other than Yes leaves the cache untouched.
        MyResult = MsgBox("This is a long process are you sure.", vbYesNo)
        If MyResult <> vbYes Then
            Exit Sub
        End If
        ' Emptying both lists makes the first lookup in UpdateDialog fail, which forces every
        ' thumbnail to be regenerated.
        AppSettings.FillPatternImage.Clear()
        AppSettings.FillPatternImageName.Clear()
        UpdateDialog()
    End Sub


    ''' <summary>
    ''' The file name text is passed to the canvas however the form was closed, and DialogResult is
    ''' always set to Yes.
    ''' </summary>
    Private Sub VisualFileSelectionForm_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        MyTopForm.EditPatternPointsDialogLeft = Left
        MyTopForm.EditPatternPointsDialogTop = Top
        MyNewCurrentDocument.MyCanvasControl.FileNameFromDialog = FileNameTextBox.Text
        MyTopForm.Unset3DView()
        DialogResult = System.Windows.Forms.DialogResult.Yes
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Running this after the form is visible lets the progress label show during a rebuild.
    ''' </summary>
    Private Sub VisualFileSelectionForm_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        UpdateDialog()
    End Sub

    ''' <summary>
    ''' The document's canvas objects are redrawn whenever this form moves, and any drawing error is
    ''' ignored.
    ''' </summary>
    Private Sub Me_Move(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Move
        Try
            MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The canvas objects are redrawn the same way on resize.
    ''' </summary>
    Private Sub Me_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        Try
            MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
        Catch ex As Exception

        End Try
    End Sub
End Class
End Namespace
