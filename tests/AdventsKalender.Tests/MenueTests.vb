Imports AdventsKalender
Imports Settings = AdventsKalender.My.MySettings

''' <summary>The jobs of frmMain's menus, clicked as the user does.</summary>
Public Class MenueTests

    <Fact>
    Public Sub First_start_notice_grows_through_four_lines_then_registration_stores_Inst()
        Using k As New Kalender(language:="E")
            ' Without Inst, Hinweis takes the path of an unregistered calendar, and only the
            ' registration window can write the value back.
            My.Computer.Registry.CurrentUser.OpenSubKey("Software\NORSANIA\Adventskalender", True).DeleteValue("Inst")
            Dim hinweis = AdventsKalender.My.MyProject.Forms.SemRegHinweis
            Dim lines As New List(Of String)
            ' Each label records its text and the notice's height when it turns visible, which
            ' shows the window growing by 50 px per line: 182, 232, 282.
            For Each line In {hinweis.Label2, hinweis.Label3, hinweis.Label4}
                AddHandler line.VisibleChanged, Sub(s, e) lines.Add(CType(s, Label).Text & " " & hinweis.Height)
            Next
            ' The single answer goes to the registration window; it first records whether the
            ' notice is already disposed, which shows the notice closes before the registration
            ' opens.
            k.Antworten(Sub(f)
                            lines.Add(f.Name & " after the notice closed: " & hinweis.IsDisposed)
                            Kalender.Knopf("ButtonOK")(f)
                        End Sub)
            Kalender.Aufruf(k.Form, "Hinweis")
            ' English was chosen, so the lines are the b texts.
            Assert.Equal({lab2b & " 182", lab3b & " 232", lab4b & " 282", "Anmeldung after the notice closed: True"}, lines)
            Assert.Equal("Info", hinweis.Text)
            Assert.Equal(lab1b, hinweis.Label1.Text)
            ' Inst is back at 1 only because ButtonOK of the registration window wrote it.
            Assert.Equal(1, Kalender.Wert("Inst"))
        End Using
    End Sub

    <Fact>
    Public Sub Beenden_resets_the_test_day_doors_and_Neustart_resets_then_restarts()
        Using k As New Kalender
            Dim form = k.Starten()
            ' Trialday 24 and an open third door are the state that Beenden must undo.
            Settings.Default.Trialday = 24
            form.PicAdKal.m_isOpen(2) = True
            form.MenuItemBeenden.PerformClick()
            ' Beenden disposes the form, sets Trialday back to 0 and closes every door in the
            ' state file.
            Assert.True(form.IsDisposed)
            Assert.Equal(0, Settings.Default.Trialday)
            Assert.DoesNotContain(True, clsDoorIsOpen.FileInitArray)
        End Using
        ' A second calendar, because the first form is already disposed.
        Using k As New Kalender
            Dim form = k.Starten()
            Dim before = form.PicAdKal
            before.m_isOpen(2) = True
            ' Writes the open door to the state file, so the reset has something to clear there
            ' too.
            clsDoorIsOpen.FileChangingBoolean(before.m_isOpen)
            ' The test host cannot be restarted, and Application.Restart says so.
            Dim restart = Assert.Throws(Of NotSupportedException)(Sub() form.MenuItemNew.PerformClick())
            Assert.Contains("Restart", restart.Message)
            Assert.NotSame(before, form.PicAdKal)
            Assert.DoesNotContain(True, clsDoorIsOpen.FileInitArray)
        End Using
    End Sub

    <Fact>
    Public Sub Kalender_zuruecksetzen_closes_all_doors_with_a_new_door_control()
        Using k As New Kalender
            Dim form = k.Starten()
            Dim before = form.PicAdKal
            before.m_isOpen(1) = True
            clsDoorIsOpen.FileChangingBoolean(before.m_isOpen)
            Dim wait = AdventsKalender.My.MyProject.Forms.Wartefenster
            ' The reset disposes the old door control, adds a new one to the form and clears both
            ' the door array and the state file, while the wait window shows the German reset
            ' text.
            form.MenuItemCalenderSetBack.PerformClick()
            Assert.True(before.IsDisposed)
            Assert.Contains(form.PicAdKal, form.Controls.Cast(Of Control))
            Assert.DoesNotContain(True, form.PicAdKal.m_isOpen)
            Assert.DoesNotContain(True, clsDoorIsOpen.FileInitArray)
            Assert.Equal(msg11a, wait.Label1.Text)
            ' The wait window is closed by the code once the reset is done.
            Assert.True(wait.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub Music_on_off_plays_on_a_door_click_and_stops()
        Using k As New Kalender
            Dim form = k.Starten()
            ' The first click turns music off and the second turns it on again, both on the
            ' control's WaveOn and on the menu check.
            form.MenuItemMusicOnOff.PerformClick()
            Assert.False(form.PicAdKal.WaveOn)
            Assert.False(form.MenuItemMusicOnOff.Checked)
            form.MenuItemMusicOnOff.PerformClick()
            Assert.True(form.PicAdKal.WaveOn)
            ' The title plays through the sound device's stand-in.
            Kalender.Maus(form.PicAdKal, 0)
            ' Clicking the middle of door 0 with music on opens that door.
            Assert.True(form.PicAdKal.m_isOpen(0))
            form.MenuItemMusicStop.PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub Language_menu_changes_the_menu_texts_and_stores_the_choice()
        Using k As New Kalender
            Dim form = k.Starten()
            ' The English item rewrites the menu texts and stores E under Sprachwahl; the German
            ' item puts back the German texts and D.
            form.MenuItemEnglisch.PerformClick()
            Assert.Equal("&File", form.MenuItemDatei.Text)
            Assert.True(form.MenuItemEnglisch.Checked)
            Assert.Equal("E", Kalender.Wert("Sprachwahl"))
            form.MenuItemDeutsch.PerformClick()
            Assert.Equal("&Datei", form.MenuItemDatei.Text)
            Assert.False(form.MenuItemEnglisch.Checked)
            Assert.Equal("D", Kalender.Wert("Sprachwahl"))
        End Using
    End Sub

    <Fact>
    Public Sub Own_pictures_are_refused_before_they_exist_then_created_from_24_chosen()
        Using k As New Kalender
            Dim form = k.Starten()
            Dim wait = AdventsKalender.My.MyProject.Forms.Wartefenster
            ' With no own pictures yet, loading them is refused with a message in the wait window,
            ' and the level stays at 4.
            form.MenuItemOwnPicsLoad.PerformClick()
            Assert.Equal("Sie haben dem Kalender noch keine eigenen Bilder hinzugefügt", wait.Label1.Text)
            Assert.Equal(4, Kalender.Wert("PictureSicherungGewählt"))

            ' 3 chosen, then Cancel: nothing is replaced or marked.
            Dim chosen = Kalender.Bilder(k.Root & "Fotos", 26)
            ' The staging folder into which the creation copies the chosen pictures until the next
            ' start.
            Dim neu = k.Root & Settings.Default.PictureDirectoryNeu2 & "/"
            ' Three files chosen, then Cancel on the next window: neither the staging folder nor
            ' the level changes.
            k.Antworten(Kalender.Dateien(form.OpenFileDialogPic1, chosen.Take(3).ToArray()), Kalender.Taste(DialogResult.Cancel))
            form.MenuItemOwnPicsCreate.PerformClick()
            Assert.False(Directory.Exists(neu))
            Assert.Equal(4, Kalender.Wert("PictureSicherungGewählt"))

            ' 26 chosen: the list takes 24.
            Dim front = Kalender.Bild(k.Root & "Titel.jpg", Color.Gold)
            ' Answers in the order the windows open: the 26 pictures, OK on the following message,
            ' the cover file, then No.
            k.Antworten(Kalender.Dateien(form.OpenFileDialogPic1, chosen),
                        Kalender.Taste(DialogResult.OK),
                        Kalender.Dateien(form.OpenFileDialogPic2, front),
                        Kalender.Taste(DialogResult.No))
            ' The creation ends in Application.Restart, which the test host refuses, so the checks
            ' after it see what the creation left behind.
            Assert.Throws(Of NotSupportedException)(Sub() form.MenuItemOwnPicsCreate.PerformClick())
            ' Of 26 chosen files only 24 are copied, as Bild1.jpg to Bild24.jpg, plus the cover as
            ' ZTitle.jpg.
            Assert.Equal(Enumerable.Range(1, 24).Select(Function(n) "Bild" & n & ".jpg").Concat({"ZTitle.jpg"}).OrderBy(Function(n) n),
                         Directory.GetFiles(neu).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(n) n))
            ' Level 1 marks own pictures as chosen, and SemPicsLoaded is cleared.
            Assert.Equal(1, Kalender.Wert("PictureSicherungGewählt"))
            Assert.Equal(0, Kalender.Wert("SemPicsLoaded"))

            ' After the restart, the door control moves them into the own folder.
            intPictureSicherungGewählt = 1
            ' Building a door control with level 1 in memory plays the next start: it moves the 25
            ' staged files into the own folder, removes the staging folder and shows the gold
            ' cover.
            Dim pic As New clsPicAdKal
            Assert.False(Directory.Exists(neu))
            Assert.Equal(25, Directory.GetFiles(PictureDirectoryEigen).Length)
            Assert.True(Gleich(Color.Gold, CType(pic.Image, Bitmap)))
        End Using
    End Sub

    <Fact>
    Public Sub Own_music_is_added_loaded_and_its_title_changed()
        Using k As New Kalender
            Dim form = k.Starten()
            Dim songs = {k.Root & "a.wav", k.Root & "b.wav"}
            For Each song In songs
                File.WriteAllBytes(song, {1})
            Next
            k.Antworten(Kalender.Dateien(form.OpenFileDialogWave, songs))
            ' Both files are copied into the own folder, the menu text names the last one chosen,
            ' b.wav, and SemMusicLoaded becomes 0.
            form.MenuItemOwnMusicCreate.PerformClick()
            Assert.True(File.Exists(PictureDirectoryEigen & "/a.wav"))
            Assert.Equal("geladen (Titel: b.wav )", form.MenuItemOwnMusicLoad.Text)
            Assert.Equal(0, Kalender.Wert("SemMusicLoaded"))

            ' Setting 1 first shows that loading own music puts the value back to 0.
            My.Computer.Registry.SetValue(Kalender.Key, "SemMusicLoaded", 1)
            form.MenuItemOwnMusicLoad.PerformClick()
            Assert.Equal(0, Kalender.Wert("SemMusicLoaded"))

            ' The title menu shows the list of own titles, which Wechseln then works through.
            form.MenuItemMusicTitleChange.PerformClick()
            Wechseln(form.ListBoxMeineMusikWahl, "b.wav", "a.wav")
            Assert.Equal("a.wav", Settings.Default.MusikDateiEigen)
        End Using
    End Sub

    ''' <summary>Whether the picture's middle has the colour, within what JPEG changes.</summary>
    Private Shared Function Gleich(colour As Color, picture As Bitmap) As Boolean
        ' Samples the centre pixel of a solid picture; a sum of channel differences under 30
        ' allows for JPEG loss, e.g. 5 + 5 + 10 = 20 passes.
        Dim c = picture.GetPixel(picture.Width \ 2, picture.Height \ 2)
        Return Math.Abs(CInt(c.R) - colour.R) + Math.Abs(CInt(c.G) - colour.G) + Math.Abs(CInt(c.B) - colour.B) < 30
    End Function

    ''' <summary>The title list holds the folder's titles with the current one chosen; a click on another chooses it.</summary>
    Private Shared Sub Wechseln(list As ListBox, current As String, other As String)
        ' Before the click the list is visible, with the current title selected and the other
        ' title among its items.
        Assert.True(list.Visible)
        Assert.Equal(current, list.SelectedItem)
        Assert.Contains(other, list.Items.Cast(Of String))
        list.SelectedItem = other
        ' A click on another item makes it the title, hides the list and empties it.
        Kalender.Aufruf(list, "OnClick", EventArgs.Empty)
        Assert.False(list.Visible)
        Assert.Empty(list.Items)
    End Sub

    <Fact>
    Public Sub Default_folder_music_title_and_pictures_are_loaded()
        Using k As New Kalender(level:=1)
            Dim form = k.Starten()
            ' Starting from 0 shows that loading the default music sets the value to 1.
            My.Computer.Registry.SetValue(Kalender.Key, "SemMusicLoaded", 0)
            form.MenuItemSemMusicLoad.PerformClick()
            Assert.Equal(1, Kalender.Wert("SemMusicLoaded"))
            ' The menu text names the title in use, here Jingle Bells.wav.
            Assert.Equal("Musik geladen (Titel: Jingle Bells.wav )", form.MenuItemSemMusicLoad.Text)

            form.MenuItemSemMusicTitleChange.PerformClick()
            Wechseln(form.ListBoxNorsaniaMusikWahl, "Jingle Bells.wav", "Stille Nacht.wav")
            Assert.Equal("Stille Nacht.wav", Settings.Default.MusikDateiNorsania)

            ' Loading the default pictures ends in a restart that throws, but first it stores
            ' level 4 and SemPicsLoaded 1.
            Assert.Throws(Of NotSupportedException)(Sub() form.MenuItemSemPicsLoad.PerformClick())
            Assert.Equal(4, Kalender.Wert("PictureSicherungGewählt"))
            Assert.Equal(1, Kalender.Wert("SemPicsLoaded"))
        End Using
    End Sub

    ''' <summary>
    ''' Answers the gift folder name dialog by typing the text and pressing OK; an empty text gets a
    ''' message and leaves the dialog open.
    ''' </summary>
    Private Shared Function Name(text As String) As Action(Of Form)
        Return Sub(f)
                   CType(f, GiftDirInput).TextBoxName.Text = text
                   CType(f, GiftDirInput).ButtonOK.PerformClick()
               End Sub
    End Function

    <Fact>
    Public Sub Gift_folder_is_created_imported_and_loaded()
        Using k As New Kalender
            Dim form = k.Starten()
            ' Cancel in the name dialog ends the creation, so only that dialog is seen, with no
            ' message text.
            k.Antworten(Kalender.Knopf("ButtonAbbrechen"))
            form.MenuItemGiftFolderCreate.PerformClick()
            Assert.Equal({"Geschenkordner erstellen: "}, k.Seen)

            ' The gift pictures are all red, so the door control can later be checked for them.
            Dim chosen = Kalender.Bilder(k.Root & "Fotos", 24).Select(Function(f) Kalender.Bild(f, Color.Red)).ToArray()
            Dim front = Kalender.Bild(k.Root & "Titel.jpg", Color.Gold)
            Dim song = k.Root & "Lied.wav"
            File.WriteAllBytes(song, {3})
            ' Answers in order: an empty name and OK on its refusal, the name, then pictures,
            ' cover and song, each followed by OK.
            k.Antworten(Name(""), Kalender.Taste(DialogResult.OK), Name("Oma"),
                        Kalender.Dateien(form.OpenFileDialogGift, chosen), Kalender.Taste(DialogResult.OK),
                        Kalender.Dateien(form.OpenFileDialogFrontGift, front), Kalender.Taste(DialogResult.OK),
                        Kalender.Dateien(form.OpenFileDialogMusicGift, song), Kalender.Taste(DialogResult.OK))
            form.MenuItemGiftFolderCreate.PerformClick()
            ' Seen(0) comes from the cancelled run and Seen(1) is the name dialog again, so
            ' Seen(2) is the refusal of the empty name.
            Assert.Contains("Bitte geben Sie einen Namen", k.Seen(2))
            Assert.Equal("Oma", Settings.Default.PictureDirectoryGiftName)
            Dim oma = k.Root & "Oma"
            ' 26 files: 24 pictures, the cover as ZTitle.jpg and the song.
            Assert.Equal(26, Directory.GetFiles(oma).Length)
            Assert.True(File.Exists(oma & "/ZTitle.jpg") AndAlso File.Exists(oma & "/Lied.wav") AndAlso File.Exists(oma & "/Bild24.jpg"))
            ' 3 chosen, then Cancel: the gift folder keeps what it holds.
            k.Antworten(Name("Oma"), Kalender.Dateien(form.OpenFileDialogGift, chosen.Take(3).ToArray()), Kalender.Taste(DialogResult.Cancel))
            ' Three pictures, then Cancel: the folder keeps its 26 files.
            form.MenuItemGiftFolderCreate.PerformClick()
            Assert.Equal(26, Directory.GetFiles(oma).Length)

            Dim wrong = Directory.CreateDirectory(k.Root & "Falsch").FullName
            ' The import is first given a folder it refuses, with Yes and then OK on the refusal,
            ' then the gift folder, again with Yes and OK.
            k.Antworten(Kalender.Ordner(form.FolderBrowserGiftDir, wrong), Kalender.Taste(DialogResult.Yes), Kalender.Taste(DialogResult.OK),
                        Kalender.Ordner(form.FolderBrowserGiftDir, oma), Kalender.Taste(DialogResult.Yes), Kalender.Taste(DialogResult.OK))
            form.MenuItemGiftFolderImport.PerformClick()
            Assert.Contains(k.Seen, Function(s) s.Contains("Der ausgewählte Ordner ist falsch"))
            ' The import copies all 26 files into the ImportNewDirName folder, stores the chosen
            ' folder under GeschenkOrdner and sets level 2.
            Assert.Equal(26, Directory.GetFiles(k.Root & Settings.Default.ImportNewDirName).Length)
            Assert.Equal(oma, Kalender.Wert("GeschenkOrdner"))
            Assert.Equal(2, Kalender.Wert("PictureSicherungGewählt"))
            ' The door control shows the gift's cover and pictures at once.
            Assert.True(Gleich(Color.Gold, CType(form.PicAdKal.Image, Bitmap)))
            ' All 24 doors' pictures are the red gift pictures.
            Assert.Equal(24, CType(Kalender.Feld(form.PicAdKal, "m_Bitmaps"), Bitmap()).Count(Function(b) Gleich(Color.Red, b)))

            ' Level 1 in the registry; loading the gift folder brings it back to 2.
            My.Computer.Registry.SetValue(Kalender.Key, "PictureSicherungGewählt", 1)
            form.MenuItemGiftFolderLoad.PerformClick()
            Assert.Equal(2, Kalender.Wert("PictureSicherungGewählt"))
        End Using
    End Sub

    <Fact>
    Public Sub Help_menu_opens_the_home_page_and_the_program_information()
        Using k As New Kalender
            Dim form = k.Starten()
            Dim info As String = Nothing
            ' Cancel closes the home page window; the information window's label is read before
            ' its OK.
            k.Antworten(Kalender.Taste(DialogResult.Cancel),
                        Sub(f)
                            info = f.Controls("Label1").Text
                            Kalender.Knopf("ButtonOK")(f)
                        End Sub)
            form.MenuItemSemHome.PerformClick()
            form.MenuItemSemInfo.PerformClick()
            Assert.Equal({"Norsania Home: ", "ProgrammInfos: "}, k.Seen)
            ' The label text ProgrammInformationen_Load builds: product name, version and calendar
            ' year, separated by line breaks.
            Assert.Matches("Adventskalender\s+Version 04.08.08.15\s+Kalenderjahr 2019", info)
        End Using
    End Sub

    <Fact>
    Public Sub Exception_on_the_UI_thread_shows_its_message_and_OK_goes_on()
        Using k As New Kalender
            Dim form = k.Starten()
            ' German door dates in a culture that cannot read them: CDate fails for day 13.
            Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.InvariantCulture
            ' OK answers the window that shows the exception.
            k.Antworten(Kalender.Taste(DialogResult.OK))
            ' Door 12 is day 13, whose date the invariant culture cannot read.
            Dim door = CType(Kalender.Feld(form.PicAdKal, "m_RectDoors"), Rectangle())(12)
            ' A real click through xdotool at the door's screen point, so the exception arises
            ' inside the message loop, where the handler for Application.ThreadException shows it.
            Dim spot = form.PicAdKal.PointToScreen(New Point(door.X + door.Width \ 2, door.Y + door.Height \ 2))
            ' A real click, which the message loop hands to the door control.
            Process.Start("xdotool", "mousemove --sync " & spot.X & " " & spot.Y & " click 1").WaitForExit()
            ' Waits until that window was seen and no modal window is open any more.
            Kalender.Warten(Function() k.Seen.Count > 0 AndAlso Not Application.OpenForms.Cast(Of Form).Any(Function(f) f.Modal))
            ' The single window seen names the exception type and ends with the question whether
            ' to go on.
            Assert.StartsWith("EXCEPTION: System.InvalidCastException", k.Seen.Single())
            Assert.EndsWith("Programm fortfahren? **********", k.Seen.Single())
            ' After OK the form stays open and door 13 stays closed.
            Assert.True(form.Visible)
            Assert.False(form.PicAdKal.m_isOpen(12))
        End Using
    End Sub

    <Theory>
    <InlineData(1, "MenuItemOwnPicsLoad", "geladen")>
    <InlineData(2, "MenuItemGiftFolderLoad", "Geschenkordner geladen")>
    <InlineData(4, "MenuItemSemPicsLoad", "Bilder geladen")>
    Public Sub Menus_mark_the_picture_level_that_is_loaded(level As Integer, loaded As String, text As String)
        ' Each level checks exactly one of the three load menus and sets its loaded text: 1 own
        ' pictures, 2 the gift folder, 4 the default pictures.
        Using k As New Kalender(level)
            Dim form = k.Starten()
            For Each item In {"MenuItemOwnPicsLoad", "MenuItemGiftFolderLoad", "MenuItemSemPicsLoad"}
                Dim menu = CType(Kalender.Feld(form, item), MenuItem)
                Assert.Equal(item = loaded, menu.Checked)
                If item = loaded Then Assert.Equal(text, menu.Text)
            Next
        End Using
    End Sub

End Class
