' Builds client-side asynchronous proxies for three remote services exposed through the RemObjects
' SDK: a general service, a multi-database login service and a chat service. Each class offers the
' same four Create overloads, which differ only in how the connection is described: a message plus
' client channel, an existing remote service, a Uri, or a URL string. Every call constructs a new
' proxy, and the classes keep no fields, so callers own each returned instance and no ordering
' between calls is needed.
Option Strict Off
Option Explicit On


Namespace SmartIMSLibrary
    
    ''' <summary>
    ''' Factory for the general service's asynchronous interface; callers receive the interface
    ''' type, not the concrete proxy class.
    ''' </summary>
    Public Class CoSmartIMSServiceAsync
        
        Public Shared Function Create(ByVal message As RemObjects.SDK.IMessage, ByVal clientChannel As RemObjects.SDK.IClientChannel) As SmartIMSSubCompClientSocket.SmartIMSLibrary.ISmartIMSService_Async
            ' Assigning to the function name sets the return value, which is handed back when End
            ' Function is reached.
            Create = new SmartIMSService_AsyncProxy(message, clientChannel)
        End Function
        
        ''' <summary>
        ''' Builds the proxy from an IRemoteService the caller has already configured.
        ''' </summary>
        Public Shared Function Create(ByVal remoteService As RemObjects.SDK.IRemoteService) As SmartIMSSubCompClientSocket.SmartIMSLibrary.ISmartIMSService_Async
            Create = new SmartIMSService_AsyncProxy(remoteService)
        End Function
        
        Public Shared Function Create(ByVal uri As System.Uri) As SmartIMSSubCompClientSocket.SmartIMSLibrary.ISmartIMSService_Async
            Create = new SmartIMSService_AsyncProxy(uri)
        End Function
        
        ''' <summary>
        ''' The string overload takes the address as text, while the overload above takes an already
        ''' parsed Uri.
        ''' </summary>
        Public Shared Function Create(ByVal url As String) As SmartIMSSubCompClientSocket.SmartIMSLibrary.ISmartIMSService_Async
            Create = new SmartIMSService_AsyncProxy(url)
        End Function
    End Class
    
    ''' <summary>
    ''' Same four-overload pattern, returning the multi-database login service's asynchronous
    ''' interface.
    ''' </summary>
    Public Class CoSmartMultiDBLoginServiceAsync
        
        Public Shared Function Create(ByVal message As RemObjects.SDK.IMessage, ByVal clientChannel As RemObjects.SDK.IClientChannel) As SmartIMSSubCompClientSocket.SmartIMSLibrary.ISmartMultiDBLoginService_Async
            Create = new SmartMultiDBLoginService_AsyncProxy(message, clientChannel)
        End Function
        
        Public Shared Function Create(ByVal remoteService As RemObjects.SDK.IRemoteService) As SmartIMSSubCompClientSocket.SmartIMSLibrary.ISmartMultiDBLoginService_Async
            Create = new SmartMultiDBLoginService_AsyncProxy(remoteService)
        End Function
        
        Public Shared Function Create(ByVal uri As System.Uri) As SmartIMSSubCompClientSocket.SmartIMSLibrary.ISmartMultiDBLoginService_Async
            Create = new SmartMultiDBLoginService_AsyncProxy(uri)
        End Function
        
        Public Shared Function Create(ByVal url As String) As SmartIMSSubCompClientSocket.SmartIMSLibrary.ISmartMultiDBLoginService_Async
            Create = new SmartMultiDBLoginService_AsyncProxy(url)
        End Function
    End Class
    
    ''' <summary>
    ''' Same pattern again, returning the chat service's asynchronous interface.
    ''' </summary>
    Public Class CoSmartIMSChatServiceAsync
        
        Public Shared Function Create(ByVal message As RemObjects.SDK.IMessage, ByVal clientChannel As RemObjects.SDK.IClientChannel) As SmartIMSSubCompClientSocket.SmartIMSLibrary.ISmartIMSChatService_Async
            Create = new SmartIMSChatService_AsyncProxy(message, clientChannel)
        End Function
        
        Public Shared Function Create(ByVal remoteService As RemObjects.SDK.IRemoteService) As SmartIMSSubCompClientSocket.SmartIMSLibrary.ISmartIMSChatService_Async
            Create = new SmartIMSChatService_AsyncProxy(remoteService)
        End Function
        
        Public Shared Function Create(ByVal uri As System.Uri) As SmartIMSSubCompClientSocket.SmartIMSLibrary.ISmartIMSChatService_Async
            Create = new SmartIMSChatService_AsyncProxy(uri)
        End Function
        
        Public Shared Function Create(ByVal url As String) As SmartIMSSubCompClientSocket.SmartIMSLibrary.ISmartIMSChatService_Async
            Create = new SmartIMSChatService_AsyncProxy(url)
        End Function
    End Class
    
End Namespace
