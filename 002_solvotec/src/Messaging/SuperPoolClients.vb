''' <summary>
''' Joins pool clients to the program's message pool and takes them out again.
''' </summary>
Public Module SuperPoolClients
    ''' <summary>A client for the source, added to the pool.</summary>
    Public Function AddClient(ByVal Name As String, ByVal Source As Object) As Matrix.Framework.SuperPool.Clients.SuperPoolClient
        Dim client As New Matrix.Framework.SuperPool.Clients.SuperPoolClient(Name, Source)
        Messaging.SuperPoolHost.Pool.AddClient(client)
        Return client
    End Function

    Public Function RemoveClient(ByVal Client As Matrix.Framework.SuperPool.Clients.SuperPoolClient, ByVal DisposeClient As Boolean) As Boolean
        If Client Is Nothing Then Return False
        Return Messaging.SuperPoolHost.Pool.RemoveClient(Client, DisposeClient)
    End Function
End Module
