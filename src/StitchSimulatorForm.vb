' Plays the current design's stitches onto the canvas as a movie, over a chosen stitch range and
' at a chosen speed. The Play, Pause and Stop handlers only set the canvas's MovieState string.
' PlayMovie, started from Play when no movie is running, runs on the UI thread and checks that
' string after every stitch, so the other handlers run through its message pumping. The trackbars
' write straight into AppSettings.Defaults, which PlayMovie reads as it goes.
' CalculateStitchStartStop resets the range to the whole design on load, and closing the form
' stops the movie and saves speed and position.
Namespace QuadaFen
Public Class StitchSimulatorForm

    Private Sub PlayButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PlayButton.Click
        Try
            ' A paused or playing movie already has a PlayMovie loop waiting, so setting Play just
            ' resumes it; only from Stop or another state is a new loop started.
            If MyNewCurrentDocument.MyCanvasControl.MovieState = "Pause" Or MyNewCurrentDocument.MyCanvasControl.MovieState = "Play" Then
                MyNewCurrentDocument.MyCanvasControl.MovieState = "Play"
            Else
                MyNewCurrentDocument.MyCanvasControl.MovieState = "Play"
                PlayMovie(ThreeDModeCheckBox.Checked)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Plays the design's stitches on the canvas from SimulationStart to SimulationEnd at
    ''' SimulationSpeed stitches a second. Pause holds the movie, Stop (or closing the form) ends it.
    ''' In 3D each object's stitches played so far are redrawn shaded through DrawPhotoRealisticPath
    ''' every 40 ms.
    ''' </summary>
    Public Sub PlayMovie(ByVal ThreeD As Boolean)
        Dim Canvas As CanvasControl = MyNewCurrentDocument.MyCanvasControl
        ' Because Matrix prepends by default, points are scaled by zoom first, then offset: with
        ' zoom 2 and start (10,5), design point (3,4) lands at (16,13).
        Dim Screen As New Drawing2D.Matrix
        Screen.Translate(Canvas.CanvasStartX, Canvas.CanvasStartY)
        Screen.Scale(Canvas.CurrentZoomValue, Canvas.CurrentZoomValue)
        Dim Parts As New List(Of GraphicOject)
        For Each MyGraphicPath As GraphicOject In Canvas.MyGraphicObjects
            ' Cutwork stitches through its children, as CalculateStitchStartStop counts them.
            If MyGraphicPath.TypeOfStichLine = "Cutwork" Then Parts.AddRange(MyGraphicPath.ChildGraphic) Else Parts.Add(MyGraphicPath)
        Next
        Dim Clock As Stopwatch = Stopwatch.StartNew
        ' Played counts stitches shown this run and sets the pace. Counted is the number of points
        ' in earlier parts, which turns the global start and end into indices within the current
        ' part. LastShaded is the clock time of the last 3D redraw.
        Dim Played As Long = 0, Counted As Integer = 0, LastShaded As Long = 0
        Canvas.PlayingMovieNow = True
        Using G As Graphics = Canvas.CreateGraphics()
            G.Clear(AppSettings.CanvasColor)
            For Each Part As GraphicOject In Parts
                Dim Points() As PointF = Part.StichLinePoints.ToArray
                If Points.Length > 0 Then Screen.TransformPoints(Points)
                ' With start 100, end 250 and 80 earlier points, a 120-point part gets First 20
                ' and Last 119. The next 200-point part (Counted 200) gets First 0 and Last 49. If
                ' Last is not above First, the part draws nothing.
                Dim First As Integer = Math.Max(0, AppSettings.Defaults.SimulationStart - Counted)
                Dim Last As Integer = Math.Min(Points.Length, AppSettings.Defaults.SimulationEnd - Counted) - 1
                Counted += Points.Length
                ' Each pass draws the stitch ending at point I, so the range's first point only
                ' starts a line.
                For I As Integer = First + 1 To Last
                    If Not ThreeD Then
                        G.DrawLine(New Pen(Part.Color), Points(I - 1), Points(I))
                    ElseIf I = Last Or Clock.ElapsedMilliseconds - LastShaded >= 40 Then
                        Dim Shown As New GraphicOject
                        ' Both ends are included: First 20 and I 25 give 6 points.
                        Shown.StichLinePoints = Points.Skip(First).Take(I - First + 1).ToList
                        Shown.Color = Part.Color
                        Dim Shaded As Bitmap = Nothing
                        ' The points passed are already in screen coordinates, so the picture and
                        ' PointBounds share the canvas's frame; Shaded is drawn only if the call
                        ' has set it.
                        Canvas.DrawPhotoRealisticPath(Shown, Shaded, True)
                        If Shaded IsNot Nothing Then
                            ' The picture has a 10 % margin around the stitches on the canvas's back colour.
                            Shaded.MakeTransparent(Canvas.BackColor)
                            Dim R As RectangleF = PointBounds(Shown.StichLinePoints)
                            ' Bounds at (200,100), 50 wide and 40 high, put the picture at
                            ' (195,96), so the margin sits around the stitches.
                            G.DrawImage(Shaded, R.Left - 0.1F * R.Width, R.Top - 0.1F * R.Height)
                        End If
                        LastShaded = Clock.ElapsedMilliseconds
                    End If
                    Played += 1
                    ' Lets button clicks and trackbar moves run while this loop holds the UI
                    ' thread; a speed change applies from the next stitch.
                    Application.DoEvents()
                    ' Waits for this stitch's moment; the clock stands still while paused.
                    Do While Canvas.MovieState = "Pause" Or (Canvas.MovieState = "Play" And Clock.ElapsedMilliseconds * Math.Max(1, AppSettings.Defaults.SimulationSpeed) < Played * 1000)
                        If Canvas.MovieState = "Pause" Then Clock.Stop() Else Clock.Start()
                        Application.DoEvents()
                        Threading.Thread.Sleep(1)
                    Loop
                    ' Stop, including the one set on closing, leaves both loops.
                    If Canvas.MovieState <> "Play" Then Exit For
                Next
                If Canvas.MovieState <> "Play" Then Exit For
            Next
        End Using
        ' Whether finished or stopped, the state ends as Stop, so the next Play starts a fresh
        ' movie.
        Canvas.PlayingMovieNow = False
        Canvas.MovieState = "Stop"
    End Sub

    Private Sub PauseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PauseButton.Click
        Try
            MyNewCurrentDocument.MyCanvasControl.MovieState = "Pause"
        Catch ex As Exception

        End Try
    End Sub

    Private Sub StopButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopButton.Click
        Try
            MyNewCurrentDocument.MyCanvasControl.MovieState = "Stop"
        Catch ex As Exception

        End Try
    End Sub

    Private Sub MovieForm_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Try
            ' A stored speed of 0 falls back to 50; any failure here, such as a value outside the
            ' trackbar's range, is silently ignored.
            If AppSettings.Defaults.SimulationSpeed = 0 Then
                AppSettings.Defaults.SimulationSpeed = 50
            End If
            SpeedTrackBar.Value = AppSettings.Defaults.SimulationSpeed
            StitchSpeedLabel.Text = "Speed (" & SpeedTrackBar.Value & " stitches/sec)"

            CalculateStitchStartStop()

            ' Reopens where FormClosed last stored the form's position.
            Me.Left = MyTopForm.JumpStitchDialogLeft
            Me.Top = MyTopForm.JumpStitchDialogTop


        Catch ex As Exception

        End Try
    End Sub



    Private Sub MovieForm_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            MyNewCurrentDocument.MyCanvasControl.MovieState = "Stop"
            MyNewCurrentDocument.MyCanvasControl.PlayingMovieNow = False
            ' Repaints the normal design over what the movie drew.
            MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
            AppSettings.Defaults.SimulationSpeed = SpeedTrackBar.Value

            MyTopForm.JumpStitchDialogLeft = Me.Left
            MyTopForm.JumpStitchDialogTop = Me.Top

        Catch ex As Exception

        End Try
    End Sub

    Private Sub MovieSpeedTickBar_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpeedTrackBar.Scroll
        AppSettings.Defaults.SimulationSpeed = SpeedTrackBar.Value
        StitchSpeedLabel.Text = "Speed (" & SpeedTrackBar.Value & " stitches/sec)"
    End Sub

    Private Sub StartTrackBar_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartTrackBar.Scroll
        AppSettings.Defaults.SimulationStart = StartTrackBar.Value
        ' Keeps start at or below end by dragging end along; EndTrackBar_Scroll does the same the
        ' other way.
        If StartTrackBar.Value > EndTrackBar.Value Then
            EndTrackBar.Value = StartTrackBar.Value
            AppSettings.Defaults.SimulationEnd = EndTrackBar.Value
        End If
        UpdateStartStopLabels()
    End Sub

    Private Sub EndTrackBar_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EndTrackBar.Scroll
        AppSettings.Defaults.SimulationEnd = EndTrackBar.Value
        If EndTrackBar.Value < StartTrackBar.Value Then
            StartTrackBar.Value = EndTrackBar.Value
            AppSettings.Defaults.SimulationStart = StartTrackBar.Value
        End If
        UpdateStartStopLabels()
    End Sub

    Public Sub UpdateStartStopLabels()
        StitchStartLabel.Text = "Start (" & AppSettings.Defaults.SimulationStart & ")"
        StitchEndLabel.Text = "End (" & AppSettings.Defaults.SimulationEnd & ")"
    End Sub

    ''' <summary>
    ''' Counts points the same way PlayMovie walks the parts, so an end at the maximum covers every
    ''' stitch. Maximum is set before Value so the value is in range. An empty design fixes both
    ''' trackbars at 0.
    ''' </summary>
    Public Sub CalculateStitchStartStop()
        Dim TotalStitches As Integer
        For Each MyGraphicPath As GraphicOject In MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects
            If MyGraphicPath.TypeOfStichLine = "Cutwork" Then
                For Each ChildGraphic As GraphicOject In MyGraphicPath.ChildGraphic
                    TotalStitches += ChildGraphic.StichLinePoints.Count
                Next
            Else
                TotalStitches += MyGraphicPath.StichLinePoints.Count
            End If
        Next

        AppSettings.Defaults.SimulationStart = 0
        AppSettings.Defaults.SimulationEnd = TotalStitches
        StartTrackBar.Minimum = 0
        StartTrackBar.Maximum = TotalStitches
        StartTrackBar.Value = AppSettings.Defaults.SimulationStart

        EndTrackBar.Minimum = 0
        EndTrackBar.Maximum = TotalStitches
        EndTrackBar.Value = AppSettings.Defaults.SimulationEnd

        UpdateStartStopLabels()
    End Sub

    Private Sub Me_Move(sender As Object, e As EventArgs) Handles Me.Move
        Try
            ' Moving the form repaints the canvas objects, wiping any movie drawing already on it.
            MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Me_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Try
            MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
        Catch ex As Exception

        End Try
    End Sub
End Class
End Namespace
