Option Compare Text
Option Strict On

Imports WinSCP

''' <summary>
''' Wraps one SFTP session that is opened in the constructor and reused for every download until
''' session_close is called.
''' </summary>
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
            ' The expected host key comes from scanning the same host at construction time, not
            ' from a stored value.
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
    ''' <summary>
    ''' Returns the number of files transferred, or 0 on any exception, so 0 means either nothing
    ''' matched or the download failed.
    ''' </summary>
    Public Function Download_All_Files_in_Directory(ByVal remoteFilePath As String, ByVal localFilePath As String) As Integer
        Try
            Dim options As New WinSCP.TransferOptions()
            options.TransferMode = WinSCP.TransferMode.Binary
            Dim result As WinSCP.TransferOperationResult
            ' False keeps the remote files after download; binary mode copies bytes without
            ' line-ending conversion.
            result = session.GetFiles(remoteFilePath, localFilePath, False, options)
            ' Check throws if any single transfer failed, which sends control to the Catch.
            result.Check()
            Return result.Transfers.Count
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Private Function fingerprint(ByVal host As String) As String
        Dim scanOptions As New SessionOptions
        scanOptions.Protocol = Protocol.Sftp
        scanOptions.HostName = host
        ' This separate session is never opened and needs no credentials; it only scans the
        ' fingerprint.
        Dim scanSession As New Session
        Return scanSession.ScanFingerprint(scanOptions)
    End Function

End Class
