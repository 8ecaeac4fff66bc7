''' <summary>
''' Extends the software-element base with a single PrimaryBIOS flag, stored and returned as given
''' without any checks.
''' </summary>
<System.CLSCompliant(False)> Public Class CIM_BIOSElement
    Inherits CIM_SoftwareElement

    Private primaryBIOSField As Boolean

    Public Property PrimaryBIOS() As Boolean
        Get
            Return Me.primaryBIOSField
        End Get
        Set(ByVal value As Boolean)
            Me.primaryBIOSField = value
        End Set
    End Property
End Class
