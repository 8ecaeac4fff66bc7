''' <summary>
''' Extends the logical-device base with adapter speeds, an auto-sense flag, a permanent address and
''' a list of network addresses, all stored and returned unchanged.
''' </summary>
<System.CLSCompliant(False)> Public Class CIM_NetworkAdapter
    Inherits CIM_LogicalDevice

    Private autoSenseField As Boolean

    Private maxSpeedField As ULong

    ''' <summary>
    ''' Held by reference and Nothing until set; the property hands out and keeps the same array
    ''' object, so element edits made by a caller show up here.
    ''' </summary>
    Private networkAddressesField() As String

    Private permanentAddressField As String

    ''' <summary>
    ''' Speed and MaxSpeed are unsigned 64-bit counts stored independently; nothing here keeps Speed
    ''' at or below MaxSpeed.
    ''' </summary>
    Private speedField As ULong

    Public Property AutoSense() As Boolean
        Get
            Return Me.autoSenseField
        End Get
        Set(value As Boolean)
            Me.autoSenseField = value
        End Set
    End Property

    Public Property MaxSpeed() As ULong
        Get
            Return Me.maxSpeedField
        End Get
        Set(value As ULong)
            Me.maxSpeedField = value
        End Set
    End Property

    Public Property NetworkAddresses() As String()
        Get
            Return Me.networkAddressesField
        End Get
        Set(value As String())
            Me.networkAddressesField = value
        End Set
    End Property

    Public Property PermanentAddress() As String
        Get
            Return Me.permanentAddressField
        End Get
        Set(value As String)
            Me.permanentAddressField = value
        End Set
    End Property

    Public Property Speed() As ULong
        Get
            Return Me.speedField
        End Get
        Set(value As ULong)
            Me.speedField = value
        End Set
    End Property
End Class
