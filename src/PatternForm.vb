' Lays out repeated copies of drawing content in a two-direction grid. On load, the dialog calls
' the main form's CopyGraphics, fills its text boxes from AppSettings.LinearPattern and snapshots
' three menu check states. Preview and OK both write the text boxes back to the settings and call
' the main form's Paste once per grid cell. On close, the dialog saves the settings again,
' restores the menu states, redraws the canvas and stores its own position. The pan, zoom and
' preset buttons change only the view or the text boxes.
Imports System.windows.forms

Namespace QuadaFen
Public Class PatternForm

   ''' <summary>
   ''' Set to True by Preview and never reset here. Once it is True, OK closes without pasting the
   ''' pattern a second time.
   ''' </summary>
   Dim GraphicsCreated As Boolean = False
   ''' <summary>
   ''' These three fields hold the main form's menu check states, captured in UpdateDialog. Preview
   ''' overwrites those menus, and FormClosed puts these values back.
   ''' </summary>
   Dim StichLinesButtonState As Boolean
   Dim StichPointsButtonState As Boolean
   Dim PathPointsButtonState As Boolean

   ''' <summary>
   ''' Runs however the dialog closes, so the text box values are saved even without OK. Any
   ''' exception is swallowed, which silently skips the remaining steps.
   ''' </summary>
   Private Sub PatternForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
      Try
         UpdateVariables()
         MyTopForm.StichLinesMenu.Checked = StichLinesButtonState
         MyTopForm.StichPointsMenu.Checked = StichPointsButtonState
         MyTopForm.PathPointsMenu.Checked = PathPointsButtonState
         MyTopForm.SelectingItems()

         MyNewCurrentDocument.MyCanvasControl.UpdateGrid = True
         MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)

         With MyTopForm
            .PatternDialogLeft = Me.Left
            .PatternDialogTop = Me.Top

         End With

      Catch ex As Exception

      End Try


   End Sub

   Private Sub PatternForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
      MyTopForm.CopyGraphics()
      ' The position comes from values the main form keeps, and FormClosed writes it back there.
      Me.Left = MyTopForm.PatternDialogLeft
      Me.Top = MyTopForm.PatternDialogTop
      MyTopForm.DeselectToolBoxes()
      MyTopForm.InstructionStatusBar.Text = My.Resources.LinearPatternMode
      UpdateDialog()

   End Sub

   ''' <summary>
   ''' Settings values are converted implicitly to text for the boxes.
   ''' </summary>
   Sub UpdateDialog()
      Direction1NumberTextBox.Text = AppSettings.LinearPattern.Direction1Number
      Direction1SpacingTextBox.Text = AppSettings.LinearPattern.Direction1Spacing
      Direction1AngleTextBox.Text = AppSettings.LinearPattern.Direction1Angle
      Direction2NumberTextBox.Text = AppSettings.LinearPattern.Direction2Number
      Direction2SpacingTextBox.Text = AppSettings.LinearPattern.Direction2Spacing
      Direction2AngleTextBox.Text = AppSettings.LinearPattern.Direction2Angle

      StichLinesButtonState = MyTopForm.StichLinesMenu.Checked
      StichPointsButtonState = MyTopForm.StichPointsMenu.Checked
      PathPointsButtonState = MyTopForm.PathPointsMenu.Checked

   End Sub

   ''' <summary>
   ''' Val parses only the leading number. For example, "3 rows" gives 3 and "abc" gives 0. A Number
   ''' of 0 makes the grid loops in PatternOjects run no times.
   ''' </summary>
   Sub UpdateVariables()
      AppSettings.LinearPattern.Direction1Number = Val(Direction1NumberTextBox.Text)
      AppSettings.LinearPattern.Direction1Spacing = Val(Direction1SpacingTextBox.Text)
      AppSettings.LinearPattern.Direction1Angle = Val(Direction1AngleTextBox.Text)
      AppSettings.LinearPattern.Direction2Number = Val(Direction2NumberTextBox.Text)
      AppSettings.LinearPattern.Direction2Spacing = Val(Direction2SpacingTextBox.Text)
      AppSettings.LinearPattern.Direction2Angle = Val(Direction2AngleTextBox.Text)

   End Sub

   ''' <summary>
   ''' If a preview already created the pattern, OK only closes. Otherwise it builds the pattern and
   ''' records an undo step.
   ''' </summary>
   Private Sub OKButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OKButton.Click
      If GraphicsCreated = False Then
         UpdateVariables()
         PatternOjects()
         MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()

      End If
      Me.Close()

   End Sub

   ''' <summary>
   ''' Builds the grid by pasting at each cell's offset. Example: Direction1 = 2 copies, spacing 10,
   ''' angle 0, and Direction2 = 3 copies, spacing 5, angle 90. The pastes land at about (0,5),
   ''' (0,10), (10,0), (10,5) and (10,10). Cell (1,1) at offset (0,0) is skipped, so N1*N2-1 pastes
   ''' happen in total.
   ''' </summary>
   Sub PatternOjects()
      Dim StartX As Single = 0
      Dim StartY As Single = 0
      Dim CurrentX As Single = 0
      Dim CurrentY As Single = 0
      ' Degrees are converted to radians as angle/360*2π. The angles come from the text boxes, but
      ' spacing and counts come from AppSettings, so UpdateVariables must run first. In Single
      ' precision, cos 90° is only about 0, not exactly 0.
      Dim Direction1DX As Single = Math.Cos(Val(Direction1AngleTextBox.Text) / 360 * 2 * Math.PI) * AppSettings.LinearPattern.Direction1Spacing
      Dim Direction1DY As Single = Math.Sin(Val(Direction1AngleTextBox.Text) / 360 * 2 * Math.PI) * AppSettings.LinearPattern.Direction1Spacing
      Dim Direction2DX As Single = Math.Cos(Val(Direction2AngleTextBox.Text) / 360 * 2 * Math.PI) * AppSettings.LinearPattern.Direction2Spacing
      Dim Direction2DY As Single = Math.Sin(Val(Direction2AngleTextBox.Text) / 360 * 2 * Math.PI) * AppSettings.LinearPattern.Direction2Spacing

      For x = 1 To AppSettings.LinearPattern.Direction1Number
         For y = 1 To AppSettings.LinearPattern.Direction2Number
            If y = 1 And x = 1 Then
            Else
               MyTopForm.Paste(StartX + CurrentX, StartY + CurrentY)
            End If

            CurrentX += Direction2DX
            CurrentY += Direction2DY

         Next

         StartX += Direction1DX
         StartY += Direction1DY
         ' Each new Direction1 row restarts its Direction2 offset at the row's start point.
         CurrentX = 0
         CurrentY = 0
      Next

   End Sub

   ''' <summary>
   ''' Shows path points only and clears the stich menus. It calls DeleteGraphObjects before pasting
   ''' a new pattern, then records an undo step.
   ''' </summary>
   Private Sub UpdateButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PreviewButton.Click
      UpdateVariables()
      MyTopForm.StichLinesMenu.Checked = False
      MyTopForm.StichPointsMenu.Checked = False
      MyTopForm.PathPointsMenu.Checked = True
      MyTopForm.DeleteGraphObjects()
      PatternOjects()
      MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()

      GraphicsCreated = True

   End Sub

   Private Sub ZoomInButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZoomInButton.Click
      MyTopForm.ZoomIn()
   End Sub

   Private Sub ZoomOutButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZoomOutButton.Click
      MyTopForm.ZoomOut()

   End Sub

   Private Sub PanUpButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PanUpButton.Click

      MyNewCurrentDocument.MyCanvasControl.CanvasStartX += 0
      ' Panning moves the canvas origin in steps of 100 along one axis.
      MyNewCurrentDocument.MyCanvasControl.CanvasStartY += -100

      UpdateMyNewCurrentDocument()

   End Sub

   Private Sub PanDownButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PanDownButton.Click
      MyNewCurrentDocument.MyCanvasControl.CanvasStartX += 0
      MyNewCurrentDocument.MyCanvasControl.CanvasStartY += 100

      UpdateMyNewCurrentDocument()

   End Sub

   Private Sub PanRightButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PanRightButton.Click
      MyNewCurrentDocument.MyCanvasControl.CanvasStartX += 100
      MyNewCurrentDocument.MyCanvasControl.CanvasStartY += 0

      UpdateMyNewCurrentDocument()

   End Sub

   Private Sub PanLeftButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PanLeftButton.Click
      MyNewCurrentDocument.MyCanvasControl.CanvasStartX += -100
      MyNewCurrentDocument.MyCanvasControl.CanvasStartY += 0

      UpdateMyNewCurrentDocument()

   End Sub

   ''' <summary>
   ''' Flags every object's path for rebuilding after the origin changes, then redraws the canvas
   ''' with the grid.
   ''' </summary>
   Sub UpdateMyNewCurrentDocument()
      For Each GraphicObject As GraphicOject In MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects
         GraphicObject.PathNeedsUpdate = True
      Next

      MyNewCurrentDocument.MyCanvasControl.UpdateGrid = True
      MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)

   End Sub

   ''' <summary>
   ''' Presets set both angles and copy the Direction1 spacing to Direction2. Square uses 0 and 90
   ''' degrees, and Diamond uses 45 and 135. The numbers are converted implicitly to text.
   ''' </summary>
   Private Sub SquarePatternButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SquarePatternButton.Click
      Direction1AngleTextBox.Text = 0
      Direction2AngleTextBox.Text = 90
      Direction2SpacingTextBox.Text = Direction1SpacingTextBox.Text

   End Sub

   Private Sub DiamondPatternButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DiamondPatternButton.Click
      Direction1AngleTextBox.Text = 45
      Direction2AngleTextBox.Text = 135
      Direction2SpacingTextBox.Text = Direction1SpacingTextBox.Text

   End Sub

   ''' <summary>
   ''' Redraws the canvas objects each time the dialog is moved.
   ''' </summary>
   Private Sub PatternForm_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
      MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)

   End Sub
End Class
End Namespace
