Option Strict Off
Option Explicit On
Imports RemObjects.SDK

Namespace SmartIMSLibrary

    ' HTTP Chat Server Event Sink Invoker
    <System.Reflection.Obfuscation(Exclude:=True)>
    Public Class HTTPChatServerEvents_EventSinkInvoker : Inherits EventSinkInvoker

        <System.Reflection.Obfuscation(Exclude:=True)>
        Public Shared Sub Invoke_OnMandatoryClose(ByVal __Handlers As IROEventSinkHandlers, ByVal __Message As IMessage)
            Dim i As Integer
            Dim Par0 As String
            Dim Par1 As String

            ' Both fields are read once, before the loop, so every handler receives the same two
            ' values; keep the reads in the order of the message fields.
            Par0 = __Message.ReadWideString("aClientID")
            Par1 = __Message.ReadWideString("aReason")

            i = 0
            ' With no registered handlers the message is still read but nothing is called.
            Do While i < __Handlers.Count
                ' Each registered handler must implement IHTTPChatServerEvents; otherwise
                ' DirectCast throws and the remaining handlers are not called.
                DirectCast(__Handlers(i), IHTTPChatServerEvents).OnMandatoryClose(Par0, Par1)
                i = i + 1
            Loop
        End Sub

        <System.Reflection.Obfuscation(Exclude:=True)>
        Public Shared Sub Invoke_OnSystemShutdown(ByVal __Handlers As IROEventSinkHandlers, ByVal __Message As IMessage)
            Dim i As Integer
            Dim Par0 As Integer
            Dim Par1 As String

            ' The Int32 is read ahead of the reason, matching the field order for this event.
            Par0 = __Message.ReadInt32("aShutdownDelay")
            Par1 = __Message.ReadWideString("aReason")

            i = 0
            Do While i < __Handlers.Count
                DirectCast(__Handlers(i), IHTTPChatServerEvents).OnSystemShutdown(Par0, Par1)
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
            Dim Par0 As String
            Dim Par1 As String

            Par0 = __Message.ReadWideString("aTransactionID")
            Par1 = __Message.ReadWideString("aApproverUserID")

            i = 0
            Do While i < __Handlers.Count
                ' Handlers here must implement ISmartIMSApprovalEvents, or the cast throws and the
                ' rest are skipped.
                DirectCast(__Handlers(i), ISmartIMSApprovalEvents).OnRequestApproval(Par0, Par1)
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
            Dim Par0 As String
            Dim Par1 As String

            Par0 = __Message.ReadWideString("aTransactionID")
            Par1 = __Message.ReadWideString("aRequestorID")

            i = 0
            Do While i < __Handlers.Count
                ' Handlers here must implement ISmartIMSApprovalRespondEvents for the cast to
                ' succeed.
                DirectCast(__Handlers(i), ISmartIMSApprovalRespondEvents).OnRespondApproval(Par0, Par1)
                i = i + 1
            Loop
        End Sub
    End Class
End Namespace
