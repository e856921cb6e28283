Public Class clsSkalierung
    Inherits clsAnimationBase


    ''' <summary>
    ''' Gibt den individuellen Namen der Animationsklasse zurück
    ''' </summary>
    ''' <returns>Name der Animationsklasse</returns>
    Public Overrides Function ToString() As String
        Return "Skalierung (abgeleitete Klasse von clsAnimationBase)"
    End Function


    ''' <summary>
    ''' Berechnet die benötigte Anzahl Zwischenbilder
    ''' </summary>
    ''' <returns>Anzahl Bilder</returns>
    Overrides Function Steps() As Integer
        Return 30
    End Function

    ''' <summary>
    ''' Ersetzt clsAnimationBase.Fade() zum überlagernden Anzeigen von zwei Bildern
    ''' </summary>
    Overrides Function Fade(ByVal picBox As System.Windows.Forms.PictureBox, ByVal oldPicture As System.Drawing.Bitmap, ByVal newPicture As System.Drawing.Bitmap, ByVal rect As Drawing.Rectangle) As Boolean
        Dim graf As Drawing.Graphics
        Dim PicWidth As Integer
        Dim NewRect As Drawing.Rectangle   'Zielgröße des komplett neuen Bildes
        Dim newX As Integer     'neue Startposition X
        Dim pen As Drawing.Pen

        Dim def_quelleRechts As Drawing.Rectangle   'definiert das Teilbild der rechten Bildhälfte als Quellbild
        Dim def_partLinks As Drawing.Rectangle   'Position des Teilbildes der linken Bildhälfte als Zielbild
        Dim def_partRechts As Drawing.Rectangle  'Position des Teilbildes der rechten Bildhälfte als Zielbild
        Dim def_quelleLinks As Drawing.Rectangle  'Position des Teilbildes der linken Bildhälfte als Quellbild

        ' If the base check fails, nothing is drawn.
        If Not (MyBase.Fade(picBox, oldPicture, newPicture, rect)) Then
            Return False
        End If

        ' The "/" gives a Double that is rounded into the Integer. With width 300 at step 10 of
        ' 30, this gives 100.
        PicWidth = (rect.Width * CurrentStep) / Steps()
        ' Centres the new picture: with X 0, width 300 and PicWidth 100, newX is 100.
        newX = rect.X + (rect.Width / 2) - (PicWidth / 2)
        Dim Offset As Integer
        Offset = rect.Width / 2
        Dim LeftOffset As Integer
        ' Grows from 0 up to Offset when CurrentStep equals Steps(), so both old halves shrink to
        ' zero width.
        LeftOffset = (Offset * CurrentStep) / Steps()

        NewRect = New Drawing.Rectangle(newX, rect.Y, PicWidth, rect.Height)
        def_partLinks = New Drawing.Rectangle(rect.X, rect.Y, Offset - LeftOffset, rect.Height)
        def_quelleLinks = New Drawing.Rectangle(rect.X, rect.Y, Offset, rect.Height)
        def_partRechts = New Drawing.Rectangle(rect.X + Offset + LeftOffset, rect.Y, Offset - LeftOffset, rect.Height)
        def_quelleRechts = New Drawing.Rectangle(rect.X + Offset, rect.Y, Offset, rect.Height)
        pen = New Drawing.Pen(Drawing.Color.FromArgb(150, 253, 127, 24), 2)
        pen.DashStyle = Drawing.Drawing2D.DashStyle.DashDotDot
        Dim linePen As New Drawing.Pen(Drawing.Color.FromArgb(200, 170, 110, 110), 2)

        graf = picBox.CreateGraphics

        With graf
            ' The whole left half is squeezed into the shrinking target, not cropped.
            .DrawImage(oldPicture, def_partLinks, def_quelleLinks, Drawing.GraphicsUnit.Pixel)
            .DrawRectangle(pen, def_partLinks)
            .DrawImage(oldPicture, def_partRechts, def_quelleRechts, Drawing.GraphicsUnit.Pixel)
            .DrawRectangle(pen, def_partRechts)
            ' Drawn after the old halves so it covers them where they overlap.
            .DrawImage(newPicture, NewRect)
            ' Guide lines come last so they stay visible over both pictures.
            .DrawLine(linePen, rect.X + Offset - 1 - LeftOffset, rect.Y, rect.X + Offset - 1 - LeftOffset, rect.Y + rect.Height)
            .DrawLine(linePen, rect.X + Offset + 1 + LeftOffset, rect.Y, rect.X + Offset + 1 + LeftOffset, rect.Y + rect.Height)
            .Dispose()
        End With
        pen.Dispose()
        linePen.Dispose()


        Return True
    End Function

End Class
