''' <summary>
''' Base for step-driven animations. Each Fade call increments the public CurrentStep and returns
''' True while it is below Steps. When it reaches Steps, the counter goes back to zero and False
''' ends the animation. Subclasses override Steps and call this Fade first. With the base Steps of
''' 0, the first call ends at once.
''' </summary>
Public Class clsAnimationBase

    ' Memberfelder

    ' CurrentStep gibt den aktuellen Animationsschritt an
    Public CurrentStep As Integer

    Public Overrides Function ToString() As String
        Return "(BasisKlasse)"
    End Function


    Public Overridable Function Steps() As Integer
        Return 0
    End Function

    Public Overridable Function Fade(ByVal PicBox As PictureBox, _
                                    ByVal oldPicture As Bitmap, _
                                    ByVal newBitmap As Bitmap, _
                                    ByVal rect As Rectangle) As Boolean

        ' Schritt-Zähler inkrementieren
        Me.CurrentStep += 1

        If (Me.CurrentStep >= Me.Steps) Then

            Me.CurrentStep = 0
            Return False
        End If
        Return True
    End Function
End Class
