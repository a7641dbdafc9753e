' Client-side asynchronous proxy for the remote SmartIMSService interface, built on the RemObjects
' SDK and Data Abstract. Each remote operation is split into a Begin method that sends a request
' and an End method that reads the reply. Every Begin method takes a message from the base class
' and initializes it with the client channel, a fixed library name, the active interface name and
' the operation name. It then writes its arguments by name in a fixed order, finalizes the message
' and passes it to the channel's AsyncDispatch with the caller's callback and user data. The
' matching End method casts the IAsyncResult back to a client async result, reads the reply field
' named "Result", clears the message and returns the value; BackupDatabase also reads two output
' fields. Each End method expects the IAsyncResult from its own Begin call, because it reads
' whatever reply that result carries as the type it expects.
Imports RemObjects.SDK
Imports System.Xml

Namespace SmartIMSLibrary

    ''' <summary>
    ''' Adds the service's operations on top of the Data Abstract async proxy it inherits from. The
    ''' members it uses but does not define, namely __GetMessage, __ClientChannel and
    ''' __GetActiveInterfaceName, are inherited. Every Begin/End pair implements one member of
    ''' ISmartIMSService_Async.
    ''' </summary>
    Public Class SmartIMSService_AsyncProxy
        Inherits RemObjects.DataAbstract.Server.DataAbstractService_AsyncProxy
        Implements ISmartIMSService_Async

        ''' <summary>
        ''' Hands the message and client channel straight to the base constructor. This class keeps
        ''' no state of its own, so the Begin methods later reach both only through the inherited
        ''' __GetMessage and __ClientChannel.
        ''' </summary>
        Public Sub New(ByVal aMessage As RemObjects.SDK.IMessage, ByVal aClientChannel As RemObjects.SDK.IClientChannel)
            MyBase.New(aMessage, aClientChannel)
        End Sub

        ''' <summary>
        ''' Same as the two-argument form, but also forwards aOverrideInterfaceName to the base
        ''' class. Requests are addressed with __GetActiveInterfaceName, and the base class decides
        ''' how this override and __GetInterfaceName feed that value.
        ''' </summary>
        Public Sub New(ByVal aMessage As RemObjects.SDK.IMessage, ByVal aClientChannel As RemObjects.SDK.IClientChannel, ByVal aOverrideInterfaceName As String)
            MyBase.New(aMessage, aClientChannel, aOverrideInterfaceName)
        End Sub

        ''' <summary>
        ''' Builds the proxy from an existing remote service object instead of a separate message
        ''' and channel. The base constructor is responsible for whatever __GetMessage and
        ''' __ClientChannel return afterwards.
        ''' </summary>
        Public Sub New(ByVal aRemoteService As RemObjects.SDK.IRemoteService)
            MyBase.New(aRemoteService)
        End Sub

        ''' <summary>
        ''' Remote-service variant that also forwards an override interface name to the base
        ''' constructor, combining the options of the two constructors above.
        ''' </summary>
        Public Sub New(ByVal aRemoteService As RemObjects.SDK.IRemoteService, ByVal aOverrideInterfaceName As String)
            MyBase.New(aRemoteService, aOverrideInterfaceName)
        End Sub

        ''' <summary>
        ''' Supplies the default interface name "SmartIMSService" to the base class. Requests are
        ''' stamped with __GetActiveInterfaceName rather than with this value directly, so the base
        ''' class can replace it with an override name from the constructors.
        ''' </summary>
        Protected Overrides Function __GetInterfaceName() As String
            Return "SmartIMSService"
        End Function

        ''' <summary>
        ''' Starts CustomSQLGetData by sending the SQL text, a schema flag and a record limit, and
        ''' returns at once with the channel's IAsyncResult. The Binary reply is read by
        ''' EndCustomSQLGetData. Nothing here validates aSQLText or aMaxRecords before they are
        ''' written.
        ''' </summary>
        Public Overridable Function BeginCustomSQLGetData(ByVal aSQLText As String, ByVal aIncludeSchema As Boolean, ByVal aMaxRecords As Integer, _
            ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCustomSQLGetData
            ' Takes the message this request is built in from the base class; every Begin method
            ' in this class starts the same way.
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            ' Stamps the request with four values: the channel (cast to IChannel, the type
            ' InitializeRequestMessage takes), the fixed library name, the active interface name
            ' and the literal operation name. The literal names the remote operation, independent
            ' of what this .NET method is called.
            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CustomSQLGetData")
            ' Arguments are written by name and in declaration order. SQL text goes as UTF-8 here
            ' and in every other request that carries it, while file names and connection strings
            ' elsewhere go as ANSI strings, so the encoding of each field is part of the request
            ' layout.
            __Message.WriteUtf8String("aSQLText", aSQLText)
            ' The Boolean and the 32-bit limit follow the text. Reordering these writes, renaming
            ' a field or changing WriteInt32 to another width alters what the server receives.
            __Message.WriteBoolean("aIncludeSchema", aIncludeSchema)
            __Message.WriteInt32("aMaxRecords", aMaxRecords)
            ' Closes the request. Every Begin method calls it after its last Write and before
            ' AsyncDispatch, so arguments added later must be written above this line.
            __Message.FinalizeMessage()

            ' Sends the request without waiting for the reply. __Callback and __UserData pass
            ' straight through, and the IAsyncResult returned here is the handle
            ' EndCustomSQLGetData needs for this call.
            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Finishes CustomSQLGetData and returns the Binary the server sent as "Result". An
        ''' IAsyncResult that is not a RemObjects client async result fails the cast below with
        ''' InvalidCastException. Passing Nothing fails with NullReferenceException when .Message is
        ''' read.
        ''' </summary>
        Public Overridable Function EndCustomSQLGetData(ByVal __AsyncResult As System.IAsyncResult) As RemObjects.SDK.Types.Binary Implements ISmartIMSService_Async.EndCustomSQLGetData
            ' The reply travels in the client async result that AsyncDispatch returned. The cast
            ' exposes its Message, from which the reply fields are then read.
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            ' Complex types go through the general Read, which takes an explicit type and the
            ' default streaming format and returns an Object; CType then narrows it to Binary. No
            ' fallback value is supplied if the field is absent.
            Dim __Result As RemObjects.SDK.Types.Binary = CType(__Message.Read("Result", GetType(RemObjects.SDK.Types.Binary), RemObjects.SDK.StreamingFormat.Default),RemObjects.SDK.Types.Binary)

            ' The message is cleared only after the result has been read. Clearing first would
            ' discard the reply before Read could see it, and every End method keeps this
            ' read-then-clear order.
            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts CompressDataToFile with SQL text, a target file name and a connection string. The
        ''' result, read by EndCompressDataToFile, is a single Boolean.
        ''' </summary>
        Public Overridable Function BeginCompressDataToFile(ByVal aSQLText As String, ByVal aFileName As String, ByVal aConnectionString As String, _
            ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCompressDataToFile
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CompressDataToFile")
            ' aSQLText is UTF-8, but aFileName and aConnectionString are ANSI strings. The three
            ' string arguments are therefore not interchangeable in the request layout, even
            ' though all are String in .NET.
            __Message.WriteUtf8String("aSQLText", aSQLText)
            __Message.WriteAnsiString("aFileName", aFileName)
            __Message.WriteAnsiString("aConnectionString", aConnectionString)
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Returns the Boolean reply of CompressDataToFile and then clears the message. Primitive
        ''' results use typed readers such as ReadBoolean rather than the general Read used for
        ''' Binary and arrays.
        ''' </summary>
        Public Overridable Function EndCompressDataToFile(ByVal __AsyncResult As System.IAsyncResult) As Boolean Implements ISmartIMSService_Async.EndCompressDataToFile
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As Boolean = __Message.ReadBoolean("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts CompressDataToRecord. It is like CompressDataToFile but adds aFileSource, so the
        ''' four strings go in this order: SQL text, file name, file source, connection string.
        ''' </summary>
        Public Overridable Function BeginCompressDataToRecord(ByVal aSQLText As String, ByVal aFileName As String, ByVal aFileSource As String, ByVal aConnectionString As String, _
            ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCompressDataToRecord
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CompressDataToRecord")
            __Message.WriteUtf8String("aSQLText", aSQLText)
            __Message.WriteAnsiString("aFileName", aFileName)
            ' aFileSource uses the same ANSI encoding as the file name and connection string
            ' around it; only the SQL text differs.
            __Message.WriteAnsiString("aFileSource", aFileSource)
            __Message.WriteAnsiString("aConnectionString", aConnectionString)
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Reads the Boolean "Result" of CompressDataToRecord. The reply shape matches
        ''' EndCompressDataToFile, but each End method must still be paired with its own Begin call.
        ''' </summary>
        Public Overridable Function EndCompressDataToRecord(ByVal __AsyncResult As System.IAsyncResult) As Boolean Implements ISmartIMSService_Async.EndCompressDataToRecord
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As Boolean = __Message.ReadBoolean("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts CustomSQLExecuteCommand with only the UTF-8 SQL text. Unlike CustomSQLGetData, it
        ''' sends no schema flag and no record limit.
        ''' </summary>
        Public Overridable Function BeginCustomSQLExecuteCommand(ByVal aSQLText As String, ByVal __Callback As System.AsyncCallback, _
            ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCustomSQLExecuteCommand
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CustomSQLExecuteCommand")
            __Message.WriteUtf8String("aSQLText", aSQLText)
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Returns the 32-bit integer the server sent for CustomSQLExecuteCommand. The proxy gives
        ''' that number no meaning of its own and passes it back unchanged.
        ''' </summary>
        Public Overridable Function EndCustomSQLExecuteCommand(ByVal __AsyncResult As System.IAsyncResult) As Integer Implements ISmartIMSService_Async.EndCustomSQLExecuteCommand
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As Integer = __Message.ReadInt32("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts GetFileList. No arguments are written, so the finalized request carries only the
        ''' library, interface and operation names.
        ''' </summary>
        Public Overridable Function BeginGetFileList(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginGetFileList
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "GetFileList")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Reads the GetFileList reply as a TFileInfo array through the general Read. Read needs
        ''' the array type GetType(TFileInfo()) rather than the element type, and CType then turns
        ''' the Object into the typed array.
        ''' </summary>
        Public Overridable Function EndGetFileList(ByVal __AsyncResult As System.IAsyncResult) As TFileInfo() Implements ISmartIMSService_Async.EndGetFileList
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As TFileInfo() = CType(__Message.Read("Result", GetType(TFileInfo()), RemObjects.SDK.StreamingFormat.Default),TFileInfo())

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts DownloadFilePart with an ANSI file name and two 32-bit integers. For example,
        ''' PartNo 2 and PartSize 4096 produce a request with fields FileName, then 2, then 4096, in
        ''' that order. The proxy does no arithmetic on either number.
        ''' </summary>
        Public Overridable Function BeginDownloadFilePart(ByVal FileName As String, ByVal PartNo As Integer, ByVal PartSize As Integer, _
            ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginDownloadFilePart
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "DownloadFilePart")
            __Message.WriteAnsiString("FileName", FileName)
            __Message.WriteInt32("PartNo", PartNo)
            __Message.WriteInt32("PartSize", PartSize)
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Returns the Binary read from "Result" for DownloadFilePart. One IAsyncResult carries one
        ''' reply, so each part requested needs its own Begin/End pair.
        ''' </summary>
        Public Overridable Function EndDownloadFilePart(ByVal __AsyncResult As System.IAsyncResult) As RemObjects.SDK.Types.Binary Implements ISmartIMSService_Async.EndDownloadFilePart
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As RemObjects.SDK.Types.Binary = CType(__Message.Read("Result", GetType(RemObjects.SDK.Types.Binary), RemObjects.SDK.StreamingFormat.Default),RemObjects.SDK.Types.Binary)

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts DownloadFile, which sends only the ANSI file name. The reply is one Binary read
        ''' by EndDownloadFile, with no part number or size in the request.
        ''' </summary>
        Public Overridable Function BeginDownloadFile(ByVal FileName As String, ByVal __Callback As System.AsyncCallback, _
            ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginDownloadFile
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "DownloadFile")
            __Message.WriteAnsiString("FileName", FileName)
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Reads the Binary reply of DownloadFile the same way as the part download. The result
        ''' type is identical; only the operation that produced it differs.
        ''' </summary>
        Public Overridable Function EndDownloadFile(ByVal __AsyncResult As System.IAsyncResult) As RemObjects.SDK.Types.Binary Implements ISmartIMSService_Async.EndDownloadFile
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As RemObjects.SDK.Types.Binary = CType(__Message.Read("Result", GetType(RemObjects.SDK.Types.Binary), RemObjects.SDK.StreamingFormat.Default),RemObjects.SDK.Types.Binary)

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts RemoveFile with the ANSI file name as its only argument. The operation has no
        ''' return value.
        ''' </summary>
        Public Overridable Function BeginRemoveFile(ByVal FileName As String, ByVal __Callback As System.AsyncCallback, _
            ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginRemoveFile
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "RemoveFile")
            __Message.WriteAnsiString("FileName", FileName)
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Ends RemoveFile. No field is read because the operation has no result, but the message
        ''' is still cleared, so callers should call this once for each BeginRemoveFile.
        ''' </summary>
        Public Overridable Sub EndRemoveFile(ByVal __AsyncResult As System.IAsyncResult) Implements ISmartIMSService_Async.EndRemoveFile
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message

            __Message.Clear()
        End Sub

        ''' <summary>
        ''' Starts GetSystemVersion with an empty argument list.
        ''' </summary>
        Public Overridable Function BeginGetSystemVersion(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginGetSystemVersion
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "GetSystemVersion")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Reads the version as a wide string, unlike most text replies here, which are read as
        ''' ANSI. Reading it with another string reader would not match the field's encoding.
        ''' </summary>
        Public Overridable Function EndGetSystemVersion(ByVal __AsyncResult As System.IAsyncResult) As String Implements ISmartIMSService_Async.EndGetSystemVersion
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As String = __Message.ReadWideString("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts CheckProductIsActivate. Like every CheckProduct and CheckCover request in this
        ''' class, it writes no arguments and is told apart only by its operation name.
        ''' </summary>
        Public Overridable Function BeginCheckProductIsActivate(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCheckProductIsActivate
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CheckProductIsActivate")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Returns the Boolean that came back for CheckProductIsActivate; a Boolean result cannot
        ''' be Nothing.
        ''' </summary>
        Public Overridable Function EndCheckProductIsActivate(ByVal __AsyncResult As System.IAsyncResult) As Boolean Implements ISmartIMSService_Async.EndCheckProductIsActivate
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As Boolean = __Message.ReadBoolean("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts CheckProductRegisteredToCompanyName, another argument-free query.
        ''' </summary>
        Public Overridable Function BeginCheckProductRegisteredToCompanyName(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCheckProductRegisteredToCompanyName
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CheckProductRegisteredToCompanyName")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Reads the name as an ANSI string, the encoding used for most text replies in this class.
        ''' </summary>
        Public Overridable Function EndCheckProductRegisteredToCompanyName(ByVal __AsyncResult As System.IAsyncResult) As String Implements ISmartIMSService_Async.EndCheckProductRegisteredToCompanyName
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As String = __Message.ReadAnsiString("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts CheckProductRegisteredToCompanyROC with no arguments. It is a separate operation
        ''' from the company-name query, even though both return text.
        ''' </summary>
        Public Overridable Function BeginCheckProductRegisteredToCompanyROC(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCheckProductRegisteredToCompanyROC
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CheckProductRegisteredToCompanyROC")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Returns the ANSI-string reply of CheckProductRegisteredToCompanyROC.
        ''' </summary>
        Public Overridable Function EndCheckProductRegisteredToCompanyROC(ByVal __AsyncResult As System.IAsyncResult) As String Implements ISmartIMSService_Async.EndCheckProductRegisteredToCompanyROC
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As String = __Message.ReadAnsiString("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts CheckProductSerialKey; no arguments are sent.
        ''' </summary>
        Public Overridable Function BeginCheckProductSerialKey(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCheckProductSerialKey
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CheckProductSerialKey")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Reads the serial key reply as ANSI text and clears the message before returning it.
        ''' </summary>
        Public Overridable Function EndCheckProductSerialKey(ByVal __AsyncResult As System.IAsyncResult) As String Implements ISmartIMSService_Async.EndCheckProductSerialKey
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As String = __Message.ReadAnsiString("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts CheckProductActivationDate with an empty request body.
        ''' </summary>
        Public Overridable Function BeginCheckProductActivationDate(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCheckProductActivationDate
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CheckProductActivationDate")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Dates are read with ReadDateTime into a Date, which is a value type, so this method
        ''' never returns Nothing. Whatever the reply holds under "Result" becomes the returned
        ''' Date.
        ''' </summary>
        Public Overridable Function EndCheckProductActivationDate(ByVal __AsyncResult As System.IAsyncResult) As Date Implements ISmartIMSService_Async.EndCheckProductActivationDate
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As Date = __Message.ReadDateTime("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts CheckProductExpiryDate; it is built exactly like the activation-date request and
        ''' differs only in the operation literal.
        ''' </summary>
        Public Overridable Function BeginCheckProductExpiryDate(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCheckProductExpiryDate
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CheckProductExpiryDate")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Returns the expiry Date read with ReadDateTime. The value is passed back as received,
        ''' and no comparison with the current time is made here.
        ''' </summary>
        Public Overridable Function EndCheckProductExpiryDate(ByVal __AsyncResult As System.IAsyncResult) As Date Implements ISmartIMSService_Async.EndCheckProductExpiryDate
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As Date = __Message.ReadDateTime("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts CheckProductIsExpired, which asks for a Boolean answer instead of the expiry
        ''' Date.
        ''' </summary>
        Public Overridable Function BeginCheckProductIsExpired(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCheckProductIsExpired
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CheckProductIsExpired")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Returns the expired flag exactly as the reply carries it. The proxy does not derive it
        ''' from EndCheckProductExpiryDate.
        ''' </summary>
        Public Overridable Function EndCheckProductIsExpired(ByVal __AsyncResult As System.IAsyncResult) As Boolean Implements ISmartIMSService_Async.EndCheckProductIsExpired
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As Boolean = __Message.ReadBoolean("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts CheckProductLicenseType with no arguments.
        ''' </summary>
        Public Overridable Function BeginCheckProductLicenseType(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCheckProductLicenseType
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CheckProductLicenseType")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Reads the license type as an ANSI string; the proxy does not interpret the text.
        ''' </summary>
        Public Overridable Function EndCheckProductLicenseType(ByVal __AsyncResult As System.IAsyncResult) As String Implements ISmartIMSService_Async.EndCheckProductLicenseType
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As String = __Message.ReadAnsiString("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts CheckProductCountryName, an argument-free text query.
        ''' </summary>
        Public Overridable Function BeginCheckProductCountryName(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCheckProductCountryName
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CheckProductCountryName")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Returns the country name read as ANSI text from "Result".
        ''' </summary>
        Public Overridable Function EndCheckProductCountryName(ByVal __AsyncResult As System.IAsyncResult) As String Implements ISmartIMSService_Async.EndCheckProductCountryName
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As String = __Message.ReadAnsiString("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts CheckProductLicenseUserCount with an empty argument list.
        ''' </summary>
        Public Overridable Function BeginCheckProductLicenseUserCount(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCheckProductLicenseUserCount
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CheckProductLicenseUserCount")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Reads the user count as a 32-bit integer. Its range is whatever fits in Int32, and
        ''' negative values pass through unchanged.
        ''' </summary>
        Public Overridable Function EndCheckProductLicenseUserCount(ByVal __AsyncResult As System.IAsyncResult) As Integer Implements ISmartIMSService_Async.EndCheckProductLicenseUserCount
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As Integer = __Message.ReadInt32("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts CheckProductAllow_Business_Intelligence, the first of several CheckProductAllow
        ''' flag queries. Each writes no arguments and is answered with a Boolean.
        ''' </summary>
        Public Overridable Function BeginCheckProductAllow_Business_Intelligence(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCheckProductAllow_Business_Intelligence
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CheckProductAllow_Business_Intelligence")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Returns the Business_Intelligence permission flag read with ReadBoolean.
        ''' </summary>
        Public Overridable Function EndCheckProductAllow_Business_Intelligence(ByVal __AsyncResult As System.IAsyncResult) As Boolean Implements ISmartIMSService_Async.EndCheckProductAllow_Business_Intelligence
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As Boolean = __Message.ReadBoolean("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts CheckProductAllow_Promotion with an empty request body.
        ''' </summary>
        Public Overridable Function BeginCheckProductAllow_Promotion(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCheckProductAllow_Promotion
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CheckProductAllow_Promotion")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Returns the Promotion permission flag; like the other Allow flags, it is read as a
        ''' Boolean under "Result".
        ''' </summary>
        Public Overridable Function EndCheckProductAllow_Promotion(ByVal __AsyncResult As System.IAsyncResult) As Boolean Implements ISmartIMSService_Async.EndCheckProductAllow_Promotion
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As Boolean = __Message.ReadBoolean("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts CheckProductIsBlock, a Boolean query with no arguments.
        ''' </summary>
        Public Overridable Function BeginCheckProductIsBlock(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCheckProductIsBlock
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CheckProductIsBlock")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Returns the block flag as received. Reading the block date or block message requires
        ''' separate Begin/End pairs.
        ''' </summary>
        Public Overridable Function EndCheckProductIsBlock(ByVal __AsyncResult As System.IAsyncResult) As Boolean Implements ISmartIMSService_Async.EndCheckProductIsBlock
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As Boolean = __Message.ReadBoolean("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts CheckProductBlockFromDate with no arguments.
        ''' </summary>
        Public Overridable Function BeginCheckProductBlockFromDate(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCheckProductBlockFromDate
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CheckProductBlockFromDate")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Reads the block start as a Date with ReadDateTime, so the result is never Nothing.
        ''' </summary>
        Public Overridable Function EndCheckProductBlockFromDate(ByVal __AsyncResult As System.IAsyncResult) As Date Implements ISmartIMSService_Async.EndCheckProductBlockFromDate
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As Date = __Message.ReadDateTime("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts CheckProductBlockMessage, which asks for text rather than a flag or date.
        ''' </summary>
        Public Overridable Function BeginCheckProductBlockMessage(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCheckProductBlockMessage
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CheckProductBlockMessage")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Returns the block message read as an ANSI string and clears the message afterwards.
        ''' </summary>
        Public Overridable Function EndCheckProductBlockMessage(ByVal __AsyncResult As System.IAsyncResult) As String Implements ISmartIMSService_Async.EndCheckProductBlockMessage
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As String = __Message.ReadAnsiString("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts CheckCoverIsSubscribe, the first of the CheckCover queries. All of them send no
        ''' arguments.
        ''' </summary>
        Public Overridable Function BeginCheckCoverIsSubscribe(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCheckCoverIsSubscribe
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CheckCoverIsSubscribe")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Returns the subscription flag read with ReadBoolean.
        ''' </summary>
        Public Overridable Function EndCheckCoverIsSubscribe(ByVal __AsyncResult As System.IAsyncResult) As Boolean Implements ISmartIMSService_Async.EndCheckCoverIsSubscribe
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As Boolean = __Message.ReadBoolean("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts CheckCoverSerialKey. It is a separate operation from CheckProductSerialKey,
        ''' although both return text.
        ''' </summary>
        Public Overridable Function BeginCheckCoverSerialKey(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCheckCoverSerialKey
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CheckCoverSerialKey")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Reads the serial key as an ANSI string.
        ''' </summary>
        Public Overridable Function EndCheckCoverSerialKey(ByVal __AsyncResult As System.IAsyncResult) As String Implements ISmartIMSService_Async.EndCheckCoverSerialKey
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As String = __Message.ReadAnsiString("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts CheckCoverActivateDate with no arguments.
        ''' </summary>
        Public Overridable Function BeginCheckCoverActivateDate(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCheckCoverActivateDate
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CheckCoverActivateDate")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Returns the activation Date read with ReadDateTime. Being a value type, it cannot be
        ''' Nothing.
        ''' </summary>
        Public Overridable Function EndCheckCoverActivateDate(ByVal __AsyncResult As System.IAsyncResult) As Date Implements ISmartIMSService_Async.EndCheckCoverActivateDate
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As Date = __Message.ReadDateTime("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts CheckCoverExpiryDate, an argument-free date query.
        ''' </summary>
        Public Overridable Function BeginCheckCoverExpiryDate(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCheckCoverExpiryDate
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CheckCoverExpiryDate")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Returns the expiry Date as sent. No arithmetic with today's date happens in this proxy.
        ''' </summary>
        Public Overridable Function EndCheckCoverExpiryDate(ByVal __AsyncResult As System.IAsyncResult) As Date Implements ISmartIMSService_Async.EndCheckCoverExpiryDate
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As Date = __Message.ReadDateTime("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts CheckCoverDaysToExpire. The day count is asked of the remote side rather than
        ''' computed locally from the expiry date.
        ''' </summary>
        Public Overridable Function BeginCheckCoverDaysToExpire(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCheckCoverDaysToExpire
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CheckCoverDaysToExpire")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Reads the day count as a 32-bit integer. A zero or negative value is returned exactly as
        ''' received.
        ''' </summary>
        Public Overridable Function EndCheckCoverDaysToExpire(ByVal __AsyncResult As System.IAsyncResult) As Integer Implements ISmartIMSService_Async.EndCheckCoverDaysToExpire
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As Integer = __Message.ReadInt32("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts CheckCoverYearVersion with no arguments.
        ''' </summary>
        Public Overridable Function BeginCheckCoverYearVersion(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCheckCoverYearVersion
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CheckCoverYearVersion")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Returns the year version read as Int32; no range check is applied here.
        ''' </summary>
        Public Overridable Function EndCheckCoverYearVersion(ByVal __AsyncResult As System.IAsyncResult) As Integer Implements ISmartIMSService_Async.EndCheckCoverYearVersion
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As Integer = __Message.ReadInt32("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts CheckServiceProviderName, the first of a run of service-provider text queries.
        ''' Each has no arguments and an ANSI-string reply.
        ''' </summary>
        Public Overridable Function BeginCheckServiceProviderName(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCheckServiceProviderName
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CheckServiceProviderName")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Returns the provider name as ANSI text.
        ''' </summary>
        Public Overridable Function EndCheckServiceProviderName(ByVal __AsyncResult As System.IAsyncResult) As String Implements ISmartIMSService_Async.EndCheckServiceProviderName
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As String = __Message.ReadAnsiString("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts CheckServiceProviderContactPerson with an empty request.
        ''' </summary>
        Public Overridable Function BeginCheckServiceProviderContactPerson(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCheckServiceProviderContactPerson
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CheckServiceProviderContactPerson")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Returns the contact-person field read as an ANSI string.
        ''' </summary>
        Public Overridable Function EndCheckServiceProviderContactPerson(ByVal __AsyncResult As System.IAsyncResult) As String Implements ISmartIMSService_Async.EndCheckServiceProviderContactPerson
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As String = __Message.ReadAnsiString("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts CheckServiceProviderTelephone; no arguments are written.
        ''' </summary>
        Public Overridable Function BeginCheckServiceProviderTelephone(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCheckServiceProviderTelephone
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CheckServiceProviderTelephone")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Returns the telephone field as ANSI text. It is a String, so any formatting comes from
        ''' the reply.
        ''' </summary>
        Public Overridable Function EndCheckServiceProviderTelephone(ByVal __AsyncResult As System.IAsyncResult) As String Implements ISmartIMSService_Async.EndCheckServiceProviderTelephone
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As String = __Message.ReadAnsiString("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts CheckServiceProviderFax with no arguments.
        ''' </summary>
        Public Overridable Function BeginCheckServiceProviderFax(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCheckServiceProviderFax
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CheckServiceProviderFax")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Returns the fax field read with ReadAnsiString.
        ''' </summary>
        Public Overridable Function EndCheckServiceProviderFax(ByVal __AsyncResult As System.IAsyncResult) As String Implements ISmartIMSService_Async.EndCheckServiceProviderFax
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As String = __Message.ReadAnsiString("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts CheckServiceProviderEmail, another argument-free text query.
        ''' </summary>
        Public Overridable Function BeginCheckServiceProviderEmail(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCheckServiceProviderEmail
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CheckServiceProviderEmail")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Returns the email field as an ANSI string.
        ''' </summary>
        Public Overridable Function EndCheckServiceProviderEmail(ByVal __AsyncResult As System.IAsyncResult) As String Implements ISmartIMSService_Async.EndCheckServiceProviderEmail
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As String = __Message.ReadAnsiString("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts CheckServiceProviderWebSite with an empty request body.
        ''' </summary>
        Public Overridable Function BeginCheckServiceProviderWebSite(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCheckServiceProviderWebSite
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CheckServiceProviderWebSite")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Returns the provider web-site text read with ReadAnsiString.
        ''' </summary>
        Public Overridable Function EndCheckServiceProviderWebSite(ByVal __AsyncResult As System.IAsyncResult) As String Implements ISmartIMSService_Async.EndCheckServiceProviderWebSite
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As String = __Message.ReadAnsiString("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts the separate web-site query named by this method. It is distinct from the
        ''' service-provider web site and also takes no arguments.
        ''' </summary>
        Public Overridable Function BeginCheckSmartAccWebSite(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCheckSmartAccWebSite
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CheckSmartAccWebSite")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Returns that web-site text as an ANSI string.
        ''' </summary>
        Public Overridable Function EndCheckSmartAccWebSite(ByVal __AsyncResult As System.IAsyncResult) As String Implements ISmartIMSService_Async.EndCheckSmartAccWebSite
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As String = __Message.ReadAnsiString("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts CheckCoverDateIsValid, a Boolean query with no arguments.
        ''' </summary>
        Public Overridable Function BeginCheckCoverDateIsValid(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCheckCoverDateIsValid
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CheckCoverDateIsValid")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Returns the validity flag as received. The proxy does not check the cover dates itself.
        ''' </summary>
        Public Overridable Function EndCheckCoverDateIsValid(ByVal __AsyncResult As System.IAsyncResult) As Boolean Implements ISmartIMSService_Async.EndCheckCoverDateIsValid
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As Boolean = __Message.ReadBoolean("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts CheckLicense with no arguments. Its answer is an integer rather than a flag.
        ''' </summary>
        Public Overridable Function BeginCheckLicense(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCheckLicense
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CheckLicense")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Reads the CheckLicense result as Int32. The proxy attaches no meaning to particular
        ''' values.
        ''' </summary>
        Public Overridable Function EndCheckLicense(ByVal __AsyncResult As System.IAsyncResult) As Integer Implements ISmartIMSService_Async.EndCheckLicense
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As Integer = __Message.ReadInt32("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts CheckLicenseUserCount. It is a separate operation from
        ''' CheckProductLicenseUserCount, though both return Int32.
        ''' </summary>
        Public Overridable Function BeginCheckLicenseUserCount(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCheckLicenseUserCount
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CheckLicenseUserCount")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Returns the license user count read with ReadInt32.
        ''' </summary>
        Public Overridable Function EndCheckLicenseUserCount(ByVal __AsyncResult As System.IAsyncResult) As Integer Implements ISmartIMSService_Async.EndCheckLicenseUserCount
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As Integer = __Message.ReadInt32("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts CheckLicenseExpiryDate with an empty request.
        ''' </summary>
        Public Overridable Function BeginCheckLicenseExpiryDate(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCheckLicenseExpiryDate
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CheckLicenseExpiryDate")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Reads the license expiry as a Date with ReadDateTime, so the result is never Nothing.
        ''' </summary>
        Public Overridable Function EndCheckLicenseExpiryDate(ByVal __AsyncResult As System.IAsyncResult) As Date Implements ISmartIMSService_Async.EndCheckLicenseExpiryDate
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As Date = __Message.ReadDateTime("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts GetSessionUserList with no arguments. The reply is a structured array, not text.
        ''' </summary>
        Public Overridable Function BeginGetSessionUserList(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginGetSessionUserList
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "GetSessionUserList")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Reads the session users as a TUserInfo array through the general Read with the array
        ''' type, then narrows it with CType, as GetFileList does for TFileInfo.
        ''' </summary>
        Public Overridable Function EndGetSessionUserList(ByVal __AsyncResult As System.IAsyncResult) As TUserInfo() Implements ISmartIMSService_Async.EndGetSessionUserList
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As TUserInfo() = CType(__Message.Read("Result", GetType(TUserInfo()), RemObjects.SDK.StreamingFormat.Default),TUserInfo())

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts GetSessionUserStringList, which asks for the session users as one string instead
        ''' of an array.
        ''' </summary>
        Public Overridable Function BeginGetSessionUserStringList(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginGetSessionUserStringList
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "GetSessionUserStringList")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Reads that string with ReadUtf8String. This is the only text reply in this class read as
        ''' UTF-8, so it must not be switched to the ANSI or wide readers.
        ''' </summary>
        Public Overridable Function EndGetSessionUserStringList(ByVal __AsyncResult As System.IAsyncResult) As String Implements ISmartIMSService_Async.EndGetSessionUserStringList
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As String = __Message.ReadUtf8String("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts SendRequestForApproval with aTransactionID. The ID is written as a wide string,
        ''' an encoding no other argument in this class uses.
        ''' </summary>
        Public Overridable Function BeginSendRequestForApproval(ByVal aTransactionID As String, ByVal __Callback As System.AsyncCallback, _
            ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginSendRequestForApproval
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "SendRequestForApproval")
            __Message.WriteWideString("aTransactionID", aTransactionID)
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Ends SendRequestForApproval. There is no result to read, but the message is still
        ''' cleared, so call this once for each Begin call.
        ''' </summary>
        Public Overridable Sub EndSendRequestForApproval(ByVal __AsyncResult As System.IAsyncResult) Implements ISmartIMSService_Async.EndSendRequestForApproval
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message

            __Message.Clear()
        End Sub

        ''' <summary>
        ''' Starts SendRespondForApproval with the same single wide-string argument as
        ''' SendRequestForApproval, under a different operation name.
        ''' </summary>
        Public Overridable Function BeginSendRespondForApproval(ByVal aTransactionID As String, ByVal __Callback As System.AsyncCallback, _
            ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginSendRespondForApproval
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "SendRespondForApproval")
            __Message.WriteWideString("aTransactionID", aTransactionID)
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Ends SendRespondForApproval. It has no return value and only clears the message.
        ''' </summary>
        Public Overridable Sub EndSendRespondForApproval(ByVal __AsyncResult As System.IAsyncResult) Implements ISmartIMSService_Async.EndSendRespondForApproval
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message

            __Message.Clear()
        End Sub

        ''' <summary>
        ''' Starts CustomSQLGetXML with UTF-8 SQL text followed by an ANSI connection string.
        ''' </summary>
        Public Overridable Function BeginCustomSQLGetXML(ByVal aSQLText As String, ByVal aConnectionString As String, ByVal __Callback As System.AsyncCallback, _
            ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCustomSQLGetXML
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CustomSQLGetXML")
            __Message.WriteUtf8String("aSQLText", aSQLText)
            __Message.WriteAnsiString("aConnectionString", aConnectionString)
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Reads the reply with ReadXml and returns it as an XmlNode, the type the System.Xml
        ''' import brings in.
        ''' </summary>
        Public Overridable Function EndCustomSQLGetXML(ByVal __AsyncResult As System.IAsyncResult) As XmlNode Implements ISmartIMSService_Async.EndCustomSQLGetXML
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As XmlNode = __Message.ReadXml("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts CustomSQLGetXMLString. Its arguments match CustomSQLGetXML, but it asks for the
        ''' result as text.
        ''' </summary>
        Public Overridable Function BeginCustomSQLGetXMLString(ByVal aSQLText As String, ByVal aConnectionString As String, ByVal __Callback As System.AsyncCallback, _
            ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCustomSQLGetXMLString
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CustomSQLGetXMLString")
            __Message.WriteUtf8String("aSQLText", aSQLText)
            __Message.WriteAnsiString("aConnectionString", aConnectionString)
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Reads the XML text as a wide string. The caller gets a String to parse, not an XmlNode.
        ''' </summary>
        Public Overridable Function EndCustomSQLGetXMLString(ByVal __AsyncResult As System.IAsyncResult) As String Implements ISmartIMSService_Async.EndCustomSQLGetXMLString
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As String = __Message.ReadWideString("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts CustomSQLClientCommand with the same two arguments, UTF-8 SQL then an ANSI
        ''' connection string.
        ''' </summary>
        Public Overridable Function BeginCustomSQLClientCommand(ByVal aSQLText As String, ByVal aConnectionString As String, ByVal __Callback As System.AsyncCallback, _
            ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCustomSQLClientCommand
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CustomSQLClientCommand")
            __Message.WriteUtf8String("aSQLText", aSQLText)
            __Message.WriteAnsiString("aConnectionString", aConnectionString)
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Returns the command's reply read as a wide string. Unlike EndCustomSQLExecuteCommand,
        ''' the result is text, not an Int32.
        ''' </summary>
        Public Overridable Function EndCustomSQLClientCommand(ByVal __AsyncResult As System.IAsyncResult) As String Implements ISmartIMSService_Async.EndCustomSQLClientCommand
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As String = __Message.ReadWideString("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts CheckLicenseSTDAccountingUserCount, the first of nine argument-free user-count
        ''' queries split by STD, PRO and ENT and by Accounting, Inventory and Full.
        ''' </summary>
        Public Overridable Function BeginCheckLicenseSTDAccountingUserCount(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCheckLicenseSTDAccountingUserCount
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CheckLicenseSTDAccountingUserCount")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Returns the STD Accounting user count read as Int32.
        ''' </summary>
        Public Overridable Function EndCheckLicenseSTDAccountingUserCount(ByVal __AsyncResult As System.IAsyncResult) As Integer Implements ISmartIMSService_Async.EndCheckLicenseSTDAccountingUserCount
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As Integer = __Message.ReadInt32("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts CheckLicenseSTDInventoryUserCount with an empty request.
        ''' </summary>
        Public Overridable Function BeginCheckLicenseSTDInventoryUserCount(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCheckLicenseSTDInventoryUserCount
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CheckLicenseSTDInventoryUserCount")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Returns the STD Inventory count read with ReadInt32.
        ''' </summary>
        Public Overridable Function EndCheckLicenseSTDInventoryUserCount(ByVal __AsyncResult As System.IAsyncResult) As Integer Implements ISmartIMSService_Async.EndCheckLicenseSTDInventoryUserCount
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As Integer = __Message.ReadInt32("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts CheckLicenseSTDFullUserCount, the last of the STD group.
        ''' </summary>
        Public Overridable Function BeginCheckLicenseSTDFullUserCount(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCheckLicenseSTDFullUserCount
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CheckLicenseSTDFullUserCount")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Returns the STD Full user count as a 32-bit integer.
        ''' </summary>
        Public Overridable Function EndCheckLicenseSTDFullUserCount(ByVal __AsyncResult As System.IAsyncResult) As Integer Implements ISmartIMSService_Async.EndCheckLicenseSTDFullUserCount
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As Integer = __Message.ReadInt32("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts CheckLicensePROAccountingUserCount. The PRO group mirrors the STD group, with
        ''' only the operation literal changed.
        ''' </summary>
        Public Overridable Function BeginCheckLicensePROAccountingUserCount(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCheckLicensePROAccountingUserCount
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CheckLicensePROAccountingUserCount")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Returns the PRO Accounting count read as Int32.
        ''' </summary>
        Public Overridable Function EndCheckLicensePROAccountingUserCount(ByVal __AsyncResult As System.IAsyncResult) As Integer Implements ISmartIMSService_Async.EndCheckLicensePROAccountingUserCount
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As Integer = __Message.ReadInt32("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts CheckLicensePROInventoryUserCount with no arguments.
        ''' </summary>
        Public Overridable Function BeginCheckLicensePROInventoryUserCount(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCheckLicensePROInventoryUserCount
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CheckLicensePROInventoryUserCount")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Returns the PRO Inventory user count from "Result".
        ''' </summary>
        Public Overridable Function EndCheckLicensePROInventoryUserCount(ByVal __AsyncResult As System.IAsyncResult) As Integer Implements ISmartIMSService_Async.EndCheckLicensePROInventoryUserCount
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As Integer = __Message.ReadInt32("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts CheckLicensePROFullUserCount.
        ''' </summary>
        Public Overridable Function BeginCheckLicensePROFullUserCount(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCheckLicensePROFullUserCount
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CheckLicensePROFullUserCount")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Returns the PRO Full count read with ReadInt32.
        ''' </summary>
        Public Overridable Function EndCheckLicensePROFullUserCount(ByVal __AsyncResult As System.IAsyncResult) As Integer Implements ISmartIMSService_Async.EndCheckLicensePROFullUserCount
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As Integer = __Message.ReadInt32("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts CheckLicenseENTAccountingUserCount, the first query of the ENT group.
        ''' </summary>
        Public Overridable Function BeginCheckLicenseENTAccountingUserCount(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCheckLicenseENTAccountingUserCount
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CheckLicenseENTAccountingUserCount")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Returns the ENT Accounting user count as Int32.
        ''' </summary>
        Public Overridable Function EndCheckLicenseENTAccountingUserCount(ByVal __AsyncResult As System.IAsyncResult) As Integer Implements ISmartIMSService_Async.EndCheckLicenseENTAccountingUserCount
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As Integer = __Message.ReadInt32("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts CheckLicenseENTInventoryUserCount with an empty request body.
        ''' </summary>
        Public Overridable Function BeginCheckLicenseENTInventoryUserCount(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCheckLicenseENTInventoryUserCount
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CheckLicenseENTInventoryUserCount")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Returns the ENT Inventory count read from "Result".
        ''' </summary>
        Public Overridable Function EndCheckLicenseENTInventoryUserCount(ByVal __AsyncResult As System.IAsyncResult) As Integer Implements ISmartIMSService_Async.EndCheckLicenseENTInventoryUserCount
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As Integer = __Message.ReadInt32("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts CheckLicenseENTFullUserCount, the last of the nine user-count queries.
        ''' </summary>
        Public Overridable Function BeginCheckLicenseENTFullUserCount(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCheckLicenseENTFullUserCount
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CheckLicenseENTFullUserCount")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Returns the ENT Full user count as a 32-bit integer. The proxy does not add the counts
        ''' together.
        ''' </summary>
        Public Overridable Function EndCheckLicenseENTFullUserCount(ByVal __AsyncResult As System.IAsyncResult) As Integer Implements ISmartIMSService_Async.EndCheckLicenseENTFullUserCount
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As Integer = __Message.ReadInt32("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts CheckProductAllow_Stock_Matrix, another Boolean permission query with no
        ''' arguments.
        ''' </summary>
        Public Overridable Function BeginCheckProductAllow_Stock_Matrix(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCheckProductAllow_Stock_Matrix
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CheckProductAllow_Stock_Matrix")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Returns the Stock_Matrix flag read with ReadBoolean.
        ''' </summary>
        Public Overridable Function EndCheckProductAllow_Stock_Matrix(ByVal __AsyncResult As System.IAsyncResult) As Boolean Implements ISmartIMSService_Async.EndCheckProductAllow_Stock_Matrix
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As Boolean = __Message.ReadBoolean("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts CheckProductAllow_Serial_Number.
        ''' </summary>
        Public Overridable Function BeginCheckProductAllow_Serial_Number(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCheckProductAllow_Serial_Number
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CheckProductAllow_Serial_Number")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Returns the Serial_Number permission flag as received.
        ''' </summary>
        Public Overridable Function EndCheckProductAllow_Serial_Number(ByVal __AsyncResult As System.IAsyncResult) As Boolean Implements ISmartIMSService_Async.EndCheckProductAllow_Serial_Number
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As Boolean = __Message.ReadBoolean("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts CheckProductAllow_Subsidiary_Company with an empty request.
        ''' </summary>
        Public Overridable Function BeginCheckProductAllow_Subsidiary_Company(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCheckProductAllow_Subsidiary_Company
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CheckProductAllow_Subsidiary_Company")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Returns the Subsidiary_Company flag read from "Result".
        ''' </summary>
        Public Overridable Function EndCheckProductAllow_Subsidiary_Company(ByVal __AsyncResult As System.IAsyncResult) As Boolean Implements ISmartIMSService_Async.EndCheckProductAllow_Subsidiary_Company
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As Boolean = __Message.ReadBoolean("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts CheckProductAllow_PurchaseGroupControl.
        ''' </summary>
        Public Overridable Function BeginCheckProductAllow_PurchaseGroupControl(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCheckProductAllow_PurchaseGroupControl
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CheckProductAllow_PurchaseGroupControl")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Returns the PurchaseGroupControl flag as a Boolean.
        ''' </summary>
        Public Overridable Function EndCheckProductAllow_PurchaseGroupControl(ByVal __AsyncResult As System.IAsyncResult) As Boolean Implements ISmartIMSService_Async.EndCheckProductAllow_PurchaseGroupControl
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As Boolean = __Message.ReadBoolean("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts CheckProductAllow_PurchaseRequestControl. It is a separate operation from the
        ''' purchase-group flag.
        ''' </summary>
        Public Overridable Function BeginCheckProductAllow_PurchaseRequestControl(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCheckProductAllow_PurchaseRequestControl
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CheckProductAllow_PurchaseRequestControl")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Returns the PurchaseRequestControl flag read with ReadBoolean.
        ''' </summary>
        Public Overridable Function EndCheckProductAllow_PurchaseRequestControl(ByVal __AsyncResult As System.IAsyncResult) As Boolean Implements ISmartIMSService_Async.EndCheckProductAllow_PurchaseRequestControl
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As Boolean = __Message.ReadBoolean("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts CheckProductAllow_LocationControl with no arguments.
        ''' </summary>
        Public Overridable Function BeginCheckProductAllow_LocationControl(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCheckProductAllow_LocationControl
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CheckProductAllow_LocationControl")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Returns the LocationControl permission flag.
        ''' </summary>
        Public Overridable Function EndCheckProductAllow_LocationControl(ByVal __AsyncResult As System.IAsyncResult) As Boolean Implements ISmartIMSService_Async.EndCheckProductAllow_LocationControl
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As Boolean = __Message.ReadBoolean("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts CheckProductAllow_AdvanceMultiCurrency.
        ''' </summary>
        Public Overridable Function BeginCheckProductAllow_AdvanceMultiCurrency(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCheckProductAllow_AdvanceMultiCurrency
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CheckProductAllow_AdvanceMultiCurrency")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Returns the AdvanceMultiCurrency flag as received.
        ''' </summary>
        Public Overridable Function EndCheckProductAllow_AdvanceMultiCurrency(ByVal __AsyncResult As System.IAsyncResult) As Boolean Implements ISmartIMSService_Async.EndCheckProductAllow_AdvanceMultiCurrency
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As Boolean = __Message.ReadBoolean("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts the first of seven marketplace permission queries. Each is argument-free and
        ''' identified only by the marketplace named in its operation literal.
        ''' </summary>
        Public Overridable Function BeginCheckProductAllow_MarketplaceShopify(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCheckProductAllow_MarketplaceShopify
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CheckProductAllow_MarketplaceShopify")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Returns this marketplace flag read with ReadBoolean.
        ''' </summary>
        Public Overridable Function EndCheckProductAllow_MarketplaceShopify(ByVal __AsyncResult As System.IAsyncResult) As Boolean Implements ISmartIMSService_Async.EndCheckProductAllow_MarketplaceShopify
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As Boolean = __Message.ReadBoolean("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts the next marketplace permission query, built the same way with its own operation
        ''' literal.
        ''' </summary>
        Public Overridable Function BeginCheckProductAllow_MarketplaceSmartShoppe(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCheckProductAllow_MarketplaceSmartShoppe
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CheckProductAllow_MarketplaceSmartShoppe")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Returns the Boolean for that marketplace.
        ''' </summary>
        Public Overridable Function EndCheckProductAllow_MarketplaceSmartShoppe(ByVal __AsyncResult As System.IAsyncResult) As Boolean Implements ISmartIMSService_Async.EndCheckProductAllow_MarketplaceSmartShoppe
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As Boolean = __Message.ReadBoolean("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts another marketplace permission query with an empty request.
        ''' </summary>
        Public Overridable Function BeginCheckProductAllow_MarketplaceLazada(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCheckProductAllow_MarketplaceLazada
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CheckProductAllow_MarketplaceLazada")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Returns that marketplace's Boolean flag from "Result".
        ''' </summary>
        Public Overridable Function EndCheckProductAllow_MarketplaceLazada(ByVal __AsyncResult As System.IAsyncResult) As Boolean Implements ISmartIMSService_Async.EndCheckProductAllow_MarketplaceLazada
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As Boolean = __Message.ReadBoolean("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts the marketplace query whose operation name begins with a digit after the
        ''' Marketplace prefix. It is still sent as a plain string literal.
        ''' </summary>
        Public Overridable Function BeginCheckProductAllow_Marketplace11Street(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCheckProductAllow_Marketplace11Street
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CheckProductAllow_Marketplace11Street")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Returns that marketplace flag as received.
        ''' </summary>
        Public Overridable Function EndCheckProductAllow_Marketplace11Street(ByVal __AsyncResult As System.IAsyncResult) As Boolean Implements ISmartIMSService_Async.EndCheckProductAllow_Marketplace11Street
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As Boolean = __Message.ReadBoolean("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts CheckProductAllow_MarketplaceOnlineStore with no arguments.
        ''' </summary>
        Public Overridable Function BeginCheckProductAllow_MarketplaceOnlineStore(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCheckProductAllow_MarketplaceOnlineStore
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CheckProductAllow_MarketplaceOnlineStore")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Returns the OnlineStore flag read with ReadBoolean.
        ''' </summary>
        Public Overridable Function EndCheckProductAllow_MarketplaceOnlineStore(ByVal __AsyncResult As System.IAsyncResult) As Boolean Implements ISmartIMSService_Async.EndCheckProductAllow_MarketplaceOnlineStore
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As Boolean = __Message.ReadBoolean("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts the Basic tier of a three-tier marketplace flag set; Plus and Premium follow as
        ''' separate operations.
        ''' </summary>
        Public Overridable Function BeginCheckProductAllow_MarketplaceShoppe2GoBasic(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCheckProductAllow_MarketplaceShoppe2GoBasic
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CheckProductAllow_MarketplaceShoppe2GoBasic")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Returns the Basic-tier flag. Each tier is asked for on its own, so the tiers are
        ''' independent Booleans here.
        ''' </summary>
        Public Overridable Function EndCheckProductAllow_MarketplaceShoppe2GoBasic(ByVal __AsyncResult As System.IAsyncResult) As Boolean Implements ISmartIMSService_Async.EndCheckProductAllow_MarketplaceShoppe2GoBasic
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As Boolean = __Message.ReadBoolean("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts the Plus tier query of that marketplace set.
        ''' </summary>
        Public Overridable Function BeginCheckProductAllow_MarketplaceShoppe2GoPlus(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCheckProductAllow_MarketplaceShoppe2GoPlus
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CheckProductAllow_MarketplaceShoppe2GoPlus")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Returns the Plus-tier flag read from "Result".
        ''' </summary>
        Public Overridable Function EndCheckProductAllow_MarketplaceShoppe2GoPlus(ByVal __AsyncResult As System.IAsyncResult) As Boolean Implements ISmartIMSService_Async.EndCheckProductAllow_MarketplaceShoppe2GoPlus
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As Boolean = __Message.ReadBoolean("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts the Premium tier query, the last marketplace operation.
        ''' </summary>
        Public Overridable Function BeginCheckProductAllow_MarketplaceShoppe2GoPremium(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginCheckProductAllow_MarketplaceShoppe2GoPremium
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "CheckProductAllow_MarketplaceShoppe2GoPremium")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Returns the Premium-tier flag as a Boolean.
        ''' </summary>
        Public Overridable Function EndCheckProductAllow_MarketplaceShoppe2GoPremium(ByVal __AsyncResult As System.IAsyncResult) As Boolean Implements ISmartIMSService_Async.EndCheckProductAllow_MarketplaceShoppe2GoPremium
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As Boolean = __Message.ReadBoolean("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts BackupDatabase with an ANSI connection name. It is the only operation here whose
        ''' End method returns extra values besides "Result".
        ''' </summary>
        Public Overridable Function BeginBackupDatabase(ByVal ConnectionName As String, ByVal __Callback As System.AsyncCallback, _
            ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginBackupDatabase
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "BackupDatabase")
            __Message.WriteAnsiString("ConnectionName", ConnectionName)
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Returns the Boolean success result and fills DatabaseFileName and ErrorMessage through
        ''' ByRef. All three are read before the message is cleared; clearing earlier would leave
        ''' the ByRef outputs without data.
        ''' </summary>
        Public Overridable Function EndBackupDatabase(ByVal __AsyncResult As System.IAsyncResult, ByRef DatabaseFileName As String, ByRef ErrorMessage As String) As Boolean Implements ISmartIMSService_Async.EndBackupDatabase
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As Boolean = __Message.ReadBoolean("Result")

            ' The two output strings are read as ANSI after "Result", in the same order as this
            ' method declares them.
            DatabaseFileName = __Message.ReadAnsiString("DatabaseFileName")
            ErrorMessage = __Message.ReadAnsiString("ErrorMessage")
            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts DatabaseBackupDirectory with no arguments.
        ''' </summary>
        Public Overridable Function BeginDatabaseBackupDirectory(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginDatabaseBackupDirectory
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "DatabaseBackupDirectory")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Returns the backup directory read as an ANSI string.
        ''' </summary>
        Public Overridable Function EndDatabaseBackupDirectory(ByVal __AsyncResult As System.IAsyncResult) As String Implements ISmartIMSService_Async.EndDatabaseBackupDirectory
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As String = __Message.ReadAnsiString("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts DatabaseBackupProgress. Each call sends a fresh request, so repeated progress
        ''' readings need repeated Begin/End pairs.
        ''' </summary>
        Public Overridable Function BeginDatabaseBackupProgress(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginDatabaseBackupProgress
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "DatabaseBackupProgress")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Returns the progress value read as Int32. No scale or bounds are applied to it here.
        ''' </summary>
        Public Overridable Function EndDatabaseBackupProgress(ByVal __AsyncResult As System.IAsyncResult) As Integer Implements ISmartIMSService_Async.EndDatabaseBackupProgress
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As Integer = __Message.ReadInt32("Result")

            __Message.Clear()
            Return __Result
        End Function

        ''' <summary>
        ''' Starts GetDynamodLicenseInfo with an empty request.
        ''' </summary>
        Public Overridable Function BeginGetDynamodLicenseInfo(ByVal __Callback As System.AsyncCallback, ByVal __UserData As Object) As System.IAsyncResult Implements ISmartIMSService_Async.BeginGetDynamodLicenseInfo
            Dim __Message As RemObjects.SDK.IMessage = Me.__GetMessage

            __Message.InitializeRequestMessage(CType(Me.__ClientChannel, RemObjects.SDK.IChannel), "SmartIMSLibrary", Me.__GetActiveInterfaceName, "GetDynamodLicenseInfo")
            __Message.FinalizeMessage()

            Return Me.__ClientChannel.AsyncDispatch( _
                __Message, _
                __Callback, _
                __UserData)
        End Function

        ''' <summary>
        ''' Reads the reply as a single TDynamodLicenseInfo through the general Read with that type,
        ''' then narrows it with CType, in the same way as the array results above.
        ''' </summary>
        Public Overridable Function EndGetDynamodLicenseInfo(ByVal __AsyncResult As System.IAsyncResult) As TDynamodLicenseInfo Implements ISmartIMSService_Async.EndGetDynamodLicenseInfo
            Dim __Message As RemObjects.SDK.IMessage = CType(__AsyncResult, RemObjects.SDK.IClientAsyncResult).Message
            Dim __Result As TDynamodLicenseInfo = CType(__Message.Read("Result", GetType(TDynamodLicenseInfo), RemObjects.SDK.StreamingFormat.Default),TDynamodLicenseInfo)

            __Message.Clear()
            Return __Result
        End Function
    End Class
End Namespace
