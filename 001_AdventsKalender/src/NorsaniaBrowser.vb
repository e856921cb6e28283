''' <summary>
''' The home page in a browser window (the placeholder host of the settings).
''' </summary>
Public Class NorsaniaBrowser
End Class
