' Stores the open state of 24 doors in a random-access file at DirLoc joined with the LogDir
' setting. It keeps one DoorIsOpen record per door in records 1 to 24, each record as long as the
' structure. FileSetBack deletes and recreates the file with every door closed. FileInitArray
' loads the flags into an array indexed by door number minus one. FileChangingBoolean writes such
' an array back.
Imports System.IO

Public Class clsDoorIsOpen
    Public Structure DoorIsOpen
        Public IsOpen As Boolean
    End Structure


    Public Shared Function FileInitArray() As Boolean()
        Dim IsOpen As New DoorIsOpen
        ' Indices 0 to 23 hold doors 1 to 24.
        Dim DoorIsOpenArray(23) As Boolean
        ' FreeFile returns an unused file number, so this handle cannot clash with others that are
        ' open.
        Dim freeF As Integer = FreeFile()
        FileOpen(freeF, DirLoc & "\" & My.MySettings.Default.LogDir, OpenMode.Random, , , Len(IsOpen))
        For i = 1 To 24
            FileGet(freeF, IsOpen, i)
            DoorIsOpenArray(i - 1) = IsOpen.IsOpen
        Next
        FileClose(freeF)

        Return DoorIsOpenArray
    End Function
    Public Shared Sub FileSetBack()
        Dim IsOpen As New DoorIsOpen
        Dim FInfo As New FileInfo(DirLoc & "\" & My.MySettings.Default.LogDir)

        If FInfo.Exists Then
            FInfo.Delete()
        End If

        Dim freeF As Integer = FreeFile()
        FileOpen(freeF, DirLoc & "\" & My.MySettings.Default.LogDir, OpenMode.Random, , , Len(IsOpen))
        For i = 1 To 24
            IsOpen.IsOpen = False
            FilePut(freeF, IsOpen, i)
        Next
        FileClose(freeF)
    End Sub
    Public Shared Sub FileChangingBoolean(ByVal ChangedBoolean As Boolean())
        Dim IsOpen As New DoorIsOpen

        Dim freeF As Integer = FreeFile()
        FileOpen(freeF, DirLoc & "\" & My.MySettings.Default.LogDir, OpenMode.Random, , , Len(IsOpen))
        '~~~~Intialisieren der Datei für alle 24 Türchen mit den bis dato offenen Türchen
        For i = 1 To 24
            FileGet(freeF, IsOpen, i)
            ' ChangedBoolean must have at least 24 elements, or this raises
            ' IndexOutOfRangeException.
            IsOpen.IsOpen = ChangedBoolean(i - 1)
            FilePut(freeF, IsOpen, i)
        Next
        FileClose(freeF)
    End Sub
End Class
