''' <summary>
''' The hand-made files of data/, copied into a fresh folder so that a test may change them.
''' </summary>
Public Module TestFiles
    Public Function CopyData() As String
        Dim folder = Path.Combine(Path.GetTempPath(), "fotomakr-tests-" & Guid.NewGuid().ToString("N"))
        My.Computer.FileSystem.CopyDirectory(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data"), folder)
        Return folder
    End Function
End Module
