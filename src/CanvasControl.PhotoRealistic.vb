' Renders a stitch path into a thumbnail bitmap, either as a thin black outline or with each
' segment shaded by a gradient, and keeps fill points and text extents in step with the canvas
' objects. The thumbnail routine builds a path from the object's stitch line points, shifts it
' into a bitmap sized to its bounds plus a margin, and draws it. The fill update and the offset
' scan both read and write the shared graphic objects in place.
Option Strict Off
Imports System.Drawing.Drawing2D
Imports System.Threading
Imports System

Namespace QuadaFen
Partial Public Class CanvasControl
    Inherits System.Windows.Forms.UserControl

    Public PlayingMovieNow As Boolean

    Public Sub DrawPhotoRealisticPath(ByRef Graphic As GraphicOject, ByRef ThumbNailBitMap As Bitmap, ByVal Photorealistic As Boolean)
        Try
            Dim MyGraphicsPath As New Drawing2D.GraphicsPath
            ' Each consecutive pair of points becomes one line, so a list of N points adds N-1
            ' segments and a single point adds none.
            For i = 0 To Graphic.StichLinePoints.Count - 2
                MyGraphicsPath.AddLine(Graphic.StichLinePoints(i), Graphic.StichLinePoints(i + 1))
            Next

            Dim Gb As Graphics
            Dim MyRect As RectangleF
            Dim hMat As Drawing2D.Matrix
            Dim penWidth As Integer
            Dim TargetPen As System.Drawing.Pen

            MyRect = MyGraphicsPath.GetBounds()
            hMat = New Drawing2D.Matrix()
            ' The bitmap is 1.2 times the path bounds, and the translation below leaves a 10%
            ' margin on each side. For bounds at (20,30) sized 100x50, the bitmap is 120x60 and
            ' the path moves by (-10,-25), so it starts at (10,5). Zero-width or zero-height
            ' bounds make the Bitmap constructor throw, and the outer catch leaves ThumbNailBitMap
            ' unchanged.
            ThumbNailBitMap = New Bitmap(CInt(1.2 * MyRect.Width), CInt(1.2 * MyRect.Height))
            Gb = Graphics.FromImage(ThumbNailBitMap)
            Gb.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.None
            Gb.Clear(Me.BackColor)
            hMat.Translate(CSng(-(MyRect.Left - 0.1 * MyRect.Width)),
                                   CSng(-(MyRect.Top - 0.1 * MyRect.Height)))
            MyGraphicsPath.Transform(hMat)
            penWidth = 1
            TargetPen = New Pen(Color.Black, penWidth)

            Dim TickCounter As Int32
            TickCounter = GetTickCount()

            If Photorealistic = False Then
                Gb.DrawPath(TargetPen, MyGraphicsPath)
            Else

                Dim hbrush As System.Drawing.Drawing2D.LinearGradientBrush
                Dim TurnColor As Color
                Dim BlendControlMultiColor As System.Drawing.Drawing2D.ColorBlend
                ' The turn color is 20% of each channel of the object's color, so a red of 200
                ' becomes 40. It darkens both ends of every segment.
                TurnColor = Color.FromArgb(255,
                                           Graphic.Color.R * 20 / 100,
                                           Graphic.Color.G * 20 / 100,
                                           Graphic.Color.B * 20 / 100)
                Dim pDarkTurn As Color = TurnColor
                Dim pColor As Color = Graphic.Color
                BlendControlMultiColor = New ColorBlend
                BlendControlMultiColor = New ColorBlend(3)
                BlendControlMultiColor.Colors(0) = pDarkTurn
                BlendControlMultiColor.Colors(1) = pColor
                BlendControlMultiColor.Colors(2) = pDarkTurn
                BlendControlMultiColor.Positions(0) = 0
                BlendControlMultiColor.Positions(1) = 0.5
                ' The blend runs dark, full color, dark along the segment, which gives each stitch
                ' a shaded, rounded look.
                BlendControlMultiColor.Positions(2) = 1

                ' PlayingMovieNow is True only while the segments are being drawn. The inner catch
                ' keeps any failure from skipping the reset below.
                PlayingMovieNow = True
                For i = 0 To MyGraphicsPath.PathData.Points.Count - 2
                    Dim P1 As New PointF(MyGraphicsPath.PathData.Points(i).X, MyGraphicsPath.PathData.Points(i).Y)
                    Dim P2 As New PointF(MyGraphicsPath.PathData.Points(i + 1).X, MyGraphicsPath.PathData.Points(i + 1).Y)
                    Dim Ptf1 As New PointF(P1.X, P1.Y)
                    Dim Ptf2 As New PointF(P2.X, P2.Y)
                    ' Segments whose two points are equal are skipped, because a gradient brush
                    ' needs two distinct points.
                    If Not P1 = P2 Then
                        Try
                            hbrush = New System.Drawing.Drawing2D.LinearGradientBrush(Ptf1,
                                     Ptf2, Color.Black, Color.Black)
                            hbrush.InterpolationColors = BlendControlMultiColor
                            ' The stroke width scales with zoom: at a zoom of 1.5 it is 9 pixels.
                            TargetPen = New Pen(hbrush, 6 * CurrentZoomValue)
                            Gb.DrawLine(TargetPen, Ptf1, Ptf2)
                            TargetPen.Dispose()
                            hbrush.Dispose()
                        Catch ex As Exception
                            ' A segment that fails to draw is dropped after a 100 ms pause, and
                            ' the loop goes on to the next one.
                            Thread.Sleep(100)
                        End Try
                    End If
                Next
                PlayingMovieNow = False
            End If
            Gb.Dispose()
        Catch ex As Exception

        End Try
    End Sub

    Public Sub UpdateFillObjectPoints()
        Dim CopyFillObject As GraphicOject
        ' This runs only when the first object is in manual fill. MyGraphicObjects must hold at
        ' least one object, since nothing here catches an empty list.
        If MyGraphicObjects(0).FillState = "Manual" Then
            ' A copy is taken first because the loop below clears the first object's own points.
            CopyFillObject = CopyClasses.CopyClass(MyGraphicObjects(0))
            For Each MyObject In MyGraphicObjects
                MyObject.StichObjectPoints.Clear()
                MyObject.FillState = "Manual"
                MyObject.PathNeedsUpdate = True
                MyObject.StichesNeedUpdate = True
            Next
            For i = 0 To CopyFillObject.StichObjectPoints.Count - 1

                ' Only points strictly below ProgWidth and ProgHeight are kept, so a point exactly
                ' on either limit is dropped. There is no lower bound.
                If CopyFillObject.StichObjectPoints(i).X < CopyFillObject.ProgWidth And
                            CopyFillObject.StichObjectPoints(i).Y < CopyFillObject.ProgHeight Then
                    MyGraphicObjects(0).StichObjectPoints.Add(New PointF(CopyFillObject.StichObjectPoints(i).X,
                                                      CopyFillObject.StichObjectPoints(i).Y))
                End If
            Next
            DrawJustObjects(True)
        End If
    End Sub

    Public Sub SetMaxEndOffset(ByRef MyGraphic As GraphicOject)
        Try
            ' This seeds the maximum and minimum. An empty ChildGraphic or an empty point list throws, and the
            ' catch leaves both offsets as they were.
            MyGraphic.TextEndOffset = CInt(MyGraphic.ChildGraphic(0).StichLinePoints(0).X)
            MyGraphic.TextStartOffset = CInt(MyGraphic.ChildGraphic(0).StichLinePoints(0).X)
            ' The scan covers every point of every child and keeps the largest X as the end and
            ' the smallest as the start. For X values 3.4, 10.6 and -2, the start becomes -2 and
            ' the end becomes 11, because of rounding to Integer.
            For i = 0 To MyGraphic.ChildGraphic.Count - 1
                Dim copyChar As GraphicOject = MyGraphic.ChildGraphic(i)
                For j = 0 To copyChar.StichLinePoints.Count - 1
                    If MyGraphic.TextEndOffset < copyChar.StichLinePoints(j).X Then
                        MyGraphic.TextEndOffset = copyChar.StichLinePoints(j).X

                    End If
                    If MyGraphic.TextStartOffset > copyChar.StichLinePoints(j).X Then
                        MyGraphic.TextStartOffset = copyChar.StichLinePoints(j).X
                    End If

                Next
            Next
        Catch ex As Exception

        End Try
    End Sub

End Class
End Namespace
