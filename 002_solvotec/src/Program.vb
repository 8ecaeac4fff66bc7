Imports Microsoft.VisualBasic.ApplicationServices

''' <summary>
''' The program's assembly information and edition.
''' </summary>
Public NotInheritable Class Program
    Public Shared ReadOnly Property Info As New AssemblyInfo(GetType(Program).Assembly)

    ''' <summary>The short name of the edition, as the splash shows it.</summary>
    Public Shared Function GetFlavourShort() As String
        Return CI.CI.fotomakrVersion.Free.ToString()
    End Function
End Class

''' <summary>
''' Culture names of the localised texts.
''' </summary>
Public NotInheritable Class Localized
    Public Const de_DE As String = "de-DE"
End Class
