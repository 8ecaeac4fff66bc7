''' <summary>
''' The protection table: the hashes of the modules a licence unlocks. It stays empty until a
''' licence fills it.
''' </summary>
Public NotInheritable Class RegPlus
    Public Shared ReadOnly Property MyProtectionTabelle As New List(Of String)
End Class
