''' <summary>
''' The name of the gift folder. Verschenken reads abbruch on the type after the dialog has closed.
''' </summary>
Public Class GiftDirInput
    Public Shared abbruch As Boolean

    Private Sub ButtonOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        ' An empty name would make the gift folder the calendar's root, whose files
        ' NeueGiftBilderEinfügen deletes.
        If TextBoxName.Text.Trim = String.Empty Then
            MsgBox("Bitte geben Sie einen Namen für den Geschenkordner ein")
            Exit Sub
        End If
        My.Settings.PictureDirectoryGiftName = TextBoxName.Text.Trim
        My.Settings.Save()
        abbruch = False
        Me.Close()
    End Sub

    Private Sub ButtonAbbrechen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonAbbrechen.Click
        abbruch = True
        Me.Close()
    End Sub
End Class
