''' <summary>
''' Lets user actions through at most once in a given time: Elapsed answers True once the given
''' milliseconds have passed since it last answered True.
''' </summary>
Public NotInheritable Class ThrottleTimer
    Private Shared _LastElapsed As Date = Date.MinValue

    Public Shared Function Elapsed(ByVal Milliseconds As Integer) As Boolean
        Dim now As Date = Date.UtcNow
        If (now - _LastElapsed).TotalMilliseconds < Milliseconds Then Return False
        _LastElapsed = now
        Return True
    End Function
End Class
