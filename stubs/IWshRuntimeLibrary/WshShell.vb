' Stand-in for the Windows Script Host's WshShell (COM, not here): only what frmMain.Create_Shortcut
' calls. Save writes the shortcut's fields as "Name=value" lines into the file at its path.
Public Class WshShell
    Public Function CreateShortcut(path As String) As Object
        Return New WshShortcut With {.FullName = path}
    End Function
End Class

Public Class WshShortcut
    Public Property FullName As String
    Public Property TargetPath As String
    Public Property Arguments As String
    Public Property WorkingDirectory As String
    Public Property Description As String
    Public Property WindowStyle As Integer
    Public Property Hotkey As String
    Public Property IconLocation As String

    Public Sub Save()
        System.IO.File.WriteAllLines(FullName, {
            "TargetPath=" & TargetPath, "Arguments=" & Arguments, "WorkingDirectory=" & WorkingDirectory,
            "Description=" & Description, "WindowStyle=" & WindowStyle, "Hotkey=" & Hotkey,
            "IconLocation=" & IconLocation})
    End Sub
End Class
