' Stand-in for the registration with the maker's server (a sign-in service, not rebuilt here):
' OK only marks the calendar as installed, which the start waits for.
Public Class Anmeldung
    Private Sub ButtonOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\" & strRegBasisKey & My.Application.Info.ProductName, "Inst", 1)
    End Sub
End Class
