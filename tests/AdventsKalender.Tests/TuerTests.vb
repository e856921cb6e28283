Imports AdventsKalender
Imports Settings = AdventsKalender.My.MySettings

''' <summary>The door control: its face, a click on a door, the door state and the picture levels.</summary>
Public Class TuerTests

    <Fact>
    Public Sub Face_shows_the_cover_and_24_doors_with_the_open_ones_from_DoorOpen_dat()
        Using k As New Kalender
            Dim stored(23) As Boolean
            stored(3) = True
            clsDoorIsOpen.FileChangingBoolean(stored)
            Dim pic = k.Starten().PicAdKal
            Assert.NotNull(pic.Image)
            Assert.True(pic.m_isOpen(3))
            Dim doors = CType(Kalender.Feld(pic, "m_RectDoors"), Rectangle())
            ' Integer division gives the cell of a 6 by 4 grid, so a 605 pixel wide control has
            ' cells 100 wide and the 5 leftover pixels belong to no cell.
            Dim cellW = pic.Width \ 6, cellH = pic.Height \ 4
            For i = 0 To 23
                ' Day i + 1 in reading order, its open wings and their shadow inside its cell.
                Dim cell As New Rectangle((i Mod 6) * cellW, (i \ 6) * cellH, cellW, cellH)
                ' The open wings reach about two fifths of the door's width past each side, plus
                ' 15 for the shadow: a 50 wide door gives 20 + 15 = 35 on each side and 10 above
                ' and below, and all of it must stay inside the cell.
                Dim wing = CInt(doors(i).Width * 2 / 5) + 15
                Assert.True(cell.Contains(Rectangle.Inflate(doors(i), wing, 10)), "door " & (i + 1) & " " & doors(i).ToString() & " in " & cell.ToString())
            Next
            Using shot As New Bitmap(pic.Width, pic.Height)
                pic.DrawToBitmap(shot, New Rectangle(0, 0, pic.Width, pic.Height))
                Dim bitmaps = CType(Kalender.Feld(pic, "m_Bitmaps"), Bitmap())
                ' The middle of the fourth picture is compared with the screenshot a third of the
                ' way down the open fourth door, where the picture shows between the wings.
                Dim picture = bitmaps(3).GetPixel(bitmaps(3).Width \ 2, bitmaps(3).Height \ 2)
                Dim opened = shot.GetPixel(doors(3).X + doors(3).Width \ 2, doors(3).Y + doors(3).Height \ 3)
                Dim closed = shot.GetPixel(doors(4).X + doors(4).Width \ 2, doors(4).Y + doors(4).Height \ 3)
                ' Only red and green are summed, and their total difference must stay below 30.
                Assert.True(Math.Abs(CInt(picture.R) - opened.R) + Math.Abs(CInt(picture.G) - opened.G) < 30, picture.ToString() & " " & opened.ToString())
                ' The fifth door is closed, so at the same spot it must show something other than
                ' the picture.
                Assert.NotEqual(opened, closed)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Click_opens_a_closed_door_once_and_ignores_clicks_while_it_animates()
        Using k As New Kalender
            Dim pic = k.Starten().PicAdKal
            Dim running = Function() CBool(Kalender.Feld(pic, "m_bolTimersAreRunning"))
            ' Only moving over the first door, with no click, must already give the hand cursor.
            Kalender.Maus(pic, 0, "OnMouseMove")
            Assert.Equal(Cursors.Hand, pic.Cursor)
            Kalender.Maus(pic, 0)
            Assert.True(pic.m_isOpen(0))
            ' The click starts the opening animation, and its timer must be running too.
            Assert.True(running())
            Assert.True(CType(Kalender.Feld(pic, "m_BmpTimer"), Timer).Enabled)
            ' This click comes while the first door still animates, so the second door must stay
            ' closed.
            Kalender.Maus(pic, 1)
            Assert.False(pic.m_isOpen(1))
            Kalender.Warten(Function() Not running())
            Assert.False(running())
            ' When the animation has ended, the cursor goes back to the default.
            Assert.Equal(Cursors.Default, pic.Cursor)
            ' A second click on the door that is already open must not start the animation again.
            Kalender.Maus(pic, 0)
            Assert.False(running())
            Assert.Empty(k.Seen)
        End Using
    End Sub

    <Fact>
    Public Sub Door_state_is_kept_in_DoorOpen_dat_when_the_window_closes_and_reset_by_FileSetBack()
        Using k As New Kalender
            Dim form = k.Starten()
            form.PicAdKal.m_isOpen(5) = True
            form.Close()
            ' Closing the form writes the 24 door states, so only the sixth reads as open
            ' afterwards.
            Assert.Equal(Enumerable.Range(0, 24).Select(Function(i) i = 5), clsDoorIsOpen.FileInitArray)
            clsDoorIsOpen.FileSetBack()
            Assert.DoesNotContain(True, clsDoorIsOpen.FileInitArray)
        End Using
    End Sub

    <Fact>
    Public Sub Test_day_lets_any_closed_door_open()
        Using k As New Kalender
            ' 22 pictures and the cover: the 24th door has none and stays closed.
            File.Delete(PictureDirectoryNorsania & "/Bild23.jpg")
            File.Delete(PictureDirectoryNorsania & "/Bild24.jpg")
            Dim form = k.Starten()
            form.MenuItemTest.PerformClick()
            ' The test menu sets the trial day to 24, so any door counts as its day having come.
            Assert.Equal(24, Settings.Default.Trialday)
            Kalender.Maus(form.PicAdKal, 23)
            Assert.False(form.PicAdKal.m_isOpen(23))
            Kalender.Maus(form.PicAdKal, 22)
            Assert.True(form.PicAdKal.m_isOpen(22))
        End Using
    End Sub

    <Fact>
    Public Sub Picture_levels_of_the_door_control()
        Using k As New Kalender(level:=1)
            ' Own folder without Bild10.jpg: filled from the default folder.
            Dim pic As New clsPicAdKal
            ' Level 1 fills the own folder from the default folder, so both end up with the same
            ' number of files.
            Assert.Equal(Directory.GetFiles(PictureDirectoryNorsania).Length, Directory.GetFiles(PictureDirectoryEigen).Length)
            ' Gift folder from the registry.
            Dim gift = k.Root & "Oma"
            Kalender.Bilder(gift, 3)
            My.Computer.Registry.SetValue(Kalender.Key, "GeschenkOrdner", gift)
            ' Level 2 takes its pictures from the gift folder that the registry names, and the
            ' three pictures there give three bitmaps.
            intPictureSicherungGewählt = 2
            pic = New clsPicAdKal
            Assert.Equal(3, CType(Kalender.Feld(pic, "m_Bitmaps"), Bitmap()).Length)
            ' Level 2 without GeschenkOrdner: level 1 stored, no doors.
            My.Computer.Registry.CurrentUser.OpenSubKey("Software\NORSANIA\Adventskalender", True).DeleteValue("GeschenkOrdner")
            pic = New clsPicAdKal
            Assert.Equal(1, Kalender.Wert("PictureSicherungGewählt"))
            Assert.Null(Kalender.Feld(pic, "m_Bitmaps"))
            ' A failure on level 1: level 4 stored.
            intPictureSicherungGewählt = 1
            Directory.Delete(PictureDirectoryEigen, True)
            ' The own folder and the default folder are both gone, so the picture load fails.
            PictureDirectoryNorsania = k.Root & "fehlt"
            pic = New clsPicAdKal
            Assert.Equal(4, Kalender.Wert("PictureSicherungGewählt"))
        End Using
    End Sub

    <Fact>
    Public Sub Animations_draw_their_steps_then_start_again_from_zero()
        Dim steps As New Dictionary(Of clsAnimationBase, Integer) From {
            {New clsAlphawerteRed, 30}, {New clsSkalierung, 30}, {New clsImageRotation, 91},
            {New clsPathFade, 10}, {New clsDoorSkalierung, 11}}
        Using box As New PictureBox With {.Size = New Size(120, 90)}, a As New Bitmap(120, 90), b As New Bitmap(120, 90)
            For Each animation In steps
                For run = 1 To 2
                    ' The count starts at 1 for the last call, the one that returns False, so 30
                    ' means 29 True returns before it.
                    Dim calls = 1
                    While animation.Key.Fade(box, a, b, New Rectangle(30, 20, 60, 40))
                        calls += 1
                    End While
                    Assert.Equal(animation.Value, calls)
                    ' The second run must give the same count, which holds only because the step
                    ' goes back to zero after the last one.
                    Assert.Equal(0, animation.Key.CurrentStep)
                Next
            Next
        End Using
    End Sub

End Class
