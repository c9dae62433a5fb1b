' Handles the main form's menu and toolbar actions: exporting designs to stitch files, simulating
' held keys on a tablet, changing the stitch type of selected objects, undo and redo, zoom, and
' opening other forms. Each export handler first checks LicenseMode. It then asks for a target
' path with a save dialog, remembers that folder in AppSettings.Defaults.CurrentDirectory, and
' passes the result of OrderGraphicByColor to a writer for that format. The stitch-type handlers
' walk MyGraphicObjects and change only the selected objects, flagging their paths and stitches
' for regeneration. They then refresh the property grid and record an undo state. Zoom values are
' divided by AppSettings.CalibrationValue before being stored on the canvas, and most handlers
' reach the canvas through MyNewCurrentDocument.
Imports System.IO
Namespace QuadaFen
Partial Public Class TopForm
    Inherits System.Windows.Forms.Form

#Region "Menus"


    '    Outputs an EXP file
    Private Sub MelcoEXPMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MelcoEXPMenu.Click
        ' The Try wraps both the license checks and the write, so an exception from the dialog,
        ' the folder lookup or ExportEXPFile ends in one message box with the exception text
        ' instead of reaching the caller.
        Try

            ' LicenseMode values 5, 0, 2, 3 and 6 each show their own message and stop here; any
            ' other value falls through to the save dialog. A new blocking mode therefore needs a
            ' check here and in each of the other three export handlers.
            If LicenseMode = 5 Then
                MsgBox("Your email address or key is not entered correctly. Restart QuadaFen and enter the correct information to enable EXP output.")
                Exit Sub
            End If

            If LicenseMode = 0 Then
                MsgBox("Your trial Of EmbroiderWare is not licensed yet.  Enter the license key to enable EXP output.")
                Exit Sub
            End If

            If LicenseMode = 2 Then
                MsgBox("Your trial of QuadaFen is expired.  You must install the purchased version of QuadaFen to enable EXP output.")
                Exit Sub
            End If
            If LicenseMode = 3 Then
                MsgBox("Your copy of QuadaFen is not licensed yet.  Enter the license key to enable EXP output.")
                Exit Sub
            End If

            If LicenseMode = 6 Then
                MsgBox("Your QuadaFen has been upgraded using an upgrade that is past your eligible free upgrade date " + LicensedDate + ".  Uninstall this upgrade and install an upgrade with a date that is earlier than " + LicensedDate + " to enable EXP output.")
                Exit Sub
            End If

            ' Despite its name this is a SaveFileDialog, so the chosen file need not exist yet;
            ' the filter offers only the .exp extension.
            Dim OpenFileDialog1 As New SaveFileDialog
            OpenFileDialog1.Filter = "Melco (*.exp)|*.exp"

            OpenFileDialog1.InitialDirectory = AppSettings.Defaults.CurrentDirectory
            If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' GetDirectoryInfo is given the file path itself, so its Parent is the folder
                ' holding the file. For example, a chosen path D:\work\rose.exp yields D:\work,
                ' where the next dialog of any export handler opens.
                Dim Temp As DirectoryInfo = My.Computer.FileSystem.GetDirectoryInfo(OpenFileDialog1.FileName)
                AppSettings.Defaults.CurrentDirectory = Temp.Parent.FullName.ToString

                ' Runs only on OK; cancelling the dialog leaves both the remembered folder and the
                ' disk untouched. The objects are handed over in the order OrderGraphicByColor
                ' returns them.
                Call ExportEXPFile(MyNewCurrentDocument.MyCanvasControl.OrderGraphicByColor, OpenFileDialog1.FileName, False)
            End If

        Catch ex As Exception
            MsgBox("The EXP file could not be written. " + ex.Message)
        End Try

    End Sub
    '   Outputs  a JEF file
    Private Sub ExportFileJEFJanomeMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportFileJEFJanomeMenu.Click
        ' Same flow as the EXP handler: license gate, save dialog filtered to .jef, remembered
        ' folder, then the writer. ExportJEFFile takes no third argument, unlike the EXP and DST
        ' writers.
        Try

            If LicenseMode = 5 Then
                MsgBox("Your email address or key is not entered correctly. Restart QuadaFen and enter the correct information to enable JEF output.")
                Exit Sub
            End If

            If LicenseMode = 0 Then
                MsgBox("Your trial Of EmbroiderWare is not licensed yet.  Enter the license key to enable JEF output.")
                Exit Sub
            End If

            If LicenseMode = 2 Then
                MsgBox("Your trial of QuadaFen is expired.  You must install the purchased version of QuadaFen to enable JEF output.")
                Exit Sub
            End If
            If LicenseMode = 3 Then
                MsgBox("Your copy of QuadaFen is not licensed yet.  Enter the license key to enable JEF output.")
                Exit Sub
            End If

            If LicenseMode = 6 Then
                MsgBox("Your QuadaFen has been upgraded using an upgrade that is past your eligible free upgrade date " + LicensedDate + ".  Uninstall this upgrade and install an upgrade with a date that is earlier than " + LicensedDate + " to enable JEF output.")
                Exit Sub
            End If

            Dim OpenFileDialog1 As New SaveFileDialog
            OpenFileDialog1.Filter = "Janome (*.jef)|*.jef"

            OpenFileDialog1.InitialDirectory = AppSettings.Defaults.CurrentDirectory
            If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim Temp As DirectoryInfo = My.Computer.FileSystem.GetDirectoryInfo(OpenFileDialog1.FileName)
                AppSettings.Defaults.CurrentDirectory = Temp.Parent.FullName.ToString

                ExportJEFFile(MyNewCurrentDocument.MyCanvasControl.OrderGraphicByColor, OpenFileDialog1.FileName)
            End If

        Catch ex As Exception
            MsgBox("The JEF file could not be written. " + ex.Message)
        End Try

    End Sub
    '   Connects to embroider ware on faccebook
    Private Sub QuadaFenFacebookGroupMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QuadaFenFacebookGroupMenu.Click
        ' Handing a web address to Process.Start lets the shell open it in the default browser.
        System.Diagnostics.Process.Start("https://www.community.example/groups/embroidery-users/")
    End Sub

    '   Outputs a VP3pfaff file 
    Private Sub EXPVikingPfaffMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EXPVikingPfaffMenu.Click
        ' VP3 export follows the same gate, dialog and write sequence, and any exception,
        ' including one from ExportVP3File, is reported in a message naming VP3.
        Try

            If LicenseMode = 5 Then
                MsgBox("Your email address or key is not entered correctly. Restart QuadaFen and enter the correct information to enable VP3 output.")
                Exit Sub
            End If

            If LicenseMode = 0 Then
                MsgBox("Your trial Of EmbroiderWare is not licensed yet.  Enter the license key to enable VP3 output.")
                Exit Sub
            End If

            If LicenseMode = 2 Then
                MsgBox("Your trial of QuadaFen is expired.  You must install the purchased version of QuadaFen to enable VP3 output.")
                Exit Sub
            End If
            If LicenseMode = 3 Then
                MsgBox("Your copy of QuadaFen is not licensed yet.  Enter the license key to enable VP3 output.")
                Exit Sub
            End If

            If LicenseMode = 6 Then
                MsgBox("Your QuadaFen has been upgraded using an upgrade that is past your eligible free upgrade date " + LicensedDate + ".  Uninstall this upgrade and install an upgrade with a date that is earlier than " + LicensedDate + " to enable VP3 output.")
                Exit Sub
            End If

            Dim OpenFileDialog1 As New SaveFileDialog
            OpenFileDialog1.Filter = "Viking, Pfaff files (*.vp3)|*.vp3"

            OpenFileDialog1.InitialDirectory = AppSettings.Defaults.CurrentDirectory
            If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim Temp As DirectoryInfo = My.Computer.FileSystem.GetDirectoryInfo(OpenFileDialog1.FileName)
                AppSettings.Defaults.CurrentDirectory = Temp.Parent.FullName.ToString

                Call ExportVP3File(MyNewCurrentDocument.MyCanvasControl.OrderGraphicByColor, OpenFileDialog1.FileName)
            End If

        Catch ex As Exception
            MsgBox("The VP3 file could not be written. " + ex.Message)
        End Try

    End Sub

    '   Toggle menu to get quick edit to work on a tablet
    Private Sub QuickEditBoxTabletMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QuickEditBoxTabletMenu.Click
        TurnQuickEditOnAndOff()
    End Sub

    '   Simulates (turns on/off) ctrl button for tablet. Sends a ctrl key stroke to the canvas which has same effect as having the ctrl key down on a pc.
    Private Sub CtrlTabletMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CtrlTabletMenu.Click
        Try

            ' Reads the canvas's simulated Ctrl state and sets the opposite, so each tap flips it
            ' between held and released. Unlike the number keys, it does not release any other
            ' simulated key.
            If MyNewCurrentDocument.MyCanvasControl.IsControlKeyPressed Then
                MyNewCurrentDocument.MyCanvasControl.SetControlKey(False)
            Else
                MyNewCurrentDocument.MyCanvasControl.SetControlKey(True)
            End If

        Catch ex As Exception
        End Try
    End Sub
    '   Simulates (turns on/off) 1 button on the tablet. Sends a 1 key stroke to the canvas which has same effect as having the 1 key down on a pc.
    Private Sub Key1TabletMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Key1TabletMenu.Click
        Try
            ' ClearNumberKey must run before the state is read. It releases keys 2, 3 and 4 but
            ' leaves key 1 alone, so Is1KeyPressed still reports key 1's own previous state and
            ' the toggle below flips it correctly.
            ClearNumberKey(1)
            If MyNewCurrentDocument.MyCanvasControl.Is1KeyPressed Then
                MyNewCurrentDocument.MyCanvasControl.Set1Key(False)

            Else
                MyNewCurrentDocument.MyCanvasControl.Set1Key(True)
            End If

        Catch ex As Exception
        End Try
    End Sub
    '   Simulates (turns on/off) 2 button on the tablet. Sends a 2 key stroke to the canvas which has same effect as having the 2 key down on a pc.
    Private Sub Key2TabletMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Key2TabletMenu.Click
        Try
            ' Releases keys 1, 3 and 4 first, keeping key 2's state so the toggle below reads it
            ' unchanged.
            ClearNumberKey(2)
            If MyNewCurrentDocument.MyCanvasControl.Is2KeyPressed Then
                MyNewCurrentDocument.MyCanvasControl.Set2Key(False)

            Else
                MyNewCurrentDocument.MyCanvasControl.Set2Key(True)
            End If

        Catch ex As Exception
        End Try
    End Sub
    '   Simulates (turns on/off) 3 button on the tablet. Sends a 3 key stroke to the canvas which has same effect as having the 3 key down on a pc.
    Private Sub Key3TabletMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Key3TabletMenu.Click
        Try
            ' Releases keys 1, 2 and 4 first, keeping key 3's state for the toggle.
            ClearNumberKey(3)
            If MyNewCurrentDocument.MyCanvasControl.Is3KeyPressed Then
                MyNewCurrentDocument.MyCanvasControl.Set3Key(False)

            Else
                MyNewCurrentDocument.MyCanvasControl.Set3Key(True)
            End If

        Catch ex As Exception
        End Try
    End Sub
    '   Simulates (turns on/off) 4 button on the tablet. Sends a 4 key stroke to the canvas which has same effect as having the 4 key down on a pc.
    Private Sub Key4TabletMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Key4TabletMenu.Click
        Try
            ' Releases keys 1, 2 and 3 first, keeping key 4's state for the toggle.
            ClearNumberKey(4)
            If MyNewCurrentDocument.MyCanvasControl.Is4KeyPressed Then
                MyNewCurrentDocument.MyCanvasControl.Set4Key(False)

            Else
                MyNewCurrentDocument.MyCanvasControl.Set4Key(True)
            End If

        Catch ex As Exception
        End Try
    End Sub
    '   When we turn on one numbered button on the tablet, we must turn off all other numbered buttons, or we always select multiple objects on the canvas.
    Public Sub ClearNumberKey(ByVal Index As Integer)
        ' Index names the key to keep, and every other one of the four is released. With Index 3,
        ' keys 1, 2 and 4 are set to False and key 3 is left as it is; an Index outside 1 to 4
        ' releases all four.
        If Not Index = 1 Then
            MyNewCurrentDocument.MyCanvasControl.Set1Key(False)
        End If
        If Not Index = 2 Then
            MyNewCurrentDocument.MyCanvasControl.Set2Key(False)
        End If
        If Not Index = 3 Then
            MyNewCurrentDocument.MyCanvasControl.Set3Key(False)
        End If
        If Not Index = 4 Then
            MyNewCurrentDocument.MyCanvasControl.Set4Key(False)
        End If
    End Sub

    '   Sets selected object to manual satin stitches
    Private Sub ManualSatinMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManualSatinMenu.Click

        ' First pass: every selected object becomes a satin stitch with SatinManual False, and
        ' both its path and its stitches are flagged for regeneration.
        For i = 0 To MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Count - 1
            Dim MyGraphicOject As New GraphicOject
            MyGraphicOject = MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(i)
            If MyGraphicOject.Selected Then
                MyNewCurrentDocument.UpdateStitchType(MyGraphicOject, "Satin")
                MyGraphicOject.SatinManual = False
                MyGraphicOject.PathNeedsUpdate = True
                MyGraphicOject.StichesNeedUpdate = True
            End If
        Next

        ' Records the automatic satin state as its own undo step before switching to manual. One
        ' undo after this handler therefore returns the selection to automatic satin, not to its
        ' earlier stitch type.
        MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()

        For i = 0 To MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Count - 1
            Dim MyGraphicOject As New GraphicOject
            MyGraphicOject = MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(i)
            If MyGraphicOject.Selected Then
                ' The second pass over the same selection turns on manual satin. The stitch type
                ' is already Satin from the first pass, so UpdateStitchType is not called again.
                MyGraphicOject.SatinManual = True
                MyGraphicOject.PathNeedsUpdate = True
                MyGraphicOject.StichesNeedUpdate = True
            End If
        Next
        MyNewCurrentDocument.MyCanvasControl.UpdatePropertyGrid()
        ' This second UpdateUndoBuffer records the manual state, giving two undo steps for one
        ' menu click.
        MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
    End Sub

    '   Ability to undo operations.
    Private Sub UndoMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UndoMenuItem.Click
        Try
            ' Any exception from UndoOperation, such as when no document is open, is swallowed, so
            ' the click has no visible effect in that case.
            MyNewCurrentDocument.MyCanvasControl.UndoOperation()
        Catch ex As Exception
        End Try
    End Sub

    '   Ability to redo operations.
    Private Sub RedoMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RedoMenuItem.Click
        Try
            ' Mirrors undo: an exception from RedoOperation is swallowed and the click does
            ' nothing.
            MyNewCurrentDocument.MyCanvasControl.RedoOperation()
        Catch ex As Exception
        End Try
    End Sub

    '   Ability to change zoom value by typing in a number to the zoom textbox.
    Private Sub ZoomTextBox_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZoomTextBox.KeyDown
        ' Only Enter applies the typed value; other keys just edit the text box.
        If e.KeyCode = Keys.Enter Then
            Try
                ' Val reads the leading number of the text and yields 0 when the text does not
                ' start with one, so empty or non-numeric input fails this test and leaves the
                ' zoom unchanged. Example: "250" with CalibrationValue 2.5 gives 100, which passes
                ' and becomes the canvas zoom.
                If Val(ZoomTextBox.Text) / AppSettings.CalibrationValue > 0.01 Then

                    If Not IsNothing(MyNewCurrentDocument) Then
                        MyNewCurrentDocument.MyCanvasControl.CurrentZoomValue = Val(ZoomTextBox.Text) / AppSettings.CalibrationValue
                    End If

                End If
                ' Called whether or not the value was accepted, so the display is refreshed either
                ' way.
                UpdateZoom()
            Catch ex As Exception
            End Try
        End If
    End Sub

    '   Changes the zoom value so zoom is at 100%.
    Private Sub OneHunderedZoomButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OneHunderedZoomButton.Click

        ' The Integer 100 is converted to the string "100" when assigned to Text.
        ZoomTextBox.Text = 100
        If Not IsNothing(MyNewCurrentDocument) Then
            ' Dividing by the calibration turns the displayed percentage into the canvas value;
            ' with CalibrationValue 1.25 the canvas receives 80. The text box is updated even when
            ' no document is open.
            MyNewCurrentDocument.MyCanvasControl.CurrentZoomValue = 100.0F / AppSettings.CalibrationValue
        End If

        UpdateZoom()
    End Sub

    '   Changes the zoom value so zoom value is at 600% (or as close as possible and still screen shows not zoomed in enough for comfortable editing).
    Private Sub SixHundredZoomButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SixHundredZoomButton.Click

        ' Same as the 100% button but with 600; with CalibrationValue 1.25 the canvas receives
        ' 480.
        ZoomTextBox.Text = 600
        If Not IsNothing(MyNewCurrentDocument) Then
            MyNewCurrentDocument.MyCanvasControl.CurrentZoomValue = 600.0F / AppSettings.CalibrationValue
        End If

        UpdateZoom()
    End Sub


    '   Outputs a DST file
    Private Sub DSTPlusEDRTajimaMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DSTPlusEDRTajimaMenu.Click
        Try

            ' Same five-mode gate as the other exports, checked in the same order before any
            ' dialog appears.
            If LicenseMode = 5 Then
                MsgBox("Your email address or key is not entered correctly. Restart QuadaFen and enter the correct information to enable DST + EDR + EDR output.")
                Exit Sub
            End If

            If LicenseMode = 0 Then
                MsgBox("Your trial Of EmbroiderWare is not licensed yet.  Enter the license key to enable DST + EDR output.")
                Exit Sub
            End If

            If LicenseMode = 2 Then
                MsgBox("Your trial of QuadaFen is expired.  You must install the purchased version of QuadaFen to enable DST + EDR output.")
                Exit Sub
            End If
            If LicenseMode = 3 Then
                MsgBox("Your copy of QuadaFen is not licensed yet.  Enter the license key to enable DST + EDR output.")
                Exit Sub
            End If

            If LicenseMode = 6 Then
                MsgBox("Your QuadaFen has been upgraded using an upgrade that is past your eligible free upgrade date " + LicensedDate + ".  Uninstall this upgrade and install an upgrade with a date that is earlier than " + LicensedDate + " to enable DST + EDR output.")
                Exit Sub
            End If

            Dim OpenFileDialog1 As New SaveFileDialog
            ' The filter lists the upper-case .DST extension.
            OpenFileDialog1.Filter = "Tajima files (*.DST)|*.DST"

            OpenFileDialog1.InitialDirectory = AppSettings.Defaults.CurrentDirectory
            If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim Temp As DirectoryInfo = My.Computer.FileSystem.GetDirectoryInfo(OpenFileDialog1.FileName)
                AppSettings.Defaults.CurrentDirectory = Temp.Parent.FullName.ToString

                ' ExportDSTFile receives True as its third argument, where the EXP handler passes
                ' False to its own writer.
                ExportDSTFile(MyNewCurrentDocument.MyCanvasControl.OrderGraphicByColor, OpenFileDialog1.FileName, True)

            End If

        Catch ex As Exception
            MsgBox("The DST file could not be written. " + ex.Message)
        End Try

    End Sub

    '    Allows you to recalibrate the screen resolution with newer video cards
    Private Sub CalibrateScreenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CalibrateScreenToolStripMenuItem.Click
        ' ShowDialog blocks until the calibration form closes, so the lines below use
        ' CalibrationValue as it stands after calibration.
        CalibrateScreenForm.ShowDialog()

        ' Resets the zoom to 100% and recomputes the canvas value with the new calibration, so
        ' on-screen size follows the newly measured scale.
        ZoomTextBox.Text = "100"

        ' Unlike the zoom buttons, this does not check MyNewCurrentDocument for Nothing before
        ' setting the zoom.
        MyNewCurrentDocument.MyCanvasControl.CurrentZoomValue = Val(ZoomTextBox.Text) / AppSettings.CalibrationValue
        MyTopForm.UpdateZoom()

    End Sub


    '       Code for boarder and column Lettering
    Private Sub LetteringMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LetteringMenu.Click

        ' The dialog is modal and its result is not checked, so the property grid refresh and
        ' UpdateUndoBuffer run after it closes whether the user accepted or cancelled.
        QuickLetteringForm.ShowDialog()
        MyNewCurrentDocument.MyCanvasControl.UpdatePropertyGrid()
        MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()

    End Sub


    '   This code is for selecting an object and changing its stitch type to automatic satine
    Private Sub AutomaticSatinMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutomaticSatinMenu.Click

        ' Same first pass as the manual satin handler. Here only one undo step is recorded, after
        ' SatinManual has been set to False.
        For i = 0 To MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Count - 1
            Dim MyGraphicOject As New GraphicOject
            MyGraphicOject = MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(i)
            If MyGraphicOject.Selected Then
                MyNewCurrentDocument.UpdateStitchType(MyGraphicOject, "Satin")
                MyGraphicOject.SatinManual = False
                MyGraphicOject.PathNeedsUpdate = True
                MyGraphicOject.StichesNeedUpdate = True
            End If
        Next
        MyNewCurrentDocument.MyCanvasControl.UpdatePropertyGrid()
        MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
    End Sub

    '   Loads stitch pattern images from a file
    Private Sub StitchPatternMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StitchPatternMenu.Click


        ' As with lettering, the refresh and UpdateUndoBuffer run after the modal dialog closes,
        ' whatever button closed it.
        QuickStitchPatternForm.ShowDialog()
        MyNewCurrentDocument.MyCanvasControl.UpdatePropertyGrid()
        MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
    End Sub

    '   This code is for selecting an object and changing its stitch type to running stitch
    Private Sub RunningStitchMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RunningStitchMenu.Click

        ' Running stitch uses the stitch type name "Single". SatinManual is not touched, so it
        ' keeps its previous value.
        For i = 0 To MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Count - 1
            Dim MyGraphicOject As New GraphicOject
            MyGraphicOject = MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(i)
            If MyGraphicOject.Selected Then
                MyNewCurrentDocument.UpdateStitchType(MyGraphicOject, "Single")
                MyGraphicOject.PathNeedsUpdate = True
                MyGraphicOject.StichesNeedUpdate = True
            End If
        Next

        ' The property grid is refreshed before the undo state is recorded, the same order the
        ' satin handlers use.
        MyNewCurrentDocument.MyCanvasControl.UpdatePropertyGrid()
        MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
    End Sub

    '   Shows the colors form which is a list of colors on your machine
    Private Sub ColorsMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ColorsMenu.Click
        ' Show is modeless, so the colors form can stay open beside the canvas, unlike the modal
        ' defaults form below.
        ColorsForm.Show()
    End Sub


    '   Shows the deflaults form
    Private Sub GraphicMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GraphicMenu.Click
        ' ShowDialog blocks this form until the defaults form is closed.
        DefaultsForm.ShowDialog()
    End Sub

    '   Shows the control point tangents which are the dashed lines that can be seen on bezier curves and polygons when nodes are selected
    Private Sub ControlPointTangentsMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ControlPointTangentsMenu.Click
        ' Unset3DView is called outside the Try, so an exception from it is not swallowed here,
        ' unlike one from the toggle or the redraw.
        Unset3DView()
        Try
            ' Flips Checked by hand and then forces an immediate redraw, so the canvas is
            ' repainted right after the setting changes.
            If ControlPointTangentsMenu.Checked Then
                ControlPointTangentsMenu.Checked = False
            Else
                ControlPointTangentsMenu.Checked = True
            End If
            MyNewCurrentDocument.MyCanvasControl.UpdateGraphicsNow()
        Catch ex As Exception
        End Try
    End Sub

    '   Show/hides the tablet toolbar
    Private Sub TabletToolbarMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabletToolbarMenu.Click
        ' The toolbar's visibility copies the menu item's Checked value as it stands when Click is
        ' handled.
        TabletToolStrip.Visible = TabletToolbarMenu.Checked
    End Sub

#End Region

    '   Redraw the backGround, Grid and objects, every time this form is displayed
    Private Sub TopForm_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Try
            ' Runs on every paint of the form. Any exception, such as when no current document
            ' exists yet, is swallowed so that painting carries on.
            MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
        Catch ex As Exception
        End Try
    End Sub

End Class
End Namespace
