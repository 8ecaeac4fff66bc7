' Holds one shared pool, created when the module is first used and named after the program's
' assembly name, and exposes it read-only.
Imports solvotec
Namespace Global.Messaging
<HideModuleName()>
Module SuperPoolHost

    Private poolInstance As Matrix.Framework.SuperPool.Core.SuperPool = New Matrix.Framework.SuperPool.Core.SuperPool(solvotec.Program.Info.AssemblyName)

    Public ReadOnly Property Pool As Matrix.Framework.SuperPool.Core.SuperPool
        Get
            Return poolInstance
        End Get
    End Property

End Module
End Namespace
