''' <summary>
''' The wait window: shown without a dialog and closed by the code, which also sizes it.
''' </summary>
Public Class Wartefenster
End Class
