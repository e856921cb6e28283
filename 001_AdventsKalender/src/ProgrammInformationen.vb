''' <summary>
''' Fills the information window's label with the product name, then the version and the calendar
''' year from the user settings.
''' </summary>
Public Class ProgrammInformationen
    Private Sub ProgrammInformationen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Label1.Text = My.Application.Info.ProductName & vbCrLf & vbCrLf &
            "Version " & My.Settings.Versionsnummer & vbCrLf & "Kalenderjahr " & My.Settings.Kalenderjahr
    End Sub
End Class
