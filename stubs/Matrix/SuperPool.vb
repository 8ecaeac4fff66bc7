' Stand-in for Matrix.Framework.SuperPool: an in-process pool of clients. CallAll(Of T) hands
' back a T whose calls reach every client of the pool whose source object implements T. Not the
' vendor's code.
Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Remoting.Proxies

Namespace Framework.SuperPool.Core
    Public Class SuperPool
        Implements IDisposable
        Private ReadOnly _Clients As New List(Of Clients.SuperPoolClient)

        Public Sub New(name As String)
            Me.Name = name
        End Sub

        Public ReadOnly Property Name As String

        Public Function AddClient(client As Clients.SuperPoolClient) As Boolean
            SyncLock _Clients
                If _Clients.Contains(client) Then Return False
                _Clients.Add(client)
            End SyncLock
            client.Pool = Me
            Return True
        End Function

        Public Function RemoveClient(client As Clients.SuperPoolClient, disposeClient As Boolean) As Boolean
            Dim removed As Boolean
            SyncLock _Clients
                removed = _Clients.Remove(client)
            End SyncLock
            If removed Then client.Pool = Nothing
            If disposeClient Then client.Dispose()
            Return removed
        End Function

        Friend Function Sources(Of T)() As List(Of T)
            SyncLock _Clients
                Return _Clients.Select(Function(c) c.Source).OfType(Of T)().ToList()
            End SyncLock
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            SyncLock _Clients
                _Clients.Clear()
            End SyncLock
        End Sub
    End Class
End Namespace

Namespace Framework.SuperPool.Clients
    Public Class SuperPoolClient
        Implements IDisposable

        Public Sub New(name As String, source As Object)
            Me.Name = name
            Me.Source = source
        End Sub

        Public ReadOnly Property Name As String
        Public ReadOnly Property Source As Object
        Public Property Pool As Core.SuperPool

        ''' <summary>A T whose every call goes to each pool client whose source implements T.</summary>
        Public Function CallAll(Of T As Class)() As T
            Return DirectCast(New CallAllProxy(GetType(T), Function() If(Pool Is Nothing, New List(Of T), Pool.Sources(Of T)()).Cast(Of Object)().ToList()).GetTransparentProxy(), T)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            If Pool IsNot Nothing Then Pool.RemoveClient(Me, False)
        End Sub

        Private Class CallAllProxy
            Inherits RealProxy
            Private ReadOnly _Targets As Func(Of List(Of Object))

            Public Sub New(type As Type, targets As Func(Of List(Of Object)))
                MyBase.New(type)
                _Targets = targets
            End Sub

            Public Overrides Function Invoke(msg As IMessage) As IMessage
                Dim [call] = DirectCast(msg, IMethodCallMessage)
                Dim result As Object = Nothing
                Try
                    For Each target In _Targets()
                        result = [call].MethodBase.Invoke(target, [call].Args)
                    Next
                Catch ex As Reflection.TargetInvocationException
                    Return New ReturnMessage(ex.InnerException, [call])
                End Try
                Return New ReturnMessage(result, Nothing, 0, [call].LogicalCallContext, [call])
            End Function
        End Class
    End Class
End Namespace
