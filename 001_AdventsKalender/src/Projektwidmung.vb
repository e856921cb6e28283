''' <summary>
''' The dedication, shown at the start while the registry value Widmung is above 0.
''' </summary>
Public Class Projektwidmung
End Class
