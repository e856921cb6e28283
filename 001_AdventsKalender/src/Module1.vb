''' <summary>
''' State that the start, the menus and the door control share, and the texts of both languages
''' (…a German, …b English).
''' </summary>
Module Module1

    ' Shared counters that several methods reset and reuse.
    Public i, h As Integer
    Public anzahl As Integer
    Public answer As Integer

    ' Folder of the door-state file My.Settings.LogDir, without a trailing separator.
    Public DirLoc As String = Application.StartupPath

    Public strKalenderStammverzeichnis As String
    Public PictureDirectoryNorsania As String
    Public PictureDirectoryEigen As String

    Public intPictureSicherungGewählt As Integer
    Public intSemPicsLoaded As Integer
    Public intSemMusicLoaded As Integer

    ' With the product name this is the key that holds Startpath.
    Public strRegBasisKey As String = "Software\NORSANIA\"
    Public RKey As String
    Public KeyName As String
    Public BasisKey As Microsoft.Win32.RegistryKey

    ' "D" or "E", empty until a language is chosen.
    Public strSprachwahl As String = ""

    Public Msg1German As String = "Dieser Adventskalender gilt für das Jahr " & My.Settings.Kalenderjahr &
        " und ist abgelaufen." & vbCrLf & "Bitte installieren Sie den neuen Adventskalender."
    Public Msg1English As String = "This Christmas calendar is for the year " & My.Settings.Kalenderjahr &
        " and has run out." & vbCrLf & "Please install the new Christmas calendar."
    Public msg1a As String = "Der Adventskalender wird geladen..."
    Public msg1b As String = "The Christmas calendar is loading..."
    Public msg2a As String = "Es fehlen Kalenderbilder, sie werden jetzt geladen..."
    Public msg2b As String = "Calendar pictures are missing and are loaded now..."
    Public msg11a As String = "Der Kalender wird zurückgesetzt..."
    Public msg11b As String = "The calendar is being reset..."
    Public lab1a As String = "Willkommen beim Adventskalender!"
    Public lab1b As String = "Welcome to the Christmas calendar!"
    Public lab2a As String = "Hinter jeder der 24 Türen wartet ein Bild."
    Public lab2b As String = "A picture waits behind each of the 24 doors."
    Public lab3a As String = "Jede Tür öffnet sich an ihrem Tag im Dezember."
    Public lab3b As String = "Each door opens on its day in December."
    Public lab4a As String = "Bitte registrieren Sie sich im nächsten Fenster."
    Public lab4b As String = "Please register in the next window."

    ' Server folder of the default pictures.
    Public remoteFilePath As String = My.Settings.SemServer
    ' The SFTP host is the host of the user-data server, so one setting points the download at a server.
    Public ReadOnly Property sftp_host1und1 As String
        Get
            Return New Uri(My.Settings.SemServerUserdat).Host
        End Get
    End Property

    ''' <summary>
    ''' Reads the file name from the user-data FTP folder: "user|password" of the SFTP account.
    ''' </summary>
    Public Function php_get_ftp(ByVal name As String) As String
        Using client As New Net.WebClient
            client.Credentials = New Net.NetworkCredential(My.Settings.User, My.Settings.Code)
            Return client.DownloadString(My.Settings.SemServerUserdat & name)
        End Using
    End Function

End Module
