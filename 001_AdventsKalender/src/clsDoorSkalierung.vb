' Draws two door wings that open outward from the left and right edges of rect over 11 steps. On
' each call the base advances CurrentStep, and the outer edges move out linearly to two fifths of
' the width while rising by z pixels. Each wing is a quadrilateral from the fixed inner edge to
' the moved outer edge. It is filled with a gradient and a wave hatch, outlined with a dotted
' line, and has its outer edge drawn. Frames go onto the screen surface without clearing, so they
' overlay each other.
Imports System.Windows.Forms
Imports System.Drawing

Public Class clsDoorSkalierung
    Inherits clsAnimationBase
    ''' <summary>
    ''' Counts calls in the current run and is reset when the base ends the run, so it tracks
    ''' CurrentStep and lifts the outer edges one pixel per step.
    ''' </summary>
    Private z As Integer

    Public Overrides Function ToString() As String
        Return "AK-TürenSkalierung (abgeleitete Klasse von clsAnimationBase)"
    End Function

    Public Overrides Function Steps() As Integer
        Return 11
    End Function

    Public Overrides Function Fade(ByVal picBox As System.Windows.Forms.PictureBox, ByVal oldPicture As System.Drawing.Bitmap, ByVal newPicture As System.Drawing.Bitmap, ByVal rect As System.Drawing.Rectangle) As Boolean
        ' The bitmaps are passed as Nothing because the base only touches the counter.
        If MyBase.Fade(picBox, Nothing, Nothing, rect) = False Then
            z = 0
            Return False
        End If

        z += 1
        Dim g As Graphics = picBox.CreateGraphics()
        ' For a width of 100 at step 5: 20*2*5/11 = 18.18, which converts to 18. At step 10 it
        ' gives 36, close to the 40 maximum.
        Dim xVec As Integer = ((rect.Width / 5) * 2 * Me.CurrentStep) _
                        / Me.Steps
        Dim pV(3) As Point
        pV(0) = New Point(rect.X, rect.Y)
        pV(1) = New Point(rect.X, rect.Y + rect.Height)
        ' The outer corners sit xVec left of rect and z higher, so the wing appears to swing up
        ' and out.
        pV(2) = New Point(rect.X - xVec, rect.Y + rect.Height - z)
        pV(3) = New Point(rect.X - xVec, rect.Y - z)

        Dim pV2(3) As Point
        pV2(0) = New Point(rect.X + rect.Width, rect.Y)
        pV2(1) = New Point(rect.X + rect.Width, rect.Y + rect.Height)
        pV2(2) = New Point(rect.X + rect.Width + xVec, rect.Y + rect.Height - z)
        pV2(3) = New Point(rect.X + rect.Width + xVec, rect.Y - z)

        Dim pth As New Drawing2D.GraphicsPath
        Dim lgb As New Drawing2D.LinearGradientBrush( _
            rect, _
            Color.FromArgb(255, 200, 200, 150), _
            Color.FromArgb(255, 200, 200, 250), _
            Drawing2D.LinearGradientMode.Horizontal)

        ' The hatch background has alpha 0, so the gradient beneath shows between the waves.
        Dim hBr As New Drawing2D.HatchBrush(Drawing2D.HatchStyle.Wave, Color.FromArgb(0, 0, 0, 0), Color.FromArgb(255, 176, 191, 222))
        Dim ligPen As Pen = New System.Drawing.Pen(Color.DarkOrange, 2)
        ligPen.DashStyle = Drawing2D.DashStyle.Dot
        Dim edgePen As New System.Drawing.Pen(Color.FromArgb(200, 170, 110, 110), 2)
        lgb.GammaCorrection = True


        ' Both polygons share one path, so each fill and outline covers both wings.
        pth.AddPolygon(pV)
        pth.AddPolygon(pV2)
        With g
            .DrawPath(ligPen, pth)
            .FillPath(lgb, pth)
            .FillPath(hBr, pth)
            .DrawLine(edgePen, _
                      rect.X - xVec, _
                      rect.Y - z, _
                      rect.X - xVec, _
                      rect.Y + rect.Height - z)

            .DrawLine(edgePen, _
                      rect.X + rect.Width + xVec, _
                      rect.Y - z, _
                      rect.X + rect.Width + xVec, _
                      rect.Y + rect.Height - z)

            .Dispose()
        End With

        pth.Dispose()
        lgb.Dispose()
        hBr.Dispose()
        ligPen.Dispose()
        edgePen.Dispose()

        Return True
    End Function
End Class
