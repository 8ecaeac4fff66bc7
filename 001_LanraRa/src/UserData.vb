''' <summary>
''' Empty class with no members, data or behavior.
''' </summary>
Public Class UserData

End Class
