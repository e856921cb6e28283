' Fades a new bitmap into a rectangle of a picture box over 30 steps. Each call draws the bitmap
' once more at a higher opacity. The base class advances the shared step counter and reports when
' the fade has finished.
Imports System.Drawing.Imaging

Public Class clsAlphawerteRed
    Inherits clsAnimationBase

    Public Overrides Function ToString() As String
        Return "Alphawertreduzierung (abgeleitete Klasse)"
    End Function
    Public Overrides Function Steps() As Integer

        Return 30

    End Function

    Public Overrides Function Fade(ByVal picBox As System.Windows.Forms.PictureBox, ByVal oldPicture As System.Drawing.Bitmap, ByVal newPicture As System.Drawing.Bitmap, ByVal rect As System.Drawing.Rectangle) As Boolean
        ' return value: true -> still fading
        ' false -> fading is over
        If MyBase.Fade(picBox, oldPicture, newPicture, rect) = False Then

            Return False
        End If
        ' VB's "/" divides as floating point, so step 15 gives 0.5. Steps 1 to 29 are drawn,
        ' because at step 30 the base resets the counter and returns False first.
        Dim AlphaValuePercent As Single = Me.CurrentStep / Me.Steps()
        Dim alphaMatrix As New ColorMatrix

        ' Matrix33 scales alpha, and the rest of the identity matrix keeps the colours unchanged.
        alphaMatrix.Matrix33 = AlphaValuePercent

        Dim alphaAttributes As New ImageAttributes
        alphaAttributes.SetColorMatrix(alphaMatrix)

        ' Drawing goes to the control's screen surface rather than its Image, so each frame lies
        ' over the last until the control repaints.
        Dim g As Graphics = picBox.CreateGraphics()
        Try
            g.DrawImage(newPicture, rect, 0, 0, _
             newPicture.Width, newPicture.Height, _
             GraphicsUnit.Pixel, alphaAttributes)
        Catch ex As Exception

        Finally
            g.Dispose()
            alphaAttributes.Dispose()
        End Try

        Return True

    End Function

End Class
