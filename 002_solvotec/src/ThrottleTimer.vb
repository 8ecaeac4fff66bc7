''' <summary>
''' Lets user actions through at most once in a given time: Elapsed answers True once the given
''' milliseconds have passed since it last answered True for that time and that key. Each caller
''' passes a time of its own, so callers do not hold each other up; while a key press is handled,
''' each key has its own time, so a modifier pressed before a shortcut or another key typed
''' quickly does not hold it up, while a held key's repeats stay throttled.
''' </summary>
Public NotInheritable Class ThrottleTimer
    Private Shared ReadOnly _LastElapsed As New Dictionary(Of Tuple(Of Integer, Keys), Date)

    ''' <summary>The key (with its modifiers) whose press is being handled; Keys.None otherwise.</summary>
    Public Shared Property Key As Keys

    Public Shared Function Elapsed(ByVal Milliseconds As Integer) As Boolean
        Dim now As Date = Date.UtcNow
        Dim last As Date
        Dim slot = Tuple.Create(Milliseconds, Key)
        SyncLock _LastElapsed
            If _LastElapsed.TryGetValue(slot, last) AndAlso (now - last).TotalMilliseconds < Milliseconds Then Return False
            _LastElapsed(slot) = now
        End SyncLock
        Return True
    End Function
End Class
