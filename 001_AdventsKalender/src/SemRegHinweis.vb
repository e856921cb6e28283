''' <summary>
''' The first-start notice: frmMain.Hinweis grows it step by step and shows Label2 to Label4.
''' </summary>
Public Class SemRegHinweis
End Class
