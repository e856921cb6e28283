''' <summary>
''' Splash form that animates a looping progress bar while it launches the advent calendar program.
''' When shown, it reads a start path from the current user's registry and starts
''' AdventsKalender.exe from that folder, closing itself if the start succeeds. If it fails, the
''' error is shown and Button1 disposes the form.
''' </summary>
Public Class FormStartForm
    Dim startpath As String = ""
    Dim BasisKey As Microsoft.Win32.RegistryKey
    Dim KeyName As String

    ''' <summary>
    ''' Any exception, such as a missing subkey, yields an empty string instead of failing.
    ''' </summary>
    Private Function Get_Str_Value(ByVal subkey As String, ByVal key As String)
        Try
            'oeffnet den hauptpfad der Registry
            BasisKey = My.Computer.Registry.CurrentUser.OpenSubKey(subkey)
            KeyName = BasisKey.Name
            ' Reads through the opened key's full name, defaulting to empty when the value is
            ' absent.
            Dim Ergebnis As String = My.Computer.Registry.GetValue(KeyName, key, "")
            BasisKey.Close()
            Return Ergebnis
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Private Sub Button1_Click(sender As Object, e As System.EventArgs) Handles Button1.Click
        Me.Dispose()
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As System.EventArgs) Handles Timer1.Tick
        PgBarScan.Value += 1
        ' Steps one per tick and wraps at 100, so the bar loops.
        If PgBarScan.Value >= 100 Then
            PgBarScan.Value = 0
        End If
        PgBarScan.Refresh()
    End Sub

    Private Sub FormStartForm_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        'Timer initialisieren
        Timer1.Start()
        'Labels uebertragen
        Label1.Refresh()
        PgBarScan.Refresh()
        'start path ermitteln
        startpath = Get_Str_Value("Software\NORSANIA\Adventskalender", "Startpath")

        Dim myProcessStartInfo As New ProcessStartInfo
        Try
            With myProcessStartInfo 'Anwendung angeben
                ' The path is joined without a separator, so the stored value must end with one;
                ' an empty path leaves only the bare file name.
                .FileName = startpath & "AdventsKalender.exe"
                .UseShellExecute = False
            End With
        Catch ex As Exception

        End Try

        'Anwendung starten
        Try
            Process.Start(myProcessStartInfo)
            ' Closing happens only after a successful start.
            Me.Close()
        Catch ex As Exception
            ' The form stays until Button1 closes it, with the progress stopped and the error shown.
            Timer1.Stop()
            MsgBox(ex.Message)
        End Try
    End Sub
End Class
