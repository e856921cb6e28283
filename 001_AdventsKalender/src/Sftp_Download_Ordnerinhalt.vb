Option Compare Text
Option Strict On

Imports WinSCP

Public Class Sftp_Download_Ordnerinhalt
    Private session As Session
    Private sessionOptions As SessionOptions
    Public Sub New(ByVal _host As String, ByVal user As String, ByVal pw As String)
        sessionOptions = New SessionOptions
        With sessionOptions
            .Protocol = Protocol.Sftp
            .HostName = _host
            .UserName = user
            .Password = pw
            .SshHostKeyFingerprint = fingerprint(_host)
        End With

        session = New Session
        session_open()
    End Sub

    Public Sub session_open()
        If session.Opened = False Then
            session.Open(sessionOptions)
        End If
    End Sub

    Public Sub session_close()
        If session.Opened = True Then
            session.Close()
        End If
    End Sub
    Public Function Download_All_Files_in_Directory(ByVal remoteFilePath As String, ByVal localFilePath As String) As Integer
        Try
            Dim win As New WinSCP.TransferOptions()
            win.TransferMode = WinSCP.TransferMode.Binary
            Dim o As WinSCP.TransferOperationResult
            o = session.GetFiles(remoteFilePath, localFilePath, False, win)
            o.Check()
            Return o.Transfers.Count
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Private Function fingerprint(ByVal host As String) As String
        Dim aHaOption As New SessionOptions
        aHaOption.Protocol = Protocol.Sftp
        aHaOption.HostName = host
        Dim aHaDialog As New Session
        Return aHaDialog.ScanFingerprint(aHaOption)
    End Function

End Class
