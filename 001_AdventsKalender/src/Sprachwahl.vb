''' <summary>
''' The language dialog of a first start. It closes only through a choice, which goes through the
''' language menu of the main window: that stores it in the registry value Sprachwahl.
''' </summary>
Public Class Sprachwahl
    Private Sub Sprache_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonDeutsch.Click, ButtonEnglish.Click
        If sender Is ButtonDeutsch Then
            frmMain.MenuItemDeutsch.PerformClick()
        Else
            frmMain.MenuItemEnglisch.PerformClick()
        End If
        Me.Close()
    End Sub
End Class
