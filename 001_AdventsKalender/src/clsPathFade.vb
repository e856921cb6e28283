' Reveals the new picture like a venetian blind over 10 steps. Rect is split into ten horizontal
' bands, each opened from its top by CurrentStep/10 of the band height. The picture is then drawn
' through the union of these bands.
Imports System.Drawing.Drawing2D

Public Class clsPathFade
    Inherits clsAnimationBase
    Public Overrides Function Steps() As Integer
        Return 10
    End Function
    Public Overrides Function ToString() As String
        Return "Pfade (abgeleitete Klasse von clsAnimationBase)"
    End Function
    Public Overrides Function Fade(ByVal picBox As System.Windows.Forms.PictureBox, ByVal oldPicture As System.Drawing.Bitmap, ByVal newPicture As System.Drawing.Bitmap, ByVal rect As System.Drawing.Rectangle) As Boolean

        If MyBase.Fade(picBox, oldPicture, newPicture, rect) = False Then
            Return False
        End If
        Dim g As Graphics
        Dim path As New Drawing2D.GraphicsPath()
        ' For a height of 200 at step 5, each band is 20 px, its open part is 10 px, and bands
        ' start at Y+0, Y+20 and so on.
        For i = 0 To 9
            Dim RectBuf As New Rectangle(rect.X, _
               CInt(rect.Y + i * rect.Height / 10), _
                rect.Width, _
                CInt((rect.Height / 10) * Me.CurrentStep _
                        / Me.Steps))
            path.AddRectangle(RectBuf)
        Next

        ' Draws to the screen surface, so earlier frames stay until the control repaints.
        g = picBox.CreateGraphics()
        g.SetClip(path)
        g.DrawImage(newPicture, rect)

        g.Dispose()
        path.Dispose()

        Return True

    End Function

End Class
