Option Compare Text

Imports System.IO
Imports System.Threading
Imports System.Collections.ObjectModel

Public Class frmMain

    ''' <summary>
    ''' The door control; it is replaced by a new object on every reset, so code that holds it must
    ''' read the field again after FileSetBackMe or CloseForm.
    ''' </summary>
    Friend WithEvents PicAdKal As clsPicAdKal
    Private CTE As CatchThreadExeption
    ''' <summary>
    ''' Set to ".wav" right before each extension comparison; the ".jpg" assigned at startup is
    ''' overwritten before any comparison reads it.
    ''' </summary>
    Private fileExtension As String
    ''' <summary>
    ''' Wait window for startup only; it is disposed and set to Nothing after a download, which is
    ''' why startup checks for Nothing before each use. The other methods use the Wartefenster
    ''' default instance, which is a separate form object.
    ''' </summary>
    Private frmWartefenster As New Wartefenster

    ''' <summary>
    ''' Runs once from frmMain_Load, before the door control exists. It can end the process (empty
    ''' start path, outdated calendar year), restart it (first run, through Hinweis), or return
    ''' early when the access data cannot be fetched or parsed; otherwise it leaves the folder
    ''' paths, language and registry flags set for MenuItemInitialize.
    ''' </summary>
    Private Sub MyApplication_Startup()

        Dim strVerbindungsfehler As String = "Die Internetverbindung zum Downloaden der Kalenderbilder kann nicht hergestellt werden" + vbCrLf + vbCrLf + _
                               "Stellen Sie eine Internetverbindung her und starten Sie den Adventskalender danach erneut"

        i = 0

        fileExtension = ".jpg"

        ' Inst is declared String, so CInt(0) stores the text "0"; if the registry read below
        ' fails, that value leads into the first-run branch further down.
        Dim Inst As String = CInt(0)

        ' Get_Str_Value returns an empty string both when the key is missing and when the
        ' Startpath value is empty or absent, so each of these ends the program here.
        strKalenderStammverzeichnis = Get_Str_Value("Software\NORSANIA\Adventskalender", "Startpath")
        If strKalenderStammverzeichnis = String.Empty Then
            MsgBox("Es ist ein Registrierungsfehler aufgetreten")
            End
        End If
        ' The subfolder names are appended without a separator, so the stored start path must end
        ' with a backslash; a start path of C:\Cal\ gives C:\Cal\sPD and C:\Cal\oPD.
        PictureDirectoryNorsania = strKalenderStammverzeichnis & "sPD"
        PictureDirectoryEigen = strKalenderStammverzeichnis & "oPD"

        Dim Widmung As Integer = 0
        ' Each registry read below follows one pattern: OpenSubKey returns Nothing for a missing
        ' key, so reading .Name throws and the Catch leaves the variable at its prior value; the
        ' opened key only supplies its full name (HKEY_CURRENT_USER\...) to the static
        ' Registry.GetValue, which returns the given default when the value itself is absent.
        Try
            Dim RKey As String = strRegBasisKey + My.Application.Info.ProductName
            Dim BasisKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(RKey)
            Dim KeyName As String = BasisKey.Name
            ' An absent value gives 0, and only a positive stored number shows the dedication
            ' dialog further down.
            Widmung = CInt(My.Computer.Registry.GetValue(KeyName, "Widmung", 0))
            BasisKey.Close()
        Catch ex As Exception
            'Widmung bleibt Null - Nach Installstart Bestätigungsdialog anzeigen
        End Try

        Try
            Dim RKey As String = strRegBasisKey + My.Application.Info.ProductName
            Dim BasisKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(RKey)
            Dim KeyName As String = BasisKey.Name
            ' An absent value gives String.Empty, which later opens the language dialog before any
            ' localized text is set.
            strSprachwahl = CStr(My.Computer.Registry.GetValue(KeyName, "Sprachwahl", String.Empty))
            BasisKey.Close()
        Catch ex As Exception
            'Sprachwahl bleibt zunächst Null
            'der Spracheabfrage-Dialog wird weiter unten beim Programmstart aktiviert, bevor das Programm die Arbeit aufnimmt
        End Try

        Try
            Dim RKey As String = strRegBasisKey + My.Application.Info.ProductName
            Dim BasisKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(RKey)
            Dim KeyName As String = BasisKey.Name
            ' -1 marks an absent value; it cannot be confused with the 1, 2 and 4 that the picture
            ' loaders write.
            intPictureSicherungGewählt = CInt(My.Computer.Registry.GetValue(KeyName, "PictureSicherungGewählt", -1))
            BasisKey.Close()
        Catch ex As Exception
            'siehe SemRegHinweis
        End Try
        If intPictureSicherungGewählt = -1 Then
            'das muss am Anfang auf 1 gesetzt werden, damit im weiteren Programmverlauf die Bilder für den neuen Ordner
            'standardmässig (PictureSicherungGewählt = 1) mit den Semibabildern befüllt werden.
            'also weil dort nicht, wie bei den anderen Ordnern <PictureSicherungGewählt = 4>, der Installationsordner neu erstellt wird
            ' sondern alles in den Semibaordner geht.
            Try
                Dim RKey As String = strRegBasisKey + My.Application.Info.ProductName
                Dim BasisKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(RKey)
                Dim KeyName As String = BasisKey.Name
                ' Registry.SetValue opens its own writable key from the full name, independent of
                ' the read-only key opened above; that open only proves the key exists, because a
                ' missing key throws at .Name before anything is written.
                My.Computer.Registry.SetValue(KeyName, "PictureSicherungGewählt", 1)
                BasisKey.Close()
            Catch ex As Exception
                ' PictureSicherungGewählt bleibt Null
                'siehe SemRegHinweis
            End Try
        End If

        Try
            Dim RKey As String = strRegBasisKey + My.Application.Info.ProductName
            Dim BasisKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(RKey)
            Dim KeyName As String = BasisKey.Name
            intSemPicsLoaded = CInt(My.Computer.Registry.GetValue(KeyName, "SemPicsLoaded", -1))
            BasisKey.Close()
        Catch ex As Exception
            ' intSemLoaded bleibt Null
        End Try
        ' Same first-run default as above: an absent SemPicsLoaded is written as 1 so later starts
        ' read 1, while the in-memory variable keeps -1 for the rest of this run.
        If intSemPicsLoaded = -1 Then
            Try
                Dim RKey As String = strRegBasisKey + My.Application.Info.ProductName
                Dim BasisKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(RKey)
                Dim KeyName As String = BasisKey.Name
                My.Computer.Registry.SetValue(KeyName, "SemPicsLoaded", 1)
                BasisKey.Close()
            Catch ex As Exception
            End Try
        End If

        Try
            Dim RKey As String = strRegBasisKey + My.Application.Info.ProductName
            Dim BasisKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(RKey)
            Dim KeyName As String = BasisKey.Name
            intSemMusicLoaded = CInt(My.Computer.Registry.GetValue(KeyName, "SemMusicLoaded", -1))
            BasisKey.Close()
        Catch ex As Exception
            ' intSemMusicLoaded bleibt Null
        End Try
        ' Same first-run pattern for SemMusicLoaded.
        If intSemMusicLoaded = -1 Then
            Try
                Dim RKey As String = strRegBasisKey + My.Application.Info.ProductName
                Dim BasisKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(RKey)
                Dim KeyName As String = BasisKey.Name
                My.Computer.Registry.SetValue(KeyName, "SemMusicLoaded", 1)
                BasisKey.Close()
            Catch ex As Exception
            End Try
        End If

        ' Checked on every start, before the language and the calendar year, so the dedication
        ' dialog keeps appearing while the stored value stays positive.
        If Widmung > 0 Then
            Projektwidmung.ShowDialog()
        End If

        Try
            Dim RKey As String = strRegBasisKey + My.Application.Info.ProductName
            Dim BasisKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(RKey)
            Dim KeyName As String = BasisKey.Name
            ' Nothing is the default here, so an absent Inst value makes Inst Nothing instead of
            ' "0".
            Inst = CStr(My.Computer.Registry.GetValue(KeyName, "Inst", Nothing))
            BasisKey.Close()
        Catch ex As Exception
        End Try

        ' The wait window is hidden first so it does not sit over the modal language dialog. If
        ' strSprachwahl is still empty after the dialog, neither Case below matches and the menu
        ' texts stay as the designer set them.
        If strSprachwahl = String.Empty Then
            frmWartefenster.Hide()
            Sprachwahl.ShowDialog()
        End If

        Select Case strSprachwahl
            Case "D"
                MI_Language_German()
                MenuItemDeutsch.Checked = True
                MenuItemEnglisch.Checked = False
            Case "E"
                MI_Language_English()
                MenuItemEnglisch.Checked = True
                MenuItemDeutsch.Checked = False
        End Select

        'Update if important, kalenderjahr is incomplete
        Dim savjahr As Integer
        With My.MySettings.Default
            savjahr = .Kalenderjahr
            ' Kalenderjahr is a saved setting; any start in a later year than the stored one shows
            ' the update message and ends the process.
            If savjahr < Today.Year Then
                ' If showing the localized message throws, the German one is shown instead before
                ' the program ends.
                Try
                    Select Case strSprachwahl
                        Case "D"
                            MsgBox(Msg1German)
                        Case "E"
                            MsgBox(Msg1English)
                    End Select
                Catch
                    MsgBox(Msg1German)
                End Try
                End
            End If
        End With

        ' Or evaluates both sides, so CDbl(Inst) is evaluated even when Inst is Nothing. The
        ' first-run path shows the notice sequence (ending in the Anmeldung dialog), resets the
        ' door file and restarts.
        If CDbl(Inst) = 0 Or Inst Is Nothing Then
            frmWartefenster.Hide()
            Hinweis()
            clsDoorIsOpen.FileSetBack()
            Application.Restart()
        End If
        If frmWartefenster Is Nothing Then frmWartefenster = New Wartefenster

        ' The window width follows the label: a label 300 pixels wide gives a window 340 wide.
        ' Refresh paints it at once, since the UI thread stays busy until startup returns.
        With frmWartefenster
            Select Case strSprachwahl
                Case "D"
                    .Label1.Text = msg1a
                Case "E"
                    .Label1.Text = msg1b
            End Select
            .Width = frmWartefenster.Label1.Width + 40
            .Show()
            .Refresh()
        End With

        ' MinExistingPicInsPD names a file; when it exists in the sPD folder the wait window is
        ' shown again with the loading message.
        If File.Exists(PictureDirectoryNorsania & My.Settings.MinExistingPicInsPD) Then
            If frmWartefenster Is Nothing Then frmWartefenster = New Wartefenster

            With frmWartefenster
                Select Case strSprachwahl
                    Case "D"
                        .Label1.Text = msg1a
                    Case "E"
                        .Label1.Text = msg1b
                End Select
                .Width = frmWartefenster.Label1.Width + 40
                .Show()
            End With
        End If

        ' Counts the .wav files in the oPD folder (case-insensitively, through Option Compare
        ' Text) and saves the count; MenuItemInitialize enables title switching only from two
        ' files up, and OpenFileDialogWave_FileOk raises the count as files are added.
        If Directory.Exists(PictureDirectoryEigen) = True Then
            i = 0
            Dim findMyWavsFiles() As String = Directory.GetFiles(PictureDirectoryEigen)
            For Each findMyWavFile As String In findMyWavsFiles
                Dim File1 As FileInfo = My.Computer.FileSystem.GetFileInfo(findMyWavFile)
                fileExtension = ".wav"
                If File1.Extension = fileExtension Then
                    i = i + 1
                End If
            Next
            My.MySettings.Default.OwnWavNumber = i
            My.MySettings.Default.Save()
        End If

        Dim AnzDatei As Integer = 0
        ' A missing sPD folder is created and counts as 0 files, which forces the download below.
        If My.Computer.FileSystem.DirectoryExists(PictureDirectoryNorsania) = True Then
            AnzDatei = My.Computer.FileSystem.GetFiles(PictureDirectoryNorsania).Count
        Else
            My.Computer.FileSystem.CreateDirectory(PictureDirectoryNorsania)
        End If

        'Update if important, pictures are missing
        If AnzDatei < 30 Then
            ' The threshold of 30 counts every file in the folder, whatever its type.
            If frmWartefenster Is Nothing Then frmWartefenster = New Wartefenster

            With frmWartefenster
                Select Case strSprachwahl
                    Case "D"
                        .Label1.Text = msg2a
                    Case "E"
                        .Label1.Text = msg2b
                End Select

                .Width = frmWartefenster.Label1.Width + 40
                If .Visible = False Then .Show()
            End With

            Select Case strSprachwahl
                Case "D"
                    frmWartefenster.Label1.Text = msg1a
                Case "E"
                    frmWartefenster.Label1.Text = msg1b
            End Select
            frmWartefenster.Label1.Update()

            ' Shrinks the wait window from 145 to 115 pixels high in 31 one-pixel steps at a fixed
            ' width of 505, about a millisecond apart; the shared i is left at 114 afterwards.
            For i = 145 To 115 Step -1
                Thread.Sleep(1)
                frmWartefenster.Size = New Size(505, i)
                frmWartefenster.Update()
            Next
            Dim FtpZugang As String = ""
            Try
                FtpZugang = php_get_ftp("ftp_cynetor")
            Catch ex As Exception
                ' On failure the connection message is shown and the sub returns with no files
                ' fetched. The next start retries because the file count is still below 30.
                MsgBox(strVerbindungsfehler)
                Exit Sub
            End Try
            Dim Zugangsdaten() As String
            Dim sftp_benutzer As String
            Dim sftp_passwort As String
            Try
                ' The access string must hold the user and the password separated by "|"; empty
                ' parts are dropped and both parts trimmed, so "user | pw" gives user and pw. With
                ' fewer than two parts the indexing throws and the sub returns without a message
                ' and without downloading.
                Zugangsdaten = FtpZugang.Split(New String() {"|"}, System.StringSplitOptions.RemoveEmptyEntries)
                sftp_benutzer = Zugangsdaten(0).Trim
                sftp_passwort = Zugangsdaten(1).Trim
            Catch ex As Exception
                Exit Sub
            End Try

            Select Case strSprachwahl
                Case "D"
                    frmWartefenster.Label1.Text = "Bilder werden vom Server heruntergeladen..."
                Case "E"
                    frmWartefenster.Label1.Text = "Pictures to be loaded from Server..."
            End Select
            frmWartefenster.Label1.Update()
            frmWartefenster.Update()

            ' Downloads the contents of remoteFilePath into the sPD folder; the target gets a
            ' trailing backslash because the folder path has none. The return value is kept in the
            ' shared anzahl.
            Dim Savesession As New Sftp_Download_Ordnerinhalt(sftp_host1und1, sftp_benutzer, sftp_passwort)
            If My.Computer.FileSystem.DirectoryExists(PictureDirectoryNorsania) = False Then
                My.Computer.FileSystem.CreateDirectory(PictureDirectoryNorsania)
            End If
            anzahl = Savesession.Download_All_Files_in_Directory(remoteFilePath, PictureDirectoryNorsania & "\")
            ' An error while closing the session is ignored; the files already written stay in
            ' place.
            Try
                Savesession.session_close()
            Catch ex As Exception
            End Try

            Select Case strSprachwahl
                Case "D"
                    frmWartefenster.Label1.Text = "Die Installation ist abgeschlossen"
                Case "E"
                    frmWartefenster.Label1.Text = "Installation finished"
            End Select
            frmWartefenster.Label1.Update()
            frmWartefenster.Update()
            ' Keeps the completion text readable for 3.5 seconds while the UI thread is blocked.
            Thread.Sleep(3500)

            Select Case strSprachwahl
                Case "D"
                    frmWartefenster.Label1.Text = msg1a
                Case "E"
                    frmWartefenster.Label1.Text = msg1b
            End Select
            frmWartefenster.Label1.Update()
            ' After this the field is Nothing, so frmMain_Shown has nothing left to dispose on
            ' this path.
            frmWartefenster.Dispose()
            frmWartefenster = Nothing

        End If

    End Sub

    ''' <summary>
    ''' Replaces the desktop shortcut: any old .lnk on the desktop and in path is deleted, with
    ''' errors ignored, then a new one is created through the WshShell COM object. path is joined to
    ''' file names without a separator, so it must end with a backslash.
    ''' </summary>
    Private Sub Create_Shortcut(ByVal path As String)
        ' Add a reference to the IWshRuntimeLibrary.
        ' Get the path to the current user's Desktop.

        ' Create the WshShell object.
        Dim shl As New IWshRuntimeLibrary.WshShell
        ' Declared as Object, so the property assignments below are late-bound calls on the COM
        ' shortcut and are only checked at run time.
        Dim shortcut As Object
        ' Delete shortcut on Desktop if it already exists.
        If My.Computer.FileSystem.FileExists( _
            My.Computer.FileSystem.SpecialDirectories.Desktop & _
                "\Adventskalender.lnk") Then
            Try
                My.Computer.FileSystem.DeleteFile( _
                    My.Computer.FileSystem.SpecialDirectories.Desktop & _
                "\Adventskalender.lnk")
            Catch ex As Exception
            End Try
        End If


        'delete shortcut i program Packge
        If My.Computer.FileSystem.FileExists( _
            path & _
                "Adventskalender.lnk") Then
            Try
                My.Computer.FileSystem.DeleteFile( _
                    path & _
                "Adventskalender.lnk")
            Catch ex As Exception
            End Try
        End If
        ' Create a shortcut object on the desktop.
        shortcut = shl.CreateShortcut( _
            My.Computer.FileSystem.SpecialDirectories.Desktop & _
            "\Adventskalender.lnk")
        With shortcut
            ' Set the program that this shortcut starts.
            .TargetPath = path & "cynetor initializer.exe"

            ' Add optional arguments.
            .Arguments = ""

            ' Set the starting location.
            .WorkingDirectory = path

            ' Assign a description.
            Dim text As String = "Adventskalender starten" & vbCrLf & "Ort: " & path & "AdventsKalender.exe"
            .Description = text

            ' Make it start normally in a window.
            .WindowStyle = 1

            ' Sets a shortcut key.
            .Hotkey = "CTRL+SHIFT+F"

            ' Sets the icon shown for the shortcut.
            .IconLocation = path & "NORSANIA.ICO"

            ' Save the shortcut.
            .Save()
        End With
        shortcut = Nothing
    End Sub

    ''' <summary>
    ''' Reads one string value from HKEY_CURRENT_USER\subkey and returns "" on any failure,
    ''' including a missing subkey, where OpenSubKey returns Nothing and reading .Name throws. No
    ''' return type is declared, so callers receive an Object; it also overwrites the shared
    ''' BasisKey and KeyName.
    ''' </summary>
    Private Function Get_Str_Value(ByVal subkey As String, ByVal key As String)
        Dim ausgabe As String
        Try
            BasisKey = My.Computer.Registry.CurrentUser.OpenSubKey(subkey)
            KeyName = BasisKey.Name
            ' A present key whose value is missing yields String.Empty, the same result the caller
            ' sees for a failure.
            ausgabe = CStr(My.Computer.Registry.GetValue(KeyName, key, String.Empty))
            BasisKey.Close()
            Return ausgabe
        Catch ex As Exception
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Picks the first fixed drive among C: to H:, makes sure the base folder and its oPD and sPD
    ''' subfolders under the product name exist there, saves the drive as FoundDrive, and sets
    ''' Installiert and the registry value PictureSicherungGewählt to 4.
    ''' </summary>
    Private Sub DirCreate()

        Dim LW1 As String = "C:\"
        Dim LW2 As String = "D:\"
        Dim LW3 As String = "E:\"
        Dim LW4 As String = "F:\"
        Dim LW5 As String = "G:\"
        Dim LW6 As String = "H:\"
        ' LW keeps the text "0" when none of the six letters is a fixed drive, and the folder
        ' paths below are then built from that text.
        Dim LW As String = "0"
        Dim DInfo As IO.DriveInfo
        ' The chain stops at the first fixed drive: with C: not fixed and D: a local disk, LW
        ' becomes D:\ and E: to H: are never checked.
        DInfo = My.Computer.FileSystem.GetDriveInfo(LW1)
        If DInfo.DriveType = IO.DriveType.Fixed Then
            LW = LW1
        Else : DInfo = My.Computer.FileSystem.GetDriveInfo(LW2)
            If DInfo.DriveType = IO.DriveType.Fixed Then
                LW = LW2
            Else : DInfo = My.Computer.FileSystem.GetDriveInfo(LW3)
                If DInfo.DriveType = IO.DriveType.Fixed Then
                    LW = LW3
                Else : DInfo = My.Computer.FileSystem.GetDriveInfo(LW4)
                    If DInfo.DriveType = IO.DriveType.Fixed Then
                        LW = LW4
                    Else : DInfo = My.Computer.FileSystem.GetDriveInfo(LW5)
                        If DInfo.DriveType = IO.DriveType.Fixed Then
                            LW = LW5
                        Else : DInfo = My.Computer.FileSystem.GetDriveInfo(LW6)
                            If DInfo.DriveType = IO.DriveType.Fixed Then
                                LW = LW6
                            Else
                            End If
                        End If
                    End If
                End If

            End If
        End If

        ' Windows paths ignore case, so this folder and the "NORSANIA" folder below are the same
        ' directory.
        Dim Directory1 As String = LW & "Norsania"
        If My.Computer.FileSystem.DirectoryExists(Directory1) = True Then

        Else
            Try
                My.Computer.FileSystem.CreateDirectory(Directory1)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If

        Dim Directory2 As String = LW & "NORSANIA\" & My.Application.Info.ProductName & "\" & "oPD"
        If My.Computer.FileSystem.DirectoryExists(Directory2) = False Then
            Try
                My.Computer.FileSystem.CreateDirectory(Directory2)
                ' The variable changes only when the folder had to be created here; an existing
                ' folder, or a failed create, leaves PictureDirectoryEigen as startup set it.
                PictureDirectoryEigen = Directory2
            Catch ex As Exception
            End Try

        End If


        Dim Directory3 As String = LW & "NORSANIA\" & My.Application.Info.ProductName & "\" & "sPD"
        If My.Computer.FileSystem.DirectoryExists(Directory3) = False Then
            Try
                My.Computer.FileSystem.CreateDirectory(Directory3)
                ' The same rule applies to PictureDirectoryNorsania.
                PictureDirectoryNorsania = Directory3
            Catch ex As Exception
            End Try
        End If
        ' Installiert is persisted together with FoundDrive by the Save call below.
        My.MySettings.Default.Installiert = 1
        Try
            RKey = strRegBasisKey + My.Application.Info.ProductName
            BasisKey = My.Computer.Registry.CurrentUser.OpenSubKey(RKey)
            KeyName = BasisKey.Name
            ' The value 4 selects the Case 3 branch of MenuItemInitialize on the next start; a
            ' failed write leaves the registry as it was while the settings are still saved.
            My.Computer.Registry.SetValue(KeyName, "PictureSicherungGewählt", 4)
            BasisKey.Close()
        Catch ex As Exception
            'PictureSicherungGewählt wird nicht restored
        End Try
        My.MySettings.Default.FoundDrive = LW
        My.MySettings.Default.Save()

    End Sub

    ''' <summary>
    ''' Shows the first-run notice on the SemRegHinweis default instance, revealing four labels one
    ''' after another while the form grows taller, then closes it and opens the Anmeldung dialog
    ''' modally. Everything runs on the UI thread between Thread.Sleep calls, so DoEvents and the
    ''' Update or Refresh calls are what make each step appear.
    ''' </summary>
    Private Sub Hinweis()

        ' Timings in milliseconds: Pause = 2500 before the first step, PauseZeile = 700 between
        ' steps (five times, 3500 in all), and Pause + 800 = 3300 at the end. The notice blocks the
        ' UI thread for about 9.3 seconds plus the resize steps.
        Dim Breite As Integer = 520
        ' Hoehe is reused as the start height of each growth loop; the three HoeheZeile values are
        ' the end heights.
        Dim Hoehe As Integer = 134
        Dim HoeheZeile2 As Integer = 182
        Dim HoeheZeile3 As Integer = 232
        Dim HoeheZeile4 As Integer = 282
        Dim Pause As Integer = 2500
        Dim PauseZeile As Integer = 700
        Dim PauseSchritt As Integer = 1

        i = 0

        With SemRegHinweis

            Select Case strSprachwahl
                Case "D"
                    SemRegHinweis.Text = "Hinweis"
                    .Label1.Text = lab1a

                Case "E"
                    SemRegHinweis.Text = "Info"
                    .Label1.Text = lab1b

            End Select
            ' Width is the label width plus 100, e.g. 420 for a 320-pixel label; the initial 520
            ' is replaced before the form is sized.
            Breite = SemRegHinweis.Label1.Width + 100
            .Label1.Visible = True
            .Size = New Size(Breite, Hoehe)
            .StartPosition = FormStartPosition.CenterScreen
            ' Closes the Wartefenster default instance; the startup field frmWartefenster is a
            ' different object, which the caller hides instead.
            Wartefenster.Close()
            .Show()
            .Refresh()
        End With
        Application.DoEvents()
        Thread.Sleep(Pause)

        ' The body also advances i, so the height grows two pixels per pass: 134, 136 up to 182,
        ' after which i ends at 184 and that becomes the next start height. The next two loops end
        ' at 234 and 284 the same way.
        For i = Hoehe To HoeheZeile2
            Thread.Sleep(PauseSchritt)
            SemRegHinweis.Size = New Size(Breite, i)
            SemRegHinweis.Update()
            i = i + 1
        Next
        Hoehe = i
        Thread.Sleep(PauseZeile)
        Select Case strSprachwahl
            Case "D"
                SemRegHinweis.Label2.Text = lab2a
            Case "E"
                SemRegHinweis.Label2.Text = lab2b
        End Select

        SemRegHinweis.Label2.Visible = True
        Application.DoEvents()
        Thread.Sleep(PauseZeile)
        For i = Hoehe To HoeheZeile3
            Thread.Sleep(PauseSchritt)
            SemRegHinweis.Size = New Size(Breite, i)
            SemRegHinweis.Update()
            i = i + 1
        Next
        Hoehe = i
        Thread.Sleep(PauseZeile)
        Select Case strSprachwahl
            Case "D"
                SemRegHinweis.Label3.Text = lab3a
            Case "E"
                SemRegHinweis.Label3.Text = lab3b
        End Select
        SemRegHinweis.Label3.Visible = True
        Application.DoEvents()

        Thread.Sleep(PauseZeile)
        For i = Hoehe To HoeheZeile4
            Thread.Sleep(PauseSchritt)
            SemRegHinweis.Size = New Size(Breite, i)

            ' Refresh invalidates the form and its children before painting, so the newly shown
            ' Label3 is redrawn at each step, whereas the earlier loops only call Update.
            SemRegHinweis.Refresh()
            i = i + 1
        Next
        Hoehe = i
        Thread.Sleep(PauseZeile)
        Select Case strSprachwahl
            Case "D"
                SemRegHinweis.Label4.Text = lab4a
            Case "E"
                SemRegHinweis.Label4.Text = lab4b
        End Select
        SemRegHinweis.Label4.Visible = True
        SemRegHinweis.Refresh()
        Application.DoEvents()

        Thread.Sleep(Pause + 800)
        With SemRegHinweis
            .Close()
        End With
        ' The notice is closed before Anmeldung opens; the caller goes on to the door reset and
        ' restart only after that dialog has been closed.
        Anmeldung.ShowDialog()
    End Sub

    'Select a PictureInstallation and set Norsania-,Own-,No Pictures
    Private Sub MenuItemInitialize()

        ' Sets the check marks and texts of the load items for the stored picture source, then
        ' enables the own-folder and gift items depending on whether their folders exist. Each
        ' language branch writes literal texts of one language, so an empty strSprachwahl skips
        ' the whole block and leaves the texts from MI_Language_German or MI_Language_English.
        Select Case strSprachwahl
            Case "D"
                ' The stored value minus 1 selects the branch. 4 (PictureNorsania) gives Case 3, 1
                ' (PictureSearch, PictureEigene) gives Case 0, and 2 (PictureGiftDir) gives Case
                ' 1. Any other value, such as -1 right after a first start, leaves the load items
                ' as the language methods set them.
                Select Case intPictureSicherungGewählt - 1
                    'Norsania-Pictures
                    Case 3
                        ' Downloaded pictures active: the picture and music items of that folder
                        ' show as loaded, and the own-folder items as loadable.
                        With MenuItemSemPicsLoad
                            .Checked = True
                            .Text = "Bilder geladen"
                        End With
                        With MenuItemOwnPicsLoad
                            .Checked = False
                            .Text = "&laden..."
                        End With
                        With MenuItemSemMusicLoad
                            .Checked = True
                            .Text = "Musik geladen"
                        End With
                        With MenuItemOwnMusicLoad
                            .Checked = False
                            .Text = "&laden..."
                        End With
                    'Own Pictures
                    Case 0
                        ' Own folder active: the reverse of the branch above.
                        With MenuItemOwnPicsLoad
                            .Checked = True
                            .Text = "geladen"
                        End With
                        With MenuItemSemPicsLoad
                            .Checked = False
                            .Text = "&Bilder laden..."
                        End With
                        With MenuItemOwnMusicLoad
                            .Checked = True
                            .Text = "geladen"
                        End With
                        With MenuItemSemMusicLoad
                            .Checked = False
                            .Text = "M&usik laden..."
                        End With
                    ' Gift folder active: all four load items are unchecked and reset to their
                    ' load texts, and only the gift item shows as loaded.
                    Case 1
                        With MenuItemSemPicsLoad
                            .Checked = False
                        End With
                        With MenuItemOwnPicsLoad
                            .Checked = False
                        End With
                        With MenuItemSemMusicLoad
                            .Checked = False
                        End With
                        With MenuItemOwnMusicLoad
                            .Checked = False
                        End With
                        With MenuItemSemPicsLoad
                            .Text = "&Bilder laden..."
                        End With
                        With MenuItemOwnPicsLoad
                            .Text = "&laden..."
                        End With
                        With MenuItemSemMusicLoad
                            .Text = "M&usik laden..."
                        End With
                        With MenuItemOwnMusicLoad
                            .Text = "&laden..."
                        End With
                        'Geschenkordner
                        With MenuItemGiftFolderLoad
                            .Checked = True
                            .Text = "Geschenkordner geladen"
                        End With
                End Select
                With MenuItemSemInfo
                    .Text = "&ProgrammInfos"
                End With
                With MenuItemNew
                    .Text = "&Neustart"
                End With
            Case "E"
                ' Same mapping as the German branch, with English texts.
                Select Case intPictureSicherungGewählt - 1
                    'Norsania-Pictures
                    Case 3
                        With MenuItemSemPicsLoad
                            .Checked = True
                            .Text = "Pictures loadet"
                        End With
                        With MenuItemOwnPicsLoad
                            .Checked = False
                            .Text = "&load..."
                        End With
                        With MenuItemSemMusicLoad
                            .Checked = True
                            .Text = "Music loadet"
                        End With
                        With MenuItemOwnMusicLoad
                            .Checked = False
                            .Text = "&load..."
                        End With
                    'Own Pictures
                    Case 0
                        With MenuItemOwnPicsLoad
                            .Checked = True
                            .Text = "loadet"
                        End With
                        With MenuItemSemPicsLoad
                            .Checked = False
                            .Text = "&Pictures load..."
                        End With
                        With MenuItemOwnMusicLoad
                            .Checked = True
                            .Text = "loadet"
                        End With
                        With MenuItemSemMusicLoad
                            .Checked = False
                            .Text = "M&usic load..."
                        End With
                    Case 1
                        With MenuItemSemPicsLoad
                            .Checked = False
                        End With
                        With MenuItemOwnPicsLoad
                            .Checked = False
                        End With
                        With MenuItemSemMusicLoad
                            .Checked = False
                        End With
                        With MenuItemOwnMusicLoad
                            .Checked = False
                        End With
                        With MenuItemSemPicsLoad
                            .Text = "&Pictures load..."
                        End With
                        With MenuItemOwnPicsLoad
                            .Text = "&load..."
                        End With
                        With MenuItemSemMusicLoad
                            .Text = "M&usic  load..."
                        End With
                        With MenuItemOwnMusicLoad
                            .Text = "&load..."
                        End With
                        With MenuItemGiftFolderLoad
                            .Checked = True
                            .Text = "Gift Folder loadet"
                        End With
                End Select
                With MenuItemSemInfo
                    .Text = "&about Christmas Calendar"
                End With
                With MenuItemNew
                    .Text = "&Restart"
                End With
        End Select

        ' Prüfung des vorhandenen eigenen Ordners, sofern schon definiert

        If Directory.Exists(PictureDirectoryEigen) = True Then
            ' The own items need the oPD folder; title switching also needs OwnWavNumber above 1,
            ' so a single song leaves it disabled.
            MenuItemOwnPicsLoad.Enabled = True
            MenuItemOwnMusicLoad.Enabled = True
            If My.MySettings.Default.OwnWavNumber > 1 Then MenuItemMusicTitleChange.Enabled = True Else MenuItemMusicTitleChange.Enabled = False
        Else
            MenuItemOwnPicsLoad.Enabled = False
            MenuItemOwnMusicLoad.Enabled = False
            MenuItemMusicTitleChange.Enabled = False
        End If

        ' Prüfung des vorhandenen Geschenk Import Ordners, sofern schon definiert
        If Directory.Exists(strKalenderStammverzeichnis & My.MySettings.Default.ImportNewDirName) = True Then
            ' The gift item is enabled only once the import folder below the start path exists,
            ' which GiftDirImport creates.
            MenuItemGiftFolderLoad.Enabled = True
        Else
            MenuItemGiftFolderLoad.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Leaving test mode (Trialday not 0, as TestZeit sets it) resets the door file and builds a
    ''' fresh door control before Close, so frmMain_Closing then saves that fresh state instead of
    ''' the doors opened during the test. In normal mode the window just closes and the open doors
    ''' are kept.
    ''' </summary>
    Private Sub CloseForm(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Visible = False
        If My.MySettings.Default.Trialday = 0 Then
        Else
            clsDoorIsOpen.FileSetBack()
            ' The control is removed from Controls before it is disposed, and a new one is added,
            ' so the Closing handler still finds a live PicAdKal.
            Controls.Remove(PicAdKal)
            PicAdKal.Dispose()
            PicAdKal = Nothing
            PicAdKal = New clsPicAdKal
            Controls.Add(PicAdKal)
            PicAdKal.m_isOpen = clsDoorIsOpen.FileInitArray
            My.MySettings.Default.Trialday = 0
            My.MySettings.Default.Save()
        End If
        Close()
    End Sub

    ''' <summary>
    ''' Resets the calendar in place: shows a wait message, clears the door file through
    ''' clsDoorIsOpen.FileSetBack, swaps in a new door control loaded with
    ''' clsDoorIsOpen.FileInitArray and clears test mode. The picture loaders call it after
    ''' recording the new source in the registry and settings, so the new control is created after
    ''' that change.
    ''' </summary>
    Private Sub FileSetBackMe(ByVal sender As Object, ByVal e As System.EventArgs)

        'closes the doors and puts the calendar back into its initial state

        With Wartefenster
            Select Case strSprachwahl
                Case "D"
                    .Label1.Text = msg11a
                Case "E"
                    .Label1.Text = msg11b
            End Select
            .Width = Wartefenster.Label1.Width + 40
            .StartPosition = FormStartPosition.CenterScreen
            .Show()
        End With
        ' DoEvents lets the wait window paint before the blocking reset work starts.
        Application.DoEvents()
        clsDoorIsOpen.FileSetBack()

        'Scope the doors from pictureclasses
        Controls.Remove(PicAdKal)
        PicAdKal.Dispose()
        PicAdKal = Nothing

        'create the doors
        PicAdKal = New clsPicAdKal
        'Insert new doors in the picturegroups
        Controls.Add(PicAdKal)

        ' initialize doors
        PicAdKal.m_isOpen = clsDoorIsOpen.FileInitArray
        My.MySettings.Default.Trialday = 0
        My.MySettings.Default.Save()
        ' Closes the same default instance shown at the start of this method.
        Wartefenster.Close()
    End Sub  'FileSetBackMe

    ''' <summary>
    ''' Writes the open or closed state of each door through clsDoorIsOpen.FileChangingBoolean;
    ''' after CloseForm in test mode this is the freshly initialized array.
    ''' </summary>
    Private Sub frmMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        'Saving the state of the doors which are open
        clsDoorIsOpen.FileChangingBoolean(PicAdKal.m_isOpen)

    End Sub  'from frmMain

    ''' <summary>
    ''' Toggles PicAdKal.WaveOn and keeps the menu check mark equal to it; the check mark, not
    ''' WaveOn, decides the new value.
    ''' </summary>
    Private Sub PicBoxWaveOn(ByVal sender As Object, ByVal e As System.EventArgs)
        If MenuItemMusicOnOff.Checked Then
            PicAdKal.WaveOn = False
            MenuItemMusicOnOff.Checked = False
        Else
            PicAdKal.WaveOn = True
            MenuItemMusicOnOff.Checked = True
        End If
    End Sub  'from frmmain

    Private Sub Norsania_Home(ByVal sender As Object, ByVal e As System.EventArgs)
        NorsaniaBrowser.ShowDialog()
    End Sub

    Private Sub Info(ByVal sender As Object, ByVal e As System.EventArgs)
        ProgrammInformationen.ShowDialog()
    End Sub

    ''' <summary>
    ''' Stops only sound played through My.Computer.Audio and leaves the WaveOn setting unchanged.
    ''' </summary>
    Private Sub Musik_Stop(ByVal sender As Object, ByVal e As System.EventArgs)
        My.Computer.Audio.Stop()
    End Sub

    ''' <summary>
    ''' Turns on test mode: Trialday 24 is saved and the reset item is disabled for the rest of this
    ''' run; CloseForm, FileSetBackMe and Neustart put Trialday back to 0.
    ''' </summary>
    Private Sub TestZeit(ByVal sender As Object, ByVal e As System.EventArgs)
        MenuItemCalenderSetBack.Enabled = False
        My.MySettings.Default.Trialday = 24
        My.MySettings.Default.Save()
    End Sub

    ''' <summary>
    ''' Switches menu texts and check marks; the settings save here does not store strSprachwahl,
    ''' which startup reads from the registry value that MenuItemDeutsch_Click writes.
    ''' </summary>
    Private Sub Deutsch(ByVal sender As Object, ByVal e As System.EventArgs)
        MI_Language_German()
        MenuItemDeutsch.Checked = True
        MenuItemEnglisch.Checked = False
        strSprachwahl = "D"
        My.MySettings.Default.Save()
    End Sub

    ''' <summary>
    ''' Mirror of Deutsch for English.
    ''' </summary>
    Private Sub Englisch(ByVal sender As Object, ByVal e As System.EventArgs)
        MI_Language_English()

        MenuItemDeutsch.Checked = False
        MenuItemEnglisch.Checked = True
        strSprachwahl = "E"
        My.MySettings.Default.Save()
    End Sub

    ''' <summary>
    ''' Sets every menu caption and the window title to German, with &amp; marking each access-key
    ''' letter; MenuItemInitialize and the loaders later overwrite some load-item texts with state
    ''' texts such as "geladen".
    ''' </summary>
    Public Sub MI_Language_German()

        MenuItemDatei.Text = "&Datei"
        MenuItemBeenden.Text = "&Beenden"

        MenuItemEinstellungen.Text = "&Einstellungen"
        MenuItemCalenderSetBack.Text = "&Kalender zurücksetzen (Türen schliessen)"
        MenuItemMusicOnOff.Text = "&Musik dauerhaft An/Aus"
        MenuItemMusicStop.Text = "Musik &Stop"
        MenuItemTest.Text = "&Test (Systemzeitumstellung auf 24.12.)"
        MenuItemLanguage.Text = "S&prache"
        MenuItemDeutsch.Text = "&Deutsch"
        MenuItemEnglisch.Text = "&Englisch"

        MenuItemGeschenk.Text = "&Geschenk"
        MenuItemGiftFolderCreate.Text = "Geschenkordner &erstellen"
        MenuItemGiftFolderImport.Text = "Geschenkordner &importieren"
        MenuItemGiftFolderLoad.Text = "Geschenkordner &laden"

        MenuItemMyDir.Text = "&Mein Ordner"

        MenuItemOwnPics.Text = "&Bilder"
        MenuItemOwnMusic.Text = "&Musik"
        MenuItemOwnPicsCreate.Text = "&erstellen"
        MenuItemOwnPicsLoad.Text = "&laden"
        MenuItemOwnMusicCreate.Text = "&hinzufügen (neues Lied)"
        MenuItemOwnMusicLoad.Text = "&laden (letzten Titel)"
        MenuItemMusicTitleChange.Text = "&Titel wechseln"

        MenuItemSemDir.Text = "Semib&a Ordner"
        MenuItemSemPicsLoad.Text = "&Bilder laden"
        MenuItemSemMusicLoad.Text = "M&usik laden"
        MenuItemSemMusicTitleChange.Text = "&Titel wechseln"
        MenuItemSemInfo.Text = "&ProgrammInfos"

        Me.Text = "Adventskalender von Norsania"

        MenuItemHilfe.Text = "&Hilfe"
        MenuItemNew.Text = "&Neustart"

    End Sub

    ''' <summary>
    ''' English counterpart of MI_Language_German, covering the same items.
    ''' </summary>
    Public Sub MI_Language_English()
        MenuItemDatei.Text = "&File"
        MenuItemBeenden.Text = "&Close"

        MenuItemEinstellungen.Text = "&Settings"
        MenuItemCalenderSetBack.Text = "&Calendar setback (close doors)"
        MenuItemMusicOnOff.Text = "&Music permanent On/Off"
        MenuItemMusicStop.Text = "Music &Stop"
        MenuItemTest.Text = "&Test (Systemdate is set to Dec 24)"
        MenuItemLanguage.Text = "&Language"
        MenuItemDeutsch.Text = "&German"
        MenuItemEnglisch.Text = "&English"

        MenuItemGeschenk.Text = "&Gift"
        MenuItemGiftFolderCreate.Text = "&Create Gift Folder"
        MenuItemGiftFolderImport.Text = "&Import Gift Folder"
        MenuItemGiftFolderLoad.Text = "&Load Gift Folder"

        MenuItemMyDir.Text = "&My Folder"

        MenuItemOwnPics.Text = "&Pictures"
        MenuItemOwnMusic.Text = "&Music"
        MenuItemOwnPicsCreate.Text = "&create"
        MenuItemOwnPicsLoad.Text = "&load"
        MenuItemOwnMusicCreate.Text = "&add (new Song)"
        MenuItemOwnMusicLoad.Text = "&load (last Song)"
        MenuItemMusicTitleChange.Text = "&Change Song"

        MenuItemSemDir.Text = "Semib&a Folder"
        MenuItemSemPicsLoad.Text = "&load Pictures"
        MenuItemSemMusicLoad.Text = "load M&usic"
        MenuItemSemMusicTitleChange.Text = "&Change Song"
        MenuItemSemInfo.Text = "&about Christmas Calendar"

        Me.Text = "Christmas Calendar by Norsania"

        MenuItemHilfe.Text = "&Help"
        MenuItemNew.Text = "&Restart"
    End Sub

    ''' <summary>
    ''' Switches the calendar to the downloaded pictures: writes PictureSicherungGewählt 4, clears
    ''' OwnPicsLoadet and GiftPicsLoadet, resets the doors, updates the menu and restarts after a
    ''' three-second message. SemPicsLoaded is written as 4 first and as 1 later, so 1 is what the
    ''' next start reads.
    ''' </summary>
    Private Sub PictureNorsania(ByVal sender As Object, ByVal e As System.EventArgs)

        Select Case strSprachwahl
            Case "D"
                Try
                    RKey = strRegBasisKey + My.Application.Info.ProductName
                    BasisKey = My.Computer.Registry.CurrentUser.OpenSubKey(RKey)
                    KeyName = BasisKey.Name
                    ' Each registry write fails silently if the product key is missing; the
                    ' settings, the reset and the restart still happen.
                    My.Computer.Registry.SetValue(KeyName, "PictureSicherungGewählt", 4)
                    BasisKey.Close()
                Catch ex As Exception
                End Try

                Try
                    RKey = strRegBasisKey + My.Application.Info.ProductName
                    BasisKey = My.Computer.Registry.CurrentUser.OpenSubKey(RKey)
                    KeyName = BasisKey.Name
                    My.Computer.Registry.SetValue(KeyName, "SemPicsLoaded", 4)
                    BasisKey.Close()
                Catch ex As Exception
                End Try
                With My.MySettings.Default
                    .OwnPicsLoadet = 0
                    .GiftPicsLoadet = 0
                    .Save()
                End With

                'Overwrite old Pics with Norsania Pics
                FileSetBackMe(sender, e)
                'Change Menu Item Texts
                With MenuItemSemPicsLoad
                    .Checked = True
                    .Text = "Bilder geladen"
                End With
                With MenuItemOwnPicsLoad
                    .Checked = False
                    .Text = "laden..."
                End With
                Try
                    RKey = strRegBasisKey + My.Application.Info.ProductName
                    BasisKey = My.Computer.Registry.CurrentUser.OpenSubKey(RKey)
                    KeyName = BasisKey.Name
                    My.Computer.Registry.SetValue(KeyName, "SemPicsLoaded", 1)
                    BasisKey.Close()
                Catch ex As Exception
                End Try

                ' The gift item is enabled here whether or not the import folder exists;
                ' MenuItemInitialize decides again after the restart.
                With MenuItemGiftFolderLoad
                    .Enabled = True
                    .Checked = False
                    .Text = "Geschenkordner laden"
                End With
            ' Same steps as the German branch, with English texts.
            Case "E"
                Try
                    RKey = strRegBasisKey + My.Application.Info.ProductName
                    BasisKey = My.Computer.Registry.CurrentUser.OpenSubKey(RKey)
                    KeyName = BasisKey.Name
                    My.Computer.Registry.SetValue(KeyName, "PictureSicherungGewählt", 4)
                    BasisKey.Close()
                Catch ex As Exception
                End Try
                Try
                    RKey = strRegBasisKey + My.Application.Info.ProductName
                    BasisKey = My.Computer.Registry.CurrentUser.OpenSubKey(RKey)
                    KeyName = BasisKey.Name
                    My.Computer.Registry.SetValue(KeyName, "SemPicsLoaded", 4)
                    BasisKey.Close()
                Catch ex As Exception
                End Try
                With My.MySettings.Default
                    .OwnPicsLoadet = 0
                    .GiftPicsLoadet = 0
                    .Save()
                End With

                'Overwrite old Pics with Norsania Pics
                FileSetBackMe(sender, e)
                'Change Menu Item Texts
                With MenuItemSemPicsLoad
                    .Checked = True
                    .Text = "Pictures loaded"
                End With
                With MenuItemOwnPicsLoad
                    .Checked = False
                    .Text = "load..."
                End With
                Try
                    RKey = strRegBasisKey + My.Application.Info.ProductName
                    BasisKey = My.Computer.Registry.CurrentUser.OpenSubKey(RKey)
                    KeyName = BasisKey.Name
                    My.Computer.Registry.SetValue(KeyName, "SemPicsLoaded", 1)
                    BasisKey.Close()
                Catch ex As Exception
                End Try

                With MenuItemGiftFolderLoad
                    .Enabled = True
                    .Checked = False
                    .Text = "GiftFolder load"
                End With
        End Select

        ' DoEvents before and after Show lets the message paint before the three-second sleep;
        ' Application.Restart then starts a new instance that runs startup again.
        Application.DoEvents()
        Wartefenster.Label1.Text = "Der Kalender wird jetzt neu gestartet"
        Wartefenster.Show()
        Application.DoEvents()
        Thread.Sleep(3000)
        Wartefenster.Close()
        Application.Restart()

    End Sub

    ''' <summary>
    ''' Marks the downloaded folder's music as active; no file is copied or chosen here.
    ''' </summary>
    Private Sub NorsaniaMusikLaden(ByVal sender As Object, ByVal e As System.EventArgs)
        SemMenuItemsInitialize(sender, e)
    End Sub

    ''' <summary>
    ''' Fills the music list box with the .wav names of the sPD folder and shows it at the top
    ''' middle of the screen, a quarter of the working area wide, with the saved title preselected.
    ''' The shared i counts only the entries added, so it is the list index of each name: with
    ''' a.jpg, b.wav and c.wav listed in that order and c.wav saved, c.wav is item 1.
    ''' </summary>
    Private Sub Norsania_Title_wechseln(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim SemTitleOffsetX As Integer = (Screen.PrimaryScreen.WorkingArea.Width \ 2)
        Dim SemTitleOffsetY As Integer = 3
        i = 0
        Dim SemiFiles() As String = Directory.GetFiles(PictureDirectoryNorsania)
        ListBoxNorsaniaMusikWahl.Items.Clear()
        For Each SemiFilename As String In SemiFiles

            Dim SemiFile As FileInfo = My.Computer.FileSystem.GetFileInfo(SemiFilename)
            fileExtension = ".wav"
            If SemiFile.Extension = fileExtension Then
                With ListBoxNorsaniaMusikWahl
                    .BeginUpdate()
                    .Items.Add(SemiFile.Name)
                    .Width = Screen.PrimaryScreen.WorkingArea.Width \ 4
                    .Location = New Point(SemTitleOffsetX, SemTitleOffsetY)
                    ' Option Compare Text makes this name match ignore case.
                    If SemiFile.Name = My.Settings.MusikDateiNorsania Then .SetSelected(i, True)
                    .Visible = True
                    .EndUpdate()
                End With
                i = i + 1
            End If
        Next

    End Sub


    ''' <summary>
    ''' Saves the chosen entry as the downloaded folder's title, hides and empties the list and
    ''' marks that music as active. With no entry selected, SelectedItem is Nothing and that is what
    ''' gets stored.
    ''' </summary>
    Private Sub Norsania_Musik_gewählt(ByVal sender As Object, ByVal e As System.EventArgs)
        With My.Settings
            .MusikDateiNorsania = ListBoxNorsaniaMusikWahl.SelectedItem
            .Save()
        End With

        With ListBoxNorsaniaMusikWahl
            .Visible = False
            .Items.Clear()
        End With

        SemMenuItemsInitialize(sender, e)
    End Sub

    ''' <summary>
    ''' Marks the downloaded folder's music as loaded and disables that item, re-enables the
    ''' own-music item and writes SemMusicLoaded 1; EigeneMenuItemsInitialize does the reverse with
    ''' 0.
    ''' </summary>
    Private Sub SemMenuItemsInitialize(ByVal sender As Object, ByVal e As System.EventArgs)

        Select Case strSprachwahl
            Case "D"
                With MenuItemSemMusicLoad
                    .Checked = True
                    ' The text includes the saved file name, e.g. "Musik geladen (Titel: x.wav )".
                    .Text = "Musik geladen (Titel: " & My.Settings.MusikDateiNorsania & " )"
                    .Enabled = False
                End With
                With MenuItemOwnMusicLoad
                    .Checked = False
                    .Text = "laden..."
                    .Enabled = True
                End With
                Try
                    RKey = strRegBasisKey + My.Application.Info.ProductName
                    BasisKey = My.Computer.Registry.CurrentUser.OpenSubKey(RKey)
                    KeyName = BasisKey.Name
                    My.Computer.Registry.SetValue(KeyName, "SemMusicLoaded", 1)
                    BasisKey.Close()
                Catch ex As Exception
                End Try

            Case "E"
                With MenuItemSemMusicLoad
                    .Checked = True
                    .Text = "Musictitle loadet (Title: " & My.Settings.MusikDateiNorsania & " )"
                    .Enabled = False
                End With
                With MenuItemOwnMusicLoad
                    .Checked = False
                    .Text = "load..."
                    .Enabled = True
                End With
                Try
                    RKey = strRegBasisKey + My.Application.Info.ProductName
                    BasisKey = My.Computer.Registry.CurrentUser.OpenSubKey(RKey)
                    KeyName = BasisKey.Name
                    My.Computer.Registry.SetValue(KeyName, "SemMusicLoaded", 1)
                    BasisKey.Close()
                Catch ex As Exception
                End Try
        End Select
    End Sub

    ''' <summary>
    ''' Builds the own picture set: the user picks JPEG files through OpenFileDialogPic1, whose
    ''' FileOk handler appends them to LBxPic up to 24; EnoughPics asks until 24 are listed or the
    ''' user cancels; NeueBilderEinfügen copies them as Bild1.jpg to Bild24.jpg; then a front
    ''' picture and optionally music are chosen. The registry and settings then switch to the own
    ''' source and the application restarts. A failure, or a cancel in the picture selection,
    ''' returns before the registry is touched, so the previous source stays active.
    ''' </summary>
    Private Sub PictureSearch(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Answer As String = ""

        'Set location for LBxPic
        With LBxPic
            ' LBxPic is shown as a 10 by 10 box at (0, 25); it is the selection buffer that FileOk
            ' fills and NeueBilderEinfügen empties.
            .Location = New Point(0, 25)
            .Size = New Size(10, 10)
            .Visible = True
        End With

        Try
            With OpenFileDialogPic1
                .Filter = "Images(.jpg)|*.JPG"
                .Multiselect = True
                .ShowDialog()
            End With
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try

        ' ShowDialog is modal and FileOk runs before it returns, so the count already includes the
        ' chosen files; a cancelled dialog adds nothing.
        anzahl = LBxPic.Items.Count

        'What if anzahl = 0 
        If anzahl = 0 Then
            Exit Sub
        Else
            'Chk if anzahl > 24 (oder BildLedig) -> Anzahl der Bilder in LBxPic
            Try
                EnoughPics()
                ' EnoughPics returns with 24 pictures listed, or with an empty list after Cancel.
                If LBxPic.Items.Count = 0 Then Exit Sub
            Catch ex As Exception
                MsgBox(ex.Message)
                Exit Sub
            End Try

            'gesplittete Arrayfiles in die neuen Bilder-Dir im Stammverzeichnis
            Try
                NeueBilderEinfügen()
            Catch ex As Exception
                MsgBox(ex.Message)
                Exit Sub
            End Try

            ' PictureInstalled is saved as soon as the files are copied, before the front picture
            ' is chosen.
            My.MySettings.Default.PictureInstalled = 1
            My.MySettings.Default.Save()

            Select Case strSprachwahl
                Case "D"
                    MsgBox("Nun wählen Sie noch ein Frontbild für den Kalender aus")
                Case "E"
                    MsgBox("Now still select a frontpicture for the calendar")
            End Select
            Try
                Frontbild_auswählen(sender, e)
            Catch ex As Exception
                MsgBox(ex.Message)
                Exit Sub
            End Try
            Select Case strSprachwahl
                Case "D"
                    Answer = MsgBox("Wollen Sie auch einen Musiktitel für Ihren Ordner auswählen", MsgBoxStyle.YesNo)
                Case "E"
                    Answer = MsgBox("Do you also want to add a musictitle to your folder", MsgBoxStyle.YesNo)
            End Select
            ' WaveSearch copies into PictureDirectoryEigen, not into the PictureDirectoryNeu2
            ' folder the pictures went to.
            If Answer = vbYes Then WaveSearch(sender, e)

            Try
                RKey = strRegBasisKey + My.Application.Info.ProductName
                BasisKey = My.Computer.Registry.CurrentUser.OpenSubKey(RKey)
                KeyName = BasisKey.Name
                ' 1 selects the own-folder branch of MenuItemInitialize after the restart, and
                ' SemPicsLoaded 0 below clears the downloaded-folder mark.
                My.Computer.Registry.SetValue(KeyName, "PictureSicherungGewählt", 1)
                BasisKey.Close()
            Catch ex As Exception
                ' PictureSicherungGewählt bleibt Null
            End Try
            Try
                RKey = strRegBasisKey + My.Application.Info.ProductName
                BasisKey = My.Computer.Registry.CurrentUser.OpenSubKey(RKey)
                KeyName = BasisKey.Name
                My.Computer.Registry.SetValue(KeyName, "SemPicsLoaded", 0)
                BasisKey.Close()
            Catch ex As Exception
            End Try
            With My.MySettings.Default
                .OwnPicsLoadet = 1
                .GiftPicsLoadet = 0
                .Save()
            End With

            Select Case strSprachwahl
                Case "D"
                    Wartefenster.Label1.Text = msg1a
                Case "E"
                    Wartefenster.Label1.Text = msg1b
            End Select

            Wartefenster.StartPosition = FormStartPosition.CenterScreen
            Wartefenster.Show()
            Application.DoEvents()
            Application.Restart()
            Wartefenster.Close()

        End If
    End Sub

    ''' <summary>
    ''' Opens the music dialog; the copying happens in OpenFileDialogWave_FileOk, which runs before
    ''' ShowDialog returns.
    ''' </summary>
    Private Sub WaveSearch(ByVal sender As Object, ByVal e As System.EventArgs)

        With OpenFileDialogWave

            .Filter = "Sound (.wav) |*.WAV  | Sound (.mp3)|  *.mp3"

            .Multiselect = True
            .ShowDialog()
        End With

    End Sub

    ''' <summary>
    ''' Copies each chosen file into the own folder, makes the last one the current own title and
    ''' raises OwnWavNumber once per file; startup later recounts that number from the .wav files
    ''' actually present. It then marks own music as loaded through EigeneMusikLaden.
    ''' </summary>
    Private Sub OpenFileDialogWave_FileOk(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialogWave.FileOk
        Me.Activate()

        For Each filename As String In Me.OpenFileDialogWave.FileNames

            Dim File1 As FileInfo = My.Computer.FileSystem.GetFileInfo(filename)

            ' The copy keeps the original file name and replaces a file of that name already in
            ' the folder.
            My.Computer.FileSystem.CopyFile(filename, PictureDirectoryEigen & "\" & File1.Name, True)
            My.MySettings.Default.MusikDateiEigen = File1.Name
            My.MySettings.Default.OwnWavNumber = My.MySettings.Default.OwnWavNumber + 1
            My.MySettings.Default.Save()
        Next
        Thread.Sleep(1000)

        EigeneMusikLaden(sender, e)

    End Sub 'Private Sub OpenFileDialogWave_FileOk 


    ''' <summary>
    ''' Empties the PictureDirectoryNeu2 folder under the start path and copies the LBxPic entries
    ''' into it as Bild1.jpg, Bild2.jpg and so on in list order, so the third listed file becomes
    ''' Bild3.jpg whatever its name. Errors while deleting are ignored, but a failed copy throws to
    ''' the caller, which shows the message and stops.
    ''' </summary>
    Public Sub NeueBilderEinfügen()
        Dim Ziel As String = strKalenderStammverzeichnis & My.Settings.PictureDirectoryNeu2
        'Leere die Bilderdir
        'erstelle die notwendigen Unterdirs
        'Stelle die zusammengefassten Bilder im entsprechenden Unterdirs in standardisierten Format bereit
        'Create PictureDirectoryNeu2 if not exists
        If Not Directory.Exists(Ziel) Then
            Directory.CreateDirectory(Ziel)
        End If

        ' Delete the files in PictureDirectoryNeu2
        Try
            ' This also removes an earlier ZTitle.jpg, which PictureSearch replaces by asking for
            ' a new front picture afterwards.
            For Each foundFile As String In My.Computer.FileSystem.GetFiles(Ziel)
                My.Computer.FileSystem.DeleteFile(foundFile)
            Next
        Catch
        End Try
        'Copy the units of the LBxPic to the PictureDirectoryNeu2 and rename in .JPG
        'LBxPic is a ListBox (for more information: look into frmmain.vb[design])
        Dim anzahl As Integer = LBxPic.Items.Count
        ' The local anzahl hides the shared one; the loop variable is the shared i, which ends at
        ' the list count.
        For i = 0 To anzahl - 1
            My.Computer.FileSystem.CopyFile(LBxPic.Items.Item(i), Ziel & "\Bild" & CStr(i + 1) & ".jpg", True)
        Next
        LBxPic.Items.Clear()
        LBxPic.Visible = False

    End Sub

    ''' <summary>
    ''' Repeats until the list holds 24 entries or the user cancels. Each OK reopens the picture
    ''' dialog, whose FileOk handler appends to the existing list, so 20 listed plus 6 chosen adds 4
    ''' and ends the loop. The message shows the shortfall, e.g. 4 missing for 20 listed.
    ''' </summary>
    Private Sub EnoughPics()
        Do
            'chk how many You Selected and send MSG 1 or 2
            anzahl = LBxPic.Items.Count
            'if You don't select enough pics
            If anzahl < 24 Then
                Select Case strSprachwahl
                    'hier wird die Anzahl erst in der Schleife gesetzt
                    Case "D"
                        answer = MsgBox("Sie haben bisher nur " & anzahl & " Bilder ausgewählt" & vbCrLf & vbCrLf & _
                                        "Es fehlen noch " & 24 - anzahl & " Bilder", MsgBoxStyle.OkCancel)
                    Case "E"
                        answer = MsgBox("You only have selected " & anzahl & " Pictures" & vbCrLf + vbCrLf + _
                                        "I'm still missing " & 24 - anzahl & " Pictures", MsgBoxStyle.OkCancel)
                End Select
                ' OK reopens the picture dialog and the loop counts again; Cancel clears the list
                ' and leaves.
                If answer = vbOK Then
                    OpenFileDialogPic1.ShowDialog()
                Else
                    LBxPic.Items.Clear()
                    LBxPic.Visible = False
                    Exit Do
                End If
            Else
                ' Both exits return to the caller, which tells success from cancel by the list
                ' count.
                Exit Sub
            End If
        Loop
    End Sub

    ''' <summary>
    ''' Appends the chosen files to LBxPic until it holds 24 and drops the rest: with 20 listed and
    ''' 10 chosen, the first 4 are added. The one-second sleep runs on either exit.
    ''' </summary>
    Private Sub OpenFileDialog1_FileOk(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialogPic1.FileOk
        Me.Activate()

        anzahl = LBxPic.Items.Count

        For Each filename As String In Me.OpenFileDialogPic1.FileNames

            With LBxPic
                .BeginUpdate()
                ' The cap is checked before each Add, so the list never exceeds 24, even across
                ' several dialogs.
                If anzahl >= 24 Then
                    .EndUpdate()
                    Thread.Sleep(1000)
                    Exit Sub
                End If
                .Items.Add(filename)
                anzahl = anzahl + 1
                .EndUpdate()


            End With
        Next
        Thread.Sleep(1000)
    End Sub

    ''' <summary>
    ''' Opens the single-file front picture dialog; OpenFileDialog2_FileOk does the copy, and a
    ''' cancel copies nothing.
    ''' </summary>
    Private Sub Frontbild_auswählen(ByVal sender As Object, ByVal e As System.EventArgs)

        With OpenFileDialogPic2

            .Filter = "Images(.jpg)|*.JPG"

            .Multiselect = False
            .ShowDialog()
        End With

    End Sub

    ''' <summary>
    ''' Copies the chosen picture as ZTitle.jpg into the PictureDirectoryNeu2 folder that
    ''' NeueBilderEinfügen fills, replacing an earlier one; with Multiselect off the loop runs once.
    ''' </summary>
    Private Sub OpenFileDialog2_FileOk(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialogPic2.FileOk
        Me.Activate()
        For Each front As String In Me.OpenFileDialogPic2.FileNames

            My.Computer.FileSystem.CopyFile(front, strKalenderStammverzeichnis & My.Settings.PictureDirectoryNeu2 & "\ZTitle.jpg", True)
        Next
        Thread.Sleep(1000)
    End Sub


    ''' <summary>
    ''' Activates the own picture folder if it contains Bild1.jpg; otherwise shows a two-line notice
    ''' for about six seconds and changes nothing. On activation the registry, settings and menus
    ''' switch to the own source, the doors are reset and the application restarts.
    ''' </summary>
    Private Sub PictureEigene(ByVal sender As Object, ByVal e As System.EventArgs)

        If Not File.Exists(PictureDirectoryEigen & "\Bild1.jpg") Then
            With Wartefenster

                Select Case strSprachwahl
                    Case "D"
                        .Label1.Text = "Sie haben dem Kalender noch keine eigenen Bilder hinzugefügt"
                        .Label2.Text = "Erstellen Sie zuerst persönliche Bilder über < Mein Ordner/Bilder/erstellen >"
                    Case "E"
                        .Label1.Text = "You didn't yet add any Pictures to your personal Folder"
                        .Label2.Text = "First add personal pictures with < My Folder/Pictures/create >"
                End Select

                .Width = Wartefenster.Label1.Width + 50
                Dim WidthText2 As Integer = .Width

                .StartPosition = FormStartPosition.CenterScreen
                .Show()
                .Label1.Visible = True
                .Label1.Update()
                Thread.Sleep(1000)
                ' Grows the notice from 95 to 167 pixels high in one-pixel steps before the second
                ' line appears; the width stays at label width plus 50.
                For i As Integer = 95 To 167
                    Thread.Sleep(1)
                    Wartefenster.Size = New Size(WidthText2, i)
                    Wartefenster.Update()
                Next
                .Label2.Visible = True
            End With
            Application.DoEvents()
            Thread.Sleep(5000)
            Wartefenster.Close()

        Else

            Try
                RKey = strRegBasisKey + My.Application.Info.ProductName
                BasisKey = My.Computer.Registry.CurrentUser.OpenSubKey(RKey)
                KeyName = BasisKey.Name
                ' Same registry values PictureSearch writes: 1 for the own source, then
                ' SemPicsLoaded 0.
                My.Computer.Registry.SetValue(KeyName, "PictureSicherungGewählt", 1)
                BasisKey.Close()
            Catch ex As Exception
            End Try
            Try
                RKey = strRegBasisKey + My.Application.Info.ProductName
                BasisKey = My.Computer.Registry.CurrentUser.OpenSubKey(RKey)
                KeyName = BasisKey.Name
                My.Computer.Registry.SetValue(KeyName, "SemPicsLoaded", 0)
                BasisKey.Close()
            Catch ex As Exception
            End Try

            With My.MySettings.Default
                .OwnPicsLoadet = 1
                .GiftPicsLoadet = 0
                .Save()
            End With

            FileSetBackMe(sender, e)
            With MenuItemOwnPicsLoad
                .Checked = True

                Select Case strSprachwahl
                    Case "D"
                        .Text = "geladen"
                    Case "E"
                        .Text = "loaded"
                End Select


            End With
            With MenuItemSemPicsLoad
                .Checked = False

                Select Case strSprachwahl
                    Case "D"
                        .Text = "Bilder laden..."
                    Case "E"
                        .Text = "Pictures loading..."
                End Select

            End With
            Try
                RKey = strRegBasisKey + My.Application.Info.ProductName
                BasisKey = My.Computer.Registry.CurrentUser.OpenSubKey(RKey)
                KeyName = BasisKey.Name
                My.Computer.Registry.SetValue(KeyName, "SemPicsLoaded", 0)
                BasisKey.Close()
            Catch ex As Exception
            End Try

            With MenuItemGiftFolderLoad
                .Enabled = True
                .Checked = False
                Select Case strSprachwahl
                    Case "D"
                        .Text = "Geschenkordner laden"
                    Case "E"
                        .Text = "GiftFolder load"
                End Select

            End With
            Application.DoEvents()

            Select Case strSprachwahl
                Case "D"
                    Wartefenster.Label1.Text = "Der Kalender wird jetzt neu gestartet"
                Case "E"
                    Wartefenster.Label1.Text = "Calendar is getting started again"
            End Select

            Wartefenster.Show()
            Application.DoEvents()
            Thread.Sleep(3000)

            With Wartefenster
                .Close()
            End With

            Application.Restart()
        End If

    End Sub

    ''' <summary>
    ''' Marks own music as active only if the file named by MusikDateiEigen exists in the own
    ''' folder; otherwise shows a two-line notice for five seconds and leaves the menu as it is.
    ''' </summary>
    Private Sub EigeneMusikLaden(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not File.Exists(PictureDirectoryEigen & "\" & My.MySettings.Default.MusikDateiEigen) Then
            With Wartefenster
                Select Case strSprachwahl
                    Case "D"
                        .Label1.Text = "Sie haben dem Kalender noch keine eigene Musik hinzugefügt"
                        .Label2.Text = "Erstellen Sie zuerst persönliche Musik über < Mein Ordner/Musik/erstellen >"
                    Case "E"
                        .Label1.Text = "You didn't yet add any Pictures to your personal folder"
                        .Label2.Text = "First add personal musictitles with < My Folder/Music/create >"
                End Select

                .Label2.Visible = True
                .Width = Wartefenster.Label1.Width + 30
                .StartPosition = FormStartPosition.CenterScreen
                .Show()
            End With
            Application.DoEvents()
            Thread.Sleep(5000)
            Wartefenster.Close()

        Else
            EigeneMenuItemsInitialize(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Same listing as for the downloaded folder, but over the own folder, ListBoxMeineMusikWahl
    ''' and MusikDateiEigen; i again gives each .wav entry's list index.
    ''' </summary>
    Private Sub Mein_Title_wechseln(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim MyTitleOffsetX As Integer = (Screen.PrimaryScreen.WorkingArea.Width \ 2)
        Dim MyTitleOffsetY As Integer = 3
        i = 0
        Dim MyFiles() As String = Directory.GetFiles(PictureDirectoryEigen)
        ListBoxMeineMusikWahl.Items.Clear()
        For Each MyFilename As String In MyFiles

            Dim MyFile As FileInfo = My.Computer.FileSystem.GetFileInfo(MyFilename)
            fileExtension = ".wav"
            If MyFile.Extension = fileExtension Then
                With ListBoxMeineMusikWahl
                    .BeginUpdate()
                    .Items.Add(MyFile.Name)
                    .Width = Screen.PrimaryScreen.WorkingArea.Width \ 4
                    .Location = New Point(MyTitleOffsetX, MyTitleOffsetY)
                    If MyFile.Name = My.Settings.MusikDateiEigen Then .SetSelected(i, True)
                    .Visible = True
                    .EndUpdate()
                End With
                i = i + 1
            End If
        Next

    End Sub

    ''' <summary>
    ''' Saves the chosen own title, hides and clears the list, then marks own music as loaded;
    ''' unlike EigeneMusikLaden, the file's existence is not checked here.
    ''' </summary>
    Private Sub Meine_Musik_gewählt(ByVal sender As Object, ByVal e As System.EventArgs)
        With My.Settings
            .MusikDateiEigen = ListBoxMeineMusikWahl.SelectedItem
            .Save()

        End With
        With ListBoxMeineMusikWahl

            .Visible = False
            .Items.Clear()
        End With

        EigeneMenuItemsInitialize(sender, e)

    End Sub

    ''' <summary>
    ''' Marks own music as loaded with its title and disables that item, re-enables the
    ''' downloaded-folder music item and writes SemMusicLoaded 0, the reverse of
    ''' SemMenuItemsInitialize.
    ''' </summary>
    Private Sub EigeneMenuItemsInitialize(ByVal sender As Object, ByVal e As System.EventArgs)

        With MenuItemOwnMusicLoad
            .Checked = True
            Select Case strSprachwahl
                Case "D"
                    .Text = "geladen (Titel: " & My.Settings.MusikDateiEigen & " )"
                Case "E"
                    .Text = "loaded (Title: " & My.Settings.MusikDateiEigen & " )"
            End Select
            .Enabled = False
        End With
        With MenuItemSemMusicLoad
            .Checked = False
            Select Case strSprachwahl
                Case "D"
                    .Text = "Musik laden..."
                Case "E"
                    .Text = "Music loading..."
            End Select
            .Enabled = True
        End With
        Try
            RKey = strRegBasisKey + My.Application.Info.ProductName
            BasisKey = My.Computer.Registry.CurrentUser.OpenSubKey(RKey)
            KeyName = BasisKey.Name
            My.Computer.Registry.SetValue(KeyName, "SemMusicLoaded", 0)
            BasisKey.Close()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Builds a gift folder: asks for a name through GiftDirInput, collects 24 JPEG files the same
    ''' way PictureSearch does but through the gift dialogs, copies them as Bild1.jpg to Bild24.jpg
    ''' into the gift folder, then adds a front picture and music and reports the folder path. It
    ''' changes no registry value or picture source and does not restart.
    ''' </summary>
    Private Sub Verschenken(ByVal sender As Object, ByVal e As System.EventArgs)
        ' TopMost is dropped so the name dialog, itself set TopMost, stays above this window; it
        ' is not set back afterwards.
        Me.TopMost = False
        Dim D_Name As New GiftDirInput
        D_Name.TopMost = True
        D_Name.ShowDialog()
        If GiftDirInput.abbruch = True Then
            Exit Sub
        End If


        ' The gift folder sits directly under the start path; an existing folder is reused and
        ' emptied later by NeueGiftBilderEinfügen.
        Dim GiftPath As String = strKalenderStammverzeichnis & My.Settings.PictureDirectoryGiftName
        If Not Directory.Exists(GiftPath) Then
            My.Computer.FileSystem.CreateDirectory(GiftPath)
        End If

        'zuerst von LBxPic die Bilderauswahl laden
        With LBxPic
            'Set location for LBxPic

            .Location = New Point(0, 25)
            .Size = New Size(10, 10)
            .Visible = True
        End With

        'Chooser die 24 Bilder
        Try
            With OpenFileDialogGift
                .Filter = "Images(.jpg)|*.JPG"
                .Title = "Bilder auswählen"
                .Multiselect = True
                .ShowDialog()
            End With
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try

        ' As in PictureSearch, FileOk has already filled LBxPic when ShowDialog returns.
        anzahl = LBxPic.Items.Count

        'What if anzahl = 0 
        If anzahl = 0 Then
            'End we have no pics
            Exit Sub
        Else
            'Chk if anzahl > 24 (oder BildLedig) -> Anzahl der Bilder in LBxPic
            Try
                EnoughGiftPics()
                If LBxPic.Items.Count = 0 Then Exit Sub
            Catch ex As Exception
                MsgBox(ex.Message)
                Exit Sub
            End Try

            'gesplittete Arrayfiles in die neuen Bilder-Dir im Stammverzeichnis
            Try
                NeueGiftBilderEinfügen()
            Catch ex As Exception
                MsgBox(ex.Message)
                Exit Sub
            End Try

            'If Bild eingefügt ist Auswahldialog für Titelbild
            Select Case strSprachwahl
                Case "D"
                    MsgBox("Wählen Sie nun ein Frontbild für Ihr Geschenk aus")
                Case "E"
                    MsgBox("Now select a frontpicture for your gift")
            End Select
            Try
                FrontbildGift_auswählen(sender, e) 'ZTitle.jpg

            Catch ex As Exception
                MsgBox(ex.Message)
                Exit Sub
            End Try
            Select Case strSprachwahl
                Case "D"
                    MsgBox("Zum Abschluss wählen Sie noch einen Musiktitel für Ihr Geschenk aus")
                Case "E"
                    MsgBox("Finally select a musictitle for your gift")
            End Select
            Try
                ' The success message follows even when the music dialog is cancelled, since a
                ' cancel raises no exception.
                GiftWaveSearch(sender, e)
                Select Case strSprachwahl
                    Case "D"
                        MsgBox("Der Ordner < " & My.Settings.PictureDirectoryGiftName & " > wurde erstellt und" & vbCrLf & _
                        "mit den von Ihnen ausgewählten Elementen gefüllt" & vbCrLf & vbCrLf & _
                        "Sie finden den neuen Ordner unter: " & vbCrLf + vbCrLf & _
                         GiftPath)
                    Case "E"
                        MsgBox("The folder < " & My.Settings.PictureDirectoryGiftName & " > was created and" & vbCrLf & _
                        "filled up with your selected elements" & vbCrLf & vbCrLf & _
                        "The location of the new folder is: " & vbCrLf + vbCrLf & _
                         GiftPath)
                End Select
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Single-file dialog for the gift front picture; OpenFileDialogFrontGift_FileOk copies it as
    ''' ZTitle.jpg into the gift folder.
    ''' </summary>
    Private Sub FrontbildGift_auswählen(ByVal sender As Object, ByVal e As System.EventArgs)

        With OpenFileDialogFrontGift

            .Filter = "Images(.jpg)|*.JPG"

            .Multiselect = False
            .ShowDialog()
        End With

    End Sub

    ''' <summary>
    ''' The gift path is rebuilt from the settings, so it is the folder Verschenken created as long
    ''' as PictureDirectoryGiftName has not changed in between.
    ''' </summary>
    Private Sub OpenFileDialogFrontGift_FileOk(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialogFrontGift.FileOk
        Dim GiftPath As String = strKalenderStammverzeichnis & My.Settings.PictureDirectoryGiftName
        Me.Activate()
        For Each front As String In Me.OpenFileDialogFrontGift.FileNames
            My.Computer.FileSystem.CopyFile(front, GiftPath & "\ZTitle.jpg", True)
        Next
        Thread.Sleep(1000)

    End Sub

    ''' <summary>
    ''' Same 24-entry cap as OpenFileDialog1_FileOk, filling the shared LBxPic for the gift flow.
    ''' </summary>
    Private Sub OpenFileDialogGift_FileOk(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialogGift.FileOk
        Me.Activate()

        anzahl = LBxPic.Items.Count

        For Each filename As String In Me.OpenFileDialogGift.FileNames

            With LBxPic
                .BeginUpdate()
                If anzahl >= 24 Then
                    .EndUpdate()
                    Thread.Sleep(1000)
                    Exit Sub
                End If
                .Items.Add(filename)
                anzahl = anzahl + 1
                .EndUpdate()

            End With
        Next
        Thread.Sleep(1000)
    End Sub

    ''' <summary>
    ''' Gift counterpart of EnoughPics: OK reopens OpenFileDialogGift, Cancel empties LBxPic so
    ''' Verschenken stops.
    ''' </summary>
    Private Sub EnoughGiftPics()
        Do
            'chk how many You Selected and send MSG 1 or 2
            anzahl = LBxPic.Items.Count
            'if You don't select enough pics
            If anzahl < 24 Then
                Select Case strSprachwahl
                    'hier wird die Anzahl erst in der Schleife gesetzt
                    Case "D"
                        answer = MsgBox("Sie haben bisher nur " & anzahl & " Bilder ausgewählt" & vbCrLf & vbCrLf & _
                                        "Es fehlen noch " & 24 - anzahl & " Bilder", MsgBoxStyle.OkCancel)
                    Case "E"
                        answer = MsgBox("You only have " & anzahl & " Pictures selected" & vbCrLf + vbCrLf & _
                                        "I'm still missing " & 24 - anzahl & " Pictures", MsgBoxStyle.OkCancel)
                End Select
                If answer = vbOK Then
                    OpenFileDialogGift.ShowDialog()
                Else
                    LBxPic.Items.Clear()
                    LBxPic.Visible = False
                    Exit Do
                End If
            Else
                Exit Sub
            End If
        Loop
    End Sub

    ''' <summary>
    ''' Empties the gift folder and copies the listed files into it as Bild1.jpg onward in list
    ''' order. Unlike NeueBilderEinfügen it does not create the folder, so Verschenken has to create
    ''' it first; the loop uses its own local i and leaves the shared one untouched.
    ''' </summary>
    Public Sub NeueGiftBilderEinfügen()
        Dim GiftPath As String = strKalenderStammverzeichnis & My.Settings.PictureDirectoryGiftName
        'In vorangehender Sub ...GiftFiles wurde geprüft ob vorhanden und ggf. neu erstellt

        ' Delete the files in the gift folder
        Try
            ' GetFiles throws when the folder is missing; the empty Catch then skips deletion and
            ' the copies below fail instead.
            For Each foundFile As String In My.Computer.FileSystem.GetFiles( _
                            GiftPath)
                My.Computer.FileSystem.DeleteFile(foundFile)
            Next
        Catch
        End Try
        'Copy the units of the LBxPic to the gift folder and rename in .JPG
        'LBxPic is a ListBox (for more information: look into frmmain.vb[design])
        Dim anzahl As Integer = LBxPic.Items.Count
        For i As Integer = 0 To anzahl - 1
            My.Computer.FileSystem.CopyFile( _
                LBxPic.Items.Item(i), _
                GiftPath & "\Bild" & CStr(i + 1) & ".jpg", True)
        Next
        LBxPic.Items.Clear()
        LBxPic.Visible = False

    End Sub

    ''' <summary>
    ''' Only .wav files here, several allowed; OpenFileDialogMusicGift_FileOk copies each under its
    ''' own name into the gift folder.
    ''' </summary>
    Private Sub GiftWaveSearch(ByVal sender As Object, ByVal e As System.EventArgs)

        With OpenFileDialogMusicGift

            .Filter = "Sound(.wav)|*.WAV"

            .Multiselect = True
            .ShowDialog()
        End With

    End Sub

    Private Sub OpenFileDialogMusicGift_FileOk(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialogMusicGift.FileOk
        Dim GiftPath As String = strKalenderStammverzeichnis & My.Settings.PictureDirectoryGiftName
        Me.Activate()
        For Each filename As String In Me.OpenFileDialogMusicGift.FileNames
            Dim File1 As FileInfo = My.Computer.FileSystem.GetFileInfo(filename)
            My.Computer.FileSystem.CopyFile(filename, GiftPath & "\" & File1.Name, True)
        Next
        Thread.Sleep(1000)
    End Sub

    'Select the Import - Directory
    Private Sub GiftDirImport(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Lets the user pick a received gift folder, copies its top-level .jpg and .wav files into
        ' the import folder under the start path and activates it through PictureGiftDir. The loop
        ' shows the folder dialog again after a No or after a folder without Bild1.jpg; a
        ' cancelled dialog or any exception leaves without activating.
        While True
            'erst Unterordner Verzeichnisauswahldialog aufrufen und Pfad speichern
            Try
                Dim answer As String = ""
                If FolderBrowserGiftDir.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

                    Select Case strSprachwahl
                        Case "D"
                            answer = MsgBox("Ist der ausgewählte Ordner " & vbCrLf + vbCrLf & _
                                            FolderBrowserGiftDir.SelectedPath & vbCrLf + vbCrLf & _
                                            " richtig ?", MsgBoxStyle.YesNo)
                        Case "E"
                            answer = MsgBox("Is the selected folder " & vbCrLf + vbCrLf & _
                                            FolderBrowserGiftDir.SelectedPath & vbCrLf + vbCrLf & _
                                            " the right one ?", MsgBoxStyle.YesNo)
                    End Select
                    ' No shows the folder dialog again.
                    If answer = vbNo Then
                        Continue While
                    End If
                    'Speicher den Pfad in Settings
                    My.Settings.ImportPath = FolderBrowserGiftDir.SelectedPath
                    ' ImportPath and the GeschenkOrdner registry value are written before the
                    ' Bild1.jpg check, so a folder rejected below stays recorded until another one
                    ' is confirmed.
                    My.Settings.Save()
                    'Create the ImportDirectory if not existing
                    If Not Directory.Exists(strKalenderStammverzeichnis & My.Settings.ImportNewDirName) Then
                        My.Computer.FileSystem.CreateDirectory(strKalenderStammverzeichnis & My.Settings.ImportNewDirName)
                    End If
                    'speicher den Pfad in die Registry
                    Try
                        RKey = strRegBasisKey + My.Application.Info.ProductName
                        BasisKey = My.Computer.Registry.CurrentUser.OpenSubKey(RKey)
                        KeyName = BasisKey.Name
                        My.Computer.Registry.SetValue(KeyName, "GeschenkOrdner", FolderBrowserGiftDir.SelectedPath)
                        BasisKey.Close()
                    Catch ex As Exception
                        ' Geschenkordner bleibt Null
                    End Try
                    'Bildqualität prüfen
                    Dim firstFile As String = Dir(FolderBrowserGiftDir.SelectedPath & "\Bild1.jpg")
                    ' Dir returns the file name when Bild1.jpg exists and an empty string
                    ' otherwise; Option Compare Text lets a file named BILD1.JPG pass too.
                    If firstFile <> "Bild1.jpg" Then
                        Select Case strSprachwahl
                            Case "D"
                                MsgBox("Der ausgewählte Ordner ist falsch")
                            Case "E"
                                MsgBox("The selected folder is wrong")
                        End Select
                        Continue While
                    End If
                    'Kopiere alle *.jpg und *.wav in den Importordner
                    Dim Files1 As ReadOnlyCollection(Of String)
                    ' Only the top level is copied, replacing files of the same name in the import
                    ' folder; other files already there from an earlier import stay.
                    Files1 = My.Computer.FileSystem.GetFiles(FolderBrowserGiftDir.SelectedPath, _
                             FileIO.SearchOption.SearchTopLevelOnly, "*.jpg")
                    For Each foundFile As String In Files1
                        Dim name As String = My.Computer.FileSystem.GetName(foundFile)
                        My.Computer.FileSystem.CopyFile(FolderBrowserGiftDir.SelectedPath & "\" & name, _
                            strKalenderStammverzeichnis & My.Settings.ImportNewDirName & "\" & name, True)
                    Next foundFile
                    Files1 = My.Computer.FileSystem.GetFiles(FolderBrowserGiftDir.SelectedPath, _
                         FileIO.SearchOption.SearchTopLevelOnly, "*.wav")
                    For Each foundFile As String In Files1
                        Dim name As String = My.Computer.FileSystem.GetName(foundFile)
                        My.Computer.FileSystem.CopyFile(FolderBrowserGiftDir.SelectedPath & "\" & name, _
                            strKalenderStammverzeichnis & My.Settings.ImportNewDirName & "\" & name, True)
                    Next foundFile
                Else
                    FolderBrowserGiftDir.Dispose()

                    Exit Sub
                End If
                Select Case strSprachwahl
                    Case "D"
                        MsgBox("Der Ordnerinhalt wurde vollständig importiert" & vbCrLf & vbCrLf & _
                     "Ihre Bilder werden jetzt geladen")
                    Case "E"
                        MsgBox("The content of the folder is completely imported" & vbCrLf & vbCrLf & _
                     "Application is loading your pictures")
                End Select

            Catch ex As Exception
                MsgBox(ex.Message)
                Exit Sub
            End Try
            Exit While
        End While

        ' Reached only after a confirmed folder; a cancelled dialog or an error returns earlier.
        FolderBrowserGiftDir.Dispose()

        ' PictureGiftDir ends with GiftPicsLoadet 1; the block below sets it back to 2, so 2 is
        ' the saved value after an import.
        PictureGiftDir(sender, e)

        With My.Settings
            .GiftPicsLoadet = 2
            .Save()
        End With
    End Sub

    ''' <summary>
    ''' Switches the calendar to the gift source: registry PictureSicherungGewählt 2 and
    ''' SemPicsLoaded 0, OwnPicsLoadet 0, the in-memory intPictureSicherungGewählt 2, a door reset,
    ''' then gift-loaded menu texts. It does not restart, so the door control is the only part
    ''' rebuilt.
    ''' </summary>
    Private Sub PictureGiftDir(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            RKey = strRegBasisKey + My.Application.Info.ProductName
            BasisKey = My.Computer.Registry.CurrentUser.OpenSubKey(RKey)
            KeyName = BasisKey.Name
            My.Computer.Registry.SetValue(KeyName, "PictureSicherungGewählt", 2)
            BasisKey.Close()
        Catch ex As Exception
            'siehe SemRegHinweis
        End Try
        Try
            RKey = strRegBasisKey + My.Application.Info.ProductName
            BasisKey = My.Computer.Registry.CurrentUser.OpenSubKey(RKey)
            KeyName = BasisKey.Name
            My.Computer.Registry.SetValue(KeyName, "SemPicsLoaded", 0)
            BasisKey.Close()
        Catch ex As Exception
            ' Geschenkordner bleibt Null
        End Try
        With My.MySettings.Default
            .OwnPicsLoadet = 0
            .GiftPicsLoadet = 2
            .Save()
        End With
        'Overwrite old Pics with Giftfolder Pics

        intPictureSicherungGewählt = 2
        ' intPictureSicherungGewählt is already 2 when FileSetBackMe creates the new door control.
        FileSetBackMe(sender, e)
        'change the MenuItems
        With MenuItemGiftFolderLoad
            .Checked = True
            Select Case strSprachwahl
                Case "D"
                    .Text = "Geschenkordner geladen"
                Case "E"
                    .Text = "GiftFolder loaded"
            End Select
        End With
        With MenuItemOwnPicsLoad
            .Checked = False
            Select Case strSprachwahl
                Case "D"
                    .Text = "laden..."
                Case "E"
                    .Text = "loading..."
            End Select
        End With
        With My.MySettings.Default
            ' GiftPicsLoadet is saved as 2 above and 1 here; GiftDirImport then saves 2 once more.
            .GiftPicsLoadet = 1
            .Save()
        End With
        With MenuItemSemPicsLoad
            .Checked = False
            Select Case strSprachwahl
                Case "D"
                    .Text = "Bilder laden"
                Case "E"
                    .Text = "Pictures load"
            End Select
        End With
    End Sub


    ''' <summary>
    ''' Clears test mode, resets the doors and restarts, so every restart from the menu starts with
    ''' all doors closed.
    ''' </summary>
    Public Sub Neustart(ByVal sender As Object, ByVal e As System.EventArgs)
        My.MySettings.Default.Trialday = 0
        My.MySettings.Default.Save()
        FileSetBackMe(sender, e)
        Application.Restart()
    End Sub

    ''' <summary>
    ''' Persists the language as the registry Sprachwahl value that startup reads; if the product
    ''' key is missing the choice lasts only for this run.
    ''' </summary>
    Private Sub MenuItemDeutsch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemDeutsch.Click
        strSprachwahl = "D"
        Try
            RKey = strRegBasisKey + My.Application.Info.ProductName
            BasisKey = My.Computer.Registry.CurrentUser.OpenSubKey(RKey)
            KeyName = BasisKey.Name
            My.Computer.Registry.SetValue(KeyName, "Sprachwahl", strSprachwahl)
            BasisKey.Close()
        Catch ex As Exception
            'Sprachwahl bleibt Null
        End Try

    End Sub

    ''' <summary>
    ''' Same as MenuItemDeutsch_Click for English.
    ''' </summary>
    Private Sub MenuItemEnglisch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemEnglisch.Click
        strSprachwahl = "E"
        Try
            RKey = strRegBasisKey + My.Application.Info.ProductName
            BasisKey = My.Computer.Registry.CurrentUser.OpenSubKey(RKey)
            KeyName = BasisKey.Name
            My.Computer.Registry.SetValue(KeyName, "Sprachwahl", strSprachwahl)
            BasisKey.Close()
        Catch ex As Exception
            'Sprachwahl bleibt Null
        End Try
    End Sub


    ''' <summary>
    ''' The door control comes after startup, as it reads the folders and the picture level that
    ''' startup sets.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' MenuItemInitialize reads intPictureSicherungGewählt and PictureDirectoryEigen, so it has
        ' to follow startup; the door control is added last and loaded from the door file.
        MyApplication_Startup()
        MenuItemInitialize()
        PicAdKal = New clsPicAdKal
        Controls.Add(PicAdKal)
        PicAdKal.m_isOpen = clsDoorIsOpen.FileInitArray
    End Sub

    Private Sub frmMain_Shown(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Disposes the startup wait window when the download branch has not already done so; after
        ' that branch the field is Nothing.
        If Not frmWartefenster Is Nothing Then frmWartefenster.Dispose()
    End Sub
End Class
