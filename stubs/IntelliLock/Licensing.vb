' Stand-in for the IntelliLock licensing library: only the LicenseStatus members fotomakr
' uses, and ActivationService, which stands for the activation server and always refuses. It
' checks no licence. Not the vendor's code.
Namespace Licensing
    Public Enum LicenseStatus
        Unlicensed = 0
        EvaluationMode = 1
        Licensed = 3
    End Enum

    Public NotInheritable Class ActivationService
        ''' <summary>Asks for an activation of the product on this hardware: always refused.</summary>
        Public Shared Function RequestActivation(ByVal hardwareId As String, ByVal productId As Guid) As String
            Throw New UnauthorizedAccessException(String.Format("The activation server refuses product {0} on hardware {1}.", productId, hardwareId))
        End Function
    End Class
End Namespace
