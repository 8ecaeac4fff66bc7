''' <summary>
''' Adds no members; only links logical devices to the managed-element base.
''' </summary>
<System.CLSCompliant(False)> Public Class CIM_LogicalElement
    Inherits CIM_ManagedSystemElement
End Class
