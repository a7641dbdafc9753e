' Turns incoming server event messages into calls on locally registered event handlers. Each class
' inherits EventSinkInvoker and exposes a shared Invoke_ method per event. Each such method reads
' the event's named parameters from the IMessage once, then walks the handler list in index order
' and calls the matching interface method on each handler with the same values. No state is kept
' between calls, and the classes differ only in the event interface they cast to and the
' parameters they read.
Option Strict Off
Option Explicit On
Imports RemObjects.SDK

Namespace SmartIMSLibrary

    ' HTTP Chat Server Event Sink Invoker
    <System.Reflection.Obfuscation(Exclude:=True)>
    Public Class HTTPChatServerEvents_EventSinkInvoker : Inherits EventSinkInvoker

        ''' <summary>
        ''' Both strings are read before dispatching, so every handler gets identical values; with
        ''' zero handlers the message is still read and nothing is called.
        ''' </summary>
        <System.Reflection.Obfuscation(Exclude:=True)>
        Public Shared Sub Invoke_OnMandatoryClose(ByVal __Handlers As IROEventSinkHandlers, ByVal __Message As IMessage)
            Dim i As Integer
            Dim aClientID As String
            Dim aReason As String

            aClientID = __Message.ReadWideString("aClientID")
            aReason = __Message.ReadWideString("aReason")

            i = 0
            Do While i < __Handlers.Count
                ' DirectCast throws InvalidCastException if a registered handler does not
                ' implement IHTTPChatServerEvents, which stops delivery to the remaining handlers.
                DirectCast(__Handlers(i), IHTTPChatServerEvents).OnMandatoryClose(aClientID, aReason)
                i = i + 1
            Loop
        End Sub

        <System.Reflection.Obfuscation(Exclude:=True)>
        Public Shared Sub Invoke_OnSystemShutdown(ByVal __Handlers As IROEventSinkHandlers, ByVal __Message As IMessage)
            Dim i As Integer
            Dim aShutdownDelay As Integer
            Dim aReason As String

            ' The delay is read as a 32-bit integer and passed to handlers unchanged; no unit is
            ' applied here.
            aShutdownDelay = __Message.ReadInt32("aShutdownDelay")
            aReason = __Message.ReadWideString("aReason")

            i = 0
            Do While i < __Handlers.Count
                DirectCast(__Handlers(i), IHTTPChatServerEvents).OnSystemShutdown(aShutdownDelay, aReason)
                i = i + 1
            Loop
        End Sub

    End Class


    ' Reqest Approval Event Invoker
    <System.Reflection.Obfuscation(Exclude:=True)>
    Public Class SmartIMSApprovalEvents_EventSinkInvoker : Inherits EventSinkInvoker

        <System.Reflection.Obfuscation(Exclude:=True)>
        Public Shared Sub Invoke_OnRequestApproval(ByVal __Handlers As IROEventSinkHandlers, ByVal __Message As IMessage)
            Dim i As Integer
            Dim aTransactionID As String
            Dim aApproverUserID As String

            aTransactionID = __Message.ReadWideString("aTransactionID")
            aApproverUserID = __Message.ReadWideString("aApproverUserID")

            i = 0
            Do While i < __Handlers.Count
                ' Handlers run synchronously one after another, so a slow or throwing handler
                ' delays or blocks those after it.
                DirectCast(__Handlers(i), ISmartIMSApprovalEvents).OnRequestApproval(aTransactionID, aApproverUserID)
                i = i + 1
            Loop
        End Sub
    End Class

    ' Request Approval Respond Event Invoker
    <System.Reflection.Obfuscation(Exclude:=True)>
    Public Class SmartIMSApprovalRespondEvents_EventSinkInvoker : Inherits EventSinkInvoker

        <System.Reflection.Obfuscation(Exclude:=True)>
        Public Shared Sub Invoke_OnRespondApproval(ByVal __Handlers As IROEventSinkHandlers, ByVal __Message As IMessage)
            Dim i As Integer
            Dim aTransactionID As String
            Dim aRequestorID As String

            aTransactionID = __Message.ReadWideString("aTransactionID")
            aRequestorID = __Message.ReadWideString("aRequestorID")

            i = 0
            Do While i < __Handlers.Count
                ' As in the other invokers, a handler without ISmartIMSApprovalRespondEvents
                ' raises InvalidCastException here.
                DirectCast(__Handlers(i), ISmartIMSApprovalRespondEvents).OnRespondApproval(aTransactionID, aRequestorID)
                i = i + 1
            Loop
        End Sub
    End Class
End Namespace
