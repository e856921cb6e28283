Imports AdventsKalender

Public Class DownloadTests

    ''' <summary>stubs/servers.sh: the local SFTP and FTP servers that stand in for the maker's.</summary>
    Private Shared Sub Server(command As String)
        ' Walks up from the test's base folder to the first parent that holds a stubs folder,
        ' where servers.sh lies.
        Dim folder = New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While Not Directory.Exists(Path.Combine(folder.FullName, "stubs"))
            folder = folder.Parent
        End While
        ' Runs servers.sh with start or stop through bash and waits for it, so a nonzero exit
        ' fails the test before any download is tried.
        Using p = Process.Start("bash", Path.Combine(folder.FullName, "stubs", "servers.sh") & " " & command)
            p.WaitForExit()
            Assert.Equal(0, p.ExitCode)
        End Using
    End Sub

    <Fact>
    Public Sub Start_download_fills_an_empty_picture_folder_from_the_SFTP_server()
        Server("start")
        Using k As New Kalender
            ' The user-data server that stubs/servers.sh starts.
            AdventsKalender.My.MySettings.Default("SemServerUserdat") = "ftp://127.0.0.1:2121/"
            Try
                ' Empties the default picture folder, so every file found in it afterwards came
                ' from the download.
                For Each picture In Directory.GetFiles(PictureDirectoryNorsania)
                    File.Delete(picture)
                Next
                ' As the start does when sPD holds fewer than 30 files.
                Dim zugang = php_get_ftp("ftp_cynetor").Split("|"c)
                Dim session As New Sftp_Download_Ordnerinhalt(sftp_host1und1, zugang(0).Trim, zugang(1).Trim)
                ' The same remote path is read locally here, so its file names, sorted, are what
                ' the download must produce.
                Dim served = Directory.GetFiles(remoteFilePath).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(n) n).ToArray()
                Assert.Equal(served.Length, session.Download_All_Files_in_Directory(remoteFilePath, PictureDirectoryNorsania & "\"))
                Assert.Equal(served, Directory.GetFiles(PictureDirectoryNorsania).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(n) n))
                ' A folder that does not exist on the server yields a count of 0 here, not an
                ' exception.
                Assert.Equal(0, session.Download_All_Files_in_Directory("/gibt/es/nicht/", k.Root & "leer\"))
                session.session_close()
                ' The constructor already connects, so a wrong password makes it throw.
                Assert.ThrowsAny(Of Exception)(Function() New Sftp_Download_Ordnerinhalt(sftp_host1und1, zugang(0).Trim, "falsch"))
            Finally
                ' Finally stops the servers even when an assertion above has failed.
                Server("stop")
            End Try
        End Using
    End Sub

End Class
