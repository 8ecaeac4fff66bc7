' Stand-in for the IntelliLock licensing library: only the LicenseStatus members fotomakr
' uses. It checks no licence. Not the vendor's code.
Namespace Licensing
    Public Enum LicenseStatus
        Unlicensed = 0
        EvaluationMode = 1
        Licensed = 3
    End Enum
End Namespace
