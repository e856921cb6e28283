Partial Public Class clsPicAdKal

    ''' <summary>
    ''' Runs after the PictureBox has drawn the cover. It lays out the 24 doors anew on each paint,
    ''' so they follow the control's size, and keeps the cover as it stands on the control for the
    ''' animations.
    ''' </summary>
    Private Sub PaintNew(ByVal sender As Object, ByVal e As PaintEventArgs)

        m_MeRectangle = New Rectangle(0, 0, Width, Height)

        ' clsSkalierung cuts its source rectangles out of this picture in the control's coordinates.
        If m_MePicture IsNot Nothing Then m_MePicture.Dispose()
        m_MePicture = Nothing
        If Image IsNot Nothing Then m_MePicture = New Bitmap(Image, Width, Height)

        ' 6 columns by 4 rows, door i is day i + 1 in reading order. The open wings reach 2/5 of
        ' the door's width and 15 px of shadow beyond it on each side, so 9/5 of the width plus
        ' 30 px fit into the cell. The wings rise up to 10 px above the door.
        Dim cellWidth As Integer = Width \ 6
        Dim cellHeight As Integer = Height \ 4
        Dim doorWidth As Integer = (cellWidth - 30) * 5 \ 9
        Dim doorHeight As Integer = cellHeight - 30

        Dim NumberFont As New Font("Arial", 11, FontStyle.Bold, GraphicsUnit.Point)
        Dim framePen As New Pen(Color.FromArgb(200, 170, 110, 110), 2)
        Dim doorBrush As New SolidBrush(Color.FromArgb(60, 255, 255, 255))

        For door As Integer = 0 To 23
            m_RectDoors(door) = New Rectangle(
                (door Mod 6) * cellWidth + (cellWidth - doorWidth) \ 2,
                (door \ 6) * cellHeight + (cellHeight - doorHeight) \ 2,
                doorWidth, doorHeight)

            If m_isOpen(door) Then
                If m_Bitmaps IsNot Nothing AndAlso door < m_Bitmaps.Length AndAlso m_Bitmaps(door) IsNot Nothing Then
                    e.Graphics.DrawImage(m_Bitmaps(door), m_RectDoors(door))
                End If
                DrawShaddow(e, door)
            Else
                e.Graphics.FillRectangle(doorBrush, m_RectDoors(door))
                e.Graphics.DrawRectangle(framePen, m_RectDoors(door))
                Dim SizeFString As SizeF = e.Graphics.MeasureString(m_ArrayNumbers(door), NumberFont)
                e.Graphics.DrawString(m_ArrayNumbers(door), NumberFont, Brushes.White,
                    m_RectDoors(door).X + (m_RectDoors(door).Width - SizeFString.Width) / 2,
                    m_RectDoors(door).Y + (m_RectDoors(door).Height - SizeFString.Height) / 2)
            End If
        Next

        NumberFont.Dispose()
        framePen.Dispose()
        doorBrush.Dispose()

    End Sub

End Class
