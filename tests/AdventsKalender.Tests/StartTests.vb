''' <summary>
''' The two programs started as processes under Mono, each with a HOME of its own, where Mono keeps
''' the registry. The dialogs are answered with xdotool; Mono names a button's window after its text.
''' </summary>
Public Class StartTests
    Private ReadOnly Home As String = Path.Combine(Path.GetTempPath(), "home-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly Bin As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c) & "/"
    Private ReadOnly Registry As String = Path.Combine(Home, ".mono/registry/CurrentUser/software/norsania/adventskalender")

    Private Function Starten(exe As String, Optional startpath As String = Nothing, Optional widmung As Integer = 0) As Process
        If Directory.Exists(Home) Then Directory.Delete(Home, True)
        Directory.CreateDirectory(Home)
        If startpath IsNot Nothing Then
            ' As the installer leaves it.
            Directory.CreateDirectory(Registry)
            File.WriteAllText(Registry & "/values.xml", "<values><value name=""Startpath"" type=""string"">" & startpath &
                              "</value><value name=""Widmung"" type=""int"">" & widmung & "</value></values>")
        End If
        Dim info As New ProcessStartInfo("mono", """" & Bin & exe & """") With {.UseShellExecute = False, .WorkingDirectory = Home}
        info.EnvironmentVariables("HOME") = Home
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        Return Process.Start(info)
    End Function

    Private Shared Sub Klick(name As String)
        ' xdotool ends with 1 on an X error when a window closes during its search: search again.
        For versuch = 1 To 3
            Using x = Process.Start("timeout", "60 xdotool search --sync --onlyvisible --name ""^" & name & "$"" mousemove --window %1 5 5 click 1")
                x.WaitForExit()
                If x.ExitCode = 1 AndAlso versuch < 3 Then Continue For
                Assert.Equal(0, x.ExitCode)
                Return
            End Using
        Next
    End Sub

    <Fact>
    Public Sub Calendar_start_ends_at_the_registration_error_or_after_the_language_at_the_year_check()
        ' No Startpath: the registration-error message, then the end.
        Using p = Starten("AdventsKalender.exe")
            Klick("OK")
            Assert.True(p.WaitForExit(30000))
        End Using
        Assert.False(Directory.Exists(Registry))
        ' Startpath, a dedication and no language: the dedication, the language dialog, then the
        ' calendar-year message, then the end.
        Using p = Starten("AdventsKalender.exe", Bin, widmung:=1)
            Klick("OK")
            Klick("English")
            Klick("OK")
            Assert.True(p.WaitForExit(30000))
        End Using
        Assert.Matches("name=""Sprachwahl""\s+type=""string"">E<", File.ReadAllText(Registry & "/values.xml"))
        ' The choice saved the settings: one still at its default is written with its value.
        Dim config = Directory.GetFiles(Home & "/.local/share/AdventsKalender", "user.config", SearchOption.AllDirectories).Single()
        Assert.Matches("name=""PictureDirectoryNeu2""[^>]*>\s*<value>BilderNeu</value>", File.ReadAllText(config))
        Directory.Delete(Home, True)
    End Sub

    <Fact>
    Public Sub Launcher_starts_the_calendar_and_closes_or_stays_until_Button1()
        Using p = Starten("AdventskalenderStartform.exe", Bin)
            Assert.True(p.WaitForExit(30000))
            ' The calendar it started asks for its language, then ends at the calendar-year check.
            Klick("Deutsch")
            Klick("OK")
        End Using
        Assert.Matches("name=""Sprachwahl""\s+type=""string"">D<", File.ReadAllText(Registry & "/values.xml"))
        ' No Startpath: the start's error is shown, then the form stays until Button1.
        Using p = Starten("AdventskalenderStartform.exe")
            Klick("OK")
            Assert.False(p.WaitForExit(3000))
            Klick("Button1")
            Assert.True(p.WaitForExit(30000))
        End Using
        Directory.Delete(Home, True)
    End Sub

End Class
