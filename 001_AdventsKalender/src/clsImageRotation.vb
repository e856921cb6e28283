' Reveals the new picture over 91 steps. It grows from the centre of rect while rotating about
' rect's midpoint, and everything is clipped to rect. Each call uses CurrentStep from the base to
' set the image size and the rotation angle.
Imports System.Drawing
Imports System.Drawing.Drawing2D

Public Class clsImageRotation
    Inherits clsAnimationBase
    Public Overrides Function ToString() As String
        Return "Rotation (abgeleitete Klasse von clsAnimationBase)"
    End Function

    Public Overrides Function Steps() As Integer
        Return 91
    End Function


    Public Overrides Function Fade(ByVal picBox As System.Windows.Forms.PictureBox, ByVal oldPicture As System.Drawing.Bitmap, ByVal newPicture As System.Drawing.Bitmap, ByVal rect As System.Drawing.Rectangle) As Boolean
        If MyBase.Fade(picBox, oldPicture, newPicture, rect) = False Then
            Return False
        End If

        Dim g As Graphics = picBox.CreateGraphics()

        ' For a width of 200 at step 45: 200*45/91 = 98.9, which converts to 99.
        Dim Width As Integer = (rect.Width * Me.CurrentStep) _
                        / Me.Steps
        Dim Height As Integer = (rect.Height * Me.CurrentStep) _
                        / Me.Steps

        ' Offsets by half the shrink so the scaled image stays centred in rect.
        Dim imgX As Integer = rect.X + (rect.Width / 2) - (Width / 2)
        Dim imgY As Integer = rect.Y + (rect.Height / 2) - (Height / 2)

        ' 360/91 = 3.96, which is stored as the Integer 4. The last drawn step, 90, therefore
        ' turns 360 degrees and ends upright.
        Dim rPerStep As Integer = 360 / Me.Steps()

        Dim MxRot As New System.Drawing.Drawing2D.Matrix
        Dim MidPoint As New PointF(CInt(rect.X + (rect.Width / 2)), CInt(rect.Y + (rect.Height / 2)))

        Dim path As New System.Drawing.Drawing2D.GraphicsPath
        path.AddRectangle(rect)
        Dim clip As New Region(path)

        ' The clip is set while the transform is still identity, so it is the unrotated rect.
        g.SetClip(clip, Drawing2D.CombineMode.Replace)

        MxRot.RotateAt(Me.CurrentStep * rPerStep, MidPoint, System.Drawing.Drawing2D.MatrixOrder.Append)
        g.Transform = MxRot
        g.DrawImage(newPicture, imgX, imgY, Width, Height)

        g.Dispose()
        path.Dispose()
        clip.Dispose()
        MxRot.Dispose()

        Return True
    End Function
End Class
