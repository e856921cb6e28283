''' <summary>
''' Handles an exception raised on the UI thread: it shows the full exception text in an error
''' dialog on the default desktop and asks whether to go on. Cancel exits the application, and OK
''' simply returns so the program keeps running.
''' </summary>
Public Class CatchThreadExeption
    Public Sub CatchThreadException(ByVal sender As Object, ByVal teea As Threading.ThreadExceptionEventArgs)
        Dim beschreibung = teea.Exception.ToString
        beschreibung &= vbCrLf & vbCrLf & "********** Programm fortfahren? **********"
        If _
            MessageBox.Show(beschreibung, "EXCEPTION", MessageBoxButtons.OKCancel, _
                            MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, _
                            MessageBoxOptions.DefaultDesktopOnly) _
            = Windows.Forms.DialogResult.Cancel Then Application.Exit()
    End Sub
End Class
