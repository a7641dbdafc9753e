' The parts of the generated SmartIMSLibrary code that the sources lack: the service factories,
' the SmartMultiDBLoginService proxy, the complex types TFileInfo, TUserInfo and
' TDynamodLicenseInfo, and the HTTPChatEvents event-sink invoker.

Namespace SmartIMSLibrary

    ''' <summary>
    ''' Each call builds a new proxy on the message and channel passed in, so a caller that wants
    ''' one shared proxy must keep the object this returns.
    ''' </summary>
    Public Class CoSmartIMSService
        Public Shared Function Create(ByVal aMessage As RemObjects.SDK.IMessage, ByVal aClientChannel As RemObjects.SDK.IClientChannel) As ISmartIMSService
            Return New SmartIMSService_Proxy(aMessage, aClientChannel)
        End Function
    End Class

    ''' <summary>
    ''' Same as CoSmartIMSService.Create, but for the multi-database login interface; every call
    ''' returns a fresh proxy.
    ''' </summary>
    Public Class CoSmartMultiDBLoginService
        Public Shared Function Create(ByVal aMessage As RemObjects.SDK.IMessage, ByVal aClientChannel As RemObjects.SDK.IClientChannel) As ISmartMultiDBLoginService
            Return New SmartMultiDBLoginService_Proxy(aMessage, aClientChannel)
        End Function
    End Class

    ''' <summary>
    ''' Client proxy for the "SmartMultiDBLoginService" interface, written like SmartIMSService_Proxy:
    ''' one round trip per call, the reply read back from the same message.
    ''' </summary>
    Public Class SmartMultiDBLoginService_Proxy
        Inherits RemObjects.DataAbstract.Server.MultiDbLoginServiceV5_Proxy
        Implements ISmartMultiDBLoginService

        ''' <summary>
        ''' Hands both objects to the base proxy; the methods below get them back through
        ''' __GetMessage and __ClientChannel rather than keeping copies of their own.
        ''' </summary>
        Public Sub New(ByVal aMessage As RemObjects.SDK.IMessage, ByVal aClientChannel As RemObjects.SDK.IClientChannel)
            MyBase.New(aMessage, aClientChannel)
        End Sub

        ''' <summary>
        ''' Gives this proxy the interface name SmartMultiDBLoginService instead of the base proxy's
        ''' name; each request below takes its interface from __GetActiveInterfaceName.
        ''' </summary>
        Protected Overrides Function __GetInterfaceName() As String
            Return "SmartMultiDBLoginService"
        End Function

        ''' <summary>aUserInfo is only an out value: it is overwritten from the reply.</summary>
        Public Overridable Function Login(ByVal aUserID As String, ByVal aPassword As String, ByVal aConnectionName As String, ByRef aUserInfo As RemObjects.DataAbstract.Server.UserInfo) As Boolean Implements ISmartMultiDBLoginService.Login
            ' Every call follows the same fixed order: initialise the request, write the
            ' parameters, finalise, dispatch, read the reply from the same message, then clear it.
            ' The parameter and reply names ("aUserID", "Result", "aUserInfo" and so on) must
            ' match the server's exactly, because values are looked up by name.
            Dim __LocalMessage As RemObjects.SDK.IMessage = __GetMessage()
            __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "Login")
            __LocalMessage.WriteWideString("aUserID", aUserID)
            __LocalMessage.WriteWideString("aPassword", aPassword)
            __LocalMessage.WriteWideString("aConnectionName", aConnectionName)
            __LocalMessage.FinalizeMessage()
            ' Dispatch sends the request and returns only when the reply has been loaded into
            ' __LocalMessage, so the reads below see the server's answer rather than the request.
            __ClientChannel.Dispatch(__LocalMessage)
            Dim __Result As Boolean = __LocalMessage.ReadBoolean("Result")
            ' The reply's aUserInfo value replaces whatever the caller passed in; its value going
            ' in is never written to the request.
            aUserInfo = DirectCast(__LocalMessage.Read("aUserInfo", GetType(RemObjects.DataAbstract.Server.UserInfo), RemObjects.SDK.StreamingFormat.Default), RemObjects.DataAbstract.Server.UserInfo)
            ' Clear runs only after every reply value has been read, because reading after it
            ' would find the message empty.
            __LocalMessage.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Logout sends no parameters and reads nothing back, but Dispatch still waits for the
        ''' server's reply before the message is cleared.
        ''' </summary>
        Public Overridable Sub Logout() Implements ISmartMultiDBLoginService.Logout
            Dim __LocalMessage As RemObjects.SDK.IMessage = __GetMessage()
            __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "Logout")
            __LocalMessage.FinalizeMessage()
            __ClientChannel.Dispatch(__LocalMessage)
            __LocalMessage.Clear()
        End Sub

        Public Overridable Function GetConnectionNames() As String() Implements ISmartMultiDBLoginService.GetConnectionNames
            Dim __LocalMessage As RemObjects.SDK.IMessage = __GetMessage()
            __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "GetConnectionNames")
            __LocalMessage.FinalizeMessage()
            __ClientChannel.Dispatch(__LocalMessage)
            ' The reply holds the list as one streamed value that is cast to a String array; the
            ' order of names is the order the server wrote them in.
            Dim __Result As String() = DirectCast(__LocalMessage.Read("Result", GetType(String()), RemObjects.SDK.StreamingFormat.Default), String())
            __LocalMessage.Clear()
            Return __Result
        End Function

        Public Overridable Function GetDefaultConnectionName() As String Implements ISmartMultiDBLoginService.GetDefaultConnectionName
            Dim __LocalMessage As RemObjects.SDK.IMessage = __GetMessage()
            __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "GetDefaultConnectionName")
            __LocalMessage.FinalizeMessage()
            __ClientChannel.Dispatch(__LocalMessage)
            ' The default name comes back as a plain wide string under "Result", so it needs no
            ' cast, unlike the array in GetConnectionNames.
            Dim __Result As String = __LocalMessage.ReadWideString("Result")
            __LocalMessage.Clear()
            Return __Result
        End Function

        Public Overridable Function GetConnectionString(ByVal aConnectionName As String) As String Implements ISmartMultiDBLoginService.GetConnectionString
            Dim __LocalMessage As RemObjects.SDK.IMessage = __GetMessage()
            __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "GetConnectionString")
            ' Only the connection name goes out; the server works out the connection string and
            ' returns it under "Result".
            __LocalMessage.WriteWideString("aConnectionName", aConnectionName)
            __LocalMessage.FinalizeMessage()
            __ClientChannel.Dispatch(__LocalMessage)
            Dim __Result As String = __LocalMessage.ReadWideString("Result")
            __LocalMessage.Clear()
            Return __Result
        End Function
    End Class

    ''' <summary>A file in the server's shared folder, as GetFileList returns it.</summary>
    Public Class TFileInfo
        Public Property FileName As String
        Public Property Size As Integer
        Public Property TypeName As String
    End Class

    Public Class TUserInfo
    End Class

    Public Class TDynamodLicenseInfo
    End Class

    ' HTTP Chat Event Sink Invoker
    <System.Reflection.Obfuscation(Exclude:=True)>
    Public Class HTTPChatEvents_EventSinkInvoker : Inherits RemObjects.SDK.EventSinkInvoker

        ''' <summary>
        ''' Reads the event's argument from the message once and passes that same TUserInfo object
        ''' to every registered handler, in list order.
        ''' </summary>
        <System.Reflection.Obfuscation(Exclude:=True)>
        Public Shared Sub Invoke_OnLogin(ByVal __Handlers As RemObjects.SDK.IROEventSinkHandlers, ByVal __Message As RemObjects.SDK.IMessage)
            ' The name "aUserInfo" must match the name the server used when it wrote the event.
            Dim aUserInfo As TUserInfo = DirectCast(__Message.Read("aUserInfo", GetType(TUserInfo), RemObjects.SDK.StreamingFormat.Default), TUserInfo)
            Dim i As Integer = 0
            ' Handlers are visited by index from 0 to Count - 1; each must implement
            ' IHTTPChatEvents, or the DirectCast throws and the handlers after it are not called.
            Do While i < __Handlers.Count
                DirectCast(__Handlers(i), IHTTPChatEvents).OnLogin(aUserInfo)
                i = i + 1
            Loop
        End Sub

        <System.Reflection.Obfuscation(Exclude:=True)>
        Public Shared Sub Invoke_OnLogout(ByVal __Handlers As RemObjects.SDK.IROEventSinkHandlers, ByVal __Message As RemObjects.SDK.IMessage)
            ' OnLogout carries only the user's ID as a wide string, not a whole TUserInfo.
            Dim aUserID As String = __Message.ReadWideString("aUserID")
            Dim i As Integer = 0
            Do While i < __Handlers.Count
                DirectCast(__Handlers(i), IHTTPChatEvents).OnLogout(aUserID)
                i = i + 1
            Loop
        End Sub

        <System.Reflection.Obfuscation(Exclude:=True)>
        Public Shared Sub Invoke_OnSendMessage(ByVal __Handlers As RemObjects.SDK.IROEventSinkHandlers, ByVal __Message As RemObjects.SDK.IMessage)
            ' The three values are read by name before any handler runs, so every handler in the
            ' loop receives identical sender, text and private flag.
            Dim aSenderUserID As String = __Message.ReadWideString("aSenderUserID")
            Dim aMessage As String = __Message.ReadWideString("aMessage")
            Dim aIsPrivateMessage As Boolean = __Message.ReadBoolean("aIsPrivateMessage")
            Dim i As Integer = 0
            Do While i < __Handlers.Count
                DirectCast(__Handlers(i), IHTTPChatEvents).OnSendMessage(aSenderUserID, aMessage, aIsPrivateMessage)
                i = i + 1
            Loop
        End Sub

    End Class

End Namespace
