' Shows an advent calendar as a picture box that fills its parent. The constructor picks a picture
' folder and cover image from a backup level and registry values, loads every matching file into
' m_Bitmaps, and wires the paint, mouse and timer handlers. A click on a closed door first checks
' the door's date against today, or against a trial day. It then plays a sound and starts a chain
' of three Windows Forms timers: m_BmpTimer animates inside the door, m_DoorTimer animates the
' door itself, and m_LastTimer runs the same animation over m_MeRectangle before AfterTimersTick
' shows the full picture with its date text. m_PicIndex, m_AnimationBase and m_bolTimersAreRunning
' are shared along that chain, and Option Compare Text makes every = string test here ignore case,
' including the language codes in strSprachwahl.
Option Compare Text

Imports System.Runtime.InteropServices

Partial Public Class clsPicAdKal
    Inherits PictureBox

    ''' <summary>
    ''' DoorsClick sets an entry before the animation starts, and both mouse handlers test it, so a
    ''' door that has been opened is never started again.
    ''' </summary>
    Public m_isOpen(23) As Boolean '0 to 23 because wave order is not open in
    'the same order ald the doors have to be shown!
    <VBFixedString(2)> Private m_ArrayNumbers(23) As String

    ''' <summary>
    ''' Index 0 to 23 of the door being animated; every timer stage and AfterTimersTick use it to
    ''' pick the door rectangle, the bitmap and the label.
    ''' </summary>
    Private m_PicIndex As Integer
    ''' <summary>
    ''' Door hit areas in control coordinates. The hit tests use strict comparisons, so a point
    ''' exactly on an edge belongs to no door.
    ''' </summary>
    Private m_RectDoors(23) As Rectangle
    ''' <summary>
    ''' Holds one bitmap per file found in the picture folder, indexed like the doors. It stays
    ''' Nothing if loading fails, and it is shorter than 24 when fewer files exist.
    ''' </summary>
    Private m_Bitmaps() As Bitmap
    ''' <summary>
    ''' Animation shared by m_BmpTimer and m_LastTimer. PrepairTimers points it at m_AlphawerteRed,
    ''' m_Skalierung, m_ImageRotation or m_PathFade before any tick, so the instance created in the
    ''' constructor is replaced.
    ''' </summary>
    Private m_AnimationBase As clsAnimationBase
    Private m_ImageRotation As clsImageRotation
    Private m_Skalierung As clsSkalierung
    ''' <summary>
    ''' Used only by m_DoorTimer, which calls its Fade without bitmaps to animate the door rectangle
    ''' itself.
    ''' </summary>
    Private m_DoorSkalierung As clsDoorSkalierung
    Private m_AlphawerteRed As clsAlphawerteRed
    Private m_PathFade As clsPathFade

    ''' <summary>
    ''' Passed unchanged to every Fade call made by m_BmpTimer and m_LastTimer.
    ''' </summary>
    Private m_MePicture As Bitmap
    Private m_MeRectangle As Rectangle

    ''' <summary>
    ''' When True, opening a door plays the music file that intSemMusicLoaded selects; the value is
    ''' read only at the moment a door starts opening.
    ''' </summary>
    Private m_WaveOn As Boolean

    'to prevent the cursor from being the "Open Hand" in the gap times 
    Private m_bolTimersAreRunning As Boolean

    ''' <summary>
    ''' Last stage, run over m_MeRectangle; when its animation ends, its handler calls
    ''' AfterTimersTick.
    ''' </summary>
    Private WithEvents m_LastTimer As Timer
    ''' <summary>
    ''' First stage, run inside the door rectangle; PrepairTimers sets its interval and starts it.
    ''' </summary>
    Private WithEvents m_BmpTimer As Timer
    ''' <summary>
    ''' Second stage, with a fixed 70 ms interval, started by m_BmpTimer_Tick when the first stage
    ''' ends.
    ''' </summary>
    Private WithEvents m_DoorTimer As Timer

    'WaveSound
    <DllImport("winmm.dll", EntryPoint:="sndPlaySoundA")> Public Shared Function PlayWave( _
    ByVal lpszName As String, ByVal dwFlags As Int32) As Int32

    End Function

    Const SND_ASYNC As Int32 = &H1 'playing in background would not
    'stop the own soundtrack(form load) when reaching form rendering
    Const SND_LOOP As Int32 = &H8
    Const SND_MEMORY As Int32 = &H4

    ''' <summary>
    ''' The folder migration runs first, so pictures moved out of the old folder are already in the
    ''' own folder when the level checks below look for them.
    ''' </summary>
    Public Sub New()
        Bilderordner_bereinigen()

        'Get pictures from old folder

        Dock = DockStyle.Fill
        ' StretchImage scales the cover image to whatever size Dock Fill gives the control.
        SizeMode = PictureBoxSizeMode.StretchImage

        ' Both paths stay empty unless one of the level branches below sets them.
        Dim strPictureDirectory As String = ""
        Dim strFrontPath As String = ""

        'GetDirectories back in a backupStyle declared in Module1
        If intPictureSicherungGewählt = 4 Then
            ' Level 4 uses the shipped picture folder and its cover picture.
            strPictureDirectory = PictureDirectoryNorsania
            strFrontPath = PictureDirectoryNorsania &
                "\" & My.MySettings.Default.FrontPictureNorsania
        End If

        'ckeck weiter ob Dateien beim User vorhanden sind als Level 1
        Try
            ' Level 1 uses the own folder. Bild10.jpg stands for the whole set; if it is missing,
            ' every shipped file is copied over first, overwriting files with the same name.
            If intPictureSicherungGewählt = 1 Then
                'check firstly if Bild10 is there to decide
                If IO.File.Exists(PictureDirectoryEigen & "\" & "Bild10.jpg") Then

                    strPictureDirectory = PictureDirectoryEigen

                    'Try to recreate picture folder before using the pictures again
                Else

                    Dim strPicfile As String
                    Dim checkPicFileInfo As IO.FileInfo
                    For Each strPicfile In My.Computer.FileSystem.GetFiles(PictureDirectoryNorsania)
                        checkPicFileInfo = _
                            New IO.FileInfo(strPicfile)
                        My.Computer.FileSystem.CopyFile(
                            strPicfile, PictureDirectoryEigen &
                            "\" & checkPicFileInfo.Name, True)
                    Next strPicfile

                    strPictureDirectory = PictureDirectoryEigen

                End If

                'keep going if pictures eigen are still all there
                If IO.File.Exists(PictureDirectoryEigen _
                & "\" & My.MySettings.Default.FrontPictureEigen) Then

                    ' Cover lookup order: the own cover first, then the replacement name, and the
                    ' shipped cover as the last resort.
                    strFrontPath = PictureDirectoryEigen &
                        "\" & My.MySettings.Default.FrontPictureEigen

                ElseIf IO.File.Exists(PictureDirectoryEigen & My.MySettings.Default.FrontPictureEigenErsatz) Then

                    strFrontPath = PictureDirectoryEigen & My.MySettings.Default.FrontPictureEigenErsatz

                Else

                    strFrontPath = PictureDirectoryNorsania &
                        "\" & My.MySettings.Default.FrontPictureNorsania

                End If

            End If

        Catch ex As Exception
            ' Any exception in the level 1 steps, such as a failed copy, falls back to the shipped
            ' pictures for this run and stores level 4 in the registry for the next start.
            strPictureDirectory = PictureDirectoryNorsania

            strFrontPath = PictureDirectoryNorsania &
                "\" & My.MySettings.Default.FrontPictureNorsania

            Dim er As Exception
            Try

                'Give value Pictureslevel = 4 to automatically try and copy pictures Eigen again when started again
                'change console output from form load to registry, to work with vb.net form
                RKey = strRegBasisKey & My.Application.Info.ProductName

                ' OpenSubKey returns Nothing when the key is absent; BasisKey.Name then throws,
                ' and the empty Catch skips the registry write.
                BasisKey = My.Computer.Registry.CurrentUser.OpenSubKey(RKey)

                KeyName = BasisKey.Name
                My.Computer.Registry.SetValue(KeyName, "PictureSicherungGewählt", 4)

                BasisKey.Close()

            Catch er
            End Try
        End Try

        'ckeck weiter ob in der Registry das nächste Verzeichnis liegt als Level 2
        Try
            ' Level 2 takes the folder from the registry value GeschenkOrdner and looks for the
            ' shipped cover file name inside that folder.
            If intPictureSicherungGewählt = 2 Then

                Try

                    RKey = strRegBasisKey & My.Application.Info.ProductName
                    BasisKey = My.Computer.Registry.CurrentUser.OpenSubKey(RKey)

                    KeyName = BasisKey.Name

                    strPictureDirectory = CStr(My.Computer.Registry.GetValue(KeyName,
                                "GeschenkOrdner", Nothing))

                    BasisKey.Close()

                Catch ex As Exception

                End Try

                ' Nothing or "" means the registry value GeschenkOrdner was missing or could not
                ' be read, since a failing read is swallowed above.
                If String.IsNullOrEmpty(strPictureDirectory) Then

                    Try

                        RKey = strRegBasisKey & My.Application.Info.ProductName
                        BasisKey = My.Computer.Registry.CurrentUser.OpenSubKey(RKey)

                        KeyName = BasisKey.Name

                        'Geschenkordner nicht in reg gefunden, deshalb
                        'Original Ordner zerstört, Level 1 Array gewählt
                        My.Computer.Registry.SetValue(KeyName,
                                    "PictureSicherungGewählt", 1)

                        BasisKey.Close()

                    Catch ex As Exception
                    End Try

                    ' Leaving here ends the constructor, so the cover image, bitmaps, animation
                    ' objects, timers, handlers and door labels below are not set up for this
                    ' instance. The registry now holds level 1 for the next start.
                    Exit Sub

                Else
                    strFrontPath = strPictureDirectory &
                        "\" & My.MySettings.Default.FrontPictureNorsania
                End If
            End If

        Catch ey As Exception
            ' Catches whatever the inner Try blocks let through and applies the same fallback as
            ' level 1: shipped pictures now, level 4 at the next start.
            strPictureDirectory = PictureDirectoryNorsania

            strFrontPath = PictureDirectoryNorsania &
                "\" & My.MySettings.Default.FrontPictureNorsania

            Dim er As Exception
            Try

                'Give value Pictureslevel = 4 
                'Try and copy pictureBackup eigen again when started again
                RKey = strRegBasisKey & My.Application.Info.ProductName
                BasisKey = My.Computer.Registry.CurrentUser.OpenSubKey(RKey)


                KeyName = BasisKey.Name
                My.Computer.Registry.SetValue(KeyName, "PictureSicherungGewählt", 4)

                BasisKey.Close()

            Catch er
            End Try
        End Try

        ' The stream is not closed, because an image made by Image.FromStream needs its stream
        ' open for its lifetime. A missing or unreadable cover leaves Me.Image unset.
        Try
            'Paint background
            Me.Image = Image.FromStream(IO.File.OpenRead(strFrontPath))
        Catch
        End Try

        'load pictures from calendar
        Dim strCalenderFile As String
        Dim allFiles() As String

        ' Each file matching the PictureFormat pattern becomes one bitmap, in the order GetFiles
        ' returns the files, so file i becomes door i. If one file fails to load, the loop stops
        ' and the remaining entries stay Nothing.
        Try
            i = 0
            allFiles = IO.Directory.GetFiles(strPictureDirectory, My.MySettings.Default.PictureFormat)
            ' Length - 1 makes the array fit the file count exactly; with no matching files this
            ' is ReDim to -1, which gives an empty array.
            ReDim m_Bitmaps(allFiles.Length - 1)
            For Each strCalenderFile In allFiles

                m_Bitmaps(i) = New Bitmap(strCalenderFile)
                i += 1

            Next
        Catch
        End Try

        m_AnimationBase = New clsAnimationBase
        m_ImageRotation = New clsImageRotation
        m_Skalierung = New clsSkalierung
        m_DoorSkalierung = New clsDoorSkalierung
        m_AlphawerteRed = New clsAlphawerteRed
        m_PathFade = New clsPathFade
        ' The timers start disabled. PrepairTimers sets the intervals of m_BmpTimer and
        ' m_LastTimer just before the chain begins.
        m_LastTimer = New Timer
        m_LastTimer.Enabled = False
        m_BmpTimer = New Timer
        m_BmpTimer.Enabled = False
        m_DoorTimer = New Timer
        m_DoorTimer.Enabled = False
        m_DoorTimer.Interval = 70

        'audio option for front page on initialisation = true
        m_WaveOn = True

        ' The handlers carry no Handles clause, so these AddHandler calls are their only wiring;
        ' without them neither the clicks nor the timer ticks would reach this code.
        AddHandler Paint, AddressOf Me.PaintNew
        AddHandler MouseUp, AddressOf Me.DoorsClick
        AddHandler MouseMove, AddressOf Me.CursorOverClosedDoor
        AddHandler m_LastTimer.Tick, AddressOf Me.m_LastTimer_Tick
        AddHandler m_BmpTimer.Tick, AddressOf Me.m_BmpTimer_Tick
        AddHandler m_DoorTimer.Tick, AddressOf Me.m_DoorTimer_Tick

        ' PrepairTimers, the door number drawing and AfterTimersTick all read these labels.
        InitArrayNumbers()

    End Sub

    ''' <summary>
    ''' DoorsClick reads this only when a door starts opening, so a change takes effect with the
    ''' next door.
    ''' </summary>
    Public Property WaveOn() As Boolean
        Get
            Return m_WaveOn
        End Get
        Set(value As Boolean)
            m_WaveOn = value
        End Set
    End Property

    ''' <summary>
    ''' Every label is two characters wide, with a leading space for 1 to 9. " 5" is drawn on the
    ''' door as it is, and CInt in PrepairTimers ignores the space and reads it as 5.
    ''' </summary>
    Private Sub InitArrayNumbers()
        m_ArrayNumbers(0) = " 1"
        m_ArrayNumbers(1) = " 2"
        m_ArrayNumbers(2) = " 3"
        m_ArrayNumbers(3) = " 4"
        m_ArrayNumbers(4) = " 5"
        m_ArrayNumbers(5) = " 6"
        m_ArrayNumbers(6) = " 7"
        m_ArrayNumbers(7) = " 8"
        m_ArrayNumbers(8) = " 9"
        m_ArrayNumbers(9) = "10"
        m_ArrayNumbers(10) = "11"
        m_ArrayNumbers(11) = "12"
        m_ArrayNumbers(12) = "13"
        m_ArrayNumbers(13) = "14"
        m_ArrayNumbers(14) = "15"
        m_ArrayNumbers(15) = "16"
        m_ArrayNumbers(16) = "17"
        m_ArrayNumbers(17) = "18"
        m_ArrayNumbers(18) = "19"
        m_ArrayNumbers(19) = "20"
        m_ArrayNumbers(20) = "21"
        m_ArrayNumbers(21) = "22"
        m_ArrayNumbers(22) = "23"
        m_ArrayNumbers(23) = "24"

    End Sub

    'procedure to move calendar files from the old picture folder into the own picture folder
    Public Sub Bilderordner_bereinigen()

        ' When the old folder exists, the own folder is emptied first. Each old file is then
        ' copied in under a new name and deleted, and finally the old folder itself is removed.
        Dim strFileOldFolder, strFileEigen As String
        Dim strOldFolder As String
        strOldFolder = strKalenderStammverzeichnis &
            My.MySettings.Default.PictureDirectoryNeu2
        strFileEigen = PictureDirectoryEigen
        Dim Eigenfile As String

        'copy pictures going to bin in case there are files defect
        'in formerly old pictures folder and remove folder traces
        Try
            If System.IO.Directory.Exists(strOldFolder) Then
                Try

                    ' Emptying the own folder is best effort: a failing delete skips the remaining
                    ' deletes, but the copy step still runs.
                    If System.IO.Directory.Exists(strFileEigen) Then

                        For Each Eigenfile In My.Computer.FileSystem.GetFiles(strFileEigen)
                            My.Computer.FileSystem.DeleteFile(Eigenfile)
                        Next Eigenfile

                    End If

                Catch
                End Try

                ' h counts every file, ZTitle.jpg included, so the names can skip a number. With
                ' ZTitle.jpg as the third file, the files become Bild1, Bild2, ZTitle and Bild4.
                h = 1

                For Each strFileOldFolder In My.Computer.FileSystem.GetFiles(strOldFolder)
                    ' Option Compare Text makes this match ignore case, so ztitle.jpg also keeps
                    ' its name. The name alone is compared, as GetFiles joins with the platform's
                    ' separator.
                    If IO.Path.GetFileName(strFileOldFolder) = "ZTitle.jpg" Then
                        My.Computer.FileSystem.CopyFile(strFileOldFolder, _
                                                        strFileEigen & "\ZTitle.jpg", True)
                    Else
                        My.Computer.FileSystem.CopyFile(strFileOldFolder, _
                                                    strFileEigen & "\Bild" & h & ".jpg", True)
                    End If
                    ' Each source file is deleted right after its copy. If a copy throws, the
                    ' outer Catch ends the move, and the cleanup loop below is skipped as well.
                    My.Computer.FileSystem.DeleteFile(strFileOldFolder)
                    h = h + 1
                Next strFileOldFolder

                ' Removes any files still left in the old folder after the move loop.
                For Each strFileOldFolder In My.Computer.FileSystem.GetFiles(strOldFolder)
                    My.Computer.FileSystem.DeleteFile(strFileOldFolder)
                Next strFileOldFolder
            End If
        Catch
        End Try

        Try
            ' Directory.Delete without recursion removes only an empty folder; when files remain
            ' or the folder is absent, the exception is swallowed.
            System.IO.Directory.Delete(strOldFolder)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Fills a half-transparent grey shape beside each side of the door, then draws the wings and
    ''' the number on top. Each shadow reaches 15 px further out than the wing and starts 5 px
    ''' lower. Example: for a door at X 100, Y 50 with width 50, the left wing ends at x 80 with its
    ''' top at y 40, and its shadow ends at x 65 with its top at y 45.
    ''' </summary>
    Private Sub DrawShaddow( _
ByVal e As PaintEventArgs, intDoorNum As Integer)

        Dim rectOpenDoor As Rectangle = m_RectDoors(intDoorNum)
        Dim pointsDoorsLeft(3) As PointF
        Dim pointsDoorsRight(3) As PointF
        Dim shadowBrush As New SolidBrush(Color.FromArgb(120, 100, 100, 100))

        pointsDoorsLeft(0) = New PointF(rectOpenDoor.X, _
            rectOpenDoor.Y + rectOpenDoor.Height)

        pointsDoorsLeft(1) = New PointF(CInt(rectOpenDoor.X - rectOpenDoor.Width / 5 * 2) - 15, _
             rectOpenDoor.Y + rectOpenDoor.Height - 5)

        pointsDoorsLeft(2) = New PointF(CInt(rectOpenDoor.X - rectOpenDoor.Width / 5 * 2) - 15, _
             rectOpenDoor.Y - 5)

        pointsDoorsLeft(3) = New PointF(rectOpenDoor.X, rectOpenDoor.Y)

        pointsDoorsRight(0) = New PointF(rectOpenDoor.X + rectOpenDoor.Width, _
           rectOpenDoor.Y)

        pointsDoorsRight(1) = New PointF(rectOpenDoor.X + rectOpenDoor.Width, _
            rectOpenDoor.Y + rectOpenDoor.Height)

        pointsDoorsRight(2) = New PointF(CInt(rectOpenDoor.X + rectOpenDoor.Width + _
            rectOpenDoor.Width / 5 * 2) + 15, rectOpenDoor.Y + rectOpenDoor.Height - 5)

        pointsDoorsRight(3) = New PointF(CInt(rectOpenDoor.X + rectOpenDoor.Width + _
            rectOpenDoor.Width / 5 * 2) + 15, rectOpenDoor.Y - 5)

        e.Graphics.FillPolygon(shadowBrush, pointsDoorsLeft)
        e.Graphics.FillPolygon(shadowBrush, pointsDoorsRight)
        shadowBrush.Dispose()
        DrawOpenDoorNumber(e, intDoorNum)

    End Sub

    ''' <summary>
    ''' Draws the two open wings, hinged at the door's left and right edges. Each wing is 2/5 of the
    ''' door width wide and raised 10 px at its outer edge, and a darker line is stroked along the
    ''' outer edges. The returned path holds only the left wing, and the caller disposes it.
    ''' </summary>
    Private Function DrawOpenDoor( _
    ByVal e As PaintEventArgs, _
    intDoorNum As Integer) _
    As System.Drawing.Drawing2D.GraphicsPath

        'local vars
        Dim pointsDoorsleft(3) As Point
        Dim pointsDoorsRight(3) As Point
        Dim pointsOcclusionLeft(2) As Point
        Dim pointsOcclusionRight(2) As Point

        Dim rectOpenDoor As Rectangle
        rectOpenDoor = m_RectDoors(intDoorNum)

        Dim openDoorPath As Drawing2D.GraphicsPath
        Dim blueBrush As Drawing2D.LinearGradientBrush
        Dim wavePatternBrush As Drawing2D.HatchBrush
        Dim outlinePen As Pen
        Dim occlusionPen As Pen

        'Open Doors must first be established to then be cut
        'from drawing the whole calendarcover when not to be hidden (Wave)
        'The painting done insde this Porcedure
        pointsDoorsleft(0) = New Point(rectOpenDoor.X, _
            rectOpenDoor.Y)

        pointsDoorsleft(1) = New Point(rectOpenDoor.X, _
            rectOpenDoor.Y + rectOpenDoor.Height)

        ' Width / 5 * 2 uses floating-point division and is converted to Integer for the Point; a
        ' width of 50 gives 20.
        pointsDoorsleft(2) = New Point(rectOpenDoor.X - rectOpenDoor.Width / 5 * 2, _
            rectOpenDoor.Y + rectOpenDoor.Height - 10)

        pointsDoorsleft(3) = New Point(rectOpenDoor.X - rectOpenDoor.Width / 5 * 2, _
             rectOpenDoor.Y - 10)

        pointsDoorsRight(0) = New Point(rectOpenDoor.X + rectOpenDoor.Width, _
           rectOpenDoor.Y)

        pointsDoorsRight(1) = New Point(rectOpenDoor.X + rectOpenDoor.Width, _
            rectOpenDoor.Y + rectOpenDoor.Height)

        pointsDoorsRight(2) = New Point(rectOpenDoor.X + rectOpenDoor.Width + _
            rectOpenDoor.Width / 5 * 2, rectOpenDoor.Y + rectOpenDoor.Height - 10)

        pointsDoorsRight(3) = New Point(rectOpenDoor.X + rectOpenDoor.Width + _
            rectOpenDoor.Width / 5 * 2, rectOpenDoor.Y - 10)

        openDoorPath = New Drawing2D.GraphicsPath()


        blueBrush = New Drawing2D.LinearGradientBrush(rectOpenDoor, Color.FromArgb(255, 255, 255, 255), _
            Color.FromArgb(255, 200, 200, 250), Drawing2D.LinearGradientMode.Horizontal)

        ' The hatch background has alpha 0, so only the wave lines cover the gradient fill.
        wavePatternBrush = New Drawing2D.HatchBrush( _
            Drawing2D.HatchStyle.Wave, Color.FromArgb(0, 0, 0, 0), Color.FromArgb(255, 176, 191, 222))

        outlinePen = New Pen(Color.DarkOrange, 2.0F)
        outlinePen.DashStyle = Drawing2D.DashStyle.Dot
        blueBrush.GammaCorrection = True

        openDoorPath.AddPolygon(pointsDoorsleft)
        openDoorPath.AddPolygon(pointsDoorsRight)


        With e.Graphics

            ' The outline is drawn before the fills, so the fills cover the inner half of the 2 px
            ' dotted line.
            .DrawPath(outlinePen, openDoorPath)
            .FillPath(blueBrush, openDoorPath)
            .FillPath(wavePatternBrush, openDoorPath)

        End With


        ' These lines trace only the bottom and outer edges of each wing.
        pointsOcclusionLeft(0) = New Point(rectOpenDoor.X, _
           rectOpenDoor.Y + rectOpenDoor.Height)

        pointsOcclusionLeft(1) = New Point(rectOpenDoor.X - rectOpenDoor.Width / 5 * 2, _
            rectOpenDoor.Y + rectOpenDoor.Height - 10)

        pointsOcclusionLeft(2) = New Point(rectOpenDoor.X - rectOpenDoor.Width / 5 * 2, _
             rectOpenDoor.Y - 10)

        pointsOcclusionRight(0) = New Point(rectOpenDoor.X + rectOpenDoor.Width + _
            rectOpenDoor.Width / 5 * 2, rectOpenDoor.Y - 10)

        pointsOcclusionRight(1) = New Point(rectOpenDoor.X + rectOpenDoor.Width + _
            rectOpenDoor.Width / 5 * 2, rectOpenDoor.Y + rectOpenDoor.Height - 10)

        pointsOcclusionRight(2) = New Point(rectOpenDoor.X + rectOpenDoor.Width, _
            rectOpenDoor.Y + rectOpenDoor.Height)

        occlusionPen = New Pen(Color.FromArgb(200, 170, 110, 110), 2.0F)

        e.Graphics.DrawLines(occlusionPen, pointsOcclusionLeft)
        e.Graphics.DrawLines(occlusionPen, pointsOcclusionRight)
        blueBrush.Dispose()
        wavePatternBrush.Dispose()
        outlinePen.Dispose()
        occlusionPen.Dispose()
        ' Reset empties the path, which is then refilled with the left wing alone; the caller uses
        ' its bounds to place the door number.
        openDoorPath.Reset()
        openDoorPath.AddPolygon(pointsDoorsleft)
        Return openDoorPath

    End Function

    ''' <summary>
    ''' Centres the door label on the bounding box of the left wing and draws it in red, rotated 7
    ''' degrees about the text's top-left point. For the door in the DrawShaddow example, the wing
    ''' bounds are x 80 to 100 and y 40 to 110, so the text is centred on the point 90, 75.
    ''' </summary>
    Private Sub DrawOpenDoorNumber( _
    ByVal e As PaintEventArgs, intDoorNum As Integer)

        Dim openDoorPath As Drawing2D.GraphicsPath
        openDoorPath = DrawOpenDoor(e, intDoorNum)
        Dim NumberFont As New Font("Arial", 11, FontStyle.Bold, GraphicsUnit.Point)
        Dim centerPointF As PointF
        Dim SizeFString As SizeF
        SizeFString = e.Graphics.MeasureString(m_ArrayNumbers(intDoorNum), NumberFont)

        centerPointF = New PointF(
         CInt(openDoorPath.GetBounds.X + openDoorPath.GetBounds.Width / 2 - SizeFString.Width / 2),
         CInt(openDoorPath.GetBounds.Y + openDoorPath.GetBounds.Height / 2 - SizeFString.Height / 2))

        Dim pinselNumber As New SolidBrush(Color.FromArgb(255, 255, 0, 0))
        Dim myMatrix As New Drawing2D.Matrix()
        myMatrix.RotateAt(7, centerPointF)

        With e.Graphics
            ' Setting Transform replaces any transform already on the Graphics. ResetTransform
            ' afterwards restores identity, so later drawing in the same paint is not rotated.
            .Transform = myMatrix
            .DrawString(m_ArrayNumbers(intDoorNum), NumberFont, pinselNumber, centerPointF)
            .ResetTransform()
        End With

        openDoorPath.Dispose()
        NumberFont.Dispose()
        pinselNumber.Dispose()
        myMatrix.Dispose()

    End Sub

    ''' <summary>
    ''' Shows the hand cursor only over a closed door while no animation runs. Over an open door, or
    ''' while the animation runs, the cursor is left as it is, which keeps the wait cursor set by
    ''' DoorsClick. Away from the doors it is the wait cursor while the timers run and the default
    ''' cursor otherwise.
    ''' </summary>
    Private Sub CursorOverClosedDoor(ByVal sender As Object, ByVal e As MouseEventArgs)

        For i = 0 To 23 Step 1
            If e.X > m_RectDoors(i).X And e.X < m_RectDoors(i).X + _
                m_RectDoors(i).Width And e.Y > m_RectDoors(i).Y And _
                e.Y < m_RectDoors(i).Y + m_RectDoors(i).Height Then

                If m_isOpen(i) = True Or m_bolTimersAreRunning = True Then
                    Exit Sub
                End If

                Me.Cursor = Cursors.Hand
                Exit Sub
            End If

        Next

        If m_bolTimersAreRunning Then
            Me.Cursor = Cursors.WaitCursor
        Else
            Me.Cursor = Cursors.Default
        End If


    End Sub


    ''' <summary>
    ''' Finds the door under the released mouse button and refuses it if it is open or an animation
    ''' is running. It then checks the door's opening date and, if that passes, marks the door open
    ''' and starts the timer chain through PrepairTimers.
    ''' </summary>
    Private Sub DoorsClick(ByVal sender As Object, ByVal e As MouseEventArgs)

        'local vars
        Dim dtmDoor As Date
        Dim dtmIntervalEnd As New Date
        Dim dtmActualToday As Date
        Dim intEinstellJahr As Integer = My.MySettings.Default.Kalenderjahr
        Dim intEinstellMonat As Integer = My.MySettings.Default.Kalendermonat

        Dim intTrialDay As Integer

        For i = 0 To 23 Step 1
            If e.X > m_RectDoors(i).X And e.X < m_RectDoors(i).X + _
                m_RectDoors(i).Width And e.Y > m_RectDoors(i).Y And _
                e.Y < m_RectDoors(i).Y + m_RectDoors(i).Height Then

                If m_isOpen(i) = True Or m_bolTimersAreRunning = True Then
                    Exit Sub
                End If

                'Trialday is returned 0 if itemcheck in "DateTrial" is not checked out
                If My.MySettings.Default.Trialday = 0 Then

                    ' Door index i stands for day i + 1 of the configured month and year. The text
                    ' is built as day.month.year for D and as year/month/day for E, then parsed by
                    ' CDate; with any other language code, dtmDoor keeps its default value.
                    Dim strSprachkennziffer As String = strSprachwahl

                    Select Case strSprachkennziffer

                        Case Is = "D"
                            Dim strDatum As String = CStr(i + 1) & "." & CStr(intEinstellMonat) & _
                                "." & CStr(intEinstellJahr)
                            dtmDoor = CDate(strDatum)
                        Case Is = "E"
                            Dim strDatum As String = CStr(intEinstellJahr) & "/" & _
                                CStr(intEinstellMonat) & "/" & CStr(i + 1)
                            dtmDoor = CDate(strDatum)
                    End Select

                    ' FromOADate is Shared, so calling it through the instance simply returns a
                    ' new Date built from the OADate number.
                    dtmIntervalEnd = dtmDoor.FromOADate(dtmDoor.ToOADate())
                    Dim dtmToday As Date = Today
                    dtmActualToday = dtmToday.FromOADate(dtmToday.ToOADate())
                Else
                    ' In trial mode every door uses the same configured trial day, and "today" is
                    ' set two days after it, so the date check below never blocks a door.
                    intTrialDay = My.MySettings.Default.Trialday

                    Dim strSprachkennziffer As String = strSprachwahl

                    Select Case strSprachkennziffer

                        Case Is = "D"
                            Dim strDatum As String = CStr(intTrialDay) & "." & CStr(intEinstellMonat) & _
                                "." & CStr(intEinstellJahr)
                            dtmDoor = CDate(strDatum)
                        Case Is = "E"
                            Dim strDatum As String = CStr(intEinstellJahr) & "/" & _
                                CStr(intEinstellMonat) & "/" & CStr(intTrialDay)
                            dtmDoor = CDate(strDatum)
                    End Select

                    dtmIntervalEnd = dtmDoor.FromOADate(dtmDoor.ToOADate())
                    dtmActualToday = dtmIntervalEnd.FromOADate(dtmIntervalEnd.ToOADate() + 2)
                End If

                'Messagebox deliveres Note when doors may be opened.
                If dtmActualToday.ToOADate() < dtmIntervalEnd.ToOADate() Then

                    ' The door stays blocked while today is before its date, so each door opens
                    ' from its own day onward; the message writes today's date in the order of the
                    ' chosen language.
                    Select Case strSprachwahl

                        Case Is = "D"
                            MsgBox("Hallo, heute ist erst der " & CStr(Today.Day) & _
                                   "." & CStr(Today.Month) & "." & CStr(Today.Year) & _
                                   vbNewLine & "Bitte noch etwas Geduld !" & _
                                   vbNewLine & vbNewLine & "Diese Tür öffnet sich frühestens am " _
                                   & dtmIntervalEnd, _
                                    MsgBoxStyle.OkOnly, "Adventskalender")
                        Case Is = "E"
                            MsgBox("Hallo, today is " & CStr(Today.Month) & _
                                   "/" & CStr(Today.Day) & vbNewLine & vbNewLine & "This door earliest can be opended on " _
                                   & dtmIntervalEnd & " (MET)", _
                                    MsgBoxStyle.OkOnly, "Christmas Calendar")

                    End Select

                    'if Door can't yet be opended the opening process should not start in d frmmain!
                    frmMain.MenuItemCalenderSetBack.Enabled = False

                    Exit Sub
                End If

                ' A door without a loaded picture stays closed, as its animation draws the picture.
                If m_Bitmaps Is Nothing OrElse i >= m_Bitmaps.Length OrElse m_Bitmaps(i) Is Nothing Then Exit Sub

                ' SND_ASYNC returns at once, so the sound plays while the animation starts.
                If m_WaveOn Then
                    If intSemMusicLoaded = 1 Then

                        ' intSemMusicLoaded = 1 picks the shipped music file, and any other value
                        ' picks the own one.
                        PlayWave(PictureDirectoryNorsania & _
                        "\" & My.MySettings.Default.MusikDateiNorsania, SND_ASYNC)
                    Else

                        PlayWave(PictureDirectoryEigen & _
                        "\" & My.MySettings.Default.MusikDateiEigen, SND_ASYNC)
                    End If

                End If

                ' The running flag and the open mark are set before the timers start, so clicks
                ' and cursor changes during the animation are ignored.
                m_PicIndex = i
                m_bolTimersAreRunning = True
                m_isOpen(m_PicIndex) = True
                Me.Cursor = Cursors.WaitCursor

                PrepairTimers()
                ' Exit For stops at the first door that contains the point.
                Exit For
            End If

        Next

    End Sub

    ''' <summary>
    ''' The door number modulo 4 picks the effect and its tick rates: 1 uses m_AlphawerteRed, 2
    ''' m_Skalierung, 3 m_ImageRotation and 0 m_PathFade. Example: door 7 (index 6) falls in the
    ''' third case, so m_ImageRotation runs, with m_BmpTimer at 40 ms and later m_LastTimer at 30
    ''' ms. Every number from 1 to 24 is listed, so m_AnimationBase is always set.
    ''' </summary>
    Private Sub PrepairTimers()

        Select Case CInt(m_ArrayNumbers(m_PicIndex))

            Case 1, 5, 9, 13, 17, 21
                m_AnimationBase = m_AlphawerteRed
                m_BmpTimer.Interval = 80
                m_LastTimer.Interval = 30
            Case 2, 6, 10, 14, 18, 22
                m_AnimationBase = m_Skalierung
                m_BmpTimer.Interval = 80
                m_LastTimer.Interval = 100
            Case 3, 7, 11, 15, 19, 23
                m_AnimationBase = m_ImageRotation
                m_BmpTimer.Interval = 40
                m_LastTimer.Interval = 30
            Case 4, 8, 12, 16, 20, 24
                m_AnimationBase = m_PathFade
                m_BmpTimer.Interval = 60
                m_LastTimer.Interval = 100

        End Select
        ' Only the first stage is started here; each later timer is started by the stage before
        ' it.
        m_BmpTimer.Start()

    End Sub

    ''' <summary>
    ''' Third stage: each tick calls Fade for the whole-control rectangle m_MeRectangle, using the
    ''' same m_AnimationBase object as the first stage, until Fade returns False. The timer then
    ''' stops and AfterTimersTick takes over.
    ''' </summary>
    Private Sub m_LastTimer_Tick(ByVal sender As Object, _
        ByVal e As EventArgs)

        If Not m_AnimationBase.Fade(Me, m_MePicture, m_Bitmaps(m_PicIndex), m_MeRectangle) Then
            m_LastTimer.Stop()
            AfterTimersTick()

        End If

    End Sub

    ''' <summary>
    ''' First stage: each tick advances the animation inside the door rectangle. When Fade reports
    ''' the end, the timer stops, the bitmap is drawn into the door, and m_DoorTimer takes over.
    ''' </summary>
    Private Sub m_BmpTimer_Tick(ByVal sender As Object, _
        ByVal e As EventArgs)

        If Not m_AnimationBase.Fade(Me, m_MePicture, m_Bitmaps(m_PicIndex), m_RectDoors(m_PicIndex)) Then

            m_BmpTimer.Stop()
            ' Drawing done through CreateGraphics is not kept by the control and lasts only until
            ' the next repaint.
            Dim grafx As Graphics = CreateGraphics()

            Try
                ' The final picture is drawn once more into the door so it stays there after the
                ' animation. If drawing throws, the door timer never starts and the sequence stops
                ' at this step, with the control ready for the next door.
                grafx.DrawImage(m_Bitmaps(m_PicIndex), m_RectDoors(m_PicIndex))
                grafx.Dispose()
                m_DoorTimer.Start()
            Catch ex As Exception
                m_bolTimersAreRunning = False
                Me.Cursor = Cursors.Default
            End Try


        End If

    End Sub

    ''' <summary>
    ''' Second stage: every 70 ms m_DoorSkalierung animates the door rectangle. At the end the
    ''' control is invalidated and m_LastTimer starts after a 700 ms pause. Windows Forms timers
    ''' tick on the UI thread, so the Sleep blocks it, and the repaint queued by Invalidate happens
    ''' only after the sleep.
    ''' </summary>
    Private Sub m_DoorTimer_Tick(ByVal sender As Object, _
    ByVal e As EventArgs)

        If Not m_DoorSkalierung.Fade(Me, Nothing, Nothing, m_RectDoors(m_PicIndex)) Then

            m_DoorTimer.Stop()
            Me.Invalidate()
            System.Threading.Thread.Sleep(700)
            m_LastTimer.Start()

        End If

    End Sub

    ''' <summary>
    ''' Draws the door's bitmap stretched over the whole control, then animates the date label
    ''' centred on it in two passes. Afterwards it clears the running flag and invalidates, so the
    ''' normal paint replaces this overlay. Everything runs on the UI thread and includes about 3.7
    ''' s of Sleep: 22 × 100 ms plus 1500 ms.
    ''' </summary>
    Private Sub AfterTimersTick()

        Dim grafx As Graphics = CreateGraphics()
        grafx.DrawImage(m_Bitmaps(m_PicIndex), 0, 0, Width, Height)
        Dim strText As String = ""
        Dim font1 As Font

        Dim sF As SizeF
        Dim iColorPicText As Integer

        iColorPicText = 220

        ' Index 23 is door 24, which shows a Christmas Eve label instead of day and month. With a
        ' language code other than D or E, the text stays empty.
        If m_PicIndex <> 23 Then

            Select Case strSprachwahl

                Case Is = "D"
                    ' The label keeps its padding space, so door 5 reads " 5. Dezember".
                    strText = m_ArrayNumbers(m_PicIndex) & ". " & "Dezember"

                Case Is = "E"
                    strText = "December" & " " & m_ArrayNumbers(m_PicIndex)

            End Select
        Else
            Select Case strSprachwahl

                Case Is = "D"
                    strText = "Heiligabend"

                Case Is = "E"
                    strText = "Christmasevening"

            End Select

        End If

        font1 = New Font("Arial", 50, FontStyle.Bold, GraphicsUnit.Point)
        Dim textBrush As New SolidBrush(Color.FromArgb(255, iColorPicText, iColorPicText, iColorPicText))
        sF = grafx.MeasureString(strText, font1)
        Dim rec As RectangleF = New RectangleF(CInt(Width / 2 - sF.Width / 2), CInt(Height / 2 - sF.Height / 2), sF.Width, sF.Height)
        grafx.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        ' DoEvents lets pending window messages run once before the loops below block the thread.
        Application.DoEvents()

        ' First pass: draws the text 11 times, from 10 px down-right of centre in to the centre.
        ' The colour is (c, 0, 200), with c falling 220, 200 … 20, which leaves a fading trail.
        For i = 10 To 0 Step -1

            rec = New RectangleF(CInt(Width / 2 - sF.Width / 2) + i, CInt(Height / 2 - sF.Height / 2) + i, sF.Width, sF.Height)
            textBrush.Dispose()
            textBrush = New SolidBrush(Color.FromArgb(255, iColorPicText, 0, 200))

            grafx.DrawString(strText, font1, textBrush, rec)

            'mache den verlauf diesen neuen spotlights hell nach unten tangierend 
            iColorPicText = iColorPicText - 20
            System.Threading.Thread.Sleep(100)

        Next i
        ' Second pass: starts black and draws 11 copies from 10 px to 20 px up-left of centre. The
        ' grey rises by 25 each time, reaching 250 on the last and topmost copy.
        iColorPicText = 0

        For i = 10 To 0 Step -1
            rec = New RectangleF(CInt(Width / 2 - sF.Width / 2) - 20 + i, _
                                 CInt(Height / 2 - sF.Height / 2) - 20 + i, _
                                  sF.Width, sF.Height)

            textBrush.Dispose()
            textBrush = New SolidBrush(Color.FromArgb(255, iColorPicText, iColorPicText, iColorPicText))

            grafx.DrawString(strText, font1, textBrush, rec)

            'mache den verlauf diesen neuen spotlights hell nach oben tangierend
            iColorPicText = iColorPicText + 25
            System.Threading.Thread.Sleep(100)

        Next i

        System.Threading.Thread.Sleep(1500)
        ' Clearing the flag before Invalidate lets clicks through again and returns the cursor
        ' logic to normal.
        m_bolTimersAreRunning = False
        Me.Invalidate()
        Me.Cursor = Cursors.Default
        grafx.Dispose()
        textBrush.Dispose()
        font1.Dispose()

    End Sub

End Class
