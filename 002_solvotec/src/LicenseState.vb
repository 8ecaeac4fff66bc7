' The licence code's own helpers. Their names hide what they are; they hide no strings here:
' e8geY7qrUI hands back the index it is given as text, eUdesEeVYI answers False, and the licence
' state starts unlicensed. Nothing in the program makes it licensed.

Namespace Global.eiF7nlaTe5Kfgnd2nK
    Public NotInheritable Class eIYFyPN6SPJuwLsG2P
        Public Shared Function e8geY7qrUI(ByVal Index As Integer) As String
            Return Index.ToString()
        End Function

        Public Shared Function eUdesEeVYI(ByVal Index As Integer) As Boolean
            Return False
        End Function
    End Class
End Namespace

Namespace Global.e53sGDWUquTZ2BGJMby
    Public NotInheritable Class eutILNWPPrm9fif6OtH
        Public Shared ReadOnly eT8Ly09XRq As New LicenseState
    End Class

    ''' <summary>
    ''' The current licence: its status, the three status texts, its key/value list, each lock with
    ''' its values, the licence server and the hardware lock with its components.
    ''' </summary>
    Public Class LicenseState
        Public ebPYRNrvyH As IntelliLock.Licensing.LicenseStatus = IntelliLock.Licensing.LicenseStatus.Unlicensed
        Public ewYYpAjMr8 As String = ""
        Public eGBYm3e5lH As String = ""
        Public eBjYKVAnj1 As String = ""
        Public ReadOnly eqvrkPv7iv As New SortedList
        Public eDarjajDvV As Boolean
        Public ExpirationDays As Integer
        Public e0Rrfynbs5 As Integer
        Public exkrcUGmp8 As Boolean
        Public ExpirationDate As Date
        Public e3Br7JjCMC As Boolean
        Public Executions As Integer
        Public eAErTLssxu As Integer
        Public enpriTjHAl As Boolean
        Public Runtime As Integer
        Public ecwrVYPPQH As Boolean
        Public GlobalTime As Integer
        Public eqOrrjF0sf As Integer
        Public ewNrvFX4Ur As Boolean
        Public Instances As Integer
        Public enHrgBJGsp As Boolean
        Public eIGrxQ8KRL As Integer
        Public eADYOsgCKg As Boolean
        Public LicenseServer As String = ""
        Public elNruEJq20 As Boolean
        Public eYQG4XEEJU As Boolean
        Public e9MGAR0Sd6 As Boolean
        Public eg9GN1PSP1 As Boolean
        Public eCHrnUx5tc As Boolean
        Public e7TGykQ2FC As Boolean
        Public eJfrDMwZlF As Boolean
        Public HardwareID As String = ""
        Public eNWGtBihNp As Boolean

        ''' <summary>A licensed or evaluation licence unlocks the program's modules.</summary>
        Public ReadOnly Property IsLicensed As Boolean
            Get
                Return ebPYRNrvyH = IntelliLock.Licensing.LicenseStatus.Licensed OrElse ebPYRNrvyH = IntelliLock.Licensing.LicenseStatus.EvaluationMode
            End Get
        End Property
    End Class
End Namespace

Namespace Global.eNbOWOWx97ISiTcTfxH
    Public NotInheritable Class eBdOy1WjNrGNIV8CHUp
        ''' <summary>The deactivation code of the licence: none while unlicensed.</summary>
        Public Shared ReadOnly Property ekuLeARb4B As String
            Get
                Return If(e53sGDWUquTZ2BGJMby.eutILNWPPrm9fif6OtH.eT8Ly09XRq.IsLicensed, e53sGDWUquTZ2BGJMby.eutILNWPPrm9fif6OtH.eT8Ly09XRq.HardwareID, "")
            End Get
        End Property
    End Class
End Namespace
