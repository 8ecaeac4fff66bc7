''' <summary>
''' The project files used last, newest first, one a line in RecentFileName.
''' </summary>
Public Class RecentProjects

    Public Shared ReadOnly Property RecentFileName As String
        Get
            Return My.Computer.FileSystem.CombinePath(ApplicationFolders.MyDocumentsApplication, "Recent_projects")
        End Get
    End Property

    Public ReadOnly Property Files As New List(Of String)

    Public Sub New(ByVal FileName As String)
        If My.Computer.FileSystem.FileExists(FileName) Then
            Files.AddRange(IO.File.ReadAllLines(FileName).Where(Function(line) line <> ""))
        End If
    End Sub

    ''' <summary>
    ''' Writes the list; an existing file is replaced only when Overwrite is set.
    ''' </summary>
    Public Shared Function Save(ByVal Files As IEnumerable(Of String), ByVal FileName As String, ByVal Overwrite As Boolean) As Boolean
        Try
            If Not Overwrite AndAlso My.Computer.FileSystem.FileExists(FileName) Then Return False
            IO.File.WriteAllLines(FileName, Files)
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
End Class
