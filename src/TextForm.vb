' Turns the text typed into TextBox into embroidery outline objects on the current document's
' canvas, in one of two ways. OKButton_Click checks the scale and resolution boxes, then calls
' NormalText or DoAppliqueText. NormalText builds one object per outline of the whole string in
' the chosen stitch style. DoAppliqueText works one character at a time and has DoStitches build
' placement, cutting, tackdown and top stitch objects from each letter's outline. Both routes
' scale the glyph path, flatten it into straight segments, open a new canvas object at each figure
' start and commit it to MyGraphicObjects at each closing point. Loading and closing the form move
' the text, font, scale and resolution to and from AppSettings.Defaults.
Imports System.Drawing.Drawing2D
Namespace QuadaFen
Public Class TextForm
    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        ' Val gives 0 for empty or non-numeric text, so "abc", "" and "-2" all become "1". Both
        ' text routes read these boxes directly for Matrix.Scale and Flatten.
        If Val(ScaleTextBox.Text) <= 0 Then ScaleTextBox.Text = "1"
        If Val(ResolutionTextBox.Text) <= 0 Then ResolutionTextBox.Text = "1"


        ' NormalText resets the canvas mode and closes the form itself. DoAppliqueText does
        ' neither, so the applique branch resets the mode here and leaves the form open.
        If AppliqueRadioButton.Checked = False Then
            NormalText()
        Else
            DoAppliqueText(False)
            MyNewCurrentDocument.MyCanvasControl.CurrentMode = "Selecting"
            MyTopForm.DeselectToolBoxes()
            MyTopForm.SelectMenu.Checked = True
        End If

    End Sub
    ''' <summary>
    ''' Builds the whole string as one glyph path, so letters keep the spacing AddString gives them.
    ''' Each closed outline becomes its own canvas object: a letter such as "o" yields two, its
    ''' outer and inner contour.
    ''' </summary>
    Public Sub NormalText()
        Dim Font As FontFamily
        Dim Style As FontStyle
        Dim FontSize As Single
        Dim myPath As New GraphicsPath()
        Dim origin As New PointF(0.0F, 0.0F)
        Dim format As StringFormat = StringFormat.GenericDefault
        Dim myMatrix As Matrix
        Dim PointF As PointF
        Dim StartPoint As Integer
        Dim ColorNumber As Integer

        ' Any exception ends the loop and is shown to the user. The mode reset, the origin move
        ' and Close below still run.
        Try


            Font = TextBox.Font.FontFamily
            Style = TextBox.Font.Style
            FontSize = TextBox.Font.Size()

            ' The font's size is used as the em size in path units, with the text anchored at (0,
            ' 0).
            myPath.AddString(TextBox.Text, Font, Style, FontSize, origin, format)

            'scale it by what is in ScaleTextBox
            myMatrix = New Matrix()
            PointF = New PointF()
            ColorNumber = 0

            ' Scales both axes equally. With a scale of 2.5, a glyph point at (10, 20) moves to
            ' (25, 50).
            myMatrix.Scale(Val(ScaleTextBox.Text), Val(ScaleTextBox.Text))

            myPath.Transform(myMatrix)

            myMatrix = New Matrix()
            ' Replaces curves with straight segments that stay within the given tolerance of the
            ' true curve. A larger resolution value gives fewer, coarser points.
            myPath.Flatten(myMatrix, Val(ResolutionTextBox.Text))

            ' One GUID per call. When grouping is on, every figure from this string shares it.
            Dim GUID = System.Guid.NewGuid

            ' After Flatten the path holds only start and line points. The loop sorts them into
            ' figures by their PathPointType flags.
            For loop4 = 0 To myPath.PathPoints.Count - 1

                ' Type 0 is a figure start in GDI+. A fresh current object is made here, and every
                ' following point goes into it until a closing point is reached.
                If myPath.PathTypes(loop4) = "0" Then
                    StartPoint = loop4

                    'this starts a new object
                    MyNewCurrentDocument.MyCanvasControl.CreateNewGraphObject()

                    ' The style checks below each set every stitch property they rely on. Only
                    ' Fill sets a stitch length, pattern file, soft edge and angle.
                    If FillRadioButton.Checked Then
                        MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.TypeOfStichLine = "Fill"
                        MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.LockAtStart = True
                        MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.LockAtEnd = True
                        MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.CurveCloseness = 1
                        MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.SatinSpacing = 4
                        MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.SatinWidthInside = 10
                        MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.SatinWidthOutside = 10
                        MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.AddStitchesToLines = True
                        MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.Filename = "C:\ProgramData\Zalvito\QuadaFen\Defaults\FillPatterns\DefaultFillPattern.filpat"
                        MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.SoftFillEdge = True
                        MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.Angle = 45
                        MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.AddStitchesToLines = True
                        MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.StichLength = 15
                    End If
                    If AsDrawnQuadRadioButton.Checked Then
                        MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.TypeOfStichLine = "AsDrawnTriple"
                        MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.LockAtStart = True
                        MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.LockAtEnd = True
                        MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.CurveCloseness = 1
                        MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.SatinSpacing = 4
                        MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.SatinWidthInside = 10
                        MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.SatinWidthOutside = 10
                        MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.AddStitchesToLines = True

                    End If
                    If SatinRadioButton.Checked Then
                        MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.TypeOfStichLine = "Satin"
                        MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.LockAtStart = True
                        MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.LockAtEnd = True
                        MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.CurveCloseness = 1
                        MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.SatinSpacing = 4
                        MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.SatinWidthInside = 10
                        MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.SatinWidthOutside = 10
                        MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.AddStitchesToLines = False
                    End If
                    ' ColorNumber is raised before it is used, so the first figure gets 1. At 63
                    ' the next figure gets 64 and the counter then drops to 0, so assigned numbers
                    ' cycle from 1 to 64. The count goes up per figure, not per letter.
                    If IncrementColorsCheckBox.Checked Then
                        ColorNumber += 1
                        MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.ColorNumber = ColorNumber
                        MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.Color = getColorFromIndex(MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.ColorNumber)
                        If ColorNumber > 63 Then
                            ColorNumber = 0
                        End If

                    End If
                    If GroupLettersCheckBox.Checked Then
                        MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.GroupGUID = GUID

                    End If

                End If


                ' Every point is stored as an "EndPoint" with its own NodeSnapsClass, so
                ' PathPoints, PointTypes and NodeSnaps grow together, one entry per point.
                PointF = New PointF(myPath.PathPoints(loop4).X, myPath.PathPoints(loop4).Y)
                MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.PathPoints.Add(PointF)
                MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.PointTypes.Add("EndPoint")
                MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.NodeSnaps.Add(New NodeSnapsClass)

                ' 129 and 161 are line points carrying the GDI+ close-subpath flag, 161 also
                ' carrying the marker flag. Either one ends the current figure.
                If myPath.PathTypes(loop4) = "129" Or myPath.PathTypes(loop4) = "161" Then
                    'oops Its the end of the figure
                    'if the first point is the last point then its closed otherwise need 
                    'to add one more point to line back to the start point if it not closed
                    If MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.PathPoints.First = MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.PathPoints.Last Then
                        'it is already closed
                        MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Add(MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject)
                        ' The ID is taken after the Add, so it equals the object's 1-based
                        ' position: the third object committed gets ID 3.
                        MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.ID = MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Count
                        MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.PathNeedsUpdate = True
                        MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.StichesNeedUpdate = True
                        MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.Selected = True

                    Else
                        'It is not closed
                        PointF = New PointF(myPath.PathPoints(StartPoint).X, myPath.PathPoints(StartPoint).Y)
                        ' Repeats the figure's first point, taken from StartPoint, so the stored
                        ' outline returns to where it began.
                        MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.PathPoints.Add(PointF)
                        MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.PointTypes.Add("EndPoint")
                        MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.NodeSnaps.Add(New NodeSnapsClass)

                        MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Add(MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject)
                        MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.ID = MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Count
                        MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.PathNeedsUpdate = True
                        MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.StichesNeedUpdate = True
                        MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.Selected = True
                    End If
                End If
            Next
            ' The undo buffer is updated once, after every figure of the string has been added.
            MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
            ' Clearing the current object leaves the last figure only in MyGraphicObjects.
            MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject = Nothing

        Catch ex As Exception
            ' An exception stops the remaining points and figures. Figures already committed stay
            ' on the canvas and are still recorded in the undo buffer.
            MessageBox.Show(ex.Message)
            MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
            MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject = Nothing
        End Try
        ' These steps run after the Try, so they happen whether or not the loop failed.
        MyNewCurrentDocument.MyCanvasControl.CurrentMode = "Selecting"
        MyTopForm.DeselectToolBoxes()
        MyTopForm.SelectMenu.Checked = True
        MyTopForm.MoveObjectsToOrigin(True, True, 0, 0)
        ' Closing raises TextForm_FormClosed, which saves the text, font, scale and resolution
        ' back to the defaults.
        Me.Close()


    End Sub
    ''' <summary>
    ''' Builds applique objects one character at a time, each letter flattened on its own at the
    ''' origin. With JustGettingYOffset True, each letter is still stitched, and the Y value
    ''' MoveByDimensionForm reports is written to LastYValueTextBox. With it False, the letter is
    ''' moved by the stored Y value when that value is non-zero, then passed to
    ''' MyTopForm.AddFontLetterNow.
    ''' </summary>
    Public Sub DoAppliqueText(ByVal JustGettingYOffset As Boolean)
        Dim FormattedText As GraphicsPath

        Dim Font As FontFamily
        Dim Style As FontStyle
        Dim FontSize As Single
        Dim origin As New PointF(0.0F, 0.0F)
        Dim format As StringFormat = StringFormat.GenericDefault
        Dim myMatrix As Matrix = New Matrix()



        Font = TextBox.Font.FontFamily
        Style = TextBox.Font.Style
        FontSize = TextBox.Font.Size()

        Try
            ' Mid is 1-based, hence loop2 + 1. A space gives an empty path, so DoStitches adds
            ' nothing for it, but the rest of the pass still runs.
            For loop2 = 0 To TextBox.Text.Count - 1


                'For each letter
                ' add the text to my path
                FormattedText = New GraphicsPath()
                FormattedText.AddString(Mid(TextBox.Text, loop2 + 1, 1), Font, Style, FontSize, origin, format)

                'scale it by what is in ScaleTextBox
                myMatrix = New Matrix()

                ' Same uniform scale as in NormalText, applied separately to each letter's path.
                myMatrix.Scale(Val(ScaleTextBox.Text), Val(ScaleTextBox.Text))

                FormattedText.Transform(myMatrix)

                'Flatten the text based on the resolution in the resolution box
                myMatrix = New Matrix()
                FormattedText.Flatten(myMatrix, Val(ResolutionTextBox.Text))

                ' Four fixed passes over the same flattened path. Each ticked step adds its own
                ' copy of the letter's outline in the order placement, cutting line, tackdown, top
                ' stitches.
                For loop4 = 0 To 3
                    'AS DRAWN SINGLE LINE Placement
                    If loop4 = 0 And PlacementLineCheckBox.Checked = True Then DoStitches(FormattedText, "AsDrawnSingle", "PlacementLine", True, False)

                    'AS DRAWN SINGLE LINE CutingLine
                    If loop4 = 1 And CutLineCheckBox.Checked = True Then DoStitches(FormattedText, "AsDrawnSingle", "CuttingLine", True, False)

                    'AS DRAWN SINGLE LINE TackDown
                    If loop4 = 2 And TackdownCheckBox.Checked = True Then DoStitches(FormattedText, "AsDrawnSingle", "Tackdown", True, False)

                    'Satin TopStitches
                    If loop4 = 3 And TopStitchesCheckBox.Checked = True Then DoStitches(FormattedText, "Satin", "TopStitches", False, True)

                Next
                ' The new objects are drawn, and pending window messages are processed, before
                ' this letter is measured or moved.
                MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
                GC.Collect()
                Application.DoEvents()

                If JustGettingYOffset = True Then
                    Dim MoveByDimensionFormInstance = New MoveByDimensionForm()
                    MoveByDimensionFormInstance.Show()
                    Dim LastY As Single
                    ' LastY starts at 0. Whatever value it holds after the call is what the text
                    ' box shows.
                    MoveByDimensionFormInstance.MoveToYOrigin(LastY)
                    ' With several letters, each pass overwrites the box, so the last letter's
                    ' value remains.
                    LastYValueTextBox.Text = LastY
                    MoveByDimensionFormInstance.Close()
                Else
                    ' Val gives 0 for an empty or non-numeric box, so that case skips the move and
                    ' passes True as the last argument.
                    If Val(LastYValueTextBox.Text) = 0 Then
                        MyTopForm.AddFontLetterNow(Mid(TextBox.Text, loop2 + 1, 1), True, True)
                    Else
                        Dim MoveByDimension As MoveByDimensionForm = New MoveByDimensionForm()
                        MoveByDimension.Show()

                        ' Shifts objects vertically by the stored offset and not horizontally.
                        MoveByDimension.MoveOjectsByXandY(0, Val(LastYValueTextBox.Text))
                        MoveByDimension.Close()


                        MyTopForm.AddFontLetterNow(Mid(TextBox.Text, loop2 + 1, 1), True, False)
                    End If


                End If


                GC.Collect()
                Application.DoEvents()
                ' Cleared per letter so the next letter's first figure start always makes a new
                ' object.
                MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject = Nothing
            Next
            ' The undo buffer is updated once after all letters. An exception skips the letters
            ' still left but still records those already done.
            MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
            MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Walks a flattened path and commits one canvas object per closed figure. Each object gets the
    ''' given stitch type, applique step, lock and add-stitch choices, plus the fixed satin and
    ''' stitch-length values. Objects are marked Closed and Selected when they are created, whereas
    ''' NormalText selects them only after commit.
    ''' </summary>
    Sub DoStitches(ByRef myPath As GraphicsPath, ByVal TypeOfStichLine As String, ByVal AppliqueStep As String, ByVal AddStitchesToLines As Boolean, ByVal AddLocks As Boolean)
        Dim StartPoint As Integer
        Dim PointF As PointF
        PointF = New PointF()

        'convert object into points
        For loop3 = 0 To myPath.PathPoints.Count - 1
            ' As in NormalText, type 0 opens a new current object, and each later point is
            ' appended to it.
            If myPath.PathTypes(loop3) = "0" Then
                StartPoint = loop3

                'this starts a new object
                MyNewCurrentDocument.MyCanvasControl.CreateNewGraphObject()

                MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.TypeOfStichLine = TypeOfStichLine
                MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.LockAtStart = AddLocks
                MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.LockAtEnd = AddLocks
                MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.CurveCloseness = 1
                MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.SatinSpacing = 4
                MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.SatinWidthInside = 10
                MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.SatinWidthOutside = 10
                MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.StichLength = 15
                MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.AddStitchesToLines = AddStitchesToLines
                ' Every figure is flagged closed, since the code below makes sure the stored
                ' outline ends on its start point.
                MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.Closed = True
                MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.Selected = True

                'set the appliquestep to the step
                MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.AppliqueStep = AppliqueStep

            End If


            PointF = New PointF(myPath.PathPoints(loop3).X, myPath.PathPoints(loop3).Y)
            MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.PathPoints.Add(PointF)
            MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.PointTypes.Add("EndPoint")
            MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.NodeSnaps.Add(New NodeSnapsClass)

            ' Closing flags 129 or 161 end the figure. An outline whose first and last points
            ' differ gets its start point appended before the object is committed.
            If myPath.PathTypes(loop3) = "129" Or myPath.PathTypes(loop3) = "161" Then
                'oops Its the end of the figure
                'if the first point is the last point then its closed otherwise need 
                'to add one more point to line back to the start point if it not closed
                If MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.PathPoints.First = MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.PathPoints.Last Then
                    'it is already closed
                    'finishing a figure
                    MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Add(MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject)
                    ' The ID equals the object's 1-based position in MyGraphicObjects after the
                    ' Add.
                    MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.ID = MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Count
                    MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.PathNeedsUpdate = True
                    MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.StichesNeedUpdate = True
                Else
                    'It is not closed
                    PointF = New PointF(myPath.PathPoints(StartPoint).X, myPath.PathPoints(StartPoint).Y)
                    ' The repeated start point comes from StartPoint, saved when the figure
                    ' opened.
                    MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.PathPoints.Add(PointF)
                    MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.PointTypes.Add("EndPoint")
                    MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.NodeSnaps.Add(New NodeSnapsClass)

                    MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Add(MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject)
                    MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.ID = MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Count
                    MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.PathNeedsUpdate = True
                    MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.StichesNeedUpdate = True

                End If
            End If
        Next
    End Sub


    Private Sub FontButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FontButton.Click
        FontDialog1.ShowColor = True
        FontDialog1.Font = TextBox.Font
        FontDialog1.Color = TextBox.ForeColor
        FontDialog1.ShowEffects = True
        ' Any result other than Cancel copies the chosen font into TextBox. That is where
        ' NormalText and DoAppliqueText read the family, style and size.
        If FontDialog1.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
            TextBox.Font = FontDialog1.Font
        End If

    End Sub


    Private Sub TextForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TextBox.Text = AppSettings.Defaults.FontText
        TextBox.Font = AppSettings.Defaults.MyFont
        ' Scale and resolution at or below zero are reset to 1 before being shown. A non-numeric
        ' entry saved as 0 on close therefore comes back as 1.
        If AppSettings.Defaults.FontScale <= 0 Then AppSettings.Defaults.FontScale = 1
        If AppSettings.Defaults.FontResolution <= 0 Then AppSettings.Defaults.FontResolution = 1

        ScaleTextBox.Text = AppSettings.Defaults.FontScale
        ResolutionTextBox.Text = AppSettings.Defaults.FontResolution


        ' Outside EngineeringMode the applique controls and the Get button are hidden.
        If EngineeringMode = True Then
            EnableSpecialFunctions(True)
        Else
            EnableSpecialFunctions(False)
        End If
    End Sub

    Private Sub TextForm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        AppSettings.Defaults.FontText = TextBox.Text
        AppSettings.Defaults.MyFont = TextBox.Font
        ' Val stores 0 for text that is not a number. TextForm_Load turns that 0 back into 1.
        AppSettings.Defaults.FontScale = Val(ScaleTextBox.Text)
        AppSettings.Defaults.FontResolution = Val(ResolutionTextBox.Text)
    End Sub

    Private Sub GetButton_Click(sender As Object, e As EventArgs) Handles GetButton.Click
        ' Runs the applique route only to measure and store each letter's Y value. Letter objects
        ' are still created, and the canvas mode is not reset.
        DoAppliqueText(True)
    End Sub
    ''' <summary>
    ''' Shows or hides all controls that belong to the applique route. When hidden, the user cannot
    ''' pick the applique route, read or edit the Y offset, or use the Get button.
    ''' </summary>
    Sub EnableSpecialFunctions(ByVal IsVisible As Boolean)
        YOffsetLabel.Visible = IsVisible
        LastYValueTextBox.Visible = IsVisible
        AppliqueRadioButton.Visible = IsVisible
        PlacementLineCheckBox.Visible = IsVisible
        CutLineCheckBox.Visible = IsVisible
        TackdownCheckBox.Visible = IsVisible
        TopStitchesCheckBox.Visible = IsVisible
        GetButton.Visible = IsVisible
    End Sub
End Class
End Namespace
