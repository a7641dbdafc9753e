' Stands in for RemObjects SDK for .NET (namespace RemObjects.SDK): the binary message, the HTTP
' client channel, the remote service component, the proxy base and the service/event-sink
' contracts that the program's generated SmartIMSLibrary code uses. The wire format is this
' stand-in's own (see WireFormat.vb); stubs/ServerSocket speaks the same one.

Namespace RemObjects.SDK

    Public Enum StreamingFormat
        [Default]
    End Enum

    Public Enum ParameterDirection
        [In]
        ReturnValue
    End Enum

    ''' <summary>Raised on the client when the server answers a call with an error.</summary>
    Public Class ServerException
        Inherits Exception
        Public Sub New(aMessage As String)
            MyBase.New(aMessage)
        End Sub
    End Class

    Public Interface IClientChannel
        Sub Dispatch(aMessage As IMessage)
    End Interface

    Public Interface IMessage
        Sub InitializeRequestMessage(aChannel As IClientChannel, aLibraryName As String, aInterfaceName As String, aMessageName As String)
        Sub WriteAnsiString(aName As String, aValue As String)
        Sub WriteUtf8String(aName As String, aValue As String)
        Sub WriteWideString(aName As String, aValue As String)
        Sub WriteInt32(aName As String, aValue As Integer)
        Sub WriteBoolean(aName As String, aValue As Boolean)
        Sub Write(aName As String, aValue As Object, aType As Type, aFormat As StreamingFormat)
        Sub FinalizeMessage()
        Function ReadAnsiString(aName As String) As String
        Function ReadUtf8String(aName As String) As String
        Function ReadWideString(aName As String) As String
        Function ReadInt32(aName As String) As Integer
        Function ReadBoolean(aName As String) As Boolean
        Function ReadDateTime(aName As String) As DateTime
        Function ReadXml(aName As String) As System.Xml.XmlNode
        Function Read(aName As String, aType As Type, aFormat As StreamingFormat) As Object
        Sub Clear()
    End Interface

    Public Class BinSerializer
        Public Property TypeFactory As Object
    End Class

    ''' <summary>
    ''' A request or reply: interface and method name, the named values in order, or an error text.
    ''' ClientID is made once per message object and travels with every request, so the server can
    ''' keep this client's session.
    ''' </summary>
    Public Class BinMessage
        Implements IMessage

        Private ReadOnly fFields As New List(Of KeyValuePair(Of String, Object))

        Public Sub New()
            ClientID = Guid.NewGuid()
            ContentType = "application/octet-stream"
        End Sub

        Public Property ClientID As Guid
        Public Property InterfaceName As String
        Public Property MessageName As String
        ''' <summary>Set on a reply that carries a server error instead of values.</summary>
        Public Property ErrorMessage As String
        Public Property ContentType As String
        ''' <summary>
        ''' UseCompression and the size limits below are only stored. Nothing here compresses the
        ''' body or checks its size, whereas the RemObjects BinMessage compresses when
        ''' UseCompression is set and rejects oversized messages when EnforceMaxMessageSize is set.
        ''' </summary>
        Public Property UseCompression As Boolean
        Public Property EnforceMaxMessageSize As Boolean
        Public Property MaxMessageSize As Integer
        Public Property MaxDecompressedMessageSize As Integer
        Public Property SerializerInstance As BinSerializer

        ''' <summary>A fresh message with the same client ID, so calls on several threads don't share fields.</summary>
        Public Function Clone() As BinMessage
            Dim lResult As New BinMessage()
            lResult.ClientID = ClientID
            lResult.UseCompression = UseCompression
            Return lResult
        End Function

        Public Sub InitializeRequestMessage(aChannel As IClientChannel, aLibraryName As String, aInterfaceName As String, aMessageName As String) Implements IMessage.InitializeRequestMessage
            Clear()
            InterfaceName = aInterfaceName
            MessageName = aMessageName
        End Sub

        ''' <summary>
        ''' The type and format arguments are ignored, and the value is kept as given under its name
        ''' until SaveToBytes encodes it. In RemObjects, the declared type decides how the value is
        ''' serialized.
        ''' </summary>
        Public Sub Write(aName As String, aValue As Object, aType As Type, aFormat As StreamingFormat) Implements IMessage.Write
            fFields.Add(New KeyValuePair(Of String, Object)(aName, aValue))
        End Sub

        Public Sub WriteAnsiString(aName As String, aValue As String) Implements IMessage.WriteAnsiString
            Write(aName, aValue, GetType(String), StreamingFormat.Default)
        End Sub

        Public Sub WriteUtf8String(aName As String, aValue As String) Implements IMessage.WriteUtf8String
            Write(aName, aValue, GetType(String), StreamingFormat.Default)
        End Sub

        Public Sub WriteWideString(aName As String, aValue As String) Implements IMessage.WriteWideString
            Write(aName, aValue, GetType(String), StreamingFormat.Default)
        End Sub

        Public Sub WriteInt32(aName As String, aValue As Integer) Implements IMessage.WriteInt32
            Write(aName, aValue, GetType(Integer), StreamingFormat.Default)
        End Sub

        Public Sub WriteBoolean(aName As String, aValue As Boolean) Implements IMessage.WriteBoolean
            Write(aName, aValue, GetType(Boolean), StreamingFormat.Default)
        End Sub

        Public Sub FinalizeMessage() Implements IMessage.FinalizeMessage
        End Sub

        Public Function Read(aName As String, aType As Type, aFormat As StreamingFormat) As Object Implements IMessage.Read
            For Each lField As KeyValuePair(Of String, Object) In fFields
                If String.Equals(lField.Key, aName, StringComparison.OrdinalIgnoreCase) Then Return WireFormat.ConvertTo(lField.Value, aType)
            Next
            Throw New InvalidOperationException("The message " & MessageName & " holds no value named " & aName)
        End Function

        Public Function ReadAnsiString(aName As String) As String Implements IMessage.ReadAnsiString
            Return DirectCast(Read(aName, GetType(String), StreamingFormat.Default), String)
        End Function

        Public Function ReadUtf8String(aName As String) As String Implements IMessage.ReadUtf8String
            Return ReadAnsiString(aName)
        End Function

        Public Function ReadWideString(aName As String) As String Implements IMessage.ReadWideString
            Return ReadAnsiString(aName)
        End Function

        Public Function ReadInt32(aName As String) As Integer Implements IMessage.ReadInt32
            Dim lValue As Object = Read(aName, GetType(Integer), StreamingFormat.Default)
            If lValue Is Nothing Then Return 0
            Return DirectCast(lValue, Integer)
        End Function

        Public Function ReadBoolean(aName As String) As Boolean Implements IMessage.ReadBoolean
            Dim lValue As Object = Read(aName, GetType(Boolean), StreamingFormat.Default)
            If lValue Is Nothing Then Return False
            Return DirectCast(lValue, Boolean)
        End Function

        Public Function ReadDateTime(aName As String) As DateTime Implements IMessage.ReadDateTime
            Dim lValue As Object = Read(aName, GetType(DateTime), StreamingFormat.Default)
            If lValue Is Nothing Then Return DateTime.MinValue
            Return DirectCast(lValue, DateTime)
        End Function

        Public Function ReadXml(aName As String) As System.Xml.XmlNode Implements IMessage.ReadXml
            Dim lText As String = ReadAnsiString(aName)
            If String.IsNullOrEmpty(lText) Then Return Nothing
            Dim lDocument As New System.Xml.XmlDocument()
            lDocument.LoadXml(lText)
            Return lDocument.DocumentElement
        End Function

        Public Sub Clear() Implements IMessage.Clear
            fFields.Clear()
            ErrorMessage = Nothing
        End Sub

        ''' <summary>The message as it goes on the wire.</summary>
        Public Function SaveToBytes() As Byte()
            Using lStream As New MemoryStream()
                Using lWriter As New BinaryWriter(lStream, Encoding.UTF8)
                    lWriter.Write(WireFormat.Version)
                    lWriter.Write(ClientID.ToByteArray())
                    lWriter.Write(If(InterfaceName, String.Empty))
                    lWriter.Write(If(MessageName, String.Empty))
                    lWriter.Write(ErrorMessage IsNot Nothing)
                    If ErrorMessage IsNot Nothing Then lWriter.Write(ErrorMessage)
                    lWriter.Write(fFields.Count)
                    For Each lField As KeyValuePair(Of String, Object) In fFields
                        lWriter.Write(lField.Key)
                        WireFormat.WriteValue(lWriter, lField.Value)
                    Next
                End Using
                Return lStream.ToArray()
            End Using
        End Function

        ''' <summary>Replaces this message's content with the one read from the wire.</summary>
        Public Sub LoadFromBytes(aData As Byte())
            Clear()
            Using lReader As New BinaryReader(New MemoryStream(aData), Encoding.UTF8)
                If lReader.ReadByte() <> WireFormat.Version Then Throw New InvalidDataException("Unknown message format")
                ClientID = New Guid(lReader.ReadBytes(16))
                InterfaceName = lReader.ReadString()
                MessageName = lReader.ReadString()
                If lReader.ReadBoolean() Then ErrorMessage = lReader.ReadString()
                Dim lCount As Integer = lReader.ReadInt32()
                For i As Integer = 1 To lCount
                    Dim lName As String = lReader.ReadString()
                    fFields.Add(New KeyValuePair(Of String, Object)(lName, WireFormat.ReadValue(lReader)))
                Next
            End Using
        End Sub
    End Class

    ''' <summary>Sends a message as the body of an HTTP POST to TargetUrl and loads the reply into it.</summary>
    Public Class IpHttpClientChannel
        Implements IClientChannel

        Public Sub New()
            Timeout = 120
        End Sub

        Public Property TargetUrl As String
        ''' <summary>Seconds; zero or less waits without limit.</summary>
        Public Property Timeout As Integer
        Public Property UseConnectionPooling As Boolean
        ''' <summary>
        ''' Dispatch never sends UserName or Password and adds no credentials to the request, unlike
        ''' the RemObjects HTTP channel, which uses them for HTTP authentication.
        ''' </summary>
        Public Property UserName As String
        Public Property Password As String

        Public Sub Dispatch(aMessage As IMessage) Implements IClientChannel.Dispatch
            Dim lMessage As BinMessage = DirectCast(aMessage, BinMessage)
            Dim lBody As Byte() = lMessage.SaveToBytes()
            Dim lRequest As HttpWebRequest = DirectCast(WebRequest.Create(TargetUrl), HttpWebRequest)
            lRequest.Method = "POST"
            lRequest.ContentType = If(lMessage.ContentType, "application/octet-stream")
            lRequest.KeepAlive = UseConnectionPooling
            If Timeout > 0 Then
                lRequest.Timeout = Timeout * 1000
                lRequest.ReadWriteTimeout = Timeout * 1000
            End If
            lRequest.ContentLength = lBody.Length
            Try
                Using lRequestStream As Stream = lRequest.GetRequestStream()
                    lRequestStream.Write(lBody, 0, lBody.Length)
                End Using
                Using lResponse As WebResponse = lRequest.GetResponse()
                    Using lResponseStream As Stream = lResponse.GetResponseStream()
                        Using lBuffer As New MemoryStream()
                            lResponseStream.CopyTo(lBuffer)
                            lMessage.LoadFromBytes(lBuffer.ToArray())
                        End Using
                    End Using
                End Using
            Catch ex As WebException When ex.Status = WebExceptionStatus.ConnectFailure
                ' The program looks for the Windows wording of a refused connection to reset its links.
                Throw New WebException("No connection could be made because the target machine actively refused it (" & TargetUrl & "): " & ex.Message, ex, ex.Status, ex.Response)
            End Try
            If lMessage.ErrorMessage IsNot Nothing Then Throw New ServerException(lMessage.ErrorMessage)
        End Sub
    End Class

    Public Interface IRemoteService
        Property Channel As IClientChannel
        Property Message As IMessage
        Property ServiceName As String
    End Interface

    Public Class RemoteService
        Inherits Component
        Implements IRemoteService

        Public Sub New()
        End Sub

        Public Sub New(aContainer As IContainer)
            aContainer.Add(Me)
        End Sub

        Public Property Channel As IClientChannel Implements IRemoteService.Channel
        Public Property Message As IMessage Implements IRemoteService.Message
        Public Property ServiceName As String Implements IRemoteService.ServiceName
    End Class

    ''' <summary>Base of the generated proxies: holds the message and channel and names the interface.</summary>
    Public MustInherit Class Proxy
        Private ReadOnly fMessage As IMessage
        Private ReadOnly fClientChannel As IClientChannel
        Private ReadOnly fOverrideInterfaceName As String

        Public Sub New(aMessage As IMessage, aClientChannel As IClientChannel)
            Me.New(aMessage, aClientChannel, Nothing)
        End Sub

        Public Sub New(aMessage As IMessage, aClientChannel As IClientChannel, aOverrideInterfaceName As String)
            fMessage = aMessage
            fClientChannel = aClientChannel
            fOverrideInterfaceName = aOverrideInterfaceName
        End Sub

        Public Sub New(aRemoteService As IRemoteService)
            Me.New(aRemoteService.Message, aRemoteService.Channel, Nothing)
        End Sub

        Public Sub New(aRemoteService As IRemoteService, aOverrideInterfaceName As String)
            Me.New(aRemoteService.Message, aRemoteService.Channel, aOverrideInterfaceName)
        End Sub

        Protected Overridable Function __GetInterfaceName() As String
            Return String.Empty
        End Function

        Protected Function __GetActiveInterfaceName() As String
            If String.IsNullOrEmpty(fOverrideInterfaceName) Then Return __GetInterfaceName()
            Return fOverrideInterfaceName
        End Function

        Protected Function __GetMessage() As IMessage
            Dim lBinMessage As BinMessage = TryCast(fMessage, BinMessage)
            If lBinMessage IsNot Nothing Then Return lBinMessage.Clone()
            Return fMessage
        End Function

        Protected ReadOnly Property __ClientChannel As IClientChannel
            Get
                Return fClientChannel
            End Get
        End Property
    End Class

    Public Interface IROService
    End Interface

    Public Interface IROService_Async
    End Interface

    Public Interface IROEventSink
    End Interface

    <AttributeUsage(AttributeTargets.Interface)>
    Public Class EventSinkAttribute
        Inherits Attribute
        Public Property Name As String
        Public Property InvokerClass As Type
    End Class

    Public MustInherit Class EventSinkInvoker
    End Class

    Public Interface IROEventSinkHandlers
        ReadOnly Property Count As Integer
        Default ReadOnly Property Item(aIndex As Integer) As Object
    End Interface

End Namespace
