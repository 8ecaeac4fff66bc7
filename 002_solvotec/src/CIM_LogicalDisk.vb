''' <summary>
''' Extends the storage-extent base with disk size and free space as unsigned 64-bit counts stored
''' independently; nothing here keeps FreeSpace at or below Size.
''' </summary>
<System.CLSCompliant(False)> Public Class CIM_LogicalDisk
    Inherits CIM_StorageExtent

    Private freeSpaceField As ULong

    Private sizeField As ULong

    Public Property FreeSpace() As ULong
        Get
            Return Me.freeSpaceField
        End Get
        Set(value As ULong)
            Me.freeSpaceField = value
        End Set
    End Property

    Public Property Size() As ULong
        Get
            Return Me.sizeField
        End Get
        Set(value As ULong)
            Me.sizeField = value
        End Set
    End Property
End Class
