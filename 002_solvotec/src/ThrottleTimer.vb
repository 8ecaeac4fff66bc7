''' <summary>
''' Lets user actions through at most once in a given time: Elapsed answers True once the given
''' milliseconds have passed since it last answered True for that time. Each caller passes a
''' time of its own, so callers do not hold each other up.
''' </summary>
Public NotInheritable Class ThrottleTimer
    Private Shared ReadOnly _LastElapsed As New Dictionary(Of Integer, Date)

    Public Shared Function Elapsed(ByVal Milliseconds As Integer) As Boolean
        Dim now As Date = Date.UtcNow
        Dim last As Date
        SyncLock _LastElapsed
            If _LastElapsed.TryGetValue(Milliseconds, last) AndAlso (now - last).TotalMilliseconds < Milliseconds Then Return False
            _LastElapsed(Milliseconds) = now
        End SyncLock
        Return True
    End Function
End Class
