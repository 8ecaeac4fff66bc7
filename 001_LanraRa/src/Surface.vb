''' <summary>
''' Empty class with no members, data or behavior.
''' </summary>
Public Class Surface

End Class
