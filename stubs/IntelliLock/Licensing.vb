' Stand-in for the IntelliLock licensing library: only the LicenseStatus members fotomakr
' compares with. It checks no licence. Not the vendor's code.
Namespace Licensing
    Public Enum LicenseStatus
        EvaluationMode = 1
        Licensed = 3
    End Enum
End Namespace
