Imports System.ComponentModel
Imports System.Reflection
Imports AdventsKalender

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' frmMain without its Load: the startup in it ends every start of this year at the calendar-year
''' check, so a test begins behind it.
''' </summary>
Public Class OhneStart
    Inherits frmMain

    Protected Overrides Sub OnLoad(e As EventArgs)
    End Sub
End Class

''' <summary>
''' One calendar for one test: its own folder with 24 default pictures, a cover and two titles, a
''' fresh registry key and user settings, and what the start sets before Load builds the door
''' control. The modal windows that the test's path opens are answered in turn from a timer that
''' runs inside their message loops.
''' </summary>
Public Class Kalender
    Implements IDisposable

    Public Const Key As String = "HKEY_CURRENT_USER\Software\NORSANIA\Adventskalender"
    Public ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "kalender-" & Guid.NewGuid().ToString("N")) & "/"
    Public ReadOnly Form As frmMain = New OhneStart
    ''' <summary>Caption and text of each window answered.</summary>
    Public ReadOnly Seen As New List(Of String)
    Private ReadOnly answers As New Queue(Of Action(Of Form))
    Private WithEvents Timer As New Timer With {.Interval = 150}
    Private last As Form
    Private ReadOnly culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
    ''' <summary>What the key held before the test, put back afterwards.</summary>
    Private ReadOnly before As New Dictionary(Of String, Object)

    Public Sub New(Optional level As Integer = 4, Optional language As String = "D")
        Using old = My.Computer.Registry.CurrentUser.OpenSubKey("Software\NORSANIA\Adventskalender")
            For Each name In If(old?.GetValueNames(), {})
                before(name) = old.GetValue(name)
            Next
        End Using
        Bilder(Root & "sPD", 24)
        Bild(Root & "sPD/ZTitle.jpg", Color.DarkGreen)
        File.WriteAllBytes(Root & "sPD/Jingle Bells.wav", {1})
        File.WriteAllBytes(Root & "sPD/Stille Nacht.wav", {2})
        My.Computer.Registry.CurrentUser.DeleteSubKeyTree("Software\NORSANIA\Adventskalender", False)
        My.Computer.Registry.SetValue(Key, "Startpath", Root)
        My.Computer.Registry.SetValue(Key, "Sprachwahl", language)
        My.Computer.Registry.SetValue(Key, "PictureSicherungGewählt", level)
        My.Computer.Registry.SetValue(Key, "Inst", 1)
        AdventsKalender.My.MySettings.Default.Reset()
        strKalenderStammverzeichnis = Root
        PictureDirectoryNorsania = Root & "sPD"
        PictureDirectoryEigen = Root & "oPD"
        DirLoc = Root.TrimEnd("/"c)
        strSprachwahl = language
        ' CDate reads the door dates in the user's culture, which goes with the language.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(If(language = "D", "de-DE", "en-US"))
        intPictureSicherungGewählt = level
        intSemPicsLoaded = 1
        intSemMusicLoaded = 1
        clsDoorIsOpen.FileSetBack()
    End Sub

    ''' <summary>n solid pictures Bild1.jpg … Bildn.jpg, each of its own colour.</summary>
    Public Shared Function Bilder(folder As String, n As Integer) As String()
        Directory.CreateDirectory(folder)
        Return Enumerable.Range(1, n).Select(Function(k) Bild(folder & "/Bild" & k & ".jpg", Color.FromArgb(k * 9, 250 - k * 9, 128))).ToArray()
    End Function

    Public Shared Function Bild(file As String, colour As Color) As String
        Using b As New Bitmap(60, 40), g = Graphics.FromImage(b)
            g.Clear(colour)
            b.Save(file, Imaging.ImageFormat.Jpeg)
        End Using
        Return file
    End Function

    ''' <summary>frmMain shown, then what Load does after the start.</summary>
    Public Function Starten() As frmMain
        Form.Show()
        Aufruf(Form, "MenuItemInitialize")
        Form.PicAdKal = New clsPicAdKal
        Form.Controls.Add(Form.PicAdKal)
        Form.PicAdKal.m_isOpen = clsDoorIsOpen.FileInitArray
        Form.PicAdKal.Refresh()
        Return Form
    End Function

    ''' <summary>A private method or field of the object's class or of a class it derives from.</summary>
    Private Shared Function Member(target As Object, name As String) As MemberInfo
        Dim t = target.GetType()
        While t.GetMember(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly).Length = 0
            t = t.BaseType
        End While
        Return t.GetMember(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)(0)
    End Function

    Public Shared Function Aufruf(target As Object, name As String, ParamArray args As Object()) As Object
        Return CType(Member(target, name), MethodInfo).Invoke(target, args)
    End Function

    Public Shared Function Feld(target As Object, name As String) As Object
        ' A WithEvents field is a property.
        Dim m = Member(target, name)
        Return If(TypeOf m Is PropertyInfo, CType(m, PropertyInfo).GetValue(target), CType(m, FieldInfo).GetValue(target))
    End Function

    Public Shared Function Wert(name As String) As Object
        Return My.Computer.Registry.GetValue(Key, name, Nothing)
    End Function

    ''' <summary>The answers, in the order the windows open; a window beyond them gets OK.</summary>
    Public Sub Antworten(ParamArray answer As Action(Of Form)())
        For Each a In answer
            answers.Enqueue(a)
        Next
        Timer.Start()
    End Sub

    Private Sub Timer_Tick(sender As Object, e As EventArgs) Handles Timer.Tick
        Dim top As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
        If top Is last Then Return
        last = top
        If top Is Nothing Then Return
        Dim text = top.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
        Seen.Add(top.Text & ": " & If(text Is Nothing, "", CStr(text.GetValue(top))))
        Dim answer As Action(Of Form) = If(answers.Count > 0, answers.Dequeue(), Taste(DialogResult.OK))
        ' Later, so that a window the answer opens gets its own tick.
        top.BeginInvoke(New Action(Sub()
                                       Try
                                           answer(top)
                                       Catch ex As Exception
                                           Seen.Add("failed: " & ex.Message)
                                           top.DialogResult = DialogResult.Cancel
                                       End Try
                                   End Sub))
    End Sub

    Public Shared Function Taste(result As DialogResult) As Action(Of Form)
        Return Sub(f) f.DialogResult = result
    End Function

    Public Shared Function Knopf(name As String) As Action(Of Form)
        Return Sub(f) CType(f.Controls(name), Button).PerformClick()
    End Function

    ''' <summary>Gives the file dialog its file names and raises its FileOk, as a choice does.</summary>
    Public Shared Function Dateien(dialog As FileDialog, ParamArray files As String()) As Action(Of Form)
        Return Sub(f)
                   GetType(FileDialog).GetField("fileNames", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(dialog, files)
                   Aufruf(dialog, "OnFileOk", New CancelEventArgs)
                   f.DialogResult = DialogResult.OK
               End Sub
    End Function

    Public Shared Function Ordner(dialog As FolderBrowserDialog, folder As String) As Action(Of Form)
        Return Sub(f)
                   dialog.SelectedPath = folder
                   f.DialogResult = DialogResult.OK
               End Sub
    End Function

    ''' <summary>Pumps the UI thread's messages until done or 30 s.</summary>
    Public Shared Sub Warten(done As Func(Of Boolean))
        Dim clock = Stopwatch.StartNew()
        While Not done() AndAlso clock.ElapsedMilliseconds < 30000
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    ''' <summary>The mouse over the middle of a door: OnMouseUp clicks it, OnMouseMove hovers.</summary>
    Public Shared Sub Maus(pic As clsPicAdKal, door As Integer, Optional happening As String = "OnMouseUp")
        Dim rect = CType(Feld(pic, "m_RectDoors"), Rectangle())(door)
        Aufruf(pic, happening, New MouseEventArgs(MouseButtons.Left, 1, rect.X + rect.Width \ 2, rect.Y + rect.Height \ 2, 0))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Timer.Dispose()
        Threading.Thread.CurrentThread.CurrentCulture = culture
        RemoveHandler Application.ThreadException, AddressOf CType(Feld(Form, "CTE"), CatchThreadExeption).CatchThreadException
        If Form.PicAdKal IsNot Nothing Then
            For Each t In {"m_BmpTimer", "m_DoorTimer", "m_LastTimer"}
                CType(Feld(Form.PicAdKal, t), Timer)?.Stop()
            Next
        End If
        For Each f In Application.OpenForms.Cast(Of Form).ToArray()
            f.Dispose()
        Next
        My.Computer.Registry.CurrentUser.DeleteSubKeyTree("Software\NORSANIA\Adventskalender", False)
        For Each value In before
            My.Computer.Registry.SetValue(Key, value.Key, value.Value)
        Next
        Directory.Delete(Root, True)
    End Sub
End Class
