' Stand-in for WinSCP's .NET assembly: only what Sftp_Download_Ordnerinhalt calls. The SFTP work is
' handed on to SSH.NET, on port 22, as the calendar sets no port.
Imports System.IO
Imports Renci.SshNet
Imports Renci.SshNet.Common

Public Enum Protocol
    Sftp
End Enum

Public Enum TransferMode
    Binary
End Enum

Public Class SessionOptions
    Public Property Protocol As Protocol
    Public Property HostName As String
    Public Property UserName As String
    Public Property Password As String
    Public Property SshHostKeyFingerprint As String
End Class

Public Class TransferOptions
    ' SFTP always transfers the bytes as they are.
    Public Property TransferMode As TransferMode
End Class

Public Class TransferOperationResult
    Public ReadOnly Property Transfers As New List(Of String)
    Public ReadOnly Property Failures As New List(Of Exception)

    ''' <summary>Throws the first failed transfer.</summary>
    Public Sub Check()
        If Failures.Count > 0 Then Throw Failures(0)
    End Sub
End Class

Public Class Session
    Private client As SftpClient

    Public ReadOnly Property Opened As Boolean
        Get
            Return client IsNot Nothing AndAlso client.IsConnected
        End Get
    End Property

    ''' <summary>The host key as "key type" and its SHA-256 fingerprint in base64.</summary>
    Private Shared Function Fingerprint(e As HostKeyEventArgs) As String
        Return e.HostKeyName & " " & e.FingerPrintSHA256
    End Function

    ''' <summary>Connects only until the server shows its host key, and returns its fingerprint.</summary>
    Public Function ScanFingerprint(options As SessionOptions) As String
        Dim found As String = Nothing
        Using scan As New SftpClient(options.HostName, 22, "scan", "scan")
            AddHandler scan.HostKeyReceived, Sub(s, e)
                                                 found = Fingerprint(e)
                                                 e.CanTrust = False
                                             End Sub
            Try
                scan.Connect()
            Catch ex As Exception When found IsNot Nothing
            End Try
        End Using
        Return found
    End Function

    ''' <summary>Refuses a server whose host key is not the one in SshHostKeyFingerprint.</summary>
    Public Sub Open(options As SessionOptions)
        client = New SftpClient(options.HostName, 22, options.UserName, options.Password)
        AddHandler client.HostKeyReceived, Sub(s, e) e.CanTrust = (Fingerprint(e) = options.SshHostKeyFingerprint)
        client.Connect()
    End Sub

    Public Sub Close()
        client.Dispose()
        client = Nothing
    End Sub

    ''' <summary>Downloads every file of the remote folder into the local folder.</summary>
    Public Function GetFiles(remotePath As String, localPath As String, remove As Boolean, options As TransferOptions) As TransferOperationResult
        Dim result As New TransferOperationResult
        For Each remote In client.ListDirectory(remotePath)
            If Not remote.IsRegularFile Then Continue For
            Try
                Using local As FileStream = File.Create(localPath & remote.Name)
                    client.DownloadFile(remote.FullName, local)
                End Using
                If remove Then client.DeleteFile(remote.FullName)
                result.Transfers.Add(remote.FullName)
            Catch ex As Exception
                result.Failures.Add(ex)
            End Try
        Next
        Return result
    End Function
End Class
